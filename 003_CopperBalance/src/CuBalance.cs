/*
 * Provides a WeldeNor plugin whose Run opens CuForm as a modal dialog. The Name getter supplies a
 * fixed menu caption, and the setter discards any value assigned to it.
 */
using System;
using System.Windows.Forms;

namespace CopperBalance
{
    public class CuBalance : WeldeNor.IGCPlugin
    {
        public CuBalance()
        {

        }

        public void Run(WeldeNor.IGCApp iApp)
        {
            
            CopperBalance.CuForm _from = new CopperBalance.CuForm();
            _from.ShowDialog();
        }

        
        public string Name
        {
            get
            {
                return name;    //this is the displayed name at menu
            }
            set
            {
            }
        }

        private String name = "Copper Banlancing";
    }
}
