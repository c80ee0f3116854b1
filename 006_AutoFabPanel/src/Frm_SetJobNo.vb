''' <summary>
''' A dialog that edits the job-number marking settings and draws a live preview on a temporary view
''' physical layer. Load fills the controls from DLGV_JobNo and DLGV_JobInfo, takes a temp view PL
''' into iplview and calls ShowResult. The first successful ShowResult builds the preview layers and
''' frame items; later calls clear the previous mark from group "P&lt;n&gt;.1" and redraw it from
''' dlgvalue through ClsAct_CreateJobNo. Position checkboxes, the redraw button and a changed date
''' format all re-run the preview, and Save validates and writes the controls back to DLGV_JobNo.
''' Closing the form removes the temp view PL.
''' </summary>
Public Class Frm_SetJobNo

    ''' <summary>
    ''' Language flag that selects the message text and is passed to ClsAct_CreateJobNo; Load sets
    ''' it from MDL_IsEngLang and SetStringImage then sets it again from bIsEng.
    ''' </summary>
    Private _bEng As Boolean
    ''' <summary>
    ''' True from Load until the first ShowResult that passes validation has built the preview
    ''' layers; if that first check fails, the next call tries the build again.
    ''' </summary>
    Private bfirstshow As Boolean
    ''' <summary>
    ''' Number of the temp view PL, where 0 means none yet; the CheckedChanged and redraw handlers
    ''' test it so nothing is drawn before Load assigns it.
    ''' </summary>
    Private iplview As Integer

    ''' <summary>
    ''' Working values handed to ClsAct_CreateJobNo; CollectDialogValue refills it on every preview,
    ''' while DLGV_JobNo changes only on Save or through the date-format button.
    ''' </summary>
    Private dlgvalue As New Struct_DialogValue_JobNo

    '----------------------------
    'Show String to Target Language
    '----------------------------
    Private Sub SetStringImage()
        _bEng = bIsEng

        ' Only the English branch rebuilds the separator list; its item order must match the
        ' SlitMode index stored in DLGV_JobNo, because SelectedIndex is restored and saved by
        ' position.
        If _bEng Then
            dropslitmode.Items.Clear()
            dropslitmode.Items.Add("Space")
            dropslitmode.Items.Add("/")

            dropslitmode.Items.Add("-")
            dropslitmode.Items.Add(".")
            dropslitmode.Items.Add("#")
        End If
    End Sub

    Private Sub SetDialogValue()
        Dim fi As New IO.FileInfo(MDL_GetCurGWKPath())
        Dim gwkname As String = IO.Path.GetFileNameWithoutExtension(fi.Name)
        Dim i As Integer
        Dim chk As New CheckBox
        Dim drop As New ComboBox
        Dim bmirror, blayer As Boolean

        '---Unit
        dropunit.SelectedIndex = DLGV_JobNo.Unit
        dropslitmode.SelectedIndex = DLGV_JobNo.SlitMode

        chkoname.Checked = DLGV_JobNo.chkOname
        ' With bSameLast set, the order name stored by the last Save is reused; otherwise it comes
        ' fresh from the job info.
        If DLGV_JobInfo.bSameLast Then
            txtoname.Text = DLGV_JobNo.TxtOname
        Else
            txtoname.Text = DLGV_JobInfo.ono
        End If

        chkdate.Checked = DLGV_JobNo.chkDate
        ' Without bSameLast, the date is regenerated as today's date in the stored DateFormat
        ' instead of reusing the saved text.
        If DLGV_JobInfo.bSameLast Then
            txtdate.Text = DLGV_JobNo.TxtDate
        Else
            SetTxtDateFormat()
        End If

        chklayername.Checked = DLGV_JobNo.chkLayerNo
        chkother.Checked = DLGV_JobNo.chkOther
        txtother.Text = DLGV_JobNo.TxtOther

        chkmarkside.Checked = DLGV_JobNo.chkMarkSide

        txtfontheight.Text = DLGV_JobNo.FontHeight
        dropfonttype.SelectedIndex = DLGV_JobNo.FontType

        '---Position Info
        For i = 1 To 5
            ' Only the form's direct child controls are searched by name, and the type test
            ' matches CheckBox exactly; Exit For leaves just this inner loop at the first match.
            For Each ctl As Object In Controls
                If ctl.GetType Is GetType(CheckBox) Then
                    If ctl.Name = "chkpos" & i Then
                        CType(ctl, CheckBox).Checked = DLGV_JobNo.chkPos(i)
                        Exit For
                    End If
                End If
            Next

            ' Both flags are reset for each position, so the combo-box scan stops only after the
            ' mirror and layer-side boxes of this position i have both been set.
            bmirror = False : blayer = False
            For Each ctl As Object In Controls
                If ctl.GetType Is GetType(ComboBox) Then
                    If ctl.Name = "dropmirror" & i Then
                        CType(ctl, ComboBox).SelectedIndex = DLGV_JobNo.DropMirror(i)
                        bmirror = True
                    ElseIf ctl.Name = "droplayerside" & i Then
                        CType(ctl, ComboBox).SelectedIndex = DLGV_JobNo.DropLayerSide(i)
                        blayer = True
                    End If

                    If bmirror And blayer Then Exit For
                End If
            Next
        Next
    End Sub

    Private Sub ShowResult()
        Dim iphyslayers As New WeldeNor.EPhysicalLayers
        Dim ipl As WeldeNor.EPhysicalLayer
        Dim idl As WeldeNor.EDatalayer
        Dim ilayergrp, orglgrp As New WeldeNor.ELayerGroup
        Dim icnt As Integer
        Dim ix As New ClsAct_CreateJobNo

        'Check Value Pass
        If Not CheckValuePass() Then Exit Sub
        ' Validation runs first, so nothing is drawn or cleared when an input is missing, and the
        ' previous preview stays on screen.
        If bfirstshow Then
            Dim irootfunc As New ClsAct_PanelItemCreation
            'Create a Temp View PL
            If iplview = 0 Then iplview = MDL_GetTempViewPL(True)
            ipl = iphyslayers.Item(iplview)
            ipl.Name = "Map"

            MDL_RemoveDataLayersInPLView(ipl)
            Dim itable As Integer = MDL_GetFabPanelTable(True)

            'Create Two Datalayer to Show
            For icnt = 1 To 2
                ipl.AddNewDataLayerAfterNth(0)
                idl = ipl.GetNthDataLayer(1)

                'Set Layer Color
                If icnt = 1 Then
                    idl.Name = "keepout"
                    idl.TraceColor = GCE_COLOR.GCD_BLUE
                    idl.PadColor = GCE_COLOR.GCD_BLUE
                Else
                    idl.Name = "Font"
                    idl.PadColor = GCE_COLOR.GCD_RED
                    idl.TraceColor = GCE_COLOR.GCD_YELLOW
                End If

                idl.SetToolList(GCE_TOOL_LIST_TYPE.GCD_TOOL_LIST_STANDARD, itable, GCE_TOO_FEW_TOOLS_ACTION.GCD_TOO_FEW_TOOLS_ADJUST)
            Next

            bfirstshow = False

            'Create Temp Inn Layer
            orglgrp.Text = "P" & iplview & ".1"
            ilayergrp.Text = "P" & iplview & ".2"
            ' The frame items on the ".2" group are created only once; later calls keep them and
            ' redraw only the mark on ".1".
            MDL_CreateViewPanelBox(ilayergrp.Text)
            ilayergrp.SetEditStatus(GCE_LAYER_EDIT_STATUS.GCD_LAYER_EDITABLE)
            irootfunc.CreatePin(True, ilayergrp.Text, iplview)
            irootfunc.CreateInn(True, True, ilayergrp.Text, iplview, "innmap")
            irootfunc.CreateTG(True, ilayergrp.Text, iplview, Strings_LayerKind.Map)

            irootfunc.Dispose()
        Else
            orglgrp.Text = "P" & iplview & ".1"
            ilayergrp.Text = "P" & iplview & ".2"
            ilayergrp.SetEditStatus(GCE_LAYER_EDIT_STATUS.GCD_LAYER_EDITABLE)
            ' During the clear, ".2" is editable and ".1" read-only; ".1" is made editable again
            ' after Act has drawn the new mark.
            orglgrp.SetEditStatus(GCE_LAYER_EDIT_STATUS.GCD_LAYER_READ_ONLY)

            'Clear temp Modify
            WeldeNor.Gf.MarkAll(orglgrp.Text)
            If WeldeNor.Gf.GCBNumMarked > 0 Then
                WeldeNor.Gf.DeleteToBuffer()
            End If
        End If

        'Collect the Dialog Value
        CollectDialogValue()

        'Create the Panel
        ix.PLno = iplview
        ' The mark is drawn into the ".1" group, which is the group the next call clears.
        ix.RunLayer = orglgrp.Text
        ix.IsEngLang = _bEng
        ix.DialogValue = dlgvalue
        ix.Act(True, "map", False, 0)

        'Restore Org layer
        orglgrp.SetEditStatus(GCE_LAYER_EDIT_STATUS.GCD_LAYER_EDITABLE)

        MDL_SetDisplaySize()
    End Sub

    Private Function CheckValuePass() As Boolean
        Dim bpass As Boolean = True
        ' IIf evaluates both branches and returns Object, so these pieces are only concatenated
        ' into the message text.
        Dim shead As String = IIf(_bEng, "Please input", "請輸入 ")
        Dim sbody As String = IIf(_bEng, " Value", " 的內容")
        '-----------------------
        'Check value input
        '-----------------------
        If chkoname.Checked And txtoname.Text = "" Then
            MsgBox(shead & chkoname.Text & sbody, MsgBoxStyle.Information, "Message")
            Return False
        ElseIf chkother.Checked And txtother.Text = "" Then
            MsgBox(shead & chkother.Text & sbody, MsgBoxStyle.Information, "Message")
            Return False
        ElseIf Not (chkpos1.Checked Or chkpos2.Checked Or chkpos3.Checked Or chkpos4.Checked Or chkpos5.Checked) Then
            If _bEng Then
                MsgBox("Please select at least one position to create !", MsgBoxStyle.Information, "Message")
            Else
                MsgBox("您沒有選取任何一個建立位置 !", MsgBoxStyle.Information, "訊息")
            End If

            Return False
        End If

        '---Font Height
        Using sfunc As New Cls_ScriptTools
            ' Font height must pass the numeric check in Cls_ScriptTools; any result other than
            ' Pass fails validation, and the Using block disposes the helper.
            If sfunc.CheckTextBox(txtfontheight, MyValueType.Ddouble, False, False, DLGV_Mao.HoleSize, lblfontheight.Text) <> MyValueType.Pass Then bpass = False
        End Using

        Return bpass
    End Function

    Private Sub CollectDialogValue()
        dlgvalue.Unit = dropunit.SelectedIndex
        dlgvalue.SlitMode = dropslitmode.SelectedIndex
        dlgvalue.chkOname = chkoname.Checked
        dlgvalue.TxtOname = txtoname.Text
        dlgvalue.chkDate = chkdate.Checked
        dlgvalue.TxtDate = txtdate.Text
        ' No control holds the date format, so it is copied from DLGV_JobNo, which btndateformat
        ' updates directly.
        dlgvalue.DateFormat = DLGV_JobNo.DateFormat
        dlgvalue.chkLayerNo = chklayername.Checked
        dlgvalue.chkOther = chkother.Checked
        dlgvalue.TxtOther = txtother.Text
        dlgvalue.chkMarkSide = chkmarkside.Checked
        dlgvalue.Unit = dropunit.SelectedIndex
        dlgvalue.FontHeight = txtfontheight.Text
        dlgvalue.FontType = dropfonttype.SelectedIndex

        dlgvalue.chkPos(1) = chkpos1.Checked
        dlgvalue.chkPos(2) = chkpos2.Checked
        dlgvalue.chkPos(3) = chkpos3.Checked
        dlgvalue.chkPos(4) = chkpos4.Checked
        dlgvalue.chkPos(5) = chkpos5.Checked

        dlgvalue.DropMirror(1) = dropmirror1.SelectedIndex
        dlgvalue.DropMirror(2) = dropmirror2.SelectedIndex
        dlgvalue.DropMirror(3) = dropmirror3.SelectedIndex
        dlgvalue.DropMirror(4) = dropmirror4.SelectedIndex
        dlgvalue.DropMirror(5) = dropmirror5.SelectedIndex

        dlgvalue.DropLayerSide(1) = droplayerside1.SelectedIndex
        dlgvalue.DropLayerSide(2) = droplayerside2.SelectedIndex
        dlgvalue.DropLayerSide(3) = droplayerside3.SelectedIndex
        dlgvalue.DropLayerSide(4) = droplayerside4.SelectedIndex
        dlgvalue.DropLayerSide(5) = droplayerside5.SelectedIndex
    End Sub

    Private Sub SetTxtDateFormat()
        txtdate.Text = If(DateText(DLGV_JobNo.DateFormat), txtdate.Text)
    End Sub

    ''' <summary>
    ''' Today's date in the job-number date format nformat, as shown here and put on the panel
    ''' (ClsAct_CreateJobNo). Format 2 gives the week number followed by the two-digit year. Weeks start on Sunday and
    ''' count from Jan 1. For example, week 5 of 2024 gives "524" and week 12 gives "1224", so the
    ''' length varies. Any index other than 0..2 gives Nothing, and txtdate stays unchanged.
    ''' </summary>
    Friend Shared Function DateText(ByVal nformat As Integer) As String
        Dim ismallyear As String
        Dim sweekororder As String

        Select Case nformat
            Case Is = 0
                DateText = DateTime.Today.ToString("dd/MM/yyyy")
            Case Is = 1
                DateText = DateTime.Today.ToString("yyyy/MM/dd")

            Case Is = 2
                ismallyear = DateTime.Today.ToString("yy")
                sweekororder = DatePart(DateInterval.WeekOfYear, DateTime.Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString
                DateText = sweekororder & ismallyear
        End Select
    End Function
    '-----------------
    'Frm Events
    '-----------------
    Private Sub Frm_SetJobNo_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The temp view PL is removed only when one was obtained, which keeps iplview = 0 from
        ' reaching MDL_RemoveViewPL.
        If iplview > 0 Then
            MDL_RemoveViewPL(iplview)
        End If
    End Sub

    Private Sub Frm_SetJobNo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        MDL_SetFormLocation2ViewMode(Me)
        _bEng = MDL_IsEngLang()
        bfirstshow = True
        SetStringImage()
        SetDialogValue()

        'Get Temp View
        iplview = MDL_GetTempViewPL(True)
        ShowResult()
    End Sub

    Private Sub btndateformat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndateformat.Click
        Dim dlg As New Frm_DateFormat
        Dim bchg As Boolean

        dlg.FormatIndex = DLGV_JobNo.DateFormat
        bchg = False
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The date text and preview are refreshed only when OK was pressed and the index
            ' actually changed; the new index is stored in DLGV_JobNo at once, even if Save is
            ' never pressed.
            bchg = IIf(DLGV_JobNo.DateFormat = dlg.FormatIndex, False, True)
            DLGV_JobNo.DateFormat = dlg.FormatIndex
        End If

        dlg.Dispose()

        If bchg Then
            SetTxtDateFormat()
            ShowResult()
        End If
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click

        ' Saving runs the same validation as the preview, so invalid input can never be written
        ' back.
        If Not CheckValuePass() Then Exit Sub

        DLGV_JobNo.SlitMode = dropslitmode.SelectedIndex
        DLGV_JobNo.chkOname = chkoname.Checked
        ' Text fields are stored only when their checkbox is on; for example, with chkoname
        ' unchecked TxtOname is saved as "" and the next bSameLast load shows an empty order name.
        DLGV_JobNo.TxtOname = IIf(chkoname.Checked, txtoname.Text, "")
        DLGV_JobNo.chkDate = chkdate.Checked
        DLGV_JobNo.TxtDate = IIf(chkdate.Checked, txtdate.Text, "")
        DLGV_JobNo.chkLayerNo = chklayername.Checked
        DLGV_JobNo.chkOther = chkother.Checked
        DLGV_JobNo.TxtOther = IIf(chkother.Checked, txtother.Text, "")
        DLGV_JobNo.chkMarkSide = chkmarkside.Checked
        DLGV_JobNo.Unit = dropunit.SelectedIndex
        DLGV_JobNo.FontHeight = txtfontheight.Text
        DLGV_JobNo.FontType = dropfonttype.SelectedIndex

        DLGV_JobNo.chkPos(1) = chkpos1.Checked
        DLGV_JobNo.DropMirror(1) = dropmirror1.SelectedIndex
        DLGV_JobNo.DropLayerSide(1) = droplayerside1.SelectedIndex
        DLGV_JobNo.chkPos(2) = chkpos2.Checked
        DLGV_JobNo.DropMirror(2) = dropmirror2.SelectedIndex
        DLGV_JobNo.DropLayerSide(2) = droplayerside2.SelectedIndex
        DLGV_JobNo.chkPos(3) = chkpos3.Checked
        DLGV_JobNo.DropMirror(3) = dropmirror3.SelectedIndex
        DLGV_JobNo.DropLayerSide(3) = droplayerside3.SelectedIndex
        DLGV_JobNo.chkPos(4) = chkpos4.Checked
        DLGV_JobNo.DropMirror(4) = dropmirror4.SelectedIndex
        DLGV_JobNo.DropLayerSide(4) = droplayerside4.SelectedIndex
        DLGV_JobNo.chkPos(5) = chkpos5.Checked
        DLGV_JobNo.DropMirror(5) = dropmirror5.SelectedIndex
        DLGV_JobNo.DropLayerSide(5) = droplayerside5.SelectedIndex

        ' Setting DialogResult to OK closes the form when it is shown as a modal dialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub chkpos1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpos1.CheckedChanged
        ' Every position toggle redraws the whole preview once a temp view exists, and the
        ' position check in CheckValuePass applies each time.
        If iplview > 0 Then ShowResult()
    End Sub

    Private Sub chkpos2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpos2.CheckedChanged
        If iplview > 0 Then ShowResult()
    End Sub

    Private Sub chkpos3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpos3.CheckedChanged
        If iplview > 0 Then ShowResult()
    End Sub

    Private Sub chkpos4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpos4.CheckedChanged
        If iplview > 0 Then ShowResult()
    End Sub

    Private Sub chkpos5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkpos5.CheckedChanged
        If iplview > 0 Then ShowResult()
    End Sub

    Private Sub btnredraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnredraw.Click
        ' Redraw re-runs the full validation and preview, which is how edits to the text, font and
        ' combo-box fields reach the map.
        If iplview > 0 Then ShowResult()
    End Sub
End Class
