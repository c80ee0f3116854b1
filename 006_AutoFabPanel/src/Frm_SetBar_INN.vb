''' <summary>
''' A dialog that edits the inner-bar panel settings held in DLGV_BarInn and previews them on a
''' temporary view physical layer. On load it fills the dropdowns, copies the stored values into the
''' controls and draws a preview. Redraw draws the preview again and Save writes the values back, in
''' both cases only after CheckValuePass accepts the text boxes. iunit records which unit the text
''' boxes are currently expressed in, so a unit change can rescale them. Closing the form releases
''' the temporary physical layer.
''' </summary>
Public Class Frm_SetBar_INN

    ''' <summary>
    ''' Index of the temporary view physical layer used for the preview. Zero means none has been
    ''' obtained yet, and both ShowResult and FormClosing test for that.
    ''' </summary>
    Private iplview As Integer = 0

    ''' <summary>
    ''' Runs only when the interface is not English. Each input control is moved so it starts 8
    ''' pixels past the right edge of its translated label. For example, a label at X=12 that is 80
    ''' wide puts its box at X=100, so longer translations do not overlap the boxes.
    ''' </summary>
    Private Sub SetStringImage()
        ' btn,label.text
        ' btn,label.location

        Dim sglbuf As Integer = 8

        If GP.bIsEng = False Then
            Me.btnredraw.Text = MdlMain.MDL_GetProgramString(CLS_Strings.str_redraw)
            Me.chkrun.Text = MdlMain.MDL_GetProgramString(CLS_Strings.str_RunThisItem)

            Me.lblunit.Text = MdlMain.MDL_GetProgramString("unit") + ":"
            Me.dropunit.Location = New System.Drawing.Point(Me.lblunit.Location.X + Me.lblunit.Size.Width + sglbuf, Me.dropunit.Location.Y)

            Me.lblkeepout.Text = MdlMain.MDL_GetProgramString("str_setbar_keepoutdist")
            Me.txtkeepout.Location = New System.Drawing.Point(Me.lblkeepout.Location.X + Me.lblkeepout.Size.Width + sglbuf, Me.txtkeepout.Location.Y)
            Me.lbledge.Text = MdlMain.MDL_GetProgramString("str_setbar_margindist")
            Me.txtedge.Location = New System.Drawing.Point(Me.lbledge.Location.X + Me.lbledge.Size.Width + sglbuf, Me.txtedge.Location.Y)

            Me.lblventmode.Text = MdlMain.MDL_GetProgramString("str_setbar_ventmode")
            Me.optventmode_dot.Text = MdlMain.MDL_GetProgramString("str_setbar_ventmode_dot")
            Me.optventmode_star.Text = MdlMain.MDL_GetProgramString("str_setbar_ventmode_stbust")
            Me.optventmode_dot.Location = New System.Drawing.Point(Me.lblventmode.Location.X + Me.lblventmode.Size.Width + sglbuf, Me.optventmode_dot.Location.Y)
            ' The star option is placed after the dot option rather than after the label, so the
            ' two radio buttons sit in a row.
            Me.optventmode_star.Location = New System.Drawing.Point(Me.optventmode_dot.Location.X + Me.optventmode_dot.Size.Width + sglbuf, Me.optventmode_star.Location.Y)

            Me.lblventpadsize.Text = MdlMain.MDL_GetProgramString("str_setbar_padsize")
            Me.txtventpadsize.Location = New System.Drawing.Point(Me.lblventpadsize.Location.X + Me.lblventpadsize.Size.Width + sglbuf, Me.txtventpadsize.Location.Y)
            Me.lblventpaddist.Text = MdlMain.MDL_GetProgramString("str_setbar_paddist")
            Me.txtventpaddist.Location = New System.Drawing.Point(Me.lblventpaddist.Location.X + Me.lblventpaddist.Size.Width + sglbuf, Me.txtventpaddist.Location.Y)

            Me.chkstagger.Text = "Staggered"

        End If

    End Sub
    ''' <summary>
    ''' Copies the stored settings into the controls. Load calls it after the dropdown items exist,
    ''' because setting SelectedIndex on an empty list would throw.
    ''' </summary>
    Private Sub SetDialogValue()
        Me.chkrun.Checked = DLGV_BarInn.brun
        ' The unit is set before any value box is filled. The SelectedIndexChanged handler
        ' therefore finds empty boxes and skips them, and the loaded values are not rescaled.
        Me.dropunit.SelectedIndex = DLGV_BarInn.unit
        ' Syncs iunit with the loaded unit so a later unit change converts from this unit.
        iunit = Me.dropunit.SelectedIndex

        Select Case DLGV_BarInn.mode
            Case 0
                Me.optventmode_dot.Checked = True
            Case 1
                Me.optventmode_star.Checked = True
        End Select

        Me.txtkeepout.Text = DLGV_BarInn.margin
        Me.txtedge.Text = DLGV_BarInn.edge
        Me.txtventpadsize.Text = DLGV_BarInn.apersize
        Me.txtventpaddist.Text = DLGV_BarInn.space


        ' The spoke dropdowns hold 1 to 10, so a stored count of 3 maps to index 2.
        Me.dropstarside_left.SelectedIndex = DLGV_BarInn.spokecount_left - 1
        Me.dropstarside_right.SelectedIndex = DLGV_BarInn.spokecount_right - 1
        Me.dropstarside_up.SelectedIndex = DLGV_BarInn.spokecount_up - 1
        Me.dropstarside_down.SelectedIndex = DLGV_BarInn.spokecount_down - 1
        Me.txtstarwidth.Text = DLGV_BarInn.spokewidth
        Me.chkstagger.Checked = DLGV_BarInn.IsSpokeStagger


        Me.chkstrength.Checked = DLGV_BarInn.baddstrength
        Me.txtstrength.Text = DLGV_BarInn.strengthLineleng

        Me.chksandwichline.Checked = DLGV_BarInn.bsandwichLine
        Me.dropswlineside.SelectedIndex = DLGV_BarInn.sandiwichSide
        Me.txtswlinedist.Text = DLGV_BarInn.sandwichDist

    End Sub

    ''' <summary>
    ''' Rebuilds the preview from the current control values, not from DLGV_BarInn. It first clears
    ''' the view layer's data layers, then adds fresh layers and draws the panel box, vents and the
    ''' optional extra lines into them.
    ''' </summary>
    Private Sub ShowResult()
        Dim pls As New WeldeNor.EPhysicalLayers
        Dim pl As WeldeNor.EPhysicalLayer
        Dim lgp As New WeldeNor.ELayerGroup
        Dim lga As New WeldeNor.ELayerGroup
        Dim lgb As New WeldeNor.ELayerGroup
        Dim lgc As New WeldeNor.ELayerGroup
        Dim dl As WeldeNor.EDatalayer

        Dim panelboxobj As New ClsAct_CreateBarBox
        Dim actp2 As New ClsAct_CreateBedInn

        Dim starupcount, starleftcount, starrightcount, stardowncount As Integer
        Dim eals As New WeldeNor.EALists
        Dim i As Integer, atl As WeldeNor.EAList

        If Me.iplview = 0 Then
            ' Obtains a temporary view layer only when none is held, so repeated redraws reuse the
            ' same one.
            Me.iplview = MDL_GetTempViewPL(True)
        End If

        pl = pls(Me.iplview)
        MDL_RemoveDataLayersInPLView(pl)


        Dim itable As Integer = MDL_GetFabPanelTable(True)
        ' Each new layer is inserted after position 0 and then fetched as layer 1, so it lands on
        ' top. After this loop the stack is Vent at 1 and keepout at 2.
        For i = 1 To 2
            pl.AddNewDataLayerAfterNth(0)
            dl = pl.GetNthDataLayer(1)
            If i = 1 Then
                dl.Name = "keepout"
                dl.TraceColor = WeldeNor.GCB_COLOR.GCB_COLOR_OLIVE
            Else
                dl.Name = "Vent"
                dl.PadColor = WeldeNor.GCB_COLOR.GCB_COLOR_CYAN
                dl.TraceColor = WeldeNor.GCB_COLOR.GCB_COLOR_NAVY
            End If
            dl.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.GCB_TOOL_TABLE_ALL_TOOLS, itable, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCB_DO_NOTHING_OR_SCALE)

        Next

        If Me.optventmode_star.Checked = True Then
            ' Star mode pushes one more layer on top, giving COMP at 1, Vent at 2 and keepout at
            ' 3.
            pl.AddNewDataLayerAfterNth(0)
            dl = pl.GetNthDataLayer(1)
            dl.Name = "COMP"
            dl.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.GCB_TOOL_TABLE_ALL_TOOLS, itable, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCB_DO_NOTHING_OR_SCALE)
            dl.Polarity = WeldeNor.GCB_LAYER_POLARITY.GCB_POS_POLARITY

            ' The group names follow the stacking above. With view 5 in star mode, COMP is "P5.1",
            ' Vent is "P5.2" and keepout is "P5.3". In dot mode, Vent is "P5.1" and keepout is
            ' "P5.2".
            lgc.Text = "P" + iplview.ToString + ".1"
            lgb.Text = "P" + iplview.ToString + ".2"
            lga.Text = "P" + iplview.ToString + ".3"

        Else
            lgb.Text = "P" + iplview.ToString + ".1"
            lga.Text = "P" + iplview.ToString + ".2"
        End If


        dl = lga(1)
        ' The panel box goes into the keepout layer, and both vent modes later receive that
        ' layer's name.
        panelboxobj.CreatePanelBox(lga.Text, DLGV_JobInfo.unit, 0)

        dl.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_STATUS_AMBIGUOUS

        ' Aperture list of the fab panel table, the same table that was just assigned to the new
        ' layers. The strength and sandwich lines draw with it.
        atl = eals(itable)

        If Me.optventmode_dot.Checked = True Then
            dl = lgb(1)
            actp2.CreateBarDot(dl.LayerGroupText, lga.Text, CDbl(Me.txtkeepout.Text), CDbl(Me.txtedge.Text), Me.dropunit.SelectedIndex, CDbl(Me.txtventpadsize.Text), CDbl(Me.txtventpaddist.Text))

            ' Strength lines are drawn only in dot mode.
            If Me.chkstrength.Checked = True Then

                actp2.CreateStrengthLine(lgb.Text, atl, CDbl(Me.txtedge.Text), CDbl(Me.txtstrength.Text))
            End If
        Else
            ' Converts dropdown indexes back to spoke counts, so index 0 becomes 1 spoke.
            stardowncount = Me.dropstarside_down.SelectedIndex + 1
            starleftcount = Me.dropstarside_left.SelectedIndex + 1
            starrightcount = Me.dropstarside_right.SelectedIndex + 1
            starupcount = Me.dropstarside_up.SelectedIndex + 1

            actp2.CreateStarPanel(iplview, 2, lga.Text, Me.dropunit.SelectedIndex, CDbl(Me.txtkeepout.Text), CDbl(Me.txtedge.Text), CDbl(Me.txtstarwidth.Text), starleftcount, starrightcount, stardowncount, starupcount)

        End If

        ' The sandwich line is independent of the vent mode and always goes into the Vent layer.
        If Me.chksandwichline.Checked = True Then
            actp2.CreateSandWichLine(lgb.Text, atl, Me.dropunit.SelectedIndex, CDbl(Me.txtswlinedist.Text), Me.dropswlineside.SelectedIndex)
        End If

        ' Sets the edit status on the whole physical layer group "P<view>", covering every layer
        ' created above.
        lgp.Text = "P" + iplview.ToString
        lgp.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_STATUS_AMBIGUOUS)

        MdlMain.MDL_SetDisplaySize()
    End Sub


    ''' <summary>
    ''' Validates the text boxes in a fixed order and returns False at the first one that fails. The
    ''' stored DLGV_BarInn value for each box and its caption are passed along with it. The star
    ''' width is checked in both vent modes, while the strength and sandwich distances are checked
    ''' only when their boxes are ticked.
    ''' </summary>
    Private Function CheckValuePass() As Boolean

        ' The Using block disposes the script tools on every return path, including the early
        ' returns.
        Using scriptTools As New Cls_ScriptTools
            If scriptTools.CheckTextBox(Me.txtkeepout, MyValueType.Ddouble, False, True, DLGV_BarInn.margin, Me.lblkeepout.Text) <> MyValueType.Pass Then
                Return False
            End If
            If scriptTools.CheckTextBox(Me.txtedge, MyValueType.Ddouble, False, True, DLGV_BarInn.edge, Me.lbledge.Text) <> MyValueType.Pass Then
                Return False
            End If

            If scriptTools.CheckTextBox(Me.txtventpadsize, MyValueType.Ddouble, False, False, DLGV_BarInn.apersize, Me.lblventpadsize.Text) <> MyValueType.Pass Then
                Return False
            End If


            If scriptTools.CheckTextBox(Me.txtventpaddist, MyValueType.Ddouble, False, False, DLGV_BarInn.space, Me.lblventpaddist.Text) <> MyValueType.Pass Then
                Return False
            End If

            If scriptTools.CheckTextBox(Me.txtstarwidth, MyValueType.Ddouble, False, False, DLGV_BarInn.spokewidth, Me.lblstarwidth.Text) <> MyValueType.Pass Then
                Return False
            End If
            If Me.chkstrength.Checked = True Then
                If scriptTools.CheckTextBox(Me.txtstrength, MyValueType.Ddouble, False, False, DLGV_BarInn.strengthLineleng, Me.chkstrength.Text) <> MyValueType.Pass Then
                    Return False
                End If
            End If

            If Me.chksandwichline.Checked = True Then
                If scriptTools.CheckTextBox(Me.txtswlinedist, MyValueType.Ddouble, False, False, DLGV_BarInn.sandwichDist, Me.chksandwichline.Text + Me.lblswlinedist.Text) <> MyValueType.Pass Then
                    Return False
                End If
            End If
        End Using

        Return True

    End Function


    ''' <summary>
    ''' Enables only the option group that matches the selected vent mode. Both radio buttons call
    ''' it, so the groups follow either one.
    ''' </summary>
    Private Sub SetVentModeGroup()
        Me.gpdot.Enabled = IIf(Me.optventmode_dot.Checked = True, True, False)
        Me.gpstar.Enabled = Not Me.gpdot.Enabled

    End Sub
    Private Sub Frm_SetBar_INN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the temporary layer only if one was obtained.
        If iplview > 0 Then
            MDL_RemoveViewPL(iplview)
        End If
    End Sub

    ''' <summary>
    ''' The order matters here. Dropdown items must exist before SetDialogValue selects them, the
    ''' layout pass runs after the texts are set, and the preview is drawn last.
    ''' </summary>
    Private Sub Frm_SetBar_INN_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.Resources.GC_Logo
        Me.Text = Me.Text
        MDL_SetFormLocation2ViewMode(Me)

        Dim i As Integer
        For i = 1 To 10
            Me.dropstarside_down.Items.Add(i)
            Me.dropstarside_left.Items.Add(i)
            Me.dropstarside_right.Items.Add(i)
            Me.dropstarside_up.Items.Add(i)
        Next

        If MDL_IsEngLang() = True Then
            ' The item order Left, Down, Right, Up sets the index that is saved as the side and
            ' passed to CreateSandWichLine, so both language lists must keep the same order.
            Me.dropswlineside.Items.Add("Left")
            Me.dropswlineside.Items.Add("Down")
            Me.dropswlineside.Items.Add("Right")
            Me.dropswlineside.Items.Add("Up")
        Else
            Me.dropswlineside.Items.Add("左邊")
            Me.dropswlineside.Items.Add("下面")
            Me.dropswlineside.Items.Add("右邊")
            Me.dropswlineside.Items.Add("上面")
        End If

        Call SetDialogValue()

        Call SetStringImage()

        ' A view layer is assigned here, so ShowResult skips its own allocation on the first draw.
        iplview = MdlMain.MDL_GetTempViewPL(True)
        Call ShowResult()
    End Sub

    Private Sub btnredraw_Click(sender As Object, e As EventArgs) Handles btnredraw.Click
        If CheckValuePass() = True Then
            Call ShowResult()
        End If
    End Sub

    ''' <summary>
    ''' Writes the control values back to DLGV_BarInn only when validation passes. Setting
    ''' DialogResult then closes the modal dialog with OK.
    ''' </summary>
    Private Sub btnsave_inner_Click(sender As Object, e As EventArgs) Handles btnsave_inner.Click
        If CheckValuePass() = True Then
            DLGV_BarInn.brun = Me.chkrun.Checked
            DLGV_BarInn.unit = Me.dropunit.SelectedIndex
            iunit = Me.dropunit.SelectedIndex

            ' The first checked radio button decides the mode: dot is 0 and star is 1.
            Select Case True
                Case Me.optventmode_dot.Checked
                    DLGV_BarInn.mode = 0
                Case Me.optventmode_star.Checked
                    DLGV_BarInn.mode = 1
            End Select

            DLGV_BarInn.margin = CDbl(Me.txtkeepout.Text)
            DLGV_BarInn.edge = CDbl(Me.txtedge.Text)
            DLGV_BarInn.apersize = CDbl(Me.txtventpadsize.Text)
            DLGV_BarInn.space = CDbl(Me.txtventpaddist.Text)

            ' The spoke dropdown text is parsed directly, because the items are the counts 1 to 10
            ' themselves.
            DLGV_BarInn.spokecount_left = CType(Me.dropstarside_left.Text, Integer)
            DLGV_BarInn.spokecount_right = CType(Me.dropstarside_right.Text, Integer)
            DLGV_BarInn.spokecount_up = CType(Me.dropstarside_up.Text, Integer)
            DLGV_BarInn.spokecount_down = CType(Me.dropstarside_down.Text, Integer)
            DLGV_BarInn.spokewidth = CDbl(Me.txtstarwidth.Text)
            DLGV_BarInn.IsSpokeStagger = Me.chkstagger.Checked

            DLGV_BarInn.baddstrength = Me.chkstrength.Checked
            ' The strength length is validated only when its box is ticked, so non-numeric text is
            ' skipped here and the previously stored value is kept.
            If IsNumeric(Me.txtstrength.Text) Then
                DLGV_BarInn.strengthLineleng = CDbl(Me.txtstrength.Text)
            End If

            DLGV_BarInn.bsandwichLine = Me.chksandwichline.Checked
            DLGV_BarInn.sandiwichSide = Me.dropswlineside.SelectedIndex
            ' The same rule applies to the sandwich distance: an unticked box with bad text leaves
            ' the stored distance unchanged.
            If IsNumeric(Me.txtswlinedist.Text) Then
                DLGV_BarInn.sandwichDist = CDbl(Me.txtswlinedist.Text)
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub optventmode_dot_CheckedChanged(sender As Object, e As EventArgs) Handles optventmode_dot.CheckedChanged
        SetVentModeGroup()
    End Sub

    Private Sub optventmode_star_CheckedChanged(sender As Object, e As EventArgs) Handles optventmode_star.CheckedChanged
        SetVentModeGroup()
    End Sub

    Private Sub lblswlineside_Click(sender As Object, e As EventArgs) Handles lblswlineside.Click

    End Sub
    Private Sub dropswlineside_SelectedIndexChanged(sender As Object, e As EventArgs) Handles dropswlineside.SelectedIndexChanged

    End Sub

    Private Sub lblkeepout_Click(sender As Object, e As EventArgs) Handles lblkeepout.Click

    End Sub

    Private Sub txtkeepout_TextChanged(sender As Object, e As EventArgs) Handles txtkeepout.TextChanged

    End Sub

    ''' <summary>
    ''' The unit index the value boxes are currently written in. ConvertUnitText reads it as the
    ''' source unit, and it is updated only after every box has been converted.
    ''' </summary>
    Private iunit As Integer = 0
    ''' <summary>
    ''' Converts every non-empty box from the unit in iunit to the new selection, so the values keep
    ''' the same physical size. If a conversion throws, that box keeps its text and the other boxes
    ''' are still converted.
    ''' </summary>
    Private Sub dropunit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dropunit.SelectedIndexChanged
        ' Does nothing when the new selection equals the tracked unit, for example when
        ' SetDialogValue reselects the same unit.
        If dropunit.SelectedIndex <> iunit Then
            Try
                ' convert value in targetform
                If Me.txtkeepout.Text <> "" Then
                    Me.txtkeepout.Text = ConvertUnitText(txtkeepout.Text)
                End If
                If Me.txtedge.Text <> "" Then
                    Me.txtedge.Text = ConvertUnitText(txtedge.Text)
                End If

                If Me.txtventpadsize.Text <> "" Then
                    Me.txtventpadsize.Text = ConvertUnitText(txtventpadsize.Text)
                End If
                If Me.txtventpaddist.Text <> "" Then
                    Me.txtventpaddist.Text = ConvertUnitText(txtventpaddist.Text)
                End If

                If Me.txtstrength.Text <> "" Then
                    Me.txtstrength.Text = ConvertUnitText(txtstrength.Text)
                End If

                If Me.txtstarwidth.Text <> "" Then
                    Me.txtstarwidth.Text = ConvertUnitText(txtstarwidth.Text)
                End If

                If Me.txtswlinedist.Text <> "" Then
                    Me.txtswlinedist.Text = ConvertUnitText(txtswlinedist.Text)
                End If


            Catch ex As Exception
            End Try
            ' Updated after all the conversions, because each ConvertUnitText call must still see
            ' the old unit as its source. The global unit setting follows the selection.
            iunit = dropunit.SelectedIndex
            WeldeNor.Globals.GCBUNITS = dropunit.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Converts one value from the unit in iunit to the unit now selected in dropunit. If the
    ''' conversion throws, the input string is returned unchanged.
    ''' </summary>
    Private Function ConvertUnitText(ByVal s As String) As String
        Try
            Return CStr(WeldeNor.Gf.ConvertUnits(s, iunit, dropunit.SelectedIndex))
        Catch ex As Exception
            Return s
        End Try
    End Function

End Class
