namespace StackBuilderNet
{
  partial class WebManagerDlg
  {
    private System.ComponentModel.IContainer components = null;

    protected override void Dispose(bool disposing)
    {
      if (disposing && (components != null))
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    #region Windows Form Designer generated code

    private void InitializeComponent()
    {
      this.lblSession = new System.Windows.Forms.Label();
      this.btnLogOut = new System.Windows.Forms.Button();
      this.btnClose = new System.Windows.Forms.Button();
      this.SuspendLayout();
      // 
      // lblSession
      // 
      this.lblSession.Location = new System.Drawing.Point(12, 12);
      this.lblSession.Name = "lblSession";
      this.lblSession.Size = new System.Drawing.Size(376, 100);
      // 
      // btnLogOut
      // 
      this.btnLogOut.Location = new System.Drawing.Point(232, 120);
      this.btnLogOut.Name = "btnLogOut";
      this.btnLogOut.Size = new System.Drawing.Size(75, 23);
      this.btnLogOut.TabIndex = 0;
      this.btnLogOut.Text = "Log Out";
      this.btnLogOut.Click += new System.EventHandler(this.btnLogOut_Click);
      // 
      // btnClose
      // 
      this.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
      this.btnClose.Location = new System.Drawing.Point(313, 120);
      this.btnClose.Name = "btnClose";
      this.btnClose.Size = new System.Drawing.Size(75, 23);
      this.btnClose.TabIndex = 1;
      this.btnClose.Text = "Close";
      // 
      // WebManagerDlg
      // 
      this.CancelButton = this.btnClose;
      this.ClientSize = new System.Drawing.Size(400, 155);
      this.Controls.Add(this.lblSession);
      this.Controls.Add(this.btnLogOut);
      this.Controls.Add(this.btnClose);
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
      this.MaximizeBox = false;
      this.MinimizeBox = false;
      this.Name = "WebManagerDlg";
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
      this.Text = "Stack Builder Web Manager";
      this.ResumeLayout(false);
    }

    #endregion

    private System.Windows.Forms.Label lblSession;
    private System.Windows.Forms.Button btnLogOut;
    private System.Windows.Forms.Button btnClose;
  }
}
