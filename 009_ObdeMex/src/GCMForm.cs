/*
 * Exposes WinForms dialogs to COM callers through plain int and array parameters. Each method
 * creates a fresh form, shows it modally or reads its values directly, copies the form's result
 * into an out parameter, and returns 1 for success or 0 otherwise. Out parameters are given
 * placeholder values first, so callers receive something even when the user cancels.
 */
using System;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace ObdeMex
{
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    [Guid("CA485A3C-296F-4063-AD21-FDC3BFAD3BFE")]
    public class GCMForm : IGCMForm
    {
        int[] _sA;
        public GCMForm()
        {
            _sA = new int[999];
        }

        /// <summary>
        /// sAi is not read. sAo starts as a 999-slot array with -1 in slot 0, and that stays if the
        /// dialog is cancelled. On OK it is replaced by the form's _sR.
        /// </summary>
        public int GetSUZSetting(int[] sAi, out int[] sAo)
        {
            sAo = new int[999];
            sAo[0] = -1;
            int nOK = 0;
            Form1 frm = new Form1();
            
            DialogResult bres = frm.ShowDialog();

            if (bres == DialogResult.OK)
            {
                sAo = frm._sR;
                nOK = 1;
            }

            return nOK;
        }

        /// <summary>
        /// nType 1 uses Form2, nType 2 uses Form1 with _nOpt set to 1, and nType 3 shows the
        /// license dialog. Any other value returns 0 with the 1000-slot placeholder in sn. sA is
        /// always a one-element array holding null.
        /// </summary>
        public int ShowGCForm(int nType, int nTage, out string[] sA, out int[] sn)
        {
            sn = new int[1000];
            sn[0] = -1;
            int nOK = 0;

            if (nType == 1) //FSchlüssell NEW
            {
                Form2 frm = new Form2();
                if (nTage == 1) //edit
                {
                    DialogResult bres = frm.ShowDialog();

                    if (bres == DialogResult.OK)
                    {

                        sn = frm._sR;
                        nOK = 1;
                    }
                }
                else //statisch
                {
                    // Static mode calls GetDefaultVals and takes _sR without showing the dialog,
                    // so this path always reports success.
                    frm.GetDefaultVals();
                    sn = frm._sR;
                    nOK = 1;
                }
            }
            if (nType == 2) //FSchlüssel 
            {
                // Type 2 replaces the 1000-slot placeholder with a 999-slot one, which is kept on
                // cancel.
                sn = new int[999];
                sn[0] = -1;

                Form1 frm = new Form1();
                frm._nOpt = 1;
                DialogResult bres = frm.ShowDialog();
                
                if (bres == DialogResult.OK)
                {
                    sn = frm._sR;
                    nOK = 1;
                }
                
            }
            else if (nType == 3) //FLizenz
            {
                frmLicenseExpire frm = new frmLicenseExpire();
                // Values above 10 mark a non-demo license and are shifted down. For example, nTage
                // 11 becomes 1, which means non-demo with previous-license upload.
                if (nTage > 10)
                {
                    nTage -= 10;
                    frm._bDemo = false;
                }
                frm._nTage = nTage;

                if (nTage == 1) //previous license upload
                {
                    frm._bIsPrevuep = true;
                }
                else // expire
                {
                    frm._bIsPrevuep = false;
                }

                frm.ShowDialog();
                // Success is reported whichever button closed the dialog.
                nOK = 1;
                
            }

            sA = new string[1];
            return nOK;
        }

        public int ShowGCForm2(int nType, int nTage, string[] sAin, out string[] sAout, int[] nAin, out int[] nAout)
        {
            int nOK = 0;
            sAout = new string[1];
            sAout[0] = "init";

            nAout = null;

            // sAin needs at least three entries, or this indexing throws.
            string sMC = sAin[0];
            string sVerify = sAin[1];
            string sEDate = sAin[2];

            DialogResult bres;

            GCActivation frm = new GCActivation();

            frm._sMachinecode = sMC;
            frm._sVerify = sVerify;
            frm._sEdate = sEDate;

            bres = frm.ShowDialog();

            if (bres == DialogResult.OK)
            {
                byte[] bsigned = frm._bsigned;
                // Each byte becomes an int from 0 to 255. A result of 10 bytes or fewer leaves
                // nAout null and returns 0.
                if (bsigned.Length > 10)
                {
                    nAout = new int[bsigned.Length];
                    for (int i = 0; i < bsigned.Length; i++)
                    {
                        nAout[i] = bsigned[i];
                    }
                    nOK = 1;
                }
            }

            return nOK;
        }

        /// <summary>
        /// Always returns 0, and name is not read.
        /// </summary>
        public int PrintHi(string name)
        {
            int nOK = 0;
            return nOK;
        }

    }
}
