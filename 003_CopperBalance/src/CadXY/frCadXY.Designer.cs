namespace CopperBalance.CadXY
{
    partial class frCadXY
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
            this.lbcadlyr = new System.Windows.Forms.Label();
            this.lbprodlyr = new System.Windows.Forms.Label();
            this.tbcadxy = new System.Windows.Forms.TextBox();
            this.tbprod = new System.Windows.Forms.TextBox();
            this.btcadxylyr = new System.Windows.Forms.Button();
            this.btprodlyr = new System.Windows.Forms.Button();
            this.lbcadh = new System.Windows.Forms.Label();
            this.lbpro = new System.Windows.Forms.Label();
            this.rbcent = new System.Windows.Forms.RadioButton();
            this.rbcent2 = new System.Windows.Forms.RadioButton();
            this.rbfid = new System.Windows.Forms.RadioButton();
            this.rbfid2 = new System.Windows.Forms.RadioButton();
            this.rboren = new System.Windows.Forms.RadioButton();
            this.rboren2 = new System.Windows.Forms.RadioButton();
            this.rbpack = new System.Windows.Forms.RadioButton();
            this.rbpack2 = new System.Windows.Forms.RadioButton();
            this.lbcen = new System.Windows.Forms.Label();
            this.lbfid = new System.Windows.Forms.Label();
            this.lbrot = new System.Windows.Forms.Label();
            this.lbpak = new System.Windows.Forms.Label();
            this.btOK = new System.Windows.Forms.Button();
            this.btCancel = new System.Windows.Forms.Button();
            this.lbunit = new System.Windows.Forms.Label();
            this.rbrefd = new System.Windows.Forms.RadioButton();
            this.rbrefd2 = new System.Windows.Forms.RadioButton();
            this.lbref = new System.Windows.Forms.Label();
            this.rbpart = new System.Windows.Forms.RadioButton();
            this.rbpart2 = new System.Windows.Forms.RadioButton();
            this.lbpartn = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this.panel2 = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.panel4 = new System.Windows.Forms.Panel();
            this.panel5 = new System.Windows.Forms.Panel();
            this.panel6 = new System.Windows.Forms.Panel();
            this.lbTol = new System.Windows.Forms.Label();
            this.tbTol = new System.Windows.Forms.TextBox();
            this.Options = new System.Windows.Forms.GroupBox();
            this.panel7 = new System.Windows.Forms.Panel();
            this.rbBot = new System.Windows.Forms.RadioButton();
            this.rbTop = new System.Windows.Forms.RadioButton();
            this.panel8 = new System.Windows.Forms.Panel();
            this.panel1.SuspendLayout();
            this.panel2.SuspendLayout();
            this.panel3.SuspendLayout();
            this.panel4.SuspendLayout();
            this.panel5.SuspendLayout();
            this.panel6.SuspendLayout();
            this.Options.SuspendLayout();
            this.panel7.SuspendLayout();
            this.panel8.SuspendLayout();
            this.SuspendLayout();
            // 
            // lbcadlyr
            // 
            this.lbcadlyr.AutoSize = true;
            this.lbcadlyr.Location = new System.Drawing.Point(13, 49);
            this.lbcadlyr.Name = "lbcadlyr";
            this.lbcadlyr.Size = new System.Drawing.Size(99, 17);
            this.lbcadlyr.TabIndex = 0;
            this.lbcadlyr.Text = "CAD-XY Layer";
            // 
            // lbprodlyr
            // 
            this.lbprodlyr.AutoSize = true;
            this.lbprodlyr.Location = new System.Drawing.Point(11, 94);
            this.lbprodlyr.Name = "lbprodlyr";
            this.lbprodlyr.Size = new System.Drawing.Size(122, 17);
            this.lbprodlyr.TabIndex = 1;
            this.lbprodlyr.Text = "PowerPlace Layer";
            // 
            // tbcadxy
            // 
            this.tbcadxy.Location = new System.Drawing.Point(147, 49);
            this.tbcadxy.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tbcadxy.Name = "tbcadxy";
            this.tbcadxy.Size = new System.Drawing.Size(292, 22);
            this.tbcadxy.TabIndex = 0;
            // 
            // tbprod
            // 
            this.tbprod.Location = new System.Drawing.Point(147, 94);
            this.tbprod.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tbprod.Name = "tbprod";
            this.tbprod.Size = new System.Drawing.Size(292, 22);
            this.tbprod.TabIndex = 2;
            // 
            // btcadxylyr
            // 
            this.btcadxylyr.Location = new System.Drawing.Point(443, 47);
            this.btcadxylyr.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.btcadxylyr.Name = "btcadxylyr";
            this.btcadxylyr.Size = new System.Drawing.Size(29, 27);
            this.btcadxylyr.TabIndex = 1;
            this.btcadxylyr.Text = ">";
            this.btcadxylyr.UseVisualStyleBackColor = true;
            this.btcadxylyr.Click += new System.EventHandler(this.btcadxylyr_Click);
            // 
            // btprodlyr
            // 
            this.btprodlyr.Location = new System.Drawing.Point(445, 94);
            this.btprodlyr.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.btprodlyr.Name = "btprodlyr";
            this.btprodlyr.Size = new System.Drawing.Size(29, 27);
            this.btprodlyr.TabIndex = 3;
            this.btprodlyr.Text = ">";
            this.btprodlyr.UseVisualStyleBackColor = true;
            this.btprodlyr.Click += new System.EventHandler(this.btprodlyr_Click);
            // 
            // lbcadh
            // 
            this.lbcadh.AutoSize = true;
            this.lbcadh.Location = new System.Drawing.Point(33, 1);
            this.lbcadh.Name = "lbcadh";
            this.lbcadh.Size = new System.Drawing.Size(59, 17);
            this.lbcadh.TabIndex = 6;
            this.lbcadh.Text = "CAD-XY";
            // 
            // lbpro
            // 
            this.lbpro.AutoSize = true;
            this.lbpro.Location = new System.Drawing.Point(300, 1);
            this.lbpro.Name = "lbpro";
            this.lbpro.Size = new System.Drawing.Size(82, 17);
            this.lbpro.TabIndex = 7;
            this.lbpro.Text = "PowerPlace";
            // 
            // rbcent
            // 
            this.rbcent.AutoSize = true;
            this.rbcent.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.rbcent.Location = new System.Drawing.Point(32, 7);
            this.rbcent.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbcent.Name = "rbcent";
            this.rbcent.Size = new System.Drawing.Size(17, 16);
            this.rbcent.TabIndex = 4;
            this.rbcent.TabStop = true;
            this.rbcent.UseVisualStyleBackColor = false;
            // 
            // rbcent2
            // 
            this.rbcent2.AutoSize = true;
            this.rbcent2.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.rbcent2.Location = new System.Drawing.Point(299, 7);
            this.rbcent2.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbcent2.Name = "rbcent2";
            this.rbcent2.Size = new System.Drawing.Size(17, 16);
            this.rbcent2.TabIndex = 5;
            this.rbcent2.TabStop = true;
            this.rbcent2.UseVisualStyleBackColor = false;
            // 
            // rbfid
            // 
            this.rbfid.AutoSize = true;
            this.rbfid.BackColor = System.Drawing.SystemColors.ButtonFace;
            this.rbfid.Location = new System.Drawing.Point(29, 5);
            this.rbfid.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbfid.Name = "rbfid";
            this.rbfid.Size = new System.Drawing.Size(17, 16);
            this.rbfid.TabIndex = 0;
            this.rbfid.TabStop = true;
            this.rbfid.UseVisualStyleBackColor = false;
            // 
            // rbfid2
            // 
            this.rbfid2.AutoSize = true;
            this.rbfid2.BackColor = System.Drawing.SystemColors.ButtonFace;
            this.rbfid2.Location = new System.Drawing.Point(299, 9);
            this.rbfid2.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbfid2.Name = "rbfid2";
            this.rbfid2.Size = new System.Drawing.Size(17, 16);
            this.rbfid2.TabIndex = 1;
            this.rbfid2.TabStop = true;
            this.rbfid2.UseVisualStyleBackColor = false;
            // 
            // rboren
            // 
            this.rboren.AutoSize = true;
            this.rboren.Location = new System.Drawing.Point(29, 5);
            this.rboren.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rboren.Name = "rboren";
            this.rboren.Size = new System.Drawing.Size(17, 16);
            this.rboren.TabIndex = 0;
            this.rboren.TabStop = true;
            this.rboren.UseVisualStyleBackColor = true;
            // 
            // rboren2
            // 
            this.rboren2.AutoSize = true;
            this.rboren2.Location = new System.Drawing.Point(299, 5);
            this.rboren2.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rboren2.Name = "rboren2";
            this.rboren2.Size = new System.Drawing.Size(17, 16);
            this.rboren2.TabIndex = 1;
            this.rboren2.TabStop = true;
            this.rboren2.UseVisualStyleBackColor = true;
            // 
            // rbpack
            // 
            this.rbpack.AutoSize = true;
            this.rbpack.Location = new System.Drawing.Point(29, 5);
            this.rbpack.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbpack.Name = "rbpack";
            this.rbpack.Size = new System.Drawing.Size(17, 16);
            this.rbpack.TabIndex = 0;
            this.rbpack.TabStop = true;
            this.rbpack.UseVisualStyleBackColor = true;
            // 
            // rbpack2
            // 
            this.rbpack2.AutoSize = true;
            this.rbpack2.Location = new System.Drawing.Point(299, 7);
            this.rbpack2.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbpack2.Name = "rbpack2";
            this.rbpack2.Size = new System.Drawing.Size(17, 16);
            this.rbpack2.TabIndex = 1;
            this.rbpack2.TabStop = true;
            this.rbpack2.UseVisualStyleBackColor = true;
            // 
            // lbcen
            // 
            this.lbcen.AutoSize = true;
            this.lbcen.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.lbcen.Location = new System.Drawing.Point(161, 35);
            this.lbcen.Name = "lbcen";
            this.lbcen.Size = new System.Drawing.Size(71, 17);
            this.lbcen.TabIndex = 20;
            this.lbcen.Text = "-Centroid-";
            this.lbcen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lbfid
            // 
            this.lbfid.AutoSize = true;
            this.lbfid.Location = new System.Drawing.Point(109, 10);
            this.lbfid.Name = "lbfid";
            this.lbfid.Size = new System.Drawing.Size(120, 17);
            this.lbfid.TabIndex = 23;
            this.lbfid.Text = "-Fiducial Number-";
            this.lbfid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lbrot
            // 
            this.lbrot.AutoSize = true;
            this.lbrot.Location = new System.Drawing.Point(117, 5);
            this.lbrot.Name = "lbrot";
            this.lbrot.Size = new System.Drawing.Size(85, 17);
            this.lbrot.TabIndex = 24;
            this.lbrot.Text = "-Orentation-";
            this.lbrot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lbpak
            // 
            this.lbpak.AutoSize = true;
            this.lbpak.Location = new System.Drawing.Point(109, 7);
            this.lbpak.Name = "lbpak";
            this.lbpak.Size = new System.Drawing.Size(114, 17);
            this.lbpak.TabIndex = 25;
            this.lbpak.Text = "-Package Name-";
            this.lbpak.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btOK
            // 
            this.btOK.Location = new System.Drawing.Point(73, 469);
            this.btOK.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.btOK.Name = "btOK";
            this.btOK.Size = new System.Drawing.Size(143, 29);
            this.btOK.TabIndex = 10;
            this.btOK.Text = "OK";
            this.btOK.UseVisualStyleBackColor = true;
            this.btOK.Click += new System.EventHandler(this.btOK_Click);
            // 
            // btCancel
            // 
            this.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btCancel.Location = new System.Drawing.Point(292, 469);
            this.btCancel.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.btCancel.Name = "btCancel";
            this.btCancel.Size = new System.Drawing.Size(127, 29);
            this.btCancel.TabIndex = 11;
            this.btCancel.Text = "Cancel";
            this.btCancel.UseVisualStyleBackColor = true;
            this.btCancel.Click += new System.EventHandler(this.btCancel_Click);
            // 
            // lbunit
            // 
            this.lbunit.AutoSize = true;
            this.lbunit.Location = new System.Drawing.Point(425, 434);
            this.lbunit.Name = "lbunit";
            this.lbunit.Size = new System.Drawing.Size(31, 17);
            this.lbunit.TabIndex = 9;
            this.lbunit.Text = "unit";
            // 
            // rbrefd
            // 
            this.rbrefd.AutoSize = true;
            this.rbrefd.Location = new System.Drawing.Point(31, 6);
            this.rbrefd.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbrefd.Name = "rbrefd";
            this.rbrefd.Size = new System.Drawing.Size(17, 16);
            this.rbrefd.TabIndex = 6;
            this.rbrefd.TabStop = true;
            this.rbrefd.UseVisualStyleBackColor = true;
            // 
            // rbrefd2
            // 
            this.rbrefd2.AutoSize = true;
            this.rbrefd2.Location = new System.Drawing.Point(299, 7);
            this.rbrefd2.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbrefd2.Name = "rbrefd2";
            this.rbrefd2.Size = new System.Drawing.Size(17, 16);
            this.rbrefd2.TabIndex = 7;
            this.rbrefd2.TabStop = true;
            this.rbrefd2.UseVisualStyleBackColor = true;
            // 
            // lbref
            // 
            this.lbref.AutoSize = true;
            this.lbref.Location = new System.Drawing.Point(136, 77);
            this.lbref.Name = "lbref";
            this.lbref.Size = new System.Drawing.Size(157, 17);
            this.lbref.TabIndex = 21;
            this.lbref.Text = "-Reference Designator-";
            this.lbref.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // rbpart
            // 
            this.rbpart.AutoSize = true;
            this.rbpart.Location = new System.Drawing.Point(29, 5);
            this.rbpart.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbpart.Name = "rbpart";
            this.rbpart.Size = new System.Drawing.Size(17, 16);
            this.rbpart.TabIndex = 0;
            this.rbpart.TabStop = true;
            this.rbpart.UseVisualStyleBackColor = true;
            // 
            // rbpart2
            // 
            this.rbpart2.AutoSize = true;
            this.rbpart2.Location = new System.Drawing.Point(299, 7);
            this.rbpart2.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.rbpart2.Name = "rbpart2";
            this.rbpart2.Size = new System.Drawing.Size(17, 16);
            this.rbpart2.TabIndex = 1;
            this.rbpart2.TabStop = true;
            this.rbpart2.UseVisualStyleBackColor = true;
            // 
            // lbpartn
            // 
            this.lbpartn.AutoSize = true;
            this.lbpartn.Location = new System.Drawing.Point(115, 7);
            this.lbpartn.Name = "lbpartn";
            this.lbpartn.Size = new System.Drawing.Size(98, 17);
            this.lbpartn.TabIndex = 22;
            this.lbpartn.Text = "-Part Number-";
            this.lbpartn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.panel1.Controls.Add(this.lbrot);
            this.panel1.Controls.Add(this.rboren);
            this.panel1.Controls.Add(this.rboren2);
            this.panel1.Location = new System.Drawing.Point(32, 193);
            this.panel1.Margin = new System.Windows.Forms.Padding(4);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(349, 30);
            this.panel1.TabIndex = 10;
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.SystemColors.ButtonFace;
            this.panel2.Controls.Add(this.lbfid);
            this.panel2.Controls.Add(this.rbfid);
            this.panel2.Controls.Add(this.rbfid2);
            this.panel2.Location = new System.Drawing.Point(32, 151);
            this.panel2.Margin = new System.Windows.Forms.Padding(4);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(349, 30);
            this.panel2.TabIndex = 9;
            // 
            // panel3
            // 
            this.panel3.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.panel3.Controls.Add(this.rbcent);
            this.panel3.Controls.Add(this.rbcent2);
            this.panel3.Location = new System.Drawing.Point(32, 30);
            this.panel3.Margin = new System.Windows.Forms.Padding(4);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(349, 30);
            this.panel3.TabIndex = 41;
            // 
            // panel4
            // 
            this.panel4.BackColor = System.Drawing.SystemColors.ActiveCaption;
            this.panel4.Controls.Add(this.lbpartn);
            this.panel4.Controls.Add(this.rbpart2);
            this.panel4.Controls.Add(this.rbpart);
            this.panel4.Location = new System.Drawing.Point(32, 114);
            this.panel4.Margin = new System.Windows.Forms.Padding(4);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(349, 30);
            this.panel4.TabIndex = 8;
            // 
            // panel5
            // 
            this.panel5.BackColor = System.Drawing.SystemColors.ButtonFace;
            this.panel5.Controls.Add(this.lbpak);
            this.panel5.Controls.Add(this.rbpack);
            this.panel5.Controls.Add(this.rbpack2);
            this.panel5.Location = new System.Drawing.Point(32, 237);
            this.panel5.Margin = new System.Windows.Forms.Padding(4);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(349, 30);
            this.panel5.TabIndex = 11;
            // 
            // panel6
            // 
            this.panel6.BackColor = System.Drawing.SystemColors.ButtonFace;
            this.panel6.Controls.Add(this.rbrefd);
            this.panel6.Controls.Add(this.rbrefd2);
            this.panel6.Location = new System.Drawing.Point(32, 72);
            this.panel6.Margin = new System.Windows.Forms.Padding(4);
            this.panel6.Name = "panel6";
            this.panel6.Size = new System.Drawing.Size(349, 30);
            this.panel6.TabIndex = 8;
            // 
            // lbTol
            // 
            this.lbTol.AutoSize = true;
            this.lbTol.Location = new System.Drawing.Point(37, 436);
            this.lbTol.Name = "lbTol";
            this.lbTol.Size = new System.Drawing.Size(262, 17);
            this.lbTol.TabIndex = 26;
            this.lbTol.Text = "Report centroid differences greater than";
            // 
            // tbTol
            // 
            this.tbTol.Location = new System.Drawing.Point(309, 433);
            this.tbTol.Margin = new System.Windows.Forms.Padding(4);
            this.tbTol.Name = "tbTol";
            this.tbTol.Size = new System.Drawing.Size(103, 22);
            this.tbTol.TabIndex = 42;
            this.tbTol.Text = "0";
            // 
            // Options
            // 
            this.Options.Controls.Add(this.panel1);
            this.Options.Controls.Add(this.panel2);
            this.Options.Controls.Add(this.panel5);
            this.Options.Controls.Add(this.panel4);
            this.Options.Controls.Add(this.lbcadh);
            this.Options.Controls.Add(this.lbref);
            this.Options.Controls.Add(this.lbpro);
            this.Options.Controls.Add(this.lbcen);
            this.Options.Controls.Add(this.panel6);
            this.Options.Controls.Add(this.panel3);
            this.Options.Location = new System.Drawing.Point(32, 6);
            this.Options.Margin = new System.Windows.Forms.Padding(3, 2, 3, 2);
            this.Options.Name = "Options";
            this.Options.Padding = new System.Windows.Forms.Padding(3, 2, 3, 2);
            this.Options.Size = new System.Drawing.Size(428, 280);
            this.Options.TabIndex = 43;
            this.Options.TabStop = false;
            // 
            // panel7
            // 
            this.panel7.Controls.Add(this.rbBot);
            this.panel7.Controls.Add(this.rbTop);
            this.panel7.Location = new System.Drawing.Point(29, 10);
            this.panel7.Margin = new System.Windows.Forms.Padding(4);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(445, 30);
            this.panel7.TabIndex = 44;
            // 
            // rbBot
            // 
            this.rbBot.AutoSize = true;
            this.rbBot.Location = new System.Drawing.Point(283, 5);
            this.rbBot.Margin = new System.Windows.Forms.Padding(4);
            this.rbBot.Name = "rbBot";
            this.rbBot.Size = new System.Drawing.Size(73, 21);
            this.rbBot.TabIndex = 1;
            this.rbBot.Text = "Bottom";
            this.rbBot.UseVisualStyleBackColor = true;
            this.rbBot.CheckedChanged += new System.EventHandler(this.rbBot_CheckedChanged);
            // 
            // rbTop
            // 
            this.rbTop.AutoSize = true;
            this.rbTop.Checked = true;
            this.rbTop.Location = new System.Drawing.Point(91, 5);
            this.rbTop.Margin = new System.Windows.Forms.Padding(4);
            this.rbTop.Name = "rbTop";
            this.rbTop.Size = new System.Drawing.Size(54, 21);
            this.rbTop.TabIndex = 0;
            this.rbTop.TabStop = true;
            this.rbTop.Text = "Top";
            this.rbTop.UseVisualStyleBackColor = true;
            this.rbTop.CheckedChanged += new System.EventHandler(this.rbTop_CheckedChanged);
            // 
            // panel8
            // 
            this.panel8.Controls.Add(this.Options);
            this.panel8.Location = new System.Drawing.Point(6, 128);
            this.panel8.Name = "panel8";
            this.panel8.Size = new System.Drawing.Size(484, 296);
            this.panel8.TabIndex = 45;
            // 
            // frCadXY
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(516, 511);
            this.Controls.Add(this.panel8);
            this.Controls.Add(this.panel7);
            this.Controls.Add(this.tbTol);
            this.Controls.Add(this.lbunit);
            this.Controls.Add(this.btCancel);
            this.Controls.Add(this.btOK);
            this.Controls.Add(this.lbTol);
            this.Controls.Add(this.btprodlyr);
            this.Controls.Add(this.btcadxylyr);
            this.Controls.Add(this.tbprod);
            this.Controls.Add(this.tbcadxy);
            this.Controls.Add(this.lbprodlyr);
            this.Controls.Add(this.lbcadlyr);
            this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.Name = "frCadXY";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Merge CAD-XY Parts with Poweplace Parts";
            this.Load += new System.EventHandler(this.frCadXY_Load);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.panel4.ResumeLayout(false);
            this.panel4.PerformLayout();
            this.panel5.ResumeLayout(false);
            this.panel5.PerformLayout();
            this.panel6.ResumeLayout(false);
            this.panel6.PerformLayout();
            this.Options.ResumeLayout(false);
            this.Options.PerformLayout();
            this.panel7.ResumeLayout(false);
            this.panel7.PerformLayout();
            this.panel8.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private System.Windows.Forms.Label lbcadlyr;
        private System.Windows.Forms.Label lbprodlyr;
        private System.Windows.Forms.TextBox tbcadxy;
        private System.Windows.Forms.TextBox tbprod;
        private System.Windows.Forms.Button btcadxylyr;
        private System.Windows.Forms.Button btprodlyr;
        private System.Windows.Forms.Label lbcadh;
        private System.Windows.Forms.Label lbpro;
        private System.Windows.Forms.RadioButton rbcent;
        private System.Windows.Forms.RadioButton rbcent2;
        private System.Windows.Forms.RadioButton rbfid;
        private System.Windows.Forms.RadioButton rbfid2;
        private System.Windows.Forms.RadioButton rboren;
        private System.Windows.Forms.RadioButton rboren2;
        private System.Windows.Forms.RadioButton rbpack;
        private System.Windows.Forms.RadioButton rbpack2;
        private System.Windows.Forms.Label lbcen;
        private System.Windows.Forms.Label lbfid;
        private System.Windows.Forms.Label lbrot;
        private System.Windows.Forms.Label lbpak;
        private System.Windows.Forms.Button btOK;
        private System.Windows.Forms.Button btCancel;
        private System.Windows.Forms.Label lbunit;
        private System.Windows.Forms.RadioButton rbrefd;
        private System.Windows.Forms.RadioButton rbrefd2;
        private System.Windows.Forms.Label lbref;
        private System.Windows.Forms.RadioButton rbpart;
        private System.Windows.Forms.RadioButton rbpart2;
        private System.Windows.Forms.Label lbpartn;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.Panel panel6;
        private System.Windows.Forms.Label lbTol;
        private System.Windows.Forms.TextBox tbTol;
        private System.Windows.Forms.GroupBox Options;
        private System.Windows.Forms.Panel panel7;
        private System.Windows.Forms.RadioButton rbBot;
        private System.Windows.Forms.RadioButton rbTop;
        private System.Windows.Forms.Panel panel8;
    }
}
