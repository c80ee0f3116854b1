<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetProcess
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetProcess))
        Me.btnsave = New System.Windows.Forms.Button()
        Me.mmenu = New System.Windows.Forms.MenuStrip()
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblmil = New System.Windows.Forms.Label()
        Me.txtheight = New System.Windows.Forms.TextBox()
        Me.lblfontheigh = New System.Windows.Forms.Label()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.lstname = New System.Windows.Forms.ListBox()
        Me.chksai = New System.Windows.Forms.CheckBox()
        Me.chksilk = New System.Windows.Forms.CheckBox()
        Me.chkmask = New System.Windows.Forms.CheckBox()
        Me.chkout = New System.Windows.Forms.CheckBox()
        Me.chkinn = New System.Windows.Forms.CheckBox()
        Me.chkmap = New System.Windows.Forms.CheckBox()
        Me.mmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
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
        'lblmil
        '
        resources.ApplyResources(Me.lblmil, "lblmil")
        Me.lblmil.Name = "lblmil"
        '
        'txtheight
        '
        resources.ApplyResources(Me.txtheight, "txtheight")
        Me.txtheight.Name = "txtheight"
        '
        'lblfontheigh
        '
        resources.ApplyResources(Me.lblfontheigh, "lblfontheigh")
        Me.lblfontheigh.Name = "lblfontheigh"
        '
        'txtname
        '
        resources.ApplyResources(Me.txtname, "txtname")
        Me.txtname.Name = "txtname"
        '
        'lstname
        '
        resources.ApplyResources(Me.lstname, "lstname")
        Me.lstname.FormattingEnabled = True
        Me.lstname.Name = "lstname"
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
        'chkout
        '
        resources.ApplyResources(Me.chkout, "chkout")
        Me.chkout.Name = "chkout"
        Me.chkout.UseVisualStyleBackColor = True
        '
        'chkinn
        '
        resources.ApplyResources(Me.chkinn, "chkinn")
        Me.chkinn.Name = "chkinn"
        Me.chkinn.UseVisualStyleBackColor = True
        '
        'chkmap
        '
        resources.ApplyResources(Me.chkmap, "chkmap")
        Me.chkmap.Name = "chkmap"
        Me.chkmap.UseVisualStyleBackColor = True
        '
        'Frm_SetProcess
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chksai)
        Me.Controls.Add(Me.chksilk)
        Me.Controls.Add(Me.chkmask)
        Me.Controls.Add(Me.chkout)
        Me.Controls.Add(Me.chkinn)
        Me.Controls.Add(Me.chkmap)
        Me.Controls.Add(Me.lstname)
        Me.Controls.Add(Me.txtname)
        Me.Controls.Add(Me.lblmil)
        Me.Controls.Add(Me.txtheight)
        Me.Controls.Add(Me.lblfontheigh)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.mmenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetProcess"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblmil As System.Windows.Forms.Label
    Friend WithEvents txtheight As System.Windows.Forms.TextBox
    Friend WithEvents lblfontheigh As System.Windows.Forms.Label
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents lstname As System.Windows.Forms.ListBox
    Friend WithEvents chksai As System.Windows.Forms.CheckBox
    Friend WithEvents chksilk As System.Windows.Forms.CheckBox
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents chkout As System.Windows.Forms.CheckBox
    Friend WithEvents chkinn As System.Windows.Forms.CheckBox
    Friend WithEvents chkmap As System.Windows.Forms.CheckBox
End Class
