<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetInnHole_LayerSelection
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
    '請勿使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetInnHole_LayerSelection))
        Me.btninn = New System.Windows.Forms.Button()
        Me.btncnl = New System.Windows.Forms.Button()
        Me.btnout = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btninn
        '
        resources.ApplyResources(Me.btninn, "btninn")
        Me.btninn.Name = "btninn"
        Me.btninn.UseVisualStyleBackColor = True
        '
        'btncnl
        '
        resources.ApplyResources(Me.btncnl, "btncnl")
        Me.btncnl.Name = "btncnl"
        Me.btncnl.UseVisualStyleBackColor = True
        '
        'btnout
        '
        resources.ApplyResources(Me.btnout, "btnout")
        Me.btnout.Name = "btnout"
        Me.btnout.UseVisualStyleBackColor = True
        '
        'Frm_SetInnHole_LayerSelection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnout)
        Me.Controls.Add(Me.btncnl)
        Me.Controls.Add(Me.btninn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetInnHole_LayerSelection"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btninn As System.Windows.Forms.Button
    Friend WithEvents btncnl As System.Windows.Forms.Button
    Friend WithEvents btnout As System.Windows.Forms.Button
End Class
