<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_SetFont2_inner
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SetFont2_inner))
        Me.lbldefault = New System.Windows.Forms.Label()
        Me.txttext = New System.Windows.Forms.TextBox()
        Me.btnset = New System.Windows.Forms.Button()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.btnexit = New System.Windows.Forms.Button()
        Me.btnchangetextvalue = New System.Windows.Forms.Button()
        CType(Me.dgv,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'lbldefault
        '
        resources.ApplyResources(Me.lbldefault, "lbldefault")
        Me.lbldefault.Name = "lbldefault"
        '
        'txttext
        '
        resources.ApplyResources(Me.txttext, "txttext")
        Me.txttext.Name = "txttext"
        '
        'btnset
        '
        resources.ApplyResources(Me.btnset, "btnset")
        Me.btnset.Name = "btnset"
        Me.btnset.UseVisualStyleBackColor = true
        '
        'dgv
        '
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgv, "dgv")
        Me.dgv.Name = "dgv"
        Me.dgv.RowTemplate.Height = 24
        '
        'btnexit
        '
        resources.ApplyResources(Me.btnexit, "btnexit")
        Me.btnexit.Name = "btnexit"
        Me.btnexit.UseVisualStyleBackColor = true
        '
        'btnchangetextvalue
        '
        resources.ApplyResources(Me.btnchangetextvalue, "btnchangetextvalue")
        Me.btnchangetextvalue.Name = "btnchangetextvalue"
        Me.btnchangetextvalue.UseVisualStyleBackColor = true
        '
        'Frm_SetFont2_inner
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnchangetextvalue)
        Me.Controls.Add(Me.btnexit)
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.btnset)
        Me.Controls.Add(Me.txttext)
        Me.Controls.Add(Me.lbldefault)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Frm_SetFont2_inner"
        CType(Me.dgv,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents lbldefault As System.Windows.Forms.Label
    Friend WithEvents txttext As System.Windows.Forms.TextBox
    Friend WithEvents btnset As System.Windows.Forms.Button
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents btnexit As System.Windows.Forms.Button
    Friend WithEvents btnchangetextvalue As System.Windows.Forms.Button
End Class
