<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetBar_INN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetBar_INN))
        Me.txtswlinedist = New System.Windows.Forms.TextBox()
        Me.txtedge = New System.Windows.Forms.TextBox()
        Me.txtkeepout = New System.Windows.Forms.TextBox()
        Me.optventmode_dot = New System.Windows.Forms.RadioButton()
        Me.lblventmode = New System.Windows.Forms.Label()
        Me.btnsave_inner = New System.Windows.Forms.Button()
        Me.chkrun = New System.Windows.Forms.CheckBox()
        Me.lblswlineside = New System.Windows.Forms.Label()
        Me.lblswlinedist = New System.Windows.Forms.Label()
        Me.dropswlineside = New System.Windows.Forms.ComboBox()
        Me.chksandwichline = New System.Windows.Forms.CheckBox()
        Me.gpstar = New System.Windows.Forms.GroupBox()
        Me.chkstagger = New System.Windows.Forms.CheckBox()
        Me.dropstarside_down = New System.Windows.Forms.ComboBox()
        Me.dropstarside_up = New System.Windows.Forms.ComboBox()
        Me.lblstarside_down = New System.Windows.Forms.Label()
        Me.lblstarside_up = New System.Windows.Forms.Label()
        Me.dropstarside_right = New System.Windows.Forms.ComboBox()
        Me.dropstarside_left = New System.Windows.Forms.ComboBox()
        Me.lblstarside_right = New System.Windows.Forms.Label()
        Me.lblstarside_left = New System.Windows.Forms.Label()
        Me.txtstarwidth = New System.Windows.Forms.TextBox()
        Me.lblstarcount = New System.Windows.Forms.Label()
        Me.lblstarwidth = New System.Windows.Forms.Label()
        Me.gpdot = New System.Windows.Forms.GroupBox()
        Me.txtstrength = New System.Windows.Forms.TextBox()
        Me.chkstrength = New System.Windows.Forms.CheckBox()
        Me.txtventpaddist = New System.Windows.Forms.TextBox()
        Me.txtventpadsize = New System.Windows.Forms.TextBox()
        Me.lblventpaddist = New System.Windows.Forms.Label()
        Me.lblventpadsize = New System.Windows.Forms.Label()
        Me.lbledge = New System.Windows.Forms.Label()
        Me.lblkeepout = New System.Windows.Forms.Label()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.optventmode_star = New System.Windows.Forms.RadioButton()
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.gpstar.SuspendLayout()
        Me.gpdot.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtswlinedist
        '
        resources.ApplyResources(Me.txtswlinedist, "txtswlinedist")
        Me.txtswlinedist.Name = "txtswlinedist"
        '
        'txtedge
        '
        resources.ApplyResources(Me.txtedge, "txtedge")
        Me.txtedge.Name = "txtedge"
        '
        'txtkeepout
        '
        resources.ApplyResources(Me.txtkeepout, "txtkeepout")
        Me.txtkeepout.Name = "txtkeepout"
        '
        'optventmode_dot
        '
        resources.ApplyResources(Me.optventmode_dot, "optventmode_dot")
        Me.optventmode_dot.Name = "optventmode_dot"
        Me.optventmode_dot.TabStop = True
        Me.optventmode_dot.UseVisualStyleBackColor = True
        '
        'lblventmode
        '
        resources.ApplyResources(Me.lblventmode, "lblventmode")
        Me.lblventmode.Name = "lblventmode"
        '
        'btnsave_inner
        '
        resources.ApplyResources(Me.btnsave_inner, "btnsave_inner")
        Me.btnsave_inner.Image = My.Resources.Resources.btnsave
        Me.btnsave_inner.Name = "btnsave_inner"
        Me.btnsave_inner.UseVisualStyleBackColor = True
        '
        'chkrun
        '
        resources.ApplyResources(Me.chkrun, "chkrun")
        Me.chkrun.Name = "chkrun"
        Me.chkrun.UseVisualStyleBackColor = True
        '
        'lblswlineside
        '
        resources.ApplyResources(Me.lblswlineside, "lblswlineside")
        Me.lblswlineside.Name = "lblswlineside"
        '
        'lblswlinedist
        '
        resources.ApplyResources(Me.lblswlinedist, "lblswlinedist")
        Me.lblswlinedist.Name = "lblswlinedist"
        '
        'dropswlineside
        '
        resources.ApplyResources(Me.dropswlineside, "dropswlineside")
        Me.dropswlineside.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropswlineside.FormattingEnabled = True
        Me.dropswlineside.Name = "dropswlineside"
        '
        'chksandwichline
        '
        resources.ApplyResources(Me.chksandwichline, "chksandwichline")
        Me.chksandwichline.Name = "chksandwichline"
        Me.chksandwichline.UseVisualStyleBackColor = True
        '
        'gpstar
        '
        resources.ApplyResources(Me.gpstar, "gpstar")
        Me.gpstar.Controls.Add(Me.chkstagger)
        Me.gpstar.Controls.Add(Me.dropstarside_down)
        Me.gpstar.Controls.Add(Me.dropstarside_up)
        Me.gpstar.Controls.Add(Me.lblstarside_down)
        Me.gpstar.Controls.Add(Me.lblstarside_up)
        Me.gpstar.Controls.Add(Me.dropstarside_right)
        Me.gpstar.Controls.Add(Me.dropstarside_left)
        Me.gpstar.Controls.Add(Me.lblstarside_right)
        Me.gpstar.Controls.Add(Me.lblstarside_left)
        Me.gpstar.Controls.Add(Me.txtstarwidth)
        Me.gpstar.Controls.Add(Me.lblstarcount)
        Me.gpstar.Controls.Add(Me.lblstarwidth)
        Me.gpstar.Name = "gpstar"
        Me.gpstar.TabStop = False
        '
        'chkstagger
        '
        resources.ApplyResources(Me.chkstagger, "chkstagger")
        Me.chkstagger.Name = "chkstagger"
        Me.chkstagger.UseVisualStyleBackColor = True
        '
        'dropstarside_down
        '
        resources.ApplyResources(Me.dropstarside_down, "dropstarside_down")
        Me.dropstarside_down.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropstarside_down.FormattingEnabled = True
        Me.dropstarside_down.Items.AddRange(New Object() {resources.GetString("dropstarside_down.Items"), resources.GetString("dropstarside_down.Items1"), resources.GetString("dropstarside_down.Items2"), resources.GetString("dropstarside_down.Items3"), resources.GetString("dropstarside_down.Items4"), resources.GetString("dropstarside_down.Items5"), resources.GetString("dropstarside_down.Items6"), resources.GetString("dropstarside_down.Items7"), resources.GetString("dropstarside_down.Items8"), resources.GetString("dropstarside_down.Items9"), resources.GetString("dropstarside_down.Items10"), resources.GetString("dropstarside_down.Items11")})
        Me.dropstarside_down.Name = "dropstarside_down"
        '
        'dropstarside_up
        '
        resources.ApplyResources(Me.dropstarside_up, "dropstarside_up")
        Me.dropstarside_up.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropstarside_up.FormattingEnabled = True
        Me.dropstarside_up.Items.AddRange(New Object() {resources.GetString("dropstarside_up.Items"), resources.GetString("dropstarside_up.Items1"), resources.GetString("dropstarside_up.Items2"), resources.GetString("dropstarside_up.Items3"), resources.GetString("dropstarside_up.Items4"), resources.GetString("dropstarside_up.Items5"), resources.GetString("dropstarside_up.Items6"), resources.GetString("dropstarside_up.Items7"), resources.GetString("dropstarside_up.Items8"), resources.GetString("dropstarside_up.Items9"), resources.GetString("dropstarside_up.Items10"), resources.GetString("dropstarside_up.Items11")})
        Me.dropstarside_up.Name = "dropstarside_up"
        '
        'lblstarside_down
        '
        resources.ApplyResources(Me.lblstarside_down, "lblstarside_down")
        Me.lblstarside_down.Name = "lblstarside_down"
        '
        'lblstarside_up
        '
        resources.ApplyResources(Me.lblstarside_up, "lblstarside_up")
        Me.lblstarside_up.Name = "lblstarside_up"
        '
        'dropstarside_right
        '
        resources.ApplyResources(Me.dropstarside_right, "dropstarside_right")
        Me.dropstarside_right.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropstarside_right.FormattingEnabled = True
        Me.dropstarside_right.Items.AddRange(New Object() {resources.GetString("dropstarside_right.Items"), resources.GetString("dropstarside_right.Items1"), resources.GetString("dropstarside_right.Items2"), resources.GetString("dropstarside_right.Items3"), resources.GetString("dropstarside_right.Items4"), resources.GetString("dropstarside_right.Items5"), resources.GetString("dropstarside_right.Items6"), resources.GetString("dropstarside_right.Items7"), resources.GetString("dropstarside_right.Items8"), resources.GetString("dropstarside_right.Items9"), resources.GetString("dropstarside_right.Items10"), resources.GetString("dropstarside_right.Items11")})
        Me.dropstarside_right.Name = "dropstarside_right"
        '
        'dropstarside_left
        '
        resources.ApplyResources(Me.dropstarside_left, "dropstarside_left")
        Me.dropstarside_left.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropstarside_left.FormattingEnabled = True
        Me.dropstarside_left.Items.AddRange(New Object() {resources.GetString("dropstarside_left.Items"), resources.GetString("dropstarside_left.Items1"), resources.GetString("dropstarside_left.Items2"), resources.GetString("dropstarside_left.Items3"), resources.GetString("dropstarside_left.Items4"), resources.GetString("dropstarside_left.Items5"), resources.GetString("dropstarside_left.Items6"), resources.GetString("dropstarside_left.Items7"), resources.GetString("dropstarside_left.Items8"), resources.GetString("dropstarside_left.Items9"), resources.GetString("dropstarside_left.Items10"), resources.GetString("dropstarside_left.Items11")})
        Me.dropstarside_left.Name = "dropstarside_left"
        '
        'lblstarside_right
        '
        resources.ApplyResources(Me.lblstarside_right, "lblstarside_right")
        Me.lblstarside_right.Name = "lblstarside_right"
        '
        'lblstarside_left
        '
        resources.ApplyResources(Me.lblstarside_left, "lblstarside_left")
        Me.lblstarside_left.Name = "lblstarside_left"
        '
        'txtstarwidth
        '
        resources.ApplyResources(Me.txtstarwidth, "txtstarwidth")
        Me.txtstarwidth.Name = "txtstarwidth"
        '
        'lblstarcount
        '
        resources.ApplyResources(Me.lblstarcount, "lblstarcount")
        Me.lblstarcount.Name = "lblstarcount"
        '
        'lblstarwidth
        '
        resources.ApplyResources(Me.lblstarwidth, "lblstarwidth")
        Me.lblstarwidth.Name = "lblstarwidth"
        '
        'gpdot
        '
        resources.ApplyResources(Me.gpdot, "gpdot")
        Me.gpdot.Controls.Add(Me.txtstrength)
        Me.gpdot.Controls.Add(Me.chkstrength)
        Me.gpdot.Controls.Add(Me.txtventpaddist)
        Me.gpdot.Controls.Add(Me.txtventpadsize)
        Me.gpdot.Controls.Add(Me.lblventpaddist)
        Me.gpdot.Controls.Add(Me.lblventpadsize)
        Me.gpdot.Name = "gpdot"
        Me.gpdot.TabStop = False
        '
        'txtstrength
        '
        resources.ApplyResources(Me.txtstrength, "txtstrength")
        Me.txtstrength.Name = "txtstrength"
        '
        'chkstrength
        '
        resources.ApplyResources(Me.chkstrength, "chkstrength")
        Me.chkstrength.Name = "chkstrength"
        Me.chkstrength.UseVisualStyleBackColor = True
        '
        'txtventpaddist
        '
        resources.ApplyResources(Me.txtventpaddist, "txtventpaddist")
        Me.txtventpaddist.Name = "txtventpaddist"
        '
        'txtventpadsize
        '
        resources.ApplyResources(Me.txtventpadsize, "txtventpadsize")
        Me.txtventpadsize.Name = "txtventpadsize"
        '
        'lblventpaddist
        '
        resources.ApplyResources(Me.lblventpaddist, "lblventpaddist")
        Me.lblventpaddist.Name = "lblventpaddist"
        '
        'lblventpadsize
        '
        resources.ApplyResources(Me.lblventpadsize, "lblventpadsize")
        Me.lblventpadsize.Name = "lblventpadsize"
        '
        'lbledge
        '
        resources.ApplyResources(Me.lbledge, "lbledge")
        Me.lbledge.Name = "lbledge"
        '
        'lblkeepout
        '
        resources.ApplyResources(Me.lblkeepout, "lblkeepout")
        Me.lblkeepout.Name = "lblkeepout"
        '
        'dropunit
        '
        resources.ApplyResources(Me.dropunit, "dropunit")
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {resources.GetString("dropunit.Items"), resources.GetString("dropunit.Items1"), resources.GetString("dropunit.Items2"), resources.GetString("dropunit.Items3")})
        Me.dropunit.Name = "dropunit"
        '
        'lblunit
        '
        resources.ApplyResources(Me.lblunit, "lblunit")
        Me.lblunit.Name = "lblunit"
        '
        'optventmode_star
        '
        resources.ApplyResources(Me.optventmode_star, "optventmode_star")
        Me.optventmode_star.Name = "optventmode_star"
        Me.optventmode_star.TabStop = True
        Me.optventmode_star.UseVisualStyleBackColor = True
        '
        'btnredraw
        '
        resources.ApplyResources(Me.btnredraw, "btnredraw")
        Me.btnredraw.Image = My.Resources.Resources.draw
        Me.btnredraw.Name = "btnredraw"
        Me.btnredraw.UseVisualStyleBackColor = True
        '
        'Frm_SetBar_INN
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.txtswlinedist)
        Me.Controls.Add(Me.txtedge)
        Me.Controls.Add(Me.txtkeepout)
        Me.Controls.Add(Me.optventmode_dot)
        Me.Controls.Add(Me.lblventmode)
        Me.Controls.Add(Me.btnsave_inner)
        Me.Controls.Add(Me.chkrun)
        Me.Controls.Add(Me.lblswlineside)
        Me.Controls.Add(Me.lblswlinedist)
        Me.Controls.Add(Me.dropswlineside)
        Me.Controls.Add(Me.chksandwichline)
        Me.Controls.Add(Me.gpstar)
        Me.Controls.Add(Me.gpdot)
        Me.Controls.Add(Me.lbledge)
        Me.Controls.Add(Me.lblkeepout)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.Controls.Add(Me.optventmode_star)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetBar_INN"
        Me.gpstar.ResumeLayout(False)
        Me.gpstar.PerformLayout()
        Me.gpdot.ResumeLayout(False)
        Me.gpdot.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtswlinedist As System.Windows.Forms.TextBox
    Friend WithEvents txtedge As System.Windows.Forms.TextBox
    Friend WithEvents txtkeepout As System.Windows.Forms.TextBox
    Friend WithEvents optventmode_dot As System.Windows.Forms.RadioButton
    Friend WithEvents lblventmode As System.Windows.Forms.Label
    Friend WithEvents btnsave_inner As System.Windows.Forms.Button
    Friend WithEvents chkrun As System.Windows.Forms.CheckBox
    Friend WithEvents lblswlineside As System.Windows.Forms.Label
    Friend WithEvents lblswlinedist As System.Windows.Forms.Label
    Friend WithEvents dropswlineside As System.Windows.Forms.ComboBox
    Friend WithEvents chksandwichline As System.Windows.Forms.CheckBox
    Friend WithEvents gpstar As System.Windows.Forms.GroupBox
    Friend WithEvents dropstarside_down As System.Windows.Forms.ComboBox
    Friend WithEvents dropstarside_up As System.Windows.Forms.ComboBox
    Friend WithEvents lblstarside_down As System.Windows.Forms.Label
    Friend WithEvents lblstarside_up As System.Windows.Forms.Label
    Friend WithEvents dropstarside_right As System.Windows.Forms.ComboBox
    Friend WithEvents dropstarside_left As System.Windows.Forms.ComboBox
    Friend WithEvents lblstarside_right As System.Windows.Forms.Label
    Friend WithEvents lblstarside_left As System.Windows.Forms.Label
    Friend WithEvents txtstarwidth As System.Windows.Forms.TextBox
    Friend WithEvents lblstarcount As System.Windows.Forms.Label
    Friend WithEvents lblstarwidth As System.Windows.Forms.Label
    Friend WithEvents gpdot As System.Windows.Forms.GroupBox
    Friend WithEvents txtventpaddist As System.Windows.Forms.TextBox
    Friend WithEvents txtventpadsize As System.Windows.Forms.TextBox
    Friend WithEvents lblventpaddist As System.Windows.Forms.Label
    Friend WithEvents lblventpadsize As System.Windows.Forms.Label
    Friend WithEvents lbledge As System.Windows.Forms.Label
    Friend WithEvents lblkeepout As System.Windows.Forms.Label
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents optventmode_star As System.Windows.Forms.RadioButton
    Friend WithEvents btnredraw As System.Windows.Forms.Button
    Friend WithEvents chkstagger As System.Windows.Forms.CheckBox
    Friend WithEvents txtstrength As System.Windows.Forms.TextBox
    Friend WithEvents chkstrength As System.Windows.Forms.CheckBox
End Class
