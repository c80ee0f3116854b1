' Lets the user either choose an existing panel record name or type a new one, and returns it
' through RCName. Load reads the first column of every panelname row into the list and into
' STLst_RC. Add rejects a typed name already in that list, ignoring case, while OK takes the
' selected list item. Either path sets RCName and closes the form with DialogResult.OK.
Imports System.Data.OleDb

Public Class Frm_GetPanelRCName
    Private srcname As String
    Public ReadOnly Property RCName() As String
        Get
            Return Me.srcname
        End Get
    End Property

    ''' <summary>
    ''' Names loaded on Load; btnadd_Click checks new names for duplicates against this list only.
    ''' </summary>
    Private STLst_RC As New List(Of String)
    Private Sub Frm_GetPanelRCName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = MDL_GetProgramString(CLS_Strings.dlg_getcustompanelrc)
        If GP.bIsEng Then
            btnadd.Text = "Add"
        End If
        Using cn As New OleDbConnection
            If MDL_CreateDBConnection(cn, Me.Text) = True Then
                Using cmd As New OleDbCommand("select * from panelname", cn)
                    Using reader As IDataReader = cmd.ExecuteReader
                        While reader.Read()
                            lstrcname.Items.Add(reader(0).ToString)
                            STLst_RC.Add(New String(reader(0).ToString.ToCharArray))
                        End While
                    End Using
                End Using
            End If
        End Using
    End Sub

    Private Sub btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadd.Click
        Dim stmp As String = ""
        Dim s_cmp As String = " "
        ' The prompt starts with a single space, so an untouched entry can be told apart from
        ' Cancel, which returns "".
        stmp = InputBox(MDL_GetProgramString("msg_rcname_inputname"), Me.Text, s_cmp)
        Select Case stmp
            Case ""
                Exit Sub
            Case s_cmp
                MsgBox(MDL_GetProgramString("msg_rcname_inputname"), MsgBoxStyle.Information, "Message")
            Case Else
                For Each ssrc As String In Me.STLst_RC
                    ' UCase on both sides makes "Panel1" and "PANEL1" count as the same name.
                    If UCase(ssrc) = UCase(stmp) Then
                        MsgBox(MDL_GetProgramString("msg_rcname_duplicated"), MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If
                Next
                Me.srcname = stmp
                Me.DialogResult = Windows.Forms.DialogResult.OK
        End Select
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        If lstrcname.Text = "" Then
            MsgBox(MDL_GetProgramString(CLS_Strings.msg_SelectOneRC), MsgBoxStyle.Information, Me.Text)
        Else
            Me.srcname = lstrcname.Text
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
