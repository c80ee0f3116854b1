' Lets the user pick a shape file for each of four targets and previews the result live on a data
' layer of the chosen physical layer. The caller sets PLView and TGValue before showing the form,
' because Load reads both. Load fills the four lists, selects the saved shapes and draws a first
' preview. Each later list change rebuilds the preview through ShowResult. Closing removes the
' last preview, and only Save writes the choices back to the shared DLGV_TG values.
Imports System.IO

Public Class Frm_SetTGShape
    Dim _iplview As Integer
    ''' <summary>
    ''' Working copy of the target settings; list changes edit this copy, not DLGV_TG.
    ''' </summary>
    Dim _dlg As Struct_DialogValue_TG
    ''' <summary>
    ''' Position of the current preview data layer on the physical layer, 0 while none exists.
    ''' </summary>
    Dim idlview As Integer
    ''' <summary>
    ''' Stays True until the first preview is drawn, so the selection changes raised while
    ''' SetDialogValue fills the lists do not trigger extra previews.
    ''' </summary>
    Dim bfirstview As Boolean = True
    WriteOnly Property PLView() As Integer
        Set(ByVal value As Integer)
            _iplview = value
        End Set
    End Property
    WriteOnly Property TGValue() As Struct_DialogValue_TG
        Set(ByVal value As Struct_DialogValue_TG)
            _dlg = value
        End Set
    End Property
    Private Sub SetStringImage()
        If bIsEng Then
            Me.Text = "Target Shape Settings"
            Me.lbltg1.Text = "Target 1 shape"
            Me.lbltg2.Text = "Target 2 shape"
            Me.lbltg3.Text = "Target 3 shape"
            Me.lbltg4.Text = "Target 4 shape"
        End If
        ' CreateSide 0, 1 and 2 each pick a picture; any other value leaves the picture box
        ' unchanged.
        Select Case _dlg.CreateSide
            Case 0
                Me.picbox.Image = My.Resources.tgpoint
            Case 1
                Me.picbox.Image = My.Resources.tgpoint2
            Case 2
                Me.picbox.Image = My.Resources.tgpoint_bothside
        End Select
    End Sub
    Private Sub SetDialogValue()
        Dim dir_info As DirectoryInfo = New DirectoryInfo(MDL_GetTGShapeFolder)
        Dim fi As FileInfo
        Dim iidx As Integer = 0
        ' Every file in the shape folder is offered to all four lists, in the order GetFiles
        ' returns them.
        For Each fi In dir_info.GetFiles
            Me.lsttg1.Items.Add(fi.Name)
            Me.lsttg2.Items.Add(fi.Name)
            Me.lsttg3.Items.Add(fi.Name)
            Me.lsttg4.Items.Add(fi.Name)
        Next
        ' FindStringExact gives -1 when the saved name is not in the folder, which leaves that
        ' list with no selection and empty Text.
        iidx = Me.lsttg1.FindStringExact(DLGV_TG.TGPointShape(1))
        Me.lsttg1.SelectedIndex = iidx
        iidx = Me.lsttg2.FindStringExact(DLGV_TG.TGPointShape(2))
        Me.lsttg2.SelectedIndex = iidx
        iidx = Me.lsttg3.FindStringExact(DLGV_TG.TGPointShape(3))
        Me.lsttg3.SelectedIndex = iidx
        iidx = Me.lsttg4.FindStringExact(DLGV_TG.TGPointShape(4))
        Me.lsttg4.SelectedIndex = iidx
    End Sub
    Private Sub ShowResult()
        Dim pls As WeldeNor.EPhysicalLayers
        Dim plg As WeldeNor.ELayerGroup
        Dim plstep As WeldeNor.EPhysicalLayer
        Dim dlv As WeldeNor.EDatalayer
        Dim actcr As ClsAct_CreateTG


        pls = New WeldeNor.EPhysicalLayers
        plg = New WeldeNor.ELayerGroup
        actcr = New ClsAct_CreateTG

        plstep = CType(pls.Item(_iplview), WeldeNor.EPhysicalLayer)
        ' Remove the previous preview layer first, so only one preview exists at a time.
        If idlview > 0 Then
            dlv = CType(plstep.GetNthDataLayer(idlview), WeldeNor.EDatalayer)
            dlv.Unload(True)
            idlview = 0
        End If
        ' The new layer is inserted after position 0, so the code takes it to be data layer 1.
        plstep.AddNewDataLayerAfterNth(0)
        idlview = 1
        dlv = CType(plstep.GetNthDataLayer(idlview), WeldeNor.EDatalayer)

        ' Copy the current list texts into the working copy so the action draws exactly what the
        ' lists show.
        _dlg.TGPointShape(1) = Me.lsttg1.Text
        _dlg.TGPointShape(2) = Me.lsttg2.Text
        _dlg.TGPointShape(3) = Me.lsttg3.Text
        _dlg.TGPointShape(4) = Me.lsttg4.Text
        ' The action draws into the new preview layer, identified by its layer group text.
        actcr.RunLayer = dlv.LayerGroupText
        actcr.PLno = _iplview
        actcr.TGValue = _dlg
        actcr.Act(True, "inn")

        ' Mark only the preview layer with edit status 1 and every other data layer with 0.
        For ilayer As Integer = 1 To plstep.NDataLayers
            dlv = CType(plstep.GetNthDataLayer(ilayer), WeldeNor.EDatalayer)
            If ilayer = idlview Then
                dlv.EditStatus = CType(1, WeldeNor.GCB_LAYER_EDIT_STATUS)
            Else
                dlv.EditStatus = CType(0, WeldeNor.GCB_LAYER_EDIT_STATUS)
            End If
        Next
        MDL_SetDisplaySize()
        bfirstview = False
    End Sub
    Private Sub Frm_SetTGShape_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim pls As WeldeNor.EPhysicalLayers
        Dim plstep As WeldeNor.EPhysicalLayer
        Dim dlv As WeldeNor.EDatalayer

        pls = New WeldeNor.EPhysicalLayers

        ' Without this the last preview layer would stay on the physical layer after the dialog
        ' closes, including after Save.
        If idlview > 0 Then
            plstep = CType(pls.Item(_iplview), WeldeNor.EPhysicalLayer)
            dlv = CType(plstep.GetNthDataLayer(idlview), WeldeNor.EDatalayer)

            dlv.Unload(True)
            Call WeldeNor.Gf.RedisplayGraphicsWindow()
        End If
    End Sub
    Private Sub Frm_SetTGShape_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        MDL_SetFormLocation2ViewMode(Me)
        SetStringImage()
        SetDialogValue()
        ' The lists must be filled and selected before ShowResult reads their text.
        ShowResult()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        ' Empty selections keep the stored shape rather than clearing it.
        If Me.lsttg1.Text <> "" Then
            DLGV_TG.TGPointShape(1) = Me.lsttg1.Text
        End If
        If Me.lsttg2.Text <> "" Then
            DLGV_TG.TGPointShape(2) = Me.lsttg2.Text
        End If
        If Me.lsttg3.Text <> "" Then
            DLGV_TG.TGPointShape(3) = Me.lsttg3.Text
        End If
        If Me.lsttg4.Text <> "" Then
            DLGV_TG.TGPointShape(4) = Me.lsttg4.Text
        End If
        ' Setting DialogResult closes a modal form, which raises FormClosing and removes the
        ' preview.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lsttg1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsttg1.SelectedIndexChanged
        Dim ls As ListBox

        ls = CType(sender, ListBox)
        ' Skip events raised during loading, and ignore the empty text a list gives when it has no
        ' selection.
        If Not bfirstview Then
            If ls.Text <> "" Then
                _dlg.TGPointShape(1) = ls.Text
                ShowResult()
            End If
        End If
    End Sub

    Private Sub lsttg2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsttg2.SelectedIndexChanged
        Dim ls As ListBox

        ls = CType(sender, ListBox)
        If Not bfirstview Then
            If ls.Text <> "" Then
                _dlg.TGPointShape(2) = ls.Text
                ShowResult()
            End If
        End If
    End Sub

    Private Sub lsttg3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsttg3.SelectedIndexChanged
        Dim ls As ListBox

        ls = CType(sender, ListBox)
        If Not bfirstview Then
            If ls.Text <> "" Then
                _dlg.TGPointShape(3) = ls.Text
                ShowResult()
            End If
        End If
    End Sub

    Private Sub lsttg4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsttg4.SelectedIndexChanged
        Dim ls As ListBox

        ls = CType(sender, ListBox)
        If Not bfirstview Then
            If ls.Text <> "" Then
                _dlg.TGPointShape(4) = ls.Text
                ShowResult()
            End If
        End If
    End Sub
End Class
