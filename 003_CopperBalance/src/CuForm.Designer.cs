namespace CopperBalance
{
    partial class CuForm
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
            this.btTarget = new System.Windows.Forms.Button();
            this.btMask = new System.Windows.Forms.Button();
            this.btOutline = new System.Windows.Forms.Button();
            this.cbTarget = new System.Windows.Forms.ComboBox();
            this.cbMask = new System.Windows.Forms.ComboBox();
            this.cbOutline = new System.Windows.Forms.ComboBox();
            this.ck1Panel = new System.Windows.Forms.CheckBox();
            this.ckHidden = new System.Windows.Forms.CheckBox();
            this.ckUassign = new System.Windows.Forms.CheckBox();
            this.lbBoards = new System.Windows.Forms.Label();
            this.lbUnit = new System.Windows.Forms.Label();
            this.lvResult = new System.Windows.Forms.ListView();
            this.chZone = new System.Windows.Forms.ColumnHeader();
            this.chArea = new System.Windows.Forms.ColumnHeader();
            this.chCopper = new System.Windows.Forms.ColumnHeader();
            this.chPerc = new System.Windows.Forms.ColumnHeader();
            this.btCalc = new System.Windows.Forms.Button();
            this.btUsage = new System.Windows.Forms.Button();
            this.btClose = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // btTarget
            // 
            this.btTarget.Location = new System.Drawing.Point(12, 12);
            this.btTarget.Name = "btTarget";
            this.btTarget.Size = new System.Drawing.Size(150, 23);
            this.btTarget.TabIndex = 0;
            this.btTarget.UseVisualStyleBackColor = true;
            this.btTarget.Click += new System.EventHandler(this.btTarget_Click);
            // 
            // cbTarget
            // 
            this.cbTarget.Location = new System.Drawing.Point(170, 13);
            this.cbTarget.Name = "cbTarget";
            this.cbTarget.Size = new System.Drawing.Size(260, 21);
            this.cbTarget.TabIndex = 1;
            // 
            // btMask
            // 
            this.btMask.Location = new System.Drawing.Point(12, 41);
            this.btMask.Name = "btMask";
            this.btMask.Size = new System.Drawing.Size(150, 23);
            this.btMask.TabIndex = 2;
            this.btMask.UseVisualStyleBackColor = true;
            this.btMask.Click += new System.EventHandler(this.btMask_Click);
            // 
            // cbMask
            // 
            this.cbMask.Location = new System.Drawing.Point(170, 42);
            this.cbMask.Name = "cbMask";
            this.cbMask.Size = new System.Drawing.Size(260, 21);
            this.cbMask.TabIndex = 3;
            // 
            // btOutline
            // 
            this.btOutline.Location = new System.Drawing.Point(12, 70);
            this.btOutline.Name = "btOutline";
            this.btOutline.Size = new System.Drawing.Size(150, 23);
            this.btOutline.TabIndex = 4;
            this.btOutline.UseVisualStyleBackColor = true;
            this.btOutline.Click += new System.EventHandler(this.btOutline_Click);
            // 
            // cbOutline
            // 
            this.cbOutline.Location = new System.Drawing.Point(170, 71);
            this.cbOutline.Name = "cbOutline";
            this.cbOutline.Size = new System.Drawing.Size(260, 21);
            this.cbOutline.TabIndex = 5;
            // 
            // ck1Panel
            // 
            this.ck1Panel.AutoSize = true;
            this.ck1Panel.Location = new System.Drawing.Point(12, 102);
            this.ck1Panel.Name = "ck1Panel";
            this.ck1Panel.Size = new System.Drawing.Size(64, 17);
            this.ck1Panel.TabIndex = 6;
            this.ck1Panel.UseVisualStyleBackColor = true;
            // 
            // ckHidden
            // 
            this.ckHidden.AutoSize = true;
            this.ckHidden.Checked = true;
            this.ckHidden.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckHidden.Location = new System.Drawing.Point(140, 102);
            this.ckHidden.Name = "ckHidden";
            this.ckHidden.Size = new System.Drawing.Size(96, 17);
            this.ckHidden.TabIndex = 7;
            this.ckHidden.UseVisualStyleBackColor = true;
            this.ckHidden.CheckedChanged += new System.EventHandler(this.ckList_CheckedChanged);
            // 
            // ckUassign
            // 
            this.ckUassign.AutoSize = true;
            this.ckUassign.Checked = true;
            this.ckUassign.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckUassign.Location = new System.Drawing.Point(280, 102);
            this.ckUassign.Name = "ckUassign";
            this.ckUassign.Size = new System.Drawing.Size(96, 17);
            this.ckUassign.TabIndex = 8;
            this.ckUassign.UseVisualStyleBackColor = true;
            this.ckUassign.CheckedChanged += new System.EventHandler(this.ckList_CheckedChanged);
            // 
            // lbBoards
            // 
            this.lbBoards.AutoSize = true;
            this.lbBoards.Location = new System.Drawing.Point(12, 130);
            this.lbBoards.Name = "lbBoards";
            this.lbBoards.Size = new System.Drawing.Size(55, 13);
            this.lbBoards.TabIndex = 9;
            // 
            // lbUnit
            // 
            this.lbUnit.AutoSize = true;
            this.lbUnit.Location = new System.Drawing.Point(280, 130);
            this.lbUnit.Name = "lbUnit";
            this.lbUnit.Size = new System.Drawing.Size(30, 13);
            this.lbUnit.TabIndex = 10;
            // 
            // lvResult
            // 
            this.lvResult.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.chZone,
            this.chArea,
            this.chCopper,
            this.chPerc});
            this.lvResult.FullRowSelect = true;
            this.lvResult.Location = new System.Drawing.Point(12, 150);
            this.lvResult.Name = "lvResult";
            this.lvResult.Size = new System.Drawing.Size(418, 150);
            this.lvResult.TabIndex = 11;
            this.lvResult.UseCompatibleStateImageBehavior = false;
            this.lvResult.View = System.Windows.Forms.View.Details;
            // 
            // chZone
            // 
            this.chZone.Text = "Zone";
            this.chZone.Width = 60;
            // 
            // chArea
            // 
            this.chArea.Text = "Area";
            this.chArea.Width = 110;
            // 
            // chCopper
            // 
            this.chCopper.Text = "Copper";
            this.chCopper.Width = 110;
            // 
            // chPerc
            // 
            this.chPerc.Text = "Copper %";
            this.chPerc.Width = 110;
            // 
            // btCalc
            // 
            this.btCalc.Location = new System.Drawing.Point(12, 310);
            this.btCalc.Name = "btCalc";
            this.btCalc.Size = new System.Drawing.Size(90, 25);
            this.btCalc.TabIndex = 12;
            this.btCalc.Text = "Calculate";
            this.btCalc.UseVisualStyleBackColor = true;
            this.btCalc.Click += new System.EventHandler(this.btCalc_Click);
            // 
            // btUsage
            // 
            this.btUsage.Location = new System.Drawing.Point(108, 310);
            this.btUsage.Name = "btUsage";
            this.btUsage.Size = new System.Drawing.Size(90, 25);
            this.btUsage.TabIndex = 13;
            this.btUsage.Text = "Usage";
            this.btUsage.UseVisualStyleBackColor = true;
            this.btUsage.Click += new System.EventHandler(this.btUsage_Click);
            // 
            // btClose
            // 
            this.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btClose.Location = new System.Drawing.Point(340, 310);
            this.btClose.Name = "btClose";
            this.btClose.Size = new System.Drawing.Size(90, 25);
            this.btClose.TabIndex = 14;
            this.btClose.Text = "Close";
            this.btClose.UseVisualStyleBackColor = true;
            // 
            // CuForm
            // 
            this.AcceptButton = this.btCalc;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btClose;
            this.ClientSize = new System.Drawing.Size(442, 347);
            this.Controls.Add(this.btTarget);
            this.Controls.Add(this.cbTarget);
            this.Controls.Add(this.btMask);
            this.Controls.Add(this.cbMask);
            this.Controls.Add(this.btOutline);
            this.Controls.Add(this.cbOutline);
            this.Controls.Add(this.ck1Panel);
            this.Controls.Add(this.ckHidden);
            this.Controls.Add(this.ckUassign);
            this.Controls.Add(this.lbBoards);
            this.Controls.Add(this.lbUnit);
            this.Controls.Add(this.lvResult);
            this.Controls.Add(this.btCalc);
            this.Controls.Add(this.btUsage);
            this.Controls.Add(this.btClose);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "CuForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Copper Balancing";
            this.Load += new System.EventHandler(this.CuForm_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.Button btTarget;
        private System.Windows.Forms.Button btMask;
        private System.Windows.Forms.Button btOutline;
        private System.Windows.Forms.ComboBox cbTarget;
        private System.Windows.Forms.ComboBox cbMask;
        private System.Windows.Forms.ComboBox cbOutline;
        private System.Windows.Forms.CheckBox ck1Panel;
        private System.Windows.Forms.CheckBox ckHidden;
        private System.Windows.Forms.CheckBox ckUassign;
        private System.Windows.Forms.Label lbBoards;
        private System.Windows.Forms.Label lbUnit;
        private System.Windows.Forms.ListView lvResult;
        private System.Windows.Forms.ColumnHeader chZone;
        private System.Windows.Forms.ColumnHeader chArea;
        private System.Windows.Forms.ColumnHeader chCopper;
        private System.Windows.Forms.ColumnHeader chPerc;
        private System.Windows.Forms.Button btCalc;
        private System.Windows.Forms.Button btUsage;
        private System.Windows.Forms.Button btClose;
    }
}
