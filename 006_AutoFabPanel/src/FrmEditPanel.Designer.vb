<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditPanel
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
        Me.btnok = New System.Windows.Forms.Button()
        Me.chksai = New System.Windows.Forms.CheckBox()
        Me.chksilk = New System.Windows.Forms.CheckBox()
        Me.chkmask = New System.Windows.Forms.CheckBox()
        Me.chkouter = New System.Windows.Forms.CheckBox()
        Me.chkinner = New System.Windows.Forms.CheckBox()
        Me.chkmap = New System.Windows.Forms.CheckBox()
        Me.chkdrl = New System.Windows.Forms.CheckBox()
        Me.lblmain = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(265, 22)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(128, 94)
        Me.btnok.TabIndex = 40
        Me.btnok.UseVisualStyleBackColor = True
        '
        'chksai
        '
        Me.chksai.AutoSize = True
        Me.chksai.Location = New System.Drawing.Point(42, 288)
        Me.chksai.Name = "chksai"
        Me.chksai.Size = New System.Drawing.Size(85, 20)
        Me.chksai.TabIndex = 39
        Me.chksai.Text = "PlugHole"
        Me.chksai.UseVisualStyleBackColor = True
        '
        'chksilk
        '
        Me.chksilk.AutoSize = True
        Me.chksilk.Location = New System.Drawing.Point(42, 246)
        Me.chksilk.Name = "chksilk"
        Me.chksilk.Size = New System.Drawing.Size(93, 20)
        Me.chksilk.TabIndex = 38
        Me.chksilk.Text = "SilkScreen"
        Me.chksilk.UseVisualStyleBackColor = True
        '
        'chkmask
        '
        Me.chkmask.AutoSize = True
        Me.chkmask.Location = New System.Drawing.Point(42, 209)
        Me.chkmask.Name = "chkmask"
        Me.chkmask.Size = New System.Drawing.Size(101, 20)
        Me.chkmask.TabIndex = 37
        Me.chkmask.Text = "SolderMask"
        Me.chkmask.UseVisualStyleBackColor = True
        '
        'chkouter
        '
        Me.chkouter.AutoSize = True
        Me.chkouter.Location = New System.Drawing.Point(42, 170)
        Me.chkouter.Name = "chkouter"
        Me.chkouter.Size = New System.Drawing.Size(105, 20)
        Me.chkouter.TabIndex = 36
        Me.chkouter.Text = "Signal Outer"
        Me.chkouter.UseVisualStyleBackColor = True
        '
        'chkinner
        '
        Me.chkinner.AutoSize = True
        Me.chkinner.Location = New System.Drawing.Point(42, 132)
        Me.chkinner.Name = "chkinner"
        Me.chkinner.Size = New System.Drawing.Size(59, 20)
        Me.chkinner.TabIndex = 35
        Me.chkinner.Text = "內層"
        Me.chkinner.UseVisualStyleBackColor = True
        '
        'chkmap
        '
        Me.chkmap.AutoSize = True
        Me.chkmap.Location = New System.Drawing.Point(42, 96)
        Me.chkmap.Name = "chkmap"
        Me.chkmap.Size = New System.Drawing.Size(83, 20)
        Me.chkmap.TabIndex = 34
        Me.chkmap.Text = "DrillMap"
        Me.chkmap.UseVisualStyleBackColor = True
        '
        'chkdrl
        '
        Me.chkdrl.AutoSize = True
        Me.chkdrl.Location = New System.Drawing.Point(42, 61)
        Me.chkdrl.Name = "chkdrl"
        Me.chkdrl.Size = New System.Drawing.Size(61, 20)
        Me.chkdrl.TabIndex = 33
        Me.chkdrl.Text = "Drills"
        Me.chkdrl.UseVisualStyleBackColor = True
        '
        'lblmain
        '
        Me.lblmain.AutoSize = True
        Me.lblmain.Location = New System.Drawing.Point(12, 22)
        Me.lblmain.Name = "lblmain"
        Me.lblmain.Size = New System.Drawing.Size(51, 16)
        Me.lblmain.TabIndex = 32
        Me.lblmain.Text = "Label1"
        '
        'FrmEditPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 326)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.chksai)
        Me.Controls.Add(Me.chksilk)
        Me.Controls.Add(Me.chkmask)
        Me.Controls.Add(Me.chkouter)
        Me.Controls.Add(Me.chkinner)
        Me.Controls.Add(Me.chkmap)
        Me.Controls.Add(Me.chkdrl)
        Me.Controls.Add(Me.lblmain)
        Me.Font = New System.Drawing.Font("PMingLiU", 12.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "FrmEditPanel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmEditPanel"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents chksai As System.Windows.Forms.CheckBox
    Friend WithEvents chksilk As System.Windows.Forms.CheckBox
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents chkouter As System.Windows.Forms.CheckBox
    Friend WithEvents chkinner As System.Windows.Forms.CheckBox
    Friend WithEvents chkmap As System.Windows.Forms.CheckBox
    Friend WithEvents chkdrl As System.Windows.Forms.CheckBox
    Friend WithEvents lblmain As System.Windows.Forms.Label
End Class
