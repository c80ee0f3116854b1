' Shows a dialog for the copper area unit (inch or mm) with a preview. Load creates a temporary
' data layer and writes a "Cu Area:" label into it. Save stores 0 for inch or 1 for mm in
' DLGV_CuArea.CUnit. Closing removes the temporary layer.
Imports GCApp
Imports WeldeNor

Public Class Frm_SetCuArea
    Private _bEng As Boolean

    '輸出參考的層名
    Dim stempUlayer As String

    ''' <summary>
    ''' 設定成自動執行模式。
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public WriteOnly Property IsAutoMode() As Boolean
        Set(ByVal value As Boolean)
            ' In auto mode the menu is hidden, so the import menu item cannot be reached.
            mmenu.Visible = Not value
           
        End Set
    End Property

    Private Sub SetStringImage()

        ' English strings are applied only when GP.bIsEng is set. Otherwise the texts set at
        ' design time stay.
        If GP.bIsEng Then
            Me.Text = MdlMain.MDL_GetProgramString(Strings_ItemKind.LayerRatio)
            mmenu_importrc.Text = MdlMain.MDL_GetProgramString(CLS_Strings.dlg_mmenu_loadrc)
            lblunit.Text = "Unit:"
        End If


    End Sub

    Private Sub SetDialogValue()

        ' 0 selects inch, and any other stored value selects mm.
        If DLGV_CuArea.CUnit = 0 Then
            optinch.Checked = True
        Else
            optmm.Checked = True
        End If
    End Sub

    '顯示結果在背景畫面中
    Private Sub ShowResult()
        Dim OpenLayerg As New WeldeNor.ELayerGroup
        Dim DLAYER As WeldeNor.EDatalayer
        Dim iUnit As WeldeNor.GCBMultilayerUnits = WeldeNor.Globals.GCBUNITS
        Dim itempfont As WeldeNor.GCB_FONT
        Dim lngwidth As Double

        ' All layers are switched off first, and then the group is pointed at the temporary layer
        ' so that only it is edited.
        OpenLayerg.Text = "all"
        OpenLayerg.SetEditStatus(GCBLayerEditStatus.Off)
        OpenLayerg.Text = stempUlayer
        DLAYER = OpenLayerg.Item(1)
        DLAYER.EditStatus = 2


        ' Global units are forced to inches for the CreateText call and restored from iUnit
        ' afterwards, so later code sees the earlier setting.
        WeldeNor.Globals.GCBUNITS = GCBMultilayerUnits.Inches
        itempfont = 1

        lngwidth = 0.6

        DLAYER.CreateText("Cu Area:", New WeldeNor.EDistance(1000), New WeldeNor.EDistance(1000), New WeldeNor.EDistance(150), 0, False, itempfont, False, New WeldeNor.EDistance(12), lngwidth, 1)
        WeldeNor.Globals.GCBUNITS = iUnit


        Gf.Unmark()
        MDL_SetDisplaySuitLayer(DLAYER.LayerGroupText)


    End Sub

    Private Sub Frm_SetCuArea_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' An empty name means no temporary layer was created, so nothing is removed.
        If stempUlayer <> "" Then
            MDL_RemoveThisDataLayer(stempUlayer)
        End If
    End Sub

    Private Sub Frm_SetCuArea_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = My.Resources.logo

        _bEng = MDL_IsEngLang()
        MDL_SetFormLocation2ViewMode(Me)

        Call SetStringImage()

        Call SetDialogValue()

        stempUlayer = MDL_CreateTempViewULayer()

        ShowResult()

    End Sub


    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click

        ' These values mirror SetDialogValue: inch is 0 and mm is 1.
        If optinch.Checked Then
            DLGV_CuArea.CUnit = 0
        Else
            DLGV_CuArea.CUnit = 1
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
