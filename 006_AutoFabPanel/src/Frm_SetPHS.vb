' Edits the settings for one creation step (unit, which sides to run, hole size, distance to
' panel) and previews the result live in a temporary view. Loading fills the controls from the
' shared DLGV_PHS values, gets a temporary view and draws a first preview. The first successful
' preview builds the view's data layers, panel box and pins. Later previews only wipe the old
' output and run ClsAct_CreatePHS again with the current control values. Save validates and writes
' the values back to DLGV_PHS, and closing the form removes the temporary view.
Imports WeldeNor

Public Class Frm_SetPHS
    Private _bEng As Boolean
    ''' <summary>
    ''' Number of the temporary view physical layer; 0 means none has been obtained yet, which the
    ''' event handlers and FormClosing check before using it.
    ''' </summary>
    Private iplview As Integer
    ''' <summary>
    ''' Stays True until a preview passes validation, so a failed first attempt leaves the layer
    ''' setup to be done on the next try.
    ''' </summary>
    Private bfirstshow As Boolean = True
    Private vvdlg As Struct_DialogValue_PhenSi = New Struct_DialogValue_PhenSi()

    Private Sub SetStringImage()
        _bEng = GP.bIsEng
        If _bEng Then
            Me.Text = Me.Text
            Me.lblunit.Text = "Unit"
            Me.btnredraw.Text = "Redraw"
            Me.lblpos.Text = "Position"
            Me.chkupdown.Text = "Up Down side"
            Me.chkleftright.Text = "Left Right side"
        End If
    End Sub

    Private Sub SetDialogValue()
        dropunit.SelectedIndex = DLGV_PHS.Unit
        chkupdown.Checked = DLGV_PHS.bRunUpdDown
        chkleftright.Checked = DLGV_PHS.bRunLeftRight
        txtholesize.Text = DLGV_PHS.HoleSize
        txtdistpanel.Text = DLGV_PHS.Dist2Panel
    End Sub

    Private Sub ShowResult()
        Dim pl As New EPhysicalLayers
        Dim ipl As EPhysicalLayer
        Dim datalayer As EDatalayer
        Dim ds As New ELayerGroup
        Dim lgview As New ELayerGroup
        Dim itable As Integer
        Dim vact As ClsAct_CreatePHS = New ClsAct_CreatePHS()
        If Me.CheckValuePass() Then
            If Me.bfirstshow Then
                Dim vact2 As ClsAct_PanelItemCreation = New ClsAct_PanelItemCreation()
                ' Load normally sets this already; this covers the case where it is still 0.
                If Me.iplview = 0 Then
                    Me.iplview = MdlMain.MDL_GetTempViewPL(True)
                End If
                ipl = pl.Item(Me.iplview)
                ipl.Name = "Map"
                MdlMain.MDL_RemoveDataLayersInPLView(ipl)
                itable = MdlMain.MDL_GetFabPanelTable(True)
                ' Each pass inserts after position 0 and then configures the layer read back at
                ' position 1, taken as the one just added; both layers get the same NC tool table.
                For i As Integer = 1 To 2
                    ipl.AddNewDataLayerAfterNth(0)
                    datalayer = ipl.GetNthDataLayer(1)
                    If i = 1 Then
                        datalayer.Name = "keepout"
                        datalayer.TraceColor = GCB_COLOR.COLOR_RED
                        datalayer.PadColor = GCB_COLOR.COLOR_RED
                    Else
                        datalayer.Name = "Font"
                        datalayer.PadColor = GCB_COLOR.COLOR_BLUE
                        datalayer.TraceColor = GCB_COLOR.COLOR_YELLOW
                    End If
                    datalayer.SetToolList(GCB_TOOL_LIST_TYPE.TOOL_LIST_NC, itable, GCB_TOO_FEW_TOOLS_ACTION.GCB_TFTA_ADD_CYCLIC)
                Next
                Me.bfirstshow = False
                ' Layer names come from the view number: view 3 gives "P3.1" for the preview
                ' output and "P3.2" for the panel box and pins.
                lgview.Text = "P" & Me.iplview & ".1"
                ds.Text = "P" & Me.iplview & ".2"
                MdlMain.MDL_CreateViewPanelBox(ds.Text)
                ds.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAY_WORK)
                vact2.CreatePin(True, ds.Text, Me.iplview)
                vact2.Dispose()
            Else
                lgview.Text = "P" & Me.iplview & ".1"
                ds.Text = "P" & Me.iplview & ".2"
                ds.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAY_WORK)
                ' Later previews mark everything on the output layer and delete it to the buffer,
                ' so a redraw does not pile up on the previous drawing.
                lgview.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAY_WORK_NO_DISP)
                Gf.MarkAll(lgview.Text)
                If (Gf.GCBNumMarked > 0) Then
                    Gf.DeleteToBuffer()
                End If
            End If
            ' The action gets the unsaved control values through vvdlg, so the preview shows edits
            ' before Save stores them in DLGV_PHS.
            Me.CollectDialogValue()
            vact.RunLayer = lgview.Text
            vact.PLno = Me.iplview
            vact.IsEng = Me._bEng
            vact.DialogValue = Me.vvdlg
            vact.Act(True, "map")
            lgview.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAY_WORK)
            ds.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAY_WORK)
            MdlMain.MDL_SetDisplaySize()
        End If
    End Sub

    Private Function CheckValuePass() As Boolean
        Dim chkBool As Boolean = True
        ' At least one side must be chosen; the message follows the language flag.
        If chkleftright.Checked = False And chkupdown.Checked = False Then
            If _bEng Then
                MsgBox("Please select at least one side to create !", MsgBoxStyle.Information, "Message")
            Else
                MsgBox("沒有選取任何所要建立的方向 !", MsgBoxStyle.Information, "訊息")
            End If
            Return False
        End If
        ' Both boxes are checked even when the first fails, and the result is True only if both
        ' return Pass.
        Using vsc As New Cls_ScriptTools
            If vsc.CheckTextBox(txtholesize, MyValueType.Ddouble, False, False, DLGV_PHS.HoleSize, lblholesize.Text) <> MyValueType.Pass Then
                chkBool = False
            End If
            If vsc.CheckTextBox(txtdistpanel, MyValueType.Ddouble, False, False, DLGV_PHS.Dist2Panel, lbldistpanel.Text) <> MyValueType.Pass Then
                chkBool = False
            End If
        End Using
        Return chkBool
    End Function

    Private Sub CollectDialogValue()
        vvdlg.Unit = dropunit.SelectedIndex
        vvdlg.bRunUpdDown = chkupdown.Checked
        vvdlg.bRunLeftRight = chkleftright.Checked
        vvdlg.HoleSize = txtholesize.Text
        vvdlg.Dist2Panel = txtdistpanel.Text
    End Sub

    Private Sub Frm_SetPHS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The view is removed only if one was obtained.
        If Me.iplview > 0 Then
            MdlMain.MDL_RemoveViewPL(Me.iplview)
        End If
    End Sub

    Private Sub Frm_SetPHS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        MDL_SetFormLocation2ViewMode(Me)
        _bEng = MDL_IsEngLang()
        SetStringImage()
        SetDialogValue()
        Me.iplview = MdlMain.MDL_GetTempViewPL(True)
        ShowResult()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        If CheckValuePass() Then
            DLGV_PHS.Unit = dropunit.SelectedIndex
            DLGV_PHS.bRunLeftRight = chkleftright.Checked
            DLGV_PHS.bRunUpdDown = chkupdown.Checked
            DLGV_PHS.HoleSize = txtholesize.Text
            DLGV_PHS.Dist2Panel = txtdistpanel.Text
            ' On a form shown modally, setting DialogResult closes it; if validation fails, the
            ' form stays open.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnredraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnredraw.Click
        If iplview > 0 Then
            ShowResult()
        End If
    End Sub

    Private Sub chkleftright_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkleftright.CheckedChanged
        ' SetDialogValue changes these boxes during Load before iplview is set, and this guard
        ' keeps that from starting a preview too early.
        If iplview > 0 Then
            ShowResult()
        End If
    End Sub

    Private Sub chkupdown_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkupdown.CheckedChanged
        If iplview > 0 Then
            ShowResult()
        End If
    End Sub
End Class
