' Provides a dialog for entering a cut-hole size and previewing it on two temporary view layers
' before the value is saved into DLGV_CutHole. On load the form fills its controls from
' DLGV_CutHole, creates the two temporary layers and draws the preview with ShowResult. The
' preview draws round pads of the entered size on the first layer, and larger round pads plus
' rectangle pads on the second. Saving validates the text box again before storing it. Closing the
' form deletes both temporary layers.
Imports WeldeNor
Public Class Frm_SetCutHole

    Private _bEng As Boolean
    Private stempUlayer As String
    Private stempUlayer2 As String

    ''' <summary>
    ''' Setting this to True hides the menu strip; the property cannot be read back.
    ''' </summary>
    Public WriteOnly Property IsAutoMode As Boolean
        Set(value As Boolean)
            mmenu.Visible = Not value
        End Set
    End Property

    Private Sub SetStringImage()
        If GP.bIsEng Then
            Me.Text = MDL_GetProgramString(Strings_ItemKind.CutHole)
            mmenu_importrc.Text = MDL_GetProgramString(CLS_Strings.dlg_mmenu_loadrc)
            lblholesize.Text = "Hole Size"
        End If
    End Sub

    Private Sub SetDialogValue()
        ' A stored holeSize of zero is taken to mean that no earlier value exists, so the defaults
        ' (unit index 1, size 1) are used instead.
        If DLGV_CutHole.holeSize <> 0 Then
            txtsize.Text = DLGV_CutHole.holeSize
            dropunit.SelectedIndex = DLGV_CutHole.holeUnit
        Else
            dropunit.SelectedIndex = 1
            txtsize.Text = "1"
        End If
    End Sub
    Private Sub ShowResult()
        Dim pLayerGroup As ELayerGroup = New ELayerGroup
        Dim pLayerGroup_tempU1 As ELayerGroup = New ELayerGroup
        Dim pLayerGroup_tempU2 As ELayerGroup = New ELayerGroup
        Dim uoriunit As Integer = GCBUNITS
        Dim pUtempLayer As EDatalayer
        Dim pUtempLayer2 As EDatalayer
        Dim pToolList As EALists = New EALists
        Dim eapers As EAList
        Dim pDist As EDistance = New EDistance

        ' Nothing is drawn when the size text fails validation, so CDbl on txtsize further down
        ' only sees text that passed the check.
        If CheckValuePass() Then
            pLayerGroup.Text = "all"
            pLayerGroup.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_WORK)

            pLayerGroup_tempU1.Text = stempUlayer
            ' Each temporary layer name selects a group whose first item is the layer that gets
            ' drawn on.
            pUtempLayer = pLayerGroup_tempU1.Item(1)
            pUtempLayer.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_MARK_VIEW
            pUtempLayer.PadColor = GCB_COLOR.GCB_BROWN

            pLayerGroup_tempU2.Text = stempUlayer2
            pUtempLayer2 = pLayerGroup_tempU2.Item(1)
            pUtempLayer2.PadColor = GCB_COLOR.GCB_BLUE
            pUtempLayer2.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_MARK_VIEW

            ' pDist.Value is assigned while GCBUNITS is 1 and read back while it is 2; the
            ' caller's GCBUNITS is restored after drawing.
            GCBUNITS = 1
            pDist.Value = CDbl(txtsize.Text)
            GCBUNITS = 2
            eapers = pToolList.Item(pUtempLayer.ToolListNum)
            ' A new aperture is appended to the layer's tool list and then configured as the last
            ' one (index NApers). Pointing PadAperNum at it makes the pads created next use that
            ' aperture.
            eapers.AddAper(eapers.NApers)
            eapers.Item(eapers.NApers).SetNonCustom(GCB_APER_TYPE.GCB_APER_TYPE_ROUND, pDist.Value, pDist.Value)
            pUtempLayer.PadAperNum() = eapers.NApers
            Call createroundpad(pUtempLayer, 1000, 1000, pDist.Value)

            eapers = pToolList.Item(pUtempLayer2.ToolListNum)
            eapers.AddAper(eapers.NApers)
            ' The second layer's round aperture is 12 larger in diameter than the hole, while the
            ' pad positions still use the plain hole size.
            eapers.Item(eapers.NApers).SetNonCustom(GCB_APER_TYPE.GCB_APER_TYPE_ROUND, pDist.Value + 12, pDist.Value + 12)
            pUtempLayer2.PadAperNum() = eapers.NApers
            Call createroundpad(pUtempLayer2, 1000, 1000, pDist.Value)

            eapers.AddAper(eapers.NApers)
            ' Switching PadAperNum before createrectpad makes the rectangle pads use this 6 by
            ' (size+12) aperture.
            eapers.Item(eapers.NApers).SetNonCustom(GCB_APER_TYPE.GCB_APER_TYPE_RECTANGLE, 6, pDist.Value + 12)
            pUtempLayer2.PadAperNum() = eapers.NApers
            Call createrectpad(pUtempLayer2, 1000, 1000, pDist.Value)


            Gf.Unmark()
            MDL_SetDisplaySuitLayer(pUtempLayer.LayerGroupText & "," & pUtempLayer2.LayerGroupText)
            GCBUNITS = uoriunit
        End If

    End Sub


    Private Function CheckValuePass() As Boolean
        Using mycheck As New Cls_ScriptTools
            If mycheck.CheckTextBox(txtsize, MyValueType.Ddouble, False, False, 120, lblholesize.Text) <> MyValueType.Pass Then Return False
        End Using
        Return True
    End Function
    ''' <summary>
    ''' Creates five pads on one row, spaced 2*hsize apart and centred on locx. For example, with
    ''' hsize 10 the x positions are 1000, 980, 960, 1020 and 1040.
    ''' </summary>
    Sub createroundpad(ByRef DL As WeldeNor.EDatalayer, ByVal locx As Double, ByVal locy As Double, ByVal hsize As Double)
        DL.CreatePad(New WeldeNor.EDistance(locx), New WeldeNor.EDistance(locy), 0)
        For i = 2 To 4 Step 2
            DL.CreatePad(New WeldeNor.EDistance(locx - hsize * i), New WeldeNor.EDistance(locy), 0)
        Next
        For i = 2 To 4 Step 2
            DL.CreatePad(New WeldeNor.EDistance(locx + hsize * i), New WeldeNor.EDistance(locy), 0)
        Next
    End Sub
    ''' <summary>
    ''' Creates four pads at odd multiples of hsize from locx, which puts them midway between the
    ''' round pads. For example, with hsize 10 the x positions are 990, 970, 1010 and 1030.
    ''' </summary>
    Sub createrectpad(ByRef DL As WeldeNor.EDatalayer, ByVal locx As Double, ByVal locy As Double, ByVal hsize As Double)
        For i = 1 To 3 Step 2
            DL.CreatePad(New WeldeNor.EDistance(locx - hsize * i), New WeldeNor.EDistance(locy), 0)
        Next
        For i = 1 To 3 Step 2
            DL.CreatePad(New WeldeNor.EDistance(locx + hsize * i), New WeldeNor.EDistance(locy), 0)
        Next

    End Sub

    Private Sub Frm_SetCutHole_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Each layer is removed only if its name is non-empty, which also covers a form that
        ' closes before both layers were created.
        If stempUlayer2 <> "" Then MDL_RemoveThisDataLayer(stempUlayer2)
        If stempUlayer <> "" Then MDL_RemoveThisDataLayer(stempUlayer)

    End Sub
    Private Sub Frm_SetCutHole_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.logo
        _bEng = MDL_IsEngLang()
        MDL_SetFormLocation2ViewMode(Me)
        SetStringImage()
        ' SetDialogValue has to run before ShowResult, which reads txtsize. Both temporary layers
        ' have to exist before ShowResult uses their names.
        SetDialogValue()
        stempUlayer = MdlMain.MDL_CreateTempViewULayer
        stempUlayer2 = MdlMain.MDL_CreateTempViewULayer
        ShowResult()
    End Sub
    Private Sub btnsave_Click(sender As Object, e As EventArgs) Handles btnsave.Click
        If CheckValuePass() Then
            DLGV_CutHole.holeSize = CDbl(txtsize.Text)
            DLGV_CutHole.holeUnit = dropunit.SelectedIndex
            ' Setting DialogResult closes the modal form, and FormClosing then deletes the preview
            ' layers. Invalid input leaves the form open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
