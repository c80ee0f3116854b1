/*
 * Shows a prompt in a text block and a list of message lines in a data grid, both set through
 * properties before or after the window is shown.
 */
#region Using Directives

using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using WeldeNor;

#endregion

namespace WeldeNorHelper
{
    /// <summary>
    /// Interaction logic for WindowErrorMessage.xaml
    /// </summary>
    public partial class WindowErrorMessage : Window
    {
        public WindowErrorMessage()
        {
            InitializeComponent();
        }

        public List<string> MessageInfo
        {
            set { this.dgInfo.ItemsSource = value; }
            // With no source set, this returns a fresh empty list that is not bound to the grid,
            // so adding to it shows nothing.
            get { return (List<string>)this.dgInfo.ItemsSource ?? new List<string>(); }
        }

        public string MessagePrompt
        {
            set { this.tbMessage.Text = value; }
            get { return this.tbMessage.Text; } 
        }
    }
}
