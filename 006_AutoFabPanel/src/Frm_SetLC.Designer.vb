<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetLC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetLC))
        Me.txtdistX = New System.Windows.Forms.TextBox()
        Me.lblleng = New System.Windows.Forms.Label()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.lbldistpanel = New System.Windows.Forms.Label()
        Me.lbldistX = New System.Windows.Forms.Label()
        Me.lbldistY = New System.Windows.Forms.Label()
        Me.txtdistY = New System.Windows.Forms.TextBox()
        Me.txtleng = New System.Windows.Forms.TextBox()
        Me.picbox = New System.Windows.Forms.PictureBox()
        Me.chkmap = New System.Windows.Forms.CheckBox()
        Me.lblactlayer = New System.Windows.Forms.Label()
        Me.chkinn = New System.Windows.Forms.CheckBox()
        Me.chkout = New System.Windows.Forms.CheckBox()
        Me.chksai = New System.Windows.Forms.CheckBox()
        Me.chksilk = New System.Windows.Forms.CheckBox()
        Me.chkmask = New System.Windows.Forms.CheckBox()
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.btnsave_inner = New System.Windows.Forms.Button()
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtdistX
        '
        resources.ApplyResources(Me.txtdistX, "txtdistX")
        Me.txtdistX.Name = "txtdistX"
        '
        'lblleng
        '
        resources.ApplyResources(Me.lblleng, "lblleng")
        Me.lblleng.Name = "lblleng"
        '
        'dropunit
        '
        resources.ApplyResources(Me.dropunit, "dropunit")
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {resources.GetString("dropunit.Items"), resources.GetString("dropunit.Items1"), resources.GetString("dropunit.Items2")})
        Me.dropunit.Name = "dropunit"
        '
        'lblunit
        '
        resources.ApplyResources(Me.lblunit, "lblunit")
        Me.lblunit.Name = "lblunit"
        '
        'lbldistpanel
        '
        resources.ApplyResources(Me.lbldistpanel, "lbldistpanel")
        Me.lbldistpanel.Name = "lbldistpanel"
        '
        'lbldistX
        '
        resources.ApplyResources(Me.lbldistX, "lbldistX")
        Me.lbldistX.Name = "lbldistX"
        '
        'lbldistY
        '
        resources.ApplyResources(Me.lbldistY, "lbldistY")
        Me.lbldistY.Name = "lbldistY"
        '
        'txtdistY
        '
        resources.ApplyResources(Me.txtdistY, "txtdistY")
        Me.txtdistY.Name = "txtdistY"
        '
        'txtleng
        '
        resources.ApplyResources(Me.txtleng, "txtleng")
        Me.txtleng.Name = "txtleng"
        '
        'picbox
        '
        resources.ApplyResources(Me.picbox, "picbox")
        Me.picbox.Image = My.Resources.Resources.lcorner
        Me.picbox.Name = "picbox"
        Me.picbox.TabStop = False
        '
        'chkmap
        '
        resources.ApplyResources(Me.chkmap, "chkmap")
        Me.chkmap.Name = "chkmap"
        Me.chkmap.UseVisualStyleBackColor = True
        '
        'lblactlayer
        '
        resources.ApplyResources(Me.lblactlayer, "lblactlayer")
        Me.lblactlayer.Name = "lblactlayer"
        '
        'chkinn
        '
        resources.ApplyResources(Me.chkinn, "chkinn")
        Me.chkinn.Name = "chkinn"
        Me.chkinn.UseVisualStyleBackColor = True
        '
        'chkout
        '
        resources.ApplyResources(Me.chkout, "chkout")
        Me.chkout.Name = "chkout"
        Me.chkout.UseVisualStyleBackColor = True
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
        'btnredraw
        '
        resources.ApplyResources(Me.btnredraw, "btnredraw")
        Me.btnredraw.Image = My.Resources.Resources.draw
        Me.btnredraw.Name = "btnredraw"
        Me.btnredraw.UseVisualStyleBackColor = True
        '
        'btnsave_inner
        '
        resources.ApplyResources(Me.btnsave_inner, "btnsave_inner")
        Me.btnsave_inner.Image = My.Resources.Resources.btnsave
        Me.btnsave_inner.Name = "btnsave_inner"
        Me.btnsave_inner.UseVisualStyleBackColor = True
        '
        'Frm_SetLC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.btnsave_inner)
        Me.Controls.Add(Me.chksai)
        Me.Controls.Add(Me.chksilk)
        Me.Controls.Add(Me.chkmask)
        Me.Controls.Add(Me.chkout)
        Me.Controls.Add(Me.chkinn)
        Me.Controls.Add(Me.lblactlayer)
        Me.Controls.Add(Me.chkmap)
        Me.Controls.Add(Me.picbox)
        Me.Controls.Add(Me.txtleng)
        Me.Controls.Add(Me.lbldistY)
        Me.Controls.Add(Me.txtdistY)
        Me.Controls.Add(Me.lbldistX)
        Me.Controls.Add(Me.lbldistpanel)
        Me.Controls.Add(Me.txtdistX)
        Me.Controls.Add(Me.lblleng)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetLC"
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtdistX As System.Windows.Forms.TextBox
    Friend WithEvents lblleng As System.Windows.Forms.Label
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents lbldistpanel As System.Windows.Forms.Label
    Friend WithEvents lbldistX As System.Windows.Forms.Label
    Friend WithEvents lbldistY As System.Windows.Forms.Label
    Friend WithEvents txtdistY As System.Windows.Forms.TextBox
    Friend WithEvents txtleng As System.Windows.Forms.TextBox
    Friend WithEvents picbox As System.Windows.Forms.PictureBox
    Friend WithEvents chkmap As System.Windows.Forms.CheckBox
    Friend WithEvents lblactlayer As System.Windows.Forms.Label
    Friend WithEvents chkinn As System.Windows.Forms.CheckBox
    Friend WithEvents chkout As System.Windows.Forms.CheckBox
    Friend WithEvents chksai As System.Windows.Forms.CheckBox
    Friend WithEvents chksilk As System.Windows.Forms.CheckBox
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents btnredraw As System.Windows.Forms.Button
    Friend WithEvents btnsave_inner As System.Windows.Forms.Button
End Class
