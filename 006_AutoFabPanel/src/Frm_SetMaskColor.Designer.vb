<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetMaskColor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetMaskColor))
        Me.lblmt = New System.Windows.Forms.Label()
        Me.lstmt = New System.Windows.Forms.ListBox()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.mmenu = New System.Windows.Forms.MenuStrip()
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblmb = New System.Windows.Forms.Label()
        Me.lstmb = New System.Windows.Forms.ListBox()
        Me.mmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblmt
        '
        resources.ApplyResources(Me.lblmt, "lblmt")
        Me.lblmt.Name = "lblmt"
        '
        'lstmt
        '
        resources.ApplyResources(Me.lstmt, "lstmt")
        Me.lstmt.FormattingEnabled = True
        Me.lstmt.Name = "lstmt"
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
        'lblmb
        '
        resources.ApplyResources(Me.lblmb, "lblmb")
        Me.lblmb.Name = "lblmb"
        '
        'lstmb
        '
        resources.ApplyResources(Me.lstmb, "lstmb")
        Me.lstmb.FormattingEnabled = True
        Me.lstmb.Name = "lstmb"
        '
        'Frm_SetMaskColor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblmb)
        Me.Controls.Add(Me.lstmb)
        Me.Controls.Add(Me.lblmt)
        Me.Controls.Add(Me.lstmt)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.mmenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetMaskColor"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblmt As System.Windows.Forms.Label
    Friend WithEvents lstmt As System.Windows.Forms.ListBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblmb As System.Windows.Forms.Label
    Friend WithEvents lstmb As System.Windows.Forms.ListBox
End Class
