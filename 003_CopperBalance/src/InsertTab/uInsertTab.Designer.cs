using System.ComponentModel;
using System.Windows.Forms;

namespace CopperBalance.InsertTab
{
    partial class uInsertTab
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private IContainer components;
        private Label lbUnit2;
        private Button btUnit;
        private Button btHelp;
        private Button btCancel;
        private Button btOk;
        private GroupBox groupBox2;
        private RadioButton rbPattern3;
        private RadioButton rbPatten2;
        private RadioButton rbPattern;
        private Label label1;
        private Panelizer.NumericTextBox tbPathGap;
        private Telerik.WinControls.UI.RadCarousel radCarousel1;
        private Telerik.WinControls.UI.RadImageButtonElement radImageButtonElement2;
        private Telerik.WinControls.UI.RadImageButtonElement radImageButtonElement1;
        private Telerik.WinControls.UI.RadImageButtonElement radImageButtonElement3;
        private GroupBox groupBox1;
        private NumericUpDown nbNumBites;
        private Panelizer.NumericTextBox tbBiteGap;
        private Panelizer.NumericTextBox tbDiam;
        private Label label6;
        private RadioButton rbRight;
        private RadioButton rbLeft;
        private Label label5;
        private Panelizer.NumericTextBox tbOffset;
        private Label label4;
        private Label label3;
        private Label label2;
        private GroupBox groupBox3;
        private Label lbUnit;
        private RadioButton rdEdge;
        private RadioButton rdCenter;
        private Label label7;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }



        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(uInsertTab));
            var carouselBezierPath2 = new Telerik.WinControls.UI.CarouselBezierPath();
            this.lbUnit2 = new System.Windows.Forms.Label();
            this.btUnit = new System.Windows.Forms.Button();
            this.btHelp = new System.Windows.Forms.Button();
            this.btCancel = new System.Windows.Forms.Button();
            this.btOk = new System.Windows.Forms.Button();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.rbPattern3 = new System.Windows.Forms.RadioButton();
            this.rbPatten2 = new System.Windows.Forms.RadioButton();
            this.rbPattern = new System.Windows.Forms.RadioButton();
            this.label1 = new System.Windows.Forms.Label();
            this.tbPathGap = new CopperBalance.Panelizer.NumericTextBox();
            this.radCarousel1 = new Telerik.WinControls.UI.RadCarousel();
            this.radImageButtonElement2 = new Telerik.WinControls.UI.RadImageButtonElement();
            this.radImageButtonElement1 = new Telerik.WinControls.UI.RadImageButtonElement();
            this.radImageButtonElement3 = new Telerik.WinControls.UI.RadImageButtonElement();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.nbNumBites = new System.Windows.Forms.NumericUpDown();
            this.tbBiteGap = new CopperBalance.Panelizer.NumericTextBox();
            this.tbDiam = new CopperBalance.Panelizer.NumericTextBox();
            this.rbRight = new System.Windows.Forms.RadioButton();
            this.rbLeft = new System.Windows.Forms.RadioButton();
            this.label5 = new System.Windows.Forms.Label();
            this.tbOffset = new CopperBalance.Panelizer.NumericTextBox();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.lbUnit = new System.Windows.Forms.Label();
            this.rdEdge = new System.Windows.Forms.RadioButton();
            this.rdCenter = new System.Windows.Forms.RadioButton();
            this.label7 = new System.Windows.Forms.Label();
            this.groupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize) (this.radCarousel1)).BeginInit();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize) (this.nbNumBites)).BeginInit();
            this.groupBox3.SuspendLayout();
            this.SuspendLayout();
            // 
            // lbUnit2
            // 
            resources.ApplyResources(this.lbUnit2, "lbUnit2");
            this.lbUnit2.Name = "lbUnit2";
            // 
            // btUnit
            // 
            resources.ApplyResources(this.btUnit, "btUnit");
            this.btUnit.Name = "btUnit";
            this.btUnit.UseVisualStyleBackColor = true;
            this.btUnit.Click += new System.EventHandler(this.btUnit_Click_1);
            // 
            // btHelp
            // 
            resources.ApplyResources(this.btHelp, "btHelp");
            this.btHelp.Name = "btHelp";
            this.btHelp.UseVisualStyleBackColor = true;
            this.btHelp.Click += new System.EventHandler(this.btHelp_Click);
            // 
            // btCancel
            // 
            resources.ApplyResources(this.btCancel, "btCancel");
            this.btCancel.Name = "btCancel";
            this.btCancel.UseVisualStyleBackColor = true;
            this.btCancel.Click += new System.EventHandler(this.btCancel_Click);
            // 
            // btOk
            // 
            resources.ApplyResources(this.btOk, "btOk");
            this.btOk.Name = "btOk";
            this.btOk.UseVisualStyleBackColor = true;
            this.btOk.Click += new System.EventHandler(this.btOk_Click);
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.rbPattern3);
            this.groupBox2.Controls.Add(this.rbPatten2);
            this.groupBox2.Controls.Add(this.rbPattern);
            resources.ApplyResources(this.groupBox2, "groupBox2");
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.TabStop = false;
            // 
            // rbPattern3
            // 
            resources.ApplyResources(this.rbPattern3, "rbPattern3");
            this.rbPattern3.Name = "rbPattern3";
            this.rbPattern3.TabStop = true;
            this.rbPattern3.UseVisualStyleBackColor = true;
            this.rbPattern3.Click += new System.EventHandler(this.rbPattern3_Click);
            // 
            // rbPatten2
            // 
            resources.ApplyResources(this.rbPatten2, "rbPatten2");
            this.rbPatten2.Name = "rbPatten2";
            this.rbPatten2.TabStop = true;
            this.rbPatten2.UseVisualStyleBackColor = true;
            this.rbPatten2.Click += new System.EventHandler(this.rbPatten2_Click);
            // 
            // rbPattern
            // 
            resources.ApplyResources(this.rbPattern, "rbPattern");
            this.rbPattern.Name = "rbPattern";
            this.rbPattern.TabStop = true;
            this.rbPattern.UseVisualStyleBackColor = true;
            this.rbPattern.Click += new System.EventHandler(this.rbPattern_Click);
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // tbPathGap
            // 
            this.tbPathGap.DecimalNumbers = 4;
            this.tbPathGap.DecimalText = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.tbPathGap.ForeColor = System.Drawing.Color.Black;
            this.tbPathGap.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbPathGap.HasNegatives = true;
            resources.ApplyResources(this.tbPathGap, "tbPathGap");
            this.tbPathGap.Name = "tbPathGap";
            this.tbPathGap.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.tbPathGap_MouseDoubleClick);
            // 
            // radCarousel1
            // 
            this.radCarousel1.AnimationDelay = 30;
            this.radCarousel1.AnimationFrames = 10;
            this.radCarousel1.BackColor = System.Drawing.Color.Blue;
            this.radCarousel1.CarouselElement.AccessibleDescription = resources.GetString("radCarousel1.CarouselElement.AccessibleDescription");
            this.radCarousel1.CarouselElement.AccessibleName = resources.GetString("radCarousel1.CarouselElement.AccessibleName");
            this.radCarousel1.CarouselElement.Alignment = ((System.Drawing.ContentAlignment)(resources.GetObject("radCarousel1.CarouselElement.Alignment")));
            this.radCarousel1.CarouselElement.AngleTransform = ((float)(resources.GetObject("radCarousel1.CarouselElement.AngleTransform")));
            this.radCarousel1.CarouselElement.FlipText = ((bool)(resources.GetObject("radCarousel1.CarouselElement.FlipText")));
            this.radCarousel1.CarouselElement.Margin = ((System.Windows.Forms.Padding)(resources.GetObject("radCarousel1.CarouselElement.Margin")));
            this.radCarousel1.CarouselElement.Padding = ((System.Windows.Forms.Padding)(resources.GetObject("radCarousel1.CarouselElement.Padding")));
            this.radCarousel1.CarouselElement.RightToLeft = ((bool)(resources.GetObject("radCarousel1.CarouselElement.RightToLeft")));
            this.radCarousel1.CarouselElement.Text = resources.GetString("radCarousel1.CarouselElement.Text");
            this.radCarousel1.CarouselElement.TextOrientation = ((System.Windows.Forms.Orientation)(resources.GetObject("radCarousel1.CarouselElement.TextOrientation")));
            carouselBezierPath2.CtrlPoint1 = new Telerik.WinControls.UI.Point3D(14D, 76D, 70D);
            carouselBezierPath2.CtrlPoint2 = new Telerik.WinControls.UI.Point3D(86D, 76D, 70D);
            carouselBezierPath2.FirstPoint = new Telerik.WinControls.UI.Point3D(10D, 20D, 0D);
            carouselBezierPath2.LastPoint = new Telerik.WinControls.UI.Point3D(90D, 20D, 0D);
            carouselBezierPath2.ZScale = 500D;
            this.radCarousel1.CarouselPath = carouselBezierPath2;
            resources.ApplyResources(this.radCarousel1, "radCarousel1");
            this.radCarousel1.EasingType = Telerik.WinControls.RadEasingType.Linear;
            this.radCarousel1.ItemReflectionPercentage = 0.1D;
            this.radCarousel1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radImageButtonElement2,
            this.radImageButtonElement1,
            this.radImageButtonElement3});
            this.radCarousel1.MinFadeOpacity = 0.1D;
            this.radCarousel1.Name = "radCarousel1";
            this.radCarousel1.OpacityChangeCondition = Telerik.WinControls.UI.OpacityChangeConditions.HalfWay;
            this.radCarousel1.RootElement.AccessibleDescription = resources.GetString("radCarousel1.RootElement.AccessibleDescription");
            this.radCarousel1.RootElement.AccessibleName = resources.GetString("radCarousel1.RootElement.AccessibleName");
            this.radCarousel1.RootElement.Alignment = ((System.Drawing.ContentAlignment)(resources.GetObject("radCarousel1.RootElement.Alignment")));
            this.radCarousel1.RootElement.AngleTransform = ((float)(resources.GetObject("radCarousel1.RootElement.AngleTransform")));
            this.radCarousel1.RootElement.FlipText = ((bool)(resources.GetObject("radCarousel1.RootElement.FlipText")));
            this.radCarousel1.RootElement.Margin = ((System.Windows.Forms.Padding)(resources.GetObject("radCarousel1.RootElement.Margin")));
            this.radCarousel1.RootElement.Text = resources.GetString("radCarousel1.RootElement.Text");
            this.radCarousel1.RootElement.TextOrientation = ((System.Windows.Forms.Orientation)(resources.GetObject("radCarousel1.RootElement.TextOrientation")));
            this.radCarousel1.SelectedIndexChanged += new System.EventHandler(this.radCarousel1_SelectedIndexChanged);
            this.radCarousel1.SelectedItemChanged += new System.EventHandler(this.radCarousel1_SelectedItemChanged);
            ((Telerik.WinControls.UI.RadCarouselElement)(this.radCarousel1.GetChildAt(0))).TextOrientation = ((System.Windows.Forms.Orientation)(resources.GetObject("radCarousel1.CarouselElement.TextOrientation1")));
            ((Telerik.WinControls.UI.RadCarouselElement)(this.radCarousel1.GetChildAt(0))).FlipText = ((bool)(resources.GetObject("radCarousel1.CarouselElement.FlipText1")));
            ((Telerik.WinControls.UI.RadCarouselElement)(this.radCarousel1.GetChildAt(0))).Text = resources.GetString("radCarousel1.CarouselElement.Text1");
            ((Telerik.WinControls.UI.RadCarouselElement)(this.radCarousel1.GetChildAt(0))).Padding = ((System.Windows.Forms.Padding)(resources.GetObject("radCarousel1.CarouselElement.Padding1")));
            ((Telerik.WinControls.UI.RadCarouselElement)(this.radCarousel1.GetChildAt(0))).Margin = ((System.Windows.Forms.Padding)(resources.GetObject("radCarousel1.CarouselElement.Margin1")));
            ((Telerik.WinControls.UI.RadCarouselElement)(this.radCarousel1.GetChildAt(0))).Alignment = ((System.Drawing.ContentAlignment)(resources.GetObject("radCarousel1.CarouselElement.Alignment1")));
            ((Telerik.WinControls.UI.RadCarouselElement)(this.radCarousel1.GetChildAt(0))).RightToLeft = ((bool)(resources.GetObject("radCarousel1.CarouselElement.RightToLeft1")));
            ((Telerik.WinControls.UI.RadCarouselElement)(this.radCarousel1.GetChildAt(0))).AngleTransform = ((float)(resources.GetObject("radCarousel1.CarouselElement.AngleTransform1")));
            // 
            // radImageButtonElement2
            // 
            resources.ApplyResources(this.radImageButtonElement2, "radImageButtonElement2");
            this.radImageButtonElement2.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radImageButtonElement2.ForeColor = System.Drawing.Color.Azure;
            this.radImageButtonElement2.ImageAlignment = System.Drawing.ContentAlignment.BottomCenter;
            this.radImageButtonElement2.ImageIndexClicked = 0;
            this.radImageButtonElement2.ImageIndexHovered = 0;
            this.radImageButtonElement2.Name = "radImageButtonElement2";
            this.radImageButtonElement2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radImageButtonElement1
            // 
            resources.ApplyResources(this.radImageButtonElement1, "radImageButtonElement1");
            this.radImageButtonElement1.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.radImageButtonElement1.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radImageButtonElement1.ForeColor = System.Drawing.Color.Azure;
            this.radImageButtonElement1.ImageAlignment = System.Drawing.ContentAlignment.BottomRight;
            this.radImageButtonElement1.ImageIndexClicked = 0;
            this.radImageButtonElement1.ImageIndexHovered = 0;
            this.radImageButtonElement1.Name = "radImageButtonElement1";
            this.radImageButtonElement1.StretchHorizontally = true;
            this.radImageButtonElement1.StretchVertically = true;
            this.radImageButtonElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radImageButtonElement3
            // 
            resources.ApplyResources(this.radImageButtonElement3, "radImageButtonElement3");
            this.radImageButtonElement3.AutoSize = true;
            this.radImageButtonElement3.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radImageButtonElement3.ForeColor = System.Drawing.Color.Azure;
            this.radImageButtonElement3.ImageAlignment = System.Drawing.ContentAlignment.BottomRight;
            this.radImageButtonElement3.ImageIndexClicked = 0;
            this.radImageButtonElement3.ImageIndexHovered = 0;
            this.radImageButtonElement3.Name = "radImageButtonElement3";
            this.radImageButtonElement3.Opacity = 1;
            this.radImageButtonElement3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.label6);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.nbNumBites);
            this.groupBox1.Controls.Add(this.tbBiteGap);
            this.groupBox1.Controls.Add(this.tbDiam);
            this.groupBox1.Controls.Add(this.rbRight);
            this.groupBox1.Controls.Add(this.rbLeft);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.tbOffset);
            this.groupBox1.Controls.Add(this.groupBox3);
            resources.ApplyResources(this.groupBox1, "groupBox1");
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.TabStop = false;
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
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // nbNumBites
            // 
            resources.ApplyResources(this.nbNumBites, "nbNumBites");
            this.nbNumBites.Name = "nbNumBites";
            // 
            // tbBiteGap
            // 
            this.tbBiteGap.DecimalNumbers = 4;
            this.tbBiteGap.DecimalText = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.tbBiteGap.ForeColor = System.Drawing.Color.Black;
            this.tbBiteGap.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbBiteGap.HasNegatives = true;
            resources.ApplyResources(this.tbBiteGap, "tbBiteGap");
            this.tbBiteGap.Name = "tbBiteGap";
            this.tbBiteGap.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.tbBiteGap_MouseDoubleClick);
            // 
            // tbDiam
            // 
            this.tbDiam.DecimalNumbers = 4;
            this.tbDiam.DecimalText = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.tbDiam.ForeColor = System.Drawing.Color.Black;
            this.tbDiam.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbDiam.HasNegatives = true;
            resources.ApplyResources(this.tbDiam, "tbDiam");
            this.tbDiam.Name = "tbDiam";
            // 
            // rbRight
            // 
            resources.ApplyResources(this.rbRight, "rbRight");
            this.rbRight.Name = "rbRight";
            this.rbRight.TabStop = true;
            this.rbRight.UseVisualStyleBackColor = true;
            // 
            // rbLeft
            // 
            resources.ApplyResources(this.rbLeft, "rbLeft");
            this.rbLeft.Name = "rbLeft";
            this.rbLeft.TabStop = true;
            this.rbLeft.UseVisualStyleBackColor = true;
            // 
            // label5
            // 
            resources.ApplyResources(this.label5, "label5");
            this.label5.Name = "label5";
            // 
            // tbOffset
            // 
            this.tbOffset.DecimalNumbers = 4;
            this.tbOffset.DecimalText = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.tbOffset.ForeColor = System.Drawing.Color.Black;
            this.tbOffset.Format = "^(\\-?)(\\d*)(\\.?)(\\d?)(\\d?)(\\d?)(\\d?)$";
            this.tbOffset.HasNegatives = true;
            resources.ApplyResources(this.tbOffset, "tbOffset");
            this.tbOffset.Name = "tbOffset";
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.lbUnit);
            resources.ApplyResources(this.groupBox3, "groupBox3");
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.TabStop = false;
            // 
            // lbUnit
            // 
            resources.ApplyResources(this.lbUnit, "lbUnit");
            this.lbUnit.Name = "lbUnit";
            // 
            // rdEdge
            // 
            resources.ApplyResources(this.rdEdge, "rdEdge");
            this.rdEdge.Name = "rdEdge";
            this.rdEdge.TabStop = true;
            this.rdEdge.UseVisualStyleBackColor = true;
            // 
            // rdCenter
            // 
            resources.ApplyResources(this.rdCenter, "rdCenter");
            this.rdCenter.Name = "rdCenter";
            this.rdCenter.TabStop = true;
            this.rdCenter.UseVisualStyleBackColor = true;
            // 
            // label7
            // 
            resources.ApplyResources(this.label7, "label7");
            this.label7.Name = "label7";
            // 
            // uInsertTab
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.label7);
            this.Controls.Add(this.rdCenter);
            this.Controls.Add(this.rdEdge);
            this.Controls.Add(this.lbUnit2);
            this.Controls.Add(this.btUnit);
            this.Controls.Add(this.btHelp);
            this.Controls.Add(this.btCancel);
            this.Controls.Add(this.btOk);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.tbPathGap);
            this.Controls.Add(this.radCarousel1);
            this.Controls.Add(this.groupBox1);
            this.Name = "uInsertTab";
            this.Load += new System.EventHandler(this.uInsertTab_Load);
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize) (this.radCarousel1)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize) (this.nbNumBites)).EndInit();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
