''' <summary>
''' Lets the user choose the top and bottom solder mask colours from a colour list file and stores
''' the choices in DLGV_MaskColor. On Load the form sets its English strings, then loads both lists
''' and preselects the stored colours. Save copies back only non-empty selections. IsAutoMode lets a
''' caller hide the menu before showing the form.
''' </summary>
Public Class Frm_SetMaskColor
    Private _bEng As Boolean
    Public WriteOnly Property IsAutoMode() As Boolean
        Set(ByVal value As Boolean)
            ' In auto mode the menu is hidden, and it is shown otherwise.
            mmenu.Visible = Not value
        End Set
    End Property

    ''' <summary>
    ''' Form and label texts are replaced only when the English language flag is set; otherwise the
    ''' designer texts remain.
    ''' </summary>
    Private Sub SetStringImage()
        _bEng = GP.bIsEng
        If _bEng Then
            Me.Text = MDL_GetProgramString(Strings_ItemKind.Process)
            mmenu_importrc.Text = MDL_GetProgramString(CLS_Strings.dlg_mmenu_loadrc)
            lblmt.Text = "SolderMask Top Color"
            lblmb.Text = "SolderMask Bottom Color"
        End If
    End Sub

    ''' <summary>
    ''' Each line of the colour settings file is added to both lists, so top and bottom offer the
    ''' same choices. A missing file leaves both lists empty.
    ''' </summary>
    Private Sub SetDialogValue()

        Dim drcc As String = MDL_GetColorSettingFileName()
        If IO.File.Exists(drcc) Then
            Using lreader As New System.IO.StreamReader(drcc)
                Dim linestr As String
                Do While lreader.Peek() >= 0
                    linestr = lreader.ReadLine.ToString()
                    lstmt.Items.Add(linestr)

                    lstmb.Items.Add(linestr)
                Loop
            End Using
        End If

        Dim indextop As Integer
        Dim indexbot As Integer

        ' A stored colour that is absent from the list gives index -1, and the selection is then
        ' left unset instead of causing an error.
        If DLGV_MaskColor.TopColor <> "" Then
            indextop = lstmt.FindStringExact(DLGV_MaskColor.TopColor)
            If indextop >= 0 Then
                lstmt.SelectedIndex = indextop
            End If
        End If
        If DLGV_MaskColor.BotColor <> "" Then

            indexbot = lstmb.FindStringExact(DLGV_MaskColor.BotColor)
            If indexbot >= 0 Then
                lstmb.SelectedIndex = indexbot
            End If
        End If
    End Sub

    Private Sub Frm_SetMaskColor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub Frm_SetMaskColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.logo
        _bEng = MDL_IsEngLang()
        SetStringImage()
        SetDialogValue()
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        ' An empty selection keeps the previously stored colour for that side.
        If lstmt.Text <> "" Then
            DLGV_MaskColor.TopColor = lstmt.Text
        End If
        If lstmb.Text <> "" Then
            DLGV_MaskColor.BotColor = lstmb.Text
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


End Class
