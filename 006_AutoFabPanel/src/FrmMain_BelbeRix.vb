' A modal dialog gathers the inputs for a panel run: job name, make number, date, user, board
' size, L-corner distance and which physical layers to process. On load it sets the host's edit
' mode, draw style and units. It then takes the job name from the folder of a loaded data file and
' measures the "outline" layer group for the size. It also scans the physical layers for the
' indices and default ticks. The Run button validates the fields before returning OK, and the
' caller then reads the values back through the public getters. A menu item unloads panel-frame
' data layers named "PNL".
Imports System.IO
Imports WeldeNor
Imports WeldeNor.Gf
Imports WeldeNor.Globals
Imports WeldeNor.GCB_EDIT_MODE
Imports WeldeNor.GCB_DRAW_STYLE
Imports WeldeNor.GCB_PHYSLAYER_SIDE
Imports WeldeNor.GCB_PHYSLAYER_TYPE

Public Class FrmMain_BelbeRix
    ''' <summary>
    ''' Physical-layer indices found by CheckLayerStatus, counting from 1, where 0 means none was
    ''' found. The getters return them as they are, so callers must treat 0 as absent.
    ''' </summary>
    Private iplsg, iplmask, iplsst, iplssb, ialpnl As Integer
    ''' <summary>
    ''' The layer group measured on load. GetLayerSize overwrites it with the picked group's text
    ''' only when that group is non-empty.
    ''' </summary>
    Private slgrect As String = "outline"
    ''' <summary>
    ''' Centre-line extents of the last non-empty group that was measured. It stays a fresh ERect if
    ''' none was.
    ''' </summary>
    Private rctsize As New ERect

    Public WriteOnly Property Caption() As String
        Set(ByVal value As String)
            ' The version is appended to the current title, so setting this twice appends the
            ' version twice.
            Me.Text = Me.Text + "  版本" + value
        End Set
    End Property

    Public Function GetRectSize() As ERect
        Return rctsize
    End Function

    Public Function Ono() As String
        Return txtono.Text
    End Function

    Public Function MakeNo() As String
        Return txtmakeno.Text
    End Function

    Public Function MakeDate() As String
        Return txtdate.Text
    End Function

    Public Function UserName() As String
        Return lstuser.Text
    End Function

    Public Function RunSignal() As Boolean
        Return chksignal.Checked
    End Function

    Public Function RunMask() As Boolean
        Return chkmask.Checked
    End Function

    Public Function RunSilkTop() As Boolean
        Return chksilktop.Checked
    End Function

    Public Function RunSilkBot() As Boolean
        Return chksilkbot.Checked
    End Function

    Public Function GetPLNo_Signal() As Integer
        Return iplsg
    End Function

    Public Function GetPLNo_Mask() As Integer
        Return iplmask
    End Function

    Public Function GetPLNo_SilkTop() As Integer
        Return iplsst
    End Function

    Public Function GetPLNo_SilkBot() As Integer
        Return iplssb
    End Function

    ''' <summary>
    ''' CDbl throws if the text isn't numeric. btnrun only closes OK when it is numeric.
    ''' </summary>
    Public Function GetValue_LcornerDist() As Double
        Return CDbl(txtlcorner_dist.Text)
    End Function

    Private Sub GetLayerSize(ByVal slg As String)
        Dim lg As New ELayerGroup
        lg.Text = slg
        ' An empty group changes nothing, so the earlier size fields and slgrect stay. For extents
        ' xMin 10 and xMax 510, txtsizeX becomes "500".
        If lg.Count > 0 Then
            rctsize = lg.CenterLineExtents
            slgrect = lg.Text
            txtsizeX.Text = CStr(rctsize.xMax - rctsize.xMin)
            txtsizeY.Text = CStr(rctsize.yMax - rctsize.yMin)
        End If
    End Sub

    Private Sub CheckLayerStatus()
        Dim pls As New EPhysicalLayers
        Dim pl As New EPhysicalLayer
        Dim i As Integer
        ' If several layers share a type or side, the later index overwrites the earlier one, so
        ' the last match wins. Each box is ticked only when GetPanelLayerInPL returns 0 for that
        ' layer.
        For i = 1 To pls.NLayers
            pl = pls(i)
            If pl.LayerType = GCB_PHYSLAYER_SIGNAL Then
                iplsg = i
                chksignal.Checked = IIf(GetPanelLayerInPL(pl) = 0, True, False)
            ElseIf pl.LayerType = GCB_PHYSLAYER_SOLDERMASK Then
                iplmask = i
                chkmask.Checked = IIf(GetPanelLayerInPL(pl) = 0, True, False)
            ' Silk as CLSMain_BelbeRix.CreatePanelItems reads these layers (GCB_PHYSLAYER_TYPE.SILK):
            ' the host library's GCB_PHYSLAYER_SILKSCREEN is the plug-hole print kind of
            ' Cls_PanelCreation's ClsLayerAct_Sai.
            ElseIf pl.LayerType = GCB_PHYSLAYER_TYPE.SILK Then
                ' Side 0 fills the top silk slot and side 1 the bottom. Any other side value is
                ' ignored.
                If pl.Side = 0 Then
                    iplsst = i
                    chksilktop.Checked = IIf(GetPanelLayerInPL(pl) = 0, True, False)
                ElseIf pl.Side = 1 Then
                    iplssb = i
                    chksilkbot.Checked = IIf(GetPanelLayerInPL(pl) = 0, True, False)
                End If
            End If
        Next i
        ' A box whose layer type was never found is disabled so the user cannot select it.
        If iplsg <= 0 Then chksignal.Enabled = False
        If iplmask <= 0 Then chkmask.Enabled = False
        If iplsst <= 0 Then chksilktop.Enabled = False
        If iplssb <= 0 Then chksilkbot.Enabled = False
    End Sub

    Private Sub FrmMain_BelbeRix_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim lg As New ELayerGroup
        Dim dlg As New EDatalayer
        Dim cr As New ERect
        Dim filepath As FileInfo
        Dim atdir As DirectoryInfo, i As Integer
        Me.Icon = My.Resources.GC_Logo
        ' default editing mode : Visual
        Gf.GCBEditMode = GCB_EDIT_MODE_VISUALS
        ' default DrawStyle : Outline
        GCBDrawStyle = GCB_DRAW_STYLE_WIREFRAME
        ' set dialog gcbunits to mm
        GCBUNITS = 1
        ' 目前料號
        lg.Text = "all"
        ' The first data layer whose file name contains ":\" supplies its parent folder name as
        ' the job name. For example, "D:\jobs\A123\top.gbr" gives "A123". Names without a drive
        ' path are skipped, and if none has one, txtono stays as it was.
        If lg.Count > 0 Then
            For i = 1 To lg.Count
                dlg = lg.Item(i)
                If dlg.FileName <> "" Then
                    If InStr(dlg.FileName, ":\") > 0 Then
                        filepath = New FileInfo(dlg.FileName)
                        atdir = filepath.Directory
                        txtono.Text = atdir.Name
                        Exit For
                    End If
                End If
            Next i
        End If
        ' 日期
        txtdate.Text = Strings.Format(Date.Today, "yyyy.MM.dd")
        ' 製作者
        lstuser.Items.Add("AB")
        lstuser.Items.Add("CD")
        ' Selecting the first entry means UserName returns a value even when the user never opens
        ' the list.
        lstuser.SelectedIndex = 0
        ' GET LAYER
        GetLayerSize(slgrect)
        ' check canupdateinPL first
        CheckLayerStatus()
    End Sub

    Private Sub btngetlayersize_Click(sender As System.Object, e As System.EventArgs) Handles btngetlayersize.Click
        Dim lg As New ELayerGroup
        ' GetLayerSize runs only when the pick dialog is confirmed. Cancelling keeps the earlier
        ' size.
        If lg.SetFromUserLayerPickDialog("選擇圖層") Then
            Call GetLayerSize(lg.Text)
        End If
    End Sub

    Private Sub btnrun_Click(sender As System.Object, e As System.EventArgs) Handles btnrun.Click
        Dim cr As New ERect
        ' Each failed check shows a message and returns without setting DialogResult, so the
        ' dialog stays open for correction.
        If txtono.Text = "" Then
            MsgBox("請輸入「料號名稱」!", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If
        If txtdate.Text = "" Then
            If MsgBox("尚未輸入日期，確定要繼續 ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "訊息") = MsgBoxResult.No Then Exit Sub
        End If
        If txtsizeX.Text = "" Or txtsizeY.Text = "" Then
            MsgBox("請輸入尺寸 !", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If
        ' cr is used only to prove that both sizes parse. A non-numeric value makes CDbl throw,
        ' and the Catch reports it.
        Try
            cr.Set(0, 0, CDbl(txtsizeX.Text), CDbl(txtsizeY.Text))
        Catch ex As Exception
            MsgBox("無效的尺寸 !", MsgBoxStyle.Exclamation, "訊息")
            Exit Sub
        End Try
        If txtlcorner_dist.Text = "" Then
            MsgBox("請輸入「L角距離」!", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If
        ' The parsed value is discarded. This check only ensures that GetValue_LcornerDist will
        ' not throw after OK.
        Try
            Dim dlcorner As Double = CDbl(txtlcorner_dist.Text)
        Catch ex As Exception
            MsgBox("無效的「L角距離」!", MsgBoxStyle.Exclamation, "訊息")
            Exit Sub
        End Try
        ' At least one layer must be ticked. A disabled box counts only by its Checked state.
        If chksignal.Checked = False And chkmask.Checked = False And _
           chksilktop.Checked = False And chksilkbot.Checked = False Then
            MsgBox("尚未選擇任一個執行圖層 !", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If
        ' Setting DialogResult on a modally shown form closes it, and the caller then reads the
        ' getters.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btncnl_Click(sender As System.Object, e As System.EventArgs) Handles btncnl.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub mmenu_delpnllayer_Click(sender As System.Object, e As System.EventArgs) Handles mmenu_delpnllayer.Click
        If MsgBox("要刪除目前所有的板框圖層 ! 確定 ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "訊息") = MsgBoxResult.No Then Exit Sub
        Dim pls As New EPhysicalLayers
        Dim pl As New EPhysicalLayer
        Dim dlg As New EDatalayer
        Dim i, j, cnt As Integer
        cnt = 0
        For i = 1 To pls.NLayers
            pl = pls(i)
            ' The scan runs from the last data layer downward and unloads the first "PNL" match it
            ' finds, compared without case, then stops. So each click removes at most one such
            ' layer per physical layer, and cnt counts physical layers.
            For j = pl.NDataLayers To 1 Step -1
                dlg = pl.GetNthDataLayer(j)
                If UCase(dlg.Name) = "PNL" Then
                    dlg.Unload(True)
                    cnt = cnt + 1
                    Exit For
                End If
            Next j
        Next i
        ' When nothing was removed, only the not-found message is shown.
        If cnt = 0 Then
            MsgBox("找不到任何板框圖層 !", MsgBoxStyle.Information, "訊息")
            Exit Sub
        End If
        MsgBox("已刪除共 " & cnt & " 層板框圖層 !", MsgBoxStyle.Information, "訊息")
    End Sub
End Class
