<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetCuArea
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetCuArea))
        Me.mmenu = New System.Windows.Forms.MenuStrip
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem
        Me.lblunit = New System.Windows.Forms.Label
        Me.optinch = New System.Windows.Forms.RadioButton
        Me.optmm = New System.Windows.Forms.RadioButton
        Me.btnsave = New System.Windows.Forms.Button
        Me.mmenu.SuspendLayout()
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
        'lblunit
        '
        resources.ApplyResources(Me.lblunit, "lblunit")
        Me.lblunit.Name = "lblunit"
        '
        'optinch
        '
        resources.ApplyResources(Me.optinch, "optinch")
        Me.optinch.Name = "optinch"
        Me.optinch.TabStop = True
        Me.optinch.UseVisualStyleBackColor = True
        '
        'optmm
        '
        resources.ApplyResources(Me.optmm, "optmm")
        Me.optmm.Name = "optmm"
        Me.optmm.TabStop = True
        Me.optmm.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Frm_SetCuArea
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.optmm)
        Me.Controls.Add(Me.optinch)
        Me.Controls.Add(Me.lblunit)
        Me.Controls.Add(Me.mmenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetCuArea"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents optinch As System.Windows.Forms.RadioButton
    Friend WithEvents optmm As System.Windows.Forms.RadioButton
    Friend WithEvents btnsave As System.Windows.Forms.Button
End Class
