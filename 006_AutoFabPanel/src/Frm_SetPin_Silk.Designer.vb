<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetPin_Silk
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetPin_Silk))
        Me.txtpinholesize = New System.Windows.Forms.TextBox()
        Me.lblpinholesize = New System.Windows.Forms.Label()
        Me.btnsave_inner = New System.Windows.Forms.Button()
        Me.txtapersize = New System.Windows.Forms.TextBox()
        Me.lblapersize = New System.Windows.Forms.Label()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtpinholesize
        '
        resources.ApplyResources(Me.txtpinholesize, "txtpinholesize")
        Me.txtpinholesize.Name = "txtpinholesize"
        '
        'lblpinholesize
        '
        resources.ApplyResources(Me.lblpinholesize, "lblpinholesize")
        Me.lblpinholesize.Name = "lblpinholesize"
        '
        'btnsave_inner
        '
        resources.ApplyResources(Me.btnsave_inner, "btnsave_inner")
        Me.btnsave_inner.Image = My.Resources.Resources.btnsave
        Me.btnsave_inner.Name = "btnsave_inner"
        Me.btnsave_inner.UseVisualStyleBackColor = True
        '
        'txtapersize
        '
        resources.ApplyResources(Me.txtapersize, "txtapersize")
        Me.txtapersize.Name = "txtapersize"
        '
        'lblapersize
        '
        resources.ApplyResources(Me.lblapersize, "lblapersize")
        Me.lblapersize.Name = "lblapersize"
        '
        'dropunit
        '
        resources.ApplyResources(Me.dropunit, "dropunit")
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {resources.GetString("dropunit.Items"), resources.GetString("dropunit.Items1"), resources.GetString("dropunit.Items2")})
        Me.dropunit.Name = "dropunit"
        '
        'lblunit
        '
        resources.ApplyResources(Me.lblunit, "lblunit")
        Me.lblunit.Name = "lblunit"
        '
        'Frm_SetPin_Silk
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtpinholesize)
        Me.Controls.Add(Me.lblpinholesize)
        Me.Controls.Add(Me.btnsave_inner)
        Me.Controls.Add(Me.txtapersize)
        Me.Controls.Add(Me.lblapersize)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_SetPin_Silk"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtpinholesize As System.Windows.Forms.TextBox
    Friend WithEvents lblpinholesize As System.Windows.Forms.Label
    Friend WithEvents btnsave_inner As System.Windows.Forms.Button
    Friend WithEvents txtapersize As System.Windows.Forms.TextBox
    Friend WithEvents lblapersize As System.Windows.Forms.Label
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
End Class
