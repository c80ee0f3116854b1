' Lets the user choose which panel items to run, open the settings dialog for each item, and
' optionally name a record to save the selection under. On Load, SetStringImage localizes captions
' and images and fills the record-name drop-down from the panelname table. SetDialogValue then
' copies the shared DLGV_RunItem flags into the check boxes and locks items that are off. Each
' settings button hides this form, calls SetMainFrameActive, shows a child dialog modally,
' disposes it and shows this form again. btnrun validates the choices, writes the check boxes back
' through CollectRunItems and returns OK. The caller then reads IsSaveNewRC, SaveRecordName and
' IsTotallyNew, and must set SignalLayerCount before showing the form because Load reads it.
Imports System.Data.OleDb
Imports WeldeNor.Gf
Public Class Frm_SetPanelItems
#Region "LOCALS - "

    Private _srcname As String
    ''' <summary>
    ''' Signal layer count supplied through SignalLayerCount; SetDialogValue turns the Mao item off
    ''' and locks it when this is below 6.
    ''' </summary>
    Private _isignal As Integer
    ''' <summary>
    ''' Set only by btnrun when saving is checked: True when the typed name is not in the drop-down
    ''' list, False when it matches an existing entry; otherwise it keeps its default False.
    ''' </summary>
    Private _btotalyNew As Boolean
    ''' <summary>
    ''' Language flag captured once at Load; btnrun uses it to choose the language of the message
    ''' that rejects the name "default".
    ''' </summary>
    Private _bEng As Boolean
#End Region

#Region "PROPERTYS - "
    WriteOnly Property UseRecordName As String
        Set(value As String)
            _srcname = value
        End Set
    End Property
    ''' <summary>
    ''' Must be assigned before the form is shown, since SetDialogValue reads _isignal during Load;
    ''' if it is never assigned, 0 disables the Mao item.
    ''' </summary>
    WriteOnly Property SignalLayerCount As Integer
        Set(value As Integer)
            _isignal = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the check box live, so after the dialog closes it reports the user's last choice
    ''' whether the dialog ended with OK or Cancel.
    ''' </summary>
    ReadOnly Property IsSaveNewRC As Boolean
        Get
            Return chksave2db.Checked
        End Get
    End Property

    ''' <summary>
    ''' Only meaningful after btnrun succeeded with saving checked; in every other case it reports
    ''' False.
    ''' </summary>
    ReadOnly Property IsTotallyNew() As Boolean
        Get
            Return _btotalyNew
        End Get
    End Property
    ''' <summary>
    ''' Returns the raw combo text, which may be a newly typed name rather than one loaded from the
    ''' panelname table.
    ''' </summary>
    ReadOnly Property SaveRecordName As String
        Get
            Return droprcname.Text
        End Get
    End Property

#End Region

#Region "FUNCTIONS - "
    ''' <summary>
    ''' Localizes the dialog in two passes: one over every top-level group box except gpmanual, then
    ''' one over gpmanual alone, before loading record names and setting the caption. A group box's
    ''' item key is its name minus the first two characters, and a manual check box's key is its
    ''' name minus the first three; for example, chkbar yields "bar".
    ''' </summary>
    Private Sub SetStringImage()
        Dim gp, gpm As GroupBox
        Dim str As String
        str = ""
        gpm = gpmanual
        ' Non-English branch: each group's caption comes from MDL_GetItemKindString using the key,
        ' and each check box in it gets the shared run-this-item text. Buttons keep their designer
        ' image.
        If Not MDL_IsEngLang() Then
            For Each c As Control In Me.Controls
                If c.GetType Is GetType(GroupBox) Then
                    gp = CType(c, System.Windows.Forms.GroupBox)
                    If gp.Name <> gpm.Name Then
                        str = Microsoft.VisualBasic.Right(gp.Name, gp.Name.Length - 2)
                        gp.Text = MDL_GetItemKindString(str)
                        For Each groupboxcontrols In c.Controls
                            If groupboxcontrols.GetType Is GetType(Button) Then
                                Dim b As Button
                                b = CType(groupboxcontrols, Button)
                            ElseIf groupboxcontrols.GetType Is GetType(CheckBox) Then
                                Dim c1 As CheckBox
                                c1 = CType(groupboxcontrols, CheckBox)
                                c1.Text = MDL_GetProgramString(CLS_Strings.str_RunThisItem)
                            End If
                        Next
                    End If
                End If
            Next
        Else
            ' English branch: group captions stay as designed, each button in the group gets the
            ' btnset1 image, and each check box gets the run-this-item text.
            For Each gpc As Control In Me.Controls
                If gpc.GetType Is GetType(GroupBox) Then
                    gp = CType(gpc, System.Windows.Forms.GroupBox)
                    If gp.Name <> gpm.Name Then
                        str = Microsoft.VisualBasic.Right(gp.Name, gp.Name.Length - 2)
                        For Each groupboxcontrols In gpc.Controls
                            If groupboxcontrols.GetType Is GetType(Button) Then
                                Dim b As Button
                                b = CType(groupboxcontrols, Button)
                                b.Image = My.Resources.btnset1
                            ElseIf groupboxcontrols.GetType Is GetType(CheckBox) Then
                                Dim c1 As CheckBox
                                c1 = CType(groupboxcontrols, CheckBox)
                                c1.Text = MDL_GetProgramString(CLS_Strings.str_RunThisItem)
                            End If
                        Next
                    End If
                End If
            Next
        End If
        ' gpmanual was skipped by both loops above, so it is handled here. English gives its
        ' buttons the btnset21 image and the run button the btngo image. Otherwise its check-box
        ' captions come from the item-kind strings, and the group and save check box get fixed
        ' non-English captions.
        If MDL_IsEngLang() Then
            Dim b1 As Button
            For Each b1 In gpm.Controls.OfType(Of Button)()
                b1.Image = My.Resources.btnset21
            Next

            btnrun.Image = My.Resources.btngo
        Else
            Dim c1 As CheckBox
            For Each c1 In gpm.Controls.OfType(Of CheckBox)()
                str = Microsoft.VisualBasic.Right(c1.Name, c1.Name.Length - 3)
                c1.Text = MDL_GetItemKindString(str)
            Next

            gpmanual.Text = "項目菜單"
            chksave2db.Text = "保存到數據庫"
        End If
        ' Adds the first column of every panelname row to the drop-down without clearing it first.
        ' If the connection cannot be created, the list stays empty and btnrun will treat every
        ' typed name as new.
        Using conn As New OleDbConnection()
            If MDL_CreateDBConnection(conn, Me.Text) Then
                Using cmd As New OleDbCommand("select * from panelname", conn)
                    Using dr As IDataReader = cmd.ExecuteReader()
                        While dr.Read
                            droprcname.Items.Add(dr(0).ToString)
                        End While
                    End Using
                End Using
            End If
        End Using
        ' The localized caption replaces the designer caption only at this point, so
        ' MDL_CreateDBConnection above still receives the designer caption.
        Me.Text = MDL_GetProgramString("dlg_setpanelitem_caption")
    End Sub
    ''' <summary>
    ''' Mirrors DLGV_RunItem into the check boxes. For the fifteen items from line width through
    ''' custom pad 5, an item that is off has its check box and settings button disabled and the
    ''' button image swapped for the disabled bitmap, so the user can only run or configure those
    ''' items if they were already on in DLGV_RunItem. The items above line width stay editable.
    ''' </summary>
    Private Sub SetDialogValue()
        ' One bitmap instance is shared by every disabled button.
        Dim b As Bitmap = My.Resources.disable
        chkbar.Checked = DLGV_RunItem.Bar
        chkpin.Checked = DLGV_RunItem.Pin
        chkinnerhole.Checked = DLGV_RunItem.InnerHole
        chktg.Checked = DLGV_RunItem.TG
        chkmao.Checked = DLGV_RunItem.Mao
        chkcheckbreakhole.Checked = DLGV_RunItem.CheckBreakHole
        chkdonut.Checked = DLGV_RunItem.Donut
        chkjobno.Checked = DLGV_RunItem.JobNo
        chklc.Checked = DLGV_RunItem.LC
        chkinnerfdc.Checked = DLGV_RunItem.InnerFDC
        chkphensi.Checked = DLGV_RunItem.Phensi
        chkcustomize.Checked = DLGV_RunItem.customsub
        chklinewidth.Checked = DLGV_RunItem.LineWidth
        chkratio.Checked = DLGV_RunItem.Ratio
        chkcuarea.Checked = DLGV_RunItem.CuArea
        chklayerno.Checked = DLGV_RunItem.LayerNo
        chkcheckline.Checked = DLGV_RunItem.CheckLine
        chkprocess.Checked = DLGV_RunItem.Process
        chkcuthole.Checked = DLGV_RunItem.CutHole
        chktext2.Checked = DLGV_RunItem.Font2
        chkmaskcolor.Checked = DLGV_RunItem.MaskColor
        chksilkcolor.Checked = DLGV_RunItem.SilkColor
        chkcustompad1.Checked = DLGV_RunItem.CtPad1
        chkcustompad2.Checked = DLGV_RunItem.CtPad2
        chkcustompad3.Checked = DLGV_RunItem.CtPad3
        chkcustompad4.Checked = DLGV_RunItem.CtPad4
        chkcustompad5.Checked = DLGV_RunItem.CtPad5

        If Not chklinewidth.Checked Then
            chklinewidth.Enabled = False
            btnlinewidth.Enabled = False
            btnlinewidth.Image = b
        End If
        If Not chkratio.Checked Then
            chkratio.Enabled = False
            btnratio.Enabled = False
            btnratio.Image = b
        End If
        If Not chkcuarea.Checked Then
            chkcuarea.Enabled = False
            btncuarea.Enabled = False
            btncuarea.Image = b
        End If
        If Not chklayerno.Checked Then
            chklayerno.Enabled = False
            btnlayerno.Enabled = False
            btnlayerno.Image = b
        End If
        If Not chkcheckline.Checked Then
            chkcheckline.Enabled = False
            btncheckline.Enabled = False
            btncheckline.Image = b
        End If
        If Not chkprocess.Checked Then
            chkprocess.Enabled = False
            btnprocess.Enabled = False
            btnprocess.Image = b
        End If
        If Not chkcuthole.Checked Then
            chkcuthole.Enabled = False
            btncuthole.Enabled = False
            btncuthole.Image = b
        End If
        If Not chktext2.Checked Then
            chktext2.Enabled = False
            btntext2.Enabled = False
            btntext2.Image = b
        End If
        If Not chkmaskcolor.Checked Then
            chkmaskcolor.Enabled = False
            btnmaskcolor.Enabled = False
            btnmaskcolor.Image = b
        End If
        If Not chksilkcolor.Checked Then
            chksilkcolor.Enabled = False
            btnsilkcolor.Enabled = False
            btnsilkcolor.Image = b
        End If
        If Not chkcustompad1.Checked Then
            chkcustompad1.Enabled = False
            btncustompad1.Enabled = False
            btncustompad1.Image = b
        End If
        If Not chkcustompad2.Checked Then
            chkcustompad2.Enabled = False
            btncustompad2.Enabled = False
            btncustompad2.Image = b
        End If
        If Not chkcustompad3.Checked Then
            chkcustompad3.Enabled = False
            btncustompad3.Enabled = False
            btncustompad3.Image = b
        End If
        If Not chkcustompad4.Checked Then
            chkcustompad4.Enabled = False
            btncustompad4.Enabled = False
            btncustompad4.Image = b
        End If
        If Not chkcustompad5.Checked Then
            chkcustompad5.Enabled = False
            btncustompad5.Enabled = False
            btncustompad5.Image = b
        End If
        ' Applied after the flags are loaded, so it overrides a stored True. For example, with
        ' _isignal = 4, Mao is unchecked and locked, and CollectRunItems will later write False
        ' back.
        If _isignal < 6 Then
            chkmao.Checked = False
            chkmao.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Shared sequence for the settings buttons: hide this dialog, activate the main frame, show
    ''' the child modally, then dispose it. The caller must not use frm after this returns.
    ''' </summary>
    Private Sub ShowActDialog(ByRef frm As Form)
        Me.Hide()
        SetMainFrameActive()
        frm.ShowDialog()
        frm.Dispose()
        Me.Show()

        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub
    ''' <summary>
    ''' Inverse of SetDialogValue: every check box is written back, including disabled ones. An item
    ''' locked because it was off therefore stays False, and Mao stays False when the signal layer
    ''' count was below 6.
    ''' </summary>
    Private Sub CollectRunItems()
        DLGV_RunItem.Bar = chkbar.Checked
        DLGV_RunItem.Pin = chkpin.Checked
        DLGV_RunItem.InnerHole = chkinnerhole.Checked
        DLGV_RunItem.TG = chktg.Checked
        DLGV_RunItem.Mao = chkmao.Checked
        DLGV_RunItem.CheckBreakHole = chkcheckbreakhole.Checked
        DLGV_RunItem.Donut = chkdonut.Checked
        DLGV_RunItem.JobNo = chkjobno.Checked
        DLGV_RunItem.LC = chklc.Checked
        DLGV_RunItem.InnerFDC = chkinnerfdc.Checked
        DLGV_RunItem.Phensi = chkphensi.Checked
        DLGV_RunItem.customsub = chkcustomize.Checked
        DLGV_RunItem.LineWidth = chklinewidth.Checked
        DLGV_RunItem.Ratio = chkratio.Checked
        DLGV_RunItem.CuArea = chkcuarea.Checked
        DLGV_RunItem.LayerNo = chklayerno.Checked
        DLGV_RunItem.CheckLine = chkcheckline.Checked
        DLGV_RunItem.Process = chkprocess.Checked
        DLGV_RunItem.CutHole = chkcuthole.Checked
        DLGV_RunItem.Font2 = chktext2.Checked
        DLGV_RunItem.MaskColor = chkmaskcolor.Checked
        DLGV_RunItem.SilkColor = chksilkcolor.Checked
        DLGV_RunItem.CtPad1 = chkcustompad1.Checked
        DLGV_RunItem.CtPad2 = chkcustompad2.Checked
        DLGV_RunItem.CtPad3 = chkcustompad3.Checked
        DLGV_RunItem.CtPad4 = chkcustompad4.Checked
        DLGV_RunItem.CtPad5 = chkcustompad5.Checked


    End Sub
#End Region

#Region "EVENTS - "
    ''' <summary>
    ''' Order matters: _bEng and the localized texts are set before SetDialogValue fills the check
    ''' boxes. The customize item is disabled after that, so it keeps its stored checked state but
    ''' the user cannot change it or open its settings.
    ''' </summary>
    Private Sub Frm_SetPanelItems_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        _bEng = MDL_IsEngLang()
        SetStringImage()
        SetDialogValue()
        chkcustomize.Enabled = False
        btnsetcustomize.Enabled = False
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub chksave2db_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chksave2db.CheckedChanged

    End Sub

    ''' <summary>
    ''' Validates the choices and closes the dialog with OK. At least one check box directly inside
    ''' a top-level group box must be checked, and a save requires a valid record name plus
    ''' confirmation. Only then are the flags collected.
    ''' </summary>
    Private Sub btnrun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrun.Click
        Dim c As Boolean
        Dim cb As CheckBox
        Dim index As Integer
        c = False

        ' Exit For inside the inner loop leaves only that loop; the test after it stops the outer
        ' scan once a checked box is found.
        For Each g As GroupBox In Me.Controls.OfType(Of GroupBox)()
            For Each cb In g.Controls.OfType(Of CheckBox)()
                If cb.Checked Then
                    c = True
                    Exit For
                End If
            Next
            If c Then Exit For
        Next

        If Not c Then
            MsgBox(MDL_GetProgramString(CLS_Strings.str_notselectanyitem), MsgBoxStyle.Exclamation, "Message")
            Exit Sub
        End If

        ' Saving rules: an empty name is refused, and "default" is refused in any letter case
        ' because UCase is applied, so "Default" is rejected too. Any other name is looked up in
        ' the list and must be confirmed as either an overwrite or a new record; answering No
        ' leaves the dialog open with nothing collected.
        If chksave2db.Checked Then
            If droprcname.Text = "" Then
                MsgBox(MDL_GetProgramString(CLS_Strings.msg_SelectOneRC), MsgBoxStyle.Information, Me.Text)
                Exit Sub
            ElseIf UCase(droprcname.Text) = "DEFAULT" Then
                If _bEng Then
                    MsgBox("The name [default] is not allowed to be used !", MsgBoxStyle.Exclamation, "Message")
                Else
                    MsgBox("很抱歉，「default」 無法被用來為記錄檔名稱 !", MsgBoxStyle.Exclamation, "訊息")

                End If
                Exit Sub
            Else
                ' FindStringExact ignores case, so typing "ABC" when the list holds "abc" takes
                ' the overwrite path and later sets _btotalyNew to False.
                index = droprcname.FindStringExact(droprcname.Text)
                If index >= 0 Then 'Exist
                    If MsgBox(MDL_GetProgramString("msg_setitems_coverrc_confirm1") + droprcname.Text + vbLf + MDL_GetProgramString("msg_setitems_coverrc_confirm2"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Message") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else 'New
                    If MsgBox(MDL_GetProgramString("msg_setitems_addrc_confirm1") + droprcname.Text + vbLf + MDL_GetProgramString("msg_setitems_addrc_confirm2"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Message") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' index is assigned only on the save path; when saving is off, it keeps its initial 0 and
        ' _btotalyNew is not touched.
        If chksave2db.Checked Then
            If index >= 0 Then
                _btotalyNew = False
            Else
                _btotalyNew = True
            End If
        End If
        ' Flags are written to DLGV_RunItem only after every check passes, so a refused or
        ' cancelled run leaves the shared flags as they were.
        CollectRunItems()
        ' Setting DialogResult on a modal form closes it and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


    ''' <summary>
    ''' Two-stage flow: a layer-selection dialog first, then the bar form matching its GetBtn value
    ''' compared with the Strings_LayerKind constants. If GetBtn matches none of the four cases,
    ''' this form is just hidden and shown again. Any exception in the sequence is caught and
    ''' discarded without a message.
    ''' </summary>
    Private Sub btnsetbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetbar.Click
        Dim frmbarselect As New Frm_SetBar_LayerSelection
        Try
            If frmbarselect.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.Hide()
                SetMainFrameActive()
                Select Case frmbarselect.GetBtn
                    Case Strings_LayerKind.Map
                        Dim frmbar As New Frm_SetBar_Map
                        frmbar.ShowDialog(Me)
                        frmbar.Dispose()
                    Case Strings_LayerKind.Inn
                        Dim frmbar As New Frm_SetBar_INN
                        frmbar.ShowDialog()
                        frmbar.Dispose()
                    Case Strings_LayerKind.Out
                        Dim frmbar As New Frm_SetBar_Out
                        frmbar.ShowDialog()
                        frmbar.Dispose()
                    Case Strings_LayerKind.Mask
                        Dim frmbar As New Frm_SetBar_Mask
                        frmbar.ShowDialog()
                        frmbar.Dispose()
                End Select
                Me.Show()
            End If

            ' The selection dialog is disposed whether or not the user confirmed it.
            frmbarselect.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same hide, activate, show and dispose sequence as ShowActDialog, written inline.
    ''' </summary>
    Private Sub btnsetpin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetpin.Click
        Dim frm As New Frm_SetPin_Main
        Me.Hide()
        SetMainFrameActive()
        frm.ShowDialog()
        frm.Dispose()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Closes without calling CollectRunItems, so DLGV_RunItem keeps the values it had when the
    ''' dialog opened.
    ''' </summary>
    Private Sub btncnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncnl.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The selection dialog decides the layer mode: GetBtn is lowercased before comparing, so
    ''' "btnInn" also selects inner layers, and any other button opens the form in outer-layer mode.
    ''' Cancelling the selection opens nothing.
    ''' </summary>
    Private Sub btnsetinnerhole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetinnerhole.Click
        Dim frminn As New Frm_SetInnHole_LayerSelection
        Dim frm As Frm_SetInnHole
        If frminn.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.Hide()
            SetMainFrameActive()
            frm = New Frm_SetInnHole
            ' LCase makes the match independent of how the button name is cased.
            If LCase(frminn.GetBtn) = "btninn" Then
                frm.IsInnLayer = True
            Else
                frm.IsInnLayer = False
            End If

            frm.ShowDialog()
            frm.Dispose()
            Me.Show()
        End If
        ' Disposed in both outcomes, after the settings form has closed.
        frminn.Dispose()

    End Sub

    Private Sub btnsettg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsettg.Click
        Dim frm As New Frm_SetTG
        Me.Hide()
        SetMainFrameActive()
        frm.ShowDialog()
        frm.Dispose()
        Me.Show()
    End Sub

    Private Sub btnsetmao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetmao.Click
        Dim frm As New Frm_SetMao
        Me.Hide()
        SetMainFrameActive()
        frm.ShowDialog()
        frm.Dispose()
        Me.Show()
    End Sub

    Private Sub btnsetphensi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetphensi.Click
        Dim frm As New Frm_SetPHS
        Me.Hide()
        SetMainFrameActive()
        frm.ShowDialog()
        frm.Dispose()
        Me.Show()
    End Sub

    ''' <summary>
    ''' From here on, the handlers delegate the hide, show and dispose sequence to ShowActDialog.
    ''' </summary>
    Private Sub btnsetcheckbreakhole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetcheckbreakhole.Click
        Dim frm As New Frm_SetCheckBreakHole
        ShowActDialog(frm)

    End Sub


    Private Sub btnsetjobno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetjobno.Click
        Dim frm As New Frm_SetJobNo
        ShowActDialog(frm)
    End Sub

    Private Sub btnsetlc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetlc.Click
        Dim frm As New Frm_SetLC
        ShowActDialog(frm)
    End Sub

    Private Sub btnsetdonut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetdonut.Click
        Dim frm As New FrmSetSameLoc
        ShowActDialog(frm)
    End Sub

    Private Sub btnsetinnerfdc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsetinnerfdc.Click
        Dim frm As New Frm_SetIB
        ShowActDialog(frm)
    End Sub

    Private Sub btnlinewidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlinewidth.Click
        Dim frm As New Frm_SetLWGap
        ShowActDialog(frm)
    End Sub

    ''' <summary>
    ''' IsAutoMode is set before the dialog is shown, as it is for each settings form opened below.
    ''' </summary>
    Private Sub btnratio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnratio.Click
        Dim frm As New Frm_SetLayerRatio
        frm.IsAutoMode = True
        ShowActDialog(frm)
    End Sub


    Private Sub btncuarea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncuarea.Click
        Dim frm As New Frm_SetCuArea
        frm.IsAutoMode = True
        ShowActDialog(frm)
    End Sub

    Private Sub btnlayerno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlayerno.Click
        Dim frm As New Frm_SetLayerNo
        frm.IsAutoMode = True
        ' Seeds the layer-number form with the current font height stored in DLGV_LayerNo.
        frm.GetSize = DLGV_LayerNo.fontHeight
        ShowActDialog(frm)
    End Sub

    Private Sub btncheckline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncheckline.Click
        Dim frm As New Frm_SetCheckLine
        frm.IsAutoMode = True
        ShowActDialog(frm)
    End Sub

    Private Sub btnprocess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprocess.Click
        Dim frm As New Frm_SetProcess
        frm.IsAutoMode = True
        ShowActDialog(frm)
    End Sub

    Private Sub btncuthole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncuthole.Click
        Dim frm As New Frm_SetCutHole
        frm.IsAutoMode = True
        ShowActDialog(frm)
    End Sub

    Private Sub btntext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntext2.Click
        Dim frm As New Frm_SetFont2
        frm.IsAutoMode = True
        ShowActDialog(frm)
    End Sub

    Private Sub btnmaskcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnmaskcolor.Click
        Dim frm As New Frm_SetMaskColor
        frm.IsAutoMode = True
        ShowActDialog(frm)
    End Sub

    Private Sub btnsilkcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsilkcolor.Click
        Dim frm As New Frm_SetSilkColor
        frm.IsAutoMode = True
        ShowActDialog(frm)
    End Sub

    ''' <summary>
    ''' All five custom pad buttons share one form class; IndexNo from 1 to 5 selects the slot that
    ''' matches chkcustompad1 to chkcustompad5 and the CtPad1 to CtPad5 flags.
    ''' </summary>
    Private Sub btncustompad1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncustompad1.Click
        Dim frm As New Frm_SetCustomPad
        frm.IsAutoMode = True
        frm.IndexNo = 1
        ShowActDialog(frm)
    End Sub

    Private Sub btncustompad2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncustompad2.Click
        Dim frm As New Frm_SetCustomPad
        frm.IsAutoMode = True
        frm.IndexNo = 2
        ShowActDialog(frm)
    End Sub

    Private Sub btncustompad3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncustompad3.Click
        Dim frm As New Frm_SetCustomPad
        frm.IsAutoMode = True
        frm.IndexNo = 3
        ShowActDialog(frm)
    End Sub

    Private Sub btncustompad4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncustompad4.Click
        Dim frm As New Frm_SetCustomPad
        frm.IsAutoMode = True
        frm.IndexNo = 4
        ShowActDialog(frm)
    End Sub

    Private Sub btncustompad5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncustompad5.Click
        Dim frm As New Frm_SetCustomPad
        frm.IsAutoMode = True
        frm.IndexNo = 5
        ShowActDialog(frm)
    End Sub

#End Region

End Class
