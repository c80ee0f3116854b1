/*
 * Shows the session's account details and the service address in one label, rebuilt after each log
 * out. The dialog works on the DataLayer it is given, so logging out here acts on the caller's
 * session.
 */
using System;
using System.Windows.Forms;
using StackBuilderNet.SbuilderWS;

namespace StackBuilderNet
{
  // The web account as the session knows it (user, role, demo, days to expire), with log out.
  internal partial class WebManagerDlg : Form
  {
    DataLayer m_DataLayer;

    public WebManagerDlg(DataLayer dataLayer)
    {
      InitializeComponent();
      m_DataLayer = dataLayer;
      ShowSession();
    }

    void ShowSession()
    {
      UserInformation user = m_DataLayer.CurrentUserInformation;
      lblSession.Text =
        "Service: " + Properties.Settings.Default.StackBuilderNet_SbuilderWS_SUBService + "\n" +
        "User: " + user.UserName + " (" + user.FirstName + " " + user.LastName + ")\n" +
        "Role: " + (Roles)user.UserRole + "\n" +
        "Demo: " + user.IsDemo + "\n" +
        "Days to expire: " + user.DaysToExpire;
    }

    private void btnLogOut_Click(object sender, EventArgs e)
    {
      m_DataLayer.Logout();
      // Reread after Logout so the label shows the user information the session holds now.
      ShowSession();
    }
  }
}
