<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optdel = New System.Windows.Forms.RadioButton
        Me.optedit = New System.Windows.Forms.RadioButton
        Me.optcustomize = New System.Windows.Forms.RadioButton
        Me.optmanual = New System.Windows.Forms.RadioButton
        Me.optsamelast = New System.Windows.Forms.RadioButton
        Me.optdefault = New System.Windows.Forms.RadioButton
        Me.optrecord = New System.Windows.Forms.RadioButton
        Me.lblmain = New System.Windows.Forms.Label
        Me.btnok = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.tbWorkFolder = New System.Windows.Forms.TextBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.optdel)
        Me.GroupBox1.Controls.Add(Me.optedit)
        Me.GroupBox1.Controls.Add(Me.optcustomize)
        Me.GroupBox1.Controls.Add(Me.optmanual)
        Me.GroupBox1.Controls.Add(Me.optsamelast)
        Me.GroupBox1.Controls.Add(Me.optdefault)
        Me.GroupBox1.Controls.Add(Me.optrecord)
        Me.GroupBox1.Controls.Add(Me.lblmain)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'optdel
        '
        resources.ApplyResources(Me.optdel, "optdel")
        Me.optdel.Name = "optdel"
        Me.optdel.TabStop = True
        Me.optdel.UseVisualStyleBackColor = True
        '
        'optedit
        '
        resources.ApplyResources(Me.optedit, "optedit")
        Me.optedit.Name = "optedit"
        Me.optedit.TabStop = True
        Me.optedit.UseVisualStyleBackColor = True
        '
        'optcustomize
        '
        resources.ApplyResources(Me.optcustomize, "optcustomize")
        Me.optcustomize.Name = "optcustomize"
        Me.optcustomize.TabStop = True
        Me.optcustomize.UseVisualStyleBackColor = True
        '
        'optmanual
        '
        resources.ApplyResources(Me.optmanual, "optmanual")
        Me.optmanual.Name = "optmanual"
        Me.optmanual.TabStop = True
        Me.optmanual.UseVisualStyleBackColor = True
        '
        'optsamelast
        '
        resources.ApplyResources(Me.optsamelast, "optsamelast")
        Me.optsamelast.Name = "optsamelast"
        Me.optsamelast.TabStop = True
        Me.optsamelast.UseVisualStyleBackColor = True
        '
        'optdefault
        '
        resources.ApplyResources(Me.optdefault, "optdefault")
        Me.optdefault.Name = "optdefault"
        Me.optdefault.TabStop = True
        Me.optdefault.UseVisualStyleBackColor = True
        '
        'optrecord
        '
        resources.ApplyResources(Me.optrecord, "optrecord")
        Me.optrecord.Name = "optrecord"
        Me.optrecord.TabStop = True
        Me.optrecord.UseVisualStyleBackColor = True
        '
        'lblmain
        '
        resources.ApplyResources(Me.lblmain, "lblmain")
        Me.lblmain.Name = "lblmain"
        '
        'btnok
        '
        resources.ApplyResources(Me.btnok, "btnok")
        Me.btnok.Name = "btnok"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog1
        '
        resources.ApplyResources(Me.FolderBrowserDialog1, "FolderBrowserDialog1")
        '
        'tbWorkFolder
        '
        resources.ApplyResources(Me.tbWorkFolder, "tbWorkFolder")
        Me.tbWorkFolder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbWorkFolder.Name = "tbWorkFolder"
        Me.tbWorkFolder.ReadOnly = True
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        '
        'FrmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tbWorkFolder)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optdel As System.Windows.Forms.RadioButton
    Friend WithEvents optedit As System.Windows.Forms.RadioButton
    Friend WithEvents optcustomize As System.Windows.Forms.RadioButton
    Friend WithEvents optmanual As System.Windows.Forms.RadioButton
    Friend WithEvents optsamelast As System.Windows.Forms.RadioButton
    Friend WithEvents optdefault As System.Windows.Forms.RadioButton
    Friend WithEvents optrecord As System.Windows.Forms.RadioButton
    Friend WithEvents lblmain As System.Windows.Forms.Label
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tbWorkFolder As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
