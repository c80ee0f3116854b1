/*
 * Fills the list with the helper's menu items, shows the chosen item's tooltip, and sends both Run
 * and a double-click through RunSelected, which checks CanRun, runs the item and reports the
 * outcome on the status line.
 */
using System;
using System.Windows.Forms;

namespace WeldeNorHelper
{
    /// <summary>
    /// The helper's menu: its commands and windows; Run (or a double-click) runs the one chosen
    /// when it may run now, and the status line says what happened.
    /// </summary>
    public partial class FormHelperMenu : Form
    {
        public FormHelperMenu()
        {
            InitializeComponent();
            // The list box shows each item through ToString, which returns its Header.
            foreach (HelperMenuItem item in HelperMenu.Items())
                lbItems.Items.Add(item);
        }

        private void lbItems_SelectedIndexChanged(object sender, EventArgs e)
        {
            // With nothing selected the tooltip line is cleared.
            lblToolTip.Text = (lbItems.SelectedItem as HelperMenuItem)?.ToolTip ?? "";
        }

        private void btnRun_Click(object sender, EventArgs e)
        {
            RunSelected();
        }

        private void lbItems_DoubleClick(object sender, EventArgs e)
        {
            RunSelected();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void RunSelected()
        {
            var item = lbItems.SelectedItem as HelperMenuItem;
            // With no selection nothing runs and the status line keeps its last text.
            if (item == null)
                return;
            if (!item.CanRun())
            {
                lblStatus.Text = "Not available now: " + item.Header;
                return;
            }
            // A failing Run is caught here, so the menu stays open and shows the error instead.
            try
            {
                item.Run();
                lblStatus.Text = "Done: " + item.Header;
            }
            catch (Exception ex)
            {
                lblStatus.Text = item.Header + ": " + ex.Message;
            }
        }
    }
}
