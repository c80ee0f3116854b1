' Shows a colour picker dialog whose list comes from one of two sources, chosen by the language
' flag when the form loads. In English mode each line of the colour settings file becomes an item,
' or six fixed colour names are used when that file is absent. In the other mode each file in the
' folder given through FolderPath becomes an item, named without its extension. The first item is
' preselected, and the caller reads the choice through GetColorValue after OK.
Imports GCApp.Common
Imports System.IO

Public Class FrmGetColor
    Private _path As String = ""
    ''' <summary>
    ''' Defaults from MDL_IsEngLang at construction; the IsEngLang setter only changes which list is
    ''' built if it runs before the form loads.
    ''' </summary>
    Private _bEng As Boolean = MDL_IsEngLang()

    ' writeonly property 
    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property

    ' writeonly property
    Public WriteOnly Property FolderPath() As String
        Set(ByVal value As String)
            ' Read only by the non-English branch of Load, so it must name an existing folder
            ' before the form is shown in that mode.
            _path = value
        End Set
    End Property

    Public ReadOnly Property GetColorValue As String
        Get
            ' The list's Text is the selected item's text, or an empty string when nothing is
            ' selected.
            Return lstcolor.Text
        End Get
    End Property

    Private Sub FrmGetColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sRTN As String

        sRTN = MDL_GetCurPath()

        Dim sfile As String = MDL_GetColorSettingFileName()

        ' form location
        Me.Left = 120
        Me.Top = MDL_GetScreenCenterY(Me)

        If _bEng Then
            Me.Text = "Select Color"

            ' use color setting file
            If File.Exists(sfile) Then
                Using sr As StreamReader = New StreamReader(sfile)
                    ' Peek returns -1 only at end of stream, so every line becomes one item, blank
                    ' lines included.
                    While sr.Peek() >= 0
                       lstcolor.Items.Add(sr.ReadLine().ToString)
                    End While
                End Using
            Else
                ' no color setting file
                lstcolor.Items.Add("White")
                lstcolor.Items.Add("Green")
                lstcolor.Items.Add("Blue")
                lstcolor.Items.Add("Yellow")
                lstcolor.Items.Add("Black")
                lstcolor.Items.Add("Red")
            End If

        Else
            ' 中文
            Me.Text = "選擇顏色"

            Dim dir As DirectoryInfo = New DirectoryInfo(_path)
            For Each _fileinfo As Global.System.IO.FileInfo In dir.GetFiles
                ' Every file is listed whatever its extension, e.g. "Red.png" appears as "Red".
                lstcolor.Items.Add(Path.GetFileNameWithoutExtension(_fileinfo.Name))
            Next
        End If

        If lstcolor.Items.Count > 0 Then
            ' Preselecting lets OK work without a click; an empty list leaves SelectedIndex at -1,
            ' which btnok_Click rejects.
            lstcolor.SelectedIndex = 0
        End If

    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        If lstcolor.SelectedIndex < 0 Then
            MsgBox("請選擇一種顏色 !", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If

        ' Setting DialogResult closes the modal dialog and reports OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


End Class
