<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetCheckLine
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetCheckLine))
        Me.lstname = New System.Windows.Forms.ListBox
        Me.btnsave = New System.Windows.Forms.Button
        Me.mmenu = New System.Windows.Forms.MenuStrip
        Me.mmenu_importrc = New System.Windows.Forms.ToolStripMenuItem
        Me.lbltype = New System.Windows.Forms.Label
        Me.chkout = New System.Windows.Forms.CheckBox
        Me.chkinn = New System.Windows.Forms.CheckBox
        Me.lbllayer = New System.Windows.Forms.Label
        Me.mmenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstname
        '
        resources.ApplyResources(Me.lstname, "lstname")
        Me.lstname.FormattingEnabled = True
        Me.lstname.Name = "lstname"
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
        'lbltype
        '
        resources.ApplyResources(Me.lbltype, "lbltype")
        Me.lbltype.Name = "lbltype"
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
        'lbllayer
        '
        resources.ApplyResources(Me.lbllayer, "lbllayer")
        Me.lbllayer.Name = "lbllayer"
        '
        'Frm_SetCheckLine
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbllayer)
        Me.Controls.Add(Me.chkout)
        Me.Controls.Add(Me.chkinn)
        Me.Controls.Add(Me.lbltype)
        Me.Controls.Add(Me.lstname)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.mmenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetCheckLine"
        Me.mmenu.ResumeLayout(False)
        Me.mmenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstname As System.Windows.Forms.ListBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents mmenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mmenu_importrc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbltype As System.Windows.Forms.Label
    Friend WithEvents chkout As System.Windows.Forms.CheckBox
    Friend WithEvents chkinn As System.Windows.Forms.CheckBox
    Friend WithEvents lbllayer As System.Windows.Forms.Label
End Class
