/*
 * Edits the saved service address: the box starts with the stored setting, and OK saves and closes
 * only for an absolute http or https address, otherwise showing a hint.
 */
using System;
using System.Windows.Forms;

namespace StackBuilderNet
{
  // The subscription service URL (the setting the web service proxy reads), saved on OK.
  internal partial class SettingDlg : Form
  {
    public SettingDlg()
    {
      InitializeComponent();
      txtUrl.Text = Properties.Settings.Default.StackBuilderNet_SbuilderWS_SUBService;
    }

    private void btnOK_Click(object sender, EventArgs e)
    {
      Uri uri;
      if (!Uri.TryCreate(txtUrl.Text.Trim(), UriKind.Absolute, out uri) ||
          (uri.Scheme != Uri.UriSchemeHttp && uri.Scheme != Uri.UriSchemeHttps))
      {
        lblStatus.Text = "Enter an http:// or https:// address.";
        // Leaving DialogResult unset keeps the dialog open with the setting unchanged.
        return;
      }
      Properties.Settings.Default.StackBuilderNet_SbuilderWS_SUBService = uri.ToString();
      Properties.Settings.Default.Save();
      DialogResult = DialogResult.OK;
    }
  }
}
