''' <summary>
''' Dialog that edits the settings for holes placed on either an inner or an outer layer, and
''' previews them in a temporary view. IsInnLayer chooses which of two settings stores,
''' DLGV_InnHoleInn or DLGV_InnHoleOut, is loaded into the controls on Load and written back on
''' save. Load fills the controls, obtains a temporary view whose number is kept in iplview, and
''' draws a preview through ShowResult; the redraw button repeats that preview. The preview
''' validates the text boxes, rebuilds two data layers in the view and, when the run box is ticked,
''' hands the control values to ClsAct_CreateInnHole. Closing the form releases the temporary view.
''' </summary>
Public Class Frm_SetInnHole
    ''' <summary>
    ''' Number of the temporary view. A value of 0 means none has been obtained yet, and the redraw
    ''' button and the closing handler both skip their work in that case.
    ''' </summary>
    Private iplview As Integer
    ''' <summary>
    ''' When True the inner-layer settings store is used, otherwise the outer one. SetDialogValue,
    ''' ShowResult and the save handler all read it.
    ''' </summary>
    Private _binn As Boolean


    Private Sub SetStringImage()
        If MDL_IsEngLang() = True Then
            Me.Text = Me.Text
            chkrun.Text = "Run This Item"
            dropunit.SelectedIndex = CInt("Unit")

        End If
    End Sub
    ''' <summary>
    ''' Must be set before the form loads, because the Load handler reads _binn at once to fill the
    ''' controls.
    ''' </summary>
    Public WriteOnly Property IsInnLayer() As Boolean
        Set(ByVal value As Boolean)
            _binn = value
        End Set
    End Property

    Private Sub SetDialogValue()
        If _binn = True Then
            chkrun.Checked = DLGV_InnHoleInn.brun
            dropunit.SelectedIndex = DLGV_InnHoleInn.unit
            ' A mode other than 0 or 1 ticks neither option and leaves the designer default in
            ' place.
            Select Case DLGV_InnHoleInn.mode
                Case 0
                    optmode_count.Checked = True
                Case 1
                    optmode_dist.Checked = True
            End Select
            ' Counts are stored from 1 but list indexes start at 0, so a stored count of 3 selects
            ' index 2. The save handler reads the item text back, so the lists must hold
            ' consecutive numbers starting at 1 for the value to round-trip.
            dropcountX.SelectedIndex = DLGV_InnHoleInn.xCount - 1
            dropcountY.SelectedIndex = DLGV_InnHoleInn.yCount - 1
            txtdistX.Text = DLGV_InnHoleInn.xDist
            txtdistY.Text = DLGV_InnHoleInn.yDist
            txtdist2panel.Text = DLGV_InnHoleInn.Dist2Panel
            txtholesize.Text = DLGV_InnHoleInn.size
            ' Unlike the X and Y counts, the group count is stored as the raw list index with no
            ' offset.
            dropgroupcount.SelectedIndex = DLGV_InnHoleInn.eachcount
            txtEachDist.Text = DLGV_InnHoleInn.eachDist
        Else
            chkrun.Checked = DLGV_InnHoleOut.brun
            dropunit.SelectedIndex = DLGV_InnHoleOut.unit
            Select Case DLGV_InnHoleOut.mode
                Case 0
                    optmode_count.Checked = True
                Case 1
                    optmode_dist.Checked = True
            End Select
            dropcountX.SelectedIndex = DLGV_InnHoleOut.xCount - 1
            dropcountY.SelectedIndex = DLGV_InnHoleOut.yCount - 1
            txtdistX.Text = DLGV_InnHoleOut.xDist
            txtdistY.Text = DLGV_InnHoleOut.yDist
            txtdist2panel.Text = DLGV_InnHoleOut.Dist2Panel
            txtholesize.Text = DLGV_InnHoleOut.size
            dropgroupcount.SelectedIndex = DLGV_InnHoleOut.eachcount
            txtEachDist.Text = DLGV_InnHoleOut.eachDist
        End If
    End Sub
    Private Sub ShowResult()
        Dim ept As New WeldeNor.EPhysicalLayers
        Dim eplTemp As WeldeNor.EPhysicalLayer
        Dim elayer As WeldeNor.EDatalayer
        Dim egrpKeepOut As New WeldeNor.ELayerGroup
        Dim egrpInnHole As New WeldeNor.ELayerGroup
        Dim nToolListIndex As Integer

        Dim iCount As Integer


        Dim ACreatework As New ClsAct_CreateInnHole

        ' Invalid text stops the preview before the view is touched; the CDbl conversions further
        ' down rely on this check.
        If CheckValuePass() = False Then Exit Sub
        If iplview = 0 Then
            iplview = MDL_GetTempViewPL(True)
        End If

        eplTemp = ept.Item(iplview)
        eplTemp.Name = "Map"
        ' Clearing the view first keeps repeated redraws from stacking extra layers.
        MDL_RemoveDataLayersInPLView(eplTemp)

        nToolListIndex = MDL_GetFabPanelTable(True)

        ' Both passes insert after position 0 and then read position 1. The layer named InnHole on
        ' the second pass therefore ends up first and keepout second, which matches the .1 and .2
        ' suffixes below.
        For iCount = 1 To 2
            eplTemp.AddNewDataLayerAfterNth(0)
            elayer = eplTemp.GetNthDataLayer(1)
            If iCount = 1 Then
                elayer.Name = "keepout"
                elayer.TraceColor = WeldeNor.GCB_COLOR.GCB_CLR_RED
            Else
                elayer.Name = "InnHole"
                elayer.PadColor = WeldeNor.GCB_COLOR.GCB_CLR_GREEN
                elayer.TraceColor = WeldeNor.GCB_COLOR.GCB_CLR_BLUE
            End If
            elayer.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.GCB_TLT_PRIMARY, nToolListIndex, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCB_TFTA_VERIFY_RUN_ERROR)

        Next

        ' For view 3 the names are P3.1 and P3.2.
        egrpInnHole.Text = "P" & iplview & ".1"
        egrpKeepOut.Text = "P" & iplview & ".2"

        MDL_CreateViewPanelBox(egrpKeepOut.Text)
        egrpKeepOut.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LES_EDITABLE)

        ' When the run box is clear the layers are still rebuilt, but no holes are generated.
        If chkrun.Checked = True Then
            ACreatework.RunLayer = egrpInnHole.Text
            ACreatework.RunLayerType = "out"
            ACreatework.IsInnLayer = _binn
            ACreatework.IsForView = True
            ACreatework.Unit = dropunit.SelectedIndex
            ' Mode 0 is the count option and 1 the distance option, the same encoding the settings
            ' stores use.
            ACreatework.CreateMode = IIf(optmode_count.Checked = True, 0, 1)
            ACreatework.CountX = CInt(dropcountX.Text)
            ACreatework.CountY = CInt(dropcountY.Text)
            ACreatework.CountGroup = dropgroupcount.SelectedIndex
            ACreatework.DistX = CDbl(txtdistX.Text)
            ACreatework.DistY = CDbl(txtdistY.Text)
            ACreatework.HoleSize = CDbl(txtholesize.Text)
            ACreatework.Dist2Panel = CDbl(txtdist2panel.Text)
            ACreatework.DistEachHole = CDbl(txtEachDist.Text)
            ACreatework.Act()
        End If
        egrpInnHole.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LES_EDITABLE)

        MDL_SetDisplaySize()

    End Sub
    ''' <summary>
    ''' Count inputs and distance inputs are enabled opposite each other, so only the inputs of the
    ''' selected mode can be edited. The group, hole size and panel-distance inputs stay enabled in
    ''' both modes.
    ''' </summary>
    Private Sub SetModeControls()
        lblcountX.Enabled = optmode_count.Checked
        lblcountY.Enabled = optmode_count.Checked
        dropcountX.Enabled = optmode_count.Checked
        dropcountY.Enabled = optmode_count.Checked
        lbldistX.Enabled = optmode_dist.Checked
        lbldistY.Enabled = optmode_dist.Checked
        txtdistX.Enabled = optmode_dist.Checked
        txtdistY.Enabled = optmode_dist.Checked
    End Sub

    ''' <summary>
    ''' Checks the five text inputs as doubles in order and returns False at the first one that
    ''' fails. The count lists are not checked because their text comes from list items.
    ''' </summary>
    Private Function CheckValuePass() As Boolean
        Using sp As New Cls_ScriptTools
            If sp.CheckTextBox(txtdist2panel, MyValueType.Ddouble, False, False, "", lbldist2panel.Text) <> MyValueType.Pass Then
                Return False
            End If
            If sp.CheckTextBox(txtdistX, MyValueType.Ddouble, False, False, "", lbldistX.Text) <> MyValueType.Pass Then
                Return False
            End If
            If sp.CheckTextBox(txtdistY, MyValueType.Ddouble, False, False, "", lbldistY.Text) <> MyValueType.Pass Then
                Return False
            End If
            If sp.CheckTextBox(txtEachDist, MyValueType.Ddouble, False, False, "", lblEachDist.Text) <> MyValueType.Pass Then
                Return False
            End If
            If sp.CheckTextBox(txtholesize, MyValueType.Ddouble, False, False, "", lblholesize.Text) <> MyValueType.Pass Then
                Return False
            End If
        End Using
        Return True
    End Function


    ''' <summary>
    ''' Releases the temporary view so it does not outlive the dialog, however the form closes.
    ''' </summary>
    Private Sub Frm_SetInnHole_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If iplview > 0 Then
            MDL_RemoveViewPL(iplview)
        End If
    End Sub

    Private Sub Frm_SetInnHole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.GC_Logo
        MDL_SetFormLocation2ViewMode(Me)
        ' Controls are filled before the preview because ShowResult reads them.
        Call SetDialogValue()
        iplview = MDL_GetTempViewPL(True)
        ShowResult()
    End Sub
    Private Sub optmode_count_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optmode_count.CheckedChanged
        SetModeControls()
    End Sub

    Private Sub optmode_dist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optmode_dist.CheckedChanged
        SetModeControls()
    End Sub

    Private Sub btnredraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnredraw.Click
        If iplview > 0 Then
            ShowResult()
        End If
    End Sub

    Private Sub btnsave_inner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Dim bMode As Boolean

        bMode = True

        If CheckValuePass() = False Then Exit Sub

        If _binn = True Then
            DLGV_InnHoleInn.brun = chkrun.Checked
            DLGV_InnHoleInn.unit = dropunit.SelectedIndex
            ' bMode is always True here, so this test reduces to whether the count option is
            ' ticked: ticked stores 0, otherwise 1.
            If bMode = optmode_count.Checked Then
                DLGV_InnHoleInn.mode = 0
            Else
                DLGV_InnHoleInn.mode = 1
            End If
            DLGV_InnHoleInn.xCount = CInt(dropcountX.Text)
            DLGV_InnHoleInn.yCount = CInt(dropcountY.Text)
            DLGV_InnHoleInn.xDist = CDbl(txtdistX.Text)
            DLGV_InnHoleInn.yDist = CDbl(txtdistY.Text)
            DLGV_InnHoleInn.Dist2Panel = CDbl(txtdist2panel.Text)
            DLGV_InnHoleInn.size = CDbl(txtholesize.Text)
            ' Stored as the list index, matching how SetDialogValue restores it.
            DLGV_InnHoleInn.eachcount = dropgroupcount.SelectedIndex
            DLGV_InnHoleInn.eachDist = CDbl(txtEachDist.Text)
        Else
            DLGV_InnHoleOut.brun = chkrun.Checked
            DLGV_InnHoleOut.unit = dropunit.SelectedIndex
            If bMode = optmode_count.Checked Then
                DLGV_InnHoleOut.mode = 0
            Else
                DLGV_InnHoleOut.mode = 1
            End If
            DLGV_InnHoleOut.xCount = CInt(dropcountX.Text)
            DLGV_InnHoleOut.yCount = CInt(dropcountY.Text)
            DLGV_InnHoleOut.xDist = CDbl(txtdistX.Text)
            DLGV_InnHoleOut.yDist = CDbl(txtdistY.Text)
            DLGV_InnHoleOut.Dist2Panel = CDbl(txtdist2panel.Text)
            DLGV_InnHoleOut.size = CDbl(txtholesize.Text)
            DLGV_InnHoleOut.eachcount = dropgroupcount.SelectedIndex
            DLGV_InnHoleOut.eachDist = CDbl(txtEachDist.Text)
        End If
        ' When the form is shown modally, setting DialogResult closes it, which runs the closing
        ' handler that releases the view.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub


End Class
