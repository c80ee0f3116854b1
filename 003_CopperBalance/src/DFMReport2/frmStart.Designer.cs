namespace CopperBalance.DFMReport2
{
    partial class frmStart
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
            this.gbErrors = new System.Windows.Forms.GroupBox();
            this.rbAll = new System.Windows.Forms.RadioButton();
            this.rbSelected = new System.Windows.Forms.RadioButton();
            this.ckRun = new System.Windows.Forms.CheckBox();
            this.gbShow = new System.Windows.Forms.GroupBox();
            this.ckParam = new System.Windows.Forms.CheckBox();
            this.ckLocation = new System.Windows.Forms.CheckBox();
            this.ckSeverity = new System.Windows.Forms.CheckBox();
            this.lbLayout = new System.Windows.Forms.Label();
            this.cbLayout = new System.Windows.Forms.ComboBox();
            this.ckCoverPage = new System.Windows.Forms.CheckBox();
            this.tbLine1 = new System.Windows.Forms.TextBox();
            this.tbLine2 = new System.Windows.Forms.TextBox();
            this.tbLine3 = new System.Windows.Forms.TextBox();
            this.tbLine4 = new System.Windows.Forms.TextBox();
            this.tbLine5 = new System.Windows.Forms.TextBox();
            this.lbImagePath = new System.Windows.Forms.Label();
            this.tbImagePath = new System.Windows.Forms.TextBox();
            this.lbDatFile = new System.Windows.Forms.Label();
            this.tbDatFile = new System.Windows.Forms.TextBox();
            this.btOK = new System.Windows.Forms.Button();
            this.btCancel = new System.Windows.Forms.Button();
            this.gbErrors.SuspendLayout();
            this.gbShow.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbErrors
            // 
            this.gbErrors.Controls.Add(this.rbAll);
            this.gbErrors.Controls.Add(this.rbSelected);
            this.gbErrors.Controls.Add(this.ckRun);
            this.gbErrors.Location = new System.Drawing.Point(12, 12);
            this.gbErrors.Name = "gbErrors";
            this.gbErrors.Size = new System.Drawing.Size(220, 100);
            this.gbErrors.TabIndex = 0;
            this.gbErrors.Text = "Errors";
            // 
            // rbAll
            // 
            this.rbAll.Checked = true;
            this.rbAll.AutoSize = true;
            this.rbAll.Location = new System.Drawing.Point(12, 20);
            this.rbAll.Name = "rbAll";
            this.rbAll.Size = new System.Drawing.Size(190, 17);
            this.rbAll.TabIndex = 1;
            this.rbAll.Text = "All errors";
            this.rbAll.UseVisualStyleBackColor = true;
            // 
            // rbSelected
            // 
            this.rbSelected.AutoSize = true;
            this.rbSelected.Location = new System.Drawing.Point(12, 44);
            this.rbSelected.Name = "rbSelected";
            this.rbSelected.Size = new System.Drawing.Size(190, 17);
            this.rbSelected.TabIndex = 2;
            this.rbSelected.Text = "Selected errors only";
            this.rbSelected.UseVisualStyleBackColor = true;
            // 
            // ckRun
            // 
            this.ckRun.Checked = true;
            this.ckRun.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckRun.AutoSize = true;
            this.ckRun.Location = new System.Drawing.Point(12, 68);
            this.ckRun.Name = "ckRun";
            this.ckRun.Size = new System.Drawing.Size(190, 17);
            this.ckRun.TabIndex = 3;
            this.ckRun.Text = "Run the DFM check first";
            this.ckRun.UseVisualStyleBackColor = true;
            // 
            // gbShow
            // 
            this.gbShow.Controls.Add(this.ckParam);
            this.gbShow.Controls.Add(this.ckLocation);
            this.gbShow.Controls.Add(this.ckSeverity);
            this.gbShow.Location = new System.Drawing.Point(240, 12);
            this.gbShow.Name = "gbShow";
            this.gbShow.Size = new System.Drawing.Size(220, 100);
            this.gbShow.TabIndex = 4;
            this.gbShow.Text = "Show";
            // 
            // ckParam
            // 
            this.ckParam.AutoSize = true;
            this.ckParam.Location = new System.Drawing.Point(12, 20);
            this.ckParam.Name = "ckParam";
            this.ckParam.Size = new System.Drawing.Size(190, 17);
            this.ckParam.TabIndex = 5;
            this.ckParam.Text = "Check parameters";
            this.ckParam.UseVisualStyleBackColor = true;
            // 
            // ckLocation
            // 
            this.ckLocation.AutoSize = true;
            this.ckLocation.Location = new System.Drawing.Point(12, 44);
            this.ckLocation.Name = "ckLocation";
            this.ckLocation.Size = new System.Drawing.Size(190, 17);
            this.ckLocation.TabIndex = 6;
            this.ckLocation.Text = "Location";
            this.ckLocation.UseVisualStyleBackColor = true;
            // 
            // ckSeverity
            // 
            this.ckSeverity.AutoSize = true;
            this.ckSeverity.Location = new System.Drawing.Point(12, 68);
            this.ckSeverity.Name = "ckSeverity";
            this.ckSeverity.Size = new System.Drawing.Size(190, 17);
            this.ckSeverity.TabIndex = 7;
            this.ckSeverity.Text = "Severity";
            this.ckSeverity.UseVisualStyleBackColor = true;
            // 
            // lbLayout
            // 
            this.lbLayout.AutoSize = true;
            this.lbLayout.Location = new System.Drawing.Point(12, 125);
            this.lbLayout.Name = "lbLayout";
            this.lbLayout.Size = new System.Drawing.Size(60, 13);
            this.lbLayout.TabIndex = 8;
            this.lbLayout.Text = "Layout";
            // 
            // cbLayout
            // 
            this.cbLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbLayout.Items.AddRange(new object[] {
            "DFMReport3",
            "DFMReport2",
            "DFMReport6"});
            this.cbLayout.Location = new System.Drawing.Point(90, 122);
            this.cbLayout.Name = "cbLayout";
            this.cbLayout.Size = new System.Drawing.Size(140, 21);
            this.cbLayout.TabIndex = 9;
            // 
            // ckCoverPage
            // 
            this.ckCoverPage.AutoSize = true;
            this.ckCoverPage.Location = new System.Drawing.Point(12, 152);
            this.ckCoverPage.Name = "ckCoverPage";
            this.ckCoverPage.Size = new System.Drawing.Size(120, 17);
            this.ckCoverPage.TabIndex = 10;
            this.ckCoverPage.Text = "Cover page";
            this.ckCoverPage.UseVisualStyleBackColor = true;
            // 
            // tbLine1
            // 
            this.tbLine1.Location = new System.Drawing.Point(90, 150);
            this.tbLine1.Name = "tbLine1";
            this.tbLine1.Size = new System.Drawing.Size(370, 20);
            this.tbLine1.TabIndex = 11;
            // 
            // tbLine2
            // 
            this.tbLine2.Location = new System.Drawing.Point(90, 176);
            this.tbLine2.Name = "tbLine2";
            this.tbLine2.Size = new System.Drawing.Size(370, 20);
            this.tbLine2.TabIndex = 12;
            // 
            // tbLine3
            // 
            this.tbLine3.Location = new System.Drawing.Point(90, 202);
            this.tbLine3.Name = "tbLine3";
            this.tbLine3.Size = new System.Drawing.Size(370, 20);
            this.tbLine3.TabIndex = 13;
            // 
            // tbLine4
            // 
            this.tbLine4.Location = new System.Drawing.Point(90, 228);
            this.tbLine4.Name = "tbLine4";
            this.tbLine4.Size = new System.Drawing.Size(370, 20);
            this.tbLine4.TabIndex = 14;
            // 
            // tbLine5
            // 
            this.tbLine5.Location = new System.Drawing.Point(90, 254);
            this.tbLine5.Name = "tbLine5";
            this.tbLine5.Size = new System.Drawing.Size(370, 20);
            this.tbLine5.TabIndex = 15;
            // 
            // lbImagePath
            // 
            this.lbImagePath.AutoSize = true;
            this.lbImagePath.Location = new System.Drawing.Point(12, 285);
            this.lbImagePath.Name = "lbImagePath";
            this.lbImagePath.Size = new System.Drawing.Size(70, 13);
            this.lbImagePath.TabIndex = 16;
            this.lbImagePath.Text = "Image folder";
            // 
            // tbImagePath
            // 
            this.tbImagePath.Location = new System.Drawing.Point(90, 282);
            this.tbImagePath.Name = "tbImagePath";
            this.tbImagePath.Size = new System.Drawing.Size(370, 20);
            this.tbImagePath.TabIndex = 17;
            // 
            // lbDatFile
            // 
            this.lbDatFile.AutoSize = true;
            this.lbDatFile.Location = new System.Drawing.Point(12, 311);
            this.lbDatFile.Name = "lbDatFile";
            this.lbDatFile.Size = new System.Drawing.Size(70, 13);
            this.lbDatFile.TabIndex = 18;
            this.lbDatFile.Text = "Data file";
            // 
            // tbDatFile
            // 
            this.tbDatFile.Location = new System.Drawing.Point(90, 308);
            this.tbDatFile.Name = "tbDatFile";
            this.tbDatFile.Size = new System.Drawing.Size(370, 20);
            this.tbDatFile.TabIndex = 19;
            // 
            // btOK
            // 
            this.btOK.Location = new System.Drawing.Point(304, 340);
            this.btOK.Name = "btOK";
            this.btOK.Size = new System.Drawing.Size(75, 23);
            this.btOK.TabIndex = 20;
            this.btOK.Text = "OK";
            this.btOK.UseVisualStyleBackColor = true;
            this.btOK.Click += new System.EventHandler(this.btOK_Click);
            // 
            // btCancel
            // 
            this.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btCancel.Location = new System.Drawing.Point(385, 340);
            this.btCancel.Name = "btCancel";
            this.btCancel.Size = new System.Drawing.Size(75, 23);
            this.btCancel.TabIndex = 21;
            this.btCancel.Text = "Cancel";
            this.btCancel.UseVisualStyleBackColor = true;
            // 
            // frmStart
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(472, 375);
            this.Controls.Add(this.btCancel);
            this.Controls.Add(this.btOK);
            this.Controls.Add(this.tbDatFile);
            this.Controls.Add(this.lbDatFile);
            this.Controls.Add(this.tbImagePath);
            this.Controls.Add(this.lbImagePath);
            this.Controls.Add(this.tbLine5);
            this.Controls.Add(this.tbLine4);
            this.Controls.Add(this.tbLine3);
            this.Controls.Add(this.tbLine2);
            this.Controls.Add(this.tbLine1);
            this.Controls.Add(this.ckCoverPage);
            this.Controls.Add(this.cbLayout);
            this.Controls.Add(this.lbLayout);
            this.Controls.Add(this.gbShow);
            this.Controls.Add(this.gbErrors);
            this.AcceptButton = this.btOK;
            this.CancelButton = this.btCancel;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmStart";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "DFM Report";
            this.Load += new System.EventHandler(this.frmStart_Load);
            this.gbErrors.ResumeLayout(false);
            this.gbErrors.PerformLayout();
            this.gbShow.ResumeLayout(false);
            this.gbShow.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.GroupBox gbErrors;
        private System.Windows.Forms.RadioButton rbAll;
        private System.Windows.Forms.RadioButton rbSelected;
        private System.Windows.Forms.CheckBox ckRun;
        private System.Windows.Forms.GroupBox gbShow;
        private System.Windows.Forms.CheckBox ckParam;
        private System.Windows.Forms.CheckBox ckLocation;
        private System.Windows.Forms.CheckBox ckSeverity;
        private System.Windows.Forms.Label lbLayout;
        private System.Windows.Forms.ComboBox cbLayout;
        private System.Windows.Forms.CheckBox ckCoverPage;
        private System.Windows.Forms.TextBox tbLine1;
        private System.Windows.Forms.TextBox tbLine2;
        private System.Windows.Forms.TextBox tbLine3;
        private System.Windows.Forms.TextBox tbLine4;
        private System.Windows.Forms.TextBox tbLine5;
        private System.Windows.Forms.Label lbImagePath;
        private System.Windows.Forms.TextBox tbImagePath;
        private System.Windows.Forms.Label lbDatFile;
        private System.Windows.Forms.TextBox tbDatFile;
        private System.Windows.Forms.Button btOK;
        private System.Windows.Forms.Button btCancel;
    }
}
