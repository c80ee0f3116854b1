' A dialog for choosing a check-line shape file and whether it applies to the inner layer, the
' outer layer or both. On load it lists every file in the shape folder and restores the saved
' choices. It then draws the selected shape as a preview pad in a temporary view layer. Clicking a
' list entry redraws the preview. Save validates the choices and writes them back to
' DLGV_CHeckLine, and closing the dialog removes the temporary layer.
Option Explicit On

Imports System
Imports System.IO
Imports System.Windows.Forms
Imports CLS = AutoFabPanel.CLS_Strings
Imports WeldeNor

Public Class Frm_SetCheckLine
#Region "Variabled"
    Private _bEng As Boolean

    ''' <summary>
    ''' Shape folder path; the selected list entry's text is appended to it directly to form the
    ''' shape file path.
    ''' </summary>
    Private sfdpath As String
    ''' <summary>
    ''' Name of the temporary layer that ShowResult draws into. It is created on load and removed on
    ''' FormClosing.
    ''' </summary>
    Private stempUlayer As String
#End Region
#Region "Property"
    ''' <summary>
    ''' In auto mode the menu is hidden.
    ''' </summary>
    Public WriteOnly Property IsAutoMode() As Boolean
        Set(ByVal value As Boolean)
            mmenu.Visible = Not value
        End Set
    End Property
#End Region

#Region "Method"
    Private Sub SetStringImage()

        Me.Text = MDL_GetProgramString(Strings_ItemKind.Process)

        mmenu_importrc.Text = MDL_GetProgramString(CLS.dlg_mmenu_loadrc)

        chkinn.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
        chkout.Text = MDL_GetProgramString(Strings_LayerKind.Out)

        If bIsEng Then
            lbllayer.Text = "Active Layer :"
            lbltype.Text = "Target Shape"

        End If

    End Sub

    ''' <summary>
    ''' If the stored shape is empty it becomes "default.cap". If the name is not in the list,
    ''' nothing is selected.
    ''' </summary>
    Private Sub SetDialogValue()
        Dim di As New IO.DirectoryInfo(MDL_GetCheckLineShapeFolder)

        Dim fi As FileInfo()
        fi = di.GetFiles()
        Dim d As FileInfo
        For Each d In fi
            lstname.Items.Add(d.Name)
        Next

        chkinn.Checked = DLGV_CHeckLine.ChkInn
        chkout.Checked = DLGV_CHeckLine.ChkOut

        Dim iIdx As Integer = -1
        If DLGV_CHeckLine.Shape = "" Then DLGV_CHeckLine.Shape = "default.cap"
        iIdx = lstname.FindStringExact(DLGV_CHeckLine.Shape)
        If iIdx >= 0 Then lstname.SelectedIndex = iIdx

    End Sub

    ''' <summary>
    ''' Makes every layer read-only except the temporary one, clears that layer's data, and points a
    ''' new custom aperture at the shape file. It then places a 1000-mil pad using that aperture.
    ''' </summary>
    Private Sub ShowResult()

        Dim L As New ELayerGroup, b As EDatalayer
        Dim AL As New EALists
        Dim uoriunit As Integer = GCBUNITS

        If lstname.Text <> "" Then
            L.Text = "all"

            L.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_READONLY)
            L.Text = stempUlayer
            ' The first layer of the temporary group receives the preview.
            b = L(1)

            b.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WRITABLE
            If b.HasData Then
                Gf.MarkAll(b.LayerGroupText)
                If Gf.GCBNumMarked > 0 Then Gf.DeleteToBuffer()

            End If
            Dim alist As EAList
            alist = AL.Item(b.ToolListNum)
            alist.AddAper(alist.NApers)
            alist.Item(alist.NApers).SetCustom(GCB_APER_TYPE.GCBD_CUSTOM, sfdpath + lstname.Text)
            b.PadAperNum = alist.NApers
            ' Units are switched to mils only for CreatePad and then restored, so the 1000 is read
            ' as mils.
            GCBUNITS = GCB_UNIT.GCBDU_MILLS
            b.CreatePad(New EDistance(1000), New EDistance(1000), 0)
            GCBUNITS = uoriunit
            Gf.Unmark()
            MDL_SetDisplaySuitLayer(b.LayerGroupText)
        End If

    End Sub

    ''' <summary>
    ''' Fails if neither layer box is checked, or if the selected file does not exist. An empty
    ''' selection skips the file check.
    ''' </summary>
    Private Function CheckValuePass() As Boolean
        Dim bflag As Boolean = True
        Dim blayer As Boolean = False

        If lstname.Text <> "" Then
            '-- job process
            If File.Exists(sfdpath & lstname.Text) = True Then
                bflag = True
            Else
                MsgBox(MDL_GetProgramString("msg_cantfoundtargetcap") + " !" + vbLf + MDL_GetProgramString("str_path") + sfdpath, MsgBoxStyle.Exclamation, "Message")
                bflag = False
            End If
            '-- end --

        End If

        If (chkinn.Checked = False And chkout.Checked = False) Then
            MsgBox(MDL_GetProgramString(CLS.msg_selectAtLeast1Layer), MsgBoxStyle.Exclamation, "Message")
            blayer = False
        Else
            blayer = bflag
        End If

        If blayer = False Then Return False
        Return True

    End Function

    Private Sub Frm_SetCheckLine_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If stempUlayer <> "" Then MDL_RemoveThisDataLayer(stempUlayer)
    End Sub

    Private Sub Frm_SetCheckLine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ''-- Set the form display in GC as view mode 
        Me.Icon = My.Resources.logo
        _bEng = MDL_IsEngLang()
        MDL_SetFormLocation2ViewMode(Me)

        ''-- Set String 
        SetStringImage()

        SetDialogValue()

        ' ShowResult needs both the temporary layer and the folder path, so they are set before
        ' the preview is drawn.
        stempUlayer = MDL_CreateTempViewULayer()
        sfdpath = MDL_GetCheckLineShapeFolder()

        ShowResult()

    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click

        ' On failure DialogResult stays unset, so the dialog remains open.
        If CheckValuePass() Then

            DLGV_CHeckLine.Shape = lstname.Text
            DLGV_CHeckLine.ChkInn = chkinn.Checked
            DLGV_CHeckLine.ChkOut = chkout.Checked
            Me.DialogResult = Windows.Forms.DialogResult.OK

        End If

    End Sub

    Private Sub lstname_Click(sender As System.Object, e As System.EventArgs) Handles lstname.Click
        If lstname.Text <> "" Then
            ShowResult()
        End If
    End Sub
#End Region
End Class
