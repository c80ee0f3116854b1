<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetInnHole
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetInnHole))
        Me.chkrun = New System.Windows.Forms.CheckBox()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.gpmode = New System.Windows.Forms.GroupBox()
        Me.txtdistY = New System.Windows.Forms.TextBox()
        Me.lbldistY = New System.Windows.Forms.Label()
        Me.optmode_dist = New System.Windows.Forms.RadioButton()
        Me.lbldistX = New System.Windows.Forms.Label()
        Me.dropcountY = New System.Windows.Forms.ComboBox()
        Me.lblcountY = New System.Windows.Forms.Label()
        Me.dropcountX = New System.Windows.Forms.ComboBox()
        Me.txtdistX = New System.Windows.Forms.TextBox()
        Me.optmode_count = New System.Windows.Forms.RadioButton()
        Me.lblcountX = New System.Windows.Forms.Label()
        Me.lblholesize = New System.Windows.Forms.Label()
        Me.txtholesize = New System.Windows.Forms.TextBox()
        Me.lbldist2panel = New System.Windows.Forms.Label()
        Me.txtdist2panel = New System.Windows.Forms.TextBox()
        Me.lblgroupcount = New System.Windows.Forms.Label()
        Me.lblEachDist = New System.Windows.Forms.Label()
        Me.dropgroupcount = New System.Windows.Forms.ComboBox()
        Me.txtEachDist = New System.Windows.Forms.TextBox()
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.gpmode.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkrun
        '
        resources.ApplyResources(Me.chkrun, "chkrun")
        Me.chkrun.Name = "chkrun"
        Me.chkrun.UseVisualStyleBackColor = True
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
        'gpmode
        '
        resources.ApplyResources(Me.gpmode, "gpmode")
        Me.gpmode.Controls.Add(Me.txtdistY)
        Me.gpmode.Controls.Add(Me.lbldistY)
        Me.gpmode.Controls.Add(Me.optmode_dist)
        Me.gpmode.Controls.Add(Me.lbldistX)
        Me.gpmode.Controls.Add(Me.dropcountY)
        Me.gpmode.Controls.Add(Me.lblcountY)
        Me.gpmode.Controls.Add(Me.dropcountX)
        Me.gpmode.Controls.Add(Me.txtdistX)
        Me.gpmode.Controls.Add(Me.optmode_count)
        Me.gpmode.Controls.Add(Me.lblcountX)
        Me.gpmode.Name = "gpmode"
        Me.gpmode.TabStop = False
        '
        'txtdistY
        '
        resources.ApplyResources(Me.txtdistY, "txtdistY")
        Me.txtdistY.Name = "txtdistY"
        '
        'lbldistY
        '
        resources.ApplyResources(Me.lbldistY, "lbldistY")
        Me.lbldistY.Name = "lbldistY"
        '
        'optmode_dist
        '
        resources.ApplyResources(Me.optmode_dist, "optmode_dist")
        Me.optmode_dist.Name = "optmode_dist"
        Me.optmode_dist.TabStop = True
        Me.optmode_dist.UseVisualStyleBackColor = True
        '
        'lbldistX
        '
        resources.ApplyResources(Me.lbldistX, "lbldistX")
        Me.lbldistX.Name = "lbldistX"
        '
        'dropcountY
        '
        resources.ApplyResources(Me.dropcountY, "dropcountY")
        Me.dropcountY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropcountY.FormattingEnabled = True
        Me.dropcountY.Items.AddRange(New Object() {resources.GetString("dropcountY.Items"), resources.GetString("dropcountY.Items1"), resources.GetString("dropcountY.Items2"), resources.GetString("dropcountY.Items3"), resources.GetString("dropcountY.Items4"), resources.GetString("dropcountY.Items5"), resources.GetString("dropcountY.Items6"), resources.GetString("dropcountY.Items7"), resources.GetString("dropcountY.Items8"), resources.GetString("dropcountY.Items9")})
        Me.dropcountY.Name = "dropcountY"
        '
        'lblcountY
        '
        resources.ApplyResources(Me.lblcountY, "lblcountY")
        Me.lblcountY.Name = "lblcountY"
        '
        'dropcountX
        '
        resources.ApplyResources(Me.dropcountX, "dropcountX")
        Me.dropcountX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropcountX.FormattingEnabled = True
        Me.dropcountX.Items.AddRange(New Object() {resources.GetString("dropcountX.Items"), resources.GetString("dropcountX.Items1"), resources.GetString("dropcountX.Items2"), resources.GetString("dropcountX.Items3"), resources.GetString("dropcountX.Items4"), resources.GetString("dropcountX.Items5"), resources.GetString("dropcountX.Items6"), resources.GetString("dropcountX.Items7"), resources.GetString("dropcountX.Items8"), resources.GetString("dropcountX.Items9")})
        Me.dropcountX.Name = "dropcountX"
        '
        'txtdistX
        '
        resources.ApplyResources(Me.txtdistX, "txtdistX")
        Me.txtdistX.Name = "txtdistX"
        '
        'optmode_count
        '
        resources.ApplyResources(Me.optmode_count, "optmode_count")
        Me.optmode_count.Name = "optmode_count"
        Me.optmode_count.TabStop = True
        Me.optmode_count.UseVisualStyleBackColor = True
        '
        'lblcountX
        '
        resources.ApplyResources(Me.lblcountX, "lblcountX")
        Me.lblcountX.Name = "lblcountX"
        '
        'lblholesize
        '
        resources.ApplyResources(Me.lblholesize, "lblholesize")
        Me.lblholesize.Name = "lblholesize"
        '
        'txtholesize
        '
        resources.ApplyResources(Me.txtholesize, "txtholesize")
        Me.txtholesize.Name = "txtholesize"
        '
        'lbldist2panel
        '
        resources.ApplyResources(Me.lbldist2panel, "lbldist2panel")
        Me.lbldist2panel.Name = "lbldist2panel"
        '
        'txtdist2panel
        '
        resources.ApplyResources(Me.txtdist2panel, "txtdist2panel")
        Me.txtdist2panel.Name = "txtdist2panel"
        '
        'lblgroupcount
        '
        resources.ApplyResources(Me.lblgroupcount, "lblgroupcount")
        Me.lblgroupcount.Name = "lblgroupcount"
        '
        'lblEachDist
        '
        resources.ApplyResources(Me.lblEachDist, "lblEachDist")
        Me.lblEachDist.Name = "lblEachDist"
        '
        'dropgroupcount
        '
        resources.ApplyResources(Me.dropgroupcount, "dropgroupcount")
        Me.dropgroupcount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropgroupcount.FormattingEnabled = True
        Me.dropgroupcount.Items.AddRange(New Object() {resources.GetString("dropgroupcount.Items"), resources.GetString("dropgroupcount.Items1"), resources.GetString("dropgroupcount.Items2"), resources.GetString("dropgroupcount.Items3"), resources.GetString("dropgroupcount.Items4")})
        Me.dropgroupcount.Name = "dropgroupcount"
        '
        'txtEachDist
        '
        resources.ApplyResources(Me.txtEachDist, "txtEachDist")
        Me.txtEachDist.Name = "txtEachDist"
        '
        'btnredraw
        '
        resources.ApplyResources(Me.btnredraw, "btnredraw")
        Me.btnredraw.Image = My.Resources.Resources.draw
        Me.btnredraw.Name = "btnredraw"
        Me.btnredraw.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Frm_SetInnHole
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.txtEachDist)
        Me.Controls.Add(Me.dropgroupcount)
        Me.Controls.Add(Me.lblEachDist)
        Me.Controls.Add(Me.lblgroupcount)
        Me.Controls.Add(Me.lbldist2panel)
        Me.Controls.Add(Me.txtdist2panel)
        Me.Controls.Add(Me.lblholesize)
        Me.Controls.Add(Me.txtholesize)
        Me.Controls.Add(Me.gpmode)
        Me.Controls.Add(Me.chkrun)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetInnHole"
        Me.gpmode.ResumeLayout(False)
        Me.gpmode.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkrun As System.Windows.Forms.CheckBox
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents gpmode As System.Windows.Forms.GroupBox
    Friend WithEvents txtdistY As System.Windows.Forms.TextBox
    Friend WithEvents lbldistY As System.Windows.Forms.Label
    Friend WithEvents optmode_dist As System.Windows.Forms.RadioButton
    Friend WithEvents lbldistX As System.Windows.Forms.Label
    Friend WithEvents dropcountY As System.Windows.Forms.ComboBox
    Friend WithEvents lblcountY As System.Windows.Forms.Label
    Friend WithEvents dropcountX As System.Windows.Forms.ComboBox
    Friend WithEvents txtdistX As System.Windows.Forms.TextBox
    Friend WithEvents optmode_count As System.Windows.Forms.RadioButton
    Friend WithEvents lblcountX As System.Windows.Forms.Label
    Friend WithEvents lblholesize As System.Windows.Forms.Label
    Friend WithEvents txtholesize As System.Windows.Forms.TextBox
    Friend WithEvents lbldist2panel As System.Windows.Forms.Label
    Friend WithEvents txtdist2panel As System.Windows.Forms.TextBox
    Friend WithEvents lblgroupcount As System.Windows.Forms.Label
    Friend WithEvents lblEachDist As System.Windows.Forms.Label
    Friend WithEvents dropgroupcount As System.Windows.Forms.ComboBox
    Friend WithEvents txtEachDist As System.Windows.Forms.TextBox
    Friend WithEvents btnredraw As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
End Class
