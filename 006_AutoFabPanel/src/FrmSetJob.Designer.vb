<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSetJob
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
    '可以利用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chksai = New System.Windows.Forms.CheckBox()
        Me.chksilk = New System.Windows.Forms.CheckBox()
        Me.chkmask = New System.Windows.Forms.CheckBox()
        Me.chkouter = New System.Windows.Forms.CheckBox()
        Me.chkinner = New System.Windows.Forms.CheckBox()
        Me.chkmap = New System.Windows.Forms.CheckBox()
        Me.chkdrl = New System.Windows.Forms.CheckBox()
        Me.lbllayer = New System.Windows.Forms.Label()
        Me.btnsetbedsize = New System.Windows.Forms.Button()
        Me.btngetpx = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtby = New System.Windows.Forms.TextBox()
        Me.txtbx = New System.Windows.Forms.TextBox()
        Me.lblbx = New System.Windows.Forms.Label()
        Me.txtpy = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtpx = New System.Windows.Forms.TextBox()
        Me.lblpx = New System.Windows.Forms.Label()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.txtoname = New System.Windows.Forms.TextBox()
        Me.lbloname = New System.Windows.Forms.Label()
        Me.droplayer = New System.Windows.Forms.ComboBox()
        Me.lbllayercount = New System.Windows.Forms.Label()
        Me.lblmain = New System.Windows.Forms.Label()
        Me.btnback = New System.Windows.Forms.Button()
        Me.btnnext = New System.Windows.Forms.Button()
        Me.btngo = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chksai)
        Me.GroupBox1.Controls.Add(Me.chksilk)
        Me.GroupBox1.Controls.Add(Me.chkmask)
        Me.GroupBox1.Controls.Add(Me.chkouter)
        Me.GroupBox1.Controls.Add(Me.chkinner)
        Me.GroupBox1.Controls.Add(Me.chkmap)
        Me.GroupBox1.Controls.Add(Me.chkdrl)
        Me.GroupBox1.Controls.Add(Me.lbllayer)
        Me.GroupBox1.Controls.Add(Me.btnsetbedsize)
        Me.GroupBox1.Controls.Add(Me.btngetpx)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtby)
        Me.GroupBox1.Controls.Add(Me.txtbx)
        Me.GroupBox1.Controls.Add(Me.lblbx)
        Me.GroupBox1.Controls.Add(Me.txtpy)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtpx)
        Me.GroupBox1.Controls.Add(Me.lblpx)
        Me.GroupBox1.Controls.Add(Me.dropunit)
        Me.GroupBox1.Controls.Add(Me.lblunit)
        Me.GroupBox1.Controls.Add(Me.txtoname)
        Me.GroupBox1.Controls.Add(Me.lbloname)
        Me.GroupBox1.Controls.Add(Me.droplayer)
        Me.GroupBox1.Controls.Add(Me.lbllayercount)
        Me.GroupBox1.Controls.Add(Me.lblmain)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 14)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(521, 431)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chksai
        '
        Me.chksai.AutoSize = True
        Me.chksai.Enabled = False
        Me.chksai.Location = New System.Drawing.Point(249, 385)
        Me.chksai.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chksai.Name = "chksai"
        Me.chksai.Size = New System.Drawing.Size(86, 23)
        Me.chksai.TabIndex = 23
        Me.chksai.Text = "Via Plug"
        Me.chksai.UseVisualStyleBackColor = True
        '
        'chksilk
        '
        Me.chksilk.AutoSize = True
        Me.chksilk.Enabled = False
        Me.chksilk.Location = New System.Drawing.Point(249, 354)
        Me.chksilk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chksilk.Name = "chksilk"
        Me.chksilk.Size = New System.Drawing.Size(100, 23)
        Me.chksilk.TabIndex = 22
        Me.chksilk.Text = "SilkScreen"
        Me.chksilk.UseVisualStyleBackColor = True
        '
        'chkmask
        '
        Me.chkmask.AutoSize = True
        Me.chkmask.Enabled = False
        Me.chkmask.Location = New System.Drawing.Point(249, 323)
        Me.chkmask.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkmask.Name = "chkmask"
        Me.chkmask.Size = New System.Drawing.Size(108, 23)
        Me.chkmask.TabIndex = 21
        Me.chkmask.Text = "SolderMask"
        Me.chkmask.UseVisualStyleBackColor = True
        '
        'chkouter
        '
        Me.chkouter.AutoSize = True
        Me.chkouter.Enabled = False
        Me.chkouter.Location = New System.Drawing.Point(121, 354)
        Me.chkouter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkouter.Name = "chkouter"
        Me.chkouter.Size = New System.Drawing.Size(118, 23)
        Me.chkouter.TabIndex = 20
        Me.chkouter.Text = "Outer Layers"
        Me.chkouter.UseVisualStyleBackColor = True
        '
        'chkinner
        '
        Me.chkinner.AutoSize = True
        Me.chkinner.Enabled = False
        Me.chkinner.Location = New System.Drawing.Point(121, 385)
        Me.chkinner.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkinner.Name = "chkinner"
        Me.chkinner.Size = New System.Drawing.Size(116, 23)
        Me.chkinner.TabIndex = 19
        Me.chkinner.Text = "Inner Layers"
        Me.chkinner.UseVisualStyleBackColor = True
        '
        'chkmap
        '
        Me.chkmap.AutoSize = True
        Me.chkmap.Enabled = False
        Me.chkmap.Location = New System.Drawing.Point(381, 323)
        Me.chkmap.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkmap.Name = "chkmap"
        Me.chkmap.Size = New System.Drawing.Size(121, 23)
        Me.chkmap.TabIndex = 18
        Me.chkmap.Text = "Drill Drawing"
        Me.chkmap.UseVisualStyleBackColor = True
        '
        'chkdrl
        '
        Me.chkdrl.AutoSize = True
        Me.chkdrl.Enabled = False
        Me.chkdrl.Location = New System.Drawing.Point(121, 323)
        Me.chkdrl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkdrl.Name = "chkdrl"
        Me.chkdrl.Size = New System.Drawing.Size(107, 23)
        Me.chkdrl.TabIndex = 17
        Me.chkdrl.Text = "Drill Layers"
        Me.chkdrl.UseVisualStyleBackColor = True
        '
        'lbllayer
        '
        Me.lbllayer.AutoSize = True
        Me.lbllayer.Location = New System.Drawing.Point(18, 297)
        Me.lbllayer.Name = "lbllayer"
        Me.lbllayer.Size = New System.Drawing.Size(170, 19)
        Me.lbllayer.TabIndex = 16
        Me.lbllayer.Text = "Create Panel Data for: "
        '
        'btnsetbedsize
        '
        Me.btnsetbedsize.Location = New System.Drawing.Point(363, 251)
        Me.btnsetbedsize.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnsetbedsize.Name = "btnsetbedsize"
        Me.btnsetbedsize.Size = New System.Drawing.Size(152, 27)
        Me.btnsetbedsize.TabIndex = 15
        Me.btnsetbedsize.Text = "Use Board Outline"
        Me.btnsetbedsize.UseVisualStyleBackColor = True
        '
        'btngetpx
        '
        Me.btngetpx.Location = New System.Drawing.Point(363, 204)
        Me.btngetpx.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btngetpx.Name = "btngetpx"
        Me.btngetpx.Size = New System.Drawing.Size(116, 27)
        Me.btngetpx.TabIndex = 1
        Me.btngetpx.Text = "Get from Job"
        Me.btngetpx.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(246, 254)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 19)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Y"
        '
        'txtby
        '
        Me.txtby.Location = New System.Drawing.Point(271, 251)
        Me.txtby.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtby.Name = "txtby"
        Me.txtby.Size = New System.Drawing.Size(86, 27)
        Me.txtby.TabIndex = 13
        '
        'txtbx
        '
        Me.txtbx.Location = New System.Drawing.Point(135, 251)
        Me.txtbx.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtbx.Name = "txtbx"
        Me.txtbx.Size = New System.Drawing.Size(93, 27)
        Me.txtbx.TabIndex = 12
        '
        'lblbx
        '
        Me.lblbx.AutoSize = True
        Me.lblbx.Location = New System.Drawing.Point(18, 254)
        Me.lblbx.Name = "lblbx"
        Me.lblbx.Size = New System.Drawing.Size(105, 19)
        Me.lblbx.TabIndex = 11
        Me.lblbx.Text = "Panel Size : X"
        '
        'txtpy
        '
        Me.txtpy.Location = New System.Drawing.Point(271, 204)
        Me.txtpy.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtpy.Name = "txtpy"
        Me.txtpy.Size = New System.Drawing.Size(86, 27)
        Me.txtpy.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(246, 207)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 19)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Y"
        '
        'txtpx
        '
        Me.txtpx.Location = New System.Drawing.Point(132, 204)
        Me.txtpx.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtpx.Name = "txtpx"
        Me.txtpx.Size = New System.Drawing.Size(96, 27)
        Me.txtpx.TabIndex = 8
        '
        'lblpx
        '
        Me.lblpx.AutoSize = True
        Me.lblpx.Location = New System.Drawing.Point(18, 207)
        Me.lblpx.Name = "lblpx"
        Me.lblpx.Size = New System.Drawing.Size(108, 19)
        Me.lblpx.TabIndex = 7
        Me.lblpx.Text = "Board Size : X"
        '
        'dropunit
        '
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {"Inch", "MM", "Mil", "Micron"})
        Me.dropunit.Location = New System.Drawing.Point(82, 145)
        Me.dropunit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dropunit.Name = "dropunit"
        Me.dropunit.Size = New System.Drawing.Size(97, 27)
        Me.dropunit.TabIndex = 6
        '
        'lblunit
        '
        Me.lblunit.AutoSize = True
        Me.lblunit.Location = New System.Drawing.Point(22, 148)
        Me.lblunit.Name = "lblunit"
        Me.lblunit.Size = New System.Drawing.Size(54, 19)
        Me.lblunit.TabIndex = 5
        Me.lblunit.Text = "Unit : "
        '
        'txtoname
        '
        Me.txtoname.Location = New System.Drawing.Point(119, 101)
        Me.txtoname.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtoname.Name = "txtoname"
        Me.txtoname.Size = New System.Drawing.Size(195, 27)
        Me.txtoname.TabIndex = 4
        '
        'lbloname
        '
        Me.lbloname.AutoSize = True
        Me.lbloname.Location = New System.Drawing.Point(18, 104)
        Me.lbloname.Name = "lbloname"
        Me.lbloname.Size = New System.Drawing.Size(96, 19)
        Me.lbloname.TabIndex = 3
        Me.lbloname.Text = "Job Name : "
        '
        'droplayer
        '
        Me.droplayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.droplayer.FormattingEnabled = True
        Me.droplayer.Location = New System.Drawing.Point(135, 66)
        Me.droplayer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.droplayer.Name = "droplayer"
        Me.droplayer.Size = New System.Drawing.Size(60, 27)
        Me.droplayer.TabIndex = 2
        '
        'lbllayercount
        '
        Me.lbllayercount.AutoSize = True
        Me.lbllayercount.Location = New System.Drawing.Point(18, 69)
        Me.lbllayercount.Name = "lbllayercount"
        Me.lbllayercount.Size = New System.Drawing.Size(118, 19)
        Me.lbllayercount.TabIndex = 1
        Me.lbllayercount.Text = "Signal Layers : "
        '
        'lblmain
        '
        Me.lblmain.AutoSize = True
        Me.lblmain.Location = New System.Drawing.Point(18, 27)
        Me.lblmain.Name = "lblmain"
        Me.lblmain.Size = New System.Drawing.Size(124, 19)
        Me.lblmain.TabIndex = 0
        Me.lblmain.Text = "General Settings"
        '
        'btnback
        '
        Me.btnback.Location = New System.Drawing.Point(549, 289)
        Me.btnback.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnback.Name = "btnback"
        Me.btnback.Size = New System.Drawing.Size(120, 89)
        Me.btnback.TabIndex = 3
        Me.btnback.UseVisualStyleBackColor = True
        '
        'btnnext
        '
        Me.btnnext.Location = New System.Drawing.Point(549, 154)
        Me.btnnext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnnext.Name = "btnnext"
        Me.btnnext.Size = New System.Drawing.Size(120, 89)
        Me.btnnext.TabIndex = 2
        Me.btnnext.UseVisualStyleBackColor = True
        '
        'btngo
        '
        Me.btngo.Location = New System.Drawing.Point(549, 27)
        Me.btngo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btngo.Name = "btngo"
        Me.btngo.Size = New System.Drawing.Size(120, 89)
        Me.btngo.TabIndex = 1
        Me.btngo.UseVisualStyleBackColor = True
        '
        'FrmSetJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 456)
        Me.Controls.Add(Me.btnback)
        Me.Controls.Add(Me.btnnext)
        Me.Controls.Add(Me.btngo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.Name = "FrmSetJob"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auto Panelisation Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chksai As System.Windows.Forms.CheckBox
    Friend WithEvents chksilk As System.Windows.Forms.CheckBox
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents chkouter As System.Windows.Forms.CheckBox
    Friend WithEvents chkinner As System.Windows.Forms.CheckBox
    Friend WithEvents chkmap As System.Windows.Forms.CheckBox
    Friend WithEvents chkdrl As System.Windows.Forms.CheckBox
    Friend WithEvents lbllayer As System.Windows.Forms.Label
    Friend WithEvents btnsetbedsize As System.Windows.Forms.Button
    Friend WithEvents btngetpx As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtby As System.Windows.Forms.TextBox
    Friend WithEvents txtbx As System.Windows.Forms.TextBox
    Friend WithEvents lblbx As System.Windows.Forms.Label
    Friend WithEvents txtpy As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtpx As System.Windows.Forms.TextBox
    Friend WithEvents lblpx As System.Windows.Forms.Label
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents txtoname As System.Windows.Forms.TextBox
    Friend WithEvents lbloname As System.Windows.Forms.Label
    Friend WithEvents droplayer As System.Windows.Forms.ComboBox
    Friend WithEvents lbllayercount As System.Windows.Forms.Label
    Friend WithEvents lblmain As System.Windows.Forms.Label
    Friend WithEvents btngo As System.Windows.Forms.Button
    Friend WithEvents btnnext As System.Windows.Forms.Button
    Friend WithEvents btnback As System.Windows.Forms.Button
End Class
