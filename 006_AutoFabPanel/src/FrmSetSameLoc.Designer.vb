<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSetSameLoc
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
        Me.lblsize = New System.Windows.Forms.Label()
        Me.txtdonutsize = New System.Windows.Forms.TextBox()
        Me.lblthick = New System.Windows.Forms.Label()
        Me.txtdonutthick = New System.Windows.Forms.TextBox()
        Me.lbldist = New System.Windows.Forms.Label()
        Me.txtdonutdist = New System.Windows.Forms.TextBox()
        Me.lbllayer = New System.Windows.Forms.Label()
        Me.chkinn = New System.Windows.Forms.CheckBox()
        Me.chkout = New System.Windows.Forms.CheckBox()
        Me.chkmask = New System.Windows.Forms.CheckBox()
        Me.chksilk = New System.Windows.Forms.CheckBox()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblsize
        '
        Me.lblsize.AutoSize = True
        Me.lblsize.Location = New System.Drawing.Point(13, 61)
        Me.lblsize.Name = "lblsize"
        Me.lblsize.Size = New System.Drawing.Size(119, 14)
        Me.lblsize.TabIndex = 0
        Me.lblsize.Text = "最小甜甜圈外徑："
        '
        'txtdonutsize
        '
        Me.txtdonutsize.Location = New System.Drawing.Point(128, 52)
        Me.txtdonutsize.Name = "txtdonutsize"
        Me.txtdonutsize.Size = New System.Drawing.Size(68, 23)
        Me.txtdonutsize.TabIndex = 1
        '
        'lblthick
        '
        Me.lblthick.AutoSize = True
        Me.lblthick.Location = New System.Drawing.Point(12, 103)
        Me.lblthick.Name = "lblthick"
        Me.lblthick.Size = New System.Drawing.Size(91, 14)
        Me.lblthick.TabIndex = 3
        Me.lblthick.Text = "甜甜圈厚度："
        '
        'txtdonutthick
        '
        Me.txtdonutthick.Location = New System.Drawing.Point(109, 94)
        Me.txtdonutthick.Name = "txtdonutthick"
        Me.txtdonutthick.Size = New System.Drawing.Size(76, 23)
        Me.txtdonutthick.TabIndex = 4
        '
        'lbldist
        '
        Me.lbldist.AutoSize = True
        Me.lbldist.Location = New System.Drawing.Point(12, 139)
        Me.lbldist.Name = "lbldist"
        Me.lbldist.Size = New System.Drawing.Size(119, 14)
        Me.lbldist.TabIndex = 6
        Me.lbldist.Text = "甜甜圈相隔距離："
        '
        'txtdonutdist
        '
        Me.txtdonutdist.Location = New System.Drawing.Point(137, 130)
        Me.txtdonutdist.Name = "txtdonutdist"
        Me.txtdonutdist.Size = New System.Drawing.Size(76, 23)
        Me.txtdonutdist.TabIndex = 7
        '
        'lbllayer
        '
        Me.lbllayer.AutoSize = True
        Me.lbllayer.Location = New System.Drawing.Point(12, 186)
        Me.lbllayer.Name = "lbllayer"
        Me.lbllayer.Size = New System.Drawing.Size(77, 14)
        Me.lbllayer.TabIndex = 9
        Me.lbllayer.Text = "執行圖層："
        '
        'chkinn
        '
        Me.chkinn.AutoSize = True
        Me.chkinn.Location = New System.Drawing.Point(95, 182)
        Me.chkinn.Name = "chkinn"
        Me.chkinn.Size = New System.Drawing.Size(54, 18)
        Me.chkinn.TabIndex = 10
        Me.chkinn.Text = "內層"
        Me.chkinn.UseVisualStyleBackColor = True
        '
        'chkout
        '
        Me.chkout.AutoSize = True
        Me.chkout.Location = New System.Drawing.Point(192, 182)
        Me.chkout.Name = "chkout"
        Me.chkout.Size = New System.Drawing.Size(54, 18)
        Me.chkout.TabIndex = 11
        Me.chkout.Text = "外層"
        Me.chkout.UseVisualStyleBackColor = True
        '
        'chkmask
        '
        Me.chkmask.AutoSize = True
        Me.chkmask.Enabled = False
        Me.chkmask.Location = New System.Drawing.Point(95, 244)
        Me.chkmask.Name = "chkmask"
        Me.chkmask.Size = New System.Drawing.Size(68, 18)
        Me.chkmask.TabIndex = 12
        Me.chkmask.Text = "防焊層"
        Me.chkmask.UseVisualStyleBackColor = True
        '
        'chksilk
        '
        Me.chksilk.AutoSize = True
        Me.chksilk.Enabled = False
        Me.chksilk.Location = New System.Drawing.Point(192, 244)
        Me.chksilk.Name = "chksilk"
        Me.chksilk.Size = New System.Drawing.Size(68, 18)
        Me.chksilk.TabIndex = 13
        Me.chksilk.Text = "文字層"
        Me.chksilk.UseVisualStyleBackColor = True
        '
        'dropunit
        '
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {"Inch", "Mm", "Mil"})
        Me.dropunit.Location = New System.Drawing.Point(66, 12)
        Me.dropunit.Name = "dropunit"
        Me.dropunit.Size = New System.Drawing.Size(83, 21)
        Me.dropunit.TabIndex = 20
        '
        'lblunit
        '
        Me.lblunit.AutoSize = True
        Me.lblunit.Location = New System.Drawing.Point(5, 15)
        Me.lblunit.Name = "lblunit"
        Me.lblunit.Size = New System.Drawing.Size(49, 14)
        Me.lblunit.TabIndex = 19
        Me.lblunit.Text = "單位："
        '
        'btnsave
        '
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnsave.Location = New System.Drawing.Point(243, 13)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(106, 65)
        Me.btnsave.TabIndex = 47
        Me.btnsave.Text = "SAVE"
        Me.btnsave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'FrmSetSameLoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(365, 221)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.Controls.Add(Me.chksilk)
        Me.Controls.Add(Me.chkmask)
        Me.Controls.Add(Me.chkout)
        Me.Controls.Add(Me.chkinn)
        Me.Controls.Add(Me.lbllayer)
        Me.Controls.Add(Me.txtdonutdist)
        Me.Controls.Add(Me.lbldist)
        Me.Controls.Add(Me.txtdonutthick)
        Me.Controls.Add(Me.lblthick)
        Me.Controls.Add(Me.txtdonutsize)
        Me.Controls.Add(Me.lblsize)
        Me.Font = New System.Drawing.Font("新細明體", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmSetSameLoc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "同心圓設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblsize As System.Windows.Forms.Label
    Friend WithEvents txtdonutsize As System.Windows.Forms.TextBox
    Friend WithEvents lblthick As System.Windows.Forms.Label
    Friend WithEvents txtdonutthick As System.Windows.Forms.TextBox
    Friend WithEvents lbldist As System.Windows.Forms.Label
    Friend WithEvents txtdonutdist As System.Windows.Forms.TextBox
    Friend WithEvents lbllayer As System.Windows.Forms.Label
    Friend WithEvents chkinn As System.Windows.Forms.CheckBox
    Friend WithEvents chkout As System.Windows.Forms.CheckBox
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents chksilk As System.Windows.Forms.CheckBox
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents btnsave As System.Windows.Forms.Button
End Class
