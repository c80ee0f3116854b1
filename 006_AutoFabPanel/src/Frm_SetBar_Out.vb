' Edits the settings held in DLGV_BarOut (run flag, unit, margin, edge) and previews them on a
' temporary physical layer view. On load, the stored margin and edge are converted into the
' current global unit, the controls are filled, a temp view is taken and a preview is drawn. The
' preview clears that view's data layers, adds two new ones, then draws a panel box and a vent
' hatch into groups named after the view. Redraw and Save both validate the text boxes first, Save
' copies the controls back to DLGV_BarOut, and closing the form removes the temp view.
Imports WeldeNor

Public Class Frm_SetBar_Out
    ''' <summary>
    ''' Temp view number; 0 means none has been taken yet, which ShowResult and FormClosing both
    ''' test.
    ''' </summary>
    Dim iplview As Integer = 0
    ''' <summary>
    ''' Unit index the text boxes are currently expressed in, kept equal to Globals.GCBUNITS by the
    ''' unit dropdown handler.
    ''' </summary>
    Dim _iunit As Integer
    Private Sub SetDialogValue()
        chkrun.Checked = DLGV_BarOut.brun
        Try
            ' Any conversion error is swallowed, leaving margin, edge and unit as stored.
            If DLGV_BarOut.unit <> (_iunit) Then
                DLGV_BarOut.margin = Gf.ConvertUnits(DLGV_BarOut.margin, DLGV_BarOut.unit, _iunit)
                DLGV_BarOut.edge = Gf.ConvertUnits(DLGV_BarOut.edge, DLGV_BarOut.unit, _iunit)
                DLGV_BarOut.unit = _iunit
            End If
        Catch ex As Exception
        End Try
        ' The dropdown index is used directly as the unit code.
        dropunit.SelectedIndex = DLGV_BarOut.unit
        txtmargin.Text = DLGV_BarOut.margin
        txtedge.Text = DLGV_BarOut.edge
    End Sub
    Private Sub ShowResult()
        Dim cpls As New EPhysicalLayers
        Dim cpl As EPhysicalLayer
        Dim cdl As EDatalayer
        Dim cgroup As New ELayerGroup
        Dim cgroup1 As New ELayerGroup
        Dim itable As Integer
        Dim cactCreateBarBox As New ClsAct_CreateBarBox
        Dim cactCreateBar_Vent As New ClsAct_CreateBar_Vent
        If iplview = 0 Then iplview = MDL_GetTempViewPL(True)
        cpl = cpls.Item(iplview)
        MDL_RemoveDataLayersInPLView(cpl) 'Remove datalayers
        itable = MDL_GetFabPanelTable(True)
        ' Each pass inserts after position 0 and then configures position 1, which matches the
        ' group names below: "keepout" ends at .2 and "Vent" at .1.
        For i As Integer = 1 To 2
            cpl.AddNewDataLayerAfterNth(0)
            cdl = cpl.GetNthDataLayer(1)
            If i = 1 Then
                cdl.Name = "keepout"
                cdl.TraceColor = GCB_COLOR.RED
            Else
                cdl.Name = "Vent"
                cdl.PadColor = GCB_COLOR.GREEN
                cdl.TraceColor = GCB_COLOR.DARK_GREEN
            End If
            cdl.SetToolList(GCB_TOOL_LIST_TYPE.BASIC, itable, GCB_TOO_FEW_TOOLS_ACTION.DRILL_ANY_WAY)
        Next
        ' For example, view 3 gives "P3.2" for the box group and "P3.1" for the vent group.
        cgroup.Text = "P" & iplview & ".2"
        cgroup1.Text = "P" & iplview & ".1"
        Dim iwidth As Double
        ' The width for index 1 is 25.4 times that of index 0, and index 3 is 25.4 times index 2;
        ' any other index leaves the width at 0.
        Select Case dropunit.SelectedIndex
            Case 0
                iwidth = 0.15
            Case 1
                iwidth = 3.81
            Case 2
                iwidth = 150
            Case 3
                iwidth = 3810
        End Select
        cdl = cgroup.Item(1)
        ' The box is drawn in the job's unit, not the unit chosen in this dialog.
        cactCreateBarBox.CreatePanelBox(cgroup.Text, DLGV_JobInfo.unit, 0)
        cdl.EditStatus = GCB_LAYER_EDIT_STATUS.ELS_PERM
        cdl = cgroup1.Item(1)
        ' Margin and edge are passed as raw text, so callers validate first; on load they come
        ' from SetDialogValue.
        cactCreateBar_Vent.VentHatch(cgroup1.Text, cgroup.Text, dropunit.SelectedIndex, 3, iwidth, txtmargin.Text, txtedge.Text)
        cdl.EditStatus = GCB_LAYER_EDIT_STATUS.ELS_PERM
        MDL_SetDisplaySize()
    End Sub

    Private Function CheckValuePass() As Boolean
        Dim cTool As New Cls_ScriptTools
        ' Returns at the first failing box, so only that one is reported.
        If cTool.CheckTextBox(txtmargin, MyValueType.Ddouble, False, True, DLGV_BarOut.margin, lblmargin.Text) <> MyValueType.Pass Then Return False
        If cTool.CheckTextBox(txtedge, MyValueType.Ddouble, False, True, DLGV_BarOut.edge, lbledge.Text) <> MyValueType.Pass Then Return False
        Return True
    End Function

    Private Sub Frm_SetBar_Out_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If iplview > 0 Then MDL_RemoveViewPL(iplview) 'Remove temp pl
    End Sub
    Private Sub Frm_SetBar_Out_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        Me.Text = Me.Text
        MDL_SetFormLocation2ViewMode(Me)
        _iunit = Globals.GCBUNITS
        If Not GP.bIsEng Then
            chkrun.Text = MDL_GetProgramString( _
                CLS_Strings.str_RunThisItem)
            chkrun.Text = MDL_GetProgramString( _
                CLS_Strings.str_RunThisItem)
            chkrun.Text = MDL_GetProgramString( _
                CLS_Strings.str_RunThisItem)
            lblunit.Text = MDL_GetProgramString( _
                    "dlgsetjob_lblunit")
        End If
        SetDialogValue()
        ' Taken here so that ShowResult never has to fetch the view on first draw.
        iplview = MDL_GetTempViewPL(True)
        ShowResult()
    End Sub

    Private Sub btnredraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnredraw.Click
        If CheckValuePass() = True Then
            ShowResult()
        End If
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        If CheckValuePass() = True Then
            DLGV_BarOut.brun = chkrun.Checked
            ' The text boxes are already in the dropdown's unit, so unit and values are saved
            ' consistently.
            DLGV_BarOut.unit = dropunit.SelectedIndex
            DLGV_BarOut.margin = txtmargin.Text
            DLGV_BarOut.edge = txtedge.Text
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub dropunit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dropunit.SelectedIndexChanged
        ' When the index equals _iunit, the handler does nothing, so the reset in the Catch cannot
        ' trigger a second conversion.
        If dropunit.SelectedIndex <> _iunit Then
            Try
                Dim smargin As String = txtmargin.Text
                Dim sedge As String = txtedge.Text
                ' Empty boxes stay empty instead of being converted.
                If smargin <> "" Then smargin = Gf.ConvertUnits(smargin, _iunit, dropunit.SelectedIndex)
                If sedge <> "" Then sedge = Gf.ConvertUnits(sedge, _iunit, dropunit.SelectedIndex)
                txtmargin.Text = smargin
                txtedge.Text = sedge
                _iunit = dropunit.SelectedIndex
                Globals.GCBUNITS = dropunit.SelectedIndex
            Catch ex As Exception
                ' _iunit is still the old unit here, so this reset re-enters the handler as a
                ' no-op.
                dropunit.SelectedIndex = _iunit
            End Try
        End If
    End Sub
End Class
