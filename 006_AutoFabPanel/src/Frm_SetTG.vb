' Dialog for target settings. It loads the saved values from DLGV_TG into the controls, draws a
' preview in a temporary physical-layer view, and on Save writes the controls back into DLGV_TG.
' On load it sets the captions, copies the settings in, gets a view index and draws once.
' ShowResult checks the two text boxes, clears the view, builds three data layers, creates pins
' from DLGV_PinMain, and then creates targets from the form's current values gathered in dlgvalue.
' The iplview field is shared by the preview, the shape dialog and closing, and closing removes
' the temporary view.
Imports System.Windows.Forms
Imports WeldeNor
Public Class Frm_SetTG
    ''' <summary>
    ''' Index of the temporary preview view. Zero means none is held, and ShowResult, redraw and
    ''' closing all test for that.
    ''' </summary>
    Dim iplview As Integer
    ''' <summary>
    ''' Working settings built from the controls and passed to the target and shape actions, so
    ''' DLGV_TG is only changed by Save.
    ''' </summary>
    Dim dlgvalue As New Struct_DialogValue_TG

    ''' <summary>
    ''' Captions and dropdown items are replaced only when the English check passes. The item order
    ''' must match the indexes stored in DLGV_TG, because SetDialogValue selects items by index.
    ''' </summary>
    Private Sub SetStringImage()
        If MDL_IsEngLang() Then
            Me.Text = "Target Settings"
            btnredraw.Text = "Redraw"
            lblunit.Text = "Unit"
            lblholesize.Text = "Hole Size"
            lbldist2panel.Text = "Dist to Panel"
            btnshape.Text = "Symbol Shape"

            dropcreateloc.Items.Clear()
            dropcreateloc.Items.Add("Up Down")
            dropcreateloc.Items.Add("Left Right")
            dropcreateloc.Items.Add("4 sides")

            droptglayer.Items.Clear()
            droptglayer.Items.Add("Same as Inner hole layer")
            droptglayer.Items.Add("Independent TG layer")

            dropformula.Items.Clear()
            dropformula.Items.Add("Average")
            dropformula.Items.Add("Center")

            Label1.Text = "Locations"
            lblformula.Text = "Formula"
            lbltglayer.Text = "Target Layers"
            lblcreateloc.Text = "Directions"

        End If

    End Sub

    Private Sub SetDialogValue()
        ' Selections are restored by stored index, so each stored value must lie within its
        ' dropdown's item count or the assignment raises an exception.
        dropunit.SelectedIndex = DLGV_TG.Unit
        txtholesize.Text = DLGV_TG.HoleSize
        txtdist2panel.Text = DLGV_TG.DistPanel

        dropcreateloc.SelectedIndex = DLGV_TG.CreateSide
        droptglayer.SelectedIndex = DLGV_TG.HoleLayerMode
        dropformula.SelectedIndex = DLGV_TG.Formula

        ' Maps flags 1 to 4 of DLGV_TG's indexer onto chktg1 to chktg4. Any index past 3 lands on
        ' chktg4.
        For i = 1 To 4
            Select Case i
                Case 1
                    chktg1.Checked = DLGV_TG(i)
                Case 2
                    chktg2.Checked = DLGV_TG(i)
                Case 3
                    chktg3.Checked = DLGV_TG(i)
                Case Else
                    chktg4.Checked = DLGV_TG(i)
            End Select
        Next

    End Sub

    Private Sub ShowResult()
        Dim plviews As New EPhysicalLayers
        Dim viewpl As EPhysicalLayer
        Dim datalayer As EDatalayer
        Dim glayer_bo As New ELayerGroup
        Dim glayer_tg As New ELayerGroup
        Dim glayer_pin As New ELayerGroup
        Dim aCreate As New ClsAct_CreatePin
        Dim aCreateTG As New ClsAct_CreateTG

        ' Nothing is redrawn when either text box fails validation.
        If CheckValuePass() Then
            ' Gets a view if none is held yet. Load normally gets one first.
            If iplview = 0 Then
                iplview = MDL_GetTempViewPL(True)
            End If

            viewpl = plviews.Item(iplview)
            MDL_RemoveDataLayersInPLView(viewpl)
            Dim ntable = MDL_GetFabPanelTable(True)

            ' Each pass inserts after position 0 and then takes layer 1, which is the new one, so
            ' the order ends up reversed. Pass 1 puts keepout at 1. Pass 2 puts Pin at 1 and
            ' pushes keepout to 2. Pass 3 leaves TG at 1, Pin at 2 and keepout at 3, matching the
            ' .1, .2 and .3 group names below.
            For i = 1 To 3
                viewpl.AddNewDataLayerAfterNth(0)
                datalayer = viewpl.GetNthDataLayer(1)
                If i = 1 Then
                    datalayer.Name = "keepout"
                    datalayer.TraceColor = GCB_COLOR.GCB_COLOR_RED
                ElseIf i = 2 Then
                    datalayer.Name = "Pin"
                    datalayer.PadColor = GCB_COLOR.GCB_COLOR_RED

                Else
                    datalayer.Name = "TG"
                    datalayer.PadColor = GCB_COLOR.GCB_COLOR_GREEN

                End If
                ' Each layer receives the SMD tool list from the fab-panel table, and tools are
                ' created when too few exist.
                datalayer.SetToolList(GCB_TOOL_LIST_TYPE.GCB_TOOL_LIST_TYPE_SMD, CShort(ntable), GCB_TOO_FEW_TOOLS_ACTION.GCB_TOO_FEW_TOOLS_ACTION_CREATE_TOOLS)

            Next

            ' Group names take the form P<view>.<layer>. With view 5, targets go to P5.1, pins to
            ' P5.2 and the panel box to P5.3.
            glayer_tg.Text = "P" & iplview & ".1"
            glayer_pin.Text = "P" & iplview & ".2"
            glayer_bo.Text = "P" & iplview & ".3"
            MDL_CreateViewPanelBox(glayer_bo.Text)
            ' Finished layers are made display-only so the preview cannot be edited.
            glayer_bo.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_DISPLAY_ONLY)

            viewpl.Name = "map"

            ' Pin settings come from DLGV_PinMain, not from this form, so the preview shows the
            ' configured pins next to the targets.
            aCreate.IsForView = True
            aCreate.RunLayer = glayer_pin.Text
            aCreate.PLno = iplview
            aCreate.Unit = DLGV_PinMain.unit
            aCreate.PinCount = DLGV_PinMain.count
            aCreate.PinCountLeftDown = DLGV_PinMain.CountLeftDown
            aCreate.IsRunUpDown = DLGV_PinMain.bupdown
            aCreate.IsRunLeftRight = DLGV_PinMain.bleftright
            aCreate.Dist2Panel = DLGV_PinMain.DistPanel
            aCreate.DistPin2Pin = DLGV_PinMain.DistPin
            aCreate.PinSize = DLGV_PinMain.PinSize
            aCreate.IsUseOffset = DLGV_PinMain.bPinOffset
            aCreate.OffsetSide = DLGV_PinMain.iPinOffsetSide
            aCreate.OffsetDist = DLGV_PinMain.PinOffsetDist
            aCreate.Act()
            glayer_pin.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_DISPLAY_ONLY)


            ' False lets the four checkboxes decide which target positions are drawn.
            SetStructTGValue(False)
            aCreateTG.RunLayer = glayer_tg.Text
            aCreateTG.PLno = iplview
            aCreateTG.TGValue = dlgvalue
            aCreateTG.Act(True, "drill")
            glayer_tg.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_DISPLAY_ONLY)

            MDL_SetDisplaySize()
        End If
    End Sub

    ''' <summary>
    ''' Checks both text boxes as doubles and returns False at the first failure, so the second box
    ''' is only checked after the first passes.
    ''' </summary>
    Private Function CheckValuePass() As Boolean
        Using atool As New Cls_ScriptTools
            If atool.CheckTextBox(txtholesize, MyValueType.Ddouble, False, False, DLGV_TG.HoleSize, lblholesize.Text) <> MyValueType.Pass Then Return False
            If atool.CheckTextBox(txtdist2panel, MyValueType.Ddouble, False, False, DLGV_TG.DistPanel, lbldist2panel.Text) <> MyValueType.Pass Then Return False
        End Using
        Return True
    End Function

    ''' <summary>
    ''' When ballrun is True, all four positions are switched on regardless of the checkboxes. The
    ''' shape dialog uses this; the preview does not.
    ''' </summary>
    Private Sub SetStructTGValue(ByVal ballrun As Boolean)
        dlgvalue.Unit = dropunit.SelectedIndex
        dlgvalue.HoleSize = txtholesize.Text
        dlgvalue.DistPanel = txtdist2panel.Text
        dlgvalue.CreateSide = dropcreateloc.SelectedIndex

        dlgvalue.HoleLayerMode = droptglayer.SelectedIndex
        If ballrun Then
            dlgvalue(1) = True
            dlgvalue(2) = True
            dlgvalue(3) = True
            dlgvalue(4) = True
        Else
            dlgvalue(1) = chktg1.Checked
            dlgvalue(2) = chktg2.Checked
            dlgvalue(3) = chktg3.Checked
            dlgvalue(4) = chktg4.Checked
        End If

        dlgvalue.Formula = dropformula.SelectedIndex
    End Sub

    ''' <summary>
    ''' Releases the temporary view whenever one is held, whether or not the settings were saved.
    ''' </summary>
    Private Sub Frm_SetTG_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If iplview > 0 Then MDL_RemoveViewPL(iplview)

    End Sub

    Private Sub Frm_SetTG_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.GC_Logo
        MDL_SetFormLocation2ViewMode(Me)
        ' Stores the four checkbox positions in chkloc's shared fields.
        chkloc.leftup.x = chktg1.Location.X
        chkloc.leftup.y = chktg1.Location.Y
        chkloc.rightup.x = chktg2.Location.X
        chkloc.rightup.y = chktg2.Location.Y
        chkloc.leftdown.x = chktg3.Location.X
        chkloc.leftdown.y = chktg3.Location.Y
        chkloc.rightdown.x = chktg4.Location.X
        chkloc.rightdown.y = chktg4.Location.Y
        ' Captions are set before the values so the dropdown items exist when SetDialogValue
        ' selects by index.
        SetStringImage()
        SetDialogValue()
        iplview = MDL_GetTempViewPL(True)

        ShowResult()

    End Sub

    Private Sub btnredraw_Click(sender As Object, e As System.EventArgs) Handles btnredraw.Click
        If iplview > 0 Then
            ShowResult()
        End If

    End Sub

    ''' <summary>
    ''' Opens the shape dialog modally with all positions enabled. Afterwards the whole
    ''' P&lt;view&gt; group is made display-only and the graphics window is redisplayed.
    ''' </summary>
    Private Sub btnshape_Click(sender As Object, e As System.EventArgs) Handles btnshape.Click
        If Not CheckValuePass() Then Exit Sub
        Dim aForm As New Frm_SetTGShape
        Dim aglayer As New ELayerGroup
        SetStructTGValue(True)

        With aForm
            .PLView = iplview
            .TGValue = dlgvalue
            .ShowDialog()
            .Dispose()
        End With
        aglayer.Text = "P" & iplview
        aglayer.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_DISPLAY_ONLY)
        Gf.RedisplayGraphicsWindow()
    End Sub

    ''' <summary>
    ''' Shared fields, so the stored positions outlive any single form instance.
    ''' </summary>
    Private Class chkloc
        Public Shared leftup As New DPoint
        Public Shared rightup As New DPoint
        Public Shared leftdown As New DPoint
        Public Shared rightdown As New DPoint
    End Class

    ''' <summary>
    ''' DLGV_TG is written only after validation passes. Setting DialogResult to OK closes the form
    ''' when it is shown modally.
    ''' </summary>
    Private Sub btnsave_Click(sender As Object, e As System.EventArgs) Handles btnsave.Click
        If Not CheckValuePass() Then Exit Sub

        DLGV_TG.Unit = dropunit.SelectedIndex
        DLGV_TG.HoleSize = txtholesize.Text
        DLGV_TG.DistPanel = txtdist2panel.Text
        DLGV_TG.CreateSide = dropcreateloc.SelectedIndex

        DLGV_TG.HoleLayerMode = droptglayer.SelectedIndex
        DLGV_TG.Formula = dropformula.SelectedIndex
        DLGV_TG(1) = chktg1.Checked
        DLGV_TG(2) = chktg2.Checked
        DLGV_TG(3) = chktg3.Checked
        DLGV_TG(4) = chktg4.Checked
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
