''' <summary>
''' A dialog that edits the pin-placement settings kept in DLGV_PinMain and previews the resulting
''' pins on a temporary physical layer. On load it copies the stored settings into the controls,
''' gets the temporary layer and draws a preview. The redraw button repeats the preview from the
''' current control values. ShowResult clears that layer, adds keepout and PIN data layers and
''' builds the panel box. It then passes the control values to ClsAct_CreatePin in view mode. Save
''' writes the values back only when validation passes, and closing the form releases the temporary
''' layer that iplview tracks.
''' </summary>
Public Class Frm_SetPin_Main
    ''' <summary>
    ''' Number of the temporary preview physical layer. Zero means none has been obtained yet, which
    ''' blocks redraw and cleanup.
    ''' </summary>
    Dim iplview As Integer = 0

    Private Sub SetDialogValue()
        dropunit.SelectedIndex = DLGV_PinMain.unit
        ' The stored count maps to the list index count minus one, so a count of 3 selects index
        ' 2.
        dropcount.SelectedIndex = DLGV_PinMain.count - 1
        dropcountleftdown.SelectedIndex = DLGV_PinMain.CountLeftDown
        chkleftright.Checked = DLGV_PinMain.bleftright
        chkupdown.Checked = DLGV_PinMain.bupdown
        txtdist2panel.Text = DLGV_PinMain.DistPanel
        txtpin2pin.Text = DLGV_PinMain.DistPin
        txtpinsize.Text = DLGV_PinMain.PinSize
        chkprevent.Checked = DLGV_PinMain.bPinOffset
        dropprevent.SelectedIndex = DLGV_PinMain.iPinOffsetSide
        txtprevent.Text = DLGV_PinMain.PinOffsetDist

        ' Called directly because SelectedIndexChanged does not fire when the unit index is
        ' already the stored value.
        ChangeLabelUnitText()
    End Sub
    Private Sub ShowResult()
        Dim PLs As New WeldeNor.EPhysicalLayers
        Dim pobjPL As WeldeNor.EPhysicalLayer
        Dim pDL As WeldeNor.EDatalayer
        Dim LaG4PreView As New WeldeNor.ELayerGroup
        Dim LaG4Pin As New WeldeNor.ELayerGroup
        Dim itable As Integer
        Dim CP As New ClsAct_CreatePin

        ' Invalid input stops here, before the layer is cleared, so the previous preview stays on
        ' screen.
        If CheckValuePass() = False Then Exit Sub

        ' Gets a layer here if none is held yet.
        If (iplview = 0) Then iplview = MDL_GetTempViewPL(True)

        pobjPL = PLs.Item(iplview)
        pobjPL.Name = "Map"

        ' Clearing the old data layers first stops repeated redraws from piling up layers.
        MDL_RemoveDataLayersInPLView(pobjPL)

        itable = MDL_GetFabPanelTable(True)

        ' Each pass inserts after position 0 and reads back position 1, the layer just added.
        ' After both passes PIN sits at position 1 and keepout at position 2.
        For q As Integer = 1 To 2
            pobjPL.AddNewDataLayerAfterNth(0)
            pDL = pobjPL.GetNthDataLayer(1)
            If q = 1 Then
                pDL.Name = "keepout"
                pDL.TraceColor = WeldeNor.GCB_COLOR.CGC_COLOR_BLUE
            Else
                pDL.Name = "PIN"
                pDL.PadColor = WeldeNor.GCB_COLOR.CGC_COLOR_YELLOW
                pDL.TraceColor = WeldeNor.GCB_COLOR.CGC_COLOR_BROWN
            End If
            ' Both layers use the fab panel tool table, and tools that are missing are added as
            ' round padstacks.
            pDL.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.CGC_TOOL_LIST_SYSTEM, itable, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.CGC_TOO_FEW_TOOLS_ACTION_ADD_ROUND_PADSTACK)
        Next

        ' Group names come from the layer number, so layer 4 gives P4.1 for the pins and P4.2 for
        ' the panel box.
        LaG4Pin.Text = "P" & iplview & ".1"
        LaG4PreView.Text = "P" & iplview & ".2"

        MDL_CreateViewPanelBox(LaG4PreView.Text)

        LaG4PreView.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.CGC_LAYER_EDIT_STATUS_READONLY)

        ' The creator gets the raw control values. The distance texts have already passed
        ' CheckValuePass, and the offset distance is checked only when the offset is enabled.
        CP.IsForView = True
        CP.RunLayer = LaG4Pin.Text
        CP.PLno = iplview
        CP.Unit = dropunit.SelectedIndex
        CP.PinCount = dropcount.Text
        CP.PinCountLeftDown = dropcountleftdown.Text
        CP.IsRunUpDown = chkupdown.Checked
        CP.IsRunLeftRight = chkleftright.Checked
        CP.Dist2Panel = txtdist2panel.Text
        CP.DistPin2Pin = txtpin2pin.Text
        CP.PinSize = txtpinsize.Text
        CP.IsUseOffset = chkprevent.Checked
        CP.OffsetSide = dropprevent.SelectedIndex
        CP.OffsetDist = txtprevent.Text
        CP.Act()
        ' The pin group is locked only after Act has drawn into it.
        LaG4Pin.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.CGC_LAYER_EDIT_STATUS_READONLY)

        Call MDL_SetDisplaySize()
    End Sub
    Private Function CheckValuePass() As Boolean
        Dim m_Scrptools As New Cls_ScriptTools

        ' Returns on the first field that fails, so later fields are not checked.
        If m_Scrptools.CheckTextBox(txtdist2panel, MyValueType.Ddouble, False, True, DLGV_PinMain.DistPanel, lbldist2panel.Text) <> MyValueType.Pass Then Return False
        If m_Scrptools.CheckTextBox(txtpin2pin, MyValueType.Ddouble, False, True, DLGV_PinMain.DistPin, lblpin2pin.Text) <> MyValueType.Pass Then Return False
        If m_Scrptools.CheckTextBox(txtpinsize, MyValueType.Ddouble, False, True, DLGV_PinMain.PinSize, lblpinsize.Text) <> MyValueType.Pass Then Return False
        If chkprevent.Checked = True Then
            If m_Scrptools.CheckTextBox(txtprevent, MyValueType.Ddouble, False, True, DLGV_PinMain.PinOffsetDist, chkprevent.Text) <> MyValueType.Pass Then Return False
        End If

        Return True
    End Function
    Private Sub ShowFrmInnOutDialog(ByVal binn As Boolean)
        Dim dialog As New frm_SetPin_InnOut
        Dim count As Integer
        ' The sub-dialog receives the total of both counts, so 3 and 2 give 5.
        count = CInt(dropcount.Text) + CInt(dropcountleftdown.Text)
        dialog.IsInnLayer = binn
        dialog.PinCount = count
        dialog.ShowDialog()
        dialog.Dispose()
    End Sub
    Private Sub ChangeLabelUnitText()
        For Each p As Label In Me.Controls.OfType(Of Label)
            ' Matches any label whose name contains lblunit, but only labels placed directly on
            ' the form, because Me.Controls does not include controls inside containers.
            If InStr(p.Name, "lblunit") > 0 Then
                p.Text = dropunit.Text
            End If
        Next
    End Sub
    Private Sub Frm_SetPin_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the temporary layer however the form is closed.
        If iplview > 0 Then Call MDL_RemoveViewPL(iplview)
    End Sub
    Private Sub Frm_SetPin_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.GC_Logo
        Me.Text = Me.Text
        Call MDL_SetFormLocation2ViewMode(Me)
        Call SetDialogValue()

        ' Load always gets a fresh layer before the first preview.
        iplview = MDL_GetTempViewPL(True)
        ShowResult()
    End Sub
    Private Sub btnredraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnredraw.Click
        ' Does nothing while no preview layer exists.
        If iplview > 0 Then Call ShowResult()
    End Sub
    Private Sub btnsave_inner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        If Me.CheckValuePass = False Then
            Exit Sub
        End If
        DLGV_PinMain.unit = dropunit.SelectedIndex
        ' The list text saved here is read back at load as index count minus one.
        DLGV_PinMain.count = dropcount.Text
        DLGV_PinMain.CountLeftDown = dropcountleftdown.Text
        DLGV_PinMain.bleftright = chkleftright.Checked
        DLGV_PinMain.bupdown = chkupdown.Checked
        DLGV_PinMain.DistPanel = txtdist2panel.Text
        DLGV_PinMain.DistPin = txtpin2pin.Text
        DLGV_PinMain.PinSize = txtpinsize.Text
        DLGV_PinMain.bPinOffset = chkprevent.Checked
        DLGV_PinMain.iPinOffsetSide = dropprevent.SelectedIndex
        DLGV_PinMain.PinOffsetDist = txtprevent.Text

        ' Setting DialogResult closes the modal form. Cancel closes it the same way without
        ' saving.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnmapsetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnmapsetting.Click
        Dim Frm As New Frm_SetPin_Map
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub
    Private Sub btninnsetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btninnsetting.Click
        Call ShowFrmInnOutDialog(True)
    End Sub
    Private Sub btnoutsetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnoutsetting.Click
        Call ShowFrmInnOutDialog(False)
    End Sub
    Private Sub btnmasksetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnmasksetting.Click
        Dim Frm As New Frm_SetPin_Mask
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub
    Private Sub btnsilksetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsilksetting.Click
        Dim Frm As New Frm_SetPin_Silk
        Frm.ShowDialog()
        Frm.Dispose()
    End Sub
    Private Sub btncnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncnl.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub dropunit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dropunit.SelectedIndexChanged
        ChangeLabelUnitText()
    End Sub
End Class
