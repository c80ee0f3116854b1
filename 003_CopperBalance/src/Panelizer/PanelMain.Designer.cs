namespace CopperBalance.Panelizer
{
    partial class PanelMain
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
            this.pnLeft = new System.Windows.Forms.Panel();
            this.grBoard = new System.Windows.Forms.GroupBox();
            this.lbUnit = new System.Windows.Forms.Label();
            this.cbUnit = new System.Windows.Forms.ComboBox();
            this.grSub = new System.Windows.Forms.GroupBox();
            this.lbRows = new System.Windows.Forms.Label();
            this.nudRows = new System.Windows.Forms.NumericUpDown();
            this.lbCols = new System.Windows.Forms.Label();
            this.nudCols = new System.Windows.Forms.NumericUpDown();
            this.lbBoardW = new System.Windows.Forms.Label();
            this.tbBoardW = new NumericTextBox();
            this.lbBoardH = new System.Windows.Forms.Label();
            this.tbBoardH = new NumericTextBox();
            this.lbColSpace = new System.Windows.Forms.Label();
            this.tbColSpace = new NumericTextBox();
            this.lbRowSpace = new System.Windows.Forms.Label();
            this.tbRowSpace = new NumericTextBox();
            this.lbSubBorderX = new System.Windows.Forms.Label();
            this.tbSubBorderX = new NumericTextBox();
            this.lbSubBorderY = new System.Windows.Forms.Label();
            this.tbSubBorderY = new NumericTextBox();
            this.lbSubClr = new System.Windows.Forms.Label();
            this.tbSubClr = new NumericTextBox();
            this.ckRotate = new System.Windows.Forms.CheckBox();
            this.btPanels = new System.Windows.Forms.Button();
            this.btRun = new System.Windows.Forms.Button();
            this.btImport = new System.Windows.Forms.Button();
            this.btClose = new System.Windows.Forms.Button();
            this.lvResults = new System.Windows.Forms.ListView();
            this.pnPreview = new System.Windows.Forms.Panel();
            this.statusStrip = new System.Windows.Forms.StatusStrip();
            this.toolStripStatusLabel = new System.Windows.Forms.ToolStripStatusLabel();
            this.progressBar1 = new System.Windows.Forms.ToolStripProgressBar();
            this.chPanel = new System.Windows.Forms.ColumnHeader();
            this.chSize = new System.Windows.Forms.ColumnHeader();
            this.chSub = new System.Windows.Forms.ColumnHeader();
            this.chBoards = new System.Windows.Forms.ColumnHeader();
            this.chYield = new System.Windows.Forms.ColumnHeader();
            this.chCost = new System.Windows.Forms.ColumnHeader();
            this.pnLeft.SuspendLayout();
            this.grBoard.SuspendLayout();
            this.grSub.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudRows)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudCols)).BeginInit();
            this.statusStrip.SuspendLayout();
            this.SuspendLayout();
            this.cbUnit.Items.AddRange(new object[] {
            "inches",
            "mm",
            "mil",
            "microns"});
            // 
            // pnLeft
            // 
            this.pnLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnLeft.Size = new System.Drawing.Size(300, 520);
            this.pnLeft.Name = "pnLeft";
            // 
            // grBoard
            // 
            this.grBoard.Location = new System.Drawing.Point(6, 6);
            this.grBoard.Size = new System.Drawing.Size(288, 100);
            this.grBoard.Text = "Board";
            this.grBoard.Name = "grBoard";
            // 
            // lbUnit
            // 
            this.lbUnit.AutoSize = true;
            this.lbUnit.Location = new System.Drawing.Point(10, 22);
            this.lbUnit.Size = new System.Drawing.Size(110, 13);
            this.lbUnit.Text = "Unit:";
            this.lbUnit.Name = "lbUnit";
            // 
            // cbUnit
            // 
            this.cbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbUnit.Location = new System.Drawing.Point(130, 18);
            this.cbUnit.Size = new System.Drawing.Size(100, 21);
            this.cbUnit.Name = "cbUnit";
            this.cbUnit.SelectedIndexChanged += new System.EventHandler(this.cbUnit_SelectedIndexChanged);
            // 
            // grSub
            // 
            this.grSub.Location = new System.Drawing.Point(6, 112);
            this.grSub.Size = new System.Drawing.Size(288, 206);
            this.grSub.Text = "Sub-panel";
            this.grSub.Name = "grSub";
            // 
            // lbRows
            // 
            this.lbRows.AutoSize = true;
            this.lbRows.Location = new System.Drawing.Point(10, 22);
            this.lbRows.Size = new System.Drawing.Size(110, 13);
            this.lbRows.Text = "Rows:";
            this.lbRows.Name = "lbRows";
            // 
            // nudRows
            // 
            this.nudRows.Location = new System.Drawing.Point(130, 18);
            this.nudRows.Size = new System.Drawing.Size(60, 20);
            this.nudRows.Minimum = new decimal(new int[] {1, 0, 0, 0});
            this.nudRows.Maximum = new decimal(new int[] {100, 0, 0, 0});
            this.nudRows.Name = "nudRows";
            // 
            // lbCols
            // 
            this.lbCols.AutoSize = true;
            this.lbCols.Location = new System.Drawing.Point(10, 48);
            this.lbCols.Size = new System.Drawing.Size(110, 13);
            this.lbCols.Text = "Columns:";
            this.lbCols.Name = "lbCols";
            // 
            // nudCols
            // 
            this.nudCols.Location = new System.Drawing.Point(130, 44);
            this.nudCols.Size = new System.Drawing.Size(60, 20);
            this.nudCols.Minimum = new decimal(new int[] {1, 0, 0, 0});
            this.nudCols.Maximum = new decimal(new int[] {100, 0, 0, 0});
            this.nudCols.Name = "nudCols";
            // 
            // lbBoardW
            // 
            this.lbBoardW.AutoSize = true;
            this.lbBoardW.Location = new System.Drawing.Point(10, 50);
            this.lbBoardW.Size = new System.Drawing.Size(115, 13);
            this.lbBoardW.Text = "Width:";
            this.lbBoardW.Name = "lbBoardW";
            // 
            // tbBoardW
            // 
            this.tbBoardW.DecimalNumbers = 4;
            this.tbBoardW.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbBoardW.Location = new System.Drawing.Point(130, 46);
            this.tbBoardW.Size = new System.Drawing.Size(100, 20);
            this.tbBoardW.Name = "tbBoardW";
            // 
            // lbBoardH
            // 
            this.lbBoardH.AutoSize = true;
            this.lbBoardH.Location = new System.Drawing.Point(10, 76);
            this.lbBoardH.Size = new System.Drawing.Size(115, 13);
            this.lbBoardH.Text = "Height:";
            this.lbBoardH.Name = "lbBoardH";
            // 
            // tbBoardH
            // 
            this.tbBoardH.DecimalNumbers = 4;
            this.tbBoardH.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbBoardH.Location = new System.Drawing.Point(130, 72);
            this.tbBoardH.Size = new System.Drawing.Size(100, 20);
            this.tbBoardH.Name = "tbBoardH";
            // 
            // lbColSpace
            // 
            this.lbColSpace.AutoSize = true;
            this.lbColSpace.Location = new System.Drawing.Point(10, 76);
            this.lbColSpace.Size = new System.Drawing.Size(115, 13);
            this.lbColSpace.Text = "Column spacing:";
            this.lbColSpace.Name = "lbColSpace";
            // 
            // tbColSpace
            // 
            this.tbColSpace.DecimalNumbers = 4;
            this.tbColSpace.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbColSpace.Location = new System.Drawing.Point(130, 72);
            this.tbColSpace.Size = new System.Drawing.Size(100, 20);
            this.tbColSpace.Name = "tbColSpace";
            // 
            // lbRowSpace
            // 
            this.lbRowSpace.AutoSize = true;
            this.lbRowSpace.Location = new System.Drawing.Point(10, 102);
            this.lbRowSpace.Size = new System.Drawing.Size(115, 13);
            this.lbRowSpace.Text = "Row spacing:";
            this.lbRowSpace.Name = "lbRowSpace";
            // 
            // tbRowSpace
            // 
            this.tbRowSpace.DecimalNumbers = 4;
            this.tbRowSpace.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbRowSpace.Location = new System.Drawing.Point(130, 98);
            this.tbRowSpace.Size = new System.Drawing.Size(100, 20);
            this.tbRowSpace.Name = "tbRowSpace";
            // 
            // lbSubBorderX
            // 
            this.lbSubBorderX.AutoSize = true;
            this.lbSubBorderX.Location = new System.Drawing.Point(10, 128);
            this.lbSubBorderX.Size = new System.Drawing.Size(115, 13);
            this.lbSubBorderX.Text = "Border X:";
            this.lbSubBorderX.Name = "lbSubBorderX";
            // 
            // tbSubBorderX
            // 
            this.tbSubBorderX.DecimalNumbers = 4;
            this.tbSubBorderX.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbSubBorderX.Location = new System.Drawing.Point(130, 124);
            this.tbSubBorderX.Size = new System.Drawing.Size(100, 20);
            this.tbSubBorderX.Name = "tbSubBorderX";
            // 
            // lbSubBorderY
            // 
            this.lbSubBorderY.AutoSize = true;
            this.lbSubBorderY.Location = new System.Drawing.Point(10, 154);
            this.lbSubBorderY.Size = new System.Drawing.Size(115, 13);
            this.lbSubBorderY.Text = "Border Y:";
            this.lbSubBorderY.Name = "lbSubBorderY";
            // 
            // tbSubBorderY
            // 
            this.tbSubBorderY.DecimalNumbers = 4;
            this.tbSubBorderY.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbSubBorderY.Location = new System.Drawing.Point(130, 150);
            this.tbSubBorderY.Size = new System.Drawing.Size(100, 20);
            this.tbSubBorderY.Name = "tbSubBorderY";
            // 
            // lbSubClr
            // 
            this.lbSubClr.AutoSize = true;
            this.lbSubClr.Location = new System.Drawing.Point(10, 180);
            this.lbSubClr.Size = new System.Drawing.Size(115, 13);
            this.lbSubClr.Text = "Clearance between:";
            this.lbSubClr.Name = "lbSubClr";
            // 
            // tbSubClr
            // 
            this.tbSubClr.DecimalNumbers = 4;
            this.tbSubClr.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbSubClr.Location = new System.Drawing.Point(130, 176);
            this.tbSubClr.Size = new System.Drawing.Size(100, 20);
            this.tbSubClr.Name = "tbSubClr";
            // 
            // ckRotate
            // 
            this.ckRotate.Checked = true;
            this.ckRotate.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckRotate.Location = new System.Drawing.Point(12, 326);
            this.ckRotate.Size = new System.Drawing.Size(270, 17);
            this.ckRotate.Text = "Turn sub-panels 90 degrees where more fit";
            this.ckRotate.Name = "ckRotate";
            // 
            // btPanels
            // 
            this.btPanels.Location = new System.Drawing.Point(6, 350);
            this.btPanels.Size = new System.Drawing.Size(66, 26);
            this.btPanels.Text = "Panels...";
            this.btPanels.Name = "btPanels";
            this.btPanels.Click += new System.EventHandler(this.btPanels_Click);
            // 
            // btRun
            // 
            this.btRun.Location = new System.Drawing.Point(78, 350);
            this.btRun.Size = new System.Drawing.Size(66, 26);
            this.btRun.Text = "Run";
            this.btRun.Name = "btRun";
            this.btRun.Click += new System.EventHandler(this.btRun_Click);
            // 
            // btImport
            // 
            this.btImport.Location = new System.Drawing.Point(150, 350);
            this.btImport.Size = new System.Drawing.Size(66, 26);
            this.btImport.Text = "Import";
            this.btImport.Name = "btImport";
            this.btImport.Click += new System.EventHandler(this.btImport_Click);
            // 
            // btClose
            // 
            this.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btClose.Location = new System.Drawing.Point(222, 350);
            this.btClose.Size = new System.Drawing.Size(66, 26);
            this.btClose.Text = "Close";
            this.btClose.Name = "btClose";
            this.btClose.Click += new System.EventHandler(this.btClose_Click);
            // 
            // lvResults
            // 
            this.lvResults.FullRowSelect = true;
            this.lvResults.HideSelection = false;
            this.lvResults.Location = new System.Drawing.Point(6, 382);
            this.lvResults.MultiSelect = false;
            this.lvResults.Size = new System.Drawing.Size(288, 130);
            this.lvResults.View = System.Windows.Forms.View.Details;
            this.lvResults.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.lvResults.Name = "lvResults";
            this.lvResults.SelectedIndexChanged += new System.EventHandler(this.lvResults_SelectedIndexChanged);
            // 
            // pnPreview
            // 
            this.pnPreview.BackColor = System.Drawing.Color.White;
            this.pnPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.pnPreview.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnPreview.Name = "pnPreview";
            this.pnPreview.Paint += new System.Windows.Forms.PaintEventHandler(this.pnPreview_Paint);
            this.pnPreview.Resize += new System.EventHandler(this.pnPreview_Resize);
            // 
            // statusStrip
            // 
            this.statusStrip.Name = "statusStrip";
            // 
            // toolStripStatusLabel
            // 
            this.toolStripStatusLabel.Spring = true;
            this.toolStripStatusLabel.Text = "Ready";
            this.toolStripStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.toolStripStatusLabel.Name = "toolStripStatusLabel";
            // 
            // progressBar1
            // 
            this.progressBar1.Size = new System.Drawing.Size(100, 16);
            this.progressBar1.Name = "progressBar1";
            this.lvResults.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.chPanel,
            this.chSize,
            this.chSub,
            this.chBoards,
            this.chYield,
            this.chCost});
            this.chPanel.Text = "Panel";
            this.chPanel.Width = 60;
            this.chSize.Text = "Size";
            this.chSize.Width = 80;
            this.chSub.Text = "Sub";
            this.chSub.Width = 35;
            this.chBoards.Text = "Boards";
            this.chBoards.Width = 45;
            this.chYield.Text = "Yield %";
            this.chYield.Width = 50;
            this.chCost.Text = "Cost/board";
            this.chCost.Width = 65;
            this.pnLeft.Controls.Add(this.grBoard);
            this.pnLeft.Controls.Add(this.grSub);
            this.pnLeft.Controls.Add(this.ckRotate);
            this.pnLeft.Controls.Add(this.btPanels);
            this.pnLeft.Controls.Add(this.btRun);
            this.pnLeft.Controls.Add(this.btImport);
            this.pnLeft.Controls.Add(this.btClose);
            this.pnLeft.Controls.Add(this.lvResults);
            this.grBoard.Controls.Add(this.lbUnit);
            this.grBoard.Controls.Add(this.cbUnit);
            this.grBoard.Controls.Add(this.lbBoardW);
            this.grBoard.Controls.Add(this.tbBoardW);
            this.grBoard.Controls.Add(this.lbBoardH);
            this.grBoard.Controls.Add(this.tbBoardH);
            this.grSub.Controls.Add(this.lbRows);
            this.grSub.Controls.Add(this.nudRows);
            this.grSub.Controls.Add(this.lbCols);
            this.grSub.Controls.Add(this.nudCols);
            this.grSub.Controls.Add(this.lbColSpace);
            this.grSub.Controls.Add(this.tbColSpace);
            this.grSub.Controls.Add(this.lbRowSpace);
            this.grSub.Controls.Add(this.tbRowSpace);
            this.grSub.Controls.Add(this.lbSubBorderX);
            this.grSub.Controls.Add(this.tbSubBorderX);
            this.grSub.Controls.Add(this.lbSubBorderY);
            this.grSub.Controls.Add(this.tbSubBorderY);
            this.grSub.Controls.Add(this.lbSubClr);
            this.grSub.Controls.Add(this.tbSubClr);
            this.statusStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripStatusLabel,
            this.progressBar1});
            // 
            // PanelMain
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btClose;
            this.ClientSize = new System.Drawing.Size(820, 542);
            this.Controls.Add(this.pnPreview);
            this.Controls.Add(this.pnLeft);
            this.Controls.Add(this.statusStrip);
            this.Name = "PanelMain";
            this.Text = "Panel Optimization";
            this.Load += new System.EventHandler(this.PanelMain_Load);
            this.pnLeft.ResumeLayout(false);
            this.grBoard.ResumeLayout(false);
            this.grBoard.PerformLayout();
            this.grSub.ResumeLayout(false);
            this.grSub.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudRows)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nudCols)).EndInit();
            this.statusStrip.ResumeLayout(false);
            this.statusStrip.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Panel pnLeft;
        private System.Windows.Forms.GroupBox grBoard;
        private System.Windows.Forms.Label lbUnit;
        private System.Windows.Forms.ComboBox cbUnit;
        private System.Windows.Forms.GroupBox grSub;
        private System.Windows.Forms.Label lbRows;
        private System.Windows.Forms.NumericUpDown nudRows;
        private System.Windows.Forms.Label lbCols;
        private System.Windows.Forms.NumericUpDown nudCols;
        private System.Windows.Forms.Label lbBoardW;
        private NumericTextBox tbBoardW;
        private System.Windows.Forms.Label lbBoardH;
        private NumericTextBox tbBoardH;
        private System.Windows.Forms.Label lbColSpace;
        private NumericTextBox tbColSpace;
        private System.Windows.Forms.Label lbRowSpace;
        private NumericTextBox tbRowSpace;
        private System.Windows.Forms.Label lbSubBorderX;
        private NumericTextBox tbSubBorderX;
        private System.Windows.Forms.Label lbSubBorderY;
        private NumericTextBox tbSubBorderY;
        private System.Windows.Forms.Label lbSubClr;
        private NumericTextBox tbSubClr;
        private System.Windows.Forms.CheckBox ckRotate;
        private System.Windows.Forms.Button btPanels;
        private System.Windows.Forms.Button btRun;
        private System.Windows.Forms.Button btImport;
        private System.Windows.Forms.Button btClose;
        private System.Windows.Forms.ListView lvResults;
        private System.Windows.Forms.Panel pnPreview;
        private System.Windows.Forms.StatusStrip statusStrip;
        private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel;
        private System.Windows.Forms.ToolStripProgressBar progressBar1;
        private System.Windows.Forms.ColumnHeader chPanel;
        private System.Windows.Forms.ColumnHeader chSize;
        private System.Windows.Forms.ColumnHeader chSub;
        private System.Windows.Forms.ColumnHeader chBoards;
        private System.Windows.Forms.ColumnHeader chYield;
        private System.Windows.Forms.ColumnHeader chCost;
    }
}
