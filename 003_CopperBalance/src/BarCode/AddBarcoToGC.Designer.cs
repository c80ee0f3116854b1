namespace CopperBalance.BarCode
{
    partial class AddBarcoToGC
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
            this.lbData = new System.Windows.Forms.Label();
            this.tbData = new System.Windows.Forms.TextBox();
            this.lbLayer = new System.Windows.Forms.Label();
            this.tbLayer = new System.Windows.Forms.TextBox();
            this.lbX = new System.Windows.Forms.Label();
            this.tbX = new System.Windows.Forms.TextBox();
            this.lbY = new System.Windows.Forms.Label();
            this.tbY = new System.Windows.Forms.TextBox();
            this.lbHeight = new System.Windows.Forms.Label();
            this.tbHeight = new System.Windows.Forms.TextBox();
            this.lbUnit = new System.Windows.Forms.Label();
            this.btLayer = new System.Windows.Forms.Button();
            this.btOK = new System.Windows.Forms.Button();
            this.btCancel = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // lbData
            // 
            this.lbData.AutoSize = true;
            this.lbData.Location = new System.Drawing.Point(12, 18);
            this.lbData.Name = "lbData";
            this.lbData.Size = new System.Drawing.Size(40, 13);
            this.lbData.TabIndex = 0;
            this.lbData.Text = "Data";
            // 
            // tbData
            // 
            this.tbData.Location = new System.Drawing.Point(70, 15);
            this.tbData.Name = "tbData";
            this.tbData.Size = new System.Drawing.Size(200, 20);
            this.tbData.TabIndex = 1;
            this.tbData.Text = "";
            // 
            // lbLayer
            // 
            this.lbLayer.AutoSize = true;
            this.lbLayer.Location = new System.Drawing.Point(12, 48);
            this.lbLayer.Name = "lbLayer";
            this.lbLayer.Size = new System.Drawing.Size(40, 13);
            this.lbLayer.TabIndex = 2;
            this.lbLayer.Text = "Layer";
            // 
            // tbLayer
            // 
            this.tbLayer.Location = new System.Drawing.Point(70, 45);
            this.tbLayer.Name = "tbLayer";
            this.tbLayer.Size = new System.Drawing.Size(200, 20);
            this.tbLayer.TabIndex = 3;
            this.tbLayer.Text = "";
            // 
            // lbX
            // 
            this.lbX.AutoSize = true;
            this.lbX.Location = new System.Drawing.Point(12, 78);
            this.lbX.Name = "lbX";
            this.lbX.Size = new System.Drawing.Size(40, 13);
            this.lbX.TabIndex = 4;
            this.lbX.Text = "X";
            // 
            // tbX
            // 
            this.tbX.Location = new System.Drawing.Point(70, 75);
            this.tbX.Name = "tbX";
            this.tbX.Size = new System.Drawing.Size(80, 20);
            this.tbX.TabIndex = 5;
            this.tbX.Text = "0";
            // 
            // lbY
            // 
            this.lbY.AutoSize = true;
            this.lbY.Location = new System.Drawing.Point(12, 108);
            this.lbY.Name = "lbY";
            this.lbY.Size = new System.Drawing.Size(40, 13);
            this.lbY.TabIndex = 6;
            this.lbY.Text = "Y";
            // 
            // tbY
            // 
            this.tbY.Location = new System.Drawing.Point(70, 105);
            this.tbY.Name = "tbY";
            this.tbY.Size = new System.Drawing.Size(80, 20);
            this.tbY.TabIndex = 7;
            this.tbY.Text = "0";
            // 
            // lbHeight
            // 
            this.lbHeight.AutoSize = true;
            this.lbHeight.Location = new System.Drawing.Point(12, 138);
            this.lbHeight.Name = "lbHeight";
            this.lbHeight.Size = new System.Drawing.Size(40, 13);
            this.lbHeight.TabIndex = 8;
            this.lbHeight.Text = "Height";
            // 
            // tbHeight
            // 
            this.tbHeight.Location = new System.Drawing.Point(70, 135);
            this.tbHeight.Name = "tbHeight";
            this.tbHeight.Size = new System.Drawing.Size(80, 20);
            this.tbHeight.TabIndex = 9;
            this.tbHeight.Text = "0.25";
            // 
            // lbUnit
            // 
            this.lbUnit.AutoSize = true;
            this.lbUnit.Location = new System.Drawing.Point(156, 78);
            this.lbUnit.Name = "lbUnit";
            this.lbUnit.Size = new System.Drawing.Size(30, 13);
            this.lbUnit.TabIndex = 10;
            this.lbUnit.Text = "unit";
            // 
            // btLayer
            // 
            this.btLayer.Location = new System.Drawing.Point(276, 44);
            this.btLayer.Name = "btLayer";
            this.btLayer.Size = new System.Drawing.Size(30, 23);
            this.btLayer.TabIndex = 11;
            this.btLayer.Text = ">";
            this.btLayer.UseVisualStyleBackColor = true;
            this.btLayer.Click += new System.EventHandler(this.btLayer_Click);
            // 
            // btOK
            // 
            this.btOK.Location = new System.Drawing.Point(150, 170);
            this.btOK.Name = "btOK";
            this.btOK.Size = new System.Drawing.Size(75, 23);
            this.btOK.TabIndex = 12;
            this.btOK.Text = "OK";
            this.btOK.UseVisualStyleBackColor = true;
            this.btOK.Click += new System.EventHandler(this.btOK_Click);
            // 
            // btCancel
            // 
            this.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btCancel.Location = new System.Drawing.Point(231, 170);
            this.btCancel.Name = "btCancel";
            this.btCancel.Size = new System.Drawing.Size(75, 23);
            this.btCancel.TabIndex = 13;
            this.btCancel.Text = "Cancel";
            this.btCancel.UseVisualStyleBackColor = true;
            // 
            // AddBarcoToGC
            // 
            this.AcceptButton = this.btOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btCancel;
            this.ClientSize = new System.Drawing.Size(318, 205);
            this.Controls.Add(this.btCancel);
            this.Controls.Add(this.btOK);
            this.Controls.Add(this.btLayer);
            this.Controls.Add(this.lbUnit);
            this.Controls.Add(this.tbData);
            this.Controls.Add(this.lbData);
            this.Controls.Add(this.tbLayer);
            this.Controls.Add(this.lbLayer);
            this.Controls.Add(this.tbX);
            this.Controls.Add(this.lbX);
            this.Controls.Add(this.tbY);
            this.Controls.Add(this.lbY);
            this.Controls.Add(this.tbHeight);
            this.Controls.Add(this.lbHeight);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AddBarcoToGC";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Add Barcode (Code 128)";
            this.Load += new System.EventHandler(this.AddBarcoToGC_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label lbData;
        private System.Windows.Forms.TextBox tbData;
        private System.Windows.Forms.Label lbLayer;
        private System.Windows.Forms.TextBox tbLayer;
        private System.Windows.Forms.Label lbX;
        private System.Windows.Forms.TextBox tbX;
        private System.Windows.Forms.Label lbY;
        private System.Windows.Forms.TextBox tbY;
        private System.Windows.Forms.Label lbHeight;
        private System.Windows.Forms.TextBox tbHeight;
        private System.Windows.Forms.Label lbUnit;
        private System.Windows.Forms.Button btLayer;
        private System.Windows.Forms.Button btOK;
        private System.Windows.Forms.Button btCancel;
    }
}
