<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetMao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetMao))
        Me.lblholesize = New System.Windows.Forms.Label()
        Me.txtholesize = New System.Windows.Forms.TextBox()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.btnredraw = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.lblcount = New System.Windows.Forms.Label()
        Me.lblxcount = New System.Windows.Forms.Label()
        Me.dropcountX = New System.Windows.Forms.ComboBox()
        Me.dropCountY = New System.Windows.Forms.ComboBox()
        Me.lblycount = New System.Windows.Forms.Label()
        Me.lblDist = New System.Windows.Forms.Label()
        Me.lblDistY = New System.Windows.Forms.Label()
        Me.lbldistX = New System.Windows.Forms.Label()
        Me.txtdistX = New System.Windows.Forms.TextBox()
        Me.txtdistY = New System.Windows.Forms.TextBox()
        Me.picbox = New System.Windows.Forms.PictureBox()
        Me.optbasicBed = New System.Windows.Forms.RadioButton()
        Me.optbasicPanel = New System.Windows.Forms.RadioButton()
        Me.lblshape = New System.Windows.Forms.Label()
        Me.txtshape = New System.Windows.Forms.TextBox()
        Me.btnshape = New System.Windows.Forms.Button()
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblcount
        '
        resources.ApplyResources(Me.lblcount, "lblcount")
        Me.lblcount.Name = "lblcount"
        '
        'lblxcount
        '
        resources.ApplyResources(Me.lblxcount, "lblxcount")
        Me.lblxcount.Name = "lblxcount"
        '
        'dropcountX
        '
        resources.ApplyResources(Me.dropcountX, "dropcountX")
        Me.dropcountX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropcountX.FormattingEnabled = True
        Me.dropcountX.Items.AddRange(New Object() {resources.GetString("dropcountX.Items"), resources.GetString("dropcountX.Items1"), resources.GetString("dropcountX.Items2"), resources.GetString("dropcountX.Items3"), resources.GetString("dropcountX.Items4"), resources.GetString("dropcountX.Items5"), resources.GetString("dropcountX.Items6"), resources.GetString("dropcountX.Items7"), resources.GetString("dropcountX.Items8")})
        Me.dropcountX.Name = "dropcountX"
        '
        'dropCountY
        '
        resources.ApplyResources(Me.dropCountY, "dropCountY")
        Me.dropCountY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropCountY.FormattingEnabled = True
        Me.dropCountY.Items.AddRange(New Object() {resources.GetString("dropCountY.Items"), resources.GetString("dropCountY.Items1"), resources.GetString("dropCountY.Items2"), resources.GetString("dropCountY.Items3"), resources.GetString("dropCountY.Items4"), resources.GetString("dropCountY.Items5"), resources.GetString("dropCountY.Items6"), resources.GetString("dropCountY.Items7"), resources.GetString("dropCountY.Items8")})
        Me.dropCountY.Name = "dropCountY"
        '
        'lblycount
        '
        resources.ApplyResources(Me.lblycount, "lblycount")
        Me.lblycount.Name = "lblycount"
        '
        'lblDist
        '
        resources.ApplyResources(Me.lblDist, "lblDist")
        Me.lblDist.Name = "lblDist"
        '
        'lblDistY
        '
        resources.ApplyResources(Me.lblDistY, "lblDistY")
        Me.lblDistY.Name = "lblDistY"
        '
        'lbldistX
        '
        resources.ApplyResources(Me.lbldistX, "lbldistX")
        Me.lbldistX.Name = "lbldistX"
        '
        'txtdistX
        '
        resources.ApplyResources(Me.txtdistX, "txtdistX")
        Me.txtdistX.Name = "txtdistX"
        '
        'txtdistY
        '
        resources.ApplyResources(Me.txtdistY, "txtdistY")
        Me.txtdistY.Name = "txtdistY"
        '
        'picbox
        '
        resources.ApplyResources(Me.picbox, "picbox")
        Me.picbox.Image = My.Resources.Resources.maobar
        Me.picbox.Name = "picbox"
        Me.picbox.TabStop = False
        '
        'optbasicBed
        '
        resources.ApplyResources(Me.optbasicBed, "optbasicBed")
        Me.optbasicBed.Name = "optbasicBed"
        Me.optbasicBed.TabStop = True
        Me.optbasicBed.UseVisualStyleBackColor = True
        '
        'optbasicPanel
        '
        resources.ApplyResources(Me.optbasicPanel, "optbasicPanel")
        Me.optbasicPanel.Name = "optbasicPanel"
        Me.optbasicPanel.TabStop = True
        Me.optbasicPanel.UseVisualStyleBackColor = True
        '
        'lblshape
        '
        resources.ApplyResources(Me.lblshape, "lblshape")
        Me.lblshape.Name = "lblshape"
        '
        'txtshape
        '
        resources.ApplyResources(Me.txtshape, "txtshape")
        Me.txtshape.Name = "txtshape"
        '
        'btnshape
        '
        resources.ApplyResources(Me.btnshape, "btnshape")
        Me.btnshape.Image = My.Resources.Resources.btnset2
        Me.btnshape.Name = "btnshape"
        Me.btnshape.UseVisualStyleBackColor = True
        '
        'Frm_SetMao
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnshape)
        Me.Controls.Add(Me.txtshape)
        Me.Controls.Add(Me.lblshape)
        Me.Controls.Add(Me.optbasicPanel)
        Me.Controls.Add(Me.optbasicBed)
        Me.Controls.Add(Me.picbox)
        Me.Controls.Add(Me.txtdistY)
        Me.Controls.Add(Me.txtdistX)
        Me.Controls.Add(Me.lblDistY)
        Me.Controls.Add(Me.lbldistX)
        Me.Controls.Add(Me.lblDist)
        Me.Controls.Add(Me.dropCountY)
        Me.Controls.Add(Me.lblycount)
        Me.Controls.Add(Me.dropcountX)
        Me.Controls.Add(Me.lblxcount)
        Me.Controls.Add(Me.lblcount)
        Me.Controls.Add(Me.btnredraw)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.lblholesize)
        Me.Controls.Add(Me.txtholesize)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetMao"
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblholesize As System.Windows.Forms.Label
    Friend WithEvents txtholesize As System.Windows.Forms.TextBox
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents btnredraw As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents lblcount As System.Windows.Forms.Label
    Friend WithEvents lblxcount As System.Windows.Forms.Label
    Friend WithEvents dropcountX As System.Windows.Forms.ComboBox
    Friend WithEvents dropCountY As System.Windows.Forms.ComboBox
    Friend WithEvents lblycount As System.Windows.Forms.Label
    Friend WithEvents lblDist As System.Windows.Forms.Label
    Friend WithEvents lblDistY As System.Windows.Forms.Label
    Friend WithEvents lbldistX As System.Windows.Forms.Label
    Friend WithEvents txtdistX As System.Windows.Forms.TextBox
    Friend WithEvents txtdistY As System.Windows.Forms.TextBox
    Friend WithEvents picbox As System.Windows.Forms.PictureBox
    Friend WithEvents optbasicBed As RadioButton
    Friend WithEvents optbasicPanel As RadioButton
    Friend WithEvents lblshape As Label
    Friend WithEvents txtshape As TextBox
    Friend WithEvents btnshape As Button
End Class
