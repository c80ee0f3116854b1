<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetTGShape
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetTGShape))
        Me.lbltg1 = New System.Windows.Forms.Label()
        Me.lsttg1 = New System.Windows.Forms.ListBox()
        Me.lsttg2 = New System.Windows.Forms.ListBox()
        Me.lbltg2 = New System.Windows.Forms.Label()
        Me.lsttg4 = New System.Windows.Forms.ListBox()
        Me.lbltg4 = New System.Windows.Forms.Label()
        Me.lsttg3 = New System.Windows.Forms.ListBox()
        Me.lbltg3 = New System.Windows.Forms.Label()
        Me.picbox = New System.Windows.Forms.PictureBox()
        Me.btnsave = New System.Windows.Forms.Button()
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbltg1
        '
        resources.ApplyResources(Me.lbltg1, "lbltg1")
        Me.lbltg1.Name = "lbltg1"
        '
        'lsttg1
        '
        resources.ApplyResources(Me.lsttg1, "lsttg1")
        Me.lsttg1.FormattingEnabled = True
        Me.lsttg1.Name = "lsttg1"
        '
        'lsttg2
        '
        resources.ApplyResources(Me.lsttg2, "lsttg2")
        Me.lsttg2.FormattingEnabled = True
        Me.lsttg2.Name = "lsttg2"
        '
        'lbltg2
        '
        resources.ApplyResources(Me.lbltg2, "lbltg2")
        Me.lbltg2.Name = "lbltg2"
        '
        'lsttg4
        '
        resources.ApplyResources(Me.lsttg4, "lsttg4")
        Me.lsttg4.FormattingEnabled = True
        Me.lsttg4.Name = "lsttg4"
        '
        'lbltg4
        '
        resources.ApplyResources(Me.lbltg4, "lbltg4")
        Me.lbltg4.Name = "lbltg4"
        '
        'lsttg3
        '
        resources.ApplyResources(Me.lsttg3, "lsttg3")
        Me.lsttg3.FormattingEnabled = True
        Me.lsttg3.Name = "lsttg3"
        '
        'lbltg3
        '
        resources.ApplyResources(Me.lbltg3, "lbltg3")
        Me.lbltg3.Name = "lbltg3"
        '
        'picbox
        '
        resources.ApplyResources(Me.picbox, "picbox")
        Me.picbox.Image = My.Resources.Resources.tgpoint_bothside
        Me.picbox.Name = "picbox"
        Me.picbox.TabStop = False
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Frm_SetTGShape
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.picbox)
        Me.Controls.Add(Me.lsttg4)
        Me.Controls.Add(Me.lbltg4)
        Me.Controls.Add(Me.lsttg3)
        Me.Controls.Add(Me.lbltg3)
        Me.Controls.Add(Me.lsttg2)
        Me.Controls.Add(Me.lbltg2)
        Me.Controls.Add(Me.lsttg1)
        Me.Controls.Add(Me.lbltg1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetTGShape"
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbltg1 As System.Windows.Forms.Label
    Friend WithEvents lsttg1 As System.Windows.Forms.ListBox
    Friend WithEvents lsttg2 As System.Windows.Forms.ListBox
    Friend WithEvents lbltg2 As System.Windows.Forms.Label
    Friend WithEvents lsttg4 As System.Windows.Forms.ListBox
    Friend WithEvents lbltg4 As System.Windows.Forms.Label
    Friend WithEvents lsttg3 As System.Windows.Forms.ListBox
    Friend WithEvents lbltg3 As System.Windows.Forms.Label
    Friend WithEvents picbox As System.Windows.Forms.PictureBox
    Friend WithEvents btnsave As System.Windows.Forms.Button
End Class
