<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetFont2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetFont2))
        Me.mmenu = New System.Windows.Forms.MenuStrip()
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblfontheigh = New System.Windows.Forms.Label()
        Me.txtheight = New System.Windows.Forms.TextBox()
        Me.lblmil = New System.Windows.Forms.Label()
        Me.lblfonttype = New System.Windows.Forms.Label()
        Me.dropfonttype = New System.Windows.Forms.ComboBox()
        Me.lblcontent = New System.Windows.Forms.Label()
        Me.txtsilk = New System.Windows.Forms.TextBox()
        Me.chksilk = New System.Windows.Forms.CheckBox()
        Me.txtmask = New System.Windows.Forms.TextBox()
        Me.chkmask = New System.Windows.Forms.CheckBox()
        Me.txtout = New System.Windows.Forms.TextBox()
        Me.chkout = New System.Windows.Forms.CheckBox()
        Me.txtinn = New System.Windows.Forms.TextBox()
        Me.chkinn = New System.Windows.Forms.CheckBox()
        Me.txtmap = New System.Windows.Forms.TextBox()
        Me.chkmap = New System.Windows.Forms.CheckBox()
        Me.txtsai = New System.Windows.Forms.TextBox()
        Me.chksai = New System.Windows.Forms.CheckBox()
        Me.btninner = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.mmenu.SuspendLayout()
        Me.SuspendLayout()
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
        'lblfontheigh
        '
        resources.ApplyResources(Me.lblfontheigh, "lblfontheigh")
        Me.lblfontheigh.Name = "lblfontheigh"
        '
        'txtheight
        '
        resources.ApplyResources(Me.txtheight, "txtheight")
        Me.txtheight.Name = "txtheight"
        '
        'lblmil
        '
        resources.ApplyResources(Me.lblmil, "lblmil")
        Me.lblmil.Name = "lblmil"
        '
        'lblfonttype
        '
        resources.ApplyResources(Me.lblfonttype, "lblfonttype")
        Me.lblfonttype.Name = "lblfonttype"
        '
        'dropfonttype
        '
        resources.ApplyResources(Me.dropfonttype, "dropfonttype")
        Me.dropfonttype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropfonttype.FormattingEnabled = True
        Me.dropfonttype.Items.AddRange(New Object() {resources.GetString("dropfonttype.Items"), resources.GetString("dropfonttype.Items1"), resources.GetString("dropfonttype.Items2")})
        Me.dropfonttype.Name = "dropfonttype"
        '
        'lblcontent
        '
        resources.ApplyResources(Me.lblcontent, "lblcontent")
        Me.lblcontent.Name = "lblcontent"
        '
        'txtsilk
        '
        resources.ApplyResources(Me.txtsilk, "txtsilk")
        Me.txtsilk.Name = "txtsilk"
        '
        'chksilk
        '
        resources.ApplyResources(Me.chksilk, "chksilk")
        Me.chksilk.Name = "chksilk"
        Me.chksilk.UseVisualStyleBackColor = True
        '
        'txtmask
        '
        resources.ApplyResources(Me.txtmask, "txtmask")
        Me.txtmask.Name = "txtmask"
        '
        'chkmask
        '
        resources.ApplyResources(Me.chkmask, "chkmask")
        Me.chkmask.Name = "chkmask"
        Me.chkmask.UseVisualStyleBackColor = True
        '
        'txtout
        '
        resources.ApplyResources(Me.txtout, "txtout")
        Me.txtout.Name = "txtout"
        '
        'chkout
        '
        resources.ApplyResources(Me.chkout, "chkout")
        Me.chkout.Name = "chkout"
        Me.chkout.UseVisualStyleBackColor = True
        '
        'txtinn
        '
        resources.ApplyResources(Me.txtinn, "txtinn")
        Me.txtinn.Name = "txtinn"
        '
        'chkinn
        '
        resources.ApplyResources(Me.chkinn, "chkinn")
        Me.chkinn.Name = "chkinn"
        Me.chkinn.UseVisualStyleBackColor = True
        '
        'txtmap
        '
        resources.ApplyResources(Me.txtmap, "txtmap")
        Me.txtmap.Name = "txtmap"
        '
        'chkmap
        '
        resources.ApplyResources(Me.chkmap, "chkmap")
        Me.chkmap.Name = "chkmap"
        Me.chkmap.UseVisualStyleBackColor = True
        '
        'txtsai
        '
        resources.ApplyResources(Me.txtsai, "txtsai")
        Me.txtsai.Name = "txtsai"
        '
        'chksai
        '
        resources.ApplyResources(Me.chksai, "chksai")
        Me.chksai.Name = "chksai"
        Me.chksai.UseVisualStyleBackColor = True
        '
        'btninner
        '
        resources.ApplyResources(Me.btninner, "btninner")
        Me.btninner.Name = "btninner"
        Me.btninner.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Frm_SetFont2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.btninner)
        Me.Controls.Add(Me.txtsai)
        Me.Controls.Add(Me.chksai)
        Me.Controls.Add(Me.txtsilk)
        Me.Controls.Add(Me.chksilk)
        Me.Controls.Add(Me.txtmask)
        Me.Controls.Add(Me.chkmask)
        Me.Controls.Add(Me.txtout)
        Me.Controls.Add(Me.chkout)
        Me.Controls.Add(Me.txtinn)
        Me.Controls.Add(Me.chkinn)
        Me.Controls.Add(Me.txtmap)
        Me.Controls.Add(Me.chkmap)
        Me.Controls.Add(Me.lblcontent)
        Me.Controls.Add(Me.dropfonttype)
        Me.Controls.Add(Me.lblfonttype)
        Me.Controls.Add(Me.lblmil)
        Me.Controls.Add(Me.txtheight)
        Me.Controls.Add(Me.lblfontheigh)
        Me.Controls.Add(Me.mmenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetFont2"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblfontheigh As System.Windows.Forms.Label
    Friend WithEvents txtheight As System.Windows.Forms.TextBox
    Friend WithEvents lblmil As System.Windows.Forms.Label
    Friend WithEvents lblfonttype As System.Windows.Forms.Label
    Friend WithEvents dropfonttype As System.Windows.Forms.ComboBox
    Friend WithEvents lblcontent As System.Windows.Forms.Label
    Friend WithEvents txtsilk As System.Windows.Forms.TextBox
    Friend WithEvents chksilk As System.Windows.Forms.CheckBox
    Friend WithEvents txtmask As System.Windows.Forms.TextBox
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents txtout As System.Windows.Forms.TextBox
    Friend WithEvents chkout As System.Windows.Forms.CheckBox
    Friend WithEvents txtinn As System.Windows.Forms.TextBox
    Friend WithEvents chkinn As System.Windows.Forms.CheckBox
    Friend WithEvents txtmap As System.Windows.Forms.TextBox
    Friend WithEvents chkmap As System.Windows.Forms.CheckBox
    Friend WithEvents txtsai As System.Windows.Forms.TextBox
    Friend WithEvents chksai As System.Windows.Forms.CheckBox
    Friend WithEvents btninner As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
End Class
