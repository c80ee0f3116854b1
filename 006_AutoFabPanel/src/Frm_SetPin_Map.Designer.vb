<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetPin_Map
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetPin_Map))
        Me.lblshape = New System.Windows.Forms.Label()
        Me.optround = New System.Windows.Forms.RadioButton()
        Me.optdonut = New System.Windows.Forms.RadioButton()
        Me.btnsave_inner = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblshape
        '
        resources.ApplyResources(Me.lblshape, "lblshape")
        Me.lblshape.Name = "lblshape"
        '
        'optround
        '
        resources.ApplyResources(Me.optround, "optround")
        Me.optround.Name = "optround"
        Me.optround.TabStop = True
        Me.optround.UseVisualStyleBackColor = True
        '
        'optdonut
        '
        resources.ApplyResources(Me.optdonut, "optdonut")
        Me.optdonut.Name = "optdonut"
        Me.optdonut.TabStop = True
        Me.optdonut.UseVisualStyleBackColor = True
        '
        'btnsave_inner
        '
        resources.ApplyResources(Me.btnsave_inner, "btnsave_inner")
        Me.btnsave_inner.Image = My.Resources.Resources.btnsave
        Me.btnsave_inner.Name = "btnsave_inner"
        Me.btnsave_inner.UseVisualStyleBackColor = True
        '
        'Frm_SetPin_Map
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnsave_inner)
        Me.Controls.Add(Me.optdonut)
        Me.Controls.Add(Me.optround)
        Me.Controls.Add(Me.lblshape)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetPin_Map"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblshape As System.Windows.Forms.Label
    Friend WithEvents optround As System.Windows.Forms.RadioButton
    Friend WithEvents optdonut As System.Windows.Forms.RadioButton
    Friend WithEvents btnsave_inner As System.Windows.Forms.Button
End Class
