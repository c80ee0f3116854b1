namespace CopperBalance.DFMReport2
{
    partial class NetCompareReport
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
            this.ckOpen = new System.Windows.Forms.CheckBox();
            this.ckShort = new System.Windows.Forms.CheckBox();
            this.ckMissing = new System.Windows.Forms.CheckBox();
            this.ckExtra = new System.Windows.Forms.CheckBox();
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
            this.SuspendLayout();
            // 
            // gbErrors
            // 
            this.gbErrors.Controls.Add(this.ckOpen);
            this.gbErrors.Controls.Add(this.ckShort);
            this.gbErrors.Controls.Add(this.ckMissing);
            this.gbErrors.Controls.Add(this.ckExtra);
            this.gbErrors.Location = new System.Drawing.Point(12, 12);
            this.gbErrors.Name = "gbErrors";
            this.gbErrors.Size = new System.Drawing.Size(448, 50);
            this.gbErrors.TabIndex = 0;
            this.gbErrors.Text = "Errors";
            // 
            // ckOpen
            // 
            this.ckOpen.Checked = true;
            this.ckOpen.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckOpen.AutoSize = true;
            this.ckOpen.Location = new System.Drawing.Point(12, 20);
            this.ckOpen.Name = "ckOpen";
            this.ckOpen.Size = new System.Drawing.Size(90, 17);
            this.ckOpen.TabIndex = 1;
            this.ckOpen.Text = "Opens";
            this.ckOpen.UseVisualStyleBackColor = true;
            // 
            // ckShort
            // 
            this.ckShort.Checked = true;
            this.ckShort.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckShort.AutoSize = true;
            this.ckShort.Location = new System.Drawing.Point(120, 20);
            this.ckShort.Name = "ckShort";
            this.ckShort.Size = new System.Drawing.Size(90, 17);
            this.ckShort.TabIndex = 2;
            this.ckShort.Text = "Shorts";
            this.ckShort.UseVisualStyleBackColor = true;
            // 
            // ckMissing
            // 
            this.ckMissing.Checked = true;
            this.ckMissing.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckMissing.AutoSize = true;
            this.ckMissing.Location = new System.Drawing.Point(228, 20);
            this.ckMissing.Name = "ckMissing";
            this.ckMissing.Size = new System.Drawing.Size(90, 17);
            this.ckMissing.TabIndex = 3;
            this.ckMissing.Text = "Missing";
            this.ckMissing.UseVisualStyleBackColor = true;
            // 
            // ckExtra
            // 
            this.ckExtra.Checked = true;
            this.ckExtra.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckExtra.AutoSize = true;
            this.ckExtra.Location = new System.Drawing.Point(336, 20);
            this.ckExtra.Name = "ckExtra";
            this.ckExtra.Size = new System.Drawing.Size(90, 17);
            this.ckExtra.TabIndex = 4;
            this.ckExtra.Text = "Extra";
            this.ckExtra.UseVisualStyleBackColor = true;
            // 
            // ckCoverPage
            // 
            this.ckCoverPage.AutoSize = true;
            this.ckCoverPage.Location = new System.Drawing.Point(12, 72);
            this.ckCoverPage.Name = "ckCoverPage";
            this.ckCoverPage.Size = new System.Drawing.Size(120, 17);
            this.ckCoverPage.TabIndex = 5;
            this.ckCoverPage.Text = "Cover page";
            this.ckCoverPage.UseVisualStyleBackColor = true;
            // 
            // tbLine1
            // 
            this.tbLine1.Location = new System.Drawing.Point(90, 70);
            this.tbLine1.Name = "tbLine1";
            this.tbLine1.Size = new System.Drawing.Size(370, 20);
            this.tbLine1.TabIndex = 6;
            // 
            // tbLine2
            // 
            this.tbLine2.Location = new System.Drawing.Point(90, 96);
            this.tbLine2.Name = "tbLine2";
            this.tbLine2.Size = new System.Drawing.Size(370, 20);
            this.tbLine2.TabIndex = 7;
            // 
            // tbLine3
            // 
            this.tbLine3.Location = new System.Drawing.Point(90, 122);
            this.tbLine3.Name = "tbLine3";
            this.tbLine3.Size = new System.Drawing.Size(370, 20);
            this.tbLine3.TabIndex = 8;
            // 
            // tbLine4
            // 
            this.tbLine4.Location = new System.Drawing.Point(90, 148);
            this.tbLine4.Name = "tbLine4";
            this.tbLine4.Size = new System.Drawing.Size(370, 20);
            this.tbLine4.TabIndex = 9;
            // 
            // tbLine5
            // 
            this.tbLine5.Location = new System.Drawing.Point(90, 174);
            this.tbLine5.Name = "tbLine5";
            this.tbLine5.Size = new System.Drawing.Size(370, 20);
            this.tbLine5.TabIndex = 10;
            // 
            // lbImagePath
            // 
            this.lbImagePath.AutoSize = true;
            this.lbImagePath.Location = new System.Drawing.Point(12, 205);
            this.lbImagePath.Name = "lbImagePath";
            this.lbImagePath.Size = new System.Drawing.Size(70, 13);
            this.lbImagePath.TabIndex = 11;
            this.lbImagePath.Text = "Image folder";
            // 
            // tbImagePath
            // 
            this.tbImagePath.Location = new System.Drawing.Point(90, 202);
            this.tbImagePath.Name = "tbImagePath";
            this.tbImagePath.Size = new System.Drawing.Size(370, 20);
            this.tbImagePath.TabIndex = 12;
            // 
            // lbDatFile
            // 
            this.lbDatFile.AutoSize = true;
            this.lbDatFile.Location = new System.Drawing.Point(12, 231);
            this.lbDatFile.Name = "lbDatFile";
            this.lbDatFile.Size = new System.Drawing.Size(70, 13);
            this.lbDatFile.TabIndex = 13;
            this.lbDatFile.Text = "Data file";
            // 
            // tbDatFile
            // 
            this.tbDatFile.Location = new System.Drawing.Point(90, 228);
            this.tbDatFile.Name = "tbDatFile";
            this.tbDatFile.Size = new System.Drawing.Size(370, 20);
            this.tbDatFile.TabIndex = 14;
            // 
            // btOK
            // 
            this.btOK.Location = new System.Drawing.Point(304, 260);
            this.btOK.Name = "btOK";
            this.btOK.Size = new System.Drawing.Size(75, 23);
            this.btOK.TabIndex = 15;
            this.btOK.Text = "OK";
            this.btOK.UseVisualStyleBackColor = true;
            this.btOK.Click += new System.EventHandler(this.btOK_Click);
            // 
            // btCancel
            // 
            this.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btCancel.Location = new System.Drawing.Point(385, 260);
            this.btCancel.Name = "btCancel";
            this.btCancel.Size = new System.Drawing.Size(75, 23);
            this.btCancel.TabIndex = 16;
            this.btCancel.Text = "Cancel";
            this.btCancel.UseVisualStyleBackColor = true;
            // 
            // NetCompareReport
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(472, 295);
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
            this.Controls.Add(this.gbErrors);
            this.AcceptButton = this.btOK;
            this.CancelButton = this.btCancel;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "NetCompareReport";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Net Compare Report";
            this.Load += new System.EventHandler(this.NetCompareReport_Load);
            this.gbErrors.ResumeLayout(false);
            this.gbErrors.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.GroupBox gbErrors;
        private System.Windows.Forms.CheckBox ckOpen;
        private System.Windows.Forms.CheckBox ckShort;
        private System.Windows.Forms.CheckBox ckMissing;
        private System.Windows.Forms.CheckBox ckExtra;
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
