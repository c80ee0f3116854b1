<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetBar_Out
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetBar_Out))
        Me.txtedge = New System.Windows.Forms.TextBox
        Me.txtmargin = New System.Windows.Forms.TextBox
        Me.lbledge = New System.Windows.Forms.Label
        Me.lblmargin = New System.Windows.Forms.Label
        Me.dropunit = New System.Windows.Forms.ComboBox
        Me.lblunit = New System.Windows.Forms.Label
        Me.btnsave = New System.Windows.Forms.Button
        Me.chkrun = New System.Windows.Forms.CheckBox
        Me.btnredraw = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtedge
        '
        resources.ApplyResources(Me.txtedge, "txtedge")
        Me.txtedge.Name = "txtedge"
        '
        'txtmargin
        '
        resources.ApplyResources(Me.txtmargin, "txtmargin")
        Me.txtmargin.Name = "txtmargin"
        '
        'lbledge
        '
        resources.ApplyResources(Me.lbledge, "lbledge")
        Me.lbledge.Name = "lbledge"
        '
        'lblmargin
        '
        resources.ApplyResources(Me.lblmargin, "lblmargin")
        Me.lblmargin.Name = "lblmargin"
        '
        'dropunit
        '
        resources.ApplyResources(Me.dropunit, "dropunit")
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {resources.GetString("dropunit.Items"), resources.GetString("dropunit.Items1"), resources.GetString("dropunit.Items2"), resources.GetString("dropunit.Items3")})
        Me.dropunit.Name = "dropunit"
        '
        'lblunit
        '
        resources.ApplyResources(Me.lblunit, "lblunit")
        Me.lblunit.Name = "lblunit"
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'chkrun
        '
        resources.ApplyResources(Me.chkrun, "chkrun")
        Me.chkrun.Name = "chkrun"
        Me.chkrun.UseVisualStyleBackColor = True
        '
        'btnredraw
        '
        resources.ApplyResources(Me.btnredraw, "btnredraw")
        Me.btnredraw.Image = My.Resources.Resources.draw
        Me.btnredraw.Name = "btnredraw"
        Me.btnredraw.UseVisualStyleBackColor = True
        '
        'Frm_SetBar_Out
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.txtedge)
        Me.Controls.Add(Me.txtmargin)
        Me.Controls.Add(Me.lbledge)
        Me.Controls.Add(Me.lblmargin)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.chkrun)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetBar_Out"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtedge As System.Windows.Forms.TextBox
    Friend WithEvents txtmargin As System.Windows.Forms.TextBox
    Friend WithEvents lbledge As System.Windows.Forms.Label
    Friend WithEvents lblmargin As System.Windows.Forms.Label
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents chkrun As System.Windows.Forms.CheckBox
    Friend WithEvents btnredraw As System.Windows.Forms.Button
End Class
