<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetPanelItems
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

    '注意:  以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetPanelItems))
        Me.chkcustompad5 = New System.Windows.Forms.CheckBox()
        Me.chkcustompad4 = New System.Windows.Forms.CheckBox()
        Me.chkcustompad3 = New System.Windows.Forms.CheckBox()
        Me.chkcustompad2 = New System.Windows.Forms.CheckBox()
        Me.chkcustompad1 = New System.Windows.Forms.CheckBox()
        Me.chksilkcolor = New System.Windows.Forms.CheckBox()
        Me.chkmaskcolor = New System.Windows.Forms.CheckBox()
        Me.chktext2 = New System.Windows.Forms.CheckBox()
        Me.chkcuthole = New System.Windows.Forms.CheckBox()
        Me.chkprocess = New System.Windows.Forms.CheckBox()
        Me.chkcheckline = New System.Windows.Forms.CheckBox()
        Me.chklayerno = New System.Windows.Forms.CheckBox()
        Me.btncustompad2 = New System.Windows.Forms.Button()
        Me.chkcustomize = New System.Windows.Forms.CheckBox()
        Me.btnsetcustomize = New System.Windows.Forms.Button()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.gpmanual = New System.Windows.Forms.GroupBox()
        Me.btncustompad1 = New System.Windows.Forms.Button()
        Me.btncustompad5 = New System.Windows.Forms.Button()
        Me.btnsilkcolor = New System.Windows.Forms.Button()
        Me.btncustompad4 = New System.Windows.Forms.Button()
        Me.btnmaskcolor = New System.Windows.Forms.Button()
        Me.btncustompad3 = New System.Windows.Forms.Button()
        Me.btntext2 = New System.Windows.Forms.Button()
        Me.btncuthole = New System.Windows.Forms.Button()
        Me.btnprocess = New System.Windows.Forms.Button()
        Me.btncheckline = New System.Windows.Forms.Button()
        Me.btnlayerno = New System.Windows.Forms.Button()
        Me.btncuarea = New System.Windows.Forms.Button()
        Me.chkcuarea = New System.Windows.Forms.CheckBox()
        Me.btnratio = New System.Windows.Forms.Button()
        Me.chkratio = New System.Windows.Forms.CheckBox()
        Me.btnlinewidth = New System.Windows.Forms.Button()
        Me.chklinewidth = New System.Windows.Forms.CheckBox()
        Me.gpcustomize = New System.Windows.Forms.GroupBox()
        Me.gpinnerfdc = New System.Windows.Forms.GroupBox()
        Me.chkinnerfdc = New System.Windows.Forms.CheckBox()
        Me.btnsetinnerfdc = New System.Windows.Forms.Button()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.btncnl = New System.Windows.Forms.Button()
        Me.chksave2db = New System.Windows.Forms.CheckBox()
        Me.btnrun = New System.Windows.Forms.Button()
        Me.chkmao = New System.Windows.Forms.CheckBox()
        Me.chktg = New System.Windows.Forms.CheckBox()
        Me.btnsettg = New System.Windows.Forms.Button()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.gpdonut = New System.Windows.Forms.GroupBox()
        Me.chkdonut = New System.Windows.Forms.CheckBox()
        Me.btnsetdonut = New System.Windows.Forms.Button()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.gpcheckbreakhole = New System.Windows.Forms.GroupBox()
        Me.chkcheckbreakhole = New System.Windows.Forms.CheckBox()
        Me.btnsetcheckbreakhole = New System.Windows.Forms.Button()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.btnsetinnerhole = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.gplc = New System.Windows.Forms.GroupBox()
        Me.chklc = New System.Windows.Forms.CheckBox()
        Me.btnsetlc = New System.Windows.Forms.Button()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.gpjobno = New System.Windows.Forms.GroupBox()
        Me.chkjobno = New System.Windows.Forms.CheckBox()
        Me.btnsetjobno = New System.Windows.Forms.Button()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.chkinnerhole = New System.Windows.Forms.CheckBox()
        Me.gpphensi = New System.Windows.Forms.GroupBox()
        Me.chkphensi = New System.Windows.Forms.CheckBox()
        Me.btnsetphensi = New System.Windows.Forms.Button()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.chkpin = New System.Windows.Forms.CheckBox()
        Me.btnsetpin = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.gptg = New System.Windows.Forms.GroupBox()
        Me.gppin = New System.Windows.Forms.GroupBox()
        Me.chkbar = New System.Windows.Forms.CheckBox()
        Me.btnsetbar = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.gpmao = New System.Windows.Forms.GroupBox()
        Me.btnsetmao = New System.Windows.Forms.Button()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.gpinnerhole = New System.Windows.Forms.GroupBox()
        Me.gpbar = New System.Windows.Forms.GroupBox()
        Me.droprcname = New System.Windows.Forms.ComboBox()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpmanual.SuspendLayout()
        Me.gpcustomize.SuspendLayout()
        Me.gpinnerfdc.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpdonut.SuspendLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpcheckbreakhole.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gplc.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpjobno.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpphensi.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gptg.SuspendLayout()
        Me.gppin.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpmao.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpinnerhole.SuspendLayout()
        Me.gpbar.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkcustompad5
        '
        resources.ApplyResources(Me.chkcustompad5, "chkcustompad5")
        Me.chkcustompad5.Name = "chkcustompad5"
        Me.chkcustompad5.UseVisualStyleBackColor = True
        '
        'chkcustompad4
        '
        resources.ApplyResources(Me.chkcustompad4, "chkcustompad4")
        Me.chkcustompad4.Name = "chkcustompad4"
        Me.chkcustompad4.UseVisualStyleBackColor = True
        '
        'chkcustompad3
        '
        resources.ApplyResources(Me.chkcustompad3, "chkcustompad3")
        Me.chkcustompad3.Name = "chkcustompad3"
        Me.chkcustompad3.UseVisualStyleBackColor = True
        '
        'chkcustompad2
        '
        resources.ApplyResources(Me.chkcustompad2, "chkcustompad2")
        Me.chkcustompad2.Name = "chkcustompad2"
        Me.chkcustompad2.UseVisualStyleBackColor = True
        '
        'chkcustompad1
        '
        resources.ApplyResources(Me.chkcustompad1, "chkcustompad1")
        Me.chkcustompad1.Name = "chkcustompad1"
        Me.chkcustompad1.UseVisualStyleBackColor = True
        '
        'chksilkcolor
        '
        resources.ApplyResources(Me.chksilkcolor, "chksilkcolor")
        Me.chksilkcolor.Name = "chksilkcolor"
        Me.chksilkcolor.UseVisualStyleBackColor = True
        '
        'chkmaskcolor
        '
        resources.ApplyResources(Me.chkmaskcolor, "chkmaskcolor")
        Me.chkmaskcolor.Name = "chkmaskcolor"
        Me.chkmaskcolor.UseVisualStyleBackColor = True
        '
        'chktext2
        '
        resources.ApplyResources(Me.chktext2, "chktext2")
        Me.chktext2.Name = "chktext2"
        Me.chktext2.UseVisualStyleBackColor = True
        '
        'chkcuthole
        '
        resources.ApplyResources(Me.chkcuthole, "chkcuthole")
        Me.chkcuthole.Name = "chkcuthole"
        Me.chkcuthole.UseVisualStyleBackColor = True
        '
        'chkprocess
        '
        resources.ApplyResources(Me.chkprocess, "chkprocess")
        Me.chkprocess.Name = "chkprocess"
        Me.chkprocess.UseVisualStyleBackColor = True
        '
        'chkcheckline
        '
        resources.ApplyResources(Me.chkcheckline, "chkcheckline")
        Me.chkcheckline.Name = "chkcheckline"
        Me.chkcheckline.UseVisualStyleBackColor = True
        '
        'chklayerno
        '
        resources.ApplyResources(Me.chklayerno, "chklayerno")
        Me.chklayerno.Name = "chklayerno"
        Me.chklayerno.UseVisualStyleBackColor = True
        '
        'btncustompad2
        '
        resources.ApplyResources(Me.btncustompad2, "btncustompad2")
        Me.btncustompad2.Name = "btncustompad2"
        Me.btncustompad2.UseVisualStyleBackColor = True
        '
        'chkcustomize
        '
        resources.ApplyResources(Me.chkcustomize, "chkcustomize")
        Me.chkcustomize.Name = "chkcustomize"
        Me.chkcustomize.UseVisualStyleBackColor = True
        '
        'btnsetcustomize
        '
        resources.ApplyResources(Me.btnsetcustomize, "btnsetcustomize")
        Me.btnsetcustomize.Image = My.Resources.disable
        Me.btnsetcustomize.Name = "btnsetcustomize"
        Me.btnsetcustomize.UseVisualStyleBackColor = True
        '
        'PictureBox12
        '
        Me.PictureBox12.Image = My.Resources.CustomSub
        resources.ApplyResources(Me.PictureBox12, "PictureBox12")
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.TabStop = False
        '
        'gpmanual
        '
        Me.gpmanual.Controls.Add(Me.chkcustompad5)
        Me.gpmanual.Controls.Add(Me.chkcustompad4)
        Me.gpmanual.Controls.Add(Me.chkcustompad3)
        Me.gpmanual.Controls.Add(Me.chkcustompad2)
        Me.gpmanual.Controls.Add(Me.chkcustompad1)
        Me.gpmanual.Controls.Add(Me.chksilkcolor)
        Me.gpmanual.Controls.Add(Me.chkmaskcolor)
        Me.gpmanual.Controls.Add(Me.chktext2)
        Me.gpmanual.Controls.Add(Me.chkcuthole)
        Me.gpmanual.Controls.Add(Me.chkprocess)
        Me.gpmanual.Controls.Add(Me.chkcheckline)
        Me.gpmanual.Controls.Add(Me.chklayerno)
        Me.gpmanual.Controls.Add(Me.btncustompad2)
        Me.gpmanual.Controls.Add(Me.btncustompad1)
        Me.gpmanual.Controls.Add(Me.btncustompad5)
        Me.gpmanual.Controls.Add(Me.btnsilkcolor)
        Me.gpmanual.Controls.Add(Me.btncustompad4)
        Me.gpmanual.Controls.Add(Me.btnmaskcolor)
        Me.gpmanual.Controls.Add(Me.btncustompad3)
        Me.gpmanual.Controls.Add(Me.btntext2)
        Me.gpmanual.Controls.Add(Me.btncuthole)
        Me.gpmanual.Controls.Add(Me.btnprocess)
        Me.gpmanual.Controls.Add(Me.btncheckline)
        Me.gpmanual.Controls.Add(Me.btnlayerno)
        Me.gpmanual.Controls.Add(Me.btncuarea)
        Me.gpmanual.Controls.Add(Me.chkcuarea)
        Me.gpmanual.Controls.Add(Me.btnratio)
        Me.gpmanual.Controls.Add(Me.chkratio)
        Me.gpmanual.Controls.Add(Me.btnlinewidth)
        Me.gpmanual.Controls.Add(Me.chklinewidth)
        resources.ApplyResources(Me.gpmanual, "gpmanual")
        Me.gpmanual.Name = "gpmanual"
        Me.gpmanual.TabStop = False
        '
        'btncustompad1
        '
        resources.ApplyResources(Me.btncustompad1, "btncustompad1")
        Me.btncustompad1.Name = "btncustompad1"
        Me.btncustompad1.UseVisualStyleBackColor = True
        '
        'btncustompad5
        '
        resources.ApplyResources(Me.btncustompad5, "btncustompad5")
        Me.btncustompad5.Name = "btncustompad5"
        Me.btncustompad5.UseVisualStyleBackColor = True
        '
        'btnsilkcolor
        '
        resources.ApplyResources(Me.btnsilkcolor, "btnsilkcolor")
        Me.btnsilkcolor.Name = "btnsilkcolor"
        Me.btnsilkcolor.UseVisualStyleBackColor = True
        '
        'btncustompad4
        '
        resources.ApplyResources(Me.btncustompad4, "btncustompad4")
        Me.btncustompad4.Name = "btncustompad4"
        Me.btncustompad4.UseVisualStyleBackColor = True
        '
        'btnmaskcolor
        '
        resources.ApplyResources(Me.btnmaskcolor, "btnmaskcolor")
        Me.btnmaskcolor.Name = "btnmaskcolor"
        Me.btnmaskcolor.UseVisualStyleBackColor = True
        '
        'btncustompad3
        '
        resources.ApplyResources(Me.btncustompad3, "btncustompad3")
        Me.btncustompad3.Name = "btncustompad3"
        Me.btncustompad3.UseVisualStyleBackColor = True
        '
        'btntext2
        '
        resources.ApplyResources(Me.btntext2, "btntext2")
        Me.btntext2.Name = "btntext2"
        Me.btntext2.UseVisualStyleBackColor = True
        '
        'btncuthole
        '
        resources.ApplyResources(Me.btncuthole, "btncuthole")
        Me.btncuthole.Name = "btncuthole"
        Me.btncuthole.UseVisualStyleBackColor = True
        '
        'btnprocess
        '
        resources.ApplyResources(Me.btnprocess, "btnprocess")
        Me.btnprocess.Name = "btnprocess"
        Me.btnprocess.UseVisualStyleBackColor = True
        '
        'btncheckline
        '
        resources.ApplyResources(Me.btncheckline, "btncheckline")
        Me.btncheckline.Name = "btncheckline"
        Me.btncheckline.UseVisualStyleBackColor = True
        '
        'btnlayerno
        '
        resources.ApplyResources(Me.btnlayerno, "btnlayerno")
        Me.btnlayerno.Name = "btnlayerno"
        Me.btnlayerno.UseVisualStyleBackColor = True
        '
        'btncuarea
        '
        resources.ApplyResources(Me.btncuarea, "btncuarea")
        Me.btncuarea.Name = "btncuarea"
        Me.btncuarea.UseVisualStyleBackColor = True
        '
        'chkcuarea
        '
        resources.ApplyResources(Me.chkcuarea, "chkcuarea")
        Me.chkcuarea.Name = "chkcuarea"
        Me.chkcuarea.UseVisualStyleBackColor = True
        '
        'btnratio
        '
        resources.ApplyResources(Me.btnratio, "btnratio")
        Me.btnratio.Name = "btnratio"
        Me.btnratio.UseVisualStyleBackColor = True
        '
        'chkratio
        '
        resources.ApplyResources(Me.chkratio, "chkratio")
        Me.chkratio.Name = "chkratio"
        Me.chkratio.UseVisualStyleBackColor = True
        '
        'btnlinewidth
        '
        resources.ApplyResources(Me.btnlinewidth, "btnlinewidth")
        Me.btnlinewidth.Name = "btnlinewidth"
        Me.btnlinewidth.UseVisualStyleBackColor = True
        '
        'chklinewidth
        '
        resources.ApplyResources(Me.chklinewidth, "chklinewidth")
        Me.chklinewidth.Name = "chklinewidth"
        Me.chklinewidth.UseVisualStyleBackColor = True
        '
        'gpcustomize
        '
        Me.gpcustomize.Controls.Add(Me.chkcustomize)
        Me.gpcustomize.Controls.Add(Me.btnsetcustomize)
        Me.gpcustomize.Controls.Add(Me.PictureBox12)
        resources.ApplyResources(Me.gpcustomize, "gpcustomize")
        Me.gpcustomize.Name = "gpcustomize"
        Me.gpcustomize.TabStop = False
        '
        'gpinnerfdc
        '
        Me.gpinnerfdc.Controls.Add(Me.chkinnerfdc)
        Me.gpinnerfdc.Controls.Add(Me.btnsetinnerfdc)
        Me.gpinnerfdc.Controls.Add(Me.PictureBox11)
        resources.ApplyResources(Me.gpinnerfdc, "gpinnerfdc")
        Me.gpinnerfdc.Name = "gpinnerfdc"
        Me.gpinnerfdc.TabStop = False
        '
        'chkinnerfdc
        '
        resources.ApplyResources(Me.chkinnerfdc, "chkinnerfdc")
        Me.chkinnerfdc.Name = "chkinnerfdc"
        Me.chkinnerfdc.UseVisualStyleBackColor = True
        '
        'btnsetinnerfdc
        '
        resources.ApplyResources(Me.btnsetinnerfdc, "btnsetinnerfdc")
        Me.btnsetinnerfdc.Name = "btnsetinnerfdc"
        Me.btnsetinnerfdc.UseVisualStyleBackColor = True
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = My.Resources.ccd
        resources.ApplyResources(Me.PictureBox11, "PictureBox11")
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.TabStop = False
        '
        'btncnl
        '
        Me.btncnl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncnl.Image = My.Resources.disable
        resources.ApplyResources(Me.btncnl, "btncnl")
        Me.btncnl.Name = "btncnl"
        Me.btncnl.UseVisualStyleBackColor = True
        '
        'chksave2db
        '
        resources.ApplyResources(Me.chksave2db, "chksave2db")
        Me.chksave2db.Name = "chksave2db"
        Me.chksave2db.UseVisualStyleBackColor = True
        '
        'btnrun
        '
        Me.btnrun.Image = My.Resources.btnrun4
        resources.ApplyResources(Me.btnrun, "btnrun")
        Me.btnrun.Name = "btnrun"
        Me.btnrun.UseVisualStyleBackColor = True
        '
        'chkmao
        '
        resources.ApplyResources(Me.chkmao, "chkmao")
        Me.chkmao.Name = "chkmao"
        Me.chkmao.UseVisualStyleBackColor = True
        '
        'chktg
        '
        resources.ApplyResources(Me.chktg, "chktg")
        Me.chktg.Name = "chktg"
        Me.chktg.UseVisualStyleBackColor = True
        '
        'btnsettg
        '
        resources.ApplyResources(Me.btnsettg, "btnsettg")
        Me.btnsettg.Name = "btnsettg"
        Me.btnsettg.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.settg
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        '
        'gpdonut
        '
        Me.gpdonut.Controls.Add(Me.chkdonut)
        Me.gpdonut.Controls.Add(Me.btnsetdonut)
        Me.gpdonut.Controls.Add(Me.PictureBox10)
        resources.ApplyResources(Me.gpdonut, "gpdonut")
        Me.gpdonut.Name = "gpdonut"
        Me.gpdonut.TabStop = False
        '
        'chkdonut
        '
        resources.ApplyResources(Me.chkdonut, "chkdonut")
        Me.chkdonut.Name = "chkdonut"
        Me.chkdonut.UseVisualStyleBackColor = True
        '
        'btnsetdonut
        '
        resources.ApplyResources(Me.btnsetdonut, "btnsetdonut")
        Me.btnsetdonut.Name = "btnsetdonut"
        Me.btnsetdonut.UseVisualStyleBackColor = True
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = My.Resources.donut
        resources.ApplyResources(Me.PictureBox10, "PictureBox10")
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.TabStop = False
        '
        'gpcheckbreakhole
        '
        Me.gpcheckbreakhole.Controls.Add(Me.chkcheckbreakhole)
        Me.gpcheckbreakhole.Controls.Add(Me.btnsetcheckbreakhole)
        Me.gpcheckbreakhole.Controls.Add(Me.PictureBox7)
        resources.ApplyResources(Me.gpcheckbreakhole, "gpcheckbreakhole")
        Me.gpcheckbreakhole.Name = "gpcheckbreakhole"
        Me.gpcheckbreakhole.TabStop = False
        '
        'chkcheckbreakhole
        '
        resources.ApplyResources(Me.chkcheckbreakhole, "chkcheckbreakhole")
        Me.chkcheckbreakhole.Name = "chkcheckbreakhole"
        Me.chkcheckbreakhole.UseVisualStyleBackColor = True
        '
        'btnsetcheckbreakhole
        '
        resources.ApplyResources(Me.btnsetcheckbreakhole, "btnsetcheckbreakhole")
        Me.btnsetcheckbreakhole.Name = "btnsetcheckbreakhole"
        Me.btnsetcheckbreakhole.UseVisualStyleBackColor = True
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = My.Resources.checkhole
        resources.ApplyResources(Me.PictureBox7, "PictureBox7")
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.TabStop = False
        '
        'btnsetinnerhole
        '
        resources.ApplyResources(Me.btnsetinnerhole, "btnsetinnerhole")
        Me.btnsetinnerhole.Name = "btnsetinnerhole"
        Me.btnsetinnerhole.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.setinn
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'gplc
        '
        Me.gplc.Controls.Add(Me.chklc)
        Me.gplc.Controls.Add(Me.btnsetlc)
        Me.gplc.Controls.Add(Me.PictureBox9)
        resources.ApplyResources(Me.gplc, "gplc")
        Me.gplc.Name = "gplc"
        Me.gplc.TabStop = False
        '
        'chklc
        '
        resources.ApplyResources(Me.chklc, "chklc")
        Me.chklc.Name = "chklc"
        Me.chklc.UseVisualStyleBackColor = True
        '
        'btnsetlc
        '
        resources.ApplyResources(Me.btnsetlc, "btnsetlc")
        Me.btnsetlc.Name = "btnsetlc"
        Me.btnsetlc.UseVisualStyleBackColor = True
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = My.Resources.lc
        resources.ApplyResources(Me.PictureBox9, "PictureBox9")
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.TabStop = False
        '
        'gpjobno
        '
        Me.gpjobno.Controls.Add(Me.chkjobno)
        Me.gpjobno.Controls.Add(Me.btnsetjobno)
        Me.gpjobno.Controls.Add(Me.PictureBox8)
        resources.ApplyResources(Me.gpjobno, "gpjobno")
        Me.gpjobno.Name = "gpjobno"
        Me.gpjobno.TabStop = False
        '
        'chkjobno
        '
        resources.ApplyResources(Me.chkjobno, "chkjobno")
        Me.chkjobno.Name = "chkjobno"
        Me.chkjobno.UseVisualStyleBackColor = True
        '
        'btnsetjobno
        '
        resources.ApplyResources(Me.btnsetjobno, "btnsetjobno")
        Me.btnsetjobno.Name = "btnsetjobno"
        Me.btnsetjobno.UseVisualStyleBackColor = True
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = My.Resources.text
        resources.ApplyResources(Me.PictureBox8, "PictureBox8")
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.TabStop = False
        '
        'chkinnerhole
        '
        resources.ApplyResources(Me.chkinnerhole, "chkinnerhole")
        Me.chkinnerhole.Name = "chkinnerhole"
        Me.chkinnerhole.UseVisualStyleBackColor = True
        '
        'gpphensi
        '
        Me.gpphensi.Controls.Add(Me.chkphensi)
        Me.gpphensi.Controls.Add(Me.btnsetphensi)
        Me.gpphensi.Controls.Add(Me.PictureBox6)
        resources.ApplyResources(Me.gpphensi, "gpphensi")
        Me.gpphensi.Name = "gpphensi"
        Me.gpphensi.TabStop = False
        '
        'chkphensi
        '
        resources.ApplyResources(Me.chkphensi, "chkphensi")
        Me.chkphensi.Name = "chkphensi"
        Me.chkphensi.UseVisualStyleBackColor = True
        '
        'btnsetphensi
        '
        resources.ApplyResources(Me.btnsetphensi, "btnsetphensi")
        Me.btnsetphensi.Name = "btnsetphensi"
        Me.btnsetphensi.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = My.Resources.phensi
        resources.ApplyResources(Me.PictureBox6, "PictureBox6")
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.TabStop = False
        '
        'chkpin
        '
        resources.ApplyResources(Me.chkpin, "chkpin")
        Me.chkpin.Name = "chkpin"
        Me.chkpin.UseVisualStyleBackColor = True
        '
        'btnsetpin
        '
        resources.ApplyResources(Me.btnsetpin, "btnsetpin")
        Me.btnsetpin.Name = "btnsetpin"
        Me.btnsetpin.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.PIN2
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'gptg
        '
        Me.gptg.Controls.Add(Me.chktg)
        Me.gptg.Controls.Add(Me.btnsettg)
        Me.gptg.Controls.Add(Me.PictureBox4)
        resources.ApplyResources(Me.gptg, "gptg")
        Me.gptg.Name = "gptg"
        Me.gptg.TabStop = False
        '
        'gppin
        '
        Me.gppin.Controls.Add(Me.chkpin)
        Me.gppin.Controls.Add(Me.btnsetpin)
        Me.gppin.Controls.Add(Me.PictureBox2)
        resources.ApplyResources(Me.gppin, "gppin")
        Me.gppin.Name = "gppin"
        Me.gppin.TabStop = False
        '
        'chkbar
        '
        resources.ApplyResources(Me.chkbar, "chkbar")
        Me.chkbar.Name = "chkbar"
        Me.chkbar.UseVisualStyleBackColor = True
        '
        'btnsetbar
        '
        resources.ApplyResources(Me.btnsetbar, "btnsetbar")
        Me.btnsetbar.Name = "btnsetbar"
        Me.btnsetbar.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.bar
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'gpmao
        '
        Me.gpmao.Controls.Add(Me.chkmao)
        Me.gpmao.Controls.Add(Me.btnsetmao)
        Me.gpmao.Controls.Add(Me.PictureBox5)
        resources.ApplyResources(Me.gpmao, "gpmao")
        Me.gpmao.Name = "gpmao"
        Me.gpmao.TabStop = False
        '
        'btnsetmao
        '
        resources.ApplyResources(Me.btnsetmao, "btnsetmao")
        Me.btnsetmao.Name = "btnsetmao"
        Me.btnsetmao.UseVisualStyleBackColor = True
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.setmao
        resources.ApplyResources(Me.PictureBox5, "PictureBox5")
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabStop = False
        '
        'gpinnerhole
        '
        Me.gpinnerhole.Controls.Add(Me.chkinnerhole)
        Me.gpinnerhole.Controls.Add(Me.btnsetinnerhole)
        Me.gpinnerhole.Controls.Add(Me.PictureBox3)
        resources.ApplyResources(Me.gpinnerhole, "gpinnerhole")
        Me.gpinnerhole.Name = "gpinnerhole"
        Me.gpinnerhole.TabStop = False
        '
        'gpbar
        '
        Me.gpbar.Controls.Add(Me.chkbar)
        Me.gpbar.Controls.Add(Me.btnsetbar)
        Me.gpbar.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.gpbar, "gpbar")
        Me.gpbar.Name = "gpbar"
        Me.gpbar.TabStop = False
        '
        'droprcname
        '
        Me.droprcname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.droprcname.FormattingEnabled = True
        resources.ApplyResources(Me.droprcname, "droprcname")
        Me.droprcname.Name = "droprcname"
        '
        'Frm_SetPanelItems
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.droprcname)
        Me.Controls.Add(Me.gpmanual)
        Me.Controls.Add(Me.gpcustomize)
        Me.Controls.Add(Me.gpinnerfdc)
        Me.Controls.Add(Me.btncnl)
        Me.Controls.Add(Me.chksave2db)
        Me.Controls.Add(Me.btnrun)
        Me.Controls.Add(Me.gpdonut)
        Me.Controls.Add(Me.gpcheckbreakhole)
        Me.Controls.Add(Me.gplc)
        Me.Controls.Add(Me.gpjobno)
        Me.Controls.Add(Me.gpphensi)
        Me.Controls.Add(Me.gptg)
        Me.Controls.Add(Me.gppin)
        Me.Controls.Add(Me.gpmao)
        Me.Controls.Add(Me.gpinnerhole)
        Me.Controls.Add(Me.gpbar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetPanelItems"
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpmanual.ResumeLayout(False)
        Me.gpmanual.PerformLayout()
        Me.gpcustomize.ResumeLayout(False)
        Me.gpcustomize.PerformLayout()
        Me.gpinnerfdc.ResumeLayout(False)
        Me.gpinnerfdc.PerformLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpdonut.ResumeLayout(False)
        Me.gpdonut.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpcheckbreakhole.ResumeLayout(False)
        Me.gpcheckbreakhole.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gplc.ResumeLayout(False)
        Me.gplc.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpjobno.ResumeLayout(False)
        Me.gpjobno.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpphensi.ResumeLayout(False)
        Me.gpphensi.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gptg.ResumeLayout(False)
        Me.gptg.PerformLayout()
        Me.gppin.ResumeLayout(False)
        Me.gppin.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpmao.ResumeLayout(False)
        Me.gpmao.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpinnerhole.ResumeLayout(False)
        Me.gpinnerhole.PerformLayout()
        Me.gpbar.ResumeLayout(False)
        Me.gpbar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkcustompad5 As CheckBox
    Friend WithEvents chkcustompad4 As CheckBox
    Friend WithEvents chkcustompad3 As CheckBox
    Friend WithEvents chkcustompad2 As CheckBox
    Friend WithEvents chkcustompad1 As CheckBox
    Friend WithEvents chksilkcolor As CheckBox
    Friend WithEvents chkmaskcolor As CheckBox
    Friend WithEvents chktext2 As CheckBox
    Friend WithEvents chkcuthole As CheckBox
    Friend WithEvents chkprocess As CheckBox
    Friend WithEvents chkcheckline As CheckBox
    Friend WithEvents chklayerno As CheckBox
    Friend WithEvents btncustompad2 As Button
    Friend WithEvents chkcustomize As CheckBox
    Friend WithEvents btnsetcustomize As Button
    Friend WithEvents PictureBox12 As PictureBox
    Friend WithEvents gpmanual As GroupBox
    Friend WithEvents btncustompad1 As Button
    Friend WithEvents btncustompad5 As Button
    Friend WithEvents btnsilkcolor As Button
    Friend WithEvents btncustompad4 As Button
    Friend WithEvents btnmaskcolor As Button
    Friend WithEvents btncustompad3 As Button
    Friend WithEvents btntext2 As Button
    Friend WithEvents btncuthole As Button
    Friend WithEvents btnprocess As Button
    Friend WithEvents btncheckline As Button
    Friend WithEvents btnlayerno As Button
    Friend WithEvents btncuarea As Button
    Friend WithEvents chkcuarea As CheckBox
    Friend WithEvents btnratio As Button
    Friend WithEvents chkratio As CheckBox
    Friend WithEvents btnlinewidth As Button
    Friend WithEvents chklinewidth As CheckBox
    Friend WithEvents gpcustomize As GroupBox
    Friend WithEvents gpinnerfdc As GroupBox
    Friend WithEvents chkinnerfdc As CheckBox
    Friend WithEvents btnsetinnerfdc As Button
    Friend WithEvents PictureBox11 As PictureBox
    Friend WithEvents btncnl As Button
    Friend WithEvents chksave2db As CheckBox
    Friend WithEvents btnrun As Button
    Friend WithEvents chkmao As CheckBox
    Friend WithEvents chktg As CheckBox
    Friend WithEvents btnsettg As Button
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents gpdonut As GroupBox
    Friend WithEvents chkdonut As CheckBox
    Friend WithEvents btnsetdonut As Button
    Friend WithEvents PictureBox10 As PictureBox
    Friend WithEvents gpcheckbreakhole As GroupBox
    Friend WithEvents chkcheckbreakhole As CheckBox
    Friend WithEvents btnsetcheckbreakhole As Button
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents btnsetinnerhole As Button
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents gplc As GroupBox
    Friend WithEvents chklc As CheckBox
    Friend WithEvents btnsetlc As Button
    Friend WithEvents PictureBox9 As PictureBox
    Friend WithEvents gpjobno As GroupBox
    Friend WithEvents chkjobno As CheckBox
    Friend WithEvents btnsetjobno As Button
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents chkinnerhole As CheckBox
    Friend WithEvents gpphensi As GroupBox
    Friend WithEvents chkphensi As CheckBox
    Friend WithEvents btnsetphensi As Button
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents chkpin As CheckBox
    Friend WithEvents btnsetpin As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents gptg As GroupBox
    Friend WithEvents gppin As GroupBox
    Friend WithEvents chkbar As CheckBox
    Friend WithEvents btnsetbar As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents gpmao As GroupBox
    Friend WithEvents btnsetmao As Button
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents gpinnerhole As GroupBox
    Friend WithEvents gpbar As GroupBox
    Friend WithEvents droprcname As System.Windows.Forms.ComboBox
End Class
