<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetTG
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetTG))
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.lblholesize = New System.Windows.Forms.Label()
        Me.txtholesize = New System.Windows.Forms.TextBox()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.lbldist2panel = New System.Windows.Forms.Label()
        Me.txtdist2panel = New System.Windows.Forms.TextBox()
        Me.lblcreateloc = New System.Windows.Forms.Label()
        Me.dropcreateloc = New System.Windows.Forms.ComboBox()
        Me.lbltglayer = New System.Windows.Forms.Label()
        Me.droptglayer = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chktg1 = New System.Windows.Forms.CheckBox()
        Me.chktg2 = New System.Windows.Forms.CheckBox()
        Me.chktg4 = New System.Windows.Forms.CheckBox()
        Me.chktg3 = New System.Windows.Forms.CheckBox()
        Me.picbox = New System.Windows.Forms.PictureBox()
        Me.lblformula = New System.Windows.Forms.Label()
        Me.dropformula = New System.Windows.Forms.ComboBox()
        Me.btnshape = New System.Windows.Forms.Button()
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
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Image = My.Resources.Resources.btnsave
        Me.btnsave.Name = "btnsave"
        Me.btnsave.UseVisualStyleBackColor = True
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
        'lblcreateloc
        '
        resources.ApplyResources(Me.lblcreateloc, "lblcreateloc")
        Me.lblcreateloc.Name = "lblcreateloc"
        '
        'dropcreateloc
        '
        resources.ApplyResources(Me.dropcreateloc, "dropcreateloc")
        Me.dropcreateloc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropcreateloc.FormattingEnabled = True
        Me.dropcreateloc.Items.AddRange(New Object() {resources.GetString("dropcreateloc.Items"), resources.GetString("dropcreateloc.Items1"), resources.GetString("dropcreateloc.Items2")})
        Me.dropcreateloc.Name = "dropcreateloc"
        '
        'lbltglayer
        '
        resources.ApplyResources(Me.lbltglayer, "lbltglayer")
        Me.lbltglayer.Name = "lbltglayer"
        '
        'droptglayer
        '
        resources.ApplyResources(Me.droptglayer, "droptglayer")
        Me.droptglayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.droptglayer.FormattingEnabled = True
        Me.droptglayer.Items.AddRange(New Object() {resources.GetString("droptglayer.Items"), resources.GetString("droptglayer.Items1")})
        Me.droptglayer.Name = "droptglayer"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chktg1
        '
        resources.ApplyResources(Me.chktg1, "chktg1")
        Me.chktg1.Name = "chktg1"
        Me.chktg1.UseVisualStyleBackColor = True
        '
        'chktg2
        '
        resources.ApplyResources(Me.chktg2, "chktg2")
        Me.chktg2.Name = "chktg2"
        Me.chktg2.UseVisualStyleBackColor = True
        '
        'chktg4
        '
        resources.ApplyResources(Me.chktg4, "chktg4")
        Me.chktg4.Name = "chktg4"
        Me.chktg4.UseVisualStyleBackColor = True
        '
        'chktg3
        '
        resources.ApplyResources(Me.chktg3, "chktg3")
        Me.chktg3.Name = "chktg3"
        Me.chktg3.UseVisualStyleBackColor = True
        '
        'picbox
        '
        resources.ApplyResources(Me.picbox, "picbox")
        Me.picbox.Image = My.Resources.Resources.tgpoint_bothside
        Me.picbox.Name = "picbox"
        Me.picbox.TabStop = False
        '
        'lblformula
        '
        resources.ApplyResources(Me.lblformula, "lblformula")
        Me.lblformula.Name = "lblformula"
        '
        'dropformula
        '
        resources.ApplyResources(Me.dropformula, "dropformula")
        Me.dropformula.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropformula.FormattingEnabled = True
        Me.dropformula.Items.AddRange(New Object() {resources.GetString("dropformula.Items"), resources.GetString("dropformula.Items1")})
        Me.dropformula.Name = "dropformula"
        '
        'btnshape
        '
        resources.ApplyResources(Me.btnshape, "btnshape")
        Me.btnshape.Image = My.Resources.Resources.light2
        Me.btnshape.Name = "btnshape"
        Me.btnshape.UseVisualStyleBackColor = True
        '
        'Frm_SetTG
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnshape)
        Me.Controls.Add(Me.dropformula)
        Me.Controls.Add(Me.lblformula)
        Me.Controls.Add(Me.picbox)
        Me.Controls.Add(Me.chktg4)
        Me.Controls.Add(Me.chktg3)
        Me.Controls.Add(Me.chktg2)
        Me.Controls.Add(Me.chktg1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.droptglayer)
        Me.Controls.Add(Me.lbltglayer)
        Me.Controls.Add(Me.dropcreateloc)
        Me.Controls.Add(Me.lblcreateloc)
        Me.Controls.Add(Me.lbldist2panel)
        Me.Controls.Add(Me.txtdist2panel)
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.lblholesize)
        Me.Controls.Add(Me.txtholesize)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetTG"
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnredraw As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents lblholesize As System.Windows.Forms.Label
    Friend WithEvents txtholesize As System.Windows.Forms.TextBox
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents lbldist2panel As System.Windows.Forms.Label
    Friend WithEvents txtdist2panel As System.Windows.Forms.TextBox
    Friend WithEvents lblcreateloc As System.Windows.Forms.Label
    Friend WithEvents dropcreateloc As System.Windows.Forms.ComboBox
    Friend WithEvents lbltglayer As System.Windows.Forms.Label
    Friend WithEvents droptglayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chktg1 As System.Windows.Forms.CheckBox
    Friend WithEvents chktg2 As System.Windows.Forms.CheckBox
    Friend WithEvents chktg4 As System.Windows.Forms.CheckBox
    Friend WithEvents chktg3 As System.Windows.Forms.CheckBox
    Friend WithEvents picbox As System.Windows.Forms.PictureBox
    Friend WithEvents lblformula As System.Windows.Forms.Label
    Friend WithEvents dropformula As System.Windows.Forms.ComboBox
    Friend WithEvents btnshape As System.Windows.Forms.Button
End Class
