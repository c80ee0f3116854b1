namespace CADXYForm
{
    partial class Form1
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
            this.gbFormat = new System.Windows.Forms.GroupBox();
            this.rbDelimited = new System.Windows.Forms.RadioButton();
            this.rbFixed = new System.Windows.Forms.RadioButton();
            this.lbDelim = new System.Windows.Forms.Label();
            this.cbDelim = new System.Windows.Forms.ComboBox();
            this.lbHeader = new System.Windows.Forms.Label();
            this.nudHeader = new System.Windows.Forms.NumericUpDown();
            this.lbUnit = new System.Windows.Forms.Label();
            this.cbUnit = new System.Windows.Forms.ComboBox();
            this.lbScale = new System.Windows.Forms.Label();
            this.tbScale = new System.Windows.Forms.TextBox();
            this.lbRot = new System.Windows.Forms.Label();
            this.cbRot = new System.Windows.Forms.ComboBox();
            this.dgvFields = new System.Windows.Forms.DataGridView();
            this.colField = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colCol = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colWidth = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvRaw = new System.Windows.Forms.DataGridView();
            this.dgvXY = new System.Windows.Forms.DataGridView();
            this.lbCount = new System.Windows.Forms.Label();
            this.btFile = new System.Windows.Forms.Button();
            this.btOK = new System.Windows.Forms.Button();
            this.btCancel = new System.Windows.Forms.Button();
            this.gbFormat.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudHeader)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvFields)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvRaw)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvXY)).BeginInit();
            this.SuspendLayout();
            // 
            // gbFormat
            // 
            this.gbFormat.Controls.Add(this.rbDelimited);
            this.gbFormat.Controls.Add(this.rbFixed);
            this.gbFormat.Controls.Add(this.lbDelim);
            this.gbFormat.Controls.Add(this.cbDelim);
            this.gbFormat.Controls.Add(this.lbHeader);
            this.gbFormat.Controls.Add(this.nudHeader);
            this.gbFormat.Controls.Add(this.lbUnit);
            this.gbFormat.Controls.Add(this.cbUnit);
            this.gbFormat.Controls.Add(this.lbScale);
            this.gbFormat.Controls.Add(this.tbScale);
            this.gbFormat.Controls.Add(this.lbRot);
            this.gbFormat.Controls.Add(this.cbRot);
            this.gbFormat.Location = new System.Drawing.Point(12, 12);
            this.gbFormat.Name = "gbFormat";
            this.gbFormat.Size = new System.Drawing.Size(260, 228);
            this.gbFormat.TabIndex = 0;
            this.gbFormat.TabStop = false;
            this.gbFormat.Text = "File Options";
            // 
            // rbDelimited
            // 
            this.rbDelimited.AutoSize = true;
            this.rbDelimited.Checked = true;
            this.rbDelimited.Location = new System.Drawing.Point(12, 22);
            this.rbDelimited.Name = "rbDelimited";
            this.rbDelimited.Size = new System.Drawing.Size(110, 17);
            this.rbDelimited.TabIndex = 0;
            this.rbDelimited.TabStop = true;
            this.rbDelimited.Text = "Delimited fields";
            this.rbDelimited.UseVisualStyleBackColor = true;
            // 
            // rbFixed
            // 
            this.rbFixed.AutoSize = true;
            this.rbFixed.Location = new System.Drawing.Point(12, 45);
            this.rbFixed.Name = "rbFixed";
            this.rbFixed.Size = new System.Drawing.Size(100, 17);
            this.rbFixed.TabIndex = 1;
            this.rbFixed.Text = "Fixed columns";
            this.rbFixed.UseVisualStyleBackColor = true;
            this.rbFixed.CheckedChanged += new System.EventHandler(this.options_Changed);
            // 
            // lbDelim
            // 
            this.lbDelim.AutoSize = true;
            this.lbDelim.Location = new System.Drawing.Point(12, 75);
            this.lbDelim.Name = "lbDelim";
            this.lbDelim.Size = new System.Drawing.Size(55, 13);
            this.lbDelim.TabIndex = 2;
            this.lbDelim.Text = "Delimiter";
            // 
            // cbDelim
            // 
            this.cbDelim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbDelim.Items.AddRange(new object[] {
            "Space",
            "Comma",
            "Tab",
            "Semicolon"});
            this.cbDelim.Location = new System.Drawing.Point(130, 72);
            this.cbDelim.Name = "cbDelim";
            this.cbDelim.Size = new System.Drawing.Size(115, 21);
            this.cbDelim.TabIndex = 3;
            this.cbDelim.SelectedIndexChanged += new System.EventHandler(this.options_Changed);
            // 
            // lbHeader
            // 
            this.lbHeader.AutoSize = true;
            this.lbHeader.Location = new System.Drawing.Point(12, 105);
            this.lbHeader.Name = "lbHeader";
            this.lbHeader.Size = new System.Drawing.Size(110, 13);
            this.lbHeader.TabIndex = 4;
            this.lbHeader.Text = "Number of header lines";
            // 
            // nudHeader
            // 
            this.nudHeader.Location = new System.Drawing.Point(130, 102);
            this.nudHeader.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.nudHeader.Name = "nudHeader";
            this.nudHeader.Size = new System.Drawing.Size(115, 20);
            this.nudHeader.TabIndex = 5;
            this.nudHeader.ValueChanged += new System.EventHandler(this.options_Changed);
            // 
            // lbUnit
            // 
            this.lbUnit.AutoSize = true;
            this.lbUnit.Location = new System.Drawing.Point(12, 135);
            this.lbUnit.Name = "lbUnit";
            this.lbUnit.Size = new System.Drawing.Size(31, 13);
            this.lbUnit.TabIndex = 6;
            this.lbUnit.Text = "Units";
            // 
            // cbUnit
            // 
            this.cbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbUnit.Items.AddRange(new object[] {
            "Inches",
            "mm",
            "Mils",
            "Microns"});
            this.cbUnit.Location = new System.Drawing.Point(130, 132);
            this.cbUnit.Name = "cbUnit";
            this.cbUnit.Size = new System.Drawing.Size(115, 21);
            this.cbUnit.TabIndex = 7;
            // 
            // lbScale
            // 
            this.lbScale.AutoSize = true;
            this.lbScale.Location = new System.Drawing.Point(12, 165);
            this.lbScale.Name = "lbScale";
            this.lbScale.Size = new System.Drawing.Size(67, 13);
            this.lbScale.TabIndex = 8;
            this.lbScale.Text = "Scale factor";
            // 
            // tbScale
            // 
            this.tbScale.Location = new System.Drawing.Point(130, 162);
            this.tbScale.Name = "tbScale";
            this.tbScale.Size = new System.Drawing.Size(115, 20);
            this.tbScale.TabIndex = 9;
            this.tbScale.Text = "1";
            // 
            // lbRot
            // 
            this.lbRot.AutoSize = true;
            this.lbRot.Location = new System.Drawing.Point(12, 195);
            this.lbRot.Name = "lbRot";
            this.lbRot.Size = new System.Drawing.Size(47, 13);
            this.lbRot.TabIndex = 10;
            this.lbRot.Text = "Rotation";
            // 
            // cbRot
            // 
            this.cbRot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbRot.Items.AddRange(new object[] {
            "Counterclockwise",
            "Clockwise"});
            this.cbRot.Location = new System.Drawing.Point(130, 192);
            this.cbRot.Name = "cbRot";
            this.cbRot.Size = new System.Drawing.Size(115, 21);
            this.cbRot.TabIndex = 11;
            // 
            // dgvFields
            // 
            this.dgvFields.AllowUserToAddRows = false;
            this.dgvFields.AllowUserToDeleteRows = false;
            this.dgvFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvFields.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colField,
            this.colCol,
            this.colWidth});
            this.dgvFields.Location = new System.Drawing.Point(12, 250);
            this.dgvFields.Name = "dgvFields";
            this.dgvFields.RowHeadersVisible = false;
            this.dgvFields.Size = new System.Drawing.Size(260, 230);
            this.dgvFields.TabIndex = 1;
            this.dgvFields.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.options_Changed);
            // 
            // colField
            // 
            this.colField.HeaderText = "Field";
            this.colField.Name = "colField";
            this.colField.ReadOnly = true;
            this.colField.Width = 90;
            // 
            // colCol
            // 
            this.colCol.HeaderText = "Field / column";
            this.colCol.Name = "colCol";
            this.colCol.Width = 100;
            // 
            // colWidth
            // 
            this.colWidth.HeaderText = "Width";
            this.colWidth.Name = "colWidth";
            this.colWidth.ReadOnly = true;
            this.colWidth.Width = 60;
            // 
            // dgvRaw
            // 
            this.dgvRaw.AllowUserToAddRows = false;
            this.dgvRaw.AllowUserToDeleteRows = false;
            this.dgvRaw.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvRaw.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvRaw.Location = new System.Drawing.Point(285, 18);
            this.dgvRaw.Name = "dgvRaw";
            this.dgvRaw.ReadOnly = true;
            this.dgvRaw.Size = new System.Drawing.Size(520, 180);
            this.dgvRaw.TabIndex = 2;
            // 
            // dgvXY
            // 
            this.dgvXY.AllowUserToAddRows = false;
            this.dgvXY.AllowUserToDeleteRows = false;
            this.dgvXY.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvXY.Location = new System.Drawing.Point(285, 210);
            this.dgvXY.Name = "dgvXY";
            this.dgvXY.ReadOnly = true;
            this.dgvXY.Size = new System.Drawing.Size(520, 270);
            this.dgvXY.TabIndex = 3;
            // 
            // lbCount
            // 
            this.lbCount.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.lbCount.AutoSize = true;
            this.lbCount.Location = new System.Drawing.Point(285, 495);
            this.lbCount.Name = "lbCount";
            this.lbCount.Size = new System.Drawing.Size(70, 13);
            this.lbCount.TabIndex = 4;
            this.lbCount.Text = "0 placements";
            // 
            // btFile
            // 
            this.btFile.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btFile.Location = new System.Drawing.Point(12, 490);
            this.btFile.Name = "btFile";
            this.btFile.Size = new System.Drawing.Size(100, 25);
            this.btFile.TabIndex = 5;
            this.btFile.Text = "File ...";
            this.btFile.UseVisualStyleBackColor = true;
            this.btFile.Click += new System.EventHandler(this.btFile_Click);
            // 
            // btOK
            // 
            this.btOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btOK.Location = new System.Drawing.Point(595, 490);
            this.btOK.Name = "btOK";
            this.btOK.Size = new System.Drawing.Size(100, 25);
            this.btOK.TabIndex = 6;
            this.btOK.Text = "OK";
            this.btOK.UseVisualStyleBackColor = true;
            this.btOK.Click += new System.EventHandler(this.btOK_Click);
            // 
            // btCancel
            // 
            this.btCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btCancel.Location = new System.Drawing.Point(705, 490);
            this.btCancel.Name = "btCancel";
            this.btCancel.Size = new System.Drawing.Size(100, 25);
            this.btCancel.TabIndex = 7;
            this.btCancel.Text = "Cancel";
            this.btCancel.UseVisualStyleBackColor = true;
            // 
            // Form1
            // 
            this.AcceptButton = this.btOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btCancel;
            this.ClientSize = new System.Drawing.Size(817, 527);
            this.Controls.Add(this.gbFormat);
            this.Controls.Add(this.dgvFields);
            this.Controls.Add(this.dgvRaw);
            this.Controls.Add(this.dgvXY);
            this.Controls.Add(this.lbCount);
            this.Controls.Add(this.btFile);
            this.Controls.Add(this.btOK);
            this.Controls.Add(this.btCancel);
            this.MinimizeBox = false;
            this.Name = "Form1";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "CAD-XY File";
            this.Load += new System.EventHandler(this.Form1_Load);
            this.gbFormat.ResumeLayout(false);
            this.gbFormat.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudHeader)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvFields)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvRaw)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvXY)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.GroupBox gbFormat;
        private System.Windows.Forms.RadioButton rbDelimited;
        private System.Windows.Forms.RadioButton rbFixed;
        private System.Windows.Forms.Label lbDelim;
        private System.Windows.Forms.ComboBox cbDelim;
        private System.Windows.Forms.Label lbHeader;
        private System.Windows.Forms.NumericUpDown nudHeader;
        private System.Windows.Forms.Label lbUnit;
        private System.Windows.Forms.ComboBox cbUnit;
        private System.Windows.Forms.Label lbScale;
        private System.Windows.Forms.TextBox tbScale;
        private System.Windows.Forms.Label lbRot;
        private System.Windows.Forms.ComboBox cbRot;
        private System.Windows.Forms.DataGridView dgvFields;
        private System.Windows.Forms.DataGridViewTextBoxColumn colField;
        private System.Windows.Forms.DataGridViewTextBoxColumn colCol;
        private System.Windows.Forms.DataGridViewTextBoxColumn colWidth;
        private System.Windows.Forms.DataGridView dgvRaw;
        private System.Windows.Forms.DataGridView dgvXY;
        private System.Windows.Forms.Label lbCount;
        private System.Windows.Forms.Button btFile;
        private System.Windows.Forms.Button btOK;
        private System.Windows.Forms.Button btCancel;
    }
}
