using System;
using System.Windows.Forms;

namespace StackBuilderNet
{
  // Log in to the subscription service: user name and password go to DataLayer.Login. On success
  // the dialog closes; otherwise the result is shown and the user may try again or cancel.
  internal partial class LogInDlg : Form
  {
    DataLayer m_DataLayer;
    public DataLayerResult Result { get; private set; } = DataLayerResult.None;

    public LogInDlg(DataLayer dataLayer, string sVersion)
    {
      InitializeComponent();
      m_DataLayer = dataLayer;
      Text = "Stack Builder " + sVersion + " - Log In";
      txtUserName.Text = dataLayer.CurrentUserInformation.UserName;
    }

    private void btnOK_Click(object sender, EventArgs e)
    {
      Cursor = Cursors.WaitCursor;
      Result = m_DataLayer.Login(txtUserName.Text, txtPassword.Text);
      Cursor = Cursors.Default;
      if (Result == DataLayerResult.Success)
        DialogResult = DialogResult.OK;
      else
        lblStatus.Text = "Log in failed: " + Result;
    }
  }
}
