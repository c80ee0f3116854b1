' Shows a dialog where the user picks one of eight positions and sees the result in a temporary
' drawing view, then stores the chosen index in DLGV_CBkHole.LocPos on save. Load gets the view
' number, checks the radio button that matches the stored index and draws the first preview. The
' first ShowResult call builds two data layers in that view and creates the pin. Later calls clear
' layer group "P<view>.1" and redraw it. Each radio change redraws the preview, and closing the
' form removes the view.
Imports GCApp
Imports WeldeNor

''' <summary>
''' 顯示定位孔位置選擇的視窗
''' </summary>
''' <remarks></remarks>
Public Class Frm_SetCheckBreakHole

    '用來放置繪圖視窗的編號
    Dim iplview As Integer

    '語系
    Dim _bEng As Boolean

    '第一次載入視窗的flag
    Dim bfirstshow As Boolean

    '對話盒內設定的資料
    Dim dlgvalue As New Struct_DialogValue_CheckBreakHole

    Private Sub SetStringImage()


        Me.Text = Me.Text
        lblpos.Text = "Select Position"

    End Sub

   
    Private Sub SetDialogValue()
        Dim itempint As Integer


        ' LocPos is 0-based, like GetPositionIndex, but the radio names are 1-based, so LocPos 2
        ' selects "optpos3". If no name matches, no button is set here, and GetPositionIndex then
        ' falls to 7.
        itempint = DLGV_CBkHole.LocPos + 1
        For Each CTL As Object In Me.Controls
            ' SetDialogValue runs before iplview is assigned, so the CheckedChanged this causes
            ' skips ShowResult through the iplview > 0 guard.
            If CTL.GetType Is GetType(RadioButton) Then
                If CTL.Name = "optpos" & itempint Then
                    CType(CTL, RadioButton).Checked = True
                    Exit For
                End If
            End If
        Next


    End Sub

    '顯示結果在背景畫面中
    Private Sub ShowResult()

        Dim PLs As New EPhysicalLayers
        Dim ipl As EPhysicalLayer
        Dim dl As EDatalayer
        Dim PVtestlayerg As New ELayerGroup
        Dim OpenLayerg As New ELayerGroup
        Dim itable As Integer

        Dim ACCBK As New ClsAct_CBkHole

        '加上PIN
        If bfirstshow Then
            Dim tempCPG As New ClsAct_PanelItemCreation

            ' Load already assigns iplview before the first ShowResult, so this only matters if
            ' ShowResult runs while it is still 0.
            If iplview = 0 Then iplview = MDL_GetTempViewPL(True)

            ipl = PLs(iplview)


            ipl.Name = "CheckBreakhole"


            MDL_RemoveDataLayersInPLView(ipl)

            itable = MDL_GetFabPanelTable(True)

            ' Each pass adds a data layer and then sets up the one at position 1: first "keepout",
            ' then "Font". Both get the fab panel tool table.
            For ilayer As Integer = 1 To 2

                ipl.AddNewDataLayerAfterNth(0)

                dl = ipl.GetNthDataLayer(1)

                '第一層framenoring
                If ilayer = 1 Then
                    dl.Name = "keepout"
                    dl.TraceColor = gcbColors.gcbKEEPOUT_Color
                    dl.PadColor = gcbColors.gcbKEEPOUT_Color
                Else
                    '第二層 pin
                    dl.Name = "Font"
                    dl.PadColor = gcbColors.gcbComponent_Legend_Color
                    dl.TraceColor = gcbColors.gcbDrill_Symbol_Color
                End If

               
                dl.SetToolList(0, itable)

            Next

            ' Cleared so later calls take the Else branch and reuse these layers instead of adding
            ' two more each time.
            bfirstshow = False

            'pin layer

            OpenLayerg.Text = "P" & iplview & ".1"

            PVtestlayerg.Text = "P" & iplview & ".2"

            '產生一個PANEL Box的Datalayer
            MDL_CreateViewPanelBox(PVtestlayerg.Text)

            PVtestlayerg.SetEditStatus(GCBLayerEditStatus.Edit)

            tempCPG.CreatePin(True, OpenLayerg.Text, iplview)

        Else


            'OPEN LAYER
            OpenLayerg.Text = "P" & iplview & ".1"

            'panel layer
            PVtestlayerg.Text = "P" & iplview & ".2"


            PVtestlayerg.SetEditStatus(GCBLayerEditStatus.Edit)
            OpenLayerg.SetEditStatus(GCBLayerEditStatus.ReadOnly)

            'drill layer 刪除所有資料
            '---------------
            Gf.MarkAll(OpenLayerg.Text)

            If Gf.GCBNumMarked > 0 Then
                Gf.DeleteToBuffer()
            End If

            Dim tempCPG As New ClsAct_PanelItemCreation
            tempCPG.CreatePin(True, OpenLayerg.Text, iplview)
            '---------------

        End If

        '-------------------

        With ACCBK

            .RunLayer = OpenLayerg.Text
            .IsEng = _bEng

            .PLno = iplview
            .RackNo = DLGV_JobInfo.DrlToolNum
            ' The location comes from the radio button checked now, so each CheckedChanged redraw
            ' follows the current selection.
            .CreateLoc = GetPositionIndex()


            .Act(True, "map")
        End With

        OpenLayerg.SetEditStatus(GCBLayerEditStatus.Edit)


        PVtestlayerg.SetEditStatus(GCBLayerEditStatus.Edit)

        MDL_SetDisplaySize()


    End Sub

    ''' <summary>
    ''' 回傳位置的索引
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetPositionIndex() As Integer

        Dim ipos As Integer

        ' Select Case True takes the first checked button. Case Else covers optpos8 and also the
        ' case where no button is checked, so the result is always in 0..7.
        Select Case True
            Case optpos1.Checked
                ipos = 0

            Case optpos2.Checked
                ipos = 1

            Case optpos3.Checked
                ipos = 2

            Case optpos4.Checked
                ipos = 3

            Case optpos5.Checked
                ipos = 4

            Case optpos6.Checked
                ipos = 5

            Case optpos7.Checked
                ipos = 6

            Case Else
                ipos = 7

        End Select

        GetPositionIndex = ipos

    End Function

    Private Sub Frm_SetCheckBreakHole_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A zero iplview means no temporary view was obtained, so there is nothing to remove.
        If iplview > 0 Then
            MDL_RemoveViewPL(iplview)
        End If
    End Sub

    Private Sub Frm_SetCheckBreakHole_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Icon = My.Resources.GC_Logo

        MDL_SetFormLocation2ViewMode(Me)

        _bEng = MDL_IsEngLang()


        bfirstshow = True

        Call SetStringImage()

        Call SetDialogValue()


        iplview = MDL_GetTempViewPL(True)
        ShowResult()

    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click

        ' Only saving writes the index back. When the form is shown modally, setting DialogResult
        ' closes it, which runs FormClosing and removes the view.
        DLGV_CBkHole.LocPos = GetPositionIndex()

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub OptPosChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optpos8.CheckedChanged, optpos7.CheckedChanged, optpos6.CheckedChanged, optpos5.CheckedChanged, optpos4.CheckedChanged, optpos3.CheckedChanged, optpos2.CheckedChanged, optpos1.CheckedChanged
        ' Skips redraws that fire during Load before the view exists.
        If iplview > 0 Then
            ShowResult()
        End If
    End Sub


End Class
