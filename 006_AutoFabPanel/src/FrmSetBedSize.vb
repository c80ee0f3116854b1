' Edits eight bed size values, as x and y pairs for beds 1, 2, 4 and 6, together with a length
' unit, and saves them as named rows in the custombedsizeformat table. Load opens one shared OleDb
' connection, resets the boxes to zero, selects the global unit and lists the saved names;
' FormClosing closes that connection. Double-clicking a name loads its row. Changing the unit
' converts each numeric box from the unit in _iunit to the new one. Save and Apply both run
' CheckValueIsValid first, and Apply returns OK so the caller can read the values through the
' public getters.
Imports System.Data.OleDb
Imports WeldeNor
Public Class FrmSetBedSize
    ''' <summary>
    ''' Set in DefaultValue; it picks English or Chinese text for the prompts in save and delete,
    ''' and stays False if Load stops before DefaultValue.
    ''' </summary>
    Private _bEng As Boolean
    ''' <summary>
    ''' Opened by MDL_CreateDBConnection in Load, used by every query here, and closed and disposed
    ''' in FormClosing.
    ''' </summary>
    Dim dbcn As New OleDbConnection
    ''' <summary>
    ''' The unit index the box values are currently written in; it is the source unit for the next
    ''' conversion and starts at 0.
    ''' </summary>
    Private _iunit As Integer = 0
    ''' <summary>
    ''' Returns -1 when no unit is selected.
    ''' </summary>
    Public Function GetBedSizeUnit() As Integer
        Return dropunit.SelectedIndex
    End Function
    ''' <summary>
    ''' Each getter converts the box text to Single implicitly, so non-numeric text throws at the
    ''' call; read the getters only after CheckValueIsValid has passed, as Apply ensures.
    ''' </summary>
    Public Function GetBx1Value() As Single
        Return txtbx1.Text
    End Function
    Public Function GetBy1Value() As Single
        Return txtby1.Text
    End Function
    Public Function GetBx2Value() As Single
        Return txtbx2.Text
    End Function
    Public Function GetBy2Value() As Single
        Return txtby2.Text
    End Function
    Public Function GetBx4Value() As Single
        Return txtbx4.Text
    End Function
    Public Function GetBy4Value() As Single
        Return txtby4.Text
    End Function
    Public Function GetBx6Value() As Single
        Return txtbx6.Text
    End Function
    Public Function GetBy6Value() As Single
        Return txtby6.Text
    End Function
    ''' <summary>
    ''' Setting dropunit.SelectedIndex raises its change handler when the index actually changes,
    ''' which updates the unit labels and, if the index differs from _iunit, records the new unit in
    ''' _iunit.
    ''' </summary>
    Private Sub DefaultValue()
        _bEng = MDL_IsEngLang()

        txtbx1.Text = "0"
        txtby1.Text = "0"
        txtbx2.Text = "0"
        txtby2.Text = "0"
        txtbx4.Text = "0"
        txtby4.Text = "0"
        txtbx6.Text = "0"
        txtby6.Text = "0"

        dropunit.SelectedIndex = Globals.GCBUNITS
    End Sub
    ''' <summary>
    ''' Rebuilds the name list from the table's first selected column; it runs after load, after
    ''' inserting a new record and after a delete.
    ''' </summary>
    Private Sub GetRecord()
        If lstrcname.Items.Count <> 0 Then
            lstrcname.Items.Clear()
        End If

        Using dbcmd = New OleDbCommand
            dbcmd.Connection = dbcn
            dbcmd.CommandText = "select bname from custombedsizeformat"
            Using dbreader As OleDb.OleDbDataReader = dbcmd.ExecuteReader
                Do While dbreader.Read
                    lstrcname.Items.Add(dbreader(0).ToString)
                Loop
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Checks the boxes in a fixed order and stops at the first one whose result is not
    ''' MyValueType.Pass.
    ''' </summary>
    Private Function CheckValueIsValid() As Boolean
        Dim chkTools As New Cls_ScriptTools
        Dim rtn As Integer

        rtn = chkTools.CheckTextBox(txtbx1, MyValueType.Ddouble, False, True, "0", gpbed1.Text)
        If rtn <> MyValueType.Pass Then
            Return False
        End If

        rtn = chkTools.CheckTextBox(txtby1, MyValueType.Ddouble, False, True, "0", gpbed1.Text)
        If rtn <> MyValueType.Pass Then
            Return False
        End If

        rtn = chkTools.CheckTextBox(txtbx2, MyValueType.Ddouble, False, True, "0", gpbed2.Text)
        If rtn <> MyValueType.Pass Then
            Return False
        End If

        rtn = chkTools.CheckTextBox(txtby2, MyValueType.Ddouble, False, True, "0", gpbed2.Text)
        If rtn <> MyValueType.Pass Then
            Return False
        End If

        rtn = chkTools.CheckTextBox(txtbx4, MyValueType.Ddouble, False, True, "0", gpbed4.Text)
        If rtn <> MyValueType.Pass Then
            Return False
        End If

        rtn = chkTools.CheckTextBox(txtby4, MyValueType.Ddouble, False, True, "0", gpbed4.Text)
        If rtn <> MyValueType.Pass Then
            Return False
        End If

        rtn = chkTools.CheckTextBox(txtbx6, MyValueType.Ddouble, False, True, "0", gpbed6.Text)
        If rtn <> MyValueType.Pass Then
            Return False
        End If

        rtn = chkTools.CheckTextBox(txtby6, MyValueType.Ddouble, False, True, "0", gpbed6.Text)
        If rtn <> MyValueType.Pass Then
            Return False
        End If

        Return True
    End Function
    Private Sub FrmSetBedSize_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If dbcn.State = ConnectionState.Open Then
            dbcn.Close()
        End If

        ' Dispose runs even when Load failed to connect and the connection never opened.
        dbcn.Dispose()
    End Sub

    Private Sub FrmSetBedSize_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' On connection failure the rest of Load is skipped, so the boxes, unit and list keep
        ' their designer state.
        If Not MDL_CreateDBConnection(dbcn, Me.Text) Then
            Return
        End If

        If Not MDL_IsEngLang() Then
            Me.Text = "發料尺寸設定工具"
        End If

        Call DefaultValue()

        Call GetRecord()
    End Sub

    Private Sub dropunit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles dropunit.SelectedIndexChanged
        lblunit_bx1.Text = dropunit.Text
        lblunit_by1.Text = dropunit.Text
        lblunit_bx2.Text = dropunit.Text
        lblunit_by2.Text = dropunit.Text
        lblunit_bx4.Text = dropunit.Text
        lblunit_by4.Text = dropunit.Text
        lblunit_bx6.Text = dropunit.Text
        lblunit_by6.Text = dropunit.Text

        ' Conversion happens only when the unit really changes, so re-selecting the same unit
        ' leaves the values untouched.
        If dropunit.SelectedIndex <> _iunit Then
            Try

                ' Empty or non-numeric boxes are skipped so they stay as they are instead of failing in CDbl.
                If IsNumeric(txtbx1.Text) Then
                    ' The values pass from _iunit to the new index; for example, a switch from
                    ' unit 0 to unit 1 calls ConvertUnits(value, 0, 1), and the Double result is
                    ' written back as text.
                    txtbx1.Text = Gf.ConvertUnits(CDbl(txtbx1.Text), _iunit, dropunit.SelectedIndex)
                End If

                If IsNumeric(txtby1.Text) Then
                    txtby1.Text = Gf.ConvertUnits(CDbl(txtby1.Text), _iunit, dropunit.SelectedIndex)
                End If

                If IsNumeric(txtbx2.Text) Then
                    txtbx2.Text = Gf.ConvertUnits(CDbl(txtbx2.Text), _iunit, dropunit.SelectedIndex)
                End If

                If IsNumeric(txtby2.Text) Then
                    txtby2.Text = Gf.ConvertUnits(CDbl(txtby2.Text), _iunit, dropunit.SelectedIndex)
                End If

                If IsNumeric(txtbx4.Text) Then
                    txtbx4.Text = Gf.ConvertUnits(CDbl(txtbx4.Text), _iunit, dropunit.SelectedIndex)
                End If

                If IsNumeric(txtby4.Text) Then
                    txtby4.Text = Gf.ConvertUnits(CDbl(txtby4.Text), _iunit, dropunit.SelectedIndex)
                End If

                If IsNumeric(txtbx6.Text) Then
                    txtbx6.Text = Gf.ConvertUnits(CDbl(txtbx6.Text), _iunit, dropunit.SelectedIndex)
                End If

                If IsNumeric(txtby6.Text) Then
                    txtby6.Text = Gf.ConvertUnits(CDbl(txtby6.Text), _iunit, dropunit.SelectedIndex)
                End If

                ' These two assignments run only if every conversion above succeeded; an exception
                ' is swallowed by the empty Catch, leaving _iunit on the old unit while earlier
                ' boxes keep their converted text.
                _iunit = dropunit.SelectedIndex
                ' Storing the unit globally makes DefaultValue select it the next time this form
                ' loads.
                Globals.GCBUNITS = dropunit.SelectedIndex

            Catch ex As Exception


            End Try

        End If
    End Sub

    Private Sub lstrcname_DoubleClick(sender As Object, e As EventArgs) Handles lstrcname.DoubleClick
        Dim msg As String

        ' Text is empty when no list item is selected.
        If lstrcname.Text = "" Then
            Return
        End If

        Using dbcmd = New OleDbCommand
            dbcmd.Connection = dbcn

            dbcmd.CommandText = "select * from custombedsizeformat where bname=?"
            ' OleDb binds "?" placeholders by position, so parameters must be added in placeholder
            ' order.
            dbcmd.Parameters.AddWithValue("?", lstrcname.Text)
            Using dbreader As OleDb.OleDbDataReader = dbcmd.ExecuteReader
                If dbreader.Read Then
                    ' Setting the index first runs the change handler, which converts the old box
                    ' values and updates _iunit and Globals.GCBUNITS; the boxes are then
                    ' overwritten with the stored values, which are already in the stored unit.
                    dropunit.SelectedIndex = CInt(dbreader.Item("bunit"))
                    _iunit = dropunit.SelectedIndex
                    txtbx1.Text = CStr(dbreader.Item("x1"))
                    txtby1.Text = CStr(dbreader.Item("y1"))
                    txtbx2.Text = CStr(dbreader.Item("x2"))
                    txtby2.Text = CStr(dbreader.Item("y2"))
                    txtbx4.Text = CStr(dbreader.Item("x4"))
                    txtby4.Text = CStr(dbreader.Item("y4"))
                    txtbx6.Text = CStr(dbreader.Item("x6"))
                    txtby6.Text = CStr(dbreader.Item("y6"))
                Else
                    ' Reached when no row matches the listed name.
                    msg = "發生無法預期的錯誤 !" & vbLf
                    msg = msg & "程式無法取得 " & lstrcname.Text & " 的設定記錄，請將問題回報給程式設計者"
                    MsgBox(msg, MsgBoxStyle.Exclamation, "程式訊息")
                End If
            End Using
        End Using
    End Sub

    Private Sub btnnewrc_Click(sender As Object, e As EventArgs) Handles btnnewrc.Click
        Dim newName As String
        Dim msg As String
        ' Three outcomes follow: a new name is inserted, an existing name confirmed with Yes is
        ' deleted and re-inserted, and an existing name answered No writes nothing.
        Dim doinsert As Boolean = True
        Dim bexist As Boolean = False
        If Not CheckValueIsValid() Then
            Return
        End If

        If Not _bEng Then
            msg = "請輸入記錄名稱"
        Else
            msg = "Record Name ?"
        End If


        newName = InputBox(msg, "Record Name")

        ' InputBox also returns an empty string on Cancel, so cancelling ends the save.
        If newName = "" Then
            Return
        End If

        Using dbcmd = New OleDbCommand
            dbcmd.Connection = dbcn
            dbcmd.CommandText = "select * from custombedsizeformat where bname=?"
            dbcmd.Parameters.AddWithValue("?", newName)

            Using dbreader As OleDb.OleDbDataReader = dbcmd.ExecuteReader
                If dbreader.Read Then
                    If Not _bEng Then
                        msg = "已經存在相同的格式名稱，是否要覆蓋 ?"
                    Else
                        msg = "The same format name has be in database , Recover it ?"
                    End If

                    ' Jumping to L1 leaves the reader's Using block, which closes the reader
                    ' before any further command runs on the same connection.
                    If MsgBox(msg, MsgBoxStyle.YesNo Or vbQuestion, "Message") = MsgBoxResult.No Then
                        doinsert = False
                        GoTo L1
                    Else
                        bexist = True
                    End If
                End If
            End Using
L1:
            ' Overwriting is done as a delete of the old row followed by a fresh insert.
            If bexist Then
                dbcmd.Parameters.Clear()
                dbcmd.CommandText = "delete from custombedsizeformat where bname=?"
                dbcmd.Parameters.AddWithValue("?", newName)
                dbcmd.ExecuteNonQuery()
            End If

            If doinsert Then
                dbcmd.Parameters.Clear()
                ' With no column list, the ten values must follow the table's column order: name,
                ' unit, then x1, y1, x2, y2, x4, y4, x6, y6.
                dbcmd.CommandText = "insert into custombedsizeformat values(?,?,?,?,?,?,?,?,?,?)"
                dbcmd.Parameters.AddWithValue("?", newName)
                dbcmd.Parameters.AddWithValue("?", dropunit.SelectedIndex)
                ' CheckValueIsValid has already accepted each box as a Double before these
                ' conversions.
                dbcmd.Parameters.AddWithValue("?", CDbl(txtbx1.Text))
                dbcmd.Parameters.AddWithValue("?", CDbl(txtby1.Text))
                dbcmd.Parameters.AddWithValue("?", CDbl(txtbx2.Text))
                dbcmd.Parameters.AddWithValue("?", CDbl(txtby2.Text))
                dbcmd.Parameters.AddWithValue("?", CDbl(txtbx4.Text))
                dbcmd.Parameters.AddWithValue("?", CDbl(txtby4.Text))
                dbcmd.Parameters.AddWithValue("?", CDbl(txtbx6.Text))
                dbcmd.Parameters.AddWithValue("?", CDbl(txtby6.Text))
                dbcmd.ExecuteNonQuery()
            End If
        End Using

        ' The overwrite branch returns before GetRecord, since the name is already listed; only a
        ' new insert reloads the list.
        If bexist Then

            If _bEng Then
                MsgBox("Size format - " & newName & " has be updated . ", MsgBoxStyle.OkOnly, "Warning")
                Return
            End If

            MsgBox("已覆蓋記錄 - " & newName, MsgBoxStyle.OkOnly, "訊息")
            Return
        Else
            If Not _bEng Then
                msg = "新增一筆規則記錄 - "
                MsgBox(msg & newName, MsgBoxStyle.OkOnly, "訊息")
            Else
                msg = "Add a new format - "
                MsgBox(msg & newName, vbOKOnly, "Warning")
            End If
        End If

        Call GetRecord()
    End Sub

    Private Sub btndelrc_Click(sender As Object, e As EventArgs) Handles btndelrc.Click
        Dim msg As String
        Dim sconfirm As String

        ' Both messages are built before the empty check so the confirmation can quote the
        ' selected name.
        If Not _bEng Then
            msg = "請選擇要刪除的記錄 !"
            sconfirm = "要刪除「" & lstrcname.Text & "」的記錄，確定 ?"
        Else
            msg = "Select Record Name !"
            sconfirm = "Delete Record [" & lstrcname.Text & "] , confirm ?"
        End If

        If lstrcname.Text = "" Then
            MsgBox(msg, MsgBoxStyle.Information, "Warning")
            Return
        End If

        If MsgBox(sconfirm, MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
            Using dbcmd = New OleDbCommand
                dbcmd.Connection = dbcn
                dbcmd.CommandText = "delete from custombedsizeformat where bname=?"
                dbcmd.Parameters.AddWithValue("?", lstrcname.Text)
                ' Only the delete is guarded; its error is shown, and the list is reloaded either
                ' way.
                Try
                    dbcmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Warning")
                End Try

            End Using

            Call GetRecord()
        End If
    End Sub

    Private Sub btnapply_Click(sender As Object, e As EventArgs) Handles btnapply.Click
        If Not CheckValueIsValid() Then
            Return
        End If

        ' Setting DialogResult closes a form shown with ShowDialog and hands OK back to the
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
