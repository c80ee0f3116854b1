<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmSetBedSize
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSetBedSize))
        Me.gpbed1 = New System.Windows.Forms.GroupBox()
        Me.lblunit_bx1 = New System.Windows.Forms.Label()
        Me.lblunit_by1 = New System.Windows.Forms.Label()
        Me.txtby1 = New System.Windows.Forms.TextBox()
        Me.txtbx1 = New System.Windows.Forms.TextBox()
        Me.lblby1 = New System.Windows.Forms.Label()
        Me.lblbx1 = New System.Windows.Forms.Label()
        Me.gpbed2 = New System.Windows.Forms.GroupBox()
        Me.lblunit_bx2 = New System.Windows.Forms.Label()
        Me.lblunit_by2 = New System.Windows.Forms.Label()
        Me.txtby2 = New System.Windows.Forms.TextBox()
        Me.txtbx2 = New System.Windows.Forms.TextBox()
        Me.lblby2 = New System.Windows.Forms.Label()
        Me.lblbx2 = New System.Windows.Forms.Label()
        Me.gpbed4 = New System.Windows.Forms.GroupBox()
        Me.lblunit_bx4 = New System.Windows.Forms.Label()
        Me.lblunit_by4 = New System.Windows.Forms.Label()
        Me.txtby4 = New System.Windows.Forms.TextBox()
        Me.txtbx4 = New System.Windows.Forms.TextBox()
        Me.lblby4 = New System.Windows.Forms.Label()
        Me.lblbx4 = New System.Windows.Forms.Label()
        Me.gpbed6 = New System.Windows.Forms.GroupBox()
        Me.lblunit_bx6 = New System.Windows.Forms.Label()
        Me.lblunit_by6 = New System.Windows.Forms.Label()
        Me.txtby6 = New System.Windows.Forms.TextBox()
        Me.txtbx6 = New System.Windows.Forms.TextBox()
        Me.lblby6 = New System.Windows.Forms.Label()
        Me.lblbx6 = New System.Windows.Forms.Label()
        Me.lblrcname = New System.Windows.Forms.Label()
        Me.lstrcname = New System.Windows.Forms.ListBox()
        Me.lblunit = New System.Windows.Forms.Label()
        Me.dropunit = New System.Windows.Forms.ComboBox()
        Me.btnnewrc = New System.Windows.Forms.Button()
        Me.btndelrc = New System.Windows.Forms.Button()
        Me.btnapply = New System.Windows.Forms.Button()
        Me.gpbed1.SuspendLayout()
        Me.gpbed2.SuspendLayout()
        Me.gpbed4.SuspendLayout()
        Me.gpbed6.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbed1
        '
        resources.ApplyResources(Me.gpbed1, "gpbed1")
        Me.gpbed1.Controls.Add(Me.lblunit_bx1)
        Me.gpbed1.Controls.Add(Me.lblunit_by1)
        Me.gpbed1.Controls.Add(Me.txtby1)
        Me.gpbed1.Controls.Add(Me.txtbx1)
        Me.gpbed1.Controls.Add(Me.lblby1)
        Me.gpbed1.Controls.Add(Me.lblbx1)
        Me.gpbed1.Name = "gpbed1"
        Me.gpbed1.TabStop = False
        '
        'lblunit_bx1
        '
        resources.ApplyResources(Me.lblunit_bx1, "lblunit_bx1")
        Me.lblunit_bx1.Name = "lblunit_bx1"
        '
        'lblunit_by1
        '
        resources.ApplyResources(Me.lblunit_by1, "lblunit_by1")
        Me.lblunit_by1.Name = "lblunit_by1"
        '
        'txtby1
        '
        resources.ApplyResources(Me.txtby1, "txtby1")
        Me.txtby1.Name = "txtby1"
        '
        'txtbx1
        '
        resources.ApplyResources(Me.txtbx1, "txtbx1")
        Me.txtbx1.Name = "txtbx1"
        '
        'lblby1
        '
        resources.ApplyResources(Me.lblby1, "lblby1")
        Me.lblby1.Name = "lblby1"
        '
        'lblbx1
        '
        resources.ApplyResources(Me.lblbx1, "lblbx1")
        Me.lblbx1.Name = "lblbx1"
        '
        'gpbed2
        '
        resources.ApplyResources(Me.gpbed2, "gpbed2")
        Me.gpbed2.Controls.Add(Me.lblunit_bx2)
        Me.gpbed2.Controls.Add(Me.lblunit_by2)
        Me.gpbed2.Controls.Add(Me.txtby2)
        Me.gpbed2.Controls.Add(Me.txtbx2)
        Me.gpbed2.Controls.Add(Me.lblby2)
        Me.gpbed2.Controls.Add(Me.lblbx2)
        Me.gpbed2.Name = "gpbed2"
        Me.gpbed2.TabStop = False
        '
        'lblunit_bx2
        '
        resources.ApplyResources(Me.lblunit_bx2, "lblunit_bx2")
        Me.lblunit_bx2.Name = "lblunit_bx2"
        '
        'lblunit_by2
        '
        resources.ApplyResources(Me.lblunit_by2, "lblunit_by2")
        Me.lblunit_by2.Name = "lblunit_by2"
        '
        'txtby2
        '
        resources.ApplyResources(Me.txtby2, "txtby2")
        Me.txtby2.Name = "txtby2"
        '
        'txtbx2
        '
        resources.ApplyResources(Me.txtbx2, "txtbx2")
        Me.txtbx2.Name = "txtbx2"
        '
        'lblby2
        '
        resources.ApplyResources(Me.lblby2, "lblby2")
        Me.lblby2.Name = "lblby2"
        '
        'lblbx2
        '
        resources.ApplyResources(Me.lblbx2, "lblbx2")
        Me.lblbx2.Name = "lblbx2"
        '
        'gpbed4
        '
        resources.ApplyResources(Me.gpbed4, "gpbed4")
        Me.gpbed4.Controls.Add(Me.lblunit_bx4)
        Me.gpbed4.Controls.Add(Me.lblunit_by4)
        Me.gpbed4.Controls.Add(Me.txtby4)
        Me.gpbed4.Controls.Add(Me.txtbx4)
        Me.gpbed4.Controls.Add(Me.lblby4)
        Me.gpbed4.Controls.Add(Me.lblbx4)
        Me.gpbed4.Name = "gpbed4"
        Me.gpbed4.TabStop = False
        '
        'lblunit_bx4
        '
        resources.ApplyResources(Me.lblunit_bx4, "lblunit_bx4")
        Me.lblunit_bx4.Name = "lblunit_bx4"
        '
        'lblunit_by4
        '
        resources.ApplyResources(Me.lblunit_by4, "lblunit_by4")
        Me.lblunit_by4.Name = "lblunit_by4"
        '
        'txtby4
        '
        resources.ApplyResources(Me.txtby4, "txtby4")
        Me.txtby4.Name = "txtby4"
        '
        'txtbx4
        '
        resources.ApplyResources(Me.txtbx4, "txtbx4")
        Me.txtbx4.Name = "txtbx4"
        '
        'lblby4
        '
        resources.ApplyResources(Me.lblby4, "lblby4")
        Me.lblby4.Name = "lblby4"
        '
        'lblbx4
        '
        resources.ApplyResources(Me.lblbx4, "lblbx4")
        Me.lblbx4.Name = "lblbx4"
        '
        'gpbed6
        '
        resources.ApplyResources(Me.gpbed6, "gpbed6")
        Me.gpbed6.Controls.Add(Me.lblunit_bx6)
        Me.gpbed6.Controls.Add(Me.lblunit_by6)
        Me.gpbed6.Controls.Add(Me.txtby6)
        Me.gpbed6.Controls.Add(Me.txtbx6)
        Me.gpbed6.Controls.Add(Me.lblby6)
        Me.gpbed6.Controls.Add(Me.lblbx6)
        Me.gpbed6.Name = "gpbed6"
        Me.gpbed6.TabStop = False
        '
        'lblunit_bx6
        '
        resources.ApplyResources(Me.lblunit_bx6, "lblunit_bx6")
        Me.lblunit_bx6.Name = "lblunit_bx6"
        '
        'lblunit_by6
        '
        resources.ApplyResources(Me.lblunit_by6, "lblunit_by6")
        Me.lblunit_by6.Name = "lblunit_by6"
        '
        'txtby6
        '
        resources.ApplyResources(Me.txtby6, "txtby6")
        Me.txtby6.Name = "txtby6"
        '
        'txtbx6
        '
        resources.ApplyResources(Me.txtbx6, "txtbx6")
        Me.txtbx6.Name = "txtbx6"
        '
        'lblby6
        '
        resources.ApplyResources(Me.lblby6, "lblby6")
        Me.lblby6.Name = "lblby6"
        '
        'lblbx6
        '
        resources.ApplyResources(Me.lblbx6, "lblbx6")
        Me.lblbx6.Name = "lblbx6"
        '
        'lblrcname
        '
        resources.ApplyResources(Me.lblrcname, "lblrcname")
        Me.lblrcname.Name = "lblrcname"
        '
        'lstrcname
        '
        resources.ApplyResources(Me.lstrcname, "lstrcname")
        Me.lstrcname.FormattingEnabled = True
        Me.lstrcname.Name = "lstrcname"
        '
        'lblunit
        '
        resources.ApplyResources(Me.lblunit, "lblunit")
        Me.lblunit.Name = "lblunit"
        '
        'dropunit
        '
        resources.ApplyResources(Me.dropunit, "dropunit")
        Me.dropunit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dropunit.FormattingEnabled = True
        Me.dropunit.Items.AddRange(New Object() {resources.GetString("dropunit.Items"), resources.GetString("dropunit.Items1"), resources.GetString("dropunit.Items2"), resources.GetString("dropunit.Items3")})
        Me.dropunit.Name = "dropunit"
        '
        'btnnewrc
        '
        resources.ApplyResources(Me.btnnewrc, "btnnewrc")
        Me.btnnewrc.Image = My.Resources.Resources.btnsave
        Me.btnnewrc.Name = "btnnewrc"
        Me.btnnewrc.UseVisualStyleBackColor = True
        '
        'btndelrc
        '
        resources.ApplyResources(Me.btndelrc, "btndelrc")
        Me.btndelrc.Image = My.Resources.Resources.btndel
        Me.btndelrc.Name = "btndelrc"
        Me.btndelrc.UseVisualStyleBackColor = True
        '
        'btnapply
        '
        resources.ApplyResources(Me.btnapply, "btnapply")
        Me.btnapply.Image = My.Resources.Resources.mark
        Me.btnapply.Name = "btnapply"
        Me.btnapply.UseVisualStyleBackColor = True
        '
        'FrmSetBedSize
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnapply)
        Me.Controls.Add(Me.btnnewrc)
        Me.Controls.Add(Me.dropunit)
        Me.Controls.Add(Me.lblunit)
        Me.Controls.Add(Me.btndelrc)
        Me.Controls.Add(Me.lstrcname)
        Me.Controls.Add(Me.lblrcname)
        Me.Controls.Add(Me.gpbed6)
        Me.Controls.Add(Me.gpbed4)
        Me.Controls.Add(Me.gpbed2)
        Me.Controls.Add(Me.gpbed1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmSetBedSize"
        Me.gpbed1.ResumeLayout(False)
        Me.gpbed1.PerformLayout()
        Me.gpbed2.ResumeLayout(False)
        Me.gpbed2.PerformLayout()
        Me.gpbed4.ResumeLayout(False)
        Me.gpbed4.PerformLayout()
        Me.gpbed6.ResumeLayout(False)
        Me.gpbed6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents gpbed1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblunit_bx1 As System.Windows.Forms.Label
    Friend WithEvents lblunit_by1 As System.Windows.Forms.Label
    Friend WithEvents txtby1 As System.Windows.Forms.TextBox
    Friend WithEvents txtbx1 As System.Windows.Forms.TextBox
    Friend WithEvents lblby1 As System.Windows.Forms.Label
    Friend WithEvents lblbx1 As System.Windows.Forms.Label
    Friend WithEvents gpbed2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblunit_bx2 As System.Windows.Forms.Label
    Friend WithEvents lblunit_by2 As System.Windows.Forms.Label
    Friend WithEvents txtby2 As System.Windows.Forms.TextBox
    Friend WithEvents txtbx2 As System.Windows.Forms.TextBox
    Friend WithEvents lblby2 As System.Windows.Forms.Label
    Friend WithEvents lblbx2 As System.Windows.Forms.Label
    Friend WithEvents gpbed4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblunit_bx4 As System.Windows.Forms.Label
    Friend WithEvents lblunit_by4 As System.Windows.Forms.Label
    Friend WithEvents txtby4 As System.Windows.Forms.TextBox
    Friend WithEvents txtbx4 As System.Windows.Forms.TextBox
    Friend WithEvents lblby4 As System.Windows.Forms.Label
    Friend WithEvents lblbx4 As System.Windows.Forms.Label
    Friend WithEvents gpbed6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblunit_bx6 As System.Windows.Forms.Label
    Friend WithEvents lblunit_by6 As System.Windows.Forms.Label
    Friend WithEvents txtby6 As System.Windows.Forms.TextBox
    Friend WithEvents txtbx6 As System.Windows.Forms.TextBox
    Friend WithEvents lblby6 As System.Windows.Forms.Label
    Friend WithEvents lblbx6 As System.Windows.Forms.Label
    Friend WithEvents lblrcname As System.Windows.Forms.Label
    Friend WithEvents lstrcname As System.Windows.Forms.ListBox
    Friend WithEvents btndelrc As System.Windows.Forms.Button
    Friend WithEvents lblunit As System.Windows.Forms.Label
    Friend WithEvents dropunit As System.Windows.Forms.ComboBox
    Friend WithEvents btnnewrc As System.Windows.Forms.Button
    Friend WithEvents btnapply As System.Windows.Forms.Button
End Class
