' Dialog for process label settings: the process name, its font height and which layer kinds it
' applies to. On load it sets captions, fills the controls from DLGV_Process and lists saved names
' read line by line from the process settings file. It then creates a temporary view layer and
' previews the name on it. Clicking a listed name copies it into the name box and redraws the
' preview. Save validates the input and writes it back to DLGV_Process. Closing removes the
' temporary layer whether or not anything was saved.
Imports WeldeNor
Imports System.IO
Imports System.Math
Imports AutoFabPanel.GP
Imports System.String
Imports PluginLib
Imports GCScriptLib
Public Class Frm_SetProcess
    ''' <summary>
    ''' True hides the main menu; false shows it.
    ''' </summary>
    Public WriteOnly Property IsAutoMode() As Boolean
        Set(ByVal value As Boolean)
            Me.mmenu.Visible = Not value
        End Set
    End Property
    Dim _bEng As Boolean
    ''' <summary>
    ''' Name of the temporary layer group made on load; FormClosing removes it only when this is not
    ''' empty.
    ''' </summary>
    Dim stempUlayer As String
    Private sinnvalue As New System.Collections.Generic.List(Of String)

    Private Sub SetStringImage()
        _bEng = GP.bIsEng
        Me.Text = MDL_GetProgramString(Strings_ItemKind.Process)
        Me.mmenu_importrc.Text = MDL_GetProgramString(CLS_Strings.dlg_mmenu_loadrc)
        If _bEng = True Then
            Me.lblfontheigh.Text = "Font Height"
        End If

        Me.chkmap.Text = MDL_GetProgramString(Strings_LayerKind.Map)
        Me.chkinn.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
        Me.chkout.Text = MDL_GetProgramString(Strings_LayerKind.Out)
        Me.chkmask.Text = MDL_GetProgramString(Strings_LayerKind.Mask)
        Me.chksilk.Text = MDL_GetProgramString(Strings_LayerKind.Silk)
        Me.chksai.Text = MDL_GetProgramString(Strings_LayerKind.Sai)

    End Sub
    Private Sub SetDialogValue()
        Dim sfileName As String
        sfileName = MDL_GetProcessSettingFIleName()
        ' A stored height of zero or less falls back to 140, so a fresh setting with fontHeight 0
        ' shows "140".
        Me.txtheight.Text = IIf(DLGV_Process.fontHeight > 0, DLGV_Process.fontHeight, "140")
        Me.txtname.Text = DLGV_Process.ProcessName
        Me.chkmap.Checked = DLGV_Process.ChkMap
        Me.chkinn.Checked = DLGV_Process.ChkInn
        Me.chkout.Checked = DLGV_Process.ChkOut
        Me.chkmask.Checked = DLGV_Process.ChkMask
        Me.chksilk.Checked = DLGV_Process.ChkSilk
        Me.chksai.Checked = DLGV_Process.ChkSai
        If File.Exists(sfileName) = True Then
            Using sr As New StreamReader(sfileName)
                While sr.Peek() >= 0
                    Me.lstname.Items.Add(sr.ReadLine().ToString)
                End While
            End Using
        End If

    End Sub
    Private Sub ShowResult()
        Dim sname As String = Me.txtname.Text
        Dim uLayer As New ELayerGroup
        Dim GcbUnit As Integer = Globals.GCBUNITS
        Dim dlayer As EDatalayer
        Dim eFontType As GCB_FONT = Nothing
        ' All layer groups are switched to show first, then the temporary group is selected and
        ' its first data layer is set to board edit status for drawing.
        uLayer.Text = "all"
        uLayer.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_SHOW)
        uLayer.Text = stempUlayer
        dlayer = uLayer.Item(1)
        dlayer.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATUS_BOARD
        ' Units are forced to mil so the EDistance values below are read in mil, and the caller's
        ' unit is restored at the end. The preview always uses height 140, not the value in
        ' txtheight.
        Globals.GCBUNITS = GCB_UNIT_MIL
        eFontType = GCB_FONT.GCB_FONT_GCB
        Dim dWidthRatio As Double = 0.6
        ' Each item the pad list yields is deleted from the layer before the new text is drawn.
        Dim ecelllist As EPadList = dlayer.CreatePadList()
        While ecelllist.Next()
            ecelllist.DeleteThisPad()
        End While
        dlayer.CreateText(sname, New EDistance(1000), New EDistance(1000), New EDistance(140), 0, False, eFontType, False, New EDistance(12), dWidthRatio, 1.0)
        Gf.Unmark()
        MDL_SetDisplaySuitLayer(dlayer.LayerGroupText)
        Globals.GCBUNITS = GcbUnit
    End Sub

    Private Function CheckValuePass() As Boolean
        Using sToolUtl As New Cls_ScriptTools
            If sToolUtl.CheckTextBox(Me.txtheight, MyValueType.Ddouble, False, False, "140", Me.lblfontheigh.Text) <> MyValueType.Pass Then
                Return False
            End If
        End Using
        ' The first test catches an empty box; the second catches a name made only of spaces, e.g.
        ' "   " trims to "".
        If Me.txtname.Text = "" Then
            MsgBox(MDL_GetProgramString(CLS_Strings.str_pleaseinput) & MDL_GetProgramString("str_processname") & "!", 64, "Message")
            Return False
        ElseIf LTrim(Me.txtname.Text) = "" Or RTrim(Me.txtname.Text) = "" Or Microsoft.VisualBasic.Strings.Trim(Me.txtname.Text) = "" Then
            MsgBox(MDL_GetProgramString(CLS_Strings.str_pleaseinput) & MDL_GetProgramString("str_processname") & "!", 64, "Message")
            Return False
        ElseIf Me.chkmap.Checked = False And Me.chkinn.Checked = False And Me.chkout.Checked = False And Me.chkmask.Checked = False And Me.chksilk.Checked = False And Me.chksai.Checked = False Then
            MsgBox(MDL_GetProgramString(CLS_Strings.msg_selectAtLeast1Layer), MsgBoxStyle.Exclamation, "Message")
            Return False
        End If
        Return True
    End Function
    Private Sub Frm_SetProcess_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If stempUlayer <> "" Then
            MDL_RemoveThisDataLayer(stempUlayer)
        End If
    End Sub
    Private Sub Frm_SetProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.logo
        _bEng = MDL_IsEngLang()
        MDL_SetFormLocation2ViewMode(Me)
        SetStringImage()
        SetDialogValue()
        ' The temporary layer is made after SetDialogValue so the preview shows the stored process
        ' name.
        stempUlayer = MDL_CreateTempViewULayer()
        ShowResult()
    End Sub

    Private Sub lstname_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstname.Click
        ' A click that selects nothing leaves the name and preview unchanged.
        If Me.lstname.Text <> "" Then
            Me.txtname.Text = Me.lstname.Text
            ShowResult()
        End If
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        If CheckValuePass() = True Then
            ' The text is converted implicitly; CheckValuePass has already confirmed it parses as
            ' a Double.
            DLGV_Process.fontHeight = Me.txtheight.Text
            DLGV_Process.fontUnit = 2
            DLGV_Process.ProcessName = Me.txtname.Text
            DLGV_Process.ChkMap = Me.chkmap.Checked
            DLGV_Process.ChkInn = Me.chkinn.Checked
            DLGV_Process.ChkOut = Me.chkout.Checked
            DLGV_Process.ChkMask = Me.chkmask.Checked
            DLGV_Process.ChkSilk = Me.chksilk.Checked
            DLGV_Process.ChkSai = Me.chksai.Checked
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
