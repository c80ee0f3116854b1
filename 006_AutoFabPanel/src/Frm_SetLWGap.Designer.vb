<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetLWGap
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetLWGap))
        Me.mmenu = New System.Windows.Forms.MenuStrip()
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem()
        Me.gpinn = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtring_inn = New System.Windows.Forms.TextBox()
        Me.chkring_inn = New System.Windows.Forms.CheckBox()
        Me.txtgap_inn = New System.Windows.Forms.TextBox()
        Me.lblgap_inn = New System.Windows.Forms.Label()
        Me.txtlw_inn = New System.Windows.Forms.TextBox()
        Me.chklw_inn = New System.Windows.Forms.CheckBox()
        Me.gpout = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtring_out = New System.Windows.Forms.TextBox()
        Me.chkring_out = New System.Windows.Forms.CheckBox()
        Me.txtgap_out = New System.Windows.Forms.TextBox()
        Me.lblgap_out = New System.Windows.Forms.Label()
        Me.txtlw_out = New System.Windows.Forms.TextBox()
        Me.chklw_out = New System.Windows.Forms.CheckBox()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.mmenu.SuspendLayout()
        Me.gpinn.SuspendLayout()
        Me.gpout.SuspendLayout()
        Me.SuspendLayout()
        '
        'mmenu
        '
        resources.ApplyResources(Me.mmenu, "mmenu")
        Me.mmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmenu_importrc})
        Me.mmenu.Name = "mmenu"
        '
        'mmenu_importrc
        '
        resources.ApplyResources(Me.mmenu_importrc, "mmenu_importrc")
        Me.mmenu_importrc.Name = "mmenu_importrc"
        '
        'gpinn
        '
        resources.ApplyResources(Me.gpinn, "gpinn")
        Me.gpinn.Controls.Add(Me.Label3)
        Me.gpinn.Controls.Add(Me.Label2)
        Me.gpinn.Controls.Add(Me.Label1)
        Me.gpinn.Controls.Add(Me.txtring_inn)
        Me.gpinn.Controls.Add(Me.chkring_inn)
        Me.gpinn.Controls.Add(Me.txtgap_inn)
        Me.gpinn.Controls.Add(Me.lblgap_inn)
        Me.gpinn.Controls.Add(Me.txtlw_inn)
        Me.gpinn.Controls.Add(Me.chklw_inn)
        Me.gpinn.Name = "gpinn"
        Me.gpinn.TabStop = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtring_inn
        '
        resources.ApplyResources(Me.txtring_inn, "txtring_inn")
        Me.txtring_inn.Name = "txtring_inn"
        '
        'chkring_inn
        '
        resources.ApplyResources(Me.chkring_inn, "chkring_inn")
        Me.chkring_inn.Name = "chkring_inn"
        Me.chkring_inn.UseVisualStyleBackColor = True
        '
        'txtgap_inn
        '
        resources.ApplyResources(Me.txtgap_inn, "txtgap_inn")
        Me.txtgap_inn.Name = "txtgap_inn"
        '
        'lblgap_inn
        '
        resources.ApplyResources(Me.lblgap_inn, "lblgap_inn")
        Me.lblgap_inn.Name = "lblgap_inn"
        '
        'txtlw_inn
        '
        resources.ApplyResources(Me.txtlw_inn, "txtlw_inn")
        Me.txtlw_inn.Name = "txtlw_inn"
        '
        'chklw_inn
        '
        resources.ApplyResources(Me.chklw_inn, "chklw_inn")
        Me.chklw_inn.Name = "chklw_inn"
        Me.chklw_inn.UseVisualStyleBackColor = True
        '
        'gpout
        '
        resources.ApplyResources(Me.gpout, "gpout")
        Me.gpout.Controls.Add(Me.Label4)
        Me.gpout.Controls.Add(Me.Label5)
        Me.gpout.Controls.Add(Me.Label6)
        Me.gpout.Controls.Add(Me.txtring_out)
        Me.gpout.Controls.Add(Me.chkring_out)
        Me.gpout.Controls.Add(Me.txtgap_out)
        Me.gpout.Controls.Add(Me.lblgap_out)
        Me.gpout.Controls.Add(Me.txtlw_out)
        Me.gpout.Controls.Add(Me.chklw_out)
        Me.gpout.Name = "gpout"
        Me.gpout.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'txtring_out
        '
        resources.ApplyResources(Me.txtring_out, "txtring_out")
        Me.txtring_out.Name = "txtring_out"
        '
        'chkring_out
        '
        resources.ApplyResources(Me.chkring_out, "chkring_out")
        Me.chkring_out.Name = "chkring_out"
        Me.chkring_out.UseVisualStyleBackColor = True
        '
        'txtgap_out
        '
        resources.ApplyResources(Me.txtgap_out, "txtgap_out")
        Me.txtgap_out.Name = "txtgap_out"
        '
        'lblgap_out
        '
        resources.ApplyResources(Me.lblgap_out, "lblgap_out")
        Me.lblgap_out.Name = "lblgap_out"
        '
        'txtlw_out
        '
        resources.ApplyResources(Me.txtlw_out, "txtlw_out")
        Me.txtlw_out.Name = "txtlw_out"
        '
        'chklw_out
        '
        resources.ApplyResources(Me.chklw_out, "chklw_out")
        Me.chklw_out.Name = "chklw_out"
        Me.chklw_out.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Frm_SetLWGap
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.gpout)
        Me.Controls.Add(Me.gpinn)
        Me.Controls.Add(Me.mmenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MainMenuStrip = Me.mmenu
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetLWGap"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.gpinn.ResumeLayout(False)
        Me.gpinn.PerformLayout()
        Me.gpout.ResumeLayout(False)
        Me.gpout.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gpinn As System.Windows.Forms.GroupBox
    Friend WithEvents txtgap_inn As System.Windows.Forms.TextBox
    Friend WithEvents lblgap_inn As System.Windows.Forms.Label
    Friend WithEvents txtlw_inn As System.Windows.Forms.TextBox
    Friend WithEvents chklw_inn As System.Windows.Forms.CheckBox
    Friend WithEvents txtring_inn As System.Windows.Forms.TextBox
    Friend WithEvents chkring_inn As System.Windows.Forms.CheckBox
    Friend WithEvents gpout As System.Windows.Forms.GroupBox
    Friend WithEvents txtring_out As System.Windows.Forms.TextBox
    Friend WithEvents chkring_out As System.Windows.Forms.CheckBox
    Friend WithEvents txtgap_out As System.Windows.Forms.TextBox
    Friend WithEvents lblgap_out As System.Windows.Forms.Label
    Friend WithEvents txtlw_out As System.Windows.Forms.TextBox
    Friend WithEvents chklw_out As System.Windows.Forms.CheckBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
