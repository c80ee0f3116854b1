' Lets the user pick exactly one manual run item from the form's group boxes, edit its settings in
' a child form, validate them and close with OK, optionally marking the item to be saved under a
' record name. On load the captions and images are set for the current language and the record
' list is filled from the panelname table. Each group's button opens its settings form through
' ShowActDialog. The validation and saving steps read and write module-level DLGV_ values shared
' with the rest of the program. The run click counts checked boxes, validates the single choice,
' asks for confirmation, sets DLGV_RunItem flags only when saving is checked, then stores side and
' location and sets DialogResult to OK.
Imports WeldeNor.Globals
Imports System.Data.OleDb

Public Class Frm_SetManualItem

    ''' <summary>
    ''' Chooses English or Chinese message text; Load sets it from MDL_IsEngLang, then
    ''' SetStringImage overwrites it from GP.bIsEng.
    ''' </summary>
    Private _bENG As Boolean
    ''' <summary>
    ''' Caption of the group box holding the checked box, captured by btnrun_Click; cleared at the
    ''' start of every run click.
    ''' </summary>
    Private _srunitem As String

    ''' <summary>
    ''' After a successful run this holds the caller-visible caption of the chosen group; empty if
    ''' the last run click found nothing checked.
    ''' </summary>
    Public ReadOnly Property RunItemName() As String
        Get
            Return _srunitem
        End Get
    End Property

    ''' <summary>
    ''' CStr of a Boolean, so callers receive "True" or "False" rather than a Boolean.
    ''' </summary>
    Public ReadOnly Property IsSave2Db() As String
        Get
            Return CStr(chksave2db.Checked)
        End Get
    End Property

    ''' <summary>
    ''' Whatever text the record list shows; btnrun_Click requires a selection only when saving to
    ''' the database is checked.
    ''' </summary>
    Public ReadOnly Property RecordName() As String
        Get
            Return lstrc.Text
        End Get
    End Property


    ''' <summary>
    ''' Sets captions, images and checkbox texts for the active language, then loads the record
    ''' names; called once from Load.
    ''' </summary>
    Private Sub SetStringImage()
        Dim schk As String = MDL_GetProgramString(CLS_Strings.str_RunThisItem)
        Dim ctrl As Control

        ' Replaces the value Load just set, so later messages follow GP.bIsEng.
        _bENG = GP.bIsEng

        Me.Text = MDL_GetProgramString("dlgmain_optcustomize")

        ' Group captions come from the string table only in the non-English branch; in English the
        ' designer captions stay, and they are what RunItemName later reports.
        If Not _bENG Then   'Chineses
            gplinewidth.Text = MDL_GetProgramString(Strings_ItemKind.LineWgap)
            gpratio.Text = MDL_GetProgramString(Strings_ItemKind.LayerRatio)
            gpcuarea.Text = MDL_GetProgramString(Strings_ItemKind.CuArea)
            gpfont2.Text = MDL_GetProgramString(Strings_ItemKind.Font2)
            gplayerno.Text = MDL_GetProgramString(Strings_ItemKind.LayerNo)
            gpcuthole.Text = MDL_GetProgramString(Strings_ItemKind.CutHole)
            gpprocess.Text = MDL_GetProgramString(Strings_ItemKind.Process)
            gpcheckline.Text = MDL_GetProgramString(Strings_ItemKind.CheckLine)
            gpmaskcolor.Text = MDL_GetProgramString(Strings_ItemKind.MaskColor)
            gpsilkcolor.Text = MDL_GetProgramString(Strings_ItemKind.SilkColor)
            ' The five custom pad keys are built by appending the digits 1 to 5 to one base key.
            gpctpad1.Text = MDL_GetProgramString(Strings_ItemKind.CustomPad & "1")
            gpctpad2.Text = MDL_GetProgramString(Strings_ItemKind.CustomPad & "2")
            gpctpad3.Text = MDL_GetProgramString(Strings_ItemKind.CustomPad & "3")
            gpctpad4.Text = MDL_GetProgramString(Strings_ItemKind.CustomPad & "4")
            gpctpad5.Text = MDL_GetProgramString(Strings_ItemKind.CustomPad & "5")
        End If

        If _bENG Then
            ' Walks only group boxes placed directly on the form; every checkbox inside them gets
            ' the same run-this-item text and every button the same image.
            For Each ctrl In Me.Controls.OfType(Of GroupBox)()
                For Each btn As Button In ctrl.Controls.OfType(Of Button)()
                    btn.Image = My.Resources.btnset1
                Next

                For Each chk As CheckBox In ctrl.Controls.OfType(Of CheckBox)()
                    chk.Text = schk
                Next
            Next

            picbox_linewidth.Image = My.Resources.LineWidth1
            picbox_process.Image = My.Resources.Process1
            btnrun.Image = My.Resources.btngo
            chksave2db.Text = "Add this item to"
            lblsave2db.Text = "Current Database"
        End If

        ' If MDL_CreateDBConnection returns False the list gets no database entries, and with save
        ' checked the run click then stops at the missing selection.
        Using cn As New OleDbConnection
            If MDL_CreateDBConnection(cn, Me.Text) Then
                ' Each row adds one entry, the first column of that row as text; the list is not
                ' cleared first.
                Using cmd As New OleDbCommand("select * from panelname", cn)
                    Using rd As IDataReader = cmd.ExecuteReader
                        Do While rd.Read
                            lstrc.Items.Add(rd(0).ToString)
                        Loop
                    End Using
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Hides this form while the child runs modally with this form as owner, disposes the child
    ''' after it closes, then shows this form again.
    ''' </summary>
    Private Sub ShowActDialog(ByRef frm As Form)
        Me.Hide()
        frm.ShowDialog(Me)
        frm.Dispose()

        Me.Show()
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>
    ''' Turns the checked box's name into one DLGV_RunItem flag; only called when saving is checked.
    ''' A name that matches no case sets nothing.
    ''' </summary>
    Private Sub AddItem2RunItem(ByVal chkname As String)
        Select Case chkname
            Case chklinewidth.Name
                DLGV_RunItem.LineWidth = True

            Case chkratio.Name
                DLGV_RunItem.Ratio = True

            Case chkcuarea.Name
                DLGV_RunItem.CuArea = True

            Case chkfont2.Name
                DLGV_RunItem.Font2 = True

            Case chklayerno.Name
                DLGV_RunItem.LayerNo = True

            Case chkcuthole.Name
                DLGV_RunItem.CutHole = True

            Case chkprocess.Name
                DLGV_RunItem.Process = True

            Case chkcheckline.Name
                DLGV_RunItem.CheckLine = True

            Case chkmaskcolor.Name
                DLGV_RunItem.MaskColor = True

            Case chksilkcolor.Name
                DLGV_RunItem.SilkColor = True

            Case chkctpad1.Name
                DLGV_RunItem.CtPad1 = True

            Case chkctpad2.Name
                DLGV_RunItem.CtPad2 = True

            Case chkctpad3.Name
                DLGV_RunItem.CtPad3 = True

            Case chkctpad4.Name
                DLGV_RunItem.CtPad4 = True

            Case chkctpad5.Name
                DLGV_RunItem.CtPad5 = True
        End Select
    End Sub
    ''' <summary>
    ''' Stores where the chosen item is created: the side first, because both ratio calls take that
    ''' side as input, then the X and Y ratios.
    ''' </summary>
    Private Sub SaveSideLocation(ByVal chkname As String)
        Dim idx As Integer = 0

        Select Case chkname
            Case chklinewidth.Name
                ' The line-width case sets no LocUnit; every other case sets it to GCBUNITS.
                DLGV_LwGap.Side = MDL_GetManualCreationSide()
                DLGV_LwGap.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_LwGap.Side)
                DLGV_LwGap.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_LwGap.Side)

            Case chkratio.Name
                DLGV_Ratio.Side = MDL_GetManualCreationSide()
                DLGV_Ratio.LocUnit = GCBUNITS
                DLGV_Ratio.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_Ratio.Side)
                DLGV_Ratio.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_Ratio.Side)

            Case chkcuarea.Name
                DLGV_CuArea.Side = MDL_GetManualCreationSide()
                DLGV_CuArea.LocUnit = GCBUNITS
                DLGV_CuArea.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_CuArea.Side)
                DLGV_CuArea.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_CuArea.Side)

            Case chkfont2.Name
                DLGV_Font2.Side = MDL_GetManualCreationSide()
                DLGV_Font2.LocUnit = GCBUNITS
                DLGV_Font2.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_Font2.Side)
                DLGV_Font2.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_Font2.Side)

            Case chklayerno.Name
                DLGV_LayerNo.Side = MDL_GetManualCreationSide()
                DLGV_LayerNo.LocUnit = GCBUNITS
                DLGV_LayerNo.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_LayerNo.Side)
                DLGV_LayerNo.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_LayerNo.Side)

            Case chkcuthole.Name
                DLGV_CutHole.Side = MDL_GetManualCreationSide()
                DLGV_CutHole.LocUnit = GCBUNITS
                DLGV_CutHole.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_CutHole.Side)
                DLGV_CutHole.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_CutHole.Side)

            Case chkprocess.Name
                DLGV_Process.Side = MDL_GetManualCreationSide()
                DLGV_Process.LocUnit = GCBUNITS
                DLGV_Process.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_Process.Side)
                DLGV_Process.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_Process.Side)

            Case chkcheckline.Name
                DLGV_CHeckLine.Side = MDL_GetManualCreationSide()
                DLGV_CHeckLine.LocUnit = GCBUNITS
                DLGV_CHeckLine.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_CHeckLine.Side)
                DLGV_CHeckLine.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_CHeckLine.Side)

            Case chkmaskcolor.Name
                DLGV_MaskColor.Side = MDL_GetManualCreationSide()
                DLGV_MaskColor.LocUnit = GCBUNITS
                DLGV_MaskColor.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_MaskColor.Side)
                DLGV_MaskColor.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_MaskColor.Side)

            Case chksilkcolor.Name
                DLGV_SilkColor.Side = MDL_GetManualCreationSide()
                DLGV_SilkColor.LocUnit = GCBUNITS
                DLGV_SilkColor.LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_SilkColor.Side)
                DLGV_SilkColor.LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_SilkColor.Side)

            Case chkctpad1.Name, chkctpad2.Name, chkctpad3.Name, chkctpad4.Name, chkctpad5.Name
                ' The pad index is the last character of the checkbox name, so chkctpad3 gives
                ' "3", then 3, selecting DLGV_CTPad(3); this needs each pad checkbox name to end
                ' in one digit.
                idx = CInt(Microsoft.VisualBasic.Right(chkname, 1))
                DLGV_CTPad(idx).Side = MDL_GetManualCreationSide()
                DLGV_CTPad(idx).LocUnit = GCBUNITS
                DLGV_CTPad(idx).LocRatioX = MDL_GetManualCreateLocationRatioX(DLGV_CTPad(idx).Side)
                DLGV_CTPad(idx).LocRatioY = MDL_GetManualCreateLocationRatioY(DLGV_CTPad(idx).Side)

        End Select
    End Sub

    ''' <summary>
    ''' Checks the settings of the checked item in a fixed order, shows a message and returns False
    ''' at the first failure, otherwise True. Blocks are chosen by checkbox state; schkname is used
    ''' only to find the custom pad index. btnrun_Click allows one checked box, so at most one block
    ''' runs.
    ''' </summary>
    Private Function CheckValuePass(ByVal schkname As String) As Boolean
        Dim idx As Integer = 0

        Dim bANS As Boolean = True

        If chklinewidth.Checked Then
            ' Line width needs at least one of its four layer flags set.
            If Not DLGV_LwGap.ChkLW_Inn And
                    Not DLGV_LwGap.ChkLW_out And
                    Not DLGV_LwGap.ChkRing_Inn And
                    Not DLGV_LwGap.ChkRing_out Then

                If _bENG Then
                    MsgBox("No value input for the selected item",
                           MsgBoxStyle.Information, "訊息")
                Else
                    MsgBox("所選擇的執行項目沒有勾選要執行的圖層 !",
                           MsgBoxStyle.Information, "訊息")
                End If

                bANS = False
                Exit Function
            End If
        End If

        ' Ratio passes if any one of its six layer flags is set.
        If chkratio.Checked Then
            If Not DLGV_Ratio.ChkMap And
                Not DLGV_Ratio.ChkInn And
                Not DLGV_Ratio.ChkOut And
                Not DLGV_Ratio.ChkMask And
                Not DLGV_Ratio.ChkSilk And
                Not DLGV_Ratio.ChkSai Then

                MsgBox(MDL_GetProgramString(CLS_Strings.msg_selectAtLeast1Layer),
                           MsgBoxStyle.Exclamation,
                           "Message")

                bANS = False
                Exit Function
            End If
        End If

        If chkfont2.Checked Then
            ' Font height must be above zero before the layer flags are checked.
            If DLGV_Font2.fontHeight <= 0 Then
                MsgBox(MDL_GetProgramString(Strings_Messages.SetFontHeight),
                       MsgBoxStyle.Information,
                       "Message")

                bANS = False
                Exit Function
            End If

            If Not DLGV_Font2.ChkMap And
                Not DLGV_Font2.ChkInn And
                Not DLGV_Font2.ChkOut And
                Not DLGV_Font2.ChkMask And
                Not DLGV_Font2.ChkSilk And
                Not DLGV_Font2.ChkSai Then

                MsgBox(MDL_GetProgramString(CLS_Strings.msg_selectAtLeast1Layer),
                           MsgBoxStyle.Exclamation,
                           "Message")

                bANS = False
                Exit Function
            End If
        End If

        If chklayerno.Checked Then
            If DLGV_LayerNo.fontHeight <= 0 Then
                MsgBox(MDL_GetProgramString(Strings_Messages.SetFontHeight),
                       MsgBoxStyle.Information,
                       "Message")

                bANS = False
                Exit Function
            End If

            ' Layer number offers only two layers, inner and outer, and needs one of them.
            If Not DLGV_LayerNo.ChkInn And
               Not DLGV_LayerNo.ChkOut Then

                If _bENG Then
                    MsgBox("No Layer selection for the selected item",
                           MsgBoxStyle.Information, "訊息")
                Else
                    MsgBox("所選擇的執行項目沒有勾選要執行的圖層 !", MsgBoxStyle.Information, "訊息")
                End If
                bANS = False
                Exit Function
            End If
        End If

        If chkcuthole.Checked Then
            ' A hole size of zero or below fails.
            If DLGV_CutHole.holeSize <= 0 Then
                If _bENG Then
                    MsgBox("Hole size must be bigger than 0 !",
                           MsgBoxStyle.Information, "Message")
                Else
                    MsgBox("請先設定「鑽孔尺寸」!", MsgBoxStyle.Information, "訊息")
                End If

                bANS = False
                Exit Function
            End If
        End If

        If chkprocess.Checked Then
            If DLGV_Process.fontHeight <= 0 Then
                MsgBox(MDL_GetProgramString(Strings_Messages.SetFontHeight),
                       MsgBoxStyle.Information,
                       "Message")

                bANS = False
                Exit Function
            End If

            ' An empty name fails here; a name of spaces only, such as "   ", passes this test and
            ' fails the next one.
            If DLGV_Process.ProcessName = "" Then
                MsgBox(MDL_GetProgramString(CLS_Strings.str_pleaseinput) &
                       MDL_GetProgramString("str_processname") & "!",
                       MsgBoxStyle.Information, "Message")

                bANS = False
                Exit Function
            End If

            ' For a spaces-only name all three trims give "", and for any other name none does, so
            ' the Or acts as one Trim test.
            If LTrim(DLGV_Process.ProcessName) = "" Or
               RTrim(DLGV_Process.ProcessName) = "" Or
               Trim(DLGV_Process.ProcessName) = "" Then
                MsgBox(MDL_GetProgramString(CLS_Strings.str_pleaseinput) &
                       MDL_GetProgramString("str_processname") & "!",
                       MsgBoxStyle.Information, "Message")

                bANS = False
                Exit Function
            End If

            If Not DLGV_Process.ChkMap And
               Not DLGV_Process.ChkInn And
               Not DLGV_Process.ChkOut And
               Not DLGV_Process.ChkMask And
               Not DLGV_Process.ChkSilk And
               Not DLGV_Process.ChkSai Then

                MsgBox(MDL_GetProgramString(CLS_Strings.msg_selectAtLeast1Layer),
                       MsgBoxStyle.Exclamation,
                       "Message")

                bANS = False
                Exit Function
            End If
        End If

        If chkcheckline.Checked Then
            ' The folder and the shape name are joined with no separator added, so the existence
            ' test uses the folder string exactly as returned followed by the shape name.
            Dim sPath As String = MDL_GetCheckLineShapeFolder()

            If DLGV_CHeckLine.Shape = "" Then
                MsgBox(MDL_GetProgramString("msg_process_notdefinename"),
                       MsgBoxStyle.Information, "Message")

                bANS = False
                Exit Function
            End If

            ' A missing shape file fails and the message shows the folder searched.
            If Not IO.File.Exists(sPath & DLGV_CHeckLine.Shape) Then
                MsgBox(MDL_GetProgramString("msg_cantfoundtargetcap") &
                       " !" & vbLf &
                       MDL_GetProgramString("str_path") &
                       sPath,
                       MsgBoxStyle.Exclamation, "Message")

                bANS = False
                Exit Function
            End If

            ' Check line also needs the inner or the outer layer flag.
            If Not DLGV_CHeckLine.ChkInn And
               Not DLGV_CHeckLine.ChkOut Then

                MsgBox(MDL_GetProgramString(CLS_Strings.msg_selectAtLeast1Layer),
                       MsgBoxStyle.Exclamation, "Message")

                bANS = False
                Exit Function
            End If
        End If

        If chkmaskcolor.Checked Then
            ' Mask color needs both a top and a bottom color; the top one is tested first.
            If DLGV_MaskColor.TopColor = "" Then
                MsgBox(MDL_GetProgramString("msg_maskcolor_notdefinetop"),
                       MsgBoxStyle.Information, "Message")
                bANS = False
                Exit Function
            End If

            If DLGV_MaskColor.BotColor = "" Then
                MsgBox(MDL_GetProgramString("msg_maskcolor_notdefinebot"),
                       MsgBoxStyle.Information, "Message")
                bANS = False
                Exit Function
            End If
        End If

        If chksilkcolor.Checked Then
            ' Silk color fails only when its color text is empty.
            If DLGV_SilkColor.Color = "" Then
                MsgBox(MDL_GetProgramString("msg_silkcolor_notdefine"),
                       MsgBoxStyle.Information, "Message")
                bANS = False
                Exit Function
            End If
        End If

        ' Any checked pad box enters this block; the index comes from the last digit of schkname,
        ' so chkctpad5 checks DLGV_CTPad(5).
        If chkctpad1.Checked Or chkctpad2.Checked Or
           chkctpad3.Checked Or chkctpad4.Checked Or
           chkctpad5.Checked Then

            idx = CInt(Microsoft.VisualBasic.Right(schkname, 1))

            ' A pad needs both a path and a cap name; this branch returns False directly, which
            ' gives the same result as the bANS route.
            If DLGV_CTPad(idx).Path = "" Or DLGV_CTPad(idx).CapName = "" Then
                MsgBox(MDL_GetProgramString("msg_custompad_notdefine") & idx & " !",
                                            MsgBoxStyle.Information, "Message")
                Return False
            End If

            If Not DLGV_CTPad(idx).ChkMap And
               Not DLGV_CTPad(idx).ChkInn And
               Not DLGV_CTPad(idx).ChkOut And
               Not DLGV_CTPad(idx).ChkMask And
               Not DLGV_CTPad(idx).ChkSilk And
               Not DLGV_CTPad(idx).ChkSai Then

                MsgBox(MDL_GetProgramString(CLS_Strings.msg_selectAtLeast1Layer),
                       MsgBoxStyle.Exclamation,
                       "Message")

                bANS = False
                Exit Function
            End If
        End If

        ' True when no checked item failed.
        Return bANS
    End Function

    ''' <summary>
    ''' Sets the icon, language flag and centering, then runs SetStringImage, which also fills the
    ''' record list.
    ''' </summary>
    Private Sub Frm_SetManualItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        _bENG = MDL_IsEngLang()
        Me.StartPosition = FormStartPosition.CenterScreen
        SetStringImage()
    End Sub

    Private Sub btnrun_Click(sender As Object, e As EventArgs) Handles btnrun.Click
        Dim bPass As Boolean = False
        Dim iAct As Integer = 0
        Dim schk As String = ""

        Dim sstrMsg As String
        ' Cleared so a failed or empty selection does not leave the previous caption in
        ' RunItemName.
        _srunitem = ""

        ' Counts every checked box inside the form's group boxes and keeps the name and group
        ' caption of the last one found.
        For Each grp As GroupBox In Me.Controls.OfType(Of GroupBox)()
            For Each chk As CheckBox In grp.Controls.OfType(Of CheckBox)()
                If chk.Checked Then
                    bPass = True
                    schk = chk.Name
                    _srunitem = grp.Text
                    iAct += 1
                End If
            Next
        Next

        ' No box checked: show a message and leave the dialog open.
        If Not bPass Then
            MsgBox(MDL_GetProgramString(CLS_Strings.str_notselectanyitem), MsgBoxStyle.Exclamation, "Message")
            Exit Sub
        End If

        ' Two or more boxes checked: refuse, since the rest of the run path handles one item.
        If iAct > 1 Then
            If _bENG Then
                MsgBox("Only one item can be executed at a time !", MsgBoxStyle.Information, "Message")
            Else
                MsgBox("一次只能執行一個項目 !", MsgBoxStyle.Information, "訊息")
            End If
            Exit Sub
        End If

        ' Only valid settings go on; on failure CheckValuePass has shown its message and the
        ' dialog stays open.
        If CheckValuePass(schk) Then
            ' Without saving there is only a confirmation, and AddItem2RunItem is not called, so
            ' the DLGV_RunItem flags are left as they were.
            If Not chksave2db.Checked Then
                sstrMsg = "You are going to perform action below:" &
                                vbLf & "Execute[" & _srunitem & "]" &
                                vbLf & "Confirm ?"
                If _bENG Then
                    If MsgBox(sstrMsg, MsgBoxStyle.YesNo, "Information") = MsgBoxResult.No Then Exit Sub
                Else
                    If MsgBox("您即將執行以下動作：" & vbLf &
                              "執行「" & _srunitem & "」的項目" & vbLf &
                              "確認 ?", MsgBoxStyle.YesNo, "訊息") = MsgBoxResult.No Then Exit Sub
                End If
            Else
                ' Saving needs a record name picked in the list; a negative index means none is
                ' selected.
                If lstrc.SelectedIndex < 0 Then
                    If _bENG Then
                        MsgBox("Please choose a fomat record name !",
                               MsgBoxStyle.Exclamation, "information")
                    Else
                        MsgBox("請選擇記錄檔名稱 !", MsgBoxStyle.Exclamation, "訊息")
                    End If
                    Exit Sub
                End If

                If _bENG Then
                    If MsgBox("You are going to perform action below:" & vbLf &
                              "1. Execute[" & _srunitem & "]" & vbLf &
                              "2. Save action into format database - " & lstrc.Text & vbLf &
                              "Conform ?", MsgBoxStyle.YesNo, "Information") = MsgBoxResult.No Then Exit Sub

                    ' Flags are set only after the user confirms, so answering No changes nothing.
                    AddItem2RunItem(schk)
                Else
                    If MsgBox("您即將執行以下動作：" & vbLf &
                              "1. 執行「" & _srunitem & "」的項目" & vbLf &
                              "2. 將動作加入到記錄檔 - " & lstrc.Text & vbLf &
                              "確認 ?", MsgBoxStyle.YesNo, "訊息") = MsgBoxResult.No Then Exit Sub

                    AddItem2RunItem(schk)
                End If
            End If

            ' Side and location are stored on both paths after confirmation; setting DialogResult
            ' to OK then closes this modal dialog for the caller.
            SaveSideLocation(schk)
            DialogResult = DialogResult.OK

        End If
    End Sub

    ''' <summary>
    ''' Each settings button opens its own form through ShowActDialog; most forms get IsAutoMode set
    ''' to False first.
    ''' </summary>
    Private Sub btnlinewidth_Click(sender As Object, e As EventArgs) Handles btnlinewidth.Click
        Dim frmagent As New Frm_SetLWGap
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnratio_Click(sender As Object, e As EventArgs) Handles btnratio.Click
        Dim frmagent As New Frm_SetLayerRatio
        frmagent.IsAutoMode = False
        ShowActDialog(frmagent)
    End Sub

    Private Sub btncuarea_Click(sender As Object, e As EventArgs) Handles btncuarea.Click
        Dim frmagent As New Frm_SetCuArea
        frmagent.IsAutoMode = False
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnfont2_Click(sender As Object, e As EventArgs) Handles btnfont2.Click
        Dim frmagent As New Frm_SetFont2
        frmagent.IsAutoMode = False
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnlayerno_Click(sender As Object, e As EventArgs) Handles btnlayerno.Click
        Dim frmagent As New Frm_SetLayerNo
        frmagent.IsAutoMode = False
        ' The layer number form receives the current font height before it is shown.
        frmagent.GetSize = DLGV_LayerNo.fontHeight
        ShowActDialog(frmagent)
    End Sub

    Private Sub btncuthole_Click(sender As Object, e As EventArgs) Handles btncuthole.Click
        Dim frmagent As New Frm_SetCutHole
        frmagent.IsAutoMode = False
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnprocess_Click(sender As Object, e As EventArgs) Handles btnprocess.Click
        Dim frmagent As New Frm_SetProcess
        frmagent.IsAutoMode = False
        ShowActDialog(frmagent)
    End Sub

    Private Sub btncheckline_Click(sender As Object, e As EventArgs) Handles btncheckline.Click
        Dim frmagent As New Frm_SetCheckLine
        frmagent.IsAutoMode = False
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnmaskcolor_Click(sender As Object, e As EventArgs) Handles btnmaskcolor.Click
        Dim frmagent As New Frm_SetMaskColor
        frmagent.IsAutoMode = False
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnsilkcolor_Click(sender As Object, e As EventArgs) Handles btnsilkcolor.Click
        Dim frmagent As New Frm_SetSilkColor
        frmagent.IsAutoMode = False
        ShowActDialog(frmagent)
    End Sub

    ''' <summary>
    ''' IndexNo uses the same 1 to 5 numbering that the run path takes from the last digit of the
    ''' pad checkbox name to pick the DLGV_CTPad entry.
    ''' </summary>
    Private Sub btnctpad1_Click(sender As Object, e As EventArgs) Handles btnctpad1.Click
        Dim frmagent As New Frm_SetCustomPad
        frmagent.IsAutoMode = False
        frmagent.IndexNo = 1
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnctpad2_Click(sender As Object, e As EventArgs) Handles btnctpad2.Click
        Dim frmagent As New Frm_SetCustomPad
        frmagent.IsAutoMode = False
        frmagent.IndexNo = 2
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnctpad3_Click(sender As Object, e As EventArgs) Handles btnctpad3.Click
        Dim frmagent As New Frm_SetCustomPad
        frmagent.IsAutoMode = False
        frmagent.IndexNo = 3
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnctpad4_Click(sender As Object, e As EventArgs) Handles btnctpad4.Click
        Dim frmagent As New Frm_SetCustomPad
        frmagent.IsAutoMode = False
        frmagent.IndexNo = 4
        ShowActDialog(frmagent)
    End Sub

    Private Sub btnctpad5_Click(sender As Object, e As EventArgs) Handles btnctpad5.Click
        Dim frmagent As New Frm_SetCustomPad
        frmagent.IsAutoMode = False
        frmagent.IndexNo = 5
        ShowActDialog(frmagent)
    End Sub
End Class
