<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetJobNo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetJobNo))
        Me.picbox = New System.Windows.Forms.PictureBox()
        Me.dropslitmode = New System.Windows.Forms.ComboBox()
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.lblcontent = New System.Windows.Forms.Label()
        Me.txtoname = New System.Windows.Forms.TextBox()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.chkoname = New System.Windows.Forms.CheckBox()
        Me.chkdate = New System.Windows.Forms.CheckBox()
        Me.txtdate = New System.Windows.Forms.TextBox()
        Me.chklayername = New System.Windows.Forms.CheckBox()
        Me.chkother = New System.Windows.Forms.CheckBox()
        Me.txtother = New System.Windows.Forms.TextBox()
        Me.txtfontheight = New System.Windows.Forms.TextBox()
        Me.lblfontheight = New System.Windows.Forms.Label()
        Me.lblfonttype = New System.Windows.Forms.Label()
        Me.dropfonttype = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkpos1 = New System.Windows.Forms.CheckBox()
        Me.lblfontlocation = New System.Windows.Forms.Label()
        Me.dropmirror1 = New System.Windows.Forms.ComboBox()
        Me.droplayerside1 = New System.Windows.Forms.ComboBox()
        Me.lblmirrorstatus = New System.Windows.Forms.Label()
        Me.lbllayerside = New System.Windows.Forms.Label()
        Me.chkmarkside = New System.Windows.Forms.CheckBox()
        Me.droplayerside2 = New System.Windows.Forms.ComboBox()
        Me.dropmirror2 = New System.Windows.Forms.ComboBox()
        Me.chkpos2 = New System.Windows.Forms.CheckBox()
        Me.droplayerside3 = New System.Windows.Forms.ComboBox()
        Me.dropmirror3 = New System.Windows.Forms.ComboBox()
        Me.chkpos3 = New System.Windows.Forms.CheckBox()
        Me.droplayerside4 = New System.Windows.Forms.ComboBox()
        Me.dropmirror4 = New System.Windows.Forms.ComboBox()
        Me.chkpos4 = New System.Windows.Forms.CheckBox()
        Me.droplayerside5 = New System.Windows.Forms.ComboBox()
        Me.dropmirror5 = New System.Windows.Forms.ComboBox()
        Me.chkpos5 = New System.Windows.Forms.CheckBox()
        Me.btndateformat = New System.Windows.Forms.Button()
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picbox
        '
        resources.ApplyResources(Me.picbox, "picbox")
        Me.picbox.Image = My.Resources.Resources.fontpoint
        Me.picbox.Name = "picbox"
        Me.picbox.TabStop = False
        '
        'dropslitmode
        '
        resources.ApplyResources(Me.dropslitmode, "dropslitmode")
        Me.dropslitmode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropslitmode.FormattingEnabled = True
        Me.dropslitmode.Items.AddRange(New Object() {resources.GetString("dropslitmode.Items"), resources.GetString("dropslitmode.Items1"), resources.GetString("dropslitmode.Items2"), resources.GetString("dropslitmode.Items3"), resources.GetString("dropslitmode.Items4")})
        Me.dropslitmode.Name = "dropslitmode"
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
        'lblcontent
        '
        resources.ApplyResources(Me.lblcontent, "lblcontent")
        Me.lblcontent.Name = "lblcontent"
        '
        'txtoname
        '
        resources.ApplyResources(Me.txtoname, "txtoname")
        Me.txtoname.Name = "txtoname"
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
        'chkoname
        '
        resources.ApplyResources(Me.chkoname, "chkoname")
        Me.chkoname.Name = "chkoname"
        Me.chkoname.UseVisualStyleBackColor = True
        '
        'chkdate
        '
        resources.ApplyResources(Me.chkdate, "chkdate")
        Me.chkdate.Name = "chkdate"
        Me.chkdate.UseVisualStyleBackColor = True
        '
        'txtdate
        '
        resources.ApplyResources(Me.txtdate, "txtdate")
        Me.txtdate.Name = "txtdate"
        '
        'chklayername
        '
        resources.ApplyResources(Me.chklayername, "chklayername")
        Me.chklayername.Name = "chklayername"
        Me.chklayername.UseVisualStyleBackColor = True
        '
        'chkother
        '
        resources.ApplyResources(Me.chkother, "chkother")
        Me.chkother.Name = "chkother"
        Me.chkother.UseVisualStyleBackColor = True
        '
        'txtother
        '
        resources.ApplyResources(Me.txtother, "txtother")
        Me.txtother.Name = "txtother"
        '
        'txtfontheight
        '
        resources.ApplyResources(Me.txtfontheight, "txtfontheight")
        Me.txtfontheight.Name = "txtfontheight"
        '
        'lblfontheight
        '
        resources.ApplyResources(Me.lblfontheight, "lblfontheight")
        Me.lblfontheight.Name = "lblfontheight"
        '
        'lblfonttype
        '
        resources.ApplyResources(Me.lblfonttype, "lblfonttype")
        Me.lblfonttype.Name = "lblfonttype"
        '
        'dropfonttype
        '
        resources.ApplyResources(Me.dropfonttype, "dropfonttype")
        Me.dropfonttype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropfonttype.FormattingEnabled = True
        Me.dropfonttype.Items.AddRange(New Object() {resources.GetString("dropfonttype.Items"), resources.GetString("dropfonttype.Items1"), resources.GetString("dropfonttype.Items2")})
        Me.dropfonttype.Name = "dropfonttype"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkpos1
        '
        resources.ApplyResources(Me.chkpos1, "chkpos1")
        Me.chkpos1.Name = "chkpos1"
        Me.chkpos1.UseVisualStyleBackColor = True
        '
        'lblfontlocation
        '
        resources.ApplyResources(Me.lblfontlocation, "lblfontlocation")
        Me.lblfontlocation.Name = "lblfontlocation"
        '
        'dropmirror1
        '
        resources.ApplyResources(Me.dropmirror1, "dropmirror1")
        Me.dropmirror1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropmirror1.FormattingEnabled = True
        Me.dropmirror1.Items.AddRange(New Object() {resources.GetString("dropmirror1.Items"), resources.GetString("dropmirror1.Items1"), resources.GetString("dropmirror1.Items2")})
        Me.dropmirror1.Name = "dropmirror1"
        '
        'droplayerside1
        '
        resources.ApplyResources(Me.droplayerside1, "droplayerside1")
        Me.droplayerside1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.droplayerside1.FormattingEnabled = True
        Me.droplayerside1.Items.AddRange(New Object() {resources.GetString("droplayerside1.Items"), resources.GetString("droplayerside1.Items1")})
        Me.droplayerside1.Name = "droplayerside1"
        '
        'lblmirrorstatus
        '
        resources.ApplyResources(Me.lblmirrorstatus, "lblmirrorstatus")
        Me.lblmirrorstatus.Name = "lblmirrorstatus"
        '
        'lbllayerside
        '
        resources.ApplyResources(Me.lbllayerside, "lbllayerside")
        Me.lbllayerside.Name = "lbllayerside"
        '
        'chkmarkside
        '
        resources.ApplyResources(Me.chkmarkside, "chkmarkside")
        Me.chkmarkside.Name = "chkmarkside"
        Me.chkmarkside.UseVisualStyleBackColor = True
        '
        'droplayerside2
        '
        resources.ApplyResources(Me.droplayerside2, "droplayerside2")
        Me.droplayerside2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.droplayerside2.FormattingEnabled = True
        Me.droplayerside2.Items.AddRange(New Object() {resources.GetString("droplayerside2.Items"), resources.GetString("droplayerside2.Items1")})
        Me.droplayerside2.Name = "droplayerside2"
        '
        'dropmirror2
        '
        resources.ApplyResources(Me.dropmirror2, "dropmirror2")
        Me.dropmirror2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropmirror2.FormattingEnabled = True
        Me.dropmirror2.Items.AddRange(New Object() {resources.GetString("dropmirror2.Items"), resources.GetString("dropmirror2.Items1"), resources.GetString("dropmirror2.Items2")})
        Me.dropmirror2.Name = "dropmirror2"
        '
        'chkpos2
        '
        resources.ApplyResources(Me.chkpos2, "chkpos2")
        Me.chkpos2.Name = "chkpos2"
        Me.chkpos2.UseVisualStyleBackColor = True
        '
        'droplayerside3
        '
        resources.ApplyResources(Me.droplayerside3, "droplayerside3")
        Me.droplayerside3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.droplayerside3.FormattingEnabled = True
        Me.droplayerside3.Items.AddRange(New Object() {resources.GetString("droplayerside3.Items"), resources.GetString("droplayerside3.Items1")})
        Me.droplayerside3.Name = "droplayerside3"
        '
        'dropmirror3
        '
        resources.ApplyResources(Me.dropmirror3, "dropmirror3")
        Me.dropmirror3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropmirror3.FormattingEnabled = True
        Me.dropmirror3.Items.AddRange(New Object() {resources.GetString("dropmirror3.Items"), resources.GetString("dropmirror3.Items1"), resources.GetString("dropmirror3.Items2")})
        Me.dropmirror3.Name = "dropmirror3"
        '
        'chkpos3
        '
        resources.ApplyResources(Me.chkpos3, "chkpos3")
        Me.chkpos3.Name = "chkpos3"
        Me.chkpos3.UseVisualStyleBackColor = True
        '
        'droplayerside4
        '
        resources.ApplyResources(Me.droplayerside4, "droplayerside4")
        Me.droplayerside4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.droplayerside4.FormattingEnabled = True
        Me.droplayerside4.Items.AddRange(New Object() {resources.GetString("droplayerside4.Items"), resources.GetString("droplayerside4.Items1")})
        Me.droplayerside4.Name = "droplayerside4"
        '
        'dropmirror4
        '
        resources.ApplyResources(Me.dropmirror4, "dropmirror4")
        Me.dropmirror4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropmirror4.FormattingEnabled = True
        Me.dropmirror4.Items.AddRange(New Object() {resources.GetString("dropmirror4.Items"), resources.GetString("dropmirror4.Items1"), resources.GetString("dropmirror4.Items2")})
        Me.dropmirror4.Name = "dropmirror4"
        '
        'chkpos4
        '
        resources.ApplyResources(Me.chkpos4, "chkpos4")
        Me.chkpos4.Name = "chkpos4"
        Me.chkpos4.UseVisualStyleBackColor = True
        '
        'droplayerside5
        '
        resources.ApplyResources(Me.droplayerside5, "droplayerside5")
        Me.droplayerside5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.droplayerside5.FormattingEnabled = True
        Me.droplayerside5.Items.AddRange(New Object() {resources.GetString("droplayerside5.Items"), resources.GetString("droplayerside5.Items1")})
        Me.droplayerside5.Name = "droplayerside5"
        '
        'dropmirror5
        '
        resources.ApplyResources(Me.dropmirror5, "dropmirror5")
        Me.dropmirror5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropmirror5.FormattingEnabled = True
        Me.dropmirror5.Items.AddRange(New Object() {resources.GetString("dropmirror5.Items"), resources.GetString("dropmirror5.Items1"), resources.GetString("dropmirror5.Items2")})
        Me.dropmirror5.Name = "dropmirror5"
        '
        'chkpos5
        '
        resources.ApplyResources(Me.chkpos5, "chkpos5")
        Me.chkpos5.Name = "chkpos5"
        Me.chkpos5.UseVisualStyleBackColor = True
        '
        'btndateformat
        '
        resources.ApplyResources(Me.btndateformat, "btndateformat")
        Me.btndateformat.Name = "btndateformat"
        Me.btndateformat.UseVisualStyleBackColor = True
        '
        'Frm_SetJobNo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btndateformat)
        Me.Controls.Add(Me.droplayerside5)
        Me.Controls.Add(Me.dropmirror5)
        Me.Controls.Add(Me.chkpos5)
        Me.Controls.Add(Me.droplayerside4)
        Me.Controls.Add(Me.dropmirror4)
        Me.Controls.Add(Me.chkpos4)
        Me.Controls.Add(Me.droplayerside3)
        Me.Controls.Add(Me.dropmirror3)
        Me.Controls.Add(Me.chkpos3)
        Me.Controls.Add(Me.droplayerside2)
        Me.Controls.Add(Me.dropmirror2)
        Me.Controls.Add(Me.chkpos2)
        Me.Controls.Add(Me.lbllayerside)
        Me.Controls.Add(Me.lblmirrorstatus)
        Me.Controls.Add(Me.droplayerside1)
        Me.Controls.Add(Me.dropmirror1)
        Me.Controls.Add(Me.lblfontlocation)
        Me.Controls.Add(Me.chkpos1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.dropfonttype)
        Me.Controls.Add(Me.lblfonttype)
        Me.Controls.Add(Me.lblfontheight)
        Me.Controls.Add(Me.chkmarkside)
        Me.Controls.Add(Me.txtfontheight)
        Me.Controls.Add(Me.txtother)
        Me.Controls.Add(Me.chkother)
        Me.Controls.Add(Me.chklayername)
        Me.Controls.Add(Me.txtdate)
        Me.Controls.Add(Me.chkdate)
        Me.Controls.Add(Me.chkoname)
        Me.Controls.Add(Me.picbox)
        Me.Controls.Add(Me.dropslitmode)
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.lblcontent)
        Me.Controls.Add(Me.txtoname)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetJobNo"
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picbox As System.Windows.Forms.PictureBox
    Friend WithEvents dropslitmode As System.Windows.Forms.ComboBox
    Friend WithEvents btnredraw As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents lblcontent As System.Windows.Forms.Label
    Friend WithEvents txtoname As System.Windows.Forms.TextBox
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents chkoname As System.Windows.Forms.CheckBox
    Friend WithEvents chkdate As System.Windows.Forms.CheckBox
    Friend WithEvents txtdate As System.Windows.Forms.TextBox
    Friend WithEvents chklayername As System.Windows.Forms.CheckBox
    Friend WithEvents chkother As System.Windows.Forms.CheckBox
    Friend WithEvents txtother As System.Windows.Forms.TextBox
    Friend WithEvents txtfontheight As System.Windows.Forms.TextBox
    Friend WithEvents lblfontheight As System.Windows.Forms.Label
    Friend WithEvents lblfonttype As System.Windows.Forms.Label
    Friend WithEvents dropfonttype As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkpos1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblfontlocation As System.Windows.Forms.Label
    Friend WithEvents dropmirror1 As System.Windows.Forms.ComboBox
    Friend WithEvents droplayerside1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblmirrorstatus As System.Windows.Forms.Label
    Friend WithEvents lbllayerside As System.Windows.Forms.Label
    Friend WithEvents chkmarkside As System.Windows.Forms.CheckBox
    Friend WithEvents droplayerside2 As System.Windows.Forms.ComboBox
    Friend WithEvents dropmirror2 As System.Windows.Forms.ComboBox
    Friend WithEvents chkpos2 As System.Windows.Forms.CheckBox
    Friend WithEvents droplayerside3 As System.Windows.Forms.ComboBox
    Friend WithEvents dropmirror3 As System.Windows.Forms.ComboBox
    Friend WithEvents chkpos3 As System.Windows.Forms.CheckBox
    Friend WithEvents droplayerside4 As System.Windows.Forms.ComboBox
    Friend WithEvents dropmirror4 As System.Windows.Forms.ComboBox
    Friend WithEvents chkpos4 As System.Windows.Forms.CheckBox
    Friend WithEvents droplayerside5 As System.Windows.Forms.ComboBox
    Friend WithEvents dropmirror5 As System.Windows.Forms.ComboBox
    Friend WithEvents chkpos5 As System.Windows.Forms.CheckBox
    Friend WithEvents btndateformat As System.Windows.Forms.Button

End Class
