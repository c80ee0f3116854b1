<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExtractBOM
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdToggleBOMview As System.Windows.Forms.Button
	Public WithEvents cmdSelDesc As System.Windows.Forms.Button
	Public WithEvents cmdSelElecV2 As System.Windows.Forms.Button
	Public WithEvents cmdSelUnitV2 As System.Windows.Forms.Button
	Public WithEvents cmdSelValue2 As System.Windows.Forms.Button
	Public WithEvents cmdSelElecV1 As System.Windows.Forms.Button
	Public WithEvents cmdSelUnitV1 As System.Windows.Forms.Button
	Public WithEvents cmdSelValue1 As System.Windows.Forms.Button
	Public WithEvents cmdSelNegTol As System.Windows.Forms.Button
	Public WithEvents cmdSelPosTol As System.Windows.Forms.Button
	Public WithEvents cmdSelPartType As System.Windows.Forms.Button
	Public WithEvents txtColumnDesc As System.Windows.Forms.TextBox
	Public WithEvents txtColumnElecV2 As System.Windows.Forms.TextBox
	Public WithEvents txtColumnUnitV2 As System.Windows.Forms.TextBox
	Public WithEvents txtColumnValue2 As System.Windows.Forms.TextBox
	Public WithEvents txtColumnElecV1 As System.Windows.Forms.TextBox
	Public WithEvents txtColumnUnitV1 As System.Windows.Forms.TextBox
	Public WithEvents txtColumnValue1 As System.Windows.Forms.TextBox
	Public WithEvents txtColumnNegTol As System.Windows.Forms.TextBox
	Public WithEvents txtColumnPosTol As System.Windows.Forms.TextBox
	Public WithEvents txtColumnPartType As System.Windows.Forms.TextBox
	Public WithEvents cmdConsolidateRowRanges As System.Windows.Forms.Button
	Public WithEvents cmdOverwriteRowRanges As System.Windows.Forms.Button
	Public WithEvents cmdAppendRowRanges As System.Windows.Forms.Button
	Public WithEvents txtRowRanges As System.Windows.Forms.TextBox
	Public WithEvents cmdSelFidGrp As System.Windows.Forms.Button
	Public WithEvents cmdSelPkgName As System.Windows.Forms.Button
	Public WithEvents cmdSelAltPartNum As System.Windows.Forms.Button
	Public WithEvents cmdSelPartNum As System.Windows.Forms.Button
	Public WithEvents cmdSelRefDeg As System.Windows.Forms.Button
	Public WithEvents txtColumnFidGrp As System.Windows.Forms.TextBox
	Public WithEvents txtColumnPkgNum As System.Windows.Forms.TextBox
	Public WithEvents txtColumnAltPartNum As System.Windows.Forms.TextBox
	Public WithEvents txtColumnPartNum As System.Windows.Forms.TextBox
	Public WithEvents txtColumnRefDeg As System.Windows.Forms.TextBox
	Public WithEvents lblRangeDesc As System.Windows.Forms.Label
	Public WithEvents lblRangeElecV2 As System.Windows.Forms.Label
	Public WithEvents lblRangeUnitV2 As System.Windows.Forms.Label
	Public WithEvents lblRangeValue2 As System.Windows.Forms.Label
	Public WithEvents lblRangeElecV1 As System.Windows.Forms.Label
	Public WithEvents lblRangeUnitV1 As System.Windows.Forms.Label
	Public WithEvents lblRangeValue1 As System.Windows.Forms.Label
	Public WithEvents lblRangeNegTol As System.Windows.Forms.Label
	Public WithEvents lblRangePosTol As System.Windows.Forms.Label
	Public WithEvents lblRangePartType As System.Windows.Forms.Label
	Public WithEvents lbDescription As System.Windows.Forms.Label
	Public WithEvents lbElecVal2 As System.Windows.Forms.Label
	Public WithEvents lbUnitVal2 As System.Windows.Forms.Label
	Public WithEvents lbValue2 As System.Windows.Forms.Label
	Public WithEvents lbElecVal1 As System.Windows.Forms.Label
	Public WithEvents lbUnitVal1 As System.Windows.Forms.Label
	Public WithEvents lbValue1 As System.Windows.Forms.Label
	Public WithEvents lbNegTolerance As System.Windows.Forms.Label
	Public WithEvents lbPosTolerance As System.Windows.Forms.Label
	Public WithEvents lbPartType As System.Windows.Forms.Label
	Public WithEvents lblRowRanges As System.Windows.Forms.Label
	Public WithEvents lblRangeFidGrp As System.Windows.Forms.Label
	Public WithEvents lblRangePkgName As System.Windows.Forms.Label
	Public WithEvents lblRangeAltPartNum As System.Windows.Forms.Label
	Public WithEvents lblRangePartNum As System.Windows.Forms.Label
	Public WithEvents lblRangeRefDes As System.Windows.Forms.Label
	Public WithEvents lblRanges As System.Windows.Forms.Label
	Public WithEvents lblFiducialGroup As System.Windows.Forms.Label
	Public WithEvents lblPackageName As System.Windows.Forms.Label
	Public WithEvents lblAlternatePartNumber As System.Windows.Forms.Label
	Public WithEvents lblPartNumber As System.Windows.Forms.Label
	Public WithEvents lblColumn As System.Windows.Forms.Label
	Public WithEvents lblReferenceDesignator As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents WebBrowserXLS As System.Windows.Forms.WebBrowser
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblExcelFileName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdSelFidGrp = New System.Windows.Forms.Button
		Me.cmdSelPkgName = New System.Windows.Forms.Button
		Me.cmdSelAltPartNum = New System.Windows.Forms.Button
		Me.cmdSelPartNum = New System.Windows.Forms.Button
		Me.cmdSelRefDeg = New System.Windows.Forms.Button
		Me.txtColumnFidGrp = New System.Windows.Forms.TextBox
		Me.txtColumnPkgNum = New System.Windows.Forms.TextBox
		Me.txtColumnAltPartNum = New System.Windows.Forms.TextBox
		Me.txtColumnPartNum = New System.Windows.Forms.TextBox
		Me.txtColumnRefDeg = New System.Windows.Forms.TextBox
		Me.cmdToggleBOMview = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.cmdSelDesc = New System.Windows.Forms.Button
		Me.cmdSelElecV2 = New System.Windows.Forms.Button
		Me.cmdSelUnitV2 = New System.Windows.Forms.Button
		Me.cmdSelValue2 = New System.Windows.Forms.Button
		Me.cmdSelElecV1 = New System.Windows.Forms.Button
		Me.cmdSelUnitV1 = New System.Windows.Forms.Button
		Me.cmdSelValue1 = New System.Windows.Forms.Button
		Me.cmdSelNegTol = New System.Windows.Forms.Button
		Me.cmdSelPosTol = New System.Windows.Forms.Button
		Me.cmdSelPartType = New System.Windows.Forms.Button
		Me.txtColumnDesc = New System.Windows.Forms.TextBox
		Me.txtColumnElecV2 = New System.Windows.Forms.TextBox
		Me.txtColumnUnitV2 = New System.Windows.Forms.TextBox
		Me.txtColumnValue2 = New System.Windows.Forms.TextBox
		Me.txtColumnElecV1 = New System.Windows.Forms.TextBox
		Me.txtColumnUnitV1 = New System.Windows.Forms.TextBox
		Me.txtColumnValue1 = New System.Windows.Forms.TextBox
		Me.txtColumnNegTol = New System.Windows.Forms.TextBox
		Me.txtColumnPosTol = New System.Windows.Forms.TextBox
		Me.txtColumnPartType = New System.Windows.Forms.TextBox
		Me.cmdConsolidateRowRanges = New System.Windows.Forms.Button
		Me.cmdOverwriteRowRanges = New System.Windows.Forms.Button
		Me.cmdAppendRowRanges = New System.Windows.Forms.Button
		Me.txtRowRanges = New System.Windows.Forms.TextBox
		Me.lblRangeDesc = New System.Windows.Forms.Label
		Me.lblRangeElecV2 = New System.Windows.Forms.Label
		Me.lblRangeUnitV2 = New System.Windows.Forms.Label
		Me.lblRangeValue2 = New System.Windows.Forms.Label
		Me.lblRangeElecV1 = New System.Windows.Forms.Label
		Me.lblRangeUnitV1 = New System.Windows.Forms.Label
		Me.lblRangeValue1 = New System.Windows.Forms.Label
		Me.lblRangeNegTol = New System.Windows.Forms.Label
		Me.lblRangePosTol = New System.Windows.Forms.Label
		Me.lblRangePartType = New System.Windows.Forms.Label
		Me.lbDescription = New System.Windows.Forms.Label
		Me.lbElecVal2 = New System.Windows.Forms.Label
		Me.lbUnitVal2 = New System.Windows.Forms.Label
		Me.lbValue2 = New System.Windows.Forms.Label
		Me.lbElecVal1 = New System.Windows.Forms.Label
		Me.lbUnitVal1 = New System.Windows.Forms.Label
		Me.lbValue1 = New System.Windows.Forms.Label
		Me.lbNegTolerance = New System.Windows.Forms.Label
		Me.lbPosTolerance = New System.Windows.Forms.Label
		Me.lbPartType = New System.Windows.Forms.Label
		Me.lblRowRanges = New System.Windows.Forms.Label
		Me.lblRangeFidGrp = New System.Windows.Forms.Label
		Me.lblRangePkgName = New System.Windows.Forms.Label
		Me.lblRangeAltPartNum = New System.Windows.Forms.Label
		Me.lblRangePartNum = New System.Windows.Forms.Label
		Me.lblRangeRefDes = New System.Windows.Forms.Label
		Me.lblRanges = New System.Windows.Forms.Label
		Me.lblFiducialGroup = New System.Windows.Forms.Label
		Me.lblPackageName = New System.Windows.Forms.Label
		Me.lblAlternatePartNumber = New System.Windows.Forms.Label
		Me.lblPartNumber = New System.Windows.Forms.Label
		Me.lblColumn = New System.Windows.Forms.Label
		Me.lblReferenceDesignator = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.WebBrowserXLS = New System.Windows.Forms.WebBrowser
		Me.cmdOK = New System.Windows.Forms.Button
		Me.lblExcelFileName = New System.Windows.Forms.Label
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdSelFidGrp
		'
		Me.cmdSelFidGrp.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelFidGrp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelFidGrp.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelFidGrp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelFidGrp.Location = New System.Drawing.Point(136, 125)
		Me.cmdSelFidGrp.Name = "cmdSelFidGrp"
		Me.cmdSelFidGrp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelFidGrp.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelFidGrp.TabIndex = 21
		Me.cmdSelFidGrp.Text = ".."
		Me.ToolTip1.SetToolTip(Me.cmdSelFidGrp, "Press to use selected column")
		Me.cmdSelFidGrp.UseVisualStyleBackColor = False
		'
		'cmdSelPkgName
		'
		Me.cmdSelPkgName.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelPkgName.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelPkgName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelPkgName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelPkgName.Location = New System.Drawing.Point(136, 104)
		Me.cmdSelPkgName.Name = "cmdSelPkgName"
		Me.cmdSelPkgName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelPkgName.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelPkgName.TabIndex = 17
		Me.cmdSelPkgName.Text = ".."
		Me.ToolTip1.SetToolTip(Me.cmdSelPkgName, "Press to use selected column")
		Me.cmdSelPkgName.UseVisualStyleBackColor = False
		'
		'cmdSelAltPartNum
		'
		Me.cmdSelAltPartNum.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelAltPartNum.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelAltPartNum.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelAltPartNum.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelAltPartNum.Location = New System.Drawing.Point(136, 83)
		Me.cmdSelAltPartNum.Name = "cmdSelAltPartNum"
		Me.cmdSelAltPartNum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelAltPartNum.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelAltPartNum.TabIndex = 13
		Me.cmdSelAltPartNum.Text = ".."
		Me.ToolTip1.SetToolTip(Me.cmdSelAltPartNum, "Press to use selected column")
		Me.cmdSelAltPartNum.UseVisualStyleBackColor = False
		'
		'cmdSelPartNum
		'
		Me.cmdSelPartNum.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelPartNum.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelPartNum.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelPartNum.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelPartNum.Location = New System.Drawing.Point(136, 62)
		Me.cmdSelPartNum.Name = "cmdSelPartNum"
		Me.cmdSelPartNum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelPartNum.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelPartNum.TabIndex = 9
		Me.cmdSelPartNum.Text = ".."
		Me.ToolTip1.SetToolTip(Me.cmdSelPartNum, "Press to use selected column")
		Me.cmdSelPartNum.UseVisualStyleBackColor = False
		'
		'cmdSelRefDeg
		'
		Me.cmdSelRefDeg.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelRefDeg.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelRefDeg.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelRefDeg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelRefDeg.Location = New System.Drawing.Point(136, 40)
		Me.cmdSelRefDeg.Name = "cmdSelRefDeg"
		Me.cmdSelRefDeg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelRefDeg.Size = New System.Drawing.Size(18, 17)
		Me.cmdSelRefDeg.TabIndex = 5
		Me.cmdSelRefDeg.Text = ".."
		Me.ToolTip1.SetToolTip(Me.cmdSelRefDeg, "Press to use selected column")
		Me.cmdSelRefDeg.UseVisualStyleBackColor = False
		'
		'txtColumnFidGrp
		'
		Me.txtColumnFidGrp.AcceptsReturn = True
		Me.txtColumnFidGrp.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnFidGrp.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnFidGrp.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnFidGrp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnFidGrp.Location = New System.Drawing.Point(112, 124)
		Me.txtColumnFidGrp.MaxLength = 0
		Me.txtColumnFidGrp.Name = "txtColumnFidGrp"
		Me.txtColumnFidGrp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnFidGrp.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnFidGrp.TabIndex = 20
		Me.ToolTip1.SetToolTip(Me.txtColumnFidGrp, "Column for Fiducial Group")
		'
		'txtColumnPkgNum
		'
		Me.txtColumnPkgNum.AcceptsReturn = True
		Me.txtColumnPkgNum.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnPkgNum.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnPkgNum.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnPkgNum.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnPkgNum.Location = New System.Drawing.Point(112, 103)
		Me.txtColumnPkgNum.MaxLength = 0
		Me.txtColumnPkgNum.Name = "txtColumnPkgNum"
		Me.txtColumnPkgNum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnPkgNum.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnPkgNum.TabIndex = 16
		Me.ToolTip1.SetToolTip(Me.txtColumnPkgNum, "Column for Package Name")
		'
		'txtColumnAltPartNum
		'
		Me.txtColumnAltPartNum.AcceptsReturn = True
		Me.txtColumnAltPartNum.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnAltPartNum.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnAltPartNum.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnAltPartNum.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnAltPartNum.Location = New System.Drawing.Point(112, 82)
		Me.txtColumnAltPartNum.MaxLength = 0
		Me.txtColumnAltPartNum.Name = "txtColumnAltPartNum"
		Me.txtColumnAltPartNum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnAltPartNum.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnAltPartNum.TabIndex = 12
		Me.ToolTip1.SetToolTip(Me.txtColumnAltPartNum, "Column for Alt. Part Number")
		'
		'txtColumnPartNum
		'
		Me.txtColumnPartNum.AcceptsReturn = True
		Me.txtColumnPartNum.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnPartNum.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnPartNum.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnPartNum.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnPartNum.Location = New System.Drawing.Point(112, 61)
		Me.txtColumnPartNum.MaxLength = 0
		Me.txtColumnPartNum.Name = "txtColumnPartNum"
		Me.txtColumnPartNum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnPartNum.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnPartNum.TabIndex = 8
		Me.ToolTip1.SetToolTip(Me.txtColumnPartNum, "Column for Part Number")
		'
		'txtColumnRefDeg
		'
		Me.txtColumnRefDeg.AcceptsReturn = True
		Me.txtColumnRefDeg.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnRefDeg.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnRefDeg.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnRefDeg.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnRefDeg.Location = New System.Drawing.Point(112, 38)
		Me.txtColumnRefDeg.MaxLength = 0
		Me.txtColumnRefDeg.Name = "txtColumnRefDeg"
		Me.txtColumnRefDeg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnRefDeg.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnRefDeg.TabIndex = 4
		Me.ToolTip1.SetToolTip(Me.txtColumnRefDeg, "Column for Ref.Deg. ")
		'
		'cmdToggleBOMview
		'
		Me.cmdToggleBOMview.BackColor = System.Drawing.SystemColors.Control
		Me.cmdToggleBOMview.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdToggleBOMview.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdToggleBOMview.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdToggleBOMview.Location = New System.Drawing.Point(212, 457)
		Me.cmdToggleBOMview.Name = "cmdToggleBOMview"
		Me.cmdToggleBOMview.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdToggleBOMview.Size = New System.Drawing.Size(98, 28)
		Me.cmdToggleBOMview.TabIndex = 72
		Me.cmdToggleBOMview.Text = "View Text BOM"
		Me.cmdToggleBOMview.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.cmdSelDesc)
		Me.Frame1.Controls.Add(Me.cmdSelElecV2)
		Me.Frame1.Controls.Add(Me.cmdSelUnitV2)
		Me.Frame1.Controls.Add(Me.cmdSelValue2)
		Me.Frame1.Controls.Add(Me.cmdSelElecV1)
		Me.Frame1.Controls.Add(Me.cmdSelUnitV1)
		Me.Frame1.Controls.Add(Me.cmdSelValue1)
		Me.Frame1.Controls.Add(Me.cmdSelNegTol)
		Me.Frame1.Controls.Add(Me.cmdSelPosTol)
		Me.Frame1.Controls.Add(Me.cmdSelPartType)
		Me.Frame1.Controls.Add(Me.txtColumnDesc)
		Me.Frame1.Controls.Add(Me.txtColumnElecV2)
		Me.Frame1.Controls.Add(Me.txtColumnUnitV2)
		Me.Frame1.Controls.Add(Me.txtColumnValue2)
		Me.Frame1.Controls.Add(Me.txtColumnElecV1)
		Me.Frame1.Controls.Add(Me.txtColumnUnitV1)
		Me.Frame1.Controls.Add(Me.txtColumnValue1)
		Me.Frame1.Controls.Add(Me.txtColumnNegTol)
		Me.Frame1.Controls.Add(Me.txtColumnPosTol)
		Me.Frame1.Controls.Add(Me.txtColumnPartType)
		Me.Frame1.Controls.Add(Me.cmdConsolidateRowRanges)
		Me.Frame1.Controls.Add(Me.cmdOverwriteRowRanges)
		Me.Frame1.Controls.Add(Me.cmdAppendRowRanges)
		Me.Frame1.Controls.Add(Me.txtRowRanges)
		Me.Frame1.Controls.Add(Me.cmdSelFidGrp)
		Me.Frame1.Controls.Add(Me.cmdSelPkgName)
		Me.Frame1.Controls.Add(Me.cmdSelAltPartNum)
		Me.Frame1.Controls.Add(Me.cmdSelPartNum)
		Me.Frame1.Controls.Add(Me.cmdSelRefDeg)
		Me.Frame1.Controls.Add(Me.txtColumnFidGrp)
		Me.Frame1.Controls.Add(Me.txtColumnPkgNum)
		Me.Frame1.Controls.Add(Me.txtColumnAltPartNum)
		Me.Frame1.Controls.Add(Me.txtColumnPartNum)
		Me.Frame1.Controls.Add(Me.txtColumnRefDeg)
		Me.Frame1.Controls.Add(Me.lblRangeDesc)
		Me.Frame1.Controls.Add(Me.lblRangeElecV2)
		Me.Frame1.Controls.Add(Me.lblRangeUnitV2)
		Me.Frame1.Controls.Add(Me.lblRangeValue2)
		Me.Frame1.Controls.Add(Me.lblRangeElecV1)
		Me.Frame1.Controls.Add(Me.lblRangeUnitV1)
		Me.Frame1.Controls.Add(Me.lblRangeValue1)
		Me.Frame1.Controls.Add(Me.lblRangeNegTol)
		Me.Frame1.Controls.Add(Me.lblRangePosTol)
		Me.Frame1.Controls.Add(Me.lblRangePartType)
		Me.Frame1.Controls.Add(Me.lbDescription)
		Me.Frame1.Controls.Add(Me.lbElecVal2)
		Me.Frame1.Controls.Add(Me.lbUnitVal2)
		Me.Frame1.Controls.Add(Me.lbValue2)
		Me.Frame1.Controls.Add(Me.lbElecVal1)
		Me.Frame1.Controls.Add(Me.lbUnitVal1)
		Me.Frame1.Controls.Add(Me.lbValue1)
		Me.Frame1.Controls.Add(Me.lbNegTolerance)
		Me.Frame1.Controls.Add(Me.lbPosTolerance)
		Me.Frame1.Controls.Add(Me.lbPartType)
		Me.Frame1.Controls.Add(Me.lblRowRanges)
		Me.Frame1.Controls.Add(Me.lblRangeFidGrp)
		Me.Frame1.Controls.Add(Me.lblRangePkgName)
		Me.Frame1.Controls.Add(Me.lblRangeAltPartNum)
		Me.Frame1.Controls.Add(Me.lblRangePartNum)
		Me.Frame1.Controls.Add(Me.lblRangeRefDes)
		Me.Frame1.Controls.Add(Me.lblRanges)
		Me.Frame1.Controls.Add(Me.lblFiducialGroup)
		Me.Frame1.Controls.Add(Me.lblPackageName)
		Me.Frame1.Controls.Add(Me.lblAlternatePartNumber)
		Me.Frame1.Controls.Add(Me.lblPartNumber)
		Me.Frame1.Controls.Add(Me.lblColumn)
		Me.Frame1.Controls.Add(Me.lblReferenceDesignator)
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(308, 448)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		'
		'cmdSelDesc
		'
		Me.cmdSelDesc.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelDesc.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelDesc.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelDesc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelDesc.Location = New System.Drawing.Point(136, 335)
		Me.cmdSelDesc.Name = "cmdSelDesc"
		Me.cmdSelDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelDesc.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelDesc.TabIndex = 61
		Me.cmdSelDesc.Text = ".."
		Me.cmdSelDesc.UseVisualStyleBackColor = False
		'
		'cmdSelElecV2
		'
		Me.cmdSelElecV2.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelElecV2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelElecV2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelElecV2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelElecV2.Location = New System.Drawing.Point(136, 314)
		Me.cmdSelElecV2.Name = "cmdSelElecV2"
		Me.cmdSelElecV2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelElecV2.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelElecV2.TabIndex = 57
		Me.cmdSelElecV2.Text = ".."
		Me.cmdSelElecV2.UseVisualStyleBackColor = False
		'
		'cmdSelUnitV2
		'
		Me.cmdSelUnitV2.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelUnitV2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelUnitV2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelUnitV2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelUnitV2.Location = New System.Drawing.Point(136, 293)
		Me.cmdSelUnitV2.Name = "cmdSelUnitV2"
		Me.cmdSelUnitV2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelUnitV2.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelUnitV2.TabIndex = 53
		Me.cmdSelUnitV2.Text = ".."
		Me.cmdSelUnitV2.UseVisualStyleBackColor = False
		'
		'cmdSelValue2
		'
		Me.cmdSelValue2.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelValue2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelValue2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelValue2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelValue2.Location = New System.Drawing.Point(136, 272)
		Me.cmdSelValue2.Name = "cmdSelValue2"
		Me.cmdSelValue2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelValue2.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelValue2.TabIndex = 49
		Me.cmdSelValue2.Text = ".."
		Me.cmdSelValue2.UseVisualStyleBackColor = False
		'
		'cmdSelElecV1
		'
		Me.cmdSelElecV1.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelElecV1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelElecV1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelElecV1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelElecV1.Location = New System.Drawing.Point(136, 251)
		Me.cmdSelElecV1.Name = "cmdSelElecV1"
		Me.cmdSelElecV1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelElecV1.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelElecV1.TabIndex = 45
		Me.cmdSelElecV1.Text = ".."
		Me.cmdSelElecV1.UseVisualStyleBackColor = False
		'
		'cmdSelUnitV1
		'
		Me.cmdSelUnitV1.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelUnitV1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelUnitV1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelUnitV1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelUnitV1.Location = New System.Drawing.Point(136, 230)
		Me.cmdSelUnitV1.Name = "cmdSelUnitV1"
		Me.cmdSelUnitV1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelUnitV1.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelUnitV1.TabIndex = 41
		Me.cmdSelUnitV1.Text = ".."
		Me.cmdSelUnitV1.UseVisualStyleBackColor = False
		'
		'cmdSelValue1
		'
		Me.cmdSelValue1.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelValue1.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelValue1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelValue1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelValue1.Location = New System.Drawing.Point(136, 209)
		Me.cmdSelValue1.Name = "cmdSelValue1"
		Me.cmdSelValue1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelValue1.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelValue1.TabIndex = 37
		Me.cmdSelValue1.Text = ".."
		Me.cmdSelValue1.UseVisualStyleBackColor = False
		'
		'cmdSelNegTol
		'
		Me.cmdSelNegTol.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelNegTol.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelNegTol.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelNegTol.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelNegTol.Location = New System.Drawing.Point(136, 188)
		Me.cmdSelNegTol.Name = "cmdSelNegTol"
		Me.cmdSelNegTol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelNegTol.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelNegTol.TabIndex = 33
		Me.cmdSelNegTol.Text = ".."
		Me.cmdSelNegTol.UseVisualStyleBackColor = False
		'
		'cmdSelPosTol
		'
		Me.cmdSelPosTol.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelPosTol.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelPosTol.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelPosTol.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelPosTol.Location = New System.Drawing.Point(136, 167)
		Me.cmdSelPosTol.Name = "cmdSelPosTol"
		Me.cmdSelPosTol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelPosTol.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelPosTol.TabIndex = 29
		Me.cmdSelPosTol.Text = ".."
		Me.cmdSelPosTol.UseVisualStyleBackColor = False
		'
		'cmdSelPartType
		'
		Me.cmdSelPartType.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSelPartType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSelPartType.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSelPartType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSelPartType.Location = New System.Drawing.Point(136, 146)
		Me.cmdSelPartType.Name = "cmdSelPartType"
		Me.cmdSelPartType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSelPartType.Size = New System.Drawing.Size(17, 17)
		Me.cmdSelPartType.TabIndex = 25
		Me.cmdSelPartType.Text = ".."
		Me.cmdSelPartType.UseVisualStyleBackColor = False
		'
		'txtColumnDesc
		'
		Me.txtColumnDesc.AcceptsReturn = True
		Me.txtColumnDesc.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnDesc.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnDesc.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnDesc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnDesc.Location = New System.Drawing.Point(112, 334)
		Me.txtColumnDesc.MaxLength = 0
		Me.txtColumnDesc.Name = "txtColumnDesc"
		Me.txtColumnDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnDesc.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnDesc.TabIndex = 60
		'
		'txtColumnElecV2
		'
		Me.txtColumnElecV2.AcceptsReturn = True
		Me.txtColumnElecV2.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnElecV2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnElecV2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnElecV2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnElecV2.Location = New System.Drawing.Point(112, 313)
		Me.txtColumnElecV2.MaxLength = 0
		Me.txtColumnElecV2.Name = "txtColumnElecV2"
		Me.txtColumnElecV2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnElecV2.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnElecV2.TabIndex = 56
		'
		'txtColumnUnitV2
		'
		Me.txtColumnUnitV2.AcceptsReturn = True
		Me.txtColumnUnitV2.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnUnitV2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnUnitV2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnUnitV2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnUnitV2.Location = New System.Drawing.Point(112, 292)
		Me.txtColumnUnitV2.MaxLength = 0
		Me.txtColumnUnitV2.Name = "txtColumnUnitV2"
		Me.txtColumnUnitV2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnUnitV2.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnUnitV2.TabIndex = 52
		'
		'txtColumnValue2
		'
		Me.txtColumnValue2.AcceptsReturn = True
		Me.txtColumnValue2.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnValue2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnValue2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnValue2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnValue2.Location = New System.Drawing.Point(112, 271)
		Me.txtColumnValue2.MaxLength = 0
		Me.txtColumnValue2.Name = "txtColumnValue2"
		Me.txtColumnValue2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnValue2.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnValue2.TabIndex = 48
		'
		'txtColumnElecV1
		'
		Me.txtColumnElecV1.AcceptsReturn = True
		Me.txtColumnElecV1.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnElecV1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnElecV1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnElecV1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnElecV1.Location = New System.Drawing.Point(112, 250)
		Me.txtColumnElecV1.MaxLength = 0
		Me.txtColumnElecV1.Name = "txtColumnElecV1"
		Me.txtColumnElecV1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnElecV1.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnElecV1.TabIndex = 44
		'
		'txtColumnUnitV1
		'
		Me.txtColumnUnitV1.AcceptsReturn = True
		Me.txtColumnUnitV1.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnUnitV1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnUnitV1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnUnitV1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnUnitV1.Location = New System.Drawing.Point(112, 229)
		Me.txtColumnUnitV1.MaxLength = 0
		Me.txtColumnUnitV1.Name = "txtColumnUnitV1"
		Me.txtColumnUnitV1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnUnitV1.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnUnitV1.TabIndex = 40
		'
		'txtColumnValue1
		'
		Me.txtColumnValue1.AcceptsReturn = True
		Me.txtColumnValue1.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnValue1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnValue1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnValue1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnValue1.Location = New System.Drawing.Point(112, 208)
		Me.txtColumnValue1.MaxLength = 0
		Me.txtColumnValue1.Name = "txtColumnValue1"
		Me.txtColumnValue1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnValue1.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnValue1.TabIndex = 36
		'
		'txtColumnNegTol
		'
		Me.txtColumnNegTol.AcceptsReturn = True
		Me.txtColumnNegTol.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnNegTol.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnNegTol.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnNegTol.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnNegTol.Location = New System.Drawing.Point(112, 187)
		Me.txtColumnNegTol.MaxLength = 0
		Me.txtColumnNegTol.Name = "txtColumnNegTol"
		Me.txtColumnNegTol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnNegTol.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnNegTol.TabIndex = 32
		'
		'txtColumnPosTol
		'
		Me.txtColumnPosTol.AcceptsReturn = True
		Me.txtColumnPosTol.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnPosTol.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnPosTol.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnPosTol.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnPosTol.Location = New System.Drawing.Point(112, 166)
		Me.txtColumnPosTol.MaxLength = 0
		Me.txtColumnPosTol.Name = "txtColumnPosTol"
		Me.txtColumnPosTol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnPosTol.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnPosTol.TabIndex = 28
		'
		'txtColumnPartType
		'
		Me.txtColumnPartType.AcceptsReturn = True
		Me.txtColumnPartType.BackColor = System.Drawing.SystemColors.Window
		Me.txtColumnPartType.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtColumnPartType.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtColumnPartType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtColumnPartType.Location = New System.Drawing.Point(112, 145)
		Me.txtColumnPartType.MaxLength = 0
		Me.txtColumnPartType.Name = "txtColumnPartType"
		Me.txtColumnPartType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtColumnPartType.Size = New System.Drawing.Size(25, 20)
		Me.txtColumnPartType.TabIndex = 24
		'
		'cmdConsolidateRowRanges
		'
		Me.cmdConsolidateRowRanges.BackColor = System.Drawing.SystemColors.Control
		Me.cmdConsolidateRowRanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdConsolidateRowRanges.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdConsolidateRowRanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdConsolidateRowRanges.Location = New System.Drawing.Point(225, 412)
		Me.cmdConsolidateRowRanges.Name = "cmdConsolidateRowRanges"
		Me.cmdConsolidateRowRanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdConsolidateRowRanges.Size = New System.Drawing.Size(73, 24)
		Me.cmdConsolidateRowRanges.TabIndex = 67
		Me.cmdConsolidateRowRanges.Text = "Consolidate"
		Me.cmdConsolidateRowRanges.UseVisualStyleBackColor = False
		'
		'cmdOverwriteRowRanges
		'
		Me.cmdOverwriteRowRanges.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOverwriteRowRanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOverwriteRowRanges.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOverwriteRowRanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOverwriteRowRanges.Location = New System.Drawing.Point(161, 412)
		Me.cmdOverwriteRowRanges.Name = "cmdOverwriteRowRanges"
		Me.cmdOverwriteRowRanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOverwriteRowRanges.Size = New System.Drawing.Size(65, 24)
		Me.cmdOverwriteRowRanges.TabIndex = 66
		Me.cmdOverwriteRowRanges.Text = "Overwrite"
		Me.cmdOverwriteRowRanges.UseVisualStyleBackColor = False
		'
		'cmdAppendRowRanges
		'
		Me.cmdAppendRowRanges.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAppendRowRanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAppendRowRanges.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAppendRowRanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAppendRowRanges.Location = New System.Drawing.Point(97, 412)
		Me.cmdAppendRowRanges.Name = "cmdAppendRowRanges"
		Me.cmdAppendRowRanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAppendRowRanges.Size = New System.Drawing.Size(65, 24)
		Me.cmdAppendRowRanges.TabIndex = 65
		Me.cmdAppendRowRanges.Text = "Append"
		Me.cmdAppendRowRanges.UseVisualStyleBackColor = False
		'
		'txtRowRanges
		'
		Me.txtRowRanges.AcceptsReturn = True
		Me.txtRowRanges.BackColor = System.Drawing.SystemColors.Window
		Me.txtRowRanges.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtRowRanges.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtRowRanges.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtRowRanges.Location = New System.Drawing.Point(96, 369)
		Me.txtRowRanges.MaxLength = 0
		Me.txtRowRanges.Multiline = True
		Me.txtRowRanges.Name = "txtRowRanges"
		Me.txtRowRanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtRowRanges.Size = New System.Drawing.Size(200, 44)
		Me.txtRowRanges.TabIndex = 64
		'
		'lblRangeDesc
		'
		Me.lblRangeDesc.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeDesc.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeDesc.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeDesc.ForeColor = System.Drawing.Color.Navy
		Me.lblRangeDesc.Location = New System.Drawing.Point(160, 334)
		Me.lblRangeDesc.Name = "lblRangeDesc"
		Me.lblRangeDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeDesc.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeDesc.TabIndex = 62
		Me.lblRangeDesc.Text = "Range_DES"
		'
		'lblRangeElecV2
		'
		Me.lblRangeElecV2.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeElecV2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeElecV2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeElecV2.ForeColor = System.Drawing.Color.Navy
		Me.lblRangeElecV2.Location = New System.Drawing.Point(160, 313)
		Me.lblRangeElecV2.Name = "lblRangeElecV2"
		Me.lblRangeElecV2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeElecV2.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeElecV2.TabIndex = 58
		Me.lblRangeElecV2.Text = "Range_EV2"
		'
		'lblRangeUnitV2
		'
		Me.lblRangeUnitV2.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeUnitV2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeUnitV2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeUnitV2.ForeColor = System.Drawing.Color.Navy
		Me.lblRangeUnitV2.Location = New System.Drawing.Point(160, 292)
		Me.lblRangeUnitV2.Name = "lblRangeUnitV2"
		Me.lblRangeUnitV2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeUnitV2.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeUnitV2.TabIndex = 54
		Me.lblRangeUnitV2.Text = "Range_UV2"
		'
		'lblRangeValue2
		'
		Me.lblRangeValue2.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeValue2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeValue2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeValue2.ForeColor = System.Drawing.Color.Navy
		Me.lblRangeValue2.Location = New System.Drawing.Point(160, 271)
		Me.lblRangeValue2.Name = "lblRangeValue2"
		Me.lblRangeValue2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeValue2.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeValue2.TabIndex = 50
		Me.lblRangeValue2.Text = "Range_V2"
		'
		'lblRangeElecV1
		'
		Me.lblRangeElecV1.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeElecV1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeElecV1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeElecV1.ForeColor = System.Drawing.Color.Navy
		Me.lblRangeElecV1.Location = New System.Drawing.Point(160, 250)
		Me.lblRangeElecV1.Name = "lblRangeElecV1"
		Me.lblRangeElecV1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeElecV1.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeElecV1.TabIndex = 46
		Me.lblRangeElecV1.Text = "Range_EV1"
		'
		'lblRangeUnitV1
		'
		Me.lblRangeUnitV1.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeUnitV1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeUnitV1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeUnitV1.ForeColor = System.Drawing.Color.Navy
		Me.lblRangeUnitV1.Location = New System.Drawing.Point(160, 229)
		Me.lblRangeUnitV1.Name = "lblRangeUnitV1"
		Me.lblRangeUnitV1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeUnitV1.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeUnitV1.TabIndex = 42
		Me.lblRangeUnitV1.Text = "Range_UV1"
		'
		'lblRangeValue1
		'
		Me.lblRangeValue1.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeValue1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeValue1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeValue1.ForeColor = System.Drawing.Color.Navy
		Me.lblRangeValue1.Location = New System.Drawing.Point(160, 208)
		Me.lblRangeValue1.Name = "lblRangeValue1"
		Me.lblRangeValue1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeValue1.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeValue1.TabIndex = 38
		Me.lblRangeValue1.Text = "Range_V1"
		'
		'lblRangeNegTol
		'
		Me.lblRangeNegTol.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeNegTol.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeNegTol.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeNegTol.ForeColor = System.Drawing.Color.Navy
		Me.lblRangeNegTol.Location = New System.Drawing.Point(160, 187)
		Me.lblRangeNegTol.Name = "lblRangeNegTol"
		Me.lblRangeNegTol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeNegTol.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeNegTol.TabIndex = 34
		Me.lblRangeNegTol.Text = "Range_NTOL"
		'
		'lblRangePosTol
		'
		Me.lblRangePosTol.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangePosTol.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangePosTol.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangePosTol.ForeColor = System.Drawing.Color.Navy
		Me.lblRangePosTol.Location = New System.Drawing.Point(160, 166)
		Me.lblRangePosTol.Name = "lblRangePosTol"
		Me.lblRangePosTol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangePosTol.Size = New System.Drawing.Size(137, 17)
		Me.lblRangePosTol.TabIndex = 30
		Me.lblRangePosTol.Text = "Range_PTOL"
		'
		'lblRangePartType
		'
		Me.lblRangePartType.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangePartType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangePartType.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangePartType.ForeColor = System.Drawing.Color.Navy
		Me.lblRangePartType.Location = New System.Drawing.Point(160, 145)
		Me.lblRangePartType.Name = "lblRangePartType"
		Me.lblRangePartType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangePartType.Size = New System.Drawing.Size(137, 17)
		Me.lblRangePartType.TabIndex = 26
		Me.lblRangePartType.Text = "Range_PT"
		'
		'lbDescription
		'
		Me.lbDescription.BackColor = System.Drawing.SystemColors.Control
		Me.lbDescription.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbDescription.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbDescription.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbDescription.Location = New System.Drawing.Point(8, 334)
		Me.lbDescription.Name = "lbDescription"
		Me.lbDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbDescription.Size = New System.Drawing.Size(100, 17)
		Me.lbDescription.TabIndex = 59
		Me.lbDescription.Text = "Descriptions"
		'
		'lbElecVal2
		'
		Me.lbElecVal2.BackColor = System.Drawing.SystemColors.Control
		Me.lbElecVal2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbElecVal2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbElecVal2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbElecVal2.Location = New System.Drawing.Point(8, 313)
		Me.lbElecVal2.Name = "lbElecVal2"
		Me.lbElecVal2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbElecVal2.Size = New System.Drawing.Size(100, 17)
		Me.lbElecVal2.TabIndex = 55
		Me.lbElecVal2.Text = "Electrical Val (V2)"
		'
		'lbUnitVal2
		'
		Me.lbUnitVal2.BackColor = System.Drawing.SystemColors.Control
		Me.lbUnitVal2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbUnitVal2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbUnitVal2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbUnitVal2.Location = New System.Drawing.Point(8, 292)
		Me.lbUnitVal2.Name = "lbUnitVal2"
		Me.lbUnitVal2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbUnitVal2.Size = New System.Drawing.Size(100, 17)
		Me.lbUnitVal2.TabIndex = 51
		Me.lbUnitVal2.Text = "Unit Val (V2)"
		'
		'lbValue2
		'
		Me.lbValue2.BackColor = System.Drawing.SystemColors.Control
		Me.lbValue2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbValue2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbValue2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbValue2.Location = New System.Drawing.Point(8, 271)
		Me.lbValue2.Name = "lbValue2"
		Me.lbValue2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbValue2.Size = New System.Drawing.Size(100, 17)
		Me.lbValue2.TabIndex = 47
		Me.lbValue2.Text = "Value 2"
		'
		'lbElecVal1
		'
		Me.lbElecVal1.BackColor = System.Drawing.SystemColors.Control
		Me.lbElecVal1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbElecVal1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbElecVal1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbElecVal1.Location = New System.Drawing.Point(8, 250)
		Me.lbElecVal1.Name = "lbElecVal1"
		Me.lbElecVal1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbElecVal1.Size = New System.Drawing.Size(100, 17)
		Me.lbElecVal1.TabIndex = 43
		Me.lbElecVal1.Text = "Electrical Val (V1)"
		'
		'lbUnitVal1
		'
		Me.lbUnitVal1.BackColor = System.Drawing.SystemColors.Control
		Me.lbUnitVal1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbUnitVal1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbUnitVal1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbUnitVal1.Location = New System.Drawing.Point(8, 229)
		Me.lbUnitVal1.Name = "lbUnitVal1"
		Me.lbUnitVal1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbUnitVal1.Size = New System.Drawing.Size(100, 17)
		Me.lbUnitVal1.TabIndex = 39
		Me.lbUnitVal1.Text = "Unit Val (V1)"
		'
		'lbValue1
		'
		Me.lbValue1.BackColor = System.Drawing.SystemColors.Control
		Me.lbValue1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbValue1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbValue1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbValue1.Location = New System.Drawing.Point(8, 208)
		Me.lbValue1.Name = "lbValue1"
		Me.lbValue1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbValue1.Size = New System.Drawing.Size(100, 17)
		Me.lbValue1.TabIndex = 35
		Me.lbValue1.Text = "Value 1"
		'
		'lbNegTolerance
		'
		Me.lbNegTolerance.BackColor = System.Drawing.SystemColors.Control
		Me.lbNegTolerance.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbNegTolerance.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbNegTolerance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbNegTolerance.Location = New System.Drawing.Point(8, 187)
		Me.lbNegTolerance.Name = "lbNegTolerance"
		Me.lbNegTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbNegTolerance.Size = New System.Drawing.Size(100, 17)
		Me.lbNegTolerance.TabIndex = 31
		Me.lbNegTolerance.Text = "Neg. Tolerance"
		'
		'lbPosTolerance
		'
		Me.lbPosTolerance.BackColor = System.Drawing.SystemColors.Control
		Me.lbPosTolerance.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbPosTolerance.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbPosTolerance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbPosTolerance.Location = New System.Drawing.Point(8, 166)
		Me.lbPosTolerance.Name = "lbPosTolerance"
		Me.lbPosTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbPosTolerance.Size = New System.Drawing.Size(100, 17)
		Me.lbPosTolerance.TabIndex = 27
		Me.lbPosTolerance.Text = "Pos. Tolerance"
		'
		'lbPartType
		'
		Me.lbPartType.BackColor = System.Drawing.SystemColors.Control
		Me.lbPartType.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbPartType.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbPartType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbPartType.Location = New System.Drawing.Point(8, 145)
		Me.lbPartType.Name = "lbPartType"
		Me.lbPartType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbPartType.Size = New System.Drawing.Size(100, 17)
		Me.lbPartType.TabIndex = 23
		Me.lbPartType.Text = "Part Type"
		'
		'lblRowRanges
		'
		Me.lblRowRanges.BackColor = System.Drawing.SystemColors.Control
		Me.lblRowRanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRowRanges.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRowRanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRowRanges.Location = New System.Drawing.Point(8, 369)
		Me.lblRowRanges.Name = "lblRowRanges"
		Me.lblRowRanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRowRanges.Size = New System.Drawing.Size(89, 17)
		Me.lblRowRanges.TabIndex = 63
		Me.lblRowRanges.Text = "Row Range(s)"
		'
		'lblRangeFidGrp
		'
		Me.lblRangeFidGrp.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeFidGrp.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeFidGrp.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeFidGrp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblRangeFidGrp.Location = New System.Drawing.Point(160, 124)
		Me.lblRangeFidGrp.Name = "lblRangeFidGrp"
		Me.lblRangeFidGrp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeFidGrp.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeFidGrp.TabIndex = 22
		Me.lblRangeFidGrp.Text = "Range_FID"
		'
		'lblRangePkgName
		'
		Me.lblRangePkgName.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangePkgName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangePkgName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangePkgName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblRangePkgName.Location = New System.Drawing.Point(160, 103)
		Me.lblRangePkgName.Name = "lblRangePkgName"
		Me.lblRangePkgName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangePkgName.Size = New System.Drawing.Size(137, 17)
		Me.lblRangePkgName.TabIndex = 18
		Me.lblRangePkgName.Text = "Range_PKG"
		'
		'lblRangeAltPartNum
		'
		Me.lblRangeAltPartNum.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeAltPartNum.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeAltPartNum.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeAltPartNum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblRangeAltPartNum.Location = New System.Drawing.Point(160, 82)
		Me.lblRangeAltPartNum.Name = "lblRangeAltPartNum"
		Me.lblRangeAltPartNum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeAltPartNum.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeAltPartNum.TabIndex = 14
		Me.lblRangeAltPartNum.Text = "Range_APN"
		'
		'lblRangePartNum
		'
		Me.lblRangePartNum.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangePartNum.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangePartNum.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangePartNum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblRangePartNum.Location = New System.Drawing.Point(160, 61)
		Me.lblRangePartNum.Name = "lblRangePartNum"
		Me.lblRangePartNum.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangePartNum.Size = New System.Drawing.Size(137, 17)
		Me.lblRangePartNum.TabIndex = 10
		Me.lblRangePartNum.Text = "Range_PN"
		'
		'lblRangeRefDes
		'
		Me.lblRangeRefDes.BackColor = System.Drawing.SystemColors.Control
		Me.lblRangeRefDes.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRangeRefDes.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRangeRefDes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblRangeRefDes.Location = New System.Drawing.Point(160, 40)
		Me.lblRangeRefDes.Name = "lblRangeRefDes"
		Me.lblRangeRefDes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRangeRefDes.Size = New System.Drawing.Size(137, 17)
		Me.lblRangeRefDes.TabIndex = 6
		Me.lblRangeRefDes.Text = "Range_RD"
		'
		'lblRanges
		'
		Me.lblRanges.BackColor = System.Drawing.SystemColors.Control
		Me.lblRanges.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRanges.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRanges.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRanges.Location = New System.Drawing.Point(160, 16)
		Me.lblRanges.Name = "lblRanges"
		Me.lblRanges.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRanges.Size = New System.Drawing.Size(97, 17)
		Me.lblRanges.TabIndex = 2
		Me.lblRanges.Text = "Selected Ranges"
		'
		'lblFiducialGroup
		'
		Me.lblFiducialGroup.BackColor = System.Drawing.SystemColors.Control
		Me.lblFiducialGroup.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFiducialGroup.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFiducialGroup.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFiducialGroup.Location = New System.Drawing.Point(8, 124)
		Me.lblFiducialGroup.Name = "lblFiducialGroup"
		Me.lblFiducialGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFiducialGroup.Size = New System.Drawing.Size(100, 17)
		Me.lblFiducialGroup.TabIndex = 19
		Me.lblFiducialGroup.Text = "Fiducial Group"
		'
		'lblPackageName
		'
		Me.lblPackageName.BackColor = System.Drawing.SystemColors.Control
		Me.lblPackageName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPackageName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPackageName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPackageName.Location = New System.Drawing.Point(8, 103)
		Me.lblPackageName.Name = "lblPackageName"
		Me.lblPackageName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPackageName.Size = New System.Drawing.Size(100, 17)
		Me.lblPackageName.TabIndex = 15
		Me.lblPackageName.Text = "Package Name"
		'
		'lblAlternatePartNumber
		'
		Me.lblAlternatePartNumber.BackColor = System.Drawing.SystemColors.Control
		Me.lblAlternatePartNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAlternatePartNumber.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAlternatePartNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblAlternatePartNumber.Location = New System.Drawing.Point(8, 82)
		Me.lblAlternatePartNumber.Name = "lblAlternatePartNumber"
		Me.lblAlternatePartNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAlternatePartNumber.Size = New System.Drawing.Size(100, 17)
		Me.lblAlternatePartNumber.TabIndex = 11
		Me.lblAlternatePartNumber.Text = "Alt. Part Number"
		'
		'lblPartNumber
		'
		Me.lblPartNumber.BackColor = System.Drawing.SystemColors.Control
		Me.lblPartNumber.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPartNumber.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPartNumber.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPartNumber.Location = New System.Drawing.Point(8, 61)
		Me.lblPartNumber.Name = "lblPartNumber"
		Me.lblPartNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPartNumber.Size = New System.Drawing.Size(100, 17)
		Me.lblPartNumber.TabIndex = 7
		Me.lblPartNumber.Text = "Part Number"
		'
		'lblColumn
		'
		Me.lblColumn.BackColor = System.Drawing.SystemColors.Control
		Me.lblColumn.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblColumn.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblColumn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblColumn.Location = New System.Drawing.Point(110, 16)
		Me.lblColumn.Name = "lblColumn"
		Me.lblColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblColumn.Size = New System.Drawing.Size(41, 17)
		Me.lblColumn.TabIndex = 1
		Me.lblColumn.Text = "Column"
		'
		'lblReferenceDesignator
		'
		Me.lblReferenceDesignator.BackColor = System.Drawing.SystemColors.Control
		Me.lblReferenceDesignator.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblReferenceDesignator.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblReferenceDesignator.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblReferenceDesignator.Location = New System.Drawing.Point(8, 40)
		Me.lblReferenceDesignator.Name = "lblReferenceDesignator"
		Me.lblReferenceDesignator.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblReferenceDesignator.Size = New System.Drawing.Size(100, 17)
		Me.lblReferenceDesignator.TabIndex = 3
		Me.lblReferenceDesignator.Text = "Ref. Designator"
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(114, 457)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(98, 28)
		Me.cmdCancel.TabIndex = 71
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'WebBrowserXLS
		'
		Me.WebBrowserXLS.Location = New System.Drawing.Point(325, 32)
		Me.WebBrowserXLS.Name = "WebBrowserXLS"
		Me.WebBrowserXLS.Size = New System.Drawing.Size(427, 453)
		Me.WebBrowserXLS.TabIndex = 69
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(16, 457)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(98, 28)
		Me.cmdOK.TabIndex = 70
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'lblExcelFileName
		'
		Me.lblExcelFileName.BackColor = System.Drawing.SystemColors.Control
		Me.lblExcelFileName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblExcelFileName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblExcelFileName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblExcelFileName.Location = New System.Drawing.Point(332, 8)
		Me.lblExcelFileName.Name = "lblExcelFileName"
		Me.lblExcelFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblExcelFileName.Size = New System.Drawing.Size(417, 17)
		Me.lblExcelFileName.TabIndex = 68
		Me.lblExcelFileName.Text = "Excel File Name"
		'
		'FrmExtractBOM
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(760, 499)
		Me.Controls.Add(Me.cmdToggleBOMview)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.WebBrowserXLS)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lblExcelFileName)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Location = New System.Drawing.Point(4, 23)
		Me.MinimizeBox = False
		Me.Name = "FrmExtractBOM"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Select BOM from Excel File"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
