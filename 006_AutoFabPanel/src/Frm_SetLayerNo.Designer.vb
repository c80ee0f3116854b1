<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetLayerNo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetLayerNo))
        Me.lblsize = New System.Windows.Forms.Label()
        Me.txtsize = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnok = New System.Windows.Forms.Button()
        Me.chkinn = New System.Windows.Forms.CheckBox()
        Me.chkout = New System.Windows.Forms.CheckBox()
        Me.lbllayer = New System.Windows.Forms.Label()
        Me.mmenu = New System.Windows.Forms.MenuStrip()
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblsize
        '
        resources.ApplyResources(Me.lblsize, "lblsize")
        Me.lblsize.Name = "lblsize"
        '
        'txtsize
        '
        resources.ApplyResources(Me.txtsize, "txtsize")
        Me.txtsize.Name = "txtsize"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnok
        '
        resources.ApplyResources(Me.btnok, "btnok")
        Me.btnok.Name = "btnok"
        Me.btnok.UseVisualStyleBackColor = True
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
        'lbllayer
        '
        resources.ApplyResources(Me.lbllayer, "lbllayer")
        Me.lbllayer.Name = "lbllayer"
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
        'Frm_SetLayerNo
        '
        Me.AcceptButton = Me.btnok
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.mmenu)
        Me.Controls.Add(Me.lbllayer)
        Me.Controls.Add(Me.chkout)
        Me.Controls.Add(Me.chkinn)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtsize)
        Me.Controls.Add(Me.lblsize)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetLayerNo"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblsize As System.Windows.Forms.Label
    Friend WithEvents txtsize As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents chkinn As System.Windows.Forms.CheckBox
    Friend WithEvents chkout As System.Windows.Forms.CheckBox
    Friend WithEvents lbllayer As System.Windows.Forms.Label
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
End Class
