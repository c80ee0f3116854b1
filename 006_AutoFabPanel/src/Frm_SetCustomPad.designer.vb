<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetCustomPad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetCustomPad))
        Me.chksai = New System.Windows.Forms.CheckBox
        Me.chksilk = New System.Windows.Forms.CheckBox
        Me.chkmask = New System.Windows.Forms.CheckBox
        Me.chkout = New System.Windows.Forms.CheckBox
        Me.chkinn = New System.Windows.Forms.CheckBox
        Me.chkmap = New System.Windows.Forms.CheckBox
        Me.txtpath = New System.Windows.Forms.TextBox
        Me.lblpath = New System.Windows.Forms.Label
        Me.btnsave = New System.Windows.Forms.Button
        Me.mmenu = New System.Windows.Forms.MenuStrip
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem
        Me.btnpath = New System.Windows.Forms.Button
        Me.fdg = New System.Windows.Forms.FolderBrowserDialog
        Me.lblfile = New System.Windows.Forms.Label
        Me.lstcap = New System.Windows.Forms.ListBox
        Me.lbllayer = New System.Windows.Forms.Label
        Me.mmenu.SuspendLayout()
        Me.SuspendLayout()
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
        'txtpath
        '
        resources.ApplyResources(Me.txtpath, "txtpath")
        Me.txtpath.Name = "txtpath"
        '
        'lblpath
        '
        resources.ApplyResources(Me.lblpath, "lblpath")
        Me.lblpath.Name = "lblpath"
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
        'btnpath
        '
        resources.ApplyResources(Me.btnpath, "btnpath")
        Me.btnpath.Name = "btnpath"
        Me.btnpath.UseVisualStyleBackColor = True
        '
        'fdg
        '
        resources.ApplyResources(Me.fdg, "fdg")
        '
        'lblfile
        '
        resources.ApplyResources(Me.lblfile, "lblfile")
        Me.lblfile.Name = "lblfile"
        '
        'lstcap
        '
        resources.ApplyResources(Me.lstcap, "lstcap")
        Me.lstcap.FormattingEnabled = True
        Me.lstcap.Name = "lstcap"
        '
        'lbllayer
        '
        resources.ApplyResources(Me.lbllayer, "lbllayer")
        Me.lbllayer.Name = "lbllayer"
        '
        'Frm_SetCustomPad
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbllayer)
        Me.Controls.Add(Me.lstcap)
        Me.Controls.Add(Me.lblfile)
        Me.Controls.Add(Me.btnpath)
        Me.Controls.Add(Me.chksai)
        Me.Controls.Add(Me.chksilk)
        Me.Controls.Add(Me.chkmask)
        Me.Controls.Add(Me.chkout)
        Me.Controls.Add(Me.chkinn)
        Me.Controls.Add(Me.chkmap)
        Me.Controls.Add(Me.txtpath)
        Me.Controls.Add(Me.lblpath)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.mmenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetCustomPad"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chksai As System.Windows.Forms.CheckBox
    Friend WithEvents chksilk As System.Windows.Forms.CheckBox
    Friend WithEvents chkmask As System.Windows.Forms.CheckBox
    Friend WithEvents chkout As System.Windows.Forms.CheckBox
    Friend WithEvents chkinn As System.Windows.Forms.CheckBox
    Friend WithEvents chkmap As System.Windows.Forms.CheckBox
    Friend WithEvents txtpath As System.Windows.Forms.TextBox
    Friend WithEvents lblpath As System.Windows.Forms.Label
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnpath As System.Windows.Forms.Button
    Friend WithEvents fdg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblfile As System.Windows.Forms.Label
    Friend WithEvents lstcap As System.Windows.Forms.ListBox
    Friend WithEvents lbllayer As System.Windows.Forms.Label
End Class
