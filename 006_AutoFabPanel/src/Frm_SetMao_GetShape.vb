' Lets the user pick a rivet hole shape file from the shape folder and previews it in the graphics
' window on a layer that the form owns. Load fills the list and draws the first preview. Later
' selection changes redraw the preview. The bfirst flag keeps the list fill from starting a draw
' before Load calls ShowResult itself. idlu holds the preview layer's position from its creation
' until FormClosing unloads it. Save writes the chosen file name back to DLGV_Mao.CapName.
Imports WeldeNor

Public Class Frm_SetMao_GetShape
    ''' <summary>
    ''' Position of the preview layer among the unassigned layers; 0 means it has not been created
    ''' yet.
    ''' </summary>
    Private idlu As Integer

    ''' <summary>
    ''' Stays True until the first ShowResult finishes, so SelectedIndexChanged does nothing while
    ''' the list is being filled.
    ''' </summary>
    Private bfirst As Boolean = True

    ''' <summary>
    ''' Each file name in the shape folder becomes one list entry, and the entry equal to the stored
    ''' cap name is selected.
    ''' </summary>
    Private Sub ListShape()
        Dim di As New IO.DirectoryInfo(MDL_GetMaoShapeFolder)

        Dim ltcount As Integer = 0

        For Each FI As IO.FileInfo In di.GetFiles
            lstshape.Items.Add(FI.Name)
        Next
        ' FindStringExact gives -1 when no entry matches, so the list then has no selection and
        ' ShowResult skips drawing.
        ltcount = lstshape.FindStringExact(DLGV_Mao.CapName)
        lstshape.SelectedIndex = ltcount
    End Sub
    ''' <summary>
    ''' On the first call this creates the preview layer. On later calls it clears that layer's
    ''' previous shape, then draws the selected shape file onto it.
    ''' </summary>
    Private Sub ShowResult()
        Dim elg As New WeldeNor.ELayerGroup
        Dim ed As WeldeNor.EDatalayer
        Dim eul As New WeldeNor.EUnassignedLayers
        elg.Text = "all"
        elg.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LES_NONE)
        If lstshape.Text <> "" Then
            ' Setting SelectedIndex in ListShape raised SelectedIndexChanged while bfirst was
            ' still True, so Load's call is the first one here.
            If idlu = 0 Then
                'Load rc.

                Dim itable As Integer = MDL_GetFabPanelTable(True)
                eul.AddNewUnassignedLayer(0)

                ' With more than one unassigned layer, the first one is moved to the end, and the
                ' last layer is then taken as the preview.
                If (eul.NLayers > 1) Then
                    eul.MoveMthUnassignedLayerAfterNth(1, eul.NLayers)
                End If

                ed = eul(eul.NLayers)
                ed.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.GCB_TLT_PANEL, itable, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCB_TFTA_EmptyUsed)
                idlu = eul.NLayers
            Else
                ed = eul(idlu)
                ed.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LES_ETCH
                ' Every item on the preview layer is marked and deleted only if something was
                ' marked, so the new shape does not overlap the old one.
                Gf.MarkAll(ed.LayerGroupText)
                If Gf.GCBNumMarked > 0 Then
                    Gf.DeleteToBuffer()
                End If
            End If

            ed = eul.Item(idlu)
            Using scus As New ShowCustoPadShape
                scus.Act(ed.LayerGroupText, MDL_GetMaoShapeFolder & lstshape.Text)
            End Using

            Gf.Unmark()
        End If
        Gf.ZoomExtents()
        Gf.RedisplayGraphicsWindow()
        bfirst = False
    End Sub

    Private Sub Frm_SetMao_GetShape_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim eul As New WeldeNor.EUnassignedLayers
        ' The layer is unloaded only if ShowResult created it.
        If idlu > 0 Then
            eul.Item(idlu).Unload(True)
        End If


    End Sub

    Private Sub Frm_SetMao_GetShape_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.GC_Logo
        MDL_SetFormLocation2ViewMode(Me)
        If GP.bIsEng Then
            Me.Text = "Rivet Hole Shape"
        End If
        ListShape()
        ShowResult()

    End Sub

    Private Sub lstshape_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstshape.SelectedIndexChanged
        If bfirst = True Then
            Exit Sub
        End If
        ShowResult()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        If lstshape.Text <> "" Then

            ' An empty selection leaves the stored cap name as it was, but the dialog still
            ' returns OK.
            DLGV_Mao.CapName = lstshape.Text

        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
End Class
