<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetManualItem
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetManualItem))
        Me.gpctpad4 = New System.Windows.Forms.GroupBox()
        Me.btnctpad4 = New System.Windows.Forms.Button()
        Me.chkctpad4 = New System.Windows.Forms.CheckBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.gpctpad3 = New System.Windows.Forms.GroupBox()
        Me.chkctpad3 = New System.Windows.Forms.CheckBox()
        Me.btnctpad3 = New System.Windows.Forms.Button()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.gpctpad2 = New System.Windows.Forms.GroupBox()
        Me.chkctpad2 = New System.Windows.Forms.CheckBox()
        Me.btnctpad2 = New System.Windows.Forms.Button()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.gpcheckline = New System.Windows.Forms.GroupBox()
        Me.chkcheckline = New System.Windows.Forms.CheckBox()
        Me.btncheckline = New System.Windows.Forms.Button()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.gpctpad1 = New System.Windows.Forms.GroupBox()
        Me.chkctpad1 = New System.Windows.Forms.CheckBox()
        Me.btnctpad1 = New System.Windows.Forms.Button()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.gpmaskcolor = New System.Windows.Forms.GroupBox()
        Me.chkmaskcolor = New System.Windows.Forms.CheckBox()
        Me.btnmaskcolor = New System.Windows.Forms.Button()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.gpprocess = New System.Windows.Forms.GroupBox()
        Me.chkprocess = New System.Windows.Forms.CheckBox()
        Me.btnprocess = New System.Windows.Forms.Button()
        Me.picbox_process = New System.Windows.Forms.PictureBox()
        Me.gpfont2 = New System.Windows.Forms.GroupBox()
        Me.chkfont2 = New System.Windows.Forms.CheckBox()
        Me.btnfont2 = New System.Windows.Forms.Button()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.gpratio = New System.Windows.Forms.GroupBox()
        Me.chkratio = New System.Windows.Forms.CheckBox()
        Me.btnratio = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.gpcuthole = New System.Windows.Forms.GroupBox()
        Me.chkcuthole = New System.Windows.Forms.CheckBox()
        Me.btncuthole = New System.Windows.Forms.Button()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.gpcuarea = New System.Windows.Forms.GroupBox()
        Me.chkcuarea = New System.Windows.Forms.CheckBox()
        Me.btncuarea = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.gplinewidth = New System.Windows.Forms.GroupBox()
        Me.chklinewidth = New System.Windows.Forms.CheckBox()
        Me.btnlinewidth = New System.Windows.Forms.Button()
        Me.picbox_linewidth = New System.Windows.Forms.PictureBox()
        Me.gplayerno = New System.Windows.Forms.GroupBox()
        Me.chklayerno = New System.Windows.Forms.CheckBox()
        Me.btnlayerno = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.gpsilkcolor = New System.Windows.Forms.GroupBox()
        Me.chksilkcolor = New System.Windows.Forms.CheckBox()
        Me.btnsilkcolor = New System.Windows.Forms.Button()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.gpctpad5 = New System.Windows.Forms.GroupBox()
        Me.btnctpad5 = New System.Windows.Forms.Button()
        Me.chkctpad5 = New System.Windows.Forms.CheckBox()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.chksave2db = New System.Windows.Forms.CheckBox()
        Me.btnrun = New System.Windows.Forms.Button()
        Me.lblsave2db = New System.Windows.Forms.Label()
        Me.lstrc = New System.Windows.Forms.ListBox()
        Me.gpctpad4.SuspendLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpctpad3.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpctpad2.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpcheckline.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpctpad1.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpmaskcolor.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpprocess.SuspendLayout()
        CType(Me.picbox_process, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpfont2.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpratio.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpcuthole.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpcuarea.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gplinewidth.SuspendLayout()
        CType(Me.picbox_linewidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gplayerno.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpsilkcolor.SuspendLayout()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpctpad5.SuspendLayout()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpctpad4
        '
        resources.ApplyResources(Me.gpctpad4, "gpctpad4")
        Me.gpctpad4.Controls.Add(Me.btnctpad4)
        Me.gpctpad4.Controls.Add(Me.chkctpad4)
        Me.gpctpad4.Controls.Add(Me.PictureBox12)
        Me.gpctpad4.Name = "gpctpad4"
        Me.gpctpad4.TabStop = False
        '
        'btnctpad4
        '
        resources.ApplyResources(Me.btnctpad4, "btnctpad4")
        Me.btnctpad4.Name = "btnctpad4"
        Me.btnctpad4.UseVisualStyleBackColor = True
        '
        'chkctpad4
        '
        resources.ApplyResources(Me.chkctpad4, "chkctpad4")
        Me.chkctpad4.Name = "chkctpad4"
        Me.chkctpad4.UseVisualStyleBackColor = True
        '
        'PictureBox12
        '
        resources.ApplyResources(Me.PictureBox12, "PictureBox12")
        Me.PictureBox12.Image = My.Resources.Resources.CustomPad
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.TabStop = False
        '
        'gpctpad3
        '
        resources.ApplyResources(Me.gpctpad3, "gpctpad3")
        Me.gpctpad3.Controls.Add(Me.chkctpad3)
        Me.gpctpad3.Controls.Add(Me.btnctpad3)
        Me.gpctpad3.Controls.Add(Me.PictureBox11)
        Me.gpctpad3.Name = "gpctpad3"
        Me.gpctpad3.TabStop = False
        '
        'chkctpad3
        '
        resources.ApplyResources(Me.chkctpad3, "chkctpad3")
        Me.chkctpad3.Name = "chkctpad3"
        Me.chkctpad3.UseVisualStyleBackColor = True
        '
        'btnctpad3
        '
        resources.ApplyResources(Me.btnctpad3, "btnctpad3")
        Me.btnctpad3.Name = "btnctpad3"
        Me.btnctpad3.UseVisualStyleBackColor = True
        '
        'PictureBox11
        '
        resources.ApplyResources(Me.PictureBox11, "PictureBox11")
        Me.PictureBox11.Image = My.Resources.Resources.CustomPad
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.TabStop = False
        '
        'gpctpad2
        '
        resources.ApplyResources(Me.gpctpad2, "gpctpad2")
        Me.gpctpad2.Controls.Add(Me.chkctpad2)
        Me.gpctpad2.Controls.Add(Me.btnctpad2)
        Me.gpctpad2.Controls.Add(Me.PictureBox10)
        Me.gpctpad2.Name = "gpctpad2"
        Me.gpctpad2.TabStop = False
        '
        'chkctpad2
        '
        resources.ApplyResources(Me.chkctpad2, "chkctpad2")
        Me.chkctpad2.Name = "chkctpad2"
        Me.chkctpad2.UseVisualStyleBackColor = True
        '
        'btnctpad2
        '
        resources.ApplyResources(Me.btnctpad2, "btnctpad2")
        Me.btnctpad2.Name = "btnctpad2"
        Me.btnctpad2.UseVisualStyleBackColor = True
        '
        'PictureBox10
        '
        resources.ApplyResources(Me.PictureBox10, "PictureBox10")
        Me.PictureBox10.Image = My.Resources.Resources.CustomPad
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.TabStop = False
        '
        'gpcheckline
        '
        resources.ApplyResources(Me.gpcheckline, "gpcheckline")
        Me.gpcheckline.Controls.Add(Me.chkcheckline)
        Me.gpcheckline.Controls.Add(Me.btncheckline)
        Me.gpcheckline.Controls.Add(Me.PictureBox7)
        Me.gpcheckline.Name = "gpcheckline"
        Me.gpcheckline.TabStop = False
        '
        'chkcheckline
        '
        resources.ApplyResources(Me.chkcheckline, "chkcheckline")
        Me.chkcheckline.Name = "chkcheckline"
        Me.chkcheckline.UseVisualStyleBackColor = True
        '
        'btncheckline
        '
        resources.ApplyResources(Me.btncheckline, "btncheckline")
        Me.btncheckline.Name = "btncheckline"
        Me.btncheckline.UseVisualStyleBackColor = True
        '
        'PictureBox7
        '
        resources.ApplyResources(Me.PictureBox7, "PictureBox7")
        Me.PictureBox7.Image = My.Resources.Resources.CheckLine
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.TabStop = False
        '
        'gpctpad1
        '
        resources.ApplyResources(Me.gpctpad1, "gpctpad1")
        Me.gpctpad1.Controls.Add(Me.chkctpad1)
        Me.gpctpad1.Controls.Add(Me.btnctpad1)
        Me.gpctpad1.Controls.Add(Me.PictureBox9)
        Me.gpctpad1.Name = "gpctpad1"
        Me.gpctpad1.TabStop = False
        '
        'chkctpad1
        '
        resources.ApplyResources(Me.chkctpad1, "chkctpad1")
        Me.chkctpad1.Name = "chkctpad1"
        Me.chkctpad1.UseVisualStyleBackColor = True
        '
        'btnctpad1
        '
        resources.ApplyResources(Me.btnctpad1, "btnctpad1")
        Me.btnctpad1.Name = "btnctpad1"
        Me.btnctpad1.UseVisualStyleBackColor = True
        '
        'PictureBox9
        '
        resources.ApplyResources(Me.PictureBox9, "PictureBox9")
        Me.PictureBox9.Image = My.Resources.Resources.CustomPad
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.TabStop = False
        '
        'gpmaskcolor
        '
        resources.ApplyResources(Me.gpmaskcolor, "gpmaskcolor")
        Me.gpmaskcolor.Controls.Add(Me.chkmaskcolor)
        Me.gpmaskcolor.Controls.Add(Me.btnmaskcolor)
        Me.gpmaskcolor.Controls.Add(Me.PictureBox8)
        Me.gpmaskcolor.Name = "gpmaskcolor"
        Me.gpmaskcolor.TabStop = False
        '
        'chkmaskcolor
        '
        resources.ApplyResources(Me.chkmaskcolor, "chkmaskcolor")
        Me.chkmaskcolor.Name = "chkmaskcolor"
        Me.chkmaskcolor.UseVisualStyleBackColor = True
        '
        'btnmaskcolor
        '
        resources.ApplyResources(Me.btnmaskcolor, "btnmaskcolor")
        Me.btnmaskcolor.Name = "btnmaskcolor"
        Me.btnmaskcolor.UseVisualStyleBackColor = True
        '
        'PictureBox8
        '
        resources.ApplyResources(Me.PictureBox8, "PictureBox8")
        Me.PictureBox8.Image = My.Resources.Resources.color1
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.TabStop = False
        '
        'gpprocess
        '
        resources.ApplyResources(Me.gpprocess, "gpprocess")
        Me.gpprocess.Controls.Add(Me.chkprocess)
        Me.gpprocess.Controls.Add(Me.btnprocess)
        Me.gpprocess.Controls.Add(Me.picbox_process)
        Me.gpprocess.Name = "gpprocess"
        Me.gpprocess.TabStop = False
        '
        'chkprocess
        '
        resources.ApplyResources(Me.chkprocess, "chkprocess")
        Me.chkprocess.Name = "chkprocess"
        Me.chkprocess.UseVisualStyleBackColor = True
        '
        'btnprocess
        '
        resources.ApplyResources(Me.btnprocess, "btnprocess")
        Me.btnprocess.Name = "btnprocess"
        Me.btnprocess.UseVisualStyleBackColor = True
        '
        'picbox_process
        '
        resources.ApplyResources(Me.picbox_process, "picbox_process")
        Me.picbox_process.Image = My.Resources.Resources.Process
        Me.picbox_process.Name = "picbox_process"
        Me.picbox_process.TabStop = False
        '
        'gpfont2
        '
        resources.ApplyResources(Me.gpfont2, "gpfont2")
        Me.gpfont2.Controls.Add(Me.chkfont2)
        Me.gpfont2.Controls.Add(Me.btnfont2)
        Me.gpfont2.Controls.Add(Me.PictureBox4)
        Me.gpfont2.Name = "gpfont2"
        Me.gpfont2.TabStop = False
        '
        'chkfont2
        '
        resources.ApplyResources(Me.chkfont2, "chkfont2")
        Me.chkfont2.Name = "chkfont2"
        Me.chkfont2.UseVisualStyleBackColor = True
        '
        'btnfont2
        '
        resources.ApplyResources(Me.btnfont2, "btnfont2")
        Me.btnfont2.Name = "btnfont2"
        Me.btnfont2.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Image = My.Resources.Resources.text
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        '
        'gpratio
        '
        resources.ApplyResources(Me.gpratio, "gpratio")
        Me.gpratio.Controls.Add(Me.chkratio)
        Me.gpratio.Controls.Add(Me.btnratio)
        Me.gpratio.Controls.Add(Me.PictureBox2)
        Me.gpratio.Name = "gpratio"
        Me.gpratio.TabStop = False
        '
        'chkratio
        '
        resources.ApplyResources(Me.chkratio, "chkratio")
        Me.chkratio.Name = "chkratio"
        Me.chkratio.UseVisualStyleBackColor = True
        '
        'btnratio
        '
        resources.ApplyResources(Me.btnratio, "btnratio")
        Me.btnratio.Name = "btnratio"
        Me.btnratio.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Image = My.Resources.Resources.Ratio
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'gpcuthole
        '
        resources.ApplyResources(Me.gpcuthole, "gpcuthole")
        Me.gpcuthole.Controls.Add(Me.chkcuthole)
        Me.gpcuthole.Controls.Add(Me.btncuthole)
        Me.gpcuthole.Controls.Add(Me.PictureBox5)
        Me.gpcuthole.Name = "gpcuthole"
        Me.gpcuthole.TabStop = False
        '
        'chkcuthole
        '
        resources.ApplyResources(Me.chkcuthole, "chkcuthole")
        Me.chkcuthole.Name = "chkcuthole"
        Me.chkcuthole.UseVisualStyleBackColor = True
        '
        'btncuthole
        '
        resources.ApplyResources(Me.btncuthole, "btncuthole")
        Me.btncuthole.Name = "btncuthole"
        Me.btncuthole.UseVisualStyleBackColor = True
        '
        'PictureBox5
        '
        resources.ApplyResources(Me.PictureBox5, "PictureBox5")
        Me.PictureBox5.Image = My.Resources.Resources.Cut
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabStop = False
        '
        'gpcuarea
        '
        resources.ApplyResources(Me.gpcuarea, "gpcuarea")
        Me.gpcuarea.Controls.Add(Me.chkcuarea)
        Me.gpcuarea.Controls.Add(Me.btncuarea)
        Me.gpcuarea.Controls.Add(Me.PictureBox3)
        Me.gpcuarea.Name = "gpcuarea"
        Me.gpcuarea.TabStop = False
        '
        'chkcuarea
        '
        resources.ApplyResources(Me.chkcuarea, "chkcuarea")
        Me.chkcuarea.Name = "chkcuarea"
        Me.chkcuarea.UseVisualStyleBackColor = True
        '
        'btncuarea
        '
        resources.ApplyResources(Me.btncuarea, "btncuarea")
        Me.btncuarea.Name = "btncuarea"
        Me.btncuarea.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Image = My.Resources.Resources.CuArea
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'gplinewidth
        '
        resources.ApplyResources(Me.gplinewidth, "gplinewidth")
        Me.gplinewidth.Controls.Add(Me.chklinewidth)
        Me.gplinewidth.Controls.Add(Me.btnlinewidth)
        Me.gplinewidth.Controls.Add(Me.picbox_linewidth)
        Me.gplinewidth.Name = "gplinewidth"
        Me.gplinewidth.TabStop = False
        '
        'chklinewidth
        '
        resources.ApplyResources(Me.chklinewidth, "chklinewidth")
        Me.chklinewidth.Name = "chklinewidth"
        Me.chklinewidth.UseVisualStyleBackColor = True
        '
        'btnlinewidth
        '
        resources.ApplyResources(Me.btnlinewidth, "btnlinewidth")
        Me.btnlinewidth.Name = "btnlinewidth"
        Me.btnlinewidth.UseVisualStyleBackColor = True
        '
        'picbox_linewidth
        '
        resources.ApplyResources(Me.picbox_linewidth, "picbox_linewidth")
        Me.picbox_linewidth.Image = My.Resources.Resources.LineWidth1
        Me.picbox_linewidth.Name = "picbox_linewidth"
        Me.picbox_linewidth.TabStop = False
        '
        'gplayerno
        '
        resources.ApplyResources(Me.gplayerno, "gplayerno")
        Me.gplayerno.Controls.Add(Me.chklayerno)
        Me.gplayerno.Controls.Add(Me.btnlayerno)
        Me.gplayerno.Controls.Add(Me.PictureBox1)
        Me.gplayerno.Name = "gplayerno"
        Me.gplayerno.TabStop = False
        '
        'chklayerno
        '
        resources.ApplyResources(Me.chklayerno, "chklayerno")
        Me.chklayerno.Name = "chklayerno"
        Me.chklayerno.UseVisualStyleBackColor = True
        '
        'btnlayerno
        '
        resources.ApplyResources(Me.btnlayerno, "btnlayerno")
        Me.btnlayerno.Name = "btnlayerno"
        Me.btnlayerno.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.Resources.LayerNo
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'gpsilkcolor
        '
        resources.ApplyResources(Me.gpsilkcolor, "gpsilkcolor")
        Me.gpsilkcolor.Controls.Add(Me.chksilkcolor)
        Me.gpsilkcolor.Controls.Add(Me.btnsilkcolor)
        Me.gpsilkcolor.Controls.Add(Me.PictureBox13)
        Me.gpsilkcolor.Name = "gpsilkcolor"
        Me.gpsilkcolor.TabStop = False
        '
        'chksilkcolor
        '
        resources.ApplyResources(Me.chksilkcolor, "chksilkcolor")
        Me.chksilkcolor.Name = "chksilkcolor"
        Me.chksilkcolor.UseVisualStyleBackColor = True
        '
        'btnsilkcolor
        '
        resources.ApplyResources(Me.btnsilkcolor, "btnsilkcolor")
        Me.btnsilkcolor.Name = "btnsilkcolor"
        Me.btnsilkcolor.UseVisualStyleBackColor = True
        '
        'PictureBox13
        '
        resources.ApplyResources(Me.PictureBox13, "PictureBox13")
        Me.PictureBox13.Image = My.Resources.Resources.color2
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.TabStop = False
        '
        'gpctpad5
        '
        resources.ApplyResources(Me.gpctpad5, "gpctpad5")
        Me.gpctpad5.Controls.Add(Me.btnctpad5)
        Me.gpctpad5.Controls.Add(Me.chkctpad5)
        Me.gpctpad5.Controls.Add(Me.PictureBox14)
        Me.gpctpad5.Name = "gpctpad5"
        Me.gpctpad5.TabStop = False
        '
        'btnctpad5
        '
        resources.ApplyResources(Me.btnctpad5, "btnctpad5")
        Me.btnctpad5.Name = "btnctpad5"
        Me.btnctpad5.UseVisualStyleBackColor = True
        '
        'chkctpad5
        '
        resources.ApplyResources(Me.chkctpad5, "chkctpad5")
        Me.chkctpad5.Name = "chkctpad5"
        Me.chkctpad5.UseVisualStyleBackColor = True
        '
        'PictureBox14
        '
        resources.ApplyResources(Me.PictureBox14, "PictureBox14")
        Me.PictureBox14.Image = My.Resources.Resources.CustomPad
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.TabStop = False
        '
        'chksave2db
        '
        resources.ApplyResources(Me.chksave2db, "chksave2db")
        Me.chksave2db.Name = "chksave2db"
        Me.chksave2db.UseVisualStyleBackColor = True
        '
        'btnrun
        '
        resources.ApplyResources(Me.btnrun, "btnrun")
        Me.btnrun.Image = My.Resources.Resources.btnrun4
        Me.btnrun.Name = "btnrun"
        Me.btnrun.UseVisualStyleBackColor = True
        '
        'lblsave2db
        '
        resources.ApplyResources(Me.lblsave2db, "lblsave2db")
        Me.lblsave2db.Name = "lblsave2db"
        '
        'lstrc
        '
        resources.ApplyResources(Me.lstrc, "lstrc")
        Me.lstrc.FormattingEnabled = True
        Me.lstrc.Name = "lstrc"
        '
        'Frm_SetManualItem
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lstrc)
        Me.Controls.Add(Me.lblsave2db)
        Me.Controls.Add(Me.chksave2db)
        Me.Controls.Add(Me.btnrun)
        Me.Controls.Add(Me.gpctpad5)
        Me.Controls.Add(Me.gpsilkcolor)
        Me.Controls.Add(Me.gplayerno)
        Me.Controls.Add(Me.gpctpad4)
        Me.Controls.Add(Me.gpctpad3)
        Me.Controls.Add(Me.gpctpad2)
        Me.Controls.Add(Me.gpcheckline)
        Me.Controls.Add(Me.gpctpad1)
        Me.Controls.Add(Me.gpmaskcolor)
        Me.Controls.Add(Me.gpprocess)
        Me.Controls.Add(Me.gpfont2)
        Me.Controls.Add(Me.gpratio)
        Me.Controls.Add(Me.gpcuthole)
        Me.Controls.Add(Me.gpcuarea)
        Me.Controls.Add(Me.gplinewidth)
        Me.Name = "Frm_SetManualItem"
        Me.gpctpad4.ResumeLayout(False)
        Me.gpctpad4.PerformLayout()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpctpad3.ResumeLayout(False)
        Me.gpctpad3.PerformLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpctpad2.ResumeLayout(False)
        Me.gpctpad2.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpcheckline.ResumeLayout(False)
        Me.gpcheckline.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpctpad1.ResumeLayout(False)
        Me.gpctpad1.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpmaskcolor.ResumeLayout(False)
        Me.gpmaskcolor.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpprocess.ResumeLayout(False)
        Me.gpprocess.PerformLayout()
        CType(Me.picbox_process, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpfont2.ResumeLayout(False)
        Me.gpfont2.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpratio.ResumeLayout(False)
        Me.gpratio.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpcuthole.ResumeLayout(False)
        Me.gpcuthole.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpcuarea.ResumeLayout(False)
        Me.gpcuarea.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gplinewidth.ResumeLayout(False)
        Me.gplinewidth.PerformLayout()
        CType(Me.picbox_linewidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gplayerno.ResumeLayout(False)
        Me.gplayerno.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpsilkcolor.ResumeLayout(False)
        Me.gpsilkcolor.PerformLayout()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpctpad5.ResumeLayout(False)
        Me.gpctpad5.PerformLayout()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gpctpad4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkctpad4 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents gpctpad3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkctpad3 As System.Windows.Forms.CheckBox
    Friend WithEvents btnctpad3 As System.Windows.Forms.Button
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents gpctpad2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkctpad2 As System.Windows.Forms.CheckBox
    Friend WithEvents btnctpad2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents gpcheckline As System.Windows.Forms.GroupBox
    Friend WithEvents chkcheckline As System.Windows.Forms.CheckBox
    Friend WithEvents btncheckline As System.Windows.Forms.Button
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents gpctpad1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkctpad1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnctpad1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents gpmaskcolor As System.Windows.Forms.GroupBox
    Friend WithEvents chkmaskcolor As System.Windows.Forms.CheckBox
    Friend WithEvents btnmaskcolor As System.Windows.Forms.Button
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents gpprocess As System.Windows.Forms.GroupBox
    Friend WithEvents chkprocess As System.Windows.Forms.CheckBox
    Friend WithEvents btnprocess As System.Windows.Forms.Button
    Friend WithEvents picbox_process As System.Windows.Forms.PictureBox
    Friend WithEvents gpfont2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkfont2 As System.Windows.Forms.CheckBox
    Friend WithEvents btnfont2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents gpratio As System.Windows.Forms.GroupBox
    Friend WithEvents chkratio As System.Windows.Forms.CheckBox
    Friend WithEvents btnratio As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents gpcuthole As System.Windows.Forms.GroupBox
    Friend WithEvents chkcuthole As System.Windows.Forms.CheckBox
    Friend WithEvents btncuthole As System.Windows.Forms.Button
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents gpcuarea As System.Windows.Forms.GroupBox
    Friend WithEvents chkcuarea As System.Windows.Forms.CheckBox
    Friend WithEvents btncuarea As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents gplinewidth As System.Windows.Forms.GroupBox
    Friend WithEvents chklinewidth As System.Windows.Forms.CheckBox
    Friend WithEvents btnlinewidth As System.Windows.Forms.Button
    Friend WithEvents picbox_linewidth As System.Windows.Forms.PictureBox
    Friend WithEvents gplayerno As System.Windows.Forms.GroupBox
    Friend WithEvents chklayerno As System.Windows.Forms.CheckBox
    Friend WithEvents btnlayerno As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents gpsilkcolor As System.Windows.Forms.GroupBox
    Friend WithEvents chksilkcolor As System.Windows.Forms.CheckBox
    Friend WithEvents btnsilkcolor As System.Windows.Forms.Button
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents btnctpad4 As System.Windows.Forms.Button
    Friend WithEvents gpctpad5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnctpad5 As System.Windows.Forms.Button
    Friend WithEvents chkctpad5 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents chksave2db As System.Windows.Forms.CheckBox
    Friend WithEvents btnrun As System.Windows.Forms.Button
    Friend WithEvents lblsave2db As System.Windows.Forms.Label
    Friend WithEvents lstrc As System.Windows.Forms.ListBox
End Class
