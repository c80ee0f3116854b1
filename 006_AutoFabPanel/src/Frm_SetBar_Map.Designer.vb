<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetBar_Map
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
        Me.chkrun = New System.Windows.Forms.CheckBox()
        Me.chkpanel = New System.Windows.Forms.CheckBox()
        Me.chkmargin = New System.Windows.Forms.CheckBox()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkrun
        '
        Me.chkrun.Location = New System.Drawing.Point(12, 12)
        Me.chkrun.Name = "chkrun"
        Me.chkrun.Size = New System.Drawing.Size(220, 22)
        Me.chkrun.Text = "Run this item"
        Me.chkrun.UseVisualStyleBackColor = True
        '
        'chkpanel
        '
        Me.chkpanel.Location = New System.Drawing.Point(28, 40)
        Me.chkpanel.Name = "chkpanel"
        Me.chkpanel.Size = New System.Drawing.Size(204, 22)
        Me.chkpanel.Text = "Keep-out box"
        Me.chkpanel.UseVisualStyleBackColor = True
        '
        'chkmargin
        '
        Me.chkmargin.Location = New System.Drawing.Point(28, 68)
        Me.chkmargin.Name = "chkmargin"
        Me.chkmargin.Size = New System.Drawing.Size(204, 22)
        Me.chkmargin.Text = "Margin box"
        Me.chkmargin.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        Me.btnsave.Location = New System.Drawing.Point(152, 100)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(80, 28)
        Me.btnsave.Text = "Save"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Frm_SetBar_Map
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 140)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.chkmargin)
        Me.Controls.Add(Me.chkpanel)
        Me.Controls.Add(Me.chkrun)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetBar_Map"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Map"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkrun As System.Windows.Forms.CheckBox
    Friend WithEvents chkpanel As System.Windows.Forms.CheckBox
    Friend WithEvents chkmargin As System.Windows.Forms.CheckBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
End Class
