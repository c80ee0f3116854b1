<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetBar_LayerSelection
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnmap = New System.Windows.Forms.Button()
        Me.btninn = New System.Windows.Forms.Button()
        Me.btnout = New System.Windows.Forms.Button()
        Me.btnmask = New System.Windows.Forms.Button()
        Me.btncnl = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnmap
        '
        Me.btnmap.Location = New System.Drawing.Point(12, 12)
        Me.btnmap.Name = "btnmap"
        Me.btnmap.Size = New System.Drawing.Size(160, 28)
        Me.btnmap.Text = "Map"
        Me.btnmap.UseVisualStyleBackColor = True
        '
        'btninn
        '
        Me.btninn.Location = New System.Drawing.Point(12, 46)
        Me.btninn.Name = "btninn"
        Me.btninn.Size = New System.Drawing.Size(160, 28)
        Me.btninn.Text = "Inner"
        Me.btninn.UseVisualStyleBackColor = True
        '
        'btnout
        '
        Me.btnout.Location = New System.Drawing.Point(12, 80)
        Me.btnout.Name = "btnout"
        Me.btnout.Size = New System.Drawing.Size(160, 28)
        Me.btnout.Text = "Outer"
        Me.btnout.UseVisualStyleBackColor = True
        '
        'btnmask
        '
        Me.btnmask.Location = New System.Drawing.Point(12, 114)
        Me.btnmask.Name = "btnmask"
        Me.btnmask.Size = New System.Drawing.Size(160, 28)
        Me.btnmask.Text = "Mask"
        Me.btnmask.UseVisualStyleBackColor = True
        '
        'btncnl
        '
        Me.btncnl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncnl.Location = New System.Drawing.Point(12, 156)
        Me.btncnl.Name = "btncnl"
        Me.btncnl.Size = New System.Drawing.Size(160, 28)
        Me.btncnl.Text = "Cancel"
        Me.btncnl.UseVisualStyleBackColor = True
        '
        'Frm_SetBar_LayerSelection
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncnl
        Me.ClientSize = New System.Drawing.Size(184, 196)
        Me.Controls.Add(Me.btncnl)
        Me.Controls.Add(Me.btnmask)
        Me.Controls.Add(Me.btnout)
        Me.Controls.Add(Me.btninn)
        Me.Controls.Add(Me.btnmap)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetBar_LayerSelection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bar"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnmap As System.Windows.Forms.Button
    Friend WithEvents btninn As System.Windows.Forms.Button
    Friend WithEvents btnout As System.Windows.Forms.Button
    Friend WithEvents btnmask As System.Windows.Forms.Button
    Friend WithEvents btncnl As System.Windows.Forms.Button
End Class
