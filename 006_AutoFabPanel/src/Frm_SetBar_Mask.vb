' Edits the bar-mask settings held in DLGV_BarMask and previews them on a temporary view physical
' layer. On load the stored settings are copied into the controls, the preview layer is created
' and drawn. The redraw button and both mode buttons check the text boxes and then rebuild the
' preview. Saving writes the controls back to DLGV_BarMask and returns OK. iplview is shared by
' every drawing step and is released when the form closes, and _iunit lets a unit change convert
' the three distance boxes from the previous unit.
Option Strict Off
Option Explicit On

Imports WeldeNor


Public Class Frm_SetBar_Mask

    ''' <summary>
    ''' Index of the preview physical layer; zero means none exists yet, which the mode handlers use
    ''' to skip drawing while the form is still loading.
    ''' </summary>
    Private iplview As Integer = 0
    ''' <summary>
    ''' Unit index that the distance boxes are currently written in, used as the source unit when
    ''' dropunit changes.
    ''' </summary>
    Private _iunit As Integer = 0


    ''' <summary>
    ''' Setting dropunit here can raise SelectedIndexChanged while _iunit is still 0, but the boxes
    ''' are refilled from DLGV_BarMask right after.
    ''' </summary>
    Private Sub SetDialogValue()
        dropunit.SelectedIndex = DLGV_BarMask.unit
        _iunit = dropunit.SelectedIndex

        If (DLGV_BarMask.mode = 0) Then
            optmode_fill.Checked = True
        Else
            optmode_empty.Checked = True
        End If

        txtmargin.Text = CStr(DLGV_BarMask.margin)
        txtedge.Text = CStr(DLGV_BarMask.edge)
        chkoutbox.Checked = DLGV_BarMask.baddbox
        txtoutboxdist.Text = CStr(DLGV_BarMask.boxDist)
    End Sub

    ''' <summary>
    ''' Rebuilds the preview from scratch: clears the view layer, adds a keepout and a Vent data
    ''' layer, draws the panel outline and then either the vent hatch or the outer box.
    ''' </summary>
    Private Sub ShowResult()
        Dim PLs As New EPhysicalLayers
        Dim PL As EPhysicalLayer
        Dim DL As EDatalayer
        Dim panelLG As New ELayerGroup
        Dim BarLG As New ELayerGroup
        Dim toollistIdx As Integer

        Dim ClsACBAR As New ClsAct_CreateBarBox
        Dim ClsACVENTHATCH As New ClsAct_CreateBar_Vent

        If (iplview = 0) Then
            iplview = MDL_GetTempViewPL(True)
        End If


        PL = PLs.Item(iplview)
        MDL_RemoveDataLayersInPLView(PL)
        toollistIdx = MDL_GetFabPanelTable(True)

        ' Each pass treats layer 1 as the one just added, so after the loop Vent sits at position
        ' 1 and keepout at position 2, matching the P<n>.1 and P<n>.2 groups below.
        For i As Integer = 1 To 2 Step 1
            PL.AddNewDataLayerAfterNth(0)
            DL = PL.GetNthDataLayer(1)

            If (i = 1) Then
                DL.Name = "keepout"
                DL.TraceColor = GCB_COLOR.GCBLUE
            Else
                DL.Name = "Vent"
                DL.PadColor = GCB_COLOR.GCRED
                DL.TraceColor = GCB_COLOR.gcyellow
            End If
            DL.SetToolList(GCB_TOOL_LIST_TYPE.GCBTOOLLIST, CShort(toollistIdx), GCB_TOO_FEW_TOOLS_ACTION.GCBFINDANDCREATEMISSINGTOOLS)
        Next

        ' With iplview = 5 the groups are "P5.2" for the panel (keepout) and "P5.1" for the bar
        ' (Vent).
        panelLG.Text = "P" + CStr(iplview) + ".2"
        BarLG.Text = "P" + CStr(iplview) + ".1"
        Dim spacing As Double

        ' Hatch spacing per unit index: 3.81 is 0.15 × 25.4, and 150 and 3810 are 1000 times 0.15
        ' and 3.81. An index outside 0 to 3 leaves spacing at 0.
        Select Case dropunit.SelectedIndex
            Case Is = 0
                spacing = 0.15
            Case Is = 1
                spacing = 3.81
            Case Is = 2
                spacing = 150.0
            Case Is = 3
                spacing = 3810.0
        End Select

        DL = panelLG.Item(1)
        ' The panel outline always uses the job unit and distance 0, whatever dropunit shows.
        ClsACBAR.CreatePanelBox(panelLG.Text, DLGV_JobInfo.unit, 0)
        DL.EditStatus = GCB_LAYER_EDIT_STATUS.GCBFINISHEDITLAYER

        DL = BarLG.Item(1)

        ' Fill mode hatches vents inside the panel outline using margin and edge; empty mode draws
        ' the outer box only when checked, otherwise the bar layer stays empty.
        If (optmode_fill.Checked = True) Then
            ClsACVENTHATCH.VentHatch(BarLG.Text, panelLG.Text, dropunit.SelectedIndex, 3, spacing, CDbl(txtmargin.Text), CDbl(txtedge.Text))
        Else
            If (chkoutbox.Checked) Then
                ClsACBAR.CreatePanelBox(BarLG.Text, dropunit.SelectedIndex, CDbl(txtoutboxdist.Text))
            End If
        End If

        DL.EditStatus = GCB_LAYER_EDIT_STATUS.GCBFINISHEDITLAYER

        MDL_SetDisplaySize()

    End Sub

    ''' <summary>
    ''' Stops at the first box that fails; all three are checked even in fill mode, where the box
    ''' distance is not used.
    ''' </summary>
    Private Function CheckValuePass() As Boolean
        Dim CheckTBox As New Cls_ScriptTools()


        If (CheckTBox.CheckTextBox(txtmargin, MyValueType.Ddouble, False, True, CStr(DLGV_BarMask.margin), lblmargin.Text) <> MyValueType.Pass) Then
            Return False
        End If

        If (CheckTBox.CheckTextBox(txtedge, MyValueType.Ddouble, False, True, CStr(DLGV_BarMask.edge), lbledge.Text) <> MyValueType.Pass) Then
            Return False
        End If

        If (CheckTBox.CheckTextBox(txtoutboxdist, MyValueType.Ddouble, False, True, CStr(DLGV_BarMask.boxDist), chkoutbox.Text) <> MyValueType.Pass) Then
            Return False
        End If

        Return True
    End Function

    Private Sub Frm_SetBar_Mask_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on both OK and cancel, so the preview layer never outlives the dialog.
        If (iplview > 0) Then
            MDL_RemoveViewPL(iplview)
        End If
    End Sub

    Private Sub FrmSet_Bar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.GC_Logo
        Text = Me.Text

        MDL_SetFormLocation2ViewMode(Me)
        SetDialogValue()
        ' Set after SetDialogValue so the option changes made there do not try to draw.
        iplview = MDL_GetTempViewPL(True)
        ShowResult()

    End Sub

    Private Sub btnredraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnredraw.Click
        If (CheckValuePass() = True) Then
            ShowResult()
        End If
    End Sub

    Private Sub btnsave_mask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave_mask.Click
        If (CheckValuePass() = True) Then
            DLGV_BarMask.unit = dropunit.SelectedIndex

            If (optmode_fill.Checked) Then
                DLGV_BarMask.mode = 0
            Else
                DLGV_BarMask.mode = 1
            End If
            DLGV_BarMask.margin = CDbl(txtmargin.Text)
            DLGV_BarMask.edge = CDbl(txtedge.Text)
            DLGV_BarMask.baddbox = chkoutbox.Checked
            DLGV_BarMask.boxDist = CDbl(txtoutboxdist.Text)
            ' Setting DialogResult closes the modal form; a failed check leaves it open with
            ' nothing saved.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub optmode_fill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optmode_fill.CheckedChanged
        If (iplview > 0) AndAlso (CheckValuePass() = True) Then
            ShowResult()
        End If
    End Sub

    Private Sub optmode_empty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optmode_empty.CheckedChanged
        If (iplview > 0) AndAlso (CheckValuePass() = True) Then
            ShowResult()
        End If
    End Sub

    Private Sub dropunit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dropunit.SelectedIndexChanged

        ' The revert in the Catch sets the old index again, which re-enters this handler but then
        ' sees no change.
        If (dropunit.SelectedIndex <> _iunit) Then

            Try
                Dim sMargin As String = txtmargin.Text
                Dim sEdge As String = txtedge.Text
                Dim sBox As String = txtoutboxdist.Text

                If sMargin <> "" Then
                    ' The dropdown index is cast to GCB_UNITS, so the list order must match that
                    ' enum. A box that is not a number stops conversion before any box is changed,
                    ' and _iunit keeps the old unit.
                    sMargin = CStr(Gf.ConvertUnits(CDbl(sMargin), CType(_iunit, GCB_UNITS), CType(dropunit.SelectedIndex, GCB_UNITS)))
                End If

                If sEdge <> "" Then
                    sEdge = CStr(Gf.ConvertUnits(CDbl(sEdge), CType(_iunit, GCB_UNITS), CType(dropunit.SelectedIndex, GCB_UNITS)))
                End If

                If sBox <> "" Then
                    sBox = CStr(Gf.ConvertUnits(CDbl(sBox), CType(_iunit, GCB_UNITS), CType(dropunit.SelectedIndex, GCB_UNITS)))
                End If

                txtmargin.Text = sMargin
                txtedge.Text = sEdge
                txtoutboxdist.Text = sBox

                ' Only updated after all three boxes convert, so the next change converts from the
                ' unit the boxes now hold.
                _iunit = dropunit.SelectedIndex

                ' Also switches the library's global unit to the chosen index.
                WeldeNor.Globals.GCBUNITS = dropunit.SelectedIndex

            Catch ex As Exception
                dropunit.SelectedIndex = _iunit
            End Try

        End If
    End Sub
End Class
