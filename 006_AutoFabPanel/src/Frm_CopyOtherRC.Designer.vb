<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_CopyOtherRC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_CopyOtherRC))
        Me.lstrc = New System.Windows.Forms.ListBox
        Me.btnok = New System.Windows.Forms.Button
        Me.btncnl = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstrc
        '
        resources.ApplyResources(Me.lstrc, "lstrc")
        Me.lstrc.FormattingEnabled = True
        Me.lstrc.Name = "lstrc"
        '
        'btnok
        '
        resources.ApplyResources(Me.btnok, "btnok")
        Me.btnok.Image = My.Resources.Resources.OK
        Me.btnok.Name = "btnok"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btncnl
        '
        resources.ApplyResources(Me.btncnl, "btncnl")
        Me.btncnl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncnl.Name = "btncnl"
        Me.btncnl.UseVisualStyleBackColor = True
        '
        'Frm_CopyOtherRC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncnl
        Me.Controls.Add(Me.btncnl)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.lstrc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_CopyOtherRC"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstrc As System.Windows.Forms.ListBox
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncnl As System.Windows.Forms.Button
End Class
