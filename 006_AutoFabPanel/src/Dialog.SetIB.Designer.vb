<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetIB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetIB))
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.btnsave_inner = New System.Windows.Forms.Button()
        Me.picbox = New System.Windows.Forms.PictureBox()
        Me.lblloc = New System.Windows.Forms.Label()
        Me.optupdown = New System.Windows.Forms.RadioButton()
        Me.optleftright = New System.Windows.Forms.RadioButton()
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'picbox
        '
        resources.ApplyResources(Me.picbox, "picbox")
        Me.picbox.Image = My.Resources.Resources.ibx
        Me.picbox.Name = "picbox"
        Me.picbox.TabStop = False
        '
        'lblloc
        '
        resources.ApplyResources(Me.lblloc, "lblloc")
        Me.lblloc.Name = "lblloc"
        '
        'optupdown
        '
        resources.ApplyResources(Me.optupdown, "optupdown")
        Me.optupdown.Name = "optupdown"
        Me.optupdown.TabStop = True
        Me.optupdown.UseVisualStyleBackColor = True
        '
        'optleftright
        '
        resources.ApplyResources(Me.optleftright, "optleftright")
        Me.optleftright.Name = "optleftright"
        Me.optleftright.TabStop = True
        Me.optleftright.UseVisualStyleBackColor = True
        '
        'Frm_SetIB
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.optleftright)
        Me.Controls.Add(Me.optupdown)
        Me.Controls.Add(Me.lblloc)
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.btnsave_inner)
        Me.Controls.Add(Me.picbox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetIB"
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnredraw As System.Windows.Forms.Button
    Friend WithEvents btnsave_inner As System.Windows.Forms.Button
    Friend WithEvents picbox As System.Windows.Forms.PictureBox
    Friend WithEvents lblloc As System.Windows.Forms.Label
    Friend WithEvents optupdown As System.Windows.Forms.RadioButton
    Friend WithEvents optleftright As System.Windows.Forms.RadioButton
End Class
