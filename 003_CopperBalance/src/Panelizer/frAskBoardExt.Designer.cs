namespace CopperBalance.Panelizer
{
    partial class frAskBoardExt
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
            this.lbLayer = new System.Windows.Forms.Label();
            this.tbLayer = new System.Windows.Forms.TextBox();
            this.btPick = new System.Windows.Forms.Button();
            this.lbExtent = new System.Windows.Forms.Label();
            this.ckBedExtent = new System.Windows.Forms.CheckBox();
            this.btOK = new System.Windows.Forms.Button();
            this.btIgnore = new System.Windows.Forms.Button();
            this.btCancel = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // lbLayer
            // 
            this.lbLayer.AutoSize = true;
            this.lbLayer.Location = new System.Drawing.Point(12, 15);
            this.lbLayer.Name = "lbLayer";
            this.lbLayer.Size = new System.Drawing.Size(111, 13);
            this.lbLayer.Text = "Board outline layer:";
            // 
            // tbLayer
            // 
            this.tbLayer.Location = new System.Drawing.Point(130, 12);
            this.tbLayer.Name = "tbLayer";
            this.tbLayer.Size = new System.Drawing.Size(150, 20);
            this.tbLayer.TabIndex = 0;
            this.tbLayer.Leave += new System.EventHandler(this.tbLayer_Leave);
            // 
            // btPick
            // 
            this.btPick.Location = new System.Drawing.Point(286, 10);
            this.btPick.Name = "btPick";
            this.btPick.Size = new System.Drawing.Size(30, 23);
            this.btPick.TabIndex = 1;
            this.btPick.Text = ">";
            this.btPick.UseVisualStyleBackColor = true;
            this.btPick.Click += new System.EventHandler(this.btPick_Click);
            // 
            // lbExtent
            // 
            this.lbExtent.Location = new System.Drawing.Point(12, 42);
            this.lbExtent.Name = "lbExtent";
            this.lbExtent.Size = new System.Drawing.Size(304, 20);
            // 
            // ckBedExtent
            // 
            this.ckBedExtent.AutoSize = true;
            this.ckBedExtent.Location = new System.Drawing.Point(15, 66);
            this.ckBedExtent.Name = "ckBedExtent";
            this.ckBedExtent.Size = new System.Drawing.Size(200, 17);
            this.ckBedExtent.TabIndex = 2;
            this.ckBedExtent.Text = "Use the job bed extent for the panel";
            this.ckBedExtent.Visible = false;
            // 
            // btOK
            // 
            this.btOK.Location = new System.Drawing.Point(12, 95);
            this.btOK.Name = "btOK";
            this.btOK.Size = new System.Drawing.Size(75, 23);
            this.btOK.TabIndex = 3;
            this.btOK.Text = "OK";
            this.btOK.UseVisualStyleBackColor = true;
            this.btOK.Click += new System.EventHandler(this.btOK_Click);
            // 
            // btIgnore
            // 
            this.btIgnore.DialogResult = System.Windows.Forms.DialogResult.Ignore;
            this.btIgnore.Location = new System.Drawing.Point(93, 95);
            this.btIgnore.Name = "btIgnore";
            this.btIgnore.Size = new System.Drawing.Size(142, 23);
            this.btIgnore.TabIndex = 4;
            this.btIgnore.Text = "Ignore (no job board)";
            this.btIgnore.UseVisualStyleBackColor = true;
            // 
            // btCancel
            // 
            this.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btCancel.Location = new System.Drawing.Point(241, 95);
            this.btCancel.Name = "btCancel";
            this.btCancel.Size = new System.Drawing.Size(75, 23);
            this.btCancel.TabIndex = 5;
            this.btCancel.Text = "Cancel";
            this.btCancel.UseVisualStyleBackColor = true;
            // 
            // frAskBoardExt
            // 
            this.AcceptButton = this.btOK;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btCancel;
            this.ClientSize = new System.Drawing.Size(330, 130);
            this.Controls.Add(this.lbLayer);
            this.Controls.Add(this.tbLayer);
            this.Controls.Add(this.btPick);
            this.Controls.Add(this.lbExtent);
            this.Controls.Add(this.ckBedExtent);
            this.Controls.Add(this.btOK);
            this.Controls.Add(this.btIgnore);
            this.Controls.Add(this.btCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frAskBoardExt";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Job Board";
            this.Load += new System.EventHandler(this.frAskBoardExt_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        protected System.Windows.Forms.Label lbLayer;
        protected System.Windows.Forms.TextBox tbLayer;
        protected System.Windows.Forms.Button btPick;
        protected System.Windows.Forms.Label lbExtent;
        protected System.Windows.Forms.CheckBox ckBedExtent;
        protected System.Windows.Forms.Button btOK;
        protected System.Windows.Forms.Button btIgnore;
        protected System.Windows.Forms.Button btCancel;
    }
}
