<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SetPin_InnOut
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_SetPin_InnOut))
        Me.btnsave_inner = New System.Windows.Forms.Button()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.lblapersize = New System.Windows.Forms.Label()
        Me.txtapersize = New System.Windows.Forms.TextBox()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.txtpinholesize = New System.Windows.Forms.TextBox()
        Me.lblpinholesize = New System.Windows.Forms.Label()
        Me.chkmaskpin = New System.Windows.Forms.CheckBox()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnsave_inner
        '
        Me.btnsave_inner.Image = Global.AutoFabPanel.My.Resources.Resources.btnsave
        resources.ApplyResources(Me.btnsave_inner, "btnsave_inner")
        Me.btnsave_inner.Name = "btnsave_inner"
        Me.btnsave_inner.UseVisualStyleBackColor = True
        '
        'dropunit
        '
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {resources.GetString("dropunit.Items"), resources.GetString("dropunit.Items1"), resources.GetString("dropunit.Items2")})
        resources.ApplyResources(Me.dropunit, "dropunit")
        Me.dropunit.Name = "dropunit"
        '
        'lblunit
        '
        resources.ApplyResources(Me.lblunit, "lblunit")
        Me.lblunit.Name = "lblunit"
        '
        'lblapersize
        '
        resources.ApplyResources(Me.lblapersize, "lblapersize")
        Me.lblapersize.Name = "lblapersize"
        '
        'txtapersize
        '
        resources.ApplyResources(Me.txtapersize, "txtapersize")
        Me.txtapersize.Name = "txtapersize"
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToResizeColumns = False
        Me.dgv.AllowUserToResizeRows = False
        Me.dgv.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.RaisedVertical
        Me.dgv.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        resources.ApplyResources(Me.dgv, "dgv")
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv.Name = "dgv"
        Me.dgv.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgv.RowTemplate.Height = 24
        Me.dgv.ShowEditingIcon = False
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
        'chkmaskpin
        '
        resources.ApplyResources(Me.chkmaskpin, "chkmaskpin")
        Me.chkmaskpin.Name = "chkmaskpin"
        Me.chkmaskpin.UseVisualStyleBackColor = True
        '
        'frm_SetPin_InnOut
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkmaskpin)
        Me.Controls.Add(Me.txtpinholesize)
        Me.Controls.Add(Me.lblpinholesize)
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.txtapersize)
        Me.Controls.Add(Me.lblapersize)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.Controls.Add(Me.btnsave_inner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_SetPin_InnOut"
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnsave_inner As System.Windows.Forms.Button
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents lblapersize As System.Windows.Forms.Label
    Friend WithEvents txtapersize As System.Windows.Forms.TextBox
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents txtpinholesize As System.Windows.Forms.TextBox
    Friend WithEvents lblpinholesize As System.Windows.Forms.Label
    Friend WithEvents chkmaskpin As System.Windows.Forms.CheckBox
End Class
