' Lets the user pick a record name from another database file and copies that record's rows into
' the target database. The Load handler opens MDBFile and fills the list with every pname from its
' panelname table. OK checks the chosen name against the target's panelname table, asks before
' replacing an existing record, and then copies the rows of every table in RecordTables inside one
' transaction on the target connection. MDBFile and TargetConnection must both be set before the
' form is shown, and the target connection must already be open, since it is used here but never
' opened.
Imports System.Data.OleDb

''' <summary>
''' Lists the pname values of the panelname table of MDBFile (another AutoPanel.mdb) so the user can
''' choose a record to copy, and copies it (its panelname row and its xcustom_ rows) into the database
''' of TargetConnection.
''' </summary>
Public Class Frm_CopyOtherRC
    ''' <summary>
    ''' Path of the source database; it is read on Load and again for each copy.
    ''' </summary>
    Private _smdb As String
    ''' <summary>
    ''' Connection to the destination database; the caller supplies it, and it is used for the
    ''' existence check and the copy but never closed or disposed here.
    ''' </summary>
    Private _tgdbcn As OleDbConnection
    Public WriteOnly Property TargetConnection() As OleDbConnection
        Set(ByVal v_Connection As OleDbConnection)
            _tgdbcn = v_Connection
        End Set
    End Property

    Public WriteOnly Property MDBFile() As String
        Set(ByVal sMdb As String)
            Me._smdb = sMdb
        End Set
    End Property

    ''' <summary>
    ''' Opens its own short-lived connection to the source file, separate from the target. If the
    ''' connection fails, it shows a message in English or Chinese and leaves the list empty.
    ''' </summary>
    Private Sub ListRecordName()
        Using cn As New OleDbConnection
            If MDL_CreateDBConnection(cn, "", _smdb) = False Then
                If MDL_IsEngLang() Then
                    MsgBox("Error to connect database - " & _smdb, MsgBoxStyle.Exclamation, "Message")
                Else
                    MsgBox("發生無法預期的問題 ! 無法連接資料庫 - " & _smdb, MsgBoxStyle.Exclamation, "Message")
                End If
                Exit Sub
            End If
            Using cmd As New OleDbCommand
                cmd.Connection = cn
                cmd.CommandText = "select pname from panelname"
                Using mDr As IDataReader = cmd.ExecuteReader
                    While mDr.Read()
                        ' Items are the raw field values; lstrc.Text later gives the selected
                        ' name, which is the key for the copy.
                        lstrc.Items.Add(mDr(0))
                    End While
                End Using
            End Using
        End Using
    End Sub

    Private Sub Frm_ListDBRecordName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.GC_Logo
        If GP.bIsEng Then
            Me.Text = "Exsiting Format List"
        End If
        ' This runs on Load, so MDBFile has to be assigned before the form is shown.
        Call ListRecordName()
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ' Empty text means nothing is selected; no database is touched in that case.
        If lstrc.Text = "" Then
            If MDL_IsEngLang() Then
                MsgBox("Select One Target Record to copy !", MsgBoxStyle.Information)
            Else
                MsgBox("請選擇所要複製的記錄檔 !", MsgBoxStyle.Information)
            End If
            Exit Sub
        End If
        Try
            ' A record of the same name is replaced, once the user agrees.
            If ExistsInTarget(lstrc.Text) Then
                If MsgBox(MDL_GetProgramString("msg_setitems_coverrc_confirm1") & lstrc.Text & vbLf & MDL_GetProgramString("msg_setitems_coverrc_confirm2"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Message") = MsgBoxResult.No Then Exit Sub
            End If
            ' Any exception from CopyRecord, raised again after its rollback, lands in the Catch
            ' below. So the success message appears only when CopyRecord returns without throwing.
            CopyRecord(lstrc.Text)
            If MDL_IsEngLang() Then
                MsgBox("Record [" & lstrc.Text & "] copied done ", MsgBoxStyle.OkOnly, "Message")
            Else
                MsgBox("已經成功將記錄檔-「" & lstrc.Text & "」複製本電腦資料庫裡 !", MsgBoxStyle.OkOnly, "程式訊息")
            End If
        Catch ex As Exception
            MsgBox("Error Occurs during Copy a Record ! " & vbNewLine & "Message : " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>The tables that hold a record, keyed by pname (as Frm_GetCustomRecord deletes them).</summary>
    Private Shared ReadOnly RecordTables As String() = {"panelname", "xcustom_runitem", "xcustom_setbed", "xcustom_setpin", "xcustom_setinn",
        "xcustom_settg", "xcustom_setmao", "xcustom_setcheckhole", "xcustom_setsameloc", "xcustom_setfont", "xcustom_setlc", "xcustom_setphs",
        "xcustom_setib", "xcustom_mlinewidth", "xcustom_mratio", "xcustom_mcuarea", "xcustom_mtext2", "xcustom_mlayerno", "xcustom_mcuthole",
        "xcustom_mprocess", "xcustom_mcheckline", "xcustom_mmaskcolor", "xcustom_msilkcolor", "xcustom_mcustompad1", "xcustom_mcustompad2",
        "xcustom_mcustompad3", "xcustom_mcustompad4", "xcustom_mcustompad5"}

    ''' <summary>
    ''' Returns True as soon as one panelname row with this pname exists on the target; it relies on
    ''' _tgdbcn already being open.
    ''' </summary>
    Private Function ExistsInTarget(ByVal sname As String) As Boolean
        Using cmd As New OleDbCommand("select pname from panelname where pname=?", _tgdbcn)
            ' OleDb binds ? placeholders by position, so the parameter name is only a label.
            cmd.Parameters.AddWithValue("pname", sname)
            Using dr As IDataReader = cmd.ExecuteReader
                Return dr.Read
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Copies the record's rows table by table, in one transaction on the target: its old rows there
    ''' are deleted first. Both databases have the same tables in the same column order.
    ''' </summary>
    Private Sub CopyRecord(ByVal sname As String)
        Using cn As New OleDbConnection
            If MDL_CreateDBConnection(cn, Me.Text, _smdb) = False Then Exit Sub
            ' One transaction covers the deletes and inserts of all tables, so a failure in any
            ' table leaves the target as it was before the copy.
            Dim tran As OleDbTransaction = _tgdbcn.BeginTransaction
            Try
                For Each stable As String In RecordTables
                    ' Deleting first makes the copy a replacement. Target rows for this pname that
                    ' are absent from the source do not survive, and copying the same name twice
                    ' does not duplicate rows.
                    Using del As New OleDbCommand("delete from " & stable & " where pname=?", _tgdbcn)
                        del.Transaction = tran
                        del.Parameters.AddWithValue("pname", sname)
                        del.ExecuteNonQuery()
                    End Using
                    ' Reads through the source connection cn, which is outside the transaction;
                    ' only the target side is transactional.
                    Using cmd As New OleDbCommand("select * from " & stable & " where pname=?", cn)
                        cmd.Parameters.AddWithValue("pname", sname)
                        Using dr As OleDbDataReader = cmd.ExecuteReader
                            While dr.Read
                                Using ins As New OleDbCommand
                                    ins.Connection = _tgdbcn
                                    ins.Transaction = tran
                                    Dim smarks As String = ""
                                    ' Builds one placeholder and one positional parameter per
                                    ' source column, so the insert maps columns by order, not by
                                    ' name. For a row of 3 fields, smarks becomes "?,?,?" and p0
                                    ' to p2 carry the values in that order.
                                    For i As Integer = 0 To dr.FieldCount - 1
                                        smarks &= If(i = 0, "?", ",?")
                                        ins.Parameters.AddWithValue("p" & i, dr.GetValue(i))
                                    Next
                                    ' No column list is given, so the target table must have the
                                    ' same columns in the same order as the source.
                                    ins.CommandText = "insert into " & stable & " values(" & smarks & ")"
                                    ins.ExecuteNonQuery()
                                End Using
                            End While
                        End Using
                    End Using
                Next
                tran.Commit()
            Catch
                ' Undoes every delete and insert made so far, then rethrows so btnok_Click reports
                ' the error.
                tran.Rollback()
                Throw
            End Try
        End Using
    End Sub

    Private Sub btncnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncnl.Click
        ' Setting DialogResult closes the modal form with Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
