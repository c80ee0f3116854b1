''' <summary>
''' Dialog for choosing a silkscreen color. On load it applies English captions when needed, fills
''' the list from the color settings file with one entry per line, and preselects the color held in
''' DLGV_SilkColor. Saving writes the list's text back to DLGV_SilkColor and closes with OK.
''' </summary>
Public Class Frm_SetSilkColor
    Private _bEng As Boolean

    Public WriteOnly Property IsAutoMode() As Boolean
        Set(ByVal value As Boolean)
            ' Auto mode hides the menu; this setter only toggles its visibility.
            mmenu.Visible = Not value
        End Set
    End Property

    Private Sub SetStringImage()
        _bEng = GP.bIsEng

        If _bEng = True Then
            Me.Text = MDL_GetProgramString(Strings_ItemKind.Process)

            mmenu_importrc.Text = MDL_GetProgramString(CLS_Strings.dlg_mmenu_loadrc)

            lblcolor.Text = "SilkScreen Color"
        End If
    End Sub

    Private Sub SetDialogValue()
        Dim szSilkColorPath As String = MDL_GetColorSettingFileName()
        If System.IO.File.Exists(szSilkColorPath) = True Then
            Using reader As New System.IO.StreamReader(szSilkColorPath)
                ' Peek returns -1 at end of stream, so every line, blank ones included, becomes a
                ' list item.
                While reader.Peek() >= 0
                    lstcolor.Items.Add(reader.ReadLine.ToString)
                End While
            End Using
        End If

        If DLGV_SilkColor.Color <> "" Then
            ' FindStringExact ignores case and returns -1 on no match, leaving nothing
            ' preselected.
            Dim index As Integer = lstcolor.FindStringExact(DLGV_SilkColor.Color)
            If index >= 0 Then
                lstcolor.SelectedIndex = index
            End If
        End If
    End Sub

    Private Sub Frm_SetSilkColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        _bEng = MDL_IsEngLang()

        SetStringImage()
        SetDialogValue()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        ' An empty selection keeps the previous color, yet the dialog still closes with OK.
        If lstcolor.Text <> "" Then DLGV_SilkColor.Color = lstcolor.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
