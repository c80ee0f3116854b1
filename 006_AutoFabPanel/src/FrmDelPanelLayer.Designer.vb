<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDelPanel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDelPanel))
        Me.lblmain = New System.Windows.Forms.Label
        Me.optall = New System.Windows.Forms.RadioButton
        Me.optselect = New System.Windows.Forms.RadioButton
        Me.chksai = New System.Windows.Forms.CheckBox
        Me.chksilk = New System.Windows.Forms.CheckBox
        Me.chkmask = New System.Windows.Forms.CheckBox
        Me.chkouter = New System.Windows.Forms.CheckBox
        Me.chkinner = New System.Windows.Forms.CheckBox
        Me.chkmap = New System.Windows.Forms.CheckBox
        Me.chkdrl = New System.Windows.Forms.CheckBox
        Me.btnok = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblmain
        '
        resources.ApplyResources(Me.lblmain, "lblmain")
        Me.lblmain.Name = "lblmain"
        '
        'optall
        '
        resources.ApplyResources(Me.optall, "optall")
        Me.optall.Name = "optall"
        Me.optall.TabStop = True
        Me.optall.UseVisualStyleBackColor = True
        '
        'optselect
        '
        resources.ApplyResources(Me.optselect, "optselect")
        Me.optselect.Name = "optselect"
        Me.optselect.TabStop = True
        Me.optselect.UseVisualStyleBackColor = True
        '
        'chksai
        '
        resources.ApplyResources(Me.chksai, "chksai")
        Me.chksai.Name = "chksai"
        Me.chksai.UseVisualStyleBackColor = True
        '
        'chksilk
        '
        resources.ApplyResources(Me.chksilk, "chksilk")
        Me.chksilk.Name = "chksilk"
        Me.chksilk.UseVisualStyleBackColor = True
        '
        'chkmask
        '
        resources.ApplyResources(Me.chkmask, "chkmask")
        Me.chkmask.Name = "chkmask"
        Me.chkmask.UseVisualStyleBackColor = True
        '
        'chkouter
        '
        resources.ApplyResources(Me.chkouter, "chkouter")
        Me.chkouter.Name = "chkouter"
        Me.chkouter.UseVisualStyleBackColor = True
        '
        'chkinner
        '
        resources.ApplyResources(Me.chkinner, "chkinner")
        Me.chkinner.Name = "chkinner"
        Me.chkinner.UseVisualStyleBackColor = True
        '
        'chkmap
        '
        resources.ApplyResources(Me.chkmap, "chkmap")
        Me.chkmap.Name = "chkmap"
        Me.chkmap.UseVisualStyleBackColor = True
        '
        'chkdrl
        '
        resources.ApplyResources(Me.chkdrl, "chkdrl")
        Me.chkdrl.Name = "chkdrl"
        Me.chkdrl.UseVisualStyleBackColor = True
        '
        'btnok
        '
        resources.ApplyResources(Me.btnok, "btnok")
        Me.btnok.Name = "btnok"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'FrmDelPanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.chksai)
        Me.Controls.Add(Me.chksilk)
        Me.Controls.Add(Me.chkmask)
        Me.Controls.Add(Me.chkouter)
        Me.Controls.Add(Me.chkinner)
        Me.Controls.Add(Me.chkmap)
        Me.Controls.Add(Me.chkdrl)
        Me.Controls.Add(Me.optselect)
        Me.Controls.Add(Me.optall)
        Me.Controls.Add(Me.lblmain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "FrmDelPanel"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblmain As System.Windows.Forms.Label
    Friend WithEvents optall As System.Windows.Forms.RadioButton
    Friend WithEvents optselect As System.Windows.Forms.RadioButton
    Friend WithEvents chksai As System.Windows.Forms.CheckBox
    Friend WithEvents chksilk As System.Windows.Forms.CheckBox
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents chkouter As System.Windows.Forms.CheckBox
    Friend WithEvents chkinner As System.Windows.Forms.CheckBox
    Friend WithEvents chkmap As System.Windows.Forms.CheckBox
    Friend WithEvents chkdrl As System.Windows.Forms.CheckBox
    Friend WithEvents btnok As System.Windows.Forms.Button
End Class
