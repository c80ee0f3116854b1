<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetCheckBreakHole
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetCheckBreakHole))
        Me.lblpos = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnsave = New System.Windows.Forms.Button
        Me.optpos1 = New System.Windows.Forms.RadioButton
        Me.optpos2 = New System.Windows.Forms.RadioButton
        Me.optpos3 = New System.Windows.Forms.RadioButton
        Me.optpos4 = New System.Windows.Forms.RadioButton
        Me.optpos5 = New System.Windows.Forms.RadioButton
        Me.optpos6 = New System.Windows.Forms.RadioButton
        Me.optpos7 = New System.Windows.Forms.RadioButton
        Me.optpos8 = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblpos
        '
        resources.ApplyResources(Me.lblpos, "lblpos")
        Me.lblpos.Name = "lblpos"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.btnsave)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'optpos1
        '
        resources.ApplyResources(Me.optpos1, "optpos1")
        Me.optpos1.Name = "optpos1"
        Me.optpos1.TabStop = True
        Me.optpos1.UseVisualStyleBackColor = True
        '
        'optpos2
        '
        resources.ApplyResources(Me.optpos2, "optpos2")
        Me.optpos2.Name = "optpos2"
        Me.optpos2.TabStop = True
        Me.optpos2.UseVisualStyleBackColor = True
        '
        'optpos3
        '
        resources.ApplyResources(Me.optpos3, "optpos3")
        Me.optpos3.Name = "optpos3"
        Me.optpos3.TabStop = True
        Me.optpos3.UseVisualStyleBackColor = True
        '
        'optpos4
        '
        resources.ApplyResources(Me.optpos4, "optpos4")
        Me.optpos4.Name = "optpos4"
        Me.optpos4.TabStop = True
        Me.optpos4.UseVisualStyleBackColor = True
        '
        'optpos5
        '
        resources.ApplyResources(Me.optpos5, "optpos5")
        Me.optpos5.Name = "optpos5"
        Me.optpos5.TabStop = True
        Me.optpos5.UseVisualStyleBackColor = True
        '
        'optpos6
        '
        resources.ApplyResources(Me.optpos6, "optpos6")
        Me.optpos6.Name = "optpos6"
        Me.optpos6.TabStop = True
        Me.optpos6.UseVisualStyleBackColor = True
        '
        'optpos7
        '
        resources.ApplyResources(Me.optpos7, "optpos7")
        Me.optpos7.Name = "optpos7"
        Me.optpos7.TabStop = True
        Me.optpos7.UseVisualStyleBackColor = True
        '
        'optpos8
        '
        resources.ApplyResources(Me.optpos8, "optpos8")
        Me.optpos8.Name = "optpos8"
        Me.optpos8.TabStop = True
        Me.optpos8.UseVisualStyleBackColor = True
        '
        'Frm_SetCheckBreakHole
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.optpos8)
        Me.Controls.Add(Me.optpos7)
        Me.Controls.Add(Me.optpos6)
        Me.Controls.Add(Me.optpos5)
        Me.Controls.Add(Me.optpos4)
        Me.Controls.Add(Me.optpos3)
        Me.Controls.Add(Me.optpos2)
        Me.Controls.Add(Me.optpos1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblpos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetCheckBreakHole"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblpos As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    Friend WithEvents optpos1 As System.Windows.Forms.RadioButton
    Friend WithEvents optpos2 As System.Windows.Forms.RadioButton
    Friend WithEvents optpos3 As System.Windows.Forms.RadioButton
    Friend WithEvents optpos4 As System.Windows.Forms.RadioButton
    Friend WithEvents optpos5 As System.Windows.Forms.RadioButton
    Friend WithEvents optpos6 As System.Windows.Forms.RadioButton
    Friend WithEvents optpos7 As System.Windows.Forms.RadioButton
    Friend WithEvents optpos8 As System.Windows.Forms.RadioButton
    Friend WithEvents btnsave As System.Windows.Forms.Button
End Class
