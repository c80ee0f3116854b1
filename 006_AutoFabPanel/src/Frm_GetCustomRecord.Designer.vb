<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_GetCustomRecord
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_GetCustomRecord))
        Me.gprcname = New System.Windows.Forms.GroupBox
        Me.btndelrcname = New System.Windows.Forms.Button
        Me.lstrcname = New System.Windows.Forms.ListBox
        Me.gprcvalue = New System.Windows.Forms.GroupBox
        Me.btndelrcvalue = New System.Windows.Forms.Button
        Me.lstrcvalue = New System.Windows.Forms.ListBox
        Me.btncopyrc = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.openfdg = New System.Windows.Forms.OpenFileDialog
        Me.gprcname.SuspendLayout()
        Me.gprcvalue.SuspendLayout()
        Me.SuspendLayout()
        '
        'gprcname
        '
        resources.ApplyResources(Me.gprcname, "gprcname")
        Me.gprcname.Controls.Add(Me.btndelrcname)
        Me.gprcname.Controls.Add(Me.lstrcname)
        Me.gprcname.Name = "gprcname"
        Me.gprcname.TabStop = False
        '
        'btndelrcname
        '
        resources.ApplyResources(Me.btndelrcname, "btndelrcname")
        Me.btndelrcname.Image = Global.AutoFabPanel.My.Resources.Resources.btndel
        Me.btndelrcname.Name = "btndelrcname"
        Me.btndelrcname.UseVisualStyleBackColor = True
        '
        'lstrcname
        '
        resources.ApplyResources(Me.lstrcname, "lstrcname")
        Me.lstrcname.FormattingEnabled = True
        Me.lstrcname.Name = "lstrcname"
        '
        'gprcvalue
        '
        resources.ApplyResources(Me.gprcvalue, "gprcvalue")
        Me.gprcvalue.Controls.Add(Me.btndelrcvalue)
        Me.gprcvalue.Controls.Add(Me.lstrcvalue)
        Me.gprcvalue.Name = "gprcvalue"
        Me.gprcvalue.TabStop = False
        '
        'btndelrcvalue
        '
        resources.ApplyResources(Me.btndelrcvalue, "btndelrcvalue")
        Me.btndelrcvalue.Image = Global.AutoFabPanel.My.Resources.Resources.btndel
        Me.btndelrcvalue.Name = "btndelrcvalue"
        Me.btndelrcvalue.UseVisualStyleBackColor = True
        '
        'lstrcvalue
        '
        resources.ApplyResources(Me.lstrcvalue, "lstrcvalue")
        Me.lstrcvalue.FormattingEnabled = True
        Me.lstrcvalue.Name = "lstrcvalue"
        '
        'btncopyrc
        '
        resources.ApplyResources(Me.btncopyrc, "btncopyrc")
        Me.btncopyrc.Image = Global.AutoFabPanel.My.Resources.Resources.copy
        Me.btncopyrc.Name = "btncopyrc"
        Me.btncopyrc.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Image = Global.AutoFabPanel.My.Resources.Resources._next
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'openfdg
        '
        Me.openfdg.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.openfdg, "openfdg")
        '
        'Frm_GetCustomRecord
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btncopyrc)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.gprcvalue)
        Me.Controls.Add(Me.gprcname)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_GetCustomRecord"
        Me.gprcname.ResumeLayout(False)
        Me.gprcvalue.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gprcname As System.Windows.Forms.GroupBox
    Friend WithEvents lstrcname As System.Windows.Forms.ListBox
    Friend WithEvents gprcvalue As System.Windows.Forms.GroupBox
    Friend WithEvents lstrcvalue As System.Windows.Forms.ListBox
    Friend WithEvents btndelrcname As System.Windows.Forms.Button
    Friend WithEvents btndelrcvalue As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btncopyrc As System.Windows.Forms.Button
    Friend WithEvents openfdg As System.Windows.Forms.OpenFileDialog
End Class
