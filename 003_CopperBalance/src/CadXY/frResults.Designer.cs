namespace CopperBalance.CadXY
{
    partial class frResults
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
            this.lbSummary = new System.Windows.Forms.Label();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tp1 = new System.Windows.Forms.TabPage();
            this.lbCap1 = new System.Windows.Forms.Label();
            this.lb1 = new System.Windows.Forms.ListBox();
            this.tp2 = new System.Windows.Forms.TabPage();
            this.lbCap2 = new System.Windows.Forms.Label();
            this.lb2 = new System.Windows.Forms.ListBox();
            this.tp3 = new System.Windows.Forms.TabPage();
            this.lbCap3 = new System.Windows.Forms.Label();
            this.lb3 = new System.Windows.Forms.ListBox();
            this.tp4 = new System.Windows.Forms.TabPage();
            this.lbCap4 = new System.Windows.Forms.Label();
            this.lb4 = new System.Windows.Forms.ListBox();
            this.tp5 = new System.Windows.Forms.TabPage();
            this.lbCap5 = new System.Windows.Forms.Label();
            this.lb5 = new System.Windows.Forms.ListBox();
            this.tp6 = new System.Windows.Forms.TabPage();
            this.lbCap6 = new System.Windows.Forms.Label();
            this.lb6 = new System.Windows.Forms.ListBox();
            this.btSave = new System.Windows.Forms.Button();
            this.btPrint = new System.Windows.Forms.Button();
            this.btClose = new System.Windows.Forms.Button();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.tabControl1.SuspendLayout();
            this.tp1.SuspendLayout();
            this.tp2.SuspendLayout();
            this.tp3.SuspendLayout();
            this.tp4.SuspendLayout();
            this.tp5.SuspendLayout();
            this.tp6.SuspendLayout();
            this.SuspendLayout();
            // 
            // lbSummary
            // 
            this.lbSummary.Location = new System.Drawing.Point(12, 9);
            this.lbSummary.Name = "lbSummary";
            this.lbSummary.Size = new System.Drawing.Size(660, 60);
            this.lbSummary.TabIndex = 0;
            this.lbSummary.Text = "summary";
            // 
            // tabControl1
            // 
            this.tabControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.tabControl1.Controls.Add(this.tp1);
            this.tabControl1.Controls.Add(this.tp2);
            this.tabControl1.Controls.Add(this.tp3);
            this.tabControl1.Controls.Add(this.tp4);
            this.tabControl1.Controls.Add(this.tp5);
            this.tabControl1.Controls.Add(this.tp6);
            this.tabControl1.Location = new System.Drawing.Point(12, 72);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(660, 330);
            this.tabControl1.TabIndex = 1;
            // 
            // tp1
            // 
            this.tp1.Controls.Add(this.lb1);
            this.tp1.Controls.Add(this.lbCap1);
            this.tp1.Location = new System.Drawing.Point(4, 22);
            this.tp1.Name = "tp1";
            this.tp1.Size = new System.Drawing.Size(652, 304);
            this.tp1.TabIndex = 0;
            this.tp1.Text = "Missing CAD parts";
            // 
            // lbCap1
            // 
            this.lbCap1.Dock = System.Windows.Forms.DockStyle.Top;
            this.lbCap1.Location = new System.Drawing.Point(0, 0);
            this.lbCap1.Name = "lbCap1";
            this.lbCap1.Size = new System.Drawing.Size(652, 40);
            this.lbCap1.TabIndex = 0;
            // 
            // lb1
            // 
            this.lb1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lb1.HorizontalScrollbar = true;
            this.lb1.Location = new System.Drawing.Point(0, 40);
            this.lb1.Name = "lb1";
            this.lb1.Size = new System.Drawing.Size(652, 264);
            this.lb1.TabIndex = 1;
            // 
            // tp2
            // 
            this.tp2.Controls.Add(this.lb2);
            this.tp2.Controls.Add(this.lbCap2);
            this.tp2.Location = new System.Drawing.Point(4, 22);
            this.tp2.Name = "tp2";
            this.tp2.Size = new System.Drawing.Size(652, 304);
            this.tp2.TabIndex = 1;
            this.tp2.Text = "Unused CAD parts";
            // 
            // lbCap2
            // 
            this.lbCap2.Dock = System.Windows.Forms.DockStyle.Top;
            this.lbCap2.Location = new System.Drawing.Point(0, 0);
            this.lbCap2.Name = "lbCap2";
            this.lbCap2.Size = new System.Drawing.Size(652, 40);
            this.lbCap2.TabIndex = 0;
            // 
            // lb2
            // 
            this.lb2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lb2.HorizontalScrollbar = true;
            this.lb2.Location = new System.Drawing.Point(0, 40);
            this.lb2.Name = "lb2";
            this.lb2.Size = new System.Drawing.Size(652, 264);
            this.lb2.TabIndex = 1;
            // 
            // tp3
            // 
            this.tp3.Controls.Add(this.lb3);
            this.tp3.Controls.Add(this.lbCap3);
            this.tp3.Location = new System.Drawing.Point(4, 22);
            this.tp3.Name = "tp3";
            this.tp3.Size = new System.Drawing.Size(652, 304);
            this.tp3.TabIndex = 2;
            this.tp3.Text = "Several CAD parts";
            // 
            // lbCap3
            // 
            this.lbCap3.Dock = System.Windows.Forms.DockStyle.Top;
            this.lbCap3.Location = new System.Drawing.Point(0, 0);
            this.lbCap3.Name = "lbCap3";
            this.lbCap3.Size = new System.Drawing.Size(652, 40);
            this.lbCap3.TabIndex = 0;
            // 
            // lb3
            // 
            this.lb3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lb3.HorizontalScrollbar = true;
            this.lb3.Location = new System.Drawing.Point(0, 40);
            this.lb3.Name = "lb3";
            this.lb3.Size = new System.Drawing.Size(652, 264);
            this.lb3.TabIndex = 1;
            // 
            // tp4
            // 
            this.tp4.Controls.Add(this.lb4);
            this.tp4.Controls.Add(this.lbCap4);
            this.tp4.Location = new System.Drawing.Point(4, 22);
            this.tp4.Name = "tp4";
            this.tp4.Size = new System.Drawing.Size(652, 304);
            this.tp4.TabIndex = 3;
            this.tp4.Text = "Centroids";
            // 
            // lbCap4
            // 
            this.lbCap4.Dock = System.Windows.Forms.DockStyle.Top;
            this.lbCap4.Location = new System.Drawing.Point(0, 0);
            this.lbCap4.Name = "lbCap4";
            this.lbCap4.Size = new System.Drawing.Size(652, 40);
            this.lbCap4.TabIndex = 0;
            // 
            // lb4
            // 
            this.lb4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lb4.HorizontalScrollbar = true;
            this.lb4.Location = new System.Drawing.Point(0, 40);
            this.lb4.Name = "lb4";
            this.lb4.Size = new System.Drawing.Size(652, 264);
            this.lb4.TabIndex = 1;
            // 
            // tp5
            // 
            this.tp5.Controls.Add(this.lb5);
            this.tp5.Controls.Add(this.lbCap5);
            this.tp5.Location = new System.Drawing.Point(4, 22);
            this.tp5.Name = "tp5";
            this.tp5.Size = new System.Drawing.Size(652, 304);
            this.tp5.TabIndex = 4;
            this.tp5.Text = "Rotations";
            // 
            // lbCap5
            // 
            this.lbCap5.Dock = System.Windows.Forms.DockStyle.Top;
            this.lbCap5.Location = new System.Drawing.Point(0, 0);
            this.lbCap5.Name = "lbCap5";
            this.lbCap5.Size = new System.Drawing.Size(652, 40);
            this.lbCap5.TabIndex = 0;
            // 
            // lb5
            // 
            this.lb5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lb5.HorizontalScrollbar = true;
            this.lb5.Location = new System.Drawing.Point(0, 40);
            this.lb5.Name = "lb5";
            this.lb5.Size = new System.Drawing.Size(652, 264);
            this.lb5.TabIndex = 1;
            // 
            // tp6
            // 
            this.tp6.Controls.Add(this.lb6);
            this.tp6.Controls.Add(this.lbCap6);
            this.tp6.Location = new System.Drawing.Point(4, 22);
            this.tp6.Name = "tp6";
            this.tp6.Size = new System.Drawing.Size(652, 304);
            this.tp6.TabIndex = 5;
            this.tp6.Text = "Reference designators";
            // 
            // lbCap6
            // 
            this.lbCap6.Dock = System.Windows.Forms.DockStyle.Top;
            this.lbCap6.Location = new System.Drawing.Point(0, 0);
            this.lbCap6.Name = "lbCap6";
            this.lbCap6.Size = new System.Drawing.Size(652, 40);
            this.lbCap6.TabIndex = 0;
            // 
            // lb6
            // 
            this.lb6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lb6.HorizontalScrollbar = true;
            this.lb6.Location = new System.Drawing.Point(0, 40);
            this.lb6.Name = "lb6";
            this.lb6.Size = new System.Drawing.Size(652, 264);
            this.lb6.TabIndex = 1;
            // 
            // btSave
            // 
            this.btSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btSave.Location = new System.Drawing.Point(426, 410);
            this.btSave.Name = "btSave";
            this.btSave.Size = new System.Drawing.Size(75, 25);
            this.btSave.TabIndex = 2;
            this.btSave.Text = "Save...";
            this.btSave.UseVisualStyleBackColor = true;
            this.btSave.Click += new System.EventHandler(this.btSave_Click);
            // 
            // btPrint
            // 
            this.btPrint.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btPrint.Location = new System.Drawing.Point(508, 410);
            this.btPrint.Name = "btPrint";
            this.btPrint.Size = new System.Drawing.Size(75, 25);
            this.btPrint.TabIndex = 3;
            this.btPrint.Text = "Print";
            this.btPrint.UseVisualStyleBackColor = true;
            this.btPrint.Click += new System.EventHandler(this.btPrint_Click);
            // 
            // btClose
            // 
            this.btClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btClose.Location = new System.Drawing.Point(590, 410);
            this.btClose.Name = "btClose";
            this.btClose.Size = new System.Drawing.Size(75, 25);
            this.btClose.TabIndex = 4;
            this.btClose.Text = "Close";
            this.btClose.UseVisualStyleBackColor = true;
            this.btClose.Click += new System.EventHandler(this.btClose_Click);
            // 
            // saveFileDialog1
            // 
            this.saveFileDialog1.DefaultExt = "txt";
            this.saveFileDialog1.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*";
            // 
            // frResults
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btClose;
            this.ClientSize = new System.Drawing.Size(684, 447);
            this.Controls.Add(this.btClose);
            this.Controls.Add(this.btPrint);
            this.Controls.Add(this.btSave);
            this.Controls.Add(this.tabControl1);
            this.Controls.Add(this.lbSummary);
            this.Name = "frResults";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "CAD-XY Compare / Merge Results";
            this.tabControl1.ResumeLayout(false);
            this.tp1.ResumeLayout(false);
            this.tp2.ResumeLayout(false);
            this.tp3.ResumeLayout(false);
            this.tp4.ResumeLayout(false);
            this.tp5.ResumeLayout(false);
            this.tp6.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Label lbSummary;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage tp1;
        private System.Windows.Forms.Label lbCap1;
        private System.Windows.Forms.ListBox lb1;
        private System.Windows.Forms.TabPage tp2;
        private System.Windows.Forms.Label lbCap2;
        private System.Windows.Forms.ListBox lb2;
        private System.Windows.Forms.TabPage tp3;
        private System.Windows.Forms.Label lbCap3;
        private System.Windows.Forms.ListBox lb3;
        private System.Windows.Forms.TabPage tp4;
        private System.Windows.Forms.Label lbCap4;
        private System.Windows.Forms.ListBox lb4;
        private System.Windows.Forms.TabPage tp5;
        private System.Windows.Forms.Label lbCap5;
        private System.Windows.Forms.ListBox lb5;
        private System.Windows.Forms.TabPage tp6;
        private System.Windows.Forms.Label lbCap6;
        private System.Windows.Forms.ListBox lb6;
        private System.Windows.Forms.Button btSave;
        private System.Windows.Forms.Button btPrint;
        private System.Windows.Forms.Button btClose;
        private System.Windows.Forms.SaveFileDialog saveFileDialog1;
    }
}
