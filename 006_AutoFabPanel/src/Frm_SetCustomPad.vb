''' <summary>
''' A dialog that edits one custom pad entry of DLGV_CTPad, selected by IndexNo, which must be set
''' before the form loads. On load it creates a temporary view layer, fills the folder box, file
''' list and layer check boxes from the stored entry, and previews the chosen shape file on that
''' layer. Choosing another file redraws the preview, and the Save button writes the values back to
''' the same entry and returns DialogResult OK. Closing the form removes the temporary layer.
''' </summary>
Public Class Frm_SetCustomPad

    Private _bEng As Boolean
    ''' <summary>
    ''' Name of the temporary view layer created on load; the preview drawing and the cleanup on
    ''' close both use it.
    ''' </summary>
    Private stempUlayer As String
    Private _iindex As Integer

    ''' <summary>
    ''' If in auto mode, hide menu
    ''' </summary>
    Public WriteOnly Property IsAutoMode() As Boolean
        Set(ByVal value As Boolean)
            mmenu.Visible = Not value
        End Set
    End Property

    Public Property IndexNo() As Integer
        Get
            Return _iindex
        End Get
        Set(ByVal value As Integer)
            _iindex = value
        End Set
    End Property

#Region "Sub/Function - Formatting"
    Private Sub SetStringImage()

        If GP.bIsEng Then
            Me.Text = MDL_GetProgramString(Strings_ItemKind.Process)
            Me.mmenu_importrc.Text = MDL_GetProgramString(CLS_Strings.dlg_mmenu_loadrc)

            Me.chkmap.Text = MDL_GetProgramString(Strings_LayerKind.Map)
            Me.chkinn.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
            Me.chkout.Text = MDL_GetProgramString(Strings_LayerKind.Out)
            Me.chkmask.Text = MDL_GetProgramString(Strings_LayerKind.Mask)
            Me.chksilk.Text = MDL_GetProgramString(Strings_LayerKind.Silk)
            Me.chksai.Text = MDL_GetProgramString(Strings_LayerKind.Sai)

            Me.lblpath.Text = "Custom Pad Folder Path"
            Me.lblfile.Text = "Shape File"
            Me.lbllayer.Text = "Active Layer"
        End If

    End Sub

    Private Sub SetDialogValue()

        ' An empty stored path falls back to the default custom shape folder.
        If DLGV_CTPad(_iindex).Path = "" Then
            txtpath.Text = MDL_GetCustomShapeFolderLoc()
        Else
            txtpath.Text = DLGV_CTPad(_iindex).Path
        End If

        ' The file list must be filled before the saved file name is searched for, because
        ' FindStringExact only searches the list items and returns -1 when nothing matches.
        If txtpath.Text <> "" Then ListFiles()

        If DLGV_CTPad(_iindex).CapName <> "" Then
            If lstcap.Items.Count > 0 Then
                Dim findappid As Integer = lstcap.FindStringExact(DLGV_CTPad(_iindex).CapName)
                If findappid >= 0 Then lstcap.SelectedIndex = findappid
            End If
        End If


        chkmap.Checked = DLGV_CTPad(_iindex).ChkMap
        chkinn.Checked = DLGV_CTPad(_iindex).ChkInn
        chkout.Checked = DLGV_CTPad(_iindex).ChkOut
        chkmask.Checked = DLGV_CTPad(_iindex).ChkMask
        chksilk.Checked = DLGV_CTPad(_iindex).ChkSilk
        chksai.Checked = DLGV_CTPad(_iindex).ChkSai

    End Sub

    Private Sub showresult()

        ' Clears whatever an earlier preview drew on the temporary layer before the newly selected
        ' shape is drawn.
        Dim thurlayer As New WeldeNor.ELayerGroup
        thurlayer.Text = stempUlayer
        thurlayer.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_VIEW_ONLY)
        WeldeNor.Gf.MarkAll(thurlayer.Text)
        If WeldeNor.Gf.GCBNumMarked > 0 Then
            WeldeNor.Gf.DeleteToBuffer()
        End If


        ' The full file name is the folder text plus the file name, so the folder must end with a
        ' backslash, for example "C:\Pads\" & "a.pad" gives "C:\Pads\a.pad".
        If txtpath.Text <> "" And lstcap.Text <> "" Then
            Dim showpadshape As New ShowCustoPadShape
            showpadshape.Act(stempUlayer, txtpath.Text & lstcap.Text)
            showpadshape.Dispose()
        Else
            Exit Sub
        End If

    End Sub

    Private Sub ListFiles()

        Dim dirpath As String = ""
        dirpath = txtpath.Text

        Dim dir As New System.IO.DirectoryInfo(dirpath)

        lstcap.Items.Clear()
        ' Every file in the folder is listed with no filter; a folder that does not exist leaves
        ' the list empty.
        If Not dir.Exists Then Exit Sub
        For Each file As System.IO.FileInfo In dir.GetFiles
            lstcap.Items.Add(file.Name)
        Next

    End Sub

#End Region

    Private Sub Frm_SetCustomPad_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The temporary layer is removed only if it was created, so no preview layer is left
        ' behind after the dialog closes.
        If stempUlayer <> "" Then
            MDL_RemoveThisDataLayer(stempUlayer)
        End If

    End Sub

    Private Sub Frm_SetCustomPad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim thurlayer As New WeldeNor.ELayerGroup
        Me.Icon = My.Resources.Resources.logo
        _bEng = MDL_IsEngLang()
        MDL_SetFormLocation2ViewMode(Me)

        ' The layer must exist before SetDialogValue runs, because selecting the saved file there
        ' raises SelectedIndexChanged, which draws on this layer.
        stempUlayer = MDL_CreateTempViewULayer()
        thurlayer.Text = "all"
        thurlayer.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_OFF)

        SetStringImage()
        SetDialogValue()

        'Show result in viewer
        Call showresult()

    End Sub

    Private Sub btnpath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnpath.Click

        'Get the custom shape folder
        Dim strPath As String = ""
        fdg.RootFolder = System.Environment.SpecialFolder.MyComputer
        fdg.SelectedPath = txtpath.Text

        If (fdg.ShowDialog() = DialogResult.OK) Then

            strPath = fdg.SelectedPath

            ' Appending the separator keeps the folder-plus-file concatenation in showresult
            ' valid, for example "C:\Pads" becomes "C:\Pads\".
            If Microsoft.VisualBasic.Right(strPath, 1) <> "\" Then
                strPath = strPath & "\"
            End If

            txtpath.Text = strPath

            '----------------------------------------------
            'From folder path get the file and display
            '----------------------------------------------
            ListFiles()
        End If

    End Sub

    Private Sub lstcap_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstcap.SelectedIndexChanged
        ' Skips the redraw when nothing is selected, for example while ListFiles is clearing the
        ' list.
        If lstcap.Text <> "" Then
            Call showresult()
        End If
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click

        ' Saving stops here only when both the folder and the file name are empty.
        If txtpath.Text = "" And lstcap.Text = "" Then Exit Sub

        ' At least one layer must be ticked, otherwise a message is shown and nothing is stored.
        If chkmap.Checked = False And chkinn.Checked = False And chkout.Checked = False _
            And chkmask.Checked = False And chksilk.Checked = False And chksai.Checked = False Then
            MsgBox(MDL_GetProgramString(CLS_Strings.msg_selectAtLeast1Layer), MsgBoxStyle.Exclamation, "Message")
            Exit Sub
        End If

        ' The values are copied into the same entry that SetDialogValue read from, selected by
        ' IndexNo.
        DLGV_CTPad(_iindex).Path = txtpath.Text
        DLGV_CTPad(_iindex).CapName = lstcap.Text

        DLGV_CTPad(_iindex).ChkMap = chkmap.Checked
        DLGV_CTPad(_iindex).ChkInn = chkinn.Checked
        DLGV_CTPad(_iindex).ChkOut = chkout.Checked
        DLGV_CTPad(_iindex).ChkMask = chkmask.Checked
        DLGV_CTPad(_iindex).ChkSilk = chksilk.Checked
        DLGV_CTPad(_iindex).ChkSai = chksai.Checked

        ' Setting DialogResult closes the form when it was opened with ShowDialog, and the caller
        ' sees OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub
End Class
