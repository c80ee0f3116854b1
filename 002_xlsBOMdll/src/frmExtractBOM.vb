Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

Friend Class FrmExtractBOM

#Region "Private Constants and Member Variables"
	Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer) As Integer
	Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
	Private Declare Function GetRunningObjectTable Lib "ole32.dll" (ByVal reserved As Integer, ByRef prot As IRunningObjectTable) As Integer
	Private Declare Unicode Function CreateItemMoniker Lib "ole32.dll" (ByVal lpszDelim As String, ByVal lpszItem As String, ByRef ppmk As IMoniker) As Integer
	Private Declare Function CreateBindCtx Lib "ole32.dll" (ByVal reserved As Integer, ByRef ppbc As IBindCtx) As Integer
	''' <summary>
	''' Edit-control style that makes the box convert typed letters to upper case.
	''' </summary>
	Private Const ES_UPPERCASE As Integer = &H8S
	''' <summary>
	''' Index of the window style for GetWindowLong and SetWindowLong.
	''' </summary>
	Private Const GWL_STYLE As Short = (- 16)
	Private Const gstrEXT_XLSX As String = "XLSX"
    Private Const gstrEXT_XLS As String = "XLS"
    Private Const gstrEXT_CSV As String = "CSV"
	Private Const gstrEXT_TXT As String = "txt"
	Private Const gstrModified As String = "_"
	''' <summary>
	''' Column 256, the last column of the 256-column grid.
	''' </summary>
	Private Const MAX_EXCEL_COLS As String = "IV"
    Private Const MAX_EXCEL_ROWS As Integer = &H10000  '65536
    ''' <summary>
    ''' Displayed text of exactly this length is reported as a problem cell.
    ''' </summary>
    Private Const MAX_EXCEL_CELL_LEN As Short = 1024
	''' <summary>
	''' Modes for ShowSelRowRanges; consolidation runs in its own handler.
	''' </summary>
	Private Const APPEND_ROW_RANGES As Short = 0
	Private Const OVERWRITE_ROW_RANGES As Short = 1
	Private Const CONSOLIDATE_ROW_RANGES As Short = 2

	' Excel objects used by the dialog
	Private xls As Excel.Application
	Private xlSheet As Excel.Worksheet
	Private xlwbook As Excel.Workbook
	Private xlsProcessID As Integer

	' The following member variables are needed to store the selected file name
	' If the file name is made of local variables it looks like the VB close handlers create
	' temporary copies of the file names.  When the close handler fires, the file name is null.
	' The member variables work.
    Private m_strFileName As String
    Private m_strFileNameModified As String
	Private aFileNum As Short
	Private m_bIsExcelView As Boolean
    ''' <summary>
    ''' 1 means the text BOM was written, 2 means failure or cancel.
    ''' </summary>
    Private m_nRtnVal As Integer
	Private InitStyle As Integer
    Private m_strDefaultRowRanges As String
    ''' <summary>
    ''' Read from index 1 by FindMaxSelRowIndex and BuildSelRowsArray.
    ''' </summary>
    Private m_arrRowRanges() As Excel.Range
    ''' <summary>
    ''' Widths indexed 0 to 14 in the column order of MakeTxtBOMfileFromInputRanges; index 15 is
    ''' unused.
    ''' </summary>
    Private m_nColWidthArray() As Integer
    Private m_bIsFormulaBarVisible As Boolean
    Private m_strProblemCells As String

#End Region


#Region "Public Methods"

    ' Looks up an open workbook in the running object table by (part of) its display name
    Public Shared Function RetrieveWorkbook2(ByVal xlfile As String) As Excel.Workbook
        Try
            Dim enumMoniker As IEnumMoniker
            Dim monikers(1) As IMoniker
            Dim wb As Object = Nothing
            enumMoniker = Nothing

            Dim rot As IRunningObjectTable = Nothing
            GetRunningObjectTable(0, rot)
            rot.EnumRunning(enumMoniker)
            enumMoniker.Reset()

            ' Next returns 0 while it fetched a moniker into slot 0.
            While enumMoniker.Next(1, monikers, IntPtr.Zero) = 0
                Dim ctx As IBindCtx = Nothing
                CreateBindCtx(0, ctx)
                Dim strDisplayName As String = ""
                monikers(0).GetDisplayName(ctx, Nothing, strDisplayName)
                strDisplayName = strDisplayName.ToUpper()
                If strDisplayName.IndexOf(xlfile) <> -1 Then
                    Dim obj As Object = Nothing
                    rot.GetObject(monikers(0), obj)
                    wb = CType(obj, Excel.Workbook)
                    Return CType(wb, Excel.Workbook)
                End If
            End While

            Return CType(wb, Excel.Workbook)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ' Looks up an open workbook in the running object table by (part of) its display name
    Public Function RetrieveWorkbook(ByVal xlfile As String) As Excel.Workbook
        Dim ctx As IBindCtx
        Dim nFetched As Integer
        Dim enumMoniker As IEnumMoniker
        Dim monikers() As IMoniker
        Dim rot As IRunningObjectTable
        Dim strDisplayName As String
        Dim wb As Excel.Workbook
        Dim ex As Exception
        Dim strError As String

        Try
            ReDim monikers(1)
            CreateBindCtx(0, ctx)
            ctx.GetRunningObjectTable(rot)
            rot.EnumRunning(enumMoniker)
            enumMoniker.Reset()

            While enumMoniker.Next(1, monikers, CType(nFetched, IntPtr)) = 0
                strDisplayName = Nothing
                monikers(0).GetDisplayName(ctx, Nothing, strDisplayName)
                If strDisplayName.IndexOf(xlfile) <> -1 Then
                    wb = New Excel.Workbook
                    rot.GetObject(monikers(0), wb)
                    Return wb
                End If
            End While

        Catch ex
            strError = ex.Message
        End Try

        Return Nothing
    End Function

    Public Function RetrieveWorkbook3(ByVal xlfile As String) As Excel.Workbook
        Dim excelProcess As Process = Process.GetProcessById(xlsProcessID)
        xls = CType(excelProcess, Excel.Application)
        Dim wb As Excel.Workbook = xls.Workbooks(0)
        Return wb
    End Function

    ' Shows the dialog for the given BOM file and returns the column widths of the created text BOM
    Public Function DisplayDialog(ByVal strFileNameWithPath As String, ByRef arrColumnWidthInfo() As Integer) As Short
        Dim i As Integer

        ' Assume failure
        m_nRtnVal = 2

        If FilePathFuncs.FileExists(strFileNameWithPath) Then
            Dim strPath As String = Nothing
            Dim strFileName As String = Nothing
            Dim strBaseName As String = Nothing
            Dim strExt As String = Nothing

            FilePathFuncs.SeparatePathAndFileName(strFileNameWithPath, strPath, strFileName)
            FilePathFuncs.SeparateFileAndExtName(strFileName, strBaseName, strExt)

            If UCase(strExt) = gstrEXT_XLSX Or UCase(strExt) = gstrEXT_XLS Or UCase(strExt) = gstrEXT_CSV Then
                FilePathFuncs.AddDirSep(strPath)

                ' Remember the BOM file and build the name of the text BOM file
                m_strFileName = strFileNameWithPath
                ' The text BOM sits next to the spreadsheet, with an underscore and the current
                ' day in dd-MM-yy form: parts.xlsx becomes parts_dd-MM-yy.txt.
                m_strFileNameModified = strPath & strBaseName & "_" & Format(Now, "dd-MM-yy") & ".txt"

                ' A text BOM with the same name from an earlier run is deleted before the dialog
                ' opens.
                If FilePathFuncs.FileExists(m_strFileNameModified) Then
                    Kill(m_strFileNameModified)
                End If

                ' Modal; control returns here only after the form is closed.
                ShowDialog()

                ' Return the column widths to the caller
                ReDim Preserve m_nColWidthArray(15)
                For i = 0 To 14
                    If UBound(m_nColWidthArray) >= i Then
                        arrColumnWidthInfo(i) = m_nColWidthArray(i)
                    End If
                Next
            Else
                MsgBox("Please enter a file with extension .XLS", MsgBoxStyle.OkOnly)
            End If
        Else
            MsgBox("File " & strFileNameWithPath & " does not exist!", MsgBoxStyle.OkOnly)
        End If

        Return CShort(m_nRtnVal)
    End Function

#End Region


#Region "Private Functions"

	'Load method will declare and retrieve instance of Excel. Also the BOM data file selected
	'for the parsing of BOM information will be displayed in the browser control

    Private Sub FrmExtractBOM_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Any error in Load shows a message but leaves the dialog open.
        On Error GoTo errhandler

        ' Get a process id for Excel created by Host App to keep track of it
        xlsProcessID = GetTotalProcessID("Excel")

        ' Disable the Close button
        UtilFuncs.DisableCloseButton(Me)

        ' Create a new instance of Excel application
        xls = New Excel.Application

        ' save the latest excel proces id in xlsProcessID to compare
        xlsProcessID = GetTotalProcessID("Excel") - xlsProcessID

        ' Load BOM data file into WebBrowser control;
        ' Set member variables to indicate that Excel view is displayed when BOM
        ' file is displayed for the first time and not as a modified text file.
        WebBrowserXLS.Navigate(New Uri(m_strFileName), False)
        m_bIsExcelView = True

        ' Center the form
        Me.SetBounds(CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2), CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2), 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)

        ' Display the selected column and row ranges
        lblRangeRefDes.Text = "<<NONE>>"
        lblRangePartNum.Text = "<<NONE>>"
        lblRangeAltPartNum.Text = "<<NONE>>"
        lblRangePkgName.Text = "<<NONE>>"
        lblRangeFidGrp.Text = "<<NONE>>"
        lblRangePartType.Text = "<<NONE>>"
        lblRangePosTol.Text = "<<NONE>>"
        lblRangeNegTol.Text = "<<NONE>>"
        lblRangeValue1.Text = "<<NONE>>"
        lblRangeUnitV1.Text = "<<NONE>>"
        lblRangeElecV1.Text = "<<NONE>>"
        lblRangeValue2.Text = "<<NONE>>"
        lblRangeUnitV2.Text = "<<NONE>>"
        lblRangeElecV2.Text = "<<NONE>>"
        lblRangeDesc.Text = "<<NONE>>"

        ' Set the enable style to make column names uppercase
        SetColumnNameUpperCase(txtColumnRefDeg)
        SetColumnNameUpperCase(txtColumnPartNum)
        SetColumnNameUpperCase(txtColumnAltPartNum)
        SetColumnNameUpperCase(txtColumnPkgNum)
        SetColumnNameUpperCase(txtColumnFidGrp)
        SetColumnNameUpperCase(txtColumnPartType)
        SetColumnNameUpperCase(txtColumnPosTol)
        SetColumnNameUpperCase(txtColumnNegTol)
        SetColumnNameUpperCase(txtColumnValue1)
        SetColumnNameUpperCase(txtColumnUnitV1)
        SetColumnNameUpperCase(txtColumnElecV1)
        SetColumnNameUpperCase(txtColumnValue2)
        SetColumnNameUpperCase(txtColumnUnitV2)
        SetColumnNameUpperCase(txtColumnElecV2)
        SetColumnNameUpperCase(txtColumnDesc)

        Exit Sub

errhandler:
        MsgBox("Error encountered when loading the Excel BOM reader." & vbLf & "Please close the application and try again.")

    End Sub

    Private Sub FrmExtractBOM_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        
        ' Keeps 50 px below and 30 px to the right of the browser.
        WebBrowserXLS.Height = Me.Height - WebBrowserXLS.Top - 50
        WebBrowserXLS.Width = Me.Width - WebBrowserXLS.Left - 30

    End Sub

    Private Sub FrmExtractBOM_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' On form terminations - kill any processes we may still be hanging around.  

        Try

            ' If workbook values exists - close it
            If Not IsNothing(xlwbook) Then
                ' False closes without saving, so the spreadsheet on disk is left unchanged.
                xlwbook.Close(False)

                ' Releasing the COM references lets Excel exit once Quit has been called.
                If System.Runtime.InteropServices.Marshal.IsComObject(xlwbook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlwbook)
                xlwbook = Nothing
            End If

            ' If Excel app still exists - quit it.
            If Not IsNothing(xls) Then
                xls.Quit()

                If System.Runtime.InteropServices.Marshal.IsComObject(xls) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xls)
                xls = Nothing

                ' if the workbook is not nothing - kill the process
                If Not IsNothing(xlwbook) Then
                    Dim ex_process = Process.GetProcessById(xlsProcessID)
                    ex_process.Kill()
                End If
            End If

            ' Kill the Excel process created by this dialog if it still exists
            Dim pcsH As Process = Process.GetProcessById(xlsProcessID)
            pcsH.Kill()

            ' collect unused memory
            System.GC.Collect()

        Catch ex As System.Exception
            ' ignore the exception if its message refers to our Excel process id (the process no longer exists)
            Dim pId As String = xlsProcessID.ToString
            ' Only an exception whose message contains our Excel process id is treated as "process
            ' already gone"; any other error is shown to the user.
            If ex.Message.Contains(pId) Then Exit Sub

            ' Report the exception
            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Me.Cursor = Cursors.WaitCursor

        ' Assume failure; verify required minimum data for RefDes and PartNum
        m_nRtnVal = 2

        ' Both the reference designator and the part number must map to a valid column before a
        ' file is made.
        If lblRangeRefDes.Text = "<<NONE>>" Or lblRangePartNum.Text = "<<NONE>>" Then

            MsgBox("Please provide BOTH the Reference Designator and the Part Number column letters.")

            If lblRangeRefDes.Text = "<<NONE>>" Then
                txtColumnRefDeg.Focus()
            Else
                txtColumnPartNum.Focus()
            End If

        Else

            ' Call method to create column delimited BOM text file
            m_nRtnVal = MakeTxtBOMfileFromInputRanges()

            ' Cleanup => make sure that the excel process is dead before disposing of resources
            Try
                ' If workbook values exists - close it
                If Not IsNothing(xlwbook) Then
                    xlwbook.Close(False)

                    If System.Runtime.InteropServices.Marshal.IsComObject(xlwbook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlwbook)
                    xlwbook = Nothing
                End If

                ' If Excel app still exists - quit it.
                If Not IsNothing(xls) Then
                    xls.Quit()

                    If System.Runtime.InteropServices.Marshal.IsComObject(xls) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xls)
                    xls = Nothing

                    ' if the workbook is not nothing - kill the process
                    If Not IsNothing(xlwbook) Then
                        Dim ex_process = Process.GetProcessById(xlsProcessID)
                        ex_process.Kill()
                    End If
                End If

                ' collect unused memory
                System.GC.Collect()

            Catch excp As System.Exception
                MsgBox(excp.Message)
            End Try

            ' End processing for OK-ed file
            Me.Cursor = Cursors.Default
            ' Closing raises FormClosed, which kills the Excel process by id.
            Me.Close()

        End If

    End Sub

    ' Cancel button; close the current form
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        m_nRtnVal = 2

        Me.Close()

    End Sub

    'Toggle view into BOM file after column names and data range has been selected
    Private Sub cmdToggleBOMview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdToggleBOMview.Click

        Me.Cursor = Cursors.WaitCursor

        If Not m_bIsExcelView Then

            ' If we switched to Excel view...
            ' Enable Excel-view-related controls for selecting columns and ranges
            EnableExcelViewControls(True)

            ' Display BOM data file in Excel view from the WebBrowser control. Set member
            ' variables to indicate that Excel view is displayed.
            WebBrowserXLS.Navigate(New Uri(m_strFileName))
            cmdToggleBOMview.Text = "View Text BOM"

            m_bIsExcelView = Not (m_bIsExcelView)

        Else

            ' We're switching to text view; we need to create the file
            EnableExcelViewControls(False)

            ' Assume file not created
            m_nRtnVal = 3

            ' The file content will be changing so we have to recreate it
            m_nRtnVal = MakeTxtBOMfileFromInputRanges()

            ' Notes: close window for error returns
            If m_nRtnVal = 2 Then
                Me.Close()
            Else
                ' Display BOM data file in text view from the WebBrowser control. Set member
                ' variables to indicate that text view is displayed.
                If m_nRtnVal <> 3 Then
                    WebBrowserXLS.Navigate(New Uri(m_strFileNameModified))
                    cmdToggleBOMview.Text = "View Excel BOM"
                    m_bIsExcelView = Not (m_bIsExcelView)
                End If
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ' Various string changed handlers for the edit boxes that the user can use to set the column number
    Private Sub txtColumnRefDeg_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnRefDeg.TextChanged
        UpdateSelRange(txtColumnRefDeg, lblRangeRefDes)
    End Sub
    Private Sub txtColumnPartNum_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnPartNum.TextChanged
        UpdateSelRange(txtColumnPartNum, lblRangePartNum)
    End Sub
    Private Sub txtColumnAltPartNum_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnAltPartNum.TextChanged
        UpdateSelRange(txtColumnAltPartNum, lblRangeAltPartNum)
    End Sub
    Private Sub txtColumnPkgNum_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnPkgNum.TextChanged
        UpdateSelRange(txtColumnPkgNum, lblRangePkgName)
    End Sub
    Private Sub txtColumnFidGrp_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnFidGrp.TextChanged
        UpdateSelRange(txtColumnFidGrp, lblRangeFidGrp)
    End Sub
    Private Sub txtColumnPartType_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnPartType.TextChanged
        UpdateSelRange(txtColumnPartType, lblRangePartType)
    End Sub
    Private Sub txtColumnPosTol_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnPosTol.TextChanged
        UpdateSelRange(txtColumnPosTol, lblRangePosTol)
    End Sub
    Private Sub txtColumnNegTol_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnNegTol.TextChanged
        UpdateSelRange(txtColumnNegTol, lblRangeNegTol)
    End Sub
    Private Sub txtColumnValue1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnValue1.TextChanged
        UpdateSelRange(txtColumnValue1, lblRangeValue1)
    End Sub
    Private Sub txtColumnUnitV1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnUnitV1.TextChanged
        UpdateSelRange(txtColumnUnitV1, lblRangeUnitV1)
    End Sub
    Private Sub txtColumnElecV1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnElecV1.TextChanged
        UpdateSelRange(txtColumnElecV1, lblRangeElecV1)
    End Sub
    Private Sub txtColumnValue2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnValue2.TextChanged
        UpdateSelRange(txtColumnValue2, lblRangeValue2)
    End Sub
    Private Sub txtColumnUnitV2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnUnitV2.TextChanged
        UpdateSelRange(txtColumnUnitV2, lblRangeUnitV2)
    End Sub
    Private Sub txtColumnElecV2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnElecV2.TextChanged
        UpdateSelRange(txtColumnElecV2, lblRangeElecV2)
    End Sub
    Private Sub txtColumnDesc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColumnDesc.TextChanged
        UpdateSelRange(txtColumnDesc, lblRangeDesc)
    End Sub

    ' Called if the data row ranges entered by the user change; responsible for updating all range labels
    Private Sub txtRowRanges_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRowRanges.TextChanged
        ' call update for all the columns that may change.
        UpdateSelRange(txtColumnRefDeg, lblRangeRefDes)
        UpdateSelRange(txtColumnPartNum, lblRangePartNum)
        UpdateSelRange(txtColumnAltPartNum, lblRangeAltPartNum)
        UpdateSelRange(txtColumnPkgNum, lblRangePkgName)
        UpdateSelRange(txtColumnFidGrp, lblRangeFidGrp)
        UpdateSelRange(txtColumnPartType, lblRangePartType)
        UpdateSelRange(txtColumnPosTol, lblRangePosTol)
        UpdateSelRange(txtColumnNegTol, lblRangeNegTol)
        UpdateSelRange(txtColumnValue1, lblRangeValue1)
        UpdateSelRange(txtColumnUnitV1, lblRangeUnitV1)
        UpdateSelRange(txtColumnElecV1, lblRangeElecV1)
        UpdateSelRange(txtColumnValue2, lblRangeValue2)
        UpdateSelRange(txtColumnUnitV2, lblRangeUnitV2)
        UpdateSelRange(txtColumnElecV2, lblRangeElecV2)
        UpdateSelRange(txtColumnDesc, lblRangeDesc)

    End Sub

    Private Sub cmdSelRefDeg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelRefDeg.Click
        ShowSelColumnName(txtColumnRefDeg)
    End Sub
    Private Sub cmdSelPartNum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelPartNum.Click
        ShowSelColumnName(txtColumnPartNum)
    End Sub
    Private Sub cmdSelAltPartNum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelAltPartNum.Click
        ShowSelColumnName(txtColumnAltPartNum)
    End Sub
    Private Sub cmdSelPkgName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelPkgName.Click
        ShowSelColumnName(txtColumnPkgNum)
    End Sub
    Private Sub cmdSelFidGrp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelFidGrp.Click
        ShowSelColumnName(txtColumnFidGrp)
    End Sub
    Private Sub cmdSelPartType_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelPartType.Click
        ShowSelColumnName(txtColumnPartType)
    End Sub
    Private Sub cmdSelPosTol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelPosTol.Click
        ShowSelColumnName(txtColumnPosTol)
    End Sub
    Private Sub cmdSelNegTol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelNegTol.Click
        ShowSelColumnName(txtColumnNegTol)
    End Sub
    Private Sub cmdSelValue1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelValue1.Click
        ShowSelColumnName(txtColumnValue1)
    End Sub
    Private Sub cmdSelUnitV1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelUnitV1.Click
        ShowSelColumnName(txtColumnUnitV1)
    End Sub
    Private Sub cmdSelElecV1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelElecV1.Click
        ShowSelColumnName(txtColumnElecV1)
    End Sub
    Private Sub cmdSelValue2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelValue2.Click
        ShowSelColumnName(txtColumnValue2)
    End Sub
    Private Sub cmdSelUnitV2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelUnitV2.Click
        ShowSelColumnName(txtColumnUnitV2)
    End Sub
    Private Sub cmdSelElecV2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelElecV2.Click
        ShowSelColumnName(txtColumnElecV2)
    End Sub
    Private Sub cmdSelDesc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelDesc.Click
        ShowSelColumnName(txtColumnDesc)
    End Sub
    ' handle the selected row ranges button events
    Private Sub cmdAppendRowRanges_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAppendRowRanges.Click
        ShowSelRowRanges(txtRowRanges, APPEND_ROW_RANGES)
    End Sub

    Private Sub cmdOverwriteRowRanges_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOverwriteRowRanges.Click
        ShowSelRowRanges(txtRowRanges, OVERWRITE_ROW_RANGES)
    End Sub

    ''' <summary>
    ''' Merges the selected rows into contiguous blocks in ascending order, each ending with a
    ''' comma: "$5:$7,$3:$6," becomes "$3:$7,".
    ''' </summary>
    Private Sub cmdConsolidateRowRanges_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConsolidateRowRanges.Click
        ' consolidate from user input
		Dim bAnd As Boolean
		Dim nStartRow As Integer
		Dim nEndRow As Integer
		Dim nMaxRowIndex As Integer
		Dim nRowIndex As Short
		Dim bArray() As Boolean
		Dim strRange As String = ""

		' Validate the BOM data row ranges
        If Not AreRowRangesValid(True) Then
            ' The problem is reported in the text box panel - don't repeat in message box...
            Return
        End If

        ' Determine the maximum rows needed to support the range(s) selected by the user. 
        nMaxRowIndex = FindMaxSelRowIndex()

        ' Index 0 is unused, because row numbers are 1-based.
        ReDim bArray(nMaxRowIndex)
        BuildSelRowsArray(bArray)

        bAnd = False
        For nRowIndex = 1 To UBound(bArray)
            If Not bAnd Then
                nStartRow = 0 : nEndRow = 0
            End If
            ' find next start row
            If nStartRow = 0 And bArray(nRowIndex) Then
                bAnd = True : nStartRow = nRowIndex
            End If
            ' increment to next row or find end of range
            If bAnd Then
                ' The last row of the array always closes an open block.
                If nRowIndex + 1 > UBound(bArray) Then
                    nEndRow = nRowIndex
                    bAnd = False
                End If
                If nRowIndex + 1 <= UBound(bArray) Then
                    If bArray(nRowIndex + 1) = False Then
                        nEndRow = nRowIndex
                        bAnd = False
                    End If
                End If
            End If
            If nStartRow > 0 And nEndRow > 0 Then
                ' The trailing comma keeps the same list form that ShowSelRowRanges appends.
                strRange = strRange & "$" & Format(nStartRow, "") & ":" & "$" & Format(nEndRow, "") & ","
            End If
        Next

		' Set the text box to the consolidated range
        txtRowRanges.Text = strRange

    End Sub

    Private Sub WebBrowserXLS_LostFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles WebBrowserXLS.LostFocus
    End Sub

    Private Sub WebBrowserXLS_DocumentCompleted(ByVal eventSender As Object, ByVal eventArgs As WebBrowserDocumentCompletedEventArgs) Handles WebBrowserXLS.DocumentCompleted
        Dim strUrl As String = eventArgs.Url.ToString

        ' m_bIsExcelView tells which document just finished loading. True means the workbook, so
        ' the Excel objects are bound from the active workbook of xls.
        If m_bIsExcelView = True Then

            ' We just complete loading the Excel view, Excel BOM file
            ' Intialize Excel objects and settings now
            xlwbook = xls.ActiveWorkbook
            xlSheet = xls.ActiveCell.Worksheet
            ' The formula bar state is saved so MakeTxtBOMfileFromInputRanges can restore it after
            ' a successful write.
            m_bIsFormulaBarVisible = xls.DisplayFormulaBar

            If xls.DisplayFormulaBar = True Then
                xls.DisplayFormulaBar = False
            End If

			' Starts with A1 selected on the sheet.
			xlSheet.Cells(1, 1).Select()

            ' Display file name associated with the Excel worksheet
            lblExcelFileName.Text = m_strFileName
            ' The default row range comes from the used range of the sheet and is the fallback
            ' whenever the typed row ranges are invalid.
            m_strDefaultRowRanges = GetDefaultRowRange

        Else

            ' We just completed loading the text view, modified BOM file
            lblExcelFileName.Text = m_strFileNameModified
        End If

    End Sub

#End Region


#Region "Private Methods"

	' For each string box, set the correct value to make upper case
	Private Sub SetColumnNameUpperCase(ByVal txtDataColumn As TextBox)
		' The ES_UPPERCASE style set through user32 (Get/SetWindowLong) fails under Mono: the
		' managed equivalent makes the edit box upper case
		txtDataColumn.CharacterCasing = CharacterCasing.Upper

	End Sub

    ' In this procedure, the range label is updated whenever the selected range changes
    ' To minimize line lengths and numbers of columns we truncate the label to 16 characters
    Private Sub UpdateSelRange(ByVal txtDataColumn As System.Windows.Forms.TextBox, ByVal lblDataRange As System.Windows.Forms.Label)
        Dim strRange As String

        ' Validate the text changed is of the right text range
        ' Display the specific range or NONE if the text is not a valid column
        If IsValidColumnLtr(txtDataColumn.Text) Then

            ' If the current row range is valid (within parameters and for illegal characters), 
            ' use those specified cells to compute the column letter range; otherwise, use 
            ' the default data row range obtained from the last used cell of the Excel BOM file
            If AreRowRangesValid(False) Then
                strRange = txtRowRanges.Text
            Else
                strRange = CStr(m_strDefaultRowRanges)
            End If

            ' Replace the column placeholder with the currently selected column letter; truncate if necessary
            strRange = Replace(strRange, Mid("$", 1, 1), txtDataColumn.Text, 1)

            ' Strings of 20 or more characters show their first 16 plus "...", so a 25-character
            ' range is shown as 19 characters. Strings of up to 19 characters are shown whole.
            If Len(strRange) >= 20 Then
                lblDataRange.Text = Microsoft.VisualBasic.Left(strRange, 16) & "..."
            Else
                lblDataRange.Text = strRange
            End If
        Else
            lblDataRange.Text = "<<NONE>>"
        End If

    End Sub

    ' Gets the column selected by the user in the Excel view
    Private Sub ShowSelColumnName(ByVal txtDataColumn As System.Windows.Forms.TextBox)
        Dim strCol1 As String
        Dim strCol2 As String

        ' Switch to the Excel view if necessary
        If Not m_bIsExcelView Then
            cmdToggleBOMview_Click(cmdToggleBOMview, New System.EventArgs())
        End If

        ' Connect to the running Excel instance if no worksheet is set yet
        If xlSheet Is Nothing Then

            ' GetObject attaches to whichever Excel instance is registered as running, which need
            ' not be the one created in Load.
            ' GetObject fails where no Excel is registered (Mono): the instance created in Load is used
            If xls Is Nothing Then xls = CType(GetObject(, "Excel.Application"), Excel.Application)
            xlwbook = xls.ActiveWorkbook
            xlSheet = xls.ActiveCell.Worksheet
            If xlSheet Is Nothing Then  ' no book?
                Return
            End If

            ' Display file name associated with the Excel worksheet
            lblExcelFileName.Text = m_strFileName

            ' update default column ranges
            m_strDefaultRowRanges = GetDefaultRowRange()

        End If

		' The selection may be taller than one row, but it should not be wider than one column.
        ' Show the selected column name in the text box
		Dim strRange As String
		' Intersecting with row 1 collapses a selection of many rows to one cell per column. The
		' EntireColumn address then reads like "$C:$C", or "$C:$E" when several columns are
		' selected.
		strRange = xls.Intersect(xlSheet.Rows(1), xls.ActiveWindow.Selection.EntireColumn).EntireColumn.Address
		Dim nColon As Integer = InStr(strRange, ":")
		' With "$C:$E" the colon is at 3, giving strCol1 "C" and strCol2 "E". With "$AB:$AB" both
		' are "AB".
		strCol1 = Mid(strRange, 2, nColon - 2)
		strCol2 = Mid(strRange, nColon + 2, Len(strRange) - (nColon + 1))
		If strCol1 = strCol2 Then
			txtDataColumn.Text = strCol1
		Else
			MsgBox("Please select one column only!")
			txtDataColumn.Focus()
			txtDataColumn.SelectionStart = 0
			txtDataColumn.SelectionLength = Len(txtDataColumn.Text)
		End If

    End Sub

    ' Gets the row ranges selected by the user in the Excel view
    Private Sub ShowSelRowRanges(ByVal txtDataColumn As System.Windows.Forms.TextBox, ByVal nSelMode As Short)
        Dim i As Short
        Dim bOutOfRange As Boolean
        Dim nRangeCount As Short
        Dim lStartRow2 As Integer
        Dim lStartRow1 As Integer
        Dim lEndRow1 As Integer
        Dim lEndRow2 As Integer
        Dim arrRowRanges() As Excel.Range
        Dim strRange As String

        If Not m_bIsExcelView Then
            cmdToggleBOMview_Click(cmdToggleBOMview, New System.EventArgs())
        End If

        ' Start a new list of ranges if we are in overwrite mode
        If nSelMode = OVERWRITE_ROW_RANGES Then txtDataColumn.Text = ""

        ' Get the areas of the current selection
        nRangeCount = CShort(xls.ActiveWindow.Selection.Areas.Count)
        ' Areas are stored from index 1 to match Excel's 1-based Areas collection.
        ReDim arrRowRanges(nRangeCount)

        For i = 1 To nRangeCount
            arrRowRanges(i) = xls.ActiveWindow.Selection.Areas(i)
        Next

        bOutOfRange = False
        For i = 1 To nRangeCount
            ' Intersecting with column 1 reduces each area to its rows, and the EntireRow address
            ' has the "$first:$last" form, such as "$5:$9".
            strRange = xls.Intersect(xlSheet.Columns(1), arrRowRanges(i).EntireRow).EntireRow.Address
            If GetRangeRowNums(m_strDefaultRowRanges, lStartRow1, lEndRow1) Then
                If GetRangeRowNums(strRange, lStartRow2, lEndRow2) Then
                    ' An area that starts below the last used row is dropped. One that ends below
                    ' it is clipped: with default "$1:$120", a selection of "$100:$150" becomes
                    ' "$100:$120".
                    If lStartRow2 > lEndRow1 Then
                        bOutOfRange = True
                        strRange = ""
                    ElseIf lEndRow2 > lEndRow1 Then
                        strRange = "$" & Format(lStartRow2, "") & ":" & "$" & Format(lEndRow1, "")
                    End If
                End If
            End If

            If Len(strRange) > 0 Then
                ' Each kept range is added with a trailing comma.
                txtDataColumn.Text = txtDataColumn.Text & strRange & ","
            End If
        Next i

        If bOutOfRange Then
            MsgBox("One or more range(s) discarded!" & vbLf & "Range is beyond the last row of BOM.")
        End If

    End Sub

    Private Function MakeTxtBOMfileFromInputRanges() As Short
        Dim nColWidthArray() As Integer
        Dim nRowIndex As Integer
        Dim nMaxRowIndex As Integer
		Dim nColIndex As Integer
        Dim bSelRows() As Boolean
        Dim strRowText As String
        Dim strRowData As String

		' set default return to file creation failure
		MakeTxtBOMfileFromInputRanges = 3

        On Error GoTo ErrorHandler

        ' Open Modified BOM file to write BOM data rows
        aFileNum = FreeFile()
        ' Output mode creates the file or truncates an existing one.
        FileOpen(aFileNum, m_strFileNameModified, OpenMode.Output, OpenAccess.Default, OpenShare.Default)

        ' Redimension the column setup arrays
        ReDim nColWidthArray(15)
        ReDim m_nColWidthArray(15)

        ' Setup column number array to parse columns for a row
        nColWidthArray(0) = ConvLtrToNum(txtColumnPartNum.Text)
        nColWidthArray(1) = ConvLtrToNum(txtColumnAltPartNum.Text)
        nColWidthArray(2) = ConvLtrToNum(txtColumnRefDeg.Text)
        nColWidthArray(3) = ConvLtrToNum(txtColumnPkgNum.Text)
        nColWidthArray(4) = ConvLtrToNum(txtColumnFidGrp.Text)
        nColWidthArray(5) = ConvLtrToNum(txtColumnPartType.Text)
        nColWidthArray(6) = ConvLtrToNum(txtColumnPosTol.Text)
        nColWidthArray(7) = ConvLtrToNum(txtColumnNegTol.Text)
        nColWidthArray(8) = ConvLtrToNum(txtColumnValue1.Text)
        nColWidthArray(9) = ConvLtrToNum(txtColumnUnitV1.Text)
        nColWidthArray(10) = ConvLtrToNum(txtColumnElecV1.Text)
        nColWidthArray(11) = ConvLtrToNum(txtColumnValue2.Text)
        nColWidthArray(12) = ConvLtrToNum(txtColumnUnitV2.Text)
        nColWidthArray(13) = ConvLtrToNum(txtColumnElecV2.Text)
        nColWidthArray(14) = ConvLtrToNum(txtColumnDesc.Text)

        ' Determine the maximum rows needed to support the range(s) selected by the user. 
        nMaxRowIndex = FindMaxSelRowIndex(Not AreRowRangesValid(True))

        ReDim bSelRows(nMaxRowIndex)
        BuildSelRowsArray(bSelRows)

        m_strProblemCells = ""

        ' All widths are measured before any row is written, so every row pads each column to the
        ' same width.
        For nColIndex = 0 To 14
            m_nColWidthArray(nColIndex) = FindFittingColumnWidth(nColWidthArray(nColIndex), bSelRows)
        Next

        ' Any cell whose text is exactly 1024 characters long aborts the export. The partly opened
        ' file is deleted and 2 is returned.
        If m_strProblemCells <> "" Then

            Dim str As String = "The following cells exceed Excel's limit of 1024 characters:" & vbLf & vbLf & m_strProblemCells & vbLf & vbLf & "Please fix the Excel data file before running BOM Import."
			MsgBox(str, MsgBoxStyle.OkOnly)
			FileClose(aFileNum)

			If FilePathFuncs.FileExists(m_strFileNameModified) Then
				Kill(m_strFileNameModified)
			End If

            MakeTxtBOMfileFromInputRanges = 2
            Exit Function

        End If

        ' Parse selected data cells in rows, for each selected row write delimited BOM data to file
        strRowText = ""
        strRowData = ""

        For nRowIndex = 1 To UBound(bSelRows)
            If bSelRows(nRowIndex) Then
                For nColIndex = 0 To 14
                    If nRowIndex > 0 And nColWidthArray(nColIndex) > 0 Then

                        ' .Text is the cell as Excel displays it, with number formatting applied,
                        ' not its raw value.
                        strRowText = xlSheet.Cells(nRowIndex, nColWidthArray(nColIndex)).Text
                        PadStringLength(strRowText, m_nColWidthArray(nColIndex))
                        strRowData = strRowData & strRowText
                    End If
                Next nColIndex

                ' Rows are joined with CRLF, and PrintLine adds one more line end after the last
                ' row.
                strRowData = strRowData & vbCrLf
            End If
        Next nRowIndex

        ' Write the row data to the BOM text file
        If Len(strRowData) > 0 Then
            PrintLine(aFileNum, strRowData)
        End If

        ' Close the modified BOM data file
        FileClose(aFileNum)

		' Success
		MakeTxtBOMfileFromInputRanges = 1

		' Restore the formula bar visibility property
		xls.DisplayFormulaBar = m_bIsFormulaBarVisible

		Exit Function

ErrorHandler:
		FileClose(aFileNum)
		MsgBox("Error generating text view!")
        If FilePathFuncs.FileExists(m_strFileNameModified) Then
            Kill(m_strFileNameModified)
        End If

        ' Force the error return, otherwise VB returns 0, same as success
		MakeTxtBOMfileFromInputRanges = 2
		Exit Function

    End Function

    ' Returns the fitting column width to fit in the longest cell entry typed in the
    ' selected column and rows based on user input
    Private Function FindFittingColumnWidth(ByRef nColumnNum As Integer, ByRef arrSelRows() As Boolean) As Integer
        Dim nMaxColLen, nRowIndex, nCellLen As Integer

        ' -1 marks a column box left blank. A width of 0 means PadStringLength writes nothing for
        ' it.
        If nColumnNum = -1 Then
            FindFittingColumnWidth = 0
        Else
            nMaxColLen = 0
            For nRowIndex = 1 To UBound(arrSelRows)
                ' check the cells of the selected rows only
                If arrSelRows(nRowIndex) Then
                    nCellLen = Len(xlSheet.Cells(nRowIndex, nColumnNum).Text)
                    ' A displayed text length of exactly MAX_EXCEL_CELL_LEN is taken as a cell at
                    ' Excel's limit and recorded as, for example, "C12".
                    If nCellLen = MAX_EXCEL_CELL_LEN Then
                        If m_strProblemCells = "" Then
                            m_strProblemCells = m_strProblemCells & ConvNumToLtr(CShort(nColumnNum)) & Format(nRowIndex, "")
                        Else
                            m_strProblemCells = m_strProblemCells & ", " & ConvNumToLtr(CShort(nColumnNum)) & Format(nRowIndex, "")
                        End If
                    End If
                    If nCellLen > nMaxColLen Then nMaxColLen = nCellLen
                End If
            Next nRowIndex
            ' Two spaces separate columns: a longest entry of 10 characters gives a width of 12.
            FindFittingColumnWidth = nMaxColLen + 2
        End If

    End Function

    ' Adds spaces to the cell text until it equals the column width specified
    Private Sub PadStringLength(ByRef strCell As String, ByVal nColWidth As Integer)
        Dim i As Integer

        ' Text wider than the column is only reported, not cut, so that row's later columns shift
        ' right.
        If Len(strCell) > nColWidth Then
            MsgBox("Error: Column Width is too narrow to fit in cell content")
        Else
            ' "R1" at width 6 becomes "R1" followed by four spaces.
            For i = Len(strCell) + 1 To nColWidth
                strCell = strCell & " "
            Next
        End If
    End Sub

    ' Converts column number to column letters -- column number cannot be greater than 702 (ZZ)
    Private Function ConvNumToLtr(ByVal nColNum As Short) As String

        ' Column 28 gives Int(27 / 26) = 1, which is "A", and 27 Mod 26 = 1, which is "B", so
        ' "AB". Column 52 gives "AZ".
        If nColNum > 26 Then
            ConvNumToLtr = Chr(Int((nColNum - 1) / 26) + 64) & Chr((nColNum - 1) Mod 26 + 65)
        Else
            ConvNumToLtr = Chr(nColNum + 64)
        End If

    End Function

    ' Converts column letters to column numbers; strColLtr cannot be greater than ZZ
    Private Function ConvLtrToNum(ByVal strColLtr As String) As Integer
        Dim i, nExponent As Integer
        Dim arrColIndices() As Integer
		Dim strCurrPlace As String = ""
        Dim strTotPlaces As String = ""
        Dim nColNum As Integer = 0

        ' An empty box returns -1, which callers treat as "column not used".
        If Len(strColLtr) = 0 Then
            ConvLtrToNum = -1
        Else
            ' Convert all letters to uppercase
            strColLtr = UCase(strColLtr)

            ' Convert each place letter to corresponding number
            For i = 1 To Len(strColLtr)
                strCurrPlace = ""
                strCurrPlace = Mid(strColLtr, i, 1)
                ReDim Preserve arrColIndices(i)
                arrColIndices(i) = Asc(strCurrPlace) - 64
            Next i

            ' Compute decimal representation of each letter in the column label
            nExponent = UBound(arrColIndices) - 1

            ' Letters are base-26 digits with A = 1: "AB" is 1 * 26 + 2 = 28, and "IV" is 9 * 26 +
            ' 22 = 256.
            For i = 1 To UBound(arrColIndices)
                nColNum = nColNum + (arrColIndices(i) * (26 ^ nExponent))
                nExponent = nExponent - 1
            Next

            ' Return column number
            ConvLtrToNum = nColNum
        End If

    End Function

    ' Checks if a string is a column label of one or two letters; no numbers allowed
    Private Function IsValidColumnLtr(ByVal strColLtrs As String) As Boolean
        Dim blnIsValid As Boolean

        blnIsValid = False

        ' Check if 1-char string is between A-Z
        If Len(strColLtrs) = 1 Then

            ' Only upper-case A to Z count as one-letter columns; the text boxes get the uppercase
            ' style in Load.
            If Asc(Mid(strColLtrs, 1, 1)) >= 65 And Asc(Mid(strColLtrs, 1, 1)) <= 90 Then
                blnIsValid = True
            End If

            ' Check if 2-char string follows format AA-IV: A to H take any second letter, I only A to V
        ElseIf Len(strColLtrs) = 2 Then
            If (Asc(Mid(strColLtrs, 1, 1)) >= 65 And Asc(Mid(strColLtrs, 1, 1)) <= 72 And Asc(Mid(strColLtrs, 2, 1)) >= 65 And Asc(Mid(strColLtrs, 2, 1)) <= 90) Or (Asc(Mid(strColLtrs, 1, 1)) = 73 And Asc(Mid(strColLtrs, 2, 1)) >= 65 And Asc(Mid(strColLtrs, 2, 1)) <= 86) Then
                blnIsValid = True
            End If
        End If

        ' Return result
        IsValidColumnLtr = blnIsValid

    End Function

    ' return whole used range of the sheet as the default range ($1:$MaxRow)
    Private Function GetDefaultRowRange() As String
        Dim nFirstRow As Short = 1
        Dim nLastRow As Short = CShort(xlSheet.UsedRange.Rows.Count)
        ' A used range of 120 rows gives "$1:$120".
        GetDefaultRowRange = "$" & Format(nFirstRow, "") & ":" & "$" & Format(nLastRow, "")
    End Function

    'Checks if a data row range follows the format "$1:$X" and if each row is within the
    ' number of rows supported by Excel
    Private Function IsRowRangeValid(ByVal strRowRange As String) As Boolean
        Dim nColonIndex As Short
        Dim strStartRowRange, strEndRowRange As String
        Dim bIsRangeValid As Boolean

        bIsRangeValid = True

        ' Check if the start and end range are present with only one colon
        nColonIndex = CShort(InStr(strRowRange, ":"))

        ' Exactly one colon is required, so a list like "$1:$5,$8:$9," is not accepted as one
        ' range.
        If Not (nColonIndex > 0 And nColonIndex = InStrRev(strRowRange, ":")) Then
            bIsRangeValid = False
        Else

            ' Store the start and end range
            strStartRowRange = Mid(strRowRange, 2, nColonIndex - 2)
            ' "$3:$40" gives "3" and "40". Mid stops at the end of the string, so an over-long
            ' length is harmless.
            strEndRowRange = Mid(strRowRange, nColonIndex + 2, Len(strRowRange) - (nColonIndex))

            ' Check if row range follows the $1:$X format and
            ' Verify that each RowRange <= MAX_EXCEL_ROWS
            If Not (Mid(strRowRange, 1, 1) = "$" And IsDigitStr(strStartRowRange) _
            And Mid(strRowRange, CShort(nColonIndex + 1), 1) = "$" And IsDigitStr(strEndRowRange)) Then

                bIsRangeValid = False

            ElseIf CInt(strStartRowRange) <= 0 Or CInt(strStartRowRange) > MAX_EXCEL_ROWS _
            Or CInt(strEndRowRange) <= 0 Or CInt(strEndRowRange) > MAX_EXCEL_ROWS Then

                bIsRangeValid = False
            End If
        End If

        ' Return result
        IsRowRangeValid = bIsRangeValid

    End Function

    ' Checks the data row ranges in the text box, a list of "$first:$last," entries, and keeps
    ' them as ranges of the sheet in m_arrRowRanges (from index 1). When the list is empty or an
    ' entry is invalid the default row range of the sheet is kept there instead, the range the
    ' callers fall back to; an invalid entry is reported and selected in the text box if asked
    Private Function AreRowRangesValid(ByVal bShowMsg As Boolean) As Boolean
        Dim strEntry As String
        Dim nRangeCount As Integer
        Dim bAreValid As Boolean

        bAreValid = True
        nRangeCount = 0
        ReDim m_arrRowRanges(0)

        ' The list ends with a comma, so empty entries are skipped; an entry still being typed
        ' ("$3:$") has no row number yet and is not valid
        For Each strEntry In Split(txtRowRanges.Text, ",")
            strEntry = Trim(strEntry)
            If Len(strEntry) > 0 Then
                If Not (strEntry Like "$#*:$#*" AndAlso IsRowRangeValid(strEntry)) Then
                    bAreValid = False
                    If bShowMsg Then
                        MsgBox("Invalid data row range: " & strEntry & vbLf & "Please enter the row ranges as $first:$last, each followed by a comma.")
                        txtRowRanges.SelectionStart = InStr(txtRowRanges.Text, strEntry) - 1
                        txtRowRanges.SelectionLength = Len(strEntry)
                    End If
                    Exit For
                End If

                ' Keep the range of the sheet
                nRangeCount = nRangeCount + 1
                If Not xlSheet Is Nothing Then
                    ReDim Preserve m_arrRowRanges(nRangeCount)
                    m_arrRowRanges(nRangeCount) = xlSheet.Range(strEntry)
                End If
            End If
        Next

        If nRangeCount = 0 Then bAreValid = False

        ' Use the whole used range of the sheet when no valid ranges are given
        If Not bAreValid Then
            ReDim m_arrRowRanges(0)
            If Not xlSheet Is Nothing And Len(m_strDefaultRowRanges) > 0 Then
                ReDim m_arrRowRanges(1)
                m_arrRowRanges(1) = xlSheet.Range(m_strDefaultRowRanges)
            End If
        End If

        ' Return result
        AreRowRangesValid = bAreValid

    End Function

    ' Find the index of the last row to be processed
    ' Allow the caller to specify if the Excel file's data range is to be used instead
    ' of the selected ranges
    Private Function FindMaxSelRowIndex(Optional ByRef bUseDefaultRowRange As Boolean = False) As Integer
        Dim lRowIndex As Short
        Dim lRowRange, lBegRow, lEndRow As Integer
        Dim rngRange As Excel.Range

        lRowRange = 0

        If bUseDefaultRowRange = True Then
            ' Get the used range for the worksheet
            If GetRangeRowNums(m_strDefaultRowRanges, lBegRow, lEndRow) Then
                lRowRange = lEndRow
            Else
                lRowRange = 0
            End If
        Else
            ' Find the maximum rows REQUIRED to support data in all the selected ranges
            For lRowIndex = 1 To UBound(m_arrRowRanges)

                rngRange = m_arrRowRanges(lRowIndex)

                lBegRow = rngRange.Row

                ' This is one past the last row of the area (rows 5 to 9 give 5 + 5 = 10), so the
                ' Boolean array built from it has a spare slot at the end.
                lEndRow = lBegRow + rngRange.Rows.Count
                If lEndRow > lRowRange Then
                    lRowRange = lEndRow
                End If
            Next
        End If

        ' Return the maximum row range
        Return lRowRange

    End Function

    ' Returns a Boolean array that has those array members that should be considered
    ' as rows selected by the user as true
    Private Sub BuildSelRowsArray(ByRef arrSelRows() As Boolean)
        Dim lRowIndex As Short
        Dim nRowIndex As Short
        Dim lBegRow, lEndRow As Integer
        Dim rngRange As Excel.Range

        ' Initialiaze the array
        For lRowIndex = 1 To UBound(arrSelRows)
            arrSelRows(lRowIndex) = False
        Next

        ' Mark the rows of every selected range
        For lRowIndex = 1 To UBound(m_arrRowRanges)

            ' Get the begin and end row index
            rngRange = m_arrRowRanges(lRowIndex)
            lBegRow = rngRange.Row
            ' Rows 5 to 9 give 5 + 5 - 1 = 9. The array passed in must reach the last row of every
            ' range, otherwise the index is out of bounds.
            lEndRow = lBegRow + rngRange.Rows.Count - 1

            ' Update array so that all selected rows from start to end is True
            For nRowIndex = lBegRow To lEndRow
                ' Overlapping or duplicate ranges only mark the same rows True again, so they add
                ' no extra rows.
                If Not arrSelRows(nRowIndex) Then
                    arrSelRows(nRowIndex) = True
                End If
            Next
        Next

    End Sub

    Private Function GetRangeRowNums(ByVal strRange As String, ByRef nBeginRow As Integer, ByRef nEndRow As Integer) As Boolean
        Dim nColonIndex As Integer
        Dim strStartRange, strEndRange As String
        Dim bIsRangeValid As Boolean

        ' Initialize our default values
        nBeginRow = -1
        nEndRow = -1

        ' Check if the start and end range are present with only one colon
        nColonIndex = CInt(InStr(strRange, ":"))
        ' Exactly one colon is required; otherwise both rows stay -1 and False is returned.
        If Not (nColonIndex > 0 And nColonIndex = InStrRev(strRange, ":")) Then
            bIsRangeValid = False
        Else
            ' Store the start and end range
            strStartRange = Mid(strRange, 1, InStr(strRange, ":") - 1)
            strEndRange = Mid(strRange, InStr(strRange, ":") + 1, Len(strRange))

            ' If range follows the $1:$X format, save the numeric portion of the range
            If Mid(strStartRange, 1, 1) = "$" And Mid(strEndRange, 1, 1) = "$" Then
                ' "$12:$40" gives 12 and 40. Without a leading "$" on each side the rows stay -1
                ' and the range is rejected.
                nBeginRow = CInt(Mid(strStartRange, 2, Len(strStartRange) - 1))
                nEndRow = CInt(Mid(strEndRange, 2, Len(strEndRange) - 1))
            End If

            ' Update return value
            If nBeginRow > 0 And nBeginRow <= MAX_EXCEL_ROWS And nEndRow > 0 And nEndRow <= MAX_EXCEL_ROWS Then
                bIsRangeValid = True
            Else
                bIsRangeValid = False
            End If
        End If
        Return bIsRangeValid

    End Function

    Private Sub EnableExcelViewControls(ByRef bEnable As Boolean)
        ' If True - enable buttons, else - disable buttons
        ' Enable/disable the column setup controls
        txtColumnRefDeg.Enabled = bEnable
        txtColumnPartNum.Enabled = bEnable
        txtColumnAltPartNum.Enabled = bEnable

        txtColumnPkgNum.Enabled = bEnable
        txtColumnFidGrp.Enabled = bEnable
        txtColumnPartType.Enabled = bEnable
        txtColumnPosTol.Enabled = bEnable
        txtColumnNegTol.Enabled = bEnable

        txtColumnValue1.Enabled = bEnable
        txtColumnUnitV1.Enabled = bEnable
        txtColumnElecV1.Enabled = bEnable
        txtColumnValue2.Enabled = bEnable
        txtColumnUnitV2.Enabled = bEnable
        txtColumnElecV2.Enabled = bEnable
        txtColumnDesc.Enabled = bEnable

        cmdSelRefDeg.Enabled = bEnable
        cmdSelPartNum.Enabled = bEnable
        cmdSelAltPartNum.Enabled = bEnable

        cmdSelPkgName.Enabled = bEnable
        cmdSelFidGrp.Enabled = bEnable
        cmdSelPartType.Enabled = bEnable
        cmdSelPosTol.Enabled = bEnable
        cmdSelNegTol.Enabled = bEnable

        cmdSelValue1.Enabled = bEnable
        cmdSelUnitV1.Enabled = bEnable
        cmdSelElecV1.Enabled = bEnable
        cmdSelValue2.Enabled = bEnable
        cmdSelUnitV2.Enabled = bEnable
        cmdSelElecV2.Enabled = bEnable
        cmdSelDesc.Enabled = bEnable

        ' Enable/disable the row range related controls
        txtRowRanges.Enabled = bEnable
        cmdAppendRowRanges.Enabled = bEnable
        ' OK is available only in the Excel view.
        cmdOverwriteRowRanges.Enabled = bEnable
        cmdConsolidateRowRanges.Enabled = bEnable

        ' Enable/disable the operational button on the BOM dialog
        cmdOK.Enabled = bEnable

    End Sub

    ' Returns the sum of the ids of all processes with the given name;
    ' returns 0 when no process with the name is found
	Private Function GetTotalProcessID(ByVal instanceName As String) As Integer
		Dim total As Integer = 0
		Dim pc As Process
		Dim Processess() As Process = Process.GetProcessesByName(instanceName)

		For Each pc In Processess
			total = total + pc.Id
		Next

		GetTotalProcessID = total

	End Function

#End Region

End Class
