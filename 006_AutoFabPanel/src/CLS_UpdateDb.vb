' Upgrades two pin tables by adding a pincountleftdown column, filling it with 1 and raising every
' pincount by 1, and reports the SQL text that failed in a message box.
Imports System.Data.OleDb

Public Class CLS_UpdateDb
    Private dbcn As OleDbConnection = New OleDbConnection()

    ''' <summary>
    ''' The steps are not repeatable: a second run stops at the ALTER because the column already
    ''' exists, and a failure on the second table leaves the first table already changed.
    ''' </summary>
    Private Function UpdateDB_20170521()
        On Error GoTo L0

        Dim stable As String
        Dim s As String
        Using myComm As New System.Data.OleDb.OleDbCommand
            For i As Integer = 1 To 2
                If i = 1 Then
                    stable = "xcustom_setpin"
                Else
                    stable = "scurrent_setpin"
                End If
                myComm.Connection = dbcn

                s = "alter table " & stable & " add pincountleftdown int null"
                myComm.CommandText = s
                myComm.ExecuteNonQuery()

                s = "UPDATE " & stable & " SET pincountleftdown=1"
                myComm.CommandText = s
                myComm.ExecuteNonQuery()

                s = "UPDATE " & stable & " SET pincount = pincount + 1"
                myComm.CommandText = s
                myComm.ExecuteNonQuery()
            Next
        End Using

        Return True

L0:
        MsgBox("Error during [Update_Database0521] ! " & vbLf & "Message" + Err.Description + "Command : " & s, MsgBoxStyle.Critical, "Message")
        Return False
    End Function
End Class
