namespace CopperBalance.NorleVik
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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PanelMain));
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.radPageView1 = new Telerik.WinControls.UI.RadPageView();
            this.radPageViewPage3 = new Telerik.WinControls.UI.RadPageViewPage();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.label1 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.numericTextBox9 = new NumericTextBox();
            this.numericTextBox8 = new NumericTextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.numericTextBox1 = new NumericTextBox();
            this.numericTextBox3 = new NumericTextBox();
            this.numericTextBox4 = new NumericTextBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.radioButton2 = new System.Windows.Forms.RadioButton();
            this.radioButton1 = new System.Windows.Forms.RadioButton();
            this.ckApplyOutlineLayer = new System.Windows.Forms.CheckBox();
            this.ckKeepOri = new System.Windows.Forms.CheckBox();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.rdSameState = new System.Windows.Forms.RadioButton();
            this.rdMini = new System.Windows.Forms.RadioButton();
            this.rdClose = new System.Windows.Forms.RadioButton();
            this.radPageViewPage1 = new Telerik.WinControls.UI.RadPageViewPage();
            this.ckDeg = new System.Windows.Forms.CheckBox();
            this.ckPairOnly = new System.Windows.Forms.CheckBox();
            this.ckArray = new System.Windows.Forms.CheckBox();
            this.ckGreedyGA = new System.Windows.Forms.CheckBox();
            this.ckGreedy = new System.Windows.Forms.CheckBox();
            this.ckInterlace = new System.Windows.Forms.CheckBox();
            this.numericUpDown3 = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown2 = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown1 = new System.Windows.Forms.NumericUpDown();
            this.label6 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.btRun = new System.Windows.Forms.Button();
            this.btImport = new System.Windows.Forms.Button();
            this.contextMenuTree = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.propertyToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStrip = new System.Windows.Forms.ToolStrip();
            this.openToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.saveToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.saveasToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripButton1 = new System.Windows.Forms.ToolStripButton();
            this.toolStripLabel1 = new System.Windows.Forms.ToolStripLabel();
            this.toolStripComboBox1 = new System.Windows.Forms.ToolStripComboBox();
            this.statusStrip = new System.Windows.Forms.StatusStrip();
            this.toolStripStatusLabel = new System.Windows.Forms.ToolStripStatusLabel();
            this.progressBar1 = new System.Windows.Forms.ToolStripProgressBar();
            this.toolTip = new System.Windows.Forms.ToolTip(this.components);
            this.office2007BlackTheme1 = new Telerik.WinControls.Themes.Office2007BlackTheme();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPageView1)).BeginInit();
            this.radPageView1.SuspendLayout();
            this.radPageViewPage3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.radPageViewPage1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown1)).BeginInit();
            this.contextMenuTree.SuspendLayout();
            this.toolStrip.SuspendLayout();
            this.statusStrip.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitContainer1
            // 
            this.splitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.splitContainer1, "splitContainer1");
            this.splitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.tableLayoutPanel1);
            // 
            // splitContainer1.Panel2
            // 
            resources.ApplyResources(this.splitContainer1.Panel2, "splitContainer1.Panel2");
            this.splitContainer1.Panel2Collapsed = true;
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(this.tableLayoutPanel1, "tableLayoutPanel1");
            this.tableLayoutPanel1.Controls.Add(this.radPageView1, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.btRun, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.btImport, 0, 1);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.Paint += new System.Windows.Forms.PaintEventHandler(this.tableLayoutPanel1_Paint);
            // 
            // radPageView1
            // 
            this.radPageView1.BackColor = System.Drawing.SystemColors.ControlDark;
            this.radPageView1.Controls.Add(this.radPageViewPage3);
            this.radPageView1.Controls.Add(this.radPageViewPage1);
            this.radPageView1.DefaultPage = this.radPageViewPage1;
            resources.ApplyResources(this.radPageView1, "radPageView1");
            this.radPageView1.ItemSizeMode = Telerik.WinControls.UI.PageViewItemSizeMode.EqualSize;
            this.radPageView1.Name = "radPageView1";
            // 
            // 
            // 
            this.radPageView1.RootElement.AccessibleDescription = resources.GetString("radPageView1.RootElement.AccessibleDescription");
            this.radPageView1.RootElement.AccessibleName = resources.GetString("radPageView1.RootElement.AccessibleName");
            this.radPageView1.RootElement.Alignment = ((System.Drawing.ContentAlignment)(resources.GetObject("radPageView1.RootElement.Alignment")));
            this.radPageView1.RootElement.AngleTransform = ((float)(resources.GetObject("radPageView1.RootElement.AngleTransform")));
            this.radPageView1.RootElement.ControlBounds = new System.Drawing.Rectangle(3, 69, 359, 450);
            this.radPageView1.RootElement.FlipText = ((bool)(resources.GetObject("radPageView1.RootElement.FlipText")));
            this.radPageView1.RootElement.Margin = ((System.Windows.Forms.Padding)(resources.GetObject("radPageView1.RootElement.Margin")));
            this.radPageView1.RootElement.Text = resources.GetString("radPageView1.RootElement.Text");
            this.radPageView1.RootElement.TextOrientation = ((System.Windows.Forms.Orientation)(resources.GetObject("radPageView1.RootElement.TextOrientation")));
            this.radPageView1.SelectedPage = this.radPageViewPage3;
            this.radPageView1.TabStop = false;
            this.radPageView1.ThemeName = "Office2007Black";
            this.radPageView1.ViewMode = Telerik.WinControls.UI.PageViewMode.Stack;
            // 
            // radPageViewPage3
            // 
            this.radPageViewPage3.Controls.Add(this.groupBox4);
            this.radPageViewPage3.Controls.Add(this.groupBox2);
            this.radPageViewPage3.ItemSize = new System.Drawing.SizeF(359F, 34F);
            resources.ApplyResources(this.radPageViewPage3, "radPageViewPage3");
            this.radPageViewPage3.Name = "radPageViewPage3";
            // 
            // groupBox4
            // 
            this.groupBox4.BackColor = System.Drawing.Color.Transparent;
            this.groupBox4.Controls.Add(this.label1);
            this.groupBox4.Controls.Add(this.label9);
            this.groupBox4.Controls.Add(this.numericTextBox9);
            this.groupBox4.Controls.Add(this.numericTextBox8);
            this.groupBox4.Controls.Add(this.label2);
            this.groupBox4.Controls.Add(this.label3);
            this.groupBox4.Controls.Add(this.label8);
            this.groupBox4.Controls.Add(this.numericTextBox1);
            this.groupBox4.Controls.Add(this.numericTextBox3);
            this.groupBox4.Controls.Add(this.numericTextBox4);
            resources.ApplyResources(this.groupBox4, "groupBox4");
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.TabStop = false;
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // label9
            // 
            resources.ApplyResources(this.label9, "label9");
            this.label9.Name = "label9";
            // 
            // numericTextBox9
            // 
            this.numericTextBox9.DecimalNumbers = 3;
            this.numericTextBox9.DecimalText = new decimal(new int[] {
            2,
            0,
            0,
            0});
            resources.ApplyResources(this.numericTextBox9, "numericTextBox9");
            this.numericTextBox9.ForeColor = System.Drawing.Color.Black;
            this.numericTextBox9.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)$";
            this.numericTextBox9.HasNegatives = true;
            this.numericTextBox9.Name = "numericTextBox9";
            // 
            // numericTextBox8
            // 
            this.numericTextBox8.DecimalNumbers = 3;
            this.numericTextBox8.DecimalText = new decimal(new int[] {
            5,
            0,
            0,
            65536});
            resources.ApplyResources(this.numericTextBox8, "numericTextBox8");
            this.numericTextBox8.ForeColor = System.Drawing.Color.Black;
            this.numericTextBox8.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)$";
            this.numericTextBox8.HasNegatives = true;
            this.numericTextBox8.Name = "numericTextBox8";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // label8
            // 
            resources.ApplyResources(this.label8, "label8");
            this.label8.Name = "label8";
            // 
            // numericTextBox1
            // 
            this.numericTextBox1.DecimalNumbers = 3;
            this.numericTextBox1.DecimalText = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericTextBox1.ForeColor = System.Drawing.Color.Black;
            this.numericTextBox1.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)$";
            this.numericTextBox1.HasNegatives = true;
            resources.ApplyResources(this.numericTextBox1, "numericTextBox1");
            this.numericTextBox1.Name = "numericTextBox1";
            // 
            // numericTextBox3
            // 
            this.numericTextBox3.DecimalNumbers = 3;
            this.numericTextBox3.DecimalText = new decimal(new int[] {
            250,
            0,
            0,
            0});
            this.numericTextBox3.ForeColor = System.Drawing.Color.Black;
            this.numericTextBox3.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)$";
            this.numericTextBox3.HasNegatives = true;
            resources.ApplyResources(this.numericTextBox3, "numericTextBox3");
            this.numericTextBox3.Name = "numericTextBox3";
            // 
            // numericTextBox4
            // 
            this.numericTextBox4.DecimalNumbers = 3;
            this.numericTextBox4.DecimalText = new decimal(new int[] {
            300,
            0,
            0,
            0});
            this.numericTextBox4.ForeColor = System.Drawing.Color.Black;
            this.numericTextBox4.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)$";
            this.numericTextBox4.HasNegatives = true;
            resources.ApplyResources(this.numericTextBox4, "numericTextBox4");
            this.numericTextBox4.Name = "numericTextBox4";
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.radioButton2);
            this.groupBox2.Controls.Add(this.radioButton1);
            this.groupBox2.Controls.Add(this.ckApplyOutlineLayer);
            this.groupBox2.Controls.Add(this.ckKeepOri);
            this.groupBox2.Controls.Add(this.groupBox3);
            resources.ApplyResources(this.groupBox2, "groupBox2");
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.TabStop = false;
            // 
            // radioButton2
            // 
            resources.ApplyResources(this.radioButton2, "radioButton2");
            this.radioButton2.Name = "radioButton2";
            this.radioButton2.TabStop = true;
            this.radioButton2.UseVisualStyleBackColor = true;
            // 
            // radioButton1
            // 
            resources.ApplyResources(this.radioButton1, "radioButton1");
            this.radioButton1.Checked = true;
            this.radioButton1.Name = "radioButton1";
            this.radioButton1.TabStop = true;
            this.radioButton1.UseVisualStyleBackColor = true;
            // 
            // ckApplyOutlineLayer
            // 
            resources.ApplyResources(this.ckApplyOutlineLayer, "ckApplyOutlineLayer");
            this.ckApplyOutlineLayer.Checked = global::CopperBalance.Properties.Settings.Default.ckApplyOutlineLyr;
            this.ckApplyOutlineLayer.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::CopperBalance.Properties.Settings.Default, "ckApplyOutlineLyr", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.ckApplyOutlineLayer.Name = "ckApplyOutlineLayer";
            this.ckApplyOutlineLayer.TabStop = false;
            this.ckApplyOutlineLayer.UseVisualStyleBackColor = true;
            // 
            // ckKeepOri
            // 
            resources.ApplyResources(this.ckKeepOri, "ckKeepOri");
            this.ckKeepOri.Checked = global::CopperBalance.Properties.Settings.Default.ckKeepBoardOri;
            this.ckKeepOri.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckKeepOri.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::CopperBalance.Properties.Settings.Default, "ckKeepBoardOri", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.ckKeepOri.Name = "ckKeepOri";
            this.ckKeepOri.TabStop = false;
            this.ckKeepOri.UseVisualStyleBackColor = true;
            this.ckKeepOri.CheckedChanged += new System.EventHandler(this.ckKeepOri_CheckedChanged);
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.rdSameState);
            this.groupBox3.Controls.Add(this.rdMini);
            this.groupBox3.Controls.Add(this.rdClose);
            resources.ApplyResources(this.groupBox3, "groupBox3");
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.TabStop = false;
            // 
            // rdSameState
            // 
            resources.ApplyResources(this.rdSameState, "rdSameState");
            this.rdSameState.Checked = global::CopperBalance.Properties.Settings.Default.rdKeepWinState;
            this.rdSameState.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::CopperBalance.Properties.Settings.Default, "rdKeepWinState", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.rdSameState.Name = "rdSameState";
            this.rdSameState.TabStop = true;
            this.rdSameState.UseVisualStyleBackColor = true;
            // 
            // rdMini
            // 
            resources.ApplyResources(this.rdMini, "rdMini");
            this.rdMini.Checked = global::CopperBalance.Properties.Settings.Default.rdMiniWin;
            this.rdMini.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::CopperBalance.Properties.Settings.Default, "rdMiniWin", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.rdMini.Name = "rdMini";
            this.rdMini.TabStop = true;
            this.rdMini.UseVisualStyleBackColor = true;
            // 
            // rdClose
            // 
            resources.ApplyResources(this.rdClose, "rdClose");
            this.rdClose.Checked = global::CopperBalance.Properties.Settings.Default.rdCloseWin;
            this.rdClose.DataBindings.Add(new System.Windows.Forms.Binding("Checked", global::CopperBalance.Properties.Settings.Default, "rdCloseWin", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.rdClose.Name = "rdClose";
            this.rdClose.TabStop = true;
            this.rdClose.UseVisualStyleBackColor = true;
            // 
            // radPageViewPage1
            // 
            this.radPageViewPage1.Controls.Add(this.ckDeg);
            this.radPageViewPage1.Controls.Add(this.ckPairOnly);
            this.radPageViewPage1.Controls.Add(this.ckArray);
            this.radPageViewPage1.Controls.Add(this.ckGreedyGA);
            this.radPageViewPage1.Controls.Add(this.ckGreedy);
            this.radPageViewPage1.Controls.Add(this.ckInterlace);
            this.radPageViewPage1.Controls.Add(this.numericUpDown3);
            this.radPageViewPage1.Controls.Add(this.numericUpDown2);
            this.radPageViewPage1.Controls.Add(this.numericUpDown1);
            this.radPageViewPage1.Controls.Add(this.label6);
            this.radPageViewPage1.Controls.Add(this.label4);
            this.radPageViewPage1.Controls.Add(this.label5);
            this.radPageViewPage1.ItemSize = new System.Drawing.SizeF(359F, 34F);
            resources.ApplyResources(this.radPageViewPage1, "radPageViewPage1");
            this.radPageViewPage1.Name = "radPageViewPage1";
            // 
            // ckDeg
            // 
            resources.ApplyResources(this.ckDeg, "ckDeg");
            this.ckDeg.Checked = true;
            this.ckDeg.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckDeg.Name = "ckDeg";
            this.ckDeg.UseVisualStyleBackColor = true;
            // 
            // ckPairOnly
            // 
            resources.ApplyResources(this.ckPairOnly, "ckPairOnly");
            this.ckPairOnly.Name = "ckPairOnly";
            this.ckPairOnly.UseVisualStyleBackColor = true;
            // 
            // ckArray
            // 
            resources.ApplyResources(this.ckArray, "ckArray");
            this.ckArray.Checked = true;
            this.ckArray.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckArray.Name = "ckArray";
            this.ckArray.UseVisualStyleBackColor = true;
            this.ckArray.CheckedChanged += new System.EventHandler(this.ckArray_CheckedChanged);
            // 
            // ckGreedyGA
            // 
            resources.ApplyResources(this.ckGreedyGA, "ckGreedyGA");
            this.ckGreedyGA.Name = "ckGreedyGA";
            this.ckGreedyGA.TabStop = false;
            this.ckGreedyGA.UseVisualStyleBackColor = true;
            // 
            // ckGreedy
            // 
            resources.ApplyResources(this.ckGreedy, "ckGreedy");
            this.ckGreedy.Name = "ckGreedy";
            this.ckGreedy.TabStop = false;
            this.ckGreedy.UseVisualStyleBackColor = true;
            this.ckGreedy.CheckedChanged += new System.EventHandler(this.ckGreedy_CheckedChanged);
            // 
            // ckInterlace
            // 
            resources.ApplyResources(this.ckInterlace, "ckInterlace");
            this.ckInterlace.Checked = true;
            this.ckInterlace.CheckState = System.Windows.Forms.CheckState.Checked;
            this.ckInterlace.Name = "ckInterlace";
            this.ckInterlace.UseVisualStyleBackColor = true;
            this.ckInterlace.CheckedChanged += new System.EventHandler(this.ckInterlace_CheckedChanged);
            // 
            // numericUpDown3
            // 
            resources.ApplyResources(this.numericUpDown3, "numericUpDown3");
            this.numericUpDown3.Name = "numericUpDown3";
            this.numericUpDown3.TabStop = false;
            this.numericUpDown3.Value = new decimal(new int[] {
            38,
            0,
            0,
            0});
            // 
            // numericUpDown2
            // 
            resources.ApplyResources(this.numericUpDown2, "numericUpDown2");
            this.numericUpDown2.Maximum = new decimal(new int[] {
            5000,
            0,
            0,
            0});
            this.numericUpDown2.Name = "numericUpDown2";
            this.numericUpDown2.TabStop = false;
            this.numericUpDown2.Value = new decimal(new int[] {
            20,
            0,
            0,
            0});
            // 
            // numericUpDown1
            // 
            resources.ApplyResources(this.numericUpDown1, "numericUpDown1");
            this.numericUpDown1.Name = "numericUpDown1";
            this.numericUpDown1.TabStop = false;
            this.numericUpDown1.Value = new decimal(new int[] {
            4,
            0,
            0,
            0});
            // 
            // label6
            // 
            resources.ApplyResources(this.label6, "label6");
            this.label6.Name = "label6";
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // label5
            // 
            resources.ApplyResources(this.label5, "label5");
            this.label5.Name = "label5";
            // 
            // btRun
            // 
            this.btRun.BackColor = System.Drawing.Color.Silver;
            resources.ApplyResources(this.btRun, "btRun");
            this.btRun.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(192)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.btRun.FlatAppearance.BorderSize = 2;
            this.btRun.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(128)))), ((int)(((byte)(128)))), ((int)(((byte)(255)))));
            this.btRun.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(192)))), ((int)(((byte)(128)))));
            this.btRun.ForeColor = System.Drawing.Color.Navy;
            this.btRun.Name = "btRun";
            this.btRun.UseVisualStyleBackColor = false;
            this.btRun.Click += new System.EventHandler(this.btRun_Click);
            // 
            // btImport
            // 
            resources.ApplyResources(this.btImport, "btImport");
            this.btImport.BackColor = System.Drawing.Color.Silver;
            this.btImport.ForeColor = System.Drawing.Color.Navy;
            this.btImport.Name = "btImport";
            this.btImport.UseVisualStyleBackColor = false;
            this.btImport.Click += new System.EventHandler(this.btImport_Click_1);
            // 
            // contextMenuTree
            // 
            this.contextMenuTree.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.propertyToolStripMenuItem});
            this.contextMenuTree.Name = "contextMenuTree";
            resources.ApplyResources(this.contextMenuTree, "contextMenuTree");
            // 
            // propertyToolStripMenuItem
            // 
            this.propertyToolStripMenuItem.Name = "propertyToolStripMenuItem";
            resources.ApplyResources(this.propertyToolStripMenuItem, "propertyToolStripMenuItem");
            // 
            // toolStrip
            // 
            this.toolStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.openToolStripButton,
            this.saveToolStripButton,
            this.saveasToolStripButton,
            this.toolStripSeparator1,
            this.toolStripSeparator2,
            this.toolStripButton1,
            this.toolStripLabel1,
            this.toolStripComboBox1});
            resources.ApplyResources(this.toolStrip, "toolStrip");
            this.toolStrip.Name = "toolStrip";
            // 
            // openToolStripButton
            // 
            this.openToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.openToolStripButton, "openToolStripButton");
            this.openToolStripButton.Name = "openToolStripButton";
            this.openToolStripButton.Click += new System.EventHandler(this.OpenFile);
            // 
            // saveToolStripButton
            // 
            this.saveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.saveToolStripButton, "saveToolStripButton");
            this.saveToolStripButton.Name = "saveToolStripButton";
            this.saveToolStripButton.Click += new System.EventHandler(this.saveToolStripButton_Click);
            // 
            // saveasToolStripButton
            // 
            this.saveasToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.saveasToolStripButton, "saveasToolStripButton");
            this.saveasToolStripButton.Name = "saveasToolStripButton";
            this.saveasToolStripButton.Click += new System.EventHandler(this.saveasToolStripButton_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            resources.ApplyResources(this.toolStripSeparator1, "toolStripSeparator1");
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            resources.ApplyResources(this.toolStripSeparator2, "toolStripSeparator2");
            // 
            // toolStripButton1
            // 
            this.toolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            resources.ApplyResources(this.toolStripButton1, "toolStripButton1");
            this.toolStripButton1.Name = "toolStripButton1";
            // 
            // toolStripLabel1
            // 
            this.toolStripLabel1.Name = "toolStripLabel1";
            resources.ApplyResources(this.toolStripLabel1, "toolStripLabel1");
            // 
            // toolStripComboBox1
            // 
            this.toolStripComboBox1.AutoCompleteCustomSource.AddRange(new string[] {
            resources.GetString("toolStripComboBox1.AutoCompleteCustomSource"),
            resources.GetString("toolStripComboBox1.AutoCompleteCustomSource1"),
            resources.GetString("toolStripComboBox1.AutoCompleteCustomSource2"),
            resources.GetString("toolStripComboBox1.AutoCompleteCustomSource3")});
            this.toolStripComboBox1.Items.AddRange(new object[] {
            resources.GetString("toolStripComboBox1.Items"),
            resources.GetString("toolStripComboBox1.Items1"),
            resources.GetString("toolStripComboBox1.Items2"),
            resources.GetString("toolStripComboBox1.Items3")});
            this.toolStripComboBox1.Name = "toolStripComboBox1";
            resources.ApplyResources(this.toolStripComboBox1, "toolStripComboBox1");
            this.toolStripComboBox1.SelectedIndexChanged += new System.EventHandler(this.toolStripComboBox1_SelectedIndexChanged);
            // 
            // statusStrip
            // 
            this.statusStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripStatusLabel,
            this.progressBar1});
            resources.ApplyResources(this.statusStrip, "statusStrip");
            this.statusStrip.Name = "statusStrip";
            // 
            // toolStripStatusLabel
            // 
            this.toolStripStatusLabel.Name = "toolStripStatusLabel";
            resources.ApplyResources(this.toolStripStatusLabel, "toolStripStatusLabel");
            // 
            // progressBar1
            // 
            this.progressBar1.Name = "progressBar1";
            resources.ApplyResources(this.progressBar1, "progressBar1");
            // 
            // PanelMain
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitContainer1);
            this.Controls.Add(this.statusStrip);
            this.Controls.Add(this.toolStrip);
            this.IsMdiContainer = true;
            this.KeyPreview = true;
            this.Name = "PanelMain";
            this.Activated += new System.EventHandler(this.PanelMain_Activated);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.PanelMain_FormClosed);
            this.Load += new System.EventHandler(this.PanelMain_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.PanelMain_KeyDown);
            this.splitContainer1.Panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit();
            this.splitContainer1.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radPageView1)).EndInit();
            this.radPageView1.ResumeLayout(false);
            this.radPageViewPage3.ResumeLayout(false);
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.radPageViewPage1.ResumeLayout(false);
            this.radPageViewPage1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown1)).EndInit();
            this.contextMenuTree.ResumeLayout(false);
            this.toolStrip.ResumeLayout(false);
            this.toolStrip.PerformLayout();
            this.statusStrip.ResumeLayout(false);
            this.statusStrip.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.ToolStrip toolStrip;
        private System.Windows.Forms.StatusStrip statusStrip;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
        private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel;
        private System.Windows.Forms.ToolStripButton openToolStripButton;
        private System.Windows.Forms.ToolStripButton saveToolStripButton;
        private System.Windows.Forms.ToolTip toolTip;
        private System.Windows.Forms.ToolStripComboBox toolStripComboBox1;
        private System.Windows.Forms.ContextMenuStrip contextMenuTree;
        private System.Windows.Forms.ToolStripMenuItem propertyToolStripMenuItem;
        private System.Windows.Forms.ToolStripLabel toolStripLabel1;
        private System.Windows.Forms.ToolStripButton toolStripButton1;
        private Telerik.WinControls.Themes.Office2007BlackTheme office2007BlackTheme1;
        private System.Windows.Forms.ToolStripProgressBar progressBar1;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.Button btRun;
        private Telerik.WinControls.UI.RadPageView radPageView1;
        private Telerik.WinControls.UI.RadPageViewPage radPageViewPage1;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label5;
        private Telerik.WinControls.UI.RadPageViewPage radPageViewPage3;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.CheckBox ckApplyOutlineLayer;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.RadioButton rdSameState;
        private System.Windows.Forms.RadioButton rdMini;
        private System.Windows.Forms.RadioButton rdClose;
        private System.Windows.Forms.Button btImport;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label8;
        private NumericTextBox numericTextBox1;
        private NumericTextBox numericTextBox3;
        private NumericTextBox numericTextBox4;
        private System.Windows.Forms.NumericUpDown numericUpDown2;
        private System.Windows.Forms.NumericUpDown numericUpDown1;
        private System.Windows.Forms.NumericUpDown numericUpDown3;
        private System.Windows.Forms.RadioButton radioButton2;
        private System.Windows.Forms.RadioButton radioButton1;
        private System.Windows.Forms.CheckBox ckKeepOri;
        private System.Windows.Forms.CheckBox ckInterlace;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label9;
        private NumericTextBox numericTextBox9;
        private NumericTextBox numericTextBox8;
        private System.Windows.Forms.CheckBox ckGreedyGA;
        private System.Windows.Forms.CheckBox ckGreedy;
        private System.Windows.Forms.ToolStripButton saveasToolStripButton;
        private System.Windows.Forms.CheckBox ckPairOnly;
        private System.Windows.Forms.CheckBox ckArray;
        private System.Windows.Forms.CheckBox ckDeg;
    }
}
