''' <summary>
''' A dialog for editing the shared DLGV_Mao settings: unit, hole size, X/Y counts, X/Y distances,
''' distance mode and shape name. It shows a live preview on a temporary view physical layer. On
''' load it copies DLGV_Mao into the controls, obtains that layer, and draws the preview with
''' ShowResult. Redraw and the two mode options redraw it from the current control values without
''' touching DLGV_Mao. Only Save writes the controls back to DLGV_Mao and returns OK. The temporary
''' layer index in iplview is shared by every handler and is released when the form closes.
''' </summary>
Public Class Frm_SetMao

    Private _bEng As Boolean
    Dim iplview As Integer
    Private Const MaoLayerCount As Integer = 2
    Private dlgvalue As New Struct_DialogValue_Mao


    ''' <summary>
    ''' English captions are applied only when GP.bIsEng is set; otherwise the designer texts stay.
    ''' </summary>
    Private Sub SetStringImage()
        _bEng = GP.bIsEng

        If _bEng Then
            Me.Text = Me.Text
            Me.lblunit.Text = "Unit"
            Me.btnredraw.Text = "Redraw"
        End If
    End Sub

    Private Sub SetDialogValue()
        Me.dropunit.SelectedIndex = DLGV_Mao.Unit
        Me.txtholesize.Text = DLGV_Mao.HoleSize
        ' The count dropdowns start at 2, so CountX 4 selects index 2. Checking an option below
        ' raises CheckedChanged, but during Load iplview is still 0, so no redraw runs yet.
        Me.dropcountX.SelectedIndex = DLGV_Mao.CountX - 2
        Me.dropCountY.SelectedIndex = DLGV_Mao.CountY - 2
        Me.txtdistX.Text = DLGV_Mao.DistX
        Me.txtdistY.Text = DLGV_Mao.DistY
        If DLGV_Mao.DistMode = 0 Then
            Me.optbasicBed.Checked = True
        Else
            Me.optbasicPanel.Checked = True
        End If

        SetImage()
        Me.txtshape.Text = DLGV_Mao.CapName
    End Sub

    ''' <summary>
    ''' Validates the controls, clears the preview layer, and rebuilds it with two data layers. It
    ''' then runs ClsAct_CreateMao on the preview using a private copy of the values, so DLGV_Mao
    ''' itself is not changed.
    ''' </summary>
    Private Sub ShowResult()
        Dim iplPackage As New WeldeNor.EPhysicalLayers, iPl As WeldeNor.EPhysicalLayer
        Dim idl As WeldeNor.EDatalayer, ilg As New WeldeNor.ELayerGroup, ilgView As New WeldeNor.ELayerGroup
        Dim iToolID As Integer
        Dim iAct As New ClsAct_CreateMao

        If CheckValuePass() = False Then
            Exit Sub
        End If

        ' Obtains the temporary view layer if none is held yet.
        If iplview = 0 Then iplview = MdlMain.MDL_GetTempViewPL(True)

        iPl = iplPackage.Item(iplview)
        iPl.Name = "Map"
        MDL_RemoveDataLayersInPLView(iPl)
        iToolID = MDL_GetFabPanelTable(True)

        ' Each pass inserts a new layer at the front and styles the first one. The layer named
        ' "keepout" therefore ends up second, with "PIN" first.
        For [iN] As Integer = 1 To MaoLayerCount
            iPl.AddNewDataLayerAfterNth(0)

            idl = CType(iPl.GetNthDataLayer(1), WeldeNor.EDatalayer)
            If [iN] = 1 Then
                idl.Name = "keepout"
                idl.TraceColor = WeldeNor.GCB_COLOR.GCB_COLOR_BLUE
            Else
                idl.Name = "PIN"
                idl.PadColor = WeldeNor.GCB_COLOR.GCB_COLOR_RED
                idl.TraceColor = WeldeNor.GCB_COLOR.GCB_COLOR_YELLOW
            End If
            idl.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.GCB_FROMTABLE, iToolID, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCB_DONTADDNEWHOLE)
        Next [iN]
        ' With iplview 3 these groups are "P3.1", where the action draws, and "P3.2", where the
        ' panel box is created.
        ilgView.Text = "P" & iplview & ".1"
        ilg.Text = "P" & iplview & ".2"

        MdlMain.MDL_CreateViewPanelBox(ilg.Text)

        ilg.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_STATUS_EDITABLE)

        dlgvalue.Unit = Me.dropunit.SelectedIndex
        dlgvalue.HoleSize = Me.txtholesize.Text
        dlgvalue.CountX = Me.dropcountX.Text
        dlgvalue.CountY = Me.dropCountY.Text
        ' DistMode uses 0 for the bed option and 1 for the panel option, the same encoding used by
        ' load and save.
        dlgvalue.DistMode = IIf(Me.optbasicBed.Checked, 0, 1)
        dlgvalue.DistX = Me.txtdistX.Text
        dlgvalue.DistY = Me.txtdistY.Text
        iAct.DialogValue = dlgvalue
        iAct.RunLayer = ilgView.Text

        iAct.Act(True, "map")

        ilgView.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_STATUS_EDITABLE)
        MDL_SetDisplaySize()

    End Sub

    Private Sub SetImage()
        If Me.optbasicBed.Checked Then
            Me.picbox.Image = My.Resources.maobar
        Else
            Me.picbox.Image = My.Resources.maopanel
        End If
    End Sub

    ''' <summary>
    ''' All three fields are checked even after one fails, and the result is False if any of them
    ''' fails.
    ''' </summary>
    Private Function CheckValuePass() As Boolean
        Dim iRet As Integer
        Dim bPass As Boolean = True
        Using ictm As New Cls_ScriptTools
            iRet = ictm.CheckTextBox(txtholesize, MyValueType.Ddouble, False, False, DLGV_Mao.HoleSize, Me.lblholesize.Text)
            If Not iRet = MyValueType.Pass Then
                bPass = False
            End If
            '
            iRet = ictm.CheckTextBox(txtdistX, MyValueType.Ddouble, False, False, DLGV_Mao.DistX, Me.lbldistX.Text)
            If Not iRet = MyValueType.Pass Then
                bPass = False
            End If
            '
            iRet = ictm.CheckTextBox(txtdistY, MyValueType.Ddouble, False, False, DLGV_Mao.DistY, Me.lblDistY.Text)
            If Not iRet = MyValueType.Pass Then
                bPass = False
            End If
        End Using

        Return bPass
    End Function


    Private Sub Frm_SetMao_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the temporary preview layer, including when Save closes the form.
        If iplview > 0 Then MDL_RemoveViewPL(iplview)
    End Sub

    Private Sub Frm_SetMao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.GC_Logo

        MDL_SetFormLocation2ViewMode(Me)
        '
        _bEng = MDL_IsEngLang()
        '
        SetStringImage()
        '
        SetDialogValue()
        '
        iplview = MDL_GetTempViewPL(True)
        '
        ShowResult()
    End Sub

    Private Sub optbasicBed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optbasicBed.CheckedChanged
        SetImage()

        ' The iplview guard skips redraws triggered while Load fills the controls. Switching
        ' options fires this handler for both buttons, so the preview may be redrawn twice.
        If iplview > 0 Then ShowResult()
    End Sub

    Private Sub optbasicPanel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optbasicPanel.CheckedChanged
        SetImage()
        If iplview > 0 Then ShowResult()
    End Sub

    Private Sub btnshape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnshape.Click
        Dim dlgCap As New Frm_SetMao_GetShape, ilg As New WeldeNor.ELayerGroup
        '
        If dlgCap.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtshape.Text = DLGV_Mao.CapName
            '
        End If
        dlgCap.Dispose()
        ' The layer group "P" plus the index is made editable and the display resized whether or
        ' not the shape dialog was confirmed.
        ilg.Text = "P" & iplview
        ilg.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_STATUS_EDITABLE)
        MDL_SetDisplaySize()
    End Sub

    Private Sub btnredraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnredraw.Click
        If iplview > 0 Then ShowResult()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        ' DLGV_Mao is overwritten only when every field validates. Setting DialogResult to OK then
        ' closes the modal form.
        If CheckValuePass() Then
            DLGV_Mao.Unit = Me.dropunit.SelectedIndex
            DLGV_Mao.HoleSize = Me.txtholesize.Text
            DLGV_Mao.CountX = Me.dropcountX.Text
            DLGV_Mao.CountY = Me.dropCountY.Text
            DLGV_Mao.DistX = Me.txtdistX.Text
            DLGV_Mao.DistY = Me.txtdistY.Text
            '
            If Me.optbasicBed.Checked Then
                DLGV_Mao.DistMode = 0
            Else
                DLGV_Mao.DistMode = 1
            End If
            '
            SetImage()
            DLGV_Mao.CapName = Me.txtshape.Text
            '
            Me.DialogResult = Windows.Forms.DialogResult.OK
            '
        End If
    End Sub

End Class
