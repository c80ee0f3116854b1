<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetBar_Mask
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetBar_Mask))
        Me.txtoutboxdist = New System.Windows.Forms.TextBox()
        Me.txtedge = New System.Windows.Forms.TextBox()
        Me.txtmargin = New System.Windows.Forms.TextBox()
        Me.chkoutbox = New System.Windows.Forms.CheckBox()
        Me.optmode_empty = New System.Windows.Forms.RadioButton()
        Me.optmode_fill = New System.Windows.Forms.RadioButton()
        Me.lbledge = New System.Windows.Forms.Label()
        Me.lblmargin = New System.Windows.Forms.Label()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.btnsave_mask = New System.Windows.Forms.Button()
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtoutboxdist
        '
        resources.ApplyResources(Me.txtoutboxdist, "txtoutboxdist")
        Me.txtoutboxdist.Name = "txtoutboxdist"
        '
        'txtedge
        '
        resources.ApplyResources(Me.txtedge, "txtedge")
        Me.txtedge.Name = "txtedge"
        '
        'txtmargin
        '
        resources.ApplyResources(Me.txtmargin, "txtmargin")
        Me.txtmargin.Name = "txtmargin"
        '
        'chkoutbox
        '
        resources.ApplyResources(Me.chkoutbox, "chkoutbox")
        Me.chkoutbox.Name = "chkoutbox"
        Me.chkoutbox.UseVisualStyleBackColor = True
        '
        'optmode_empty
        '
        resources.ApplyResources(Me.optmode_empty, "optmode_empty")
        Me.optmode_empty.Name = "optmode_empty"
        Me.optmode_empty.TabStop = True
        Me.optmode_empty.UseVisualStyleBackColor = True
        '
        'optmode_fill
        '
        resources.ApplyResources(Me.optmode_fill, "optmode_fill")
        Me.optmode_fill.Name = "optmode_fill"
        Me.optmode_fill.TabStop = True
        Me.optmode_fill.UseVisualStyleBackColor = True
        '
        'lbledge
        '
        resources.ApplyResources(Me.lbledge, "lbledge")
        Me.lbledge.Name = "lbledge"
        '
        'lblmargin
        '
        resources.ApplyResources(Me.lblmargin, "lblmargin")
        Me.lblmargin.Name = "lblmargin"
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
        'btnsave_mask
        '
        resources.ApplyResources(Me.btnsave_mask, "btnsave_mask")
        Me.btnsave_mask.Image = My.Resources.Resources.btnsave
        Me.btnsave_mask.Name = "btnsave_mask"
        Me.btnsave_mask.UseVisualStyleBackColor = True
        '
        'btnredraw
        '
        resources.ApplyResources(Me.btnredraw, "btnredraw")
        Me.btnredraw.Image = My.Resources.Resources.draw
        Me.btnredraw.Name = "btnredraw"
        Me.btnredraw.UseVisualStyleBackColor = True
        '
        'Frm_SetBar_Mask
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.txtoutboxdist)
        Me.Controls.Add(Me.txtedge)
        Me.Controls.Add(Me.txtmargin)
        Me.Controls.Add(Me.chkoutbox)
        Me.Controls.Add(Me.optmode_empty)
        Me.Controls.Add(Me.optmode_fill)
        Me.Controls.Add(Me.lbledge)
        Me.Controls.Add(Me.lblmargin)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.Controls.Add(Me.btnsave_mask)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetBar_Mask"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtoutboxdist As System.Windows.Forms.TextBox
    Friend WithEvents txtedge As System.Windows.Forms.TextBox
    Friend WithEvents txtmargin As System.Windows.Forms.TextBox
    Friend WithEvents chkoutbox As System.Windows.Forms.CheckBox
    Friend WithEvents optmode_empty As System.Windows.Forms.RadioButton
    Friend WithEvents optmode_fill As System.Windows.Forms.RadioButton
    Friend WithEvents lbledge As System.Windows.Forms.Label
    Friend WithEvents lblmargin As System.Windows.Forms.Label
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents btnsave_mask As System.Windows.Forms.Button
    Friend WithEvents btnredraw As System.Windows.Forms.Button
End Class
