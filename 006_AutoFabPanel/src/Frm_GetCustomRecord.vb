' Shows a dialog that lists saved panel-frame records from the panelname table, shows which run
' items each record has enabled in xcustom_runitem, and hands the chosen name back to the caller.
' One OleDb connection is set up on Load, used by every query in the form, and closed and disposed
' on FormClosing, so the list, delete and copy actions work only while the form is open. Selecting
' a name fills the item list through ListRecordFunctions, which caches the last name it showed in
' scurRCname; item removal and copying clear that cache before refreshing. Deleting a whole record
' removes its rows from all the related tables in one transaction, while removing a single item
' sets its flag column to 0. Copying passes the connection and a chosen AutoPanel.mdb path to a
' separate form.
Option Strict On
Option Explicit On
Imports System.Data
Imports System.Data.OleDb
Imports GCAppPlugin.Utility
Imports System.IO

Public Class Frm_GetCustomRecord
    ''' <summary>
    ''' Single connection used by every command in this form. Load sets it up through
    ''' MDL_CreateDBConnection and FormClosing closes and disposes it, so no query may run here
    ''' after the form closes.
    ''' </summary>
    Dim dbcn As New OleDbConnection
    ''' <summary>
    ''' Name confirmed by the OK button. Nothing else assigns it, so it keeps its initial value
    ''' unless the user confirmed a selection.
    ''' </summary>
    Dim srcselected As String = ""
    ''' <summary>
    ''' Name whose run items are currently shown in lstrcvalue. ListRecordFunctions skips reloading
    ''' when the selection equals it, and resetting it forces the next call to rebuild the list.
    ''' </summary>
    Dim scurRCname As String = ""
    ''' <summary>
    ''' Meant to be read by the caller after the dialog returns OK. It returns only the stored
    ''' string, so it still works after FormClosing has disposed the connection.
    ''' </summary>
    Public Function GetRecordName() As String
        Return srcselected
    End Function
    ''' <summary>
    ''' Replaces the caption and button texts with program strings when the interface language is
    ''' not English. In English mode the control texts are left as they are.
    ''' </summary>
    Private Sub SetString()
        If MDL_IsEngLang() = False Then
            '圖示文字設定
            Me.Text = MDL_GetProgramString(CLS_Strings.str_Myname) & "-" & MDL_GetProgramString(CLS_Strings.dlg_getcustompanelrc)
            btndelrcname.Text = MDL_GetProgramString(CLS_Strings.dlg_customrc_delrcname)
            btndelrcvalue.Text = MDL_GetProgramString(CLS_Strings.dlg_customrc_delrcvalue)
            btncopyrc.Text = MDL_GetProgramString(CLS_Strings.dlg_customrc_copyrc)

            '中文化 開始
            gprcname.Text = "保存的板框格式"
            gprcvalue.Text = "執行項目"

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the record-name list from the first column of each panelname row, in the order the
    ''' reader returns them. The item list is cleared as well, so items of a removed or replaced
    ''' name do not stay visible.
    ''' </summary>
    Private Sub ListRecordName()
        lstrcname.Items.Clear()
        lstrcvalue.Items.Clear()
        ' The reader is closed by Using when the loop ends, before any later command runs on the
        ' same connection.
        Using cmd As New OleDbCommand("select * from panelname", dbcn), rs As IDataReader = cmd.ExecuteReader

            While rs.Read
                lstrcname.Items.Add(rs(0).ToString)
            End While
        End Using

    End Sub

    ''' <summary>
    ''' Fills lstrcvalue with the display labels of the run items enabled for the selected record.
    ''' The flag columns of the matching xcustom_runitem row are checked one by one and each enabled
    ''' one adds its localized label, so the list order follows the order of checks here. When no
    ''' row exists the list stays empty.
    ''' </summary>
    Private Sub ListRecordFunctions()
        Dim sSelect As String, sqle As String

        sSelect = lstrcname.Text
        ' Returning early avoids a new query when the same name is chosen again. Code that changes
        ' data must clear scurRCname first, or the old list would stay on screen.
        If sSelect = scurRCname Then
            Exit Sub
        End If
        lstrcvalue.Items.Clear()
        Using cmd As New OleDbCommand
            cmd.Connection = dbcn
            ' OleDb binds ? placeholders by position, so the parameter name below is only a label;
            ' the one value fills the one placeholder.
            sqle = "select * from xcustom_runitem where pname = ?"
            cmd.CommandText = sqle
            cmd.Parameters.AddWithValue("pname", sSelect)
            Using rs As IDataReader = cmd.ExecuteReader
                ' Only the first matching row is read; any further rows with the same pname are
                ' ignored.
                If rs.Read Then
                    ' Abs lets both 1 and -1 count as enabled: a flag stored as -1 becomes 1 and
                    ' passes, while 0 fails and the item is left out. btndelrcvalue_Click writes 0
                    ' to these same columns to hide an item.
                    If Math.Abs(CInt(rs("runbar"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.bed))
                    End If
                    If Math.Abs(CInt(rs("runpin"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.pin))
                    End If
                    If Math.Abs(CInt(rs("runinnhole"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.alignhole))
                    End If
                    If Math.Abs(CInt(rs("runtg"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.tg))
                    End If
                    If Math.Abs(CInt(rs("runmao"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.mao))
                    End If
                    If Math.Abs(CInt(rs("runphensi"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.phensi))
                    End If
                    If Math.Abs(CInt(rs("runib"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.IB))
                    End If
                    If Math.Abs(CInt(rs("runcheckhole"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CheckBrokeHole))
                    End If
                    If Math.Abs(CInt(rs("runtext"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.JOBNO))
                    End If

                    If Math.Abs(CInt(rs("runlc"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.LC))
                    End If

                    If Math.Abs(CInt(rs("runsameloc"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.sameloc))
                    End If
                    If Math.Abs(CInt(rs("runccd"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CCD))
                    End If
                    If Math.Abs(CInt(rs("runcustomsub"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.customize))
                    End If
                    If Math.Abs(CInt(rs("runexpand"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.machinefdc))
                    End If
                    If Math.Abs(CInt(rs("runprintlogo"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.printfdc))
                    End If
                    If Math.Abs(CInt(rs("runlinewidth"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.LineWgap))
                    End If
                    If Math.Abs(CInt(rs("runratio"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.LayerRatio))
                    End If
                    If Math.Abs(CInt(rs("runcuarea"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CuArea))
                    End If
                    If Math.Abs(CInt(rs("runtext2"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.Font2))
                    End If
                    If Math.Abs(CInt(rs("runlayerno"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.LayerNo))
                    End If
                    If Math.Abs(CInt(rs("runcuthole"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CutHole))
                    End If
                    If Math.Abs(CInt(rs("runprocess"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.Process))
                    End If
                    If Math.Abs(CInt(rs("runcheckline"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CheckLine))
                    End If
                    If Math.Abs(CInt(rs("runmaskcolor"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.MaskColor))
                    End If
                    If Math.Abs(CInt(rs("runsilkcolor"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.SilkColor))
                    End If
                    If Math.Abs(CInt(rs("runcustompad1"))) = 1 Then
                        ' The custom pad labels are looked up with the CustomPad key joined to an
                        ' index from 1 to 5. btndelrcvalue_Click builds the same keys, so the
                        ' shown text maps back to the right column.
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CustomPad & "1"))
                    End If
                    If Math.Abs(CInt(rs("runcustompad2"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CustomPad & "2"))
                    End If
                    If Math.Abs(CInt(rs("runcustompad3"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CustomPad & "3"))
                    End If
                    If Math.Abs(CInt(rs("runcustompad4"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CustomPad & "4"))
                    End If
                    If Math.Abs(CInt(rs("runcustompad5"))) = 1 Then
                        lstrcvalue.Items.Add(MDL_GetProgramString(Strings_ItemKind.CustomPad & "5"))
                    End If
                End If
            End Using
            ' Recorded only after the list has been rebuilt, so a query that throws leaves the
            ' cache unchanged and the next selection reloads.
            scurRCname = sSelect
        End Using
    End Sub

    ''' <summary>
    ''' Imports records from another AutoPanel.mdb. The user is prompted and picks a file, and the
    ''' copying itself is done by Frm_CopyOtherRC against this form's connection.
    ''' </summary>
    Private Sub CopyOtherRecord()
        Dim tMDB As String = "", sCheck As String
        Dim fsCheck As FileInfo

        If MDL_IsEngLang() = True Then
            sCheck = "Please select the source database file - [AutoPanel.mdb]"
        Else
            sCheck = "請指定來源資料庫檔案 - AutoPanel.mdb "
        End If
        MsgBox(sCheck, MsgBoxStyle.Question, "Message")

        openfdg.Filter = "Database Files|*.mdb"

        openfdg.Multiselect = False
        ' If the dialog is cancelled, tMDB keeps its starting value and the method returns on the
        ' next check.
        If openfdg.ShowDialog = Windows.Forms.DialogResult.OK Then
            tMDB = openfdg.FileName
        End If
        If tMDB = "" Then Exit Sub

        fsCheck = New FileInfo(tMDB)
        ' Only the file name is compared, not the path, and the comparison ignores case. For
        ' example, AutoPanel.MDB lowers to autopanel.mdb and passes, while backup.mdb fails and
        ' the same prompt is shown again as a warning.
        If LCase(fsCheck.Name) <> "autopanel.mdb" Then
            MsgBox(sCheck, MsgBoxStyle.Exclamation, "Message")
            Exit Sub
        End If

        ' The copy form is given this form's connection as its target and the full path of the
        ' chosen file. It is disposed once its modal session ends.
        Dim cform As New Frm_CopyOtherRC
        cform.TargetConnection = dbcn
        cform.MDBFile = fsCheck.FullName
        cform.ShowDialog()
        cform.Dispose()
        ' The copied records are listed with the others.
        scurRCname = ""
        ListRecordName()

    End Sub

    ''' <summary>
    ''' Releases the shared connection however the form closes, including after the OK button sets
    ''' DialogResult.
    ''' </summary>
    Private Sub Frm_GetCustomRecord_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If dbcn.State = ConnectionState.Open Then
            dbcn.Close()
        End If
        dbcn.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the icon, creates the connection through MDL_CreateDBConnection, and only then
    ''' localizes the texts and lists the records. If the connection cannot be created, the method
    ''' returns before SetString and ListRecordName, leaving both lists empty.
    ''' </summary>
    Private Sub Frm_GetCustomRecord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.GC_Logo
        If MDL_CreateDBConnection(dbcn, Me.Text) = False Then
            Exit Sub
        End If


        SetString()
        ListRecordName()
    End Sub

    ''' <summary>
    ''' Confirms the choice. The selected name is stored for GetRecordName, and setting DialogResult
    ''' to OK ends a modal dialog, which also raises FormClosing. With nothing selected, a warning
    ''' is shown and the dialog stays open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If lstrcname.Text = "" Then
            MsgBox(MDL_GetProgramString(CLS_Strings.dlg_customrc_notselectrecord), MsgBoxStyle.Exclamation, "Warning")
            Exit Sub
        End If
        srcselected = lstrcname.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lstrcname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstrcname.SelectedIndexChanged
        ' Skips the lookup when the change leaves no selected text, for example after the list has
        ' been cleared.
        If lstrcname.Text = "" Then Exit Sub
        ListRecordFunctions()
    End Sub

    ''' <summary>
    ''' Deletes a whole record after confirmation: its row in panelname and every row with the same
    ''' pname in the xcustom tables listed below.
    ''' </summary>
    Private Sub btndelrcname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelrcname.Click
        Dim caption As String, scurTOP As String
        Dim ScriptTool As New Cls_ScriptTools

        If lstrcname.Text = "" Then
            MsgBox(MDL_GetProgramString(CLS_Strings.dlg_customrc_notselectrecord) & " !", MsgBoxStyle.Exclamation, "Warning")
            Exit Sub
        End If

        scurTOP = CStr(lstrcname.Text)
        caption = MDL_GetProgramString(CLS_Strings.dlg_customrc_confirmdelrecord) & scurTOP & vbLf _
            & MDL_GetProgramString(Strings_Messages.AskConfirm)

        If MsgBox(caption, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "程式訊息") = MsgBoxResult.Yes Then
            Using cmd As New OleDbCommand
                cmd.Connection = dbcn
                ' All the deletes share one transaction, so the record disappears from every table
                ' or from none. While a local transaction is pending, OleDb requires each command
                ' on the connection to carry it.
                Dim tran1 As OleDbTransaction = dbcn.BeginTransaction
                cmd.Transaction = tran1
                ' The parameter is added once and reused, because each statement below has exactly
                ' one ? placeholder, bound to the same name value.
                cmd.Parameters.AddWithValue("pname", scurTOP)
                Try
                    cmd.CommandText = "delete from panelname where pname=?"
                    cmd.ExecuteNonQuery()

                    cmd.CommandText = "delete from xcustom_runitem where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setbed where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setpin where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setinn where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_settg where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setmao where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setcheckhole where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setsameloc where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setfont where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setlc where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setphs where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_setib where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mlinewidth where pname=?"
                    cmd.ExecuteNonQuery()

                    cmd.CommandText = "delete from xcustom_mratio where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mcuarea where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mtext2 where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mlayerno where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mcuthole where pname=?"
                    cmd.ExecuteNonQuery()


                    cmd.CommandText = "delete from xcustom_mprocess where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mcheckline where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mmaskcolor where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_msilkcolor where pname=?"
                    cmd.ExecuteNonQuery()

                    cmd.CommandText = "delete from xcustom_mcustompad1 where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mcustompad2 where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mcustompad3 where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mcustompad4 where pname=?"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "delete from xcustom_mcustompad5 where pname=?"
                    cmd.ExecuteNonQuery()

                    ' The transaction is committed before the refresh so the list reflects the
                    ' removal. ListRecordName also clears the item list of the deleted record.
                    tran1.Commit()
                    Call ListRecordName()
                    If MDL_IsEngLang() = True Then
                        MsgBox("The record has be removed ", MsgBoxStyle.Information, "Message")
                    Else
                        MsgBox("已經順利移除記錄檔 ", MsgBoxStyle.Information, "程式訊息")
                    End If

                Catch ex As Exception
                    MsgBox(MDL_GetProgramString(CLS_Strings.dlg_customrc_delrecorderr) & vbLf _
                        & "Message : " & ex.Message, MsgBoxStyle.Critical, "message")
                    ' Rollback has its own Try so that a failure while undoing does not replace
                    ' the error already reported.
                    Try
                        tran1.Rollback()
                    Catch ex1 As Exception

                    End Try
                    Exit Sub
                End Try

            End Using
        End If
    End Sub

    ''' <summary>
    ''' Removes one run item from the selected record by setting its flag column in xcustom_runitem
    ''' to 0, then reloads the item list. This is a single statement and runs without a transaction.
    ''' </summary>
    Private Sub btndelrcvalue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelrcvalue.Click
        Dim sfun As String, sconfirm As String, scur As String
        Dim curindex As Integer

        ' The record index is saved so the same record can be selected again for the reload after
        ' the update.
        curindex = lstrcname.SelectedIndex
        If MDL_IsEngLang() = True Then
            scur = ""
        Else
            scur = "動作"
        End If
        If lstrcvalue.Text = "" Then
            MsgBox(MDL_GetProgramString(CLS_Strings.str_pleaseselectdelete) & scur, MsgBoxStyle.Information, "Message")
            Exit Sub
        End If
        sfun = lstrcvalue.Text
        If MDL_IsEngLang() = True Then
            sconfirm = "Remove " & sfun & " from " & lstrcname.Text & " , Confirm ?"
        Else

            sconfirm = "確定要把 " & sfun & " 從" & lstrcname.Text & "裡移除 ?"
        End If
        If MsgBox(sconfirm, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then Exit Sub
        Using cmd As New OleDbCommand
            cmd.Connection = dbcn
            cmd.Parameters.AddWithValue("pname", lstrcname.Text)

            Try
                ' The chosen text is matched against the same localized labels that
                ' ListRecordFunctions adds, which maps a label back to its column. Text that
                ' matches no label runs no update.
                Select Case sfun
                    Case MDL_GetProgramString(Strings_ItemKind.bed)
                        cmd.CommandText = "update xcustom_runitem set runbar=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.pin)
                        cmd.CommandText = "update xcustom_runitem set runpin=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.alignhole)
                        cmd.CommandText = "update xcustom_runitem set runinnhole=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.tg)
                        cmd.CommandText = "update xcustom_runitem set runtg=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.mao)
                        cmd.CommandText = "update xcustom_runitem set runmao=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.phensi)

                        cmd.CommandText = "update xcustom_runitem set runphensi=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.CheckBrokeHole)
                        cmd.CommandText = "update xcustom_runitem set runcheckhole=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.JOBNO)
                        cmd.CommandText = "update xcustom_runitem set runtext=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.LC)
                        cmd.CommandText = "update xcustom_runitem set runlc=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.sameloc)

                        cmd.CommandText = "update xcustom_runitem set runsameloc=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.CCD)
                        cmd.CommandText = "update xcustom_runitem set runccd=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.customize)
                        cmd.CommandText = "update xcustom_runitem set runcustomsub=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.machinefdc)
                        cmd.CommandText = "update xcustom_runitem set runexpand=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.printfdc)

                        cmd.CommandText = "update xcustom_runitem set runprintlogo=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.LineWgap)

                        cmd.CommandText = "update xcustom_runitem set runlinewidth=0 where pname=?"
                        cmd.ExecuteNonQuery()

                    Case MDL_GetProgramString(Strings_ItemKind.LayerRatio)
                        cmd.CommandText = "update xcustom_runitem set runratio=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.CuArea)
                        cmd.CommandText = "update xcustom_runitem set runcuarea=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.Font2)

                        cmd.CommandText = "update xcustom_runitem set runtext2=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.LayerNo)
                        cmd.CommandText = "update xcustom_runitem set runlayerno=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.CutHole)
                        cmd.CommandText = "update xcustom_runitem set runcuthole=0 where pname=?"
                        cmd.ExecuteNonQuery()

                    Case MDL_GetProgramString(Strings_ItemKind.Process)
                        cmd.CommandText = "update xcustom_runitem set runprocess=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.CheckLine)
                        cmd.CommandText = "update xcustom_runitem set runcheckline=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.MaskColor)

                        cmd.CommandText = "update xcustom_runitem set runmaskcolor=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.SilkColor)

                        cmd.CommandText = "update xcustom_runitem set runsilkcolor=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.CustomPad & "1")
                        cmd.CommandText = "update xcustom_runitem set runcustompad1=0 where pname=?"
                        cmd.ExecuteNonQuery()

                    Case MDL_GetProgramString(Strings_ItemKind.CustomPad & "2")
                        cmd.CommandText = "update xcustom_runitem set runcustompad2=0 where pname=?"
                        cmd.ExecuteNonQuery()

                    Case MDL_GetProgramString(Strings_ItemKind.CustomPad & "3")
                        cmd.CommandText = "update xcustom_runitem set runcustompad3=0 where pname=?"
                        cmd.ExecuteNonQuery()

                    Case MDL_GetProgramString(Strings_ItemKind.CustomPad & "4")
                        cmd.CommandText = "update xcustom_runitem set runcustompad4=0 where pname=?"
                        cmd.ExecuteNonQuery()

                    Case MDL_GetProgramString(Strings_ItemKind.CustomPad & "5")
                        cmd.CommandText = "update xcustom_runitem set runcustompad5=0 where pname=?"
                        cmd.ExecuteNonQuery()
                    Case MDL_GetProgramString(Strings_ItemKind.IB)

                        cmd.CommandText = "update xcustom_runitem set runib=0 where pname=?"
                        cmd.ExecuteNonQuery()


                End Select
            Catch ex As Exception
                MsgBox(MDL_GetProgramString(CLS_Strings.dlg_customrc_delrecorderr) & vbLf _
                    & "Message : " & ex.Message, MsgBoxStyle.Critical, "message")
                Exit Sub
            End Try
        End Using
        ' Clearing the cache makes ListRecordFunctions reload even though the same name stays
        ' selected. The item list is rebuilt exactly once either way: if reassigning SelectedIndex
        ' raises SelectedIndexChanged, the handler reloads and the explicit call then returns
        ' early; otherwise the explicit call reloads.
        scurRCname = ""
        lstrcname.SelectedIndex = curindex
        ListRecordFunctions()

        If MDL_IsEngLang() = True Then
            Dim tmp As String = "action [" & sfun & "] has be removed from the record "
            MsgBox(tmp, MsgBoxStyle.Information)
        Else
            MsgBox("已經順利將 " & sfun & " 的動作從" & lstrcname.Text & "裡移除", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Starts importing records from another database file; the reload after the import happens
    ''' inside CopyOtherRecord.
    ''' </summary>
    Private Sub btncopyrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncopyrc.Click
        Call CopyOtherRecord()
    End Sub

    ''' <summary>
    ''' Entering this group box runs no code.
    ''' </summary>
    Private Sub gprcname_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gprcname.Enter

    End Sub
End Class
