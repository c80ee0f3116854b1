' Places a frame of pads around the bed or panel edge on the layer named by RunLayer, using a tool
' chosen by layer type; RunLayer and DialogValue must be set before Act. Act resolves the tool
' number first: a rack drill found or inserted by GetHoleCode for "drill", a new round aperture
' for "map", or a custom shape aperture for "inn". On negative layers the "inn" shape is replaced
' by a rectangle sized from it. Act then flashes four corner pads plus evenly spaced edge pads and
' numbers them in AUTOPANEL attributes.
Imports WeldeNor

Public Class ClsAct_CreateMao

#Region "Fields"

    Private _slg As String
    Private _Dlg As New Struct_DialogValue_Mao

#End Region

#Region "Properties"

    Public WriteOnly Property RunLayer() As String
        Set(ByVal value As String)
            _slg = value
        End Set
    End Property
    Public WriteOnly Property DialogValue() As Struct_DialogValue_Mao
        Set(ByVal value As Struct_DialogValue_Mao)
            _Dlg = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' slayertype must be "drill", "map" or "inn"; any other value leaves tid at 0, which shows the
    ''' missing-shape message and returns.
    ''' </summary>
    Public Sub Act(ByVal bforview As Boolean, ByVal slayertype As String)
        Dim lgu, ug As New ELayerGroup
        Dim dlu As EDatalayer
        Dim alr As New EALists, apr As EAList
        Dim rklst As New ERacks, rk As ERack
        Dim ulr As New EUnassignedLayers
        Dim tid As Integer, tgu As Integer, i As Integer, plst As EPadList
        Dim ext As ERect
        Dim spt0, spt1 As DPoint
        Dim pth As String = MDL_GetMaoShapeFolder()
        spt0 = New DPoint
        spt1 = New DPoint

        tid = 0

        ug.Text = "all"
        lgu.Text = _slg
        dlu = lgu.Layer(1)
        ' The layer's tool list number indexes both the drill rack list and the aperture list.
        tgu = dlu.ToolListNum
        GCBUNITS = _Dlg.Unit


        Select Case slayertype
            Case "drill"
                rk = rklst(tgu)
                tid = GetHoleCode(rk, _Dlg.HoleSize)
            Case "map"
                apr = alr(tgu)
                apr.AddAper(apr.NApers)
                apr.Aper(apr.NApers).SetNonCustom(GCB_APER_TYPE.RoundAper, _Dlg.HoleSize, _Dlg.HoleSize)
                tid = apr.NApers
            Case "inn"
                apr = alr(tgu)
                ' On a negative layer the custom shape is flashed once at the origin on a
                ' temporary unassigned layer sharing the tool list. Its extents are measured in
                ' unit mode 2, and a rectangle 100 larger each way is added, e.g. a 400 by 200
                ' shape gives 500 by 300. The trial pad is deleted, the temporary layer unloaded,
                ' and the rectangle becomes the tool.
                If dlu.Polarity = GCB_LAYER_POLARITY.NegativeLayer Then
                    ug.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditOff)
                    ulr.AddNewUnassignedLayer()
                    Dim dlt As EDatalayer = ulr(1)
                    dlt.SetToolList(GCB_TOOL_LIST_TYPE.AperList, tgu, GCB_TOO_FEW_TOOLS_ACTION.AddTools)
                    dlt.EditStatus = GCB_LAYER_EDIT_STATUS.EditNew
                    dlu = lgu.Layer(1)
                    apr.AddAper(apr.NApers)
                    apr.Aper(apr.NApers).SetCustom(GCB_APER_TYPE.CustomApertype, pth & _Dlg.CapName)
                    dlt.PadAperNum = apr.NApers
                    GCBUNITS = 2
                    dlt.CreatePad(0, 0, 0)
                    ext = dlt.GetLayerExtents
                    apr.AddAper(apr.NApers)
                    apr.Aper(apr.NApers).SetNonCustom(GCB_APER_TYPE.Rectangular, ext.xMax - ext.xMin + 100, ext.yMax - ext.yMin + 100)
                    GCBUNITS = _Dlg.Unit
                    GF.MarkAll()
                    If GF.GCBNumMarked <> 0 Then
                        GF.DeleteToBuffer()
                    End If
                    tid = apr.NApers
                    dlt.Unload(True)
                    dlu = lgu.Layer(1)
                Else
                    apr.AddAper(apr.NApers)
                    apr.Aper(apr.NApers).SetCustom(GCB_APER_TYPE.CustomApertype, pth & _Dlg.CapName)
                    tid = apr.NApers
                End If

        End Select
        ' tid 0 means no tool was resolved; a message naming the shape folder and file is shown
        ' and nothing is drawn.
        If tid = 0 Then
            MsgBox("找不到所需要的形狀檔 ! " & vbLf & "目標路徑：" & pth & vbLf & "形狀檔案：" & _Dlg.CapName, MsgBoxStyle.Exclamation, "Message")
            Exit Sub
        End If

        GCBUNITS = _Dlg.Unit
        If bforview = False Then
            ug.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditOff)
        End If
        dlu.EditStatus = GCB_LAYER_EDIT_STATUS.EditNew
        dlu.PadAperNum = tid

        ' DistMode 0 insets the corners from the bed extents, e.g. bed x 0..600 with DistX 10
        ' gives x 10 and 590. Otherwise the corners lie outside the panel rectangle 0..px, 0..py
        ' by DistX and DistY.
        If _Dlg.DistMode = 0 Then
            spt0.x = EBedExtents.xMin + _Dlg.DistX
            spt0.y = EBedExtents.yMin + _Dlg.DistY
            spt1.x = EBedExtents.xMax - _Dlg.DistX
            spt1.y = EBedExtents.yMax - _Dlg.DistY
        Else
            spt0.x = 0 - _Dlg.DistX
            spt0.y = 0 - _Dlg.DistY
            spt1.x = DLGV_JobInfo.px.Value + _Dlg.DistX
            spt1.y = DLGV_JobInfo.py.Value + _Dlg.DistY
        End If

        dlu.CreatePad(spt0.x, spt0.y, 0)
        dlu.CreatePad(spt1.x, spt0.y, 0)
        dlu.CreatePad(spt1.x, spt1.y, 0)
        dlu.CreatePad(spt0.x, spt1.y, 0)
        ' CountX and CountY include the corners, so only values above 2 add pads. Interior pads
        ' are spaced evenly: x 10..590 with CountX 5 gives a step of 145 and pads at 155, 300 and
        ' 445 on both the bottom and top edges.
        If _Dlg.CountX > 2 Then
            Dim dst As Double = (spt1.x - spt0.x) / (_Dlg.CountX - 1)
            Dim stx, sty As Double
            For i = 1 To _Dlg.CountX - 2 Step 1

                stx = spt0.x + dst * i
                dlu.CreatePad(stx, spt0.y, 0)
                dlu.CreatePad(stx, spt1.y, 0)

            Next
        End If
        If _Dlg.CountY > 2 Then
            Dim dst As Double = (spt1.y - spt0.y) / (_Dlg.CountY - 1)
            Dim stx, sty As Double
            For i = 1 To _Dlg.CountY - 2 Step 1
                sty = spt0.y + dst * i
                dlu.CreatePad(spt0.x, sty, 0)
                dlu.CreatePad(spt1.x, sty, 0)

            Next
        End If
        ' Marked pads are numbered mao1, mao2, ... in pad-list order and unmarked.
        Dim pvcnt As Integer = 0
        plst = dlu.CreatePadList
        Do While plst.Next = True
            If plst.IsMarked = True Then
                pvcnt = pvcnt + 1
                plst.AddPointAttributes()
                plst.SetPointUserAttribute("AUTOPANEL", "mao" & pvcnt)
                plst.IsMarked = False
            End If
        Loop

    End Sub
    ''' <summary>
    ''' Returns the 1-based rack index whose diameter equals dsize, adding a drill if none does, and
    ''' renumbers every TCode to match its index. A new drill is inserted before the first larger
    ''' diameter, with the search starting at index 2 when drill 1 uses spindle 1 so that drill
    ''' stays first. If nothing is larger, the new drill is appended. For diameters 1.0, 2.0, 3.0
    ''' and dsize 2.5, the new drill lands at index 3 and the old 3.0 becomes index 4.
    ''' </summary>
    Private Function GetHoleCode(ByRef rk As ERack, ByVal dsize As Double)
        Dim tcd, i As Integer
        Dim dia As New EDistance
        Dim st As Integer
        dia.Value = dsize
        tcd = 0
        If rk.NDrills <> 0 Then
            For i = 1 To rk.NDrills Step 1
                If rk.Drill(i).Diam.Value = dsize Then
                    tcd = i
                    Exit For
                End If
            Next
        End If
        If tcd = 0 And rk.NDrills > 0 Then
            If rk.Drill(1).Spindle = 1 Then
                st = 2
            Else
                st = 1
            End If
            If st <= rk.NDrills Then
                For i = st To rk.NDrills Step 1
                    If rk.Drill(i).Diam.Value > dsize Then
                        rk.AddDrill(i - 1)
                        rk.Drill(i).Diam = dia
                        rk.Drill(i).IsPlated = False
                        rk.Drill(i).Spindle = 1
                        rk.Drill(i).Feed = dia
                        tcd = i
                        Exit For
                    End If
                Next
            End If
        End If
        If tcd = 0 Then
            rk.AddDrill(rk.NDrills)
            rk.Drill(rk.NDrills).Diam = dia
            rk.Drill(rk.NDrills).IsPlated = False
            rk.Drill(rk.NDrills).Spindle = 1
            rk.Drill(rk.NDrills).Feed = dia
            tcd = rk.NDrills
        End If
        For i = 1 To rk.NDrills Step 1
            rk.Drill(i).TCode = i
        Next
        Return tcd
    End Function

#End Region

End Class
