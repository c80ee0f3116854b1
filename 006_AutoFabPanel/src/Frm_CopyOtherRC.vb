Imports System.Data.OleDb

''' <summary>
''' Lists the pname values of the panelname table so the user can choose a record to copy. MDBFile
''' is read only for the connection error message.
''' </summary>
Public Class Frm_CopyOtherRC
    Private _smdb As String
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

    Private Sub ListRecordName()
        Using cn As New OleDbConnection
            ' If the connection fails, the list stays empty and the message names the file given
            ' through MDBFile.
            If MDL_CreateDBConnection(cn, "") = False Then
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
        Call ListRecordName()
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ' An empty Text means no item is selected, so the dialog stays open for a choice.
        If lstrc.Text = "" Then
            If MDL_IsEngLang() Then
                MsgBox("Select One Target Record to copy !", MsgBoxStyle.Information)
            Else
                MsgBox("請選擇所要複製的記錄檔 !", MsgBoxStyle.Information)
            End If
            Exit Sub
        End If
        ' DialogResult is not set here, so the dialog stays open after the message.
        Try
            If MDL_IsEngLang() Then
                MsgBox("Record [" & lstrc.Text & "] copied done ", MsgBoxStyle.OkOnly, "Message")
            Else
                MsgBox("已經成功將記錄檔-「" & lstrc.Text & "」複製本電腦資料庫裡 !", MsgBoxStyle.OkOnly, "程式訊息")
            End If
        Catch ex As Exception
            MsgBox("Error Occurs during Copy a Record ! " & vbNewLine & "Message : " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btncnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncnl.Click
        ' The designer also sets Cancel on btncnl and makes it the CancelButton, so Esc closes the
        ' same way.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
