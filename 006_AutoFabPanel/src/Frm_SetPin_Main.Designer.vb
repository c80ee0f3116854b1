<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetPin_Main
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

    '注意: 以下為 Windows Form 設計工具所需的程式
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetPin_Main))
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkupdown = New System.Windows.Forms.CheckBox()
        Me.chkleftright = New System.Windows.Forms.CheckBox()
        Me.lbldist2panel = New System.Windows.Forms.Label()
        Me.txtdist2panel = New System.Windows.Forms.TextBox()
        Me.lblpin2pin = New System.Windows.Forms.Label()
        Me.txtpin2pin = New System.Windows.Forms.TextBox()
        Me.txtpinsize = New System.Windows.Forms.TextBox()
        Me.lblpinsize = New System.Windows.Forms.Label()
        Me.chkprevent = New System.Windows.Forms.CheckBox()
        Me.dropprevent = New System.Windows.Forms.ComboBox()
        Me.txtprevent = New System.Windows.Forms.TextBox()
        Me.lblunit1 = New System.Windows.Forms.Label()
        Me.lblunit2 = New System.Windows.Forms.Label()
        Me.lblunit3 = New System.Windows.Forms.Label()
        Me.lblunit4 = New System.Windows.Forms.Label()
        Me.btnmapsetting = New System.Windows.Forms.Button()
        Me.btninnsetting = New System.Windows.Forms.Button()
        Me.btnoutsetting = New System.Windows.Forms.Button()
        Me.btnmasksetting = New System.Windows.Forms.Button()
        Me.btnsilksetting = New System.Windows.Forms.Button()
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dropcount = New System.Windows.Forms.ComboBox()
        Me.dropcountleftdown = New System.Windows.Forms.ComboBox()
        Me.btncnl = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'dropunit
        '
        resources.ApplyResources(Me.dropunit, "dropunit")
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {resources.GetString("dropunit.Items"), resources.GetString("dropunit.Items1"), resources.GetString("dropunit.Items2")})
        Me.dropunit.Name = "dropunit"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkupdown
        '
        resources.ApplyResources(Me.chkupdown, "chkupdown")
        Me.chkupdown.Name = "chkupdown"
        Me.chkupdown.UseVisualStyleBackColor = True
        '
        'chkleftright
        '
        resources.ApplyResources(Me.chkleftright, "chkleftright")
        Me.chkleftright.Name = "chkleftright"
        Me.chkleftright.UseVisualStyleBackColor = True
        '
        'lbldist2panel
        '
        resources.ApplyResources(Me.lbldist2panel, "lbldist2panel")
        Me.lbldist2panel.Name = "lbldist2panel"
        '
        'txtdist2panel
        '
        resources.ApplyResources(Me.txtdist2panel, "txtdist2panel")
        Me.txtdist2panel.Name = "txtdist2panel"
        '
        'lblpin2pin
        '
        resources.ApplyResources(Me.lblpin2pin, "lblpin2pin")
        Me.lblpin2pin.Name = "lblpin2pin"
        '
        'txtpin2pin
        '
        resources.ApplyResources(Me.txtpin2pin, "txtpin2pin")
        Me.txtpin2pin.Name = "txtpin2pin"
        '
        'txtpinsize
        '
        resources.ApplyResources(Me.txtpinsize, "txtpinsize")
        Me.txtpinsize.Name = "txtpinsize"
        '
        'lblpinsize
        '
        resources.ApplyResources(Me.lblpinsize, "lblpinsize")
        Me.lblpinsize.Name = "lblpinsize"
        '
        'chkprevent
        '
        resources.ApplyResources(Me.chkprevent, "chkprevent")
        Me.chkprevent.Name = "chkprevent"
        Me.chkprevent.UseVisualStyleBackColor = True
        '
        'dropprevent
        '
        resources.ApplyResources(Me.dropprevent, "dropprevent")
        Me.dropprevent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropprevent.FormattingEnabled = True
        Me.dropprevent.Items.AddRange(New Object() {resources.GetString("dropprevent.Items"), resources.GetString("dropprevent.Items1")})
        Me.dropprevent.Name = "dropprevent"
        '
        'txtprevent
        '
        resources.ApplyResources(Me.txtprevent, "txtprevent")
        Me.txtprevent.Name = "txtprevent"
        '
        'lblunit1
        '
        resources.ApplyResources(Me.lblunit1, "lblunit1")
        Me.lblunit1.Name = "lblunit1"
        '
        'lblunit2
        '
        resources.ApplyResources(Me.lblunit2, "lblunit2")
        Me.lblunit2.Name = "lblunit2"
        '
        'lblunit3
        '
        resources.ApplyResources(Me.lblunit3, "lblunit3")
        Me.lblunit3.Name = "lblunit3"
        '
        'lblunit4
        '
        resources.ApplyResources(Me.lblunit4, "lblunit4")
        Me.lblunit4.Name = "lblunit4"
        '
        'btnmapsetting
        '
        resources.ApplyResources(Me.btnmapsetting, "btnmapsetting")
        Me.btnmapsetting.Name = "btnmapsetting"
        Me.btnmapsetting.UseVisualStyleBackColor = True
        '
        'btninnsetting
        '
        resources.ApplyResources(Me.btninnsetting, "btninnsetting")
        Me.btninnsetting.Name = "btninnsetting"
        Me.btninnsetting.UseVisualStyleBackColor = True
        '
        'btnoutsetting
        '
        resources.ApplyResources(Me.btnoutsetting, "btnoutsetting")
        Me.btnoutsetting.Name = "btnoutsetting"
        Me.btnoutsetting.UseVisualStyleBackColor = True
        '
        'btnmasksetting
        '
        resources.ApplyResources(Me.btnmasksetting, "btnmasksetting")
        Me.btnmasksetting.Name = "btnmasksetting"
        Me.btnmasksetting.UseVisualStyleBackColor = True
        '
        'btnsilksetting
        '
        resources.ApplyResources(Me.btnsilksetting, "btnsilksetting")
        Me.btnsilksetting.Name = "btnsilksetting"
        Me.btnsilksetting.UseVisualStyleBackColor = True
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
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'dropcount
        '
        resources.ApplyResources(Me.dropcount, "dropcount")
        Me.dropcount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropcount.FormattingEnabled = True
        Me.dropcount.Items.AddRange(New Object() {resources.GetString("dropcount.Items"), resources.GetString("dropcount.Items1"), resources.GetString("dropcount.Items2"), resources.GetString("dropcount.Items3"), resources.GetString("dropcount.Items4")})
        Me.dropcount.Name = "dropcount"
        '
        'dropcountleftdown
        '
        resources.ApplyResources(Me.dropcountleftdown, "dropcountleftdown")
        Me.dropcountleftdown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropcountleftdown.FormattingEnabled = True
        Me.dropcountleftdown.Items.AddRange(New Object() {resources.GetString("dropcountleftdown.Items"), resources.GetString("dropcountleftdown.Items1"), resources.GetString("dropcountleftdown.Items2")})
        Me.dropcountleftdown.Name = "dropcountleftdown"
        '
        'btncnl
        '
        resources.ApplyResources(Me.btncnl, "btncnl")
        Me.btncnl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncnl.Name = "btncnl"
        Me.btncnl.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Frm_SetPin_Main
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncnl
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btncnl)
        Me.Controls.Add(Me.dropcountleftdown)
        Me.Controls.Add(Me.dropcount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.btnsilksetting)
        Me.Controls.Add(Me.btnmasksetting)
        Me.Controls.Add(Me.btnoutsetting)
        Me.Controls.Add(Me.btninnsetting)
        Me.Controls.Add(Me.btnmapsetting)
        Me.Controls.Add(Me.lblunit4)
        Me.Controls.Add(Me.lblunit3)
        Me.Controls.Add(Me.lblunit2)
        Me.Controls.Add(Me.lblunit1)
        Me.Controls.Add(Me.txtprevent)
        Me.Controls.Add(Me.dropprevent)
        Me.Controls.Add(Me.chkprevent)
        Me.Controls.Add(Me.txtpinsize)
        Me.Controls.Add(Me.lblpinsize)
        Me.Controls.Add(Me.txtpin2pin)
        Me.Controls.Add(Me.lblpin2pin)
        Me.Controls.Add(Me.txtdist2panel)
        Me.Controls.Add(Me.lbldist2panel)
        Me.Controls.Add(Me.chkleftright)
        Me.Controls.Add(Me.chkupdown)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dropunit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetPin_Main"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkupdown As System.Windows.Forms.CheckBox
    Friend WithEvents chkleftright As System.Windows.Forms.CheckBox
    Friend WithEvents lbldist2panel As System.Windows.Forms.Label
    Friend WithEvents txtdist2panel As System.Windows.Forms.TextBox
    Friend WithEvents lblpin2pin As System.Windows.Forms.Label
    Friend WithEvents txtpin2pin As System.Windows.Forms.TextBox
    Friend WithEvents txtpinsize As System.Windows.Forms.TextBox
    Friend WithEvents lblpinsize As System.Windows.Forms.Label
    Friend WithEvents chkprevent As System.Windows.Forms.CheckBox
    Friend WithEvents dropprevent As System.Windows.Forms.ComboBox
    Friend WithEvents txtprevent As System.Windows.Forms.TextBox
    Friend WithEvents lblunit1 As System.Windows.Forms.Label
    Friend WithEvents lblunit2 As System.Windows.Forms.Label
    Friend WithEvents lblunit3 As System.Windows.Forms.Label
    Friend WithEvents lblunit4 As System.Windows.Forms.Label
    Friend WithEvents btnmapsetting As System.Windows.Forms.Button
    Friend WithEvents btninnsetting As System.Windows.Forms.Button
    Friend WithEvents btnoutsetting As System.Windows.Forms.Button
    Friend WithEvents btnmasksetting As System.Windows.Forms.Button
    Friend WithEvents btnsilksetting As System.Windows.Forms.Button
    Friend WithEvents btnredraw As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dropcount As System.Windows.Forms.ComboBox
    Friend WithEvents dropcountleftdown As System.Windows.Forms.ComboBox
    Friend WithEvents btncnl As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
