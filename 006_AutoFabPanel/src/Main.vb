' Provides the plug-in entry points that build a panel around the current job. Run and
' RunAutoPanel check for the database file and a drill layer with tools, open the shared OleDb
' connection, release any user zero and hand control to ShowMainDialog. ShowMainDialog loops over
' the main dialog until a choice completes. For record-based choices it then resets or reloads the
' current-state tables, loads settings into the shared DLGV_ classes through ClsDBAct_GetRC, saves
' them, and calls LayerActs, which creates the panel and then each enabled item. The connection
' must stay open for the whole dialog flow, and GetDatabaseRecord must run only after the set-job
' dialog has filled isignal.
Imports System.IO
Imports System.Data.OleDb
Imports WeldeNor.Gf
Imports WeldeNor

''' <summary>
''' Host-facing plug-in class. The host calls it through IGCPlugin.Run, and RunAutoPanel offers a
''' second public entry into the same flow.
''' </summary>
Public Class ClsEntry
    Implements WeldeNor.IGCPlugin
    Implements IDisposable

    ''' <summary>
    ''' The actions ShowMainDialog passes on to ShowSetJobDialog as saction.
    ''' </summary>
    Private Structure Struct_ActName
        ''' <summary>
        ''' Matched against saction at Jobnext. Only these three values lead to the database load,
        ''' the save and the build.
        ''' </summary>
        Public Const srecord As String = "UseRecord"
        Public Const sdefault As String = "UseDefault"
        Public Const suselast As String = "UseLast"
    End Structure

    Public Property Name As String Implements IGCPlugin.Name
    ''' <summary>
    ''' Path returned by MDL_GetMDBFile. An empty value ends the run before any connection is made,
    ''' and the path is later passed to FrmSetJob.
    ''' </summary>
    Private _smdbfile As String
    ''' <summary>
    ''' File name of the current job without extension, set by CurJobIsTheLastJob. It is the key for
    ''' actionvalue and runrecord lookups.
    ''' </summary>
    Private _scurgwk As String
    ''' <summary>
    ''' The pname value stored for this job in actionvalue. It is not cleared at the start of a run,
    ''' so when no row matches it keeps whatever an earlier run on this instance stored.
    ''' </summary>
    Private _sprevRC As String
    Private _bENG As Boolean
    Private dbcn As New OleDbConnection
    ''' <summary>
    ''' Signal layer count taken from FrmSetJob when the user presses next or go. It is passed to
    ''' GetRecord_RunItem and to Frm_SetPanelItems.
    ''' </summary>
    Private isignal As Integer = 0
    ''' <summary>
    ''' True once the set-job dialog returns "btngo". The panel-items dialog is then skipped, and
    ''' the build saves and runs at once.
    ''' </summary>
    Private bautorunmode As Boolean = False
    ''' <summary>
    ''' Set in ShowSetJobDialog for the use-last action and cleared only at the start of a run.
    ''' </summary>
    Private buselastmode As Boolean = False
    Private bfirstrun As Boolean = False
    ''' <summary>
    ''' Tool list number of the first layer named DRL..., or zero when there is none. It becomes
    ''' RackToolNum and DLGV_JobInfo.DrlToolNum.
    ''' </summary>
    Private iDrlToolNum As Integer = 0


    Public Sub Run(ByVal iGcApp As IGCApp) Implements IGCPlugin.Run
        Dim ClsUpdateDb As New CLS_UpdateDb

        ' The host keeps one instance per plug-in, so the per-run flags start afresh here as in
        ' RunAutoPanel; otherwise an earlier "go" would skip the panel-items dialog of every later run.
        isignal = 0
        bautorunmode = False
        buselastmode = False
        bfirstrun = False
        iDrlToolNum = 0

        GP.bIsEng = MdlMain.MDL_IsEngLang()

        _smdbfile = MdlMain.MDL_GetMDBFile()
        If _smdbfile = "" Then
            MsgBox(MDL_GetProgramString(CLS_Strings.errmsg_dbnotfound), MsgBoxStyle.Critical, "Message")
            Exit Sub
        End If


        ' Zero covers two cases: no hole/rout layer whose name starts with DRL, or a matching
        ' layer whose tool list number is zero. Either one stops the run.
        iDrlToolNum = CheckDrlLayerToolNum()

        If iDrlToolNum = 0 Then
            MsgBox(MDL_GetProgramString(CLS_Strings.msg_notfounddrllayer), MsgBoxStyle.Critical, MDL_GetProgramString(CLS_Strings.str_myname))
            Exit Sub
        End If

        ' The dialogs and record actions use dbcn while it is open. It is closed and disposed once
        ' the main dialog flow returns or throws.
        If MDL_CreateDBConnection(dbcn, "Main Sub") Then
            Try
                _bENG = MDL_IsEngLang()
                ' Runs before any dialog, so a user zero is released before panel geometry is read
                ' or built.
                AlignZeroPoint()
                ShowMainDialog()
            Finally
                If dbcn.State = ConnectionState.Open Then dbcn.Close()
                dbcn.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the licence check result for a fixed feature number. False makes RunAutoPanel return
    ''' without a message.
    ''' </summary>
    Private Function CheckPermission() As Boolean
        Return LicewnPermited(34155)
    End Function

    ''' <summary>
    ''' Unlike Run, this entry checks the permission. Like Run, it resets the per-run flags. Without the
    ''' reset, a second call on the same instance would start from the previous signal count and
    ''' autorun state.
    ''' </summary>
    Public Sub RunAutoPanel()
        Dim ClsUpdateDb As New CLS_UpdateDb

        If CheckPermission() = False Then Exit Sub
        GP.bIsEng = MdlMain.MDL_IsEngLang()
        ' Switches both culture and UI culture to match the language setting, so forms opened
        ' later format and look up resources in that language.
        If GP.bIsEng Then
            My.Application.ChangeCulture("en-US")
            My.Application.ChangeUICulture("en-US")
        Else
            My.Application.ChangeCulture("zh-TW")
            My.Application.ChangeUICulture("zh-TW")
        End If

        _smdbfile = MdlMain.MDL_GetMDBFile()

        isignal = 0
        bautorunmode = False
        buselastmode = False
        bfirstrun = False
        iDrlToolNum = 0

        If _smdbfile = "" Then
            MsgBox(MDL_GetProgramString(CLS_Strings.errmsg_dbnotfound), MsgBoxStyle.Critical, "Message")
            Exit Sub
        End If

        '---AutoPanel 不檢查版框工具數.....
        iDrlToolNum = CheckDrlLayerToolNum()

        If iDrlToolNum = 0 Then
            MsgBox(MDL_GetProgramString(CLS_Strings.msg_notfounddrllayer), MsgBoxStyle.Critical, MDL_GetProgramString(CLS_Strings.str_myname))
            Exit Sub
        End If

        If MDL_CreateDBConnection(dbcn, "Main Sub") Then
            Try
                _bENG = MDL_IsEngLang()
                AlignZeroPoint()
                ShowMainDialog()
            Finally
                If dbcn.State = ConnectionState.Open Then dbcn.Close()
                dbcn.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True and stores pname when actionvalue has a row for the current job name. For
    ''' example, a path "D:\work\job1.x" gives the key "job1". It needs dbcn open, and it also sets
    ''' _scurgwk, which later methods depend on.
    ''' </summary>
    Private Function CurJobIsTheLastJob() As Boolean
        Dim bret As Boolean = False
        Dim sAction As String = MDL_GetCurGWKPath()
        Dim fi As New FileInfo(sAction)
        Dim sName As String = Path.GetFileNameWithoutExtension(fi.Name)

        _scurgwk = sName
        If _scurgwk <> "" Then
            Using cmd As New OleDbCommand
                cmd.Connection = dbcn
                cmd.CommandText = "select oname,pname from actionvalue where actionname=?"
                cmd.Parameters.AddWithValue("@actionname", _scurgwk)
                Using dr As OleDbDataReader = cmd.ExecuteReader
                    If dr.Read Then
                        _sprevRC = dr("pname")
                        bret = True
                    End If
                End Using
            End Using
        End If

        Return bret
    End Function

    ''' <summary>
    ''' The labels form a loop. Cancelling or going back from a sub-dialog returns to Showmain, and
    ''' a completed choice jumps to Jobnext. Cancelling the main dialog itself reaches Jobnext with
    ''' saction empty, so nothing further runs.
    ''' </summary>
    Private Sub ShowMainDialog()

        Dim saction As String = ""
        Dim scurPath As String = MdlMain.MDL_GetCurPath()
        Dim sRecordname As String = ""
        Dim sFrmRet As String = ""

        Dim MainDlg As New FrmMain(_bENG)
        ' Offers "same as last" only when this job already has a saved actionvalue row. The call
        ' also sets _scurgwk and _sprevRC for the branches below.
        MainDlg.optsamelastEnabled = CurJobIsTheLastJob()

        '---暫訂為無效,試著先將客制化功能拿掉.....
        MainDlg.optcustomizeEnabled = False

Showmain:
        ' Cleared on every pass, so a cancel on this pass reaches Jobnext with no action even if
        ' an earlier pass set one.
        saction = ""
        ' Cleared as .NET's ShowDialog does; Mono keeps the last result.
        MainDlg.DialogResult = Windows.Forms.DialogResult.None

        If MainDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            saction = MainDlg.getaction
            Select Case saction
                Case MainDlg.OptName_Record
                    saction = Struct_ActName.srecord
                    sRecordname = MainDlg.GetRecordUsed()
                    sFrmRet = ShowSetJobDialog(saction, sRecordname)
                    ' ShowSetJobDialog returns "" when its dialog is cancelled. Both that and
                    ' "btnback" reshow the main dialog, and any other button name proceeds.
                    If sFrmRet = "btnback" Or sFrmRet = "" Then
                        GoTo Showmain
                    Else
                        GoTo Jobnext
                    End If

                Case MainDlg.OptName_Default
                    saction = Struct_ActName.sdefault
                    ' The default action always loads the record named "default".
                    sRecordname = "default"
                    sFrmRet = ShowSetJobDialog(saction, sRecordname)
                    If sFrmRet = "btnback" Or sFrmRet = "" Then
                        GoTo Showmain
                    Else
                        GoTo Jobnext
                    End If
                Case MainDlg.OptName_SameLast
                    saction = Struct_ActName.suselast
                    ' Reuses the record name read by CurJobIsTheLastJob. This option is enabled
                    ' only when that lookup found a row.
                    sRecordname = _sprevRC
                    sFrmRet = ShowSetJobDialog(saction, sRecordname)
                    If sFrmRet = "btnback" Or sFrmRet = "" Then
                        GoTo Showmain
                    Else
                        GoTo Jobnext
                    End If
                ' Creates a single item itself and then ends the flow. saction keeps the dialog's
                ' own option value here and is not changed to a Struct_ActName constant.
                Case MainDlg.OptName_ManualItem
                    ShowManualItems(_sprevRC)
                    GoTo Jobnext
                ' Edit and delete end the flow on OK and return to the main dialog on cancel.
                Case MainDlg.OptName_EditPanel
                    Dim EditDlg As New FrmEditPanel
                    EditDlg.IsEnglish = _bENG
                    If EditDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                        GoTo Jobnext
                    Else
                        GoTo Showmain
                    End If
                Case MainDlg.OptName_DelPanel
                    Dim DelDlg As New FrmDelPanel
                    DelDlg.IsEnglish = _bENG
                    If DelDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                        GoTo Jobnext
                    Else
                        GoTo Showmain
                    End If
                ' This option is disabled above, and like any unmatched value it falls through to
                ' reshowing the main dialog.
                Case MainDlg.OptName_Customize
            End Select
            GoTo Showmain
        End If
Jobnext:
        MainDlg.Dispose()

        If saction = Struct_ActName.srecord Or saction = Struct_ActName.sdefault Or saction = Struct_ActName.suselast Then
            ' Use-last keeps the current tables and reloads the item flags from scurrent_runitem.
            ' Record and default first clear those tables through DeleteDBRecord.
            If saction = Struct_ActName.suselast Then
                GetManualItemActFromCurrentTable()
            Else
                DeleteDBRecord()
            End If

            GetDatabaseRecord(saction)

            MDL_SetBedSize()

            ' After "go", the values are saved under the chosen record name and the panel is built
            ' without showing the panel-items dialog.
            If bautorunmode Then
                SaveRunValueToDBCurrentTable(True, False, False, sRecordname)
                Call LayerActs(sRecordname)
            Else
                Dim SetFrm As New Frm_SetPanelItems
                SetFrm.SignalLayerCount = isignal
                SetFrm.UseRecordName = sRecordname
                If SetFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim bIsSaveNewRC As Boolean
                    Dim bISTotallyNew As Boolean

                    bIsSaveNewRC = SetFrm.IsSaveNewRC
                    ' bISTotallyNew stays False unless the user chose to save a new record, so the
                    ' record name changes only for a totally new save.
                    If bIsSaveNewRC Then bISTotallyNew = SetFrm.IsTotallyNew
                    If bISTotallyNew Then sRecordname = SetFrm.SaveRecordName

                    ' The first argument is always True, so the current tables are written
                    ' whenever the user confirms. A cancel here builds and saves nothing.
                    SaveRunValueToDBCurrentTable(True, bIsSaveNewRC, bISTotallyNew, sRecordname)
                    Call LayerActs(sRecordname)
                End If
                SetFrm.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the clicked button name when the dialog ends with OK, otherwise "". Only "btnnext"
    ''' and "btngo" update isignal, bfirstrun and bautorunmode.
    ''' </summary>
    Private Function ShowSetJobDialog(ByVal srunmode As String, ByVal srcname As String) As String
        Dim FrmSetJob As New FrmSetJob
        Dim sfrmbtn As String = ""

        FrmSetJob.txtonamevalue = _scurgwk
        ' The go button is disabled for the default action (and for an empty mode), so default
        ' always passes through the panel-items dialog.
        If srunmode = "" Or srunmode = Struct_ActName.sdefault Then
            FrmSetJob.BtngoEnabled = False
        End If
        FrmSetJob.MDBFile = _smdbfile
        FrmSetJob.CurGwkJobName = _scurgwk


        If srunmode = Struct_ActName.suselast Then
            buselastmode = True
            FrmSetJob.UseSameLastRecord = True
        End If
        FrmSetJob.PanelRunMode = srcname
        If FrmSetJob.ShowDialog = Windows.Forms.DialogResult.OK Then
            sfrmbtn = FrmSetJob.getbtn

            If sfrmbtn = "btnnext" Or sfrmbtn = "btngo" Then
                isignal = FrmSetJob.SignalLayerCount
                bfirstrun = FrmSetJob.IsFirstRunning()
                ' Once set, this stays True for the rest of the run, because "btngo" always leads
                ' on to Jobnext.
                If sfrmbtn = "btngo" Then bautorunmode = True
            End If

            Return sfrmbtn
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Creates one manual item chosen by the user. It needs the panel layer's aperture table and
    ''' the job-info record, and exits with a message if either is missing. It then restores the
    ''' layer edit state it captured and refreshes the display.
    ''' </summary>
    Private Sub ShowManualItems(ByVal srcused As String)
        Dim SetManualItemFrm As Frm_SetManualItem
        Dim sItemKind As String
        Dim RecordName As String
        Dim sFabPanelActName As String
        Dim bIsSaved As Boolean
        Dim ClsDB_GetRC As New ClsDBAct_GetRC
        Dim ObjTool As New Cls_ScriptTools
        Dim LayerGroup As New ELayerGroup
        Dim stmpstr As String
        Dim CustomPadNo As Integer = 0

        ' A zero return is treated as "no aperture table for the panel layer".
        If MDL_GetFabPanelTable(False) = 0 Then
            If _bENG Then
                MsgBox("Can not find the original aperture list for FabPanel layer !", MsgBoxStyle.Exclamation, "Error")
            Else
                MsgBox("找不到版框圖層所使用的 DCode表 !", MsgBoxStyle.Exclamation, "程式訊息")
            End If
            Exit Sub
        End If

        If ClsDB_GetRC.GetRecord_JobInfo(dbcn, _scurgwk) = False Then
            If _bENG Then
                MsgBox("Can not find related job format record!" & vbLf & "You might run with different job format. ", MsgBoxStyle.Exclamation, "Error")
            Else
                MsgBox("找不到關於此工作檔的料號記錄 !" & vbLf & "請確認您是否已經執行過其他標準板框項目。", MsgBoxStyle.Exclamation, "訊息")
            End If
            Exit Sub
        End If

        Call ClsDB_GetRC.GetManualItemsRecord(dbcn)

        ' Captures the currently editable layers before the item is created, so they can be made
        ' editable again afterwards.
        stmpstr = ObjTool.GetEditLayerString("", False, False)

        sItemKind = ""
        sFabPanelActName = ""
        SetManualItemFrm = New Frm_SetManualItem
        If SetManualItemFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
            sItemKind = SetManualItemFrm.RunItemName
            bIsSaved = SetManualItemFrm.IsSave2Db
            If bIsSaved Then
                RecordName = SetManualItemFrm.RecordName
            Else
                ' When the user does not save, the item uses the record in use, or "default" when
                ' srcused is empty.
                RecordName = IIf(srcused <> "", srcused, "default")
            End If

            ' Custom pad names end in their pad number. For example, a name ending in "3" gives
            ' CustomPadNo 3, and the kind is reduced to the generic CustomPad string that Act
            ' expects.
            If InStr(sItemKind, MDL_GetProgramString(Strings_ItemKind.CustomPad)) > 0 Then
                CustomPadNo = CType(Right(sItemKind, 1), Integer)
                sItemKind = MDL_GetProgramString(Strings_ItemKind.CustomPad)
            End If

        End If
        SetManualItemFrm.Dispose()
        ' sItemKind is non-empty only after an OK. Reaching the creation below therefore also
        ' means RecordName and bIsSaved were set.
        If sItemKind = "" Then
            Exit Sub
        End If

        Dim actmanualitem As New ClsAct_ManualItemCreation
        actmanualitem.IsEngLang = _bENG
        actmanualitem.IsAutoMode = False
        actmanualitem.CustomPadNo = CustomPadNo
        actmanualitem.Act(dbcn, sItemKind, bIsSaved, RecordName)

        ' Restores edit status for the layers captured before creation.
        LayerGroup.Text = stmpstr
        LayerGroup.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_ALL)

        Gf.RedisplayAllDataWindows()
        Call MDL_SetDisplayManualItemSize()

    End Sub

    ''' <summary>
    ''' Scans hole/rout layers 1..NLayers and returns the tool list number of the first one whose
    ''' name starts with "DRL" in any case. For example, "drl1" matches and "xdrl" does not. It
    ''' returns 0 when there are no layers or no match.
    ''' </summary>
    Private Function CheckDrlLayerToolNum() As Integer
        Dim DrlLayers As New WeldeNor.EHoleRoutLayers
        Dim DrlLayer As WeldeNor.EDatalayer
        Dim imaxlayer As Integer
        Dim i As Integer
        Dim iret As Integer = 0

        imaxlayer = DrlLayers.NLayers

        If imaxlayer > 0 Then
            For i = 1 To imaxlayer
                DrlLayer = DrlLayers(i)
                If UCase(Left(DrlLayer.Name, 3)) = "DRL" Then
                    iret = DrlLayer.ToolListNum
                    Exit For
                End If
            Next
        End If

        Return iret
    End Function

    Private Sub AlignZeroPoint()
        ' The user zero is released only when both X and Y differ from the absolute cursor
        ' position. If only one axis differs, it is left alone.
        If Gf.CursorUserX() <> Gf.CursorAbsX() And Gf.CursorUserY() <> Gf.CursorAbsY() Then
            Dim objScript_Tools As New Cls_ScriptTools
            objScript_Tools.ReleaseUserZero()
            objScript_Tools.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Builds the panel first and then adds each enabled item in a fixed order, all in auto mode
    ''' without saving to a record. It then locks every layer and unlocks one group, chosen by the
    ''' first set flag in the order outer, drill, mask, silk, before zooming to extents.
    ''' </summary>
    Private Sub LayerActs(ByVal srcused As String)
        Dim PanelCreate As New Cls_PanelCreation
        Dim SetManualAct As New ClsAct_ManualItemCreation
        Dim LayerGroup As New ELayerGroup

        PanelCreate.RackToolNum = iDrlToolNum
        PanelCreate.IsEngLang = _bENG
        PanelCreate.Act()

        SetManualAct.IsEngLang = _bENG
        SetManualAct.IsAutoMode = True
        If DLGV_RunItem.LineWidth = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.LineWgap), False, srcused)


        If DLGV_RunItem.Ratio = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.LayerRatio), False, srcused)
        If DLGV_RunItem.LayerNo = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.LayerNo), False, srcused)

        If DLGV_RunItem.CutHole = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.CutHole), False, srcused)
        If DLGV_RunItem.CuArea = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.CuArea), False, srcused)
        If DLGV_RunItem.Font2 = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.Font2), False, srcused)

        If DLGV_RunItem.Process = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.Process), False, srcused)
        If DLGV_RunItem.CheckLine = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.CheckLine), False, srcused)
        If DLGV_RunItem.MaskColor = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.MaskColor), False, srcused)
        If DLGV_RunItem.SilkColor = True Then SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.SilkColor), False, srcused)

        ' The same SetManualAct object is reused, so CustomPadNo is set before each call. It keeps
        ' the last value set afterwards.
        If DLGV_RunItem.CtPad1 = True Then
            SetManualAct.CustomPadNo = 1
            SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.CustomPad), False, srcused)
        End If
        If DLGV_RunItem.CtPad2 = True Then
            SetManualAct.CustomPadNo = 2
            SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.CustomPad), False, srcused)
        End If
        If DLGV_RunItem.CtPad3 = True Then
            SetManualAct.CustomPadNo = 3
            SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.CustomPad), False, srcused)
        End If
        If DLGV_RunItem.CtPad4 = True Then
            SetManualAct.CustomPadNo = 4
            SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.CustomPad), False, srcused)
        End If
        If DLGV_RunItem.CtPad5 = True Then
            SetManualAct.CustomPadNo = 5
            SetManualAct.Act(dbcn, MDL_GetProgramString(Strings_ItemKind.CustomPad), False, srcused)
        End If

        ' Locking "all" first leaves only the group chosen below editable. If no flag is set,
        ' every layer stays locked.
        LayerGroup.Text = "all"
        LayerGroup.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_NONE)

        If DLGV_JobInfo.chkout = True Then
            LayerGroup.Text = "Top Signal"
            LayerGroup.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_ALL)
        ElseIf DLGV_JobInfo.chkdrill = True Then
            LayerGroup.Text = "drills"
            LayerGroup.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_ALL)
        ElseIf DLGV_JobInfo.chkmask = True Then
            LayerGroup.Text = "Top soldermask"
            LayerGroup.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_ALL)
        ElseIf DLGV_JobInfo.chksilk = True Then
            LayerGroup.Text = "Top silkscreen"
            LayerGroup.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_ALL)
        End If

        Call ZoomExtents()
        Call RedisplayAllWindows()

    End Sub

    ''' <summary>
    ''' Clears the current-state tables before a record or default load. It also empties actionvalue
    ''' when this job has no row there, and makes sure runrecord holds a row for the job name.
    ''' </summary>
    Private Sub DeleteDBRecord()

        Using mycmd As New OleDbCommand
            mycmd.Connection = dbcn
            ' One parameter serves both selects below, because OleDb binds ? placeholders by
            ' position and each query has one.
            mycmd.Parameters.AddWithValue("@name", _scurgwk)

            mycmd.CommandText = "select oname from actionvalue where actionname=?"
            Using myrd1 As IDataReader = mycmd.ExecuteReader
                ' Read returns False when no actionvalue row exists for the job, which makes
                ' deletecurrentrecord empty the whole actionvalue table.
                Call deletecurrentrecord(Not myrd1.Read())
            End Using

            mycmd.CommandText = "select * from runrecord where rcname=?"
            Using myrd As IDataReader = mycmd.ExecuteReader()
                If Not myrd.Read Then
                    ' Supplies a single positional value for the new runrecord row, the current
                    ' job name.
                    Using insertcmd As New OleDbCommand("insert into runrecord values(?)", dbcn)
                        insertcmd.Parameters.AddWithValue("@rcname", _scurgwk)
                        insertcmd.ExecuteNonQuery()
                    End Using
                End If
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Empties every row of each current-state table in sequence, and actionvalue only when asked.
    ''' There is no transaction, so an exception stops the remaining deletes, keeps the ones already
    ''' done, and only shows a message.
    ''' </summary>
    Private Sub deletecurrentrecord(ByVal bdelactionvalue As Boolean)
        Dim scmdtext As String

        Try
            Using mycmd As New OleDbCommand
                mycmd.Connection = dbcn
                scmdtext = "delete from scurrent_runitem"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
                If bdelactionvalue Then
                    scmdtext = "delete from actionvalue"
                    mycmd.CommandText = scmdtext
                    mycmd.ExecuteNonQuery()
                End If
                scmdtext = "delete from currentbedsizeformat"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()


                scmdtext = "delete from scurrent_setbed"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()

                scmdtext = "delete from scurrent_setpin"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
                scmdtext = "delete from view_setpin"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()

                scmdtext = "delete from scurrent_setinn"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
                scmdtext = "delete from scurrent_settg"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
                scmdtext = "delete from scurrent_setmao"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
                scmdtext = "delete from scurrent_setcheckhole"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
                scmdtext = "delete from scurrent_setsameloc"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
                scmdtext = "delete from scurrent_setfont"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()

                scmdtext = "delete from scurrent_setlc"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
                scmdtext = "delete from scurrent_setphs"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
                scmdtext = "delete from scurrent_setib"
                mycmd.CommandText = scmdtext
                mycmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MsgBox("Error Occurs during [Delete Current Record] !" & vbLf & "Message :" & ex.Message,
                   MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first scurrent_runitem row into the shared DLGV_RunItem flags. When the table is
    ''' empty, the flags keep the values from earlier code or runs, since they are shared.
    ''' </summary>
    Private Sub GetManualItemActFromCurrentTable()
        Using mycmd As New OleDbCommand
            mycmd.Connection = dbcn

            mycmd.CommandText = "select * from scurrent_runitem"
            Using myrd As IDataReader = mycmd.ExecuteReader
                If myrd.Read() Then
                    DLGV_RunItem.LineWidth = myrd("runlinewidth")
                    DLGV_RunItem.Ratio = myrd("runratio")
                    DLGV_RunItem.CuArea = myrd("runcuarea")
                    DLGV_RunItem.Font2 = myrd("runtext2")
                    DLGV_RunItem.LayerNo = myrd("runlayerno")
                    DLGV_RunItem.CutHole = myrd("runcuthole")
                    DLGV_RunItem.Process = myrd("runprocess")
                    DLGV_RunItem.CheckLine = myrd("runcheckline")
                    DLGV_RunItem.MaskColor = myrd("runmaskcolor")
                    DLGV_RunItem.SilkColor = myrd("runsilkcolor")
                    DLGV_RunItem.CtPad1 = myrd("runcustompad1")
                    DLGV_RunItem.CtPad2 = myrd("runcustompad2")
                    DLGV_RunItem.CtPad3 = myrd("runcustompad3")
                    DLGV_RunItem.CtPad4 = myrd("runcustompad4")
                    DLGV_RunItem.CtPad5 = myrd("runcustompad5")
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Use-last reads the "scurrent_" tables with no filter. Other modes read the "xcustom_" tables
    ''' filtered on pname: for panelmode "A" the clause is " where pname=" followed by sqtncm("A").
    ''' The base settings always load, and item settings load only for flags set once
    ''' GetRecord_RunItem has run.
    ''' </summary>
    Private Sub GetDatabaseRecord(ByVal srunmode As String)
        Dim tablefix As String
        Dim whereclause As String
        Dim bfab As Boolean
        Dim ClsDB_GetRC As New ClsDBAct_GetRC


        If srunmode = Struct_ActName.suselast Then
            tablefix = "scurrent_"
            whereclause = ""
            DLGV_JobInfo.bSameLast = True
        Else
            tablefix = "xcustom_"
            whereclause = " where pname=" & sqtncm(DLGV_JobInfo.panelmode)
            DLGV_JobInfo.bSameLast = False
        End If
        bfab = _bENG
        DLGV_JobInfo.DrlToolNum = iDrlToolNum
        ' Called first, because the item checks below read DLGV_RunItem flags as they stand after
        ' this call.
        ClsDB_GetRC.GetRecord_RunItem(dbcn, isignal, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SetBar(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SetPin(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SetInnHole(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SetTG(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SetMao(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SetPhenSi(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SetCheckBreakHole(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SetJobNo(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SetLC(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_SameLoc(dbcn, tablefix, whereclause)

        ClsDB_GetRC.GetRecord_IB(dbcn, tablefix, whereclause)
        If DLGV_RunItem.LineWidth Then
            ClsDB_GetRC.GetRecord_LWGap(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.Ratio Then
            ClsDB_GetRC.GetRecord_LayerRatio(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.CuArea Then
            ClsDB_GetRC.GetRecord_CuArea(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.Font2 Then
            ClsDB_GetRC.GetRecord_Font2(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.LayerNo Then
            ClsDB_GetRC.GetRecord_LayerNo(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.CutHole Then
            ClsDB_GetRC.GetRecord_CutHole(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.Process Then
            ClsDB_GetRC.GetRecord_Process(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.CheckLine Then
            ClsDB_GetRC.GetRecord_CheckLine(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.MaskColor Then
            ClsDB_GetRC.GetRecord_MaskColor(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.SilkColor Then
            ClsDB_GetRC.GetRecord_SilkColor(dbcn, tablefix, whereclause)
        End If

        If DLGV_RunItem.CtPad1 Then
            ClsDB_GetRC.GetRecord_CustomPad(dbcn, tablefix, whereclause, 1)
        End If

        If DLGV_RunItem.CtPad2 Then
            ClsDB_GetRC.GetRecord_CustomPad(dbcn, tablefix, whereclause, 2)
        End If
        If DLGV_RunItem.CtPad3 Then
            ClsDB_GetRC.GetRecord_CustomPad(dbcn, tablefix, whereclause, 3)
        End If
        If DLGV_RunItem.CtPad4 Then
            ClsDB_GetRC.GetRecord_CustomPad(dbcn, tablefix, whereclause, 4)
        End If
        If DLGV_RunItem.CtPad5 Then
            ClsDB_GetRC.GetRecord_CustomPad(dbcn, tablefix, whereclause, 5)
        End If

    End Sub

    ''' <summary>
    ''' Passes the three flags unchanged to ClsDBAct_SaveRC under the given record name, then
    ''' disposes the saver.
    ''' </summary>
    Private Sub SaveRunValueToDBCurrentTable(ByVal bsave2current As Boolean, ByVal bsave2new As Boolean,
                                             ByVal btotalyNew As Boolean, ByVal snewRCname As String)

        Dim ClsDB_Save_Value As New ClsDBAct_SaveRC

        ClsDB_Save_Value.RCName = snewRCname
        Call ClsDB_Save_Value.Act(bsave2current, bsave2new, btotalyNew)

        ClsDB_Save_Value.Dispose()
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Dispose releases nothing here. The connection is closed and disposed in the entry methods'
    ''' Finally blocks instead.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class

''' <summary>
''' Shared job settings read by LayerActs and GetDatabaseRecord. They are Shared, so values carry
''' over between runs and instances, and ClsEntry sets only DrlToolNum and bSameLast.
''' </summary>
Public Class DLGV_JobInfo

    ''' <summary>
    ''' With As New in a multi-name declaration, each name gets its own EDistance instance.
    ''' </summary>
    Public Shared px, py, bedx, bedy As New EDistance
    Public Shared pwleft, pwup, pwright, pwdown As New EDistance
    Public Shared DrlToolNum As Integer
    Public Shared bSameLast As Boolean
    Public Shared ono As String
    Public Shared panelmode As String
    Public Shared unit As Integer
    Public Shared chkdrill, chkmap, chkinn, chkout, chkmask, chksilk, chksai As Boolean
    Public Shared signalcount As Integer
End Class

''' <summary>
''' Shared per-item switches. LayerActs and GetDatabaseRecord act on LineWidth through CtPad5, and
''' GetManualItemActFromCurrentTable loads those same flags.
''' </summary>
Public Class DLGV_RunItem
    Public Shared Bar As Boolean
    Public Shared Pin As Boolean
    Public Shared InnerHole As Boolean
    Public Shared TG As Boolean
    Public Shared Mao As Boolean
    Public Shared Phensi As Boolean
    Public Shared CheckBreakHole As Boolean
    Public Shared JobNo As Boolean
    Public Shared LC As Boolean
    Public Shared Donut As Boolean
    Public Shared InnerFDC As Boolean
    Public Shared customsub As Boolean
    Public Shared LineWidth As Boolean
    Public Shared Ratio As Boolean
    Public Shared CuArea As Boolean
    Public Shared LayerNo As Boolean
    Public Shared CheckLine As Boolean
    Public Shared Process As Boolean
    Public Shared CutHole As Boolean
    Public Shared Font2 As Boolean
    Public Shared MaskColor As Boolean
    Public Shared SilkColor As Boolean
    ''' <summary>
    ''' CtPad1 to CtPad5 map to CustomPadNo 1 to 5 in LayerActs and GetDatabaseRecord.
    ''' </summary>
    Public Shared CtPad1 As Boolean
    Public Shared CtPad2 As Boolean
    Public Shared CtPad3 As Boolean
    Public Shared CtPad4 As Boolean
    Public Shared CtPad5 As Boolean
End Class
''' <summary>
''' Shared flags that no code in this class reads or writes.
''' </summary>
Public Class DLGV_BarMap
    Public Shared brun, chkpanel, chkmargin As Boolean
End Class
