''' <summary>
''' Places a marker built from a user shape file onto the panel's signal layers. Act first checks
''' that the shape file exists, then picks a target point: the bed centre for preview, a
''' side-dependent formula over the job size in automatic mode, or the cursor in manual mode. One
''' pad is made from the shape on a temporary layer, rotated for the opposite sides and shifted so
''' its extents centre lands on the point. That pad is then copied into a PNL-PIN or PNL-BED data
''' layer of each qualifying signal layer, with a crosshair pad added on PNL-COMP where one exists.
''' Each new pad is tagged with an AUTOPANEL attribute, and the temporary layer is unloaded at the
''' end.
''' </summary>
Public Class ClsAct_CreateCheckLine
    Dim _bEng As Boolean
    Dim _slg As String

    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal theb As Boolean)
            _bEng = theb
        End Set
    End Property
    Public WriteOnly Property RunLayer() As String
        Set(ByVal thes As String)
            _slg = thes
        End Set
    End Property

    ''' <summary>
    ''' bforview takes precedence over bautomode. In preview the auto/manual branch is skipped, so
    ''' ijs and ijo keep their default False and the layer loop below skips every layer: only the
    ''' temporary pad is built, then unloaded.
    ''' </summary>
    Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)
        Dim ijs, ijo As Boolean
        Dim lgrs As New WeldeNor.ELayerGroup
        Dim tmplgr As New WeldeNor.ELayerGroup
        Dim lgr As New WeldeNor.ELayerGroup
        Dim dlb, tmpdly, hdldly As WeldeNor.EDatalayer
        Dim alists As New WeldeNor.EALists
        Dim tmpal As WeldeNor.EAList
        Dim palys As New WeldeNor.EPhysicalLayers
        Dim paly As WeldeNor.EPhysicalLayer
        Dim cpt As New WeldeNor.EPoint
        Dim tmpd As New WeldeNor.EDistance
        Dim i, j, cdn, Pdn, cpdn As Integer
        Dim capf, plstr As String
        Dim pll As WeldeNor.EPadList
        Dim lrox, lroy As Double
        Dim layr As WeldeNor.ERect
        Dim cpw, cph As New WeldeNor.EDistance

        ' The shape path is checked before anything is created, so a missing file leaves the job
        ' untouched.
        plstr = MDL_GetCheckLineShapeFolder() + DLGV_CHeckLine.Shape
        '查看文件是否存在
        If Not System.IO.File.Exists(plstr) Then
            MsgBox(MDL_GetProgramString("msg_checkline_filenotexists") + vbLf + MDL_GetProgramString(CLS_Strings.str_CurRunItem) + MDL_GetProgramString(Strings_ItemKind.CheckLine) + vbLf + MDL_GetProgramString("str_capfile") + DLGV_CHeckLine.Shape, MsgBoxStyle.Critical, "Message")
            Exit Sub
        End If

        '获取属性名称
        capf = MDL_GetManualAtbName("checkline")

        If bforview Then
            ' Centre of the bed extents, e.g. xMin 0 and xMax 600 give X = 300.
            cpt.X.Value = WeldeNor.EBedExtents.xMin + (WeldeNor.EBedExtents.xMax - WeldeNor.EBedExtents.xMin) / 2.0#
            cpt.Y.Value = WeldeNor.EBedExtents.yMin + (WeldeNor.EBedExtents.yMax - WeldeNor.EBedExtents.yMin) / 2.0#
        Else
            '自动
            If bautomode Then
                ijs = DLGV_JobInfo.chkinn
                ijo = DLGV_JobInfo.chkout

                WeldeNor.Globals.GCBUNITS = DLGV_CHeckLine.LocUnit
                '获取坐标
                Select Case DLGV_CHeckLine.Side
                    ' LocRatioX and LocRatioY act as a fraction of the job size on some sides and
                    ' as an offset on others. With px 500, py 400, ratios 0.5 and 5,
                    ' Soldering_Side gives (250, -5) and Solder_Mask_Side gives (250, 405). An
                    ' unmatched side leaves the point at its default.
                    Case CLS_Side.Soldering_Side : cpt.X.Value = DLGV_JobInfo.px.Value * DLGV_CHeckLine.LocRatioX : cpt.Y.Value = 0.0# - DLGV_CHeckLine.LocRatioY
                    Case CLS_Side.Opposite_Soldering_Side : cpt.X.Value = DLGV_JobInfo.px.Value + DLGV_CHeckLine.LocRatioX : cpt.Y.Value = DLGV_JobInfo.py.Value * DLGV_CHeckLine.LocRatioY
                    Case CLS_Side.Solder_Mask_Side : cpt.X.Value = DLGV_JobInfo.px.Value * DLGV_CHeckLine.LocRatioX : cpt.Y.Value = DLGV_JobInfo.py.Value + DLGV_CHeckLine.LocRatioY
                    Case CLS_Side.Opposite_Solder_Mask_Side : cpt.X.Value = 0.0# - DLGV_CHeckLine.LocRatioX : cpt.Y.Value = DLGV_JobInfo.py.Value * DLGV_CHeckLine.LocRatioY
                    Case Else
                End Select
            Else
                '人工创建
                ijs = DLGV_CHeckLine.ChkInn
                ijo = DLGV_CHeckLine.ChkOut
                WeldeNor.Globals.GCBUNITS = WeldeNor.GCB_UNITS.GCB_MM
                '获取坐标/面号
                cpt.X.Value = WeldeNor.Gf.CursorAbsX
                cpt.Y.Value = WeldeNor.Gf.CursorAbsY
                ' The chosen side is written back so the rotation step below sees it.
                DLGV_CHeckLine.Side = MDL_GetManualCreationSide()
            End If
        End If

        ' Clearing marks on every layer first means the marked pads found later by the pad-list
        ' loops are only the ones this method creates.
        lgr.Text = "all"
        lgr.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_UNMARKED)

        ' The first data layer of the temporary group is the scratch layer where the shape pad is
        ' built once and reused for every target layer.
        tmplgr.Text = MDL_CreateTempViewULayer()
        tmpdly = tmplgr(1)
        tmpdly.Name = "temp-autopanel"

        '使用工具列表,创建Shape
        tmpal = alists(tmpdly.ToolListNum)
        ' AddAper(NApers) appends an aperture, which then sits at index NApers; it becomes a
        ' custom flash from the shape file and is selected as the pad aperture.
        tmpal.AddAper(tmpal.NApers)
        tmpal(tmpal.NApers).SetCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_FLASH_USHAPE_BYUSER, plstr)
        tmpdly.PadAperNum = tmpal.NApers

        tmpdly.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_EDITABLE
        ' The pad starts at the origin because the rotation below turns about (0, 0).
        tmpdly.CreatePad(New WeldeNor.EDistance(0.0#), New WeldeNor.EDistance(0.0#), 0)

        If DLGV_CHeckLine.Side = CLS_Side.Opposite_Soldering_Side Then
            '反面,旋转90
            WeldeNor.Gf.Rotate(0.0#, 0.0#, 90.0#, False)
        ElseIf DLGV_CHeckLine.Side = CLS_Side.Opposite_Solder_Mask_Side Then
            '反防焊,旋转270
            WeldeNor.Gf.Rotate(0.0#, 0.0#, 270.0#, False)
        End If

        ' Extents are read after rotation, so width, height and centre match the rotated shape;
        ' cpw and cph later size the crosshair.
        layr = tmpdly.GetLayerExtents

        cpw.Value = layr.xMax - layr.xMin
        cph.Value = layr.yMax - layr.yMin
        '将所有对象全选
        WeldeNor.Gf.MarkAll(tmpdly.LayerGroupText)
        '计算Pad的中心坐标
        lrox = layr.xMin + (layr.xMax - layr.xMin) / 2.0#
        ' The shift is the target minus the extents centre: x extents -10..30 give centre 10, so a
        ' target X of 250 moves the pad by 240.
        lroy = layr.yMin + (layr.yMax - layr.yMin) / 2.0#
        '移动到放置的坐标
        WeldeNor.Gf.OffsetMarked(New WeldeNor.EDistance(cpt.X.Value - lrox), New WeldeNor.EDistance(cpt.Y.Value - lroy))
        WeldeNor.Gf.Unmark()

        layr = tmpdly.GetLayerExtents

        lrox = layr.xMin + (layr.xMax - layr.xMin) / 2.0#

        ' cpdn counts layers whose side matches Opposite_Soldering_Side, so the mirroring below
        ' alternates: the first such layer is unmirrored, the second mirrored, and so on.
        cpdn = 0
        '循环所有层次,为Check Line  标签创建PAD
        For i = 1 To palys.NLayers
            paly = palys(i)
            If paly.LayerType = WeldeNor.GCB_PHYSLAYER_TYPE.GCB_LAYER_SIGNAL Then
                ''复层并且有插件层是否打勾,或有焊接层面是否打勾,或有阻焊是否打勾,或有印刷面是否打勾
                Select Case paly.Side
                    Case WeldeNor.GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP, WeldeNor.GCB_PHYSLAYER_SIDE.GCB_SIDE_BOTTOM
                        If Not ijo Then
                            Continue For
                        End If
                    Case CLS_Side.Opposite_Soldering_Side
                        If Not ijs Then
                            Continue For
                        End If
                    Case Else
                        Continue For
                End Select

                cdn = 0
                Pdn = 0
                WeldeNor.Gf.Unmark()
                ' Names are compared in upper case; with no Exit For, the last PNL-COMP and the
                ' last PNL-PIN win.
                For j = 1 To paly.NDataLayers
                    dlb = paly.GetNthDataLayer(j)
                    If UCase(dlb.Name) = "PNL-COMP" Then
                        cdn = j
                    ElseIf UCase(dlb.Name) = "PNL-PIN" Then
                        Pdn = j
                    End If
                Next j

                ' Without PNL-PIN the first PNL-BED is used; with neither, the layer gets nothing.
                If Pdn = 0 Then
                    For j = 1 To paly.NDataLayers
                        dlb = paly.GetNthDataLayer(j)
                        If UCase(dlb.Name) = "PNL-BED" Then
                            Pdn = j
                            Exit For
                        End If
                    Next j
                End If

                If Pdn = 0 Then Continue For

                '放置标签的层次
                If paly.Side = CLS_Side.Opposite_Soldering_Side Then
                    cpdn = cpdn + 1
                End If
                tmpdly = tmplgr(1)
                tmpdly.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_EDITABLE
                WeldeNor.Gf.MarkAll(tmplgr.Text)
                WeldeNor.Gf.CopyToBuffer()
                ' The scratch pad stays in place and is copied for each layer; the target text is
                ' P<layer>.<data layer>, e.g. layer 3 with PNL-PIN at position 2 gives "P3.2".
                WeldeNor.Gf.InsertBufferTo("P" + CStr(i) + "." + CStr(Pdn), True, New WeldeNor.EDistance(0.0#), New WeldeNor.EDistance(0.0#), False, False, False)

                If paly.Side = CLS_Side.Opposite_Soldering_Side Then
                    If cpdn Mod 2 = 0 Then
                        '判断是否为第奇数面
                        WeldeNor.Gf.MirrorXMarked(cpt.X, True)
                    End If
                ElseIf paly.Side = CLS_Side.Soldering_Side Then
                    ' Soldering_Side layers are always mirrored about the target X.
                    WeldeNor.Gf.MirrorXMarked(cpt.X, True)
                End If

                ' The pads still marked on the target are the copies just inserted; each gets
                ' AUTOPANEL = capf and is unmarked so a later pass does not tag it again.
                pll = paly.GetNthDataLayer(Pdn).CreatePadList

                Do While pll.Next
                    If pll.IsMarked() Then
                        pll.AddPointAttributes()
                        pll.SetPointUserAttribute("AUTOPANEL", capf)
                        pll.IsMarked = False
                    End If
                Loop

                WeldeNor.Globals.GCBUNITS = WeldeNor.GCB_UNITS.GCB_MM

                '放置Pad到目标层次
                If cdn <> 0 Then
                    hdldly = paly.GetNthDataLayer(cdn)
                    '通过工具列表,创建十字光标
                    tmpal = alists(hdldly.ToolListNum)
                    tmpal.AddAper(tmpal.NApers)
                    ' The crosshair aperture is 50 larger than the shape in each direction, e.g. a
                    ' 20 x 10 shape gives 70 x 60, and is centred on the target point.
                    tmpal(tmpal.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_FLASH_AUTO_CROSSHAIR, cpw.Value + 50.0#, cph.Value + 50.0#)
                    hdldly.PadAperNum = tmpal.NApers
                    hdldly.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_EDITABLE
                    hdldly.CreatePad(cpt.X, cpt.Y, 0)

                    pll = hdldly.CreatePadList

                    Do While pll.Next
                        If pll.IsMarked() Then
                            pll.AddPointAttributes()
                            pll.SetPointUserAttribute("AUTOPANEL", capf)
                            pll.IsMarked = False
                        End If
                    Loop
                End If
                ' Unmarking this layer and U.1 keeps this pass's selection from carrying into the
                ' next layer.
                lgr.Text = "P" + CStr(i) + ",U.1"
                lgr.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_UNMARKED)
            End If
        Next i

        tmpdly = tmplgr(1)
        ' The scratch layer's tool list is compressed before the layer is unloaded.
        alists(tmpdly.ToolListNum).Compress()
        tmpdly.Unload(True)
    End Sub

End Class
