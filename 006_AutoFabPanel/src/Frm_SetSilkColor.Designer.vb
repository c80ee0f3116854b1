<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetSilkColor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetSilkColor))
        Me.lblcolor = New System.Windows.Forms.Label
        Me.lstcolor = New System.Windows.Forms.ListBox
        Me.btnsave = New System.Windows.Forms.Button
        Me.mmenu = New System.Windows.Forms.MenuStrip
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem
        Me.mmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblcolor
        '
        resources.ApplyResources(Me.lblcolor, "lblcolor")
        Me.lblcolor.Name = "lblcolor"
        '
        'lstcolor
        '
        resources.ApplyResources(Me.lstcolor, "lstcolor")
        Me.lstcolor.FormattingEnabled = True
        Me.lstcolor.Name = "lstcolor"
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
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
        'Frm_SetSilkColor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblcolor)
        Me.Controls.Add(Me.lstcolor)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.mmenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetSilkColor"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblcolor As System.Windows.Forms.Label
    Friend WithEvents lstcolor As System.Windows.Forms.ListBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
End Class
