<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain_BelbeRix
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
        Me.btncnl = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtono = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtdate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstuser = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtsizeX = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtsizeY = New System.Windows.Forms.TextBox()
        Me.btngetlayersize = New System.Windows.Forms.Button()
        Me.btnrun = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chksignal = New System.Windows.Forms.CheckBox()
        Me.chkmask = New System.Windows.Forms.CheckBox()
        Me.chksilktop = New System.Windows.Forms.CheckBox()
        Me.chksilkbot = New System.Windows.Forms.CheckBox()
        Me.txtmakeno = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtlcorner_dist = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.mmenu = New System.Windows.Forms.MenuStrip()
        Me.板框編輯ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmenu_delpnllayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'btncnl
        '
        Me.btncnl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncnl.Font = New System.Drawing.Font("PMingLiU", 10.0!)
        Me.btncnl.Location = New System.Drawing.Point(985, 143)
        Me.btncnl.Name = "btncnl"
        Me.btncnl.Size = New System.Drawing.Size(87, 25)
        Me.btncnl.TabIndex = 0
        Me.btncnl.Text = "btncnl"
        Me.btncnl.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "料號名稱："
        '
        'txtono
        '
        Me.txtono.Location = New System.Drawing.Point(102, 44)
        Me.txtono.Name = "txtono"
        Me.txtono.Size = New System.Drawing.Size(216, 23)
        Me.txtono.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(47, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "日期："
        '
        'txtdate
        '
        Me.txtdate.Location = New System.Drawing.Point(102, 81)
        Me.txtdate.Name = "txtdate"
        Me.txtdate.Size = New System.Drawing.Size(110, 23)
        Me.txtdate.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(33, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 14)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "製作者："
        '
        'lstuser
        '
        Me.lstuser.FormattingEnabled = True
        Me.lstuser.Location = New System.Drawing.Point(102, 123)
        Me.lstuser.Name = "lstuser"
        Me.lstuser.Size = New System.Drawing.Size(120, 69)
        Me.lstuser.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 230)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 14)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "板內尺寸：X"
        '
        'txtsizeX
        '
        Me.txtsizeX.Location = New System.Drawing.Point(102, 221)
        Me.txtsizeX.Name = "txtsizeX"
        Me.txtsizeX.Size = New System.Drawing.Size(82, 23)
        Me.txtsizeX.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(201, 230)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 14)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Y"
        '
        'txtsizeY
        '
        Me.txtsizeY.Location = New System.Drawing.Point(223, 221)
        Me.txtsizeY.Name = "txtsizeY"
        Me.txtsizeY.Size = New System.Drawing.Size(82, 23)
        Me.txtsizeY.TabIndex = 10
        '
        'btngetlayersize
        '
        Me.btngetlayersize.Location = New System.Drawing.Point(311, 222)
        Me.btngetlayersize.Name = "btngetlayersize"
        Me.btngetlayersize.Size = New System.Drawing.Size(51, 22)
        Me.btngetlayersize.TabIndex = 11
        Me.btngetlayersize.Text = "取得"
        Me.btngetlayersize.UseVisualStyleBackColor = True
        '
        'btnrun
        '
        Me.btnrun.Image = My.Resources.Resources.btnrun3
        Me.btnrun.Location = New System.Drawing.Point(357, 44)
        Me.btnrun.Name = "btnrun"
        Me.btnrun.Size = New System.Drawing.Size(133, 83)
        Me.btnrun.TabIndex = 12
        Me.btnrun.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 275)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 14)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "執行圖層："
        '
        'chksignal
        '
        Me.chksignal.AutoSize = True
        Me.chksignal.Location = New System.Drawing.Point(102, 275)
        Me.chksignal.Name = "chksignal"
        Me.chksignal.Size = New System.Drawing.Size(68, 18)
        Me.chksignal.TabIndex = 14
        Me.chksignal.Text = "線路層"
        Me.chksignal.UseVisualStyleBackColor = True
        '
        'chkmask
        '
        Me.chkmask.AutoSize = True
        Me.chkmask.Location = New System.Drawing.Point(190, 275)
        Me.chkmask.Name = "chkmask"
        Me.chkmask.Size = New System.Drawing.Size(68, 18)
        Me.chkmask.TabIndex = 15
        Me.chkmask.Text = "防焊層"
        Me.chkmask.UseVisualStyleBackColor = True
        '
        'chksilktop
        '
        Me.chksilktop.AutoSize = True
        Me.chksilktop.Location = New System.Drawing.Point(279, 273)
        Me.chksilktop.Name = "chksilktop"
        Me.chksilktop.Size = New System.Drawing.Size(82, 18)
        Me.chksilktop.TabIndex = 16
        Me.chksilktop.Text = "文字正面"
        Me.chksilktop.UseVisualStyleBackColor = True
        '
        'chksilkbot
        '
        Me.chksilkbot.AutoSize = True
        Me.chksilkbot.Location = New System.Drawing.Point(383, 273)
        Me.chksilkbot.Name = "chksilkbot"
        Me.chksilkbot.Size = New System.Drawing.Size(82, 18)
        Me.chksilkbot.TabIndex = 17
        Me.chksilkbot.Text = "文字背面"
        Me.chksilkbot.UseVisualStyleBackColor = True
        '
        'txtmakeno
        '
        Me.txtmakeno.Location = New System.Drawing.Point(691, 134)
        Me.txtmakeno.Name = "txtmakeno"
        Me.txtmakeno.Size = New System.Drawing.Size(156, 23)
        Me.txtmakeno.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(688, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 14)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "版號(NO)："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 329)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 14)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "L角距離："
        '
        'txtlcorner_dist
        '
        Me.txtlcorner_dist.Location = New System.Drawing.Point(84, 320)
        Me.txtlcorner_dist.Name = "txtlcorner_dist"
        Me.txtlcorner_dist.Size = New System.Drawing.Size(52, 23)
        Me.txtlcorner_dist.TabIndex = 21
        Me.txtlcorner_dist.Text = "0.5"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(142, 329)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 14)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "MM"
        '
        'mmenu
        '
        Me.mmenu.Font = New System.Drawing.Font("Microsoft JhengHei", 10.0!)
        Me.mmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.板框編輯ToolStripMenuItem})
        Me.mmenu.Location = New System.Drawing.Point(0, 0)
        Me.mmenu.Name = "mmenu"
        Me.mmenu.Size = New System.Drawing.Size(520, 26)
        Me.mmenu.TabIndex = 23
        Me.mmenu.Text = "MenuStrip1"
        '
        '板框編輯ToolStripMenuItem
        '
        Me.板框編輯ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mmenu_delpnllayer})
        Me.板框編輯ToolStripMenuItem.Name = "板框編輯ToolStripMenuItem"
        Me.板框編輯ToolStripMenuItem.Size = New System.Drawing.Size(76, 22)
        Me.板框編輯ToolStripMenuItem.Text = "板框編輯"
        '
        'mmenu_delpnllayer
        '
        Me.mmenu_delpnllayer.Name = "mmenu_delpnllayer"
        Me.mmenu_delpnllayer.Size = New System.Drawing.Size(160, 22)
        Me.mmenu_delpnllayer.Text = "刪除板框圖層"
        '
        'FrmMain_BelbeRix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncnl
        Me.ClientSize = New System.Drawing.Size(520, 368)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtlcorner_dist)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtmakeno)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chksilkbot)
        Me.Controls.Add(Me.chksilktop)
        Me.Controls.Add(Me.chkmask)
        Me.Controls.Add(Me.chksignal)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnrun)
        Me.Controls.Add(Me.btngetlayersize)
        Me.Controls.Add(Me.txtsizeY)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtsizeX)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lstuser)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtdate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtono)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btncnl)
        Me.Controls.Add(Me.mmenu)
        Me.Font = New System.Drawing.Font("PMingLiU", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MainMenuStrip = Me.mmenu
        Me.MaximizeBox = False
        Me.Name = "FrmMain_BelbeRix"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "板邊程式 (示範公司專用) "
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btncnl As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtono As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtdate As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstuser As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtsizeX As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtsizeY As System.Windows.Forms.TextBox
    Friend WithEvents btngetlayersize As System.Windows.Forms.Button
    Friend WithEvents btnrun As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chksignal As System.Windows.Forms.CheckBox
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents chksilktop As System.Windows.Forms.CheckBox
    Friend WithEvents chksilkbot As System.Windows.Forms.CheckBox
    Friend WithEvents txtmakeno As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtlcorner_dist As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents 板框編輯ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mmenu_delpnllayer As System.Windows.Forms.ToolStripMenuItem
End Class
