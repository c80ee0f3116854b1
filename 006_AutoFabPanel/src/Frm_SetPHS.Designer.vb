<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetPHS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetPHS))
        Me.lblholesize = New System.Windows.Forms.Label()
        Me.txtholesize = New System.Windows.Forms.TextBox()
        Me.chkupdown = New System.Windows.Forms.CheckBox()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.lblpos = New System.Windows.Forms.Label()
        Me.chkleftright = New System.Windows.Forms.CheckBox()
        Me.lbldistpanel = New System.Windows.Forms.Label()
        Me.txtdistpanel = New System.Windows.Forms.TextBox()
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblholesize
        '
        resources.ApplyResources(Me.lblholesize, "lblholesize")
        Me.lblholesize.Name = "lblholesize"
        '
        'txtholesize
        '
        resources.ApplyResources(Me.txtholesize, "txtholesize")
        Me.txtholesize.Name = "txtholesize"
        '
        'chkupdown
        '
        resources.ApplyResources(Me.chkupdown, "chkupdown")
        Me.chkupdown.Name = "chkupdown"
        Me.chkupdown.UseVisualStyleBackColor = True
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
        'lblpos
        '
        resources.ApplyResources(Me.lblpos, "lblpos")
        Me.lblpos.Name = "lblpos"
        '
        'chkleftright
        '
        resources.ApplyResources(Me.chkleftright, "chkleftright")
        Me.chkleftright.Name = "chkleftright"
        Me.chkleftright.UseVisualStyleBackColor = True
        '
        'lbldistpanel
        '
        resources.ApplyResources(Me.lbldistpanel, "lbldistpanel")
        Me.lbldistpanel.Name = "lbldistpanel"
        '
        'txtdistpanel
        '
        resources.ApplyResources(Me.txtdistpanel, "txtdistpanel")
        Me.txtdistpanel.Name = "txtdistpanel"
        '
        'btnredraw
        '
        resources.ApplyResources(Me.btnredraw, "btnredraw")
        Me.btnredraw.Image = My.Resources.Resources.draw
        Me.btnredraw.Name = "btnredraw"
        Me.btnredraw.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Frm_SetPHS
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.lbldistpanel)
        Me.Controls.Add(Me.txtdistpanel)
        Me.Controls.Add(Me.chkleftright)
        Me.Controls.Add(Me.lblpos)
        Me.Controls.Add(Me.lblunit)
        Me.Controls.Add(Me.lblholesize)
        Me.Controls.Add(Me.txtholesize)
        Me.Controls.Add(Me.chkupdown)
        Me.Controls.Add(Me.dropunit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetPHS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblholesize As System.Windows.Forms.Label
    Friend WithEvents txtholesize As System.Windows.Forms.TextBox
    Friend WithEvents chkupdown As System.Windows.Forms.CheckBox
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents lblpos As System.Windows.Forms.Label
    Friend WithEvents chkleftright As System.Windows.Forms.CheckBox
    Friend WithEvents lbldistpanel As System.Windows.Forms.Label
    Friend WithEvents txtdistpanel As System.Windows.Forms.TextBox
    Friend WithEvents btnredraw As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
End Class
