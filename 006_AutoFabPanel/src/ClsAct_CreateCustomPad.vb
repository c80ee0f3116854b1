''' <summary>
''' Places custom pad number ino, drawn from a shape file, on the panel layers picked by the dialog
''' entry and run flags. Act passes the flags to MDL_SetLayerRunSituation and takes the target point
''' from the side formulas in automatic mode or from the cursor in manual mode. It then scans every
''' physical layer for a target data layer chosen by layer kind. For each layer with a target, the
''' pad is built afresh on a temporary layer, rotated, possibly mirrored, recentred on the point,
''' moved into the target and tagged with an AUTOPANEL attribute. On Opposite_Soldering_Side layers
''' that also hold PNL-COMP, a crosshair pad is added there, and the temporary layer is unloaded at
''' the end.
''' </summary>
Public Class ClsAct_CreateCustomPad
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
    ''' ino indexes DLGV_CTPad for every setting used here and also forms the attribute name, e.g.
    ''' ino 2 reads "CustomPad2".
    ''' </summary>
    Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean, ByVal ino As Integer)
        Dim lgrs As New WeldeNor.ELayerGroup
        Dim lgr As New WeldeNor.ELayerGroup
        Dim ijs As Boolean, itg As Boolean, ibg As Boolean, imk As Boolean, ibt As Boolean, ibd As Boolean
        Dim dlb, plg, tmpdly As WeldeNor.EDatalayer
        Dim alists As New WeldeNor.EALists
        Dim ualys As New WeldeNor.EUnassignedLayers
        Dim tmplgr As WeldeNor.EAList
        Dim palys As New WeldeNor.EPhysicalLayers
        Dim paly As WeldeNor.EPhysicalLayer
        Dim cpt As New WeldeNor.EPoint
        Dim i, j, cdn, bdn, cpdn As Integer
        Dim plstr, capf As String
        Dim pll As WeldeNor.EPadList
        Dim lrox, lroy As Double
        Dim layr As WeldeNor.ERect
        Dim cpw, cph As New WeldeNor.EDistance

        capf = MDL_GetManualAtbName("CustomPad" + CStr(ino))
        '设定自动/人工运行层次
        Call MDL_SetLayerRunSituation(bautomode, ijs, itg, ibg, imk, ibt, ibd, Strings_ItemKind.CustomPad, ino)
        '自动
        If bautomode Then
            ' E.g. px 500, py 400, LocRatioX 0.5 and LocRatioY 5 on Solder_Mask_Side give (250,
            ' 405); an unmatched side leaves the point at its default.
            WeldeNor.Globals.GCBUNITS = DLGV_CTPad(ino).LocUnit
            '获取坐标
            Select Case DLGV_CTPad(ino).Side
                Case CLS_Side.Soldering_Side : cpt.X.Value = DLGV_JobInfo.px.Value * DLGV_CTPad(ino).LocRatioX : cpt.Y.Value = 0.0# - DLGV_CTPad(ino).LocRatioY
                Case CLS_Side.Opposite_Soldering_Side : cpt.X.Value = DLGV_JobInfo.px.Value + DLGV_CTPad(ino).LocRatioX : cpt.Y.Value = DLGV_JobInfo.py.Value * DLGV_CTPad(ino).LocRatioY
                Case CLS_Side.Solder_Mask_Side : cpt.X.Value = DLGV_JobInfo.px.Value * DLGV_CTPad(ino).LocRatioX : cpt.Y.Value = DLGV_JobInfo.py.Value + DLGV_CTPad(ino).LocRatioY
                Case CLS_Side.Opposite_Solder_Mask_Side : cpt.X.Value = 0.0# - DLGV_CTPad(ino).LocRatioX : cpt.Y.Value = DLGV_JobInfo.py.Value * DLGV_CTPad(ino).LocRatioY
                Case Else
            End Select
        Else '人工创建
            WeldeNor.Globals.GCBUNITS = WeldeNor.GCB_UNITS.GCB_MM
            '获取坐标/面号
            cpt.X.Value = WeldeNor.Gf.CursorAbsX
            cpt.Y.Value = WeldeNor.Gf.CursorAbsY
            ' The side is written back so the rotation and mirroring below use it.
            DLGV_CTPad(ino).Side = MDL_GetManualCreationSide()
        End If

        lgr.Text = "all"
        lgr.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_UNMARKED)
        ' lgr is reused: after unmarking every layer it names the temporary group whose first data
        ' layer serves as the scratch layer.
        lgr.Text = MDL_CreateTempViewULayer()

        '拼接Pad Shape 路径
        plstr = DLGV_CTPad(ino).Path + DLGV_CTPad(ino).CapName

        ' cpdn counts every layer whose side matches Opposite_Soldering_Side, even ones whose
        ' flags skip them, so the mirroring parity runs across all of them.
        cpdn = 0
        '循环所有层次,为check label 标签创建PAD
        For i = 1 To palys.NLayers
            paly = palys(i)
            cdn = 0
            bdn = 0
            ' Marks are cleared per layer so only this pass's pad is marked.
            WeldeNor.Gf.Unmark()
            ' A layer named MAP uses the first data layer whose name starts with PNL, and only
            ' when ijs and ChkMap are both set.
            If UCase(paly.Name) = "MAP" Then
                '基板
                '且基板打勾,且基板内有压合打勾
                If ijs Then
                    If DLGV_CTPad(ino).ChkMap Then
                        For j = 1 To paly.NDataLayers
                            dlb = paly.GetNthDataLayer(j)
                            If UCase(Left(dlb.Name, 3)) = "PNL" Then
                                cdn = j
                                Exit For
                            End If
                        Next j
                    End If
                End If
            Else
                '判断图层类型
                Select Case paly.LayerType
                    Case WeldeNor.GCB_PHYSLAYER_TYPE.GCB_LAYER_SIGNAL
                        '复层并且有插件层是否打勾,或有焊接层面是否打勾,或有阻焊是否打勾,或有印刷面是否打勾
                        If paly.Side = CLS_Side.Opposite_Soldering_Side Then
                            cpdn = cpdn + 1
                            ' Here PNL-PIN becomes the target and PNL-COMP only the crosshair
                            ' layer bdn; the loop never exits early, so the last matches win.
                            If itg AndAlso DLGV_CTPad(ino).ChkInn Then
                                '内工艺边查找PNL-COMP,PINT
                                For j = 1 To paly.NDataLayers
                                    dlb = paly.GetNthDataLayer(j)
                                    If UCase(dlb.Name) = "PNL-COMP" Then
                                        bdn = j
                                    ElseIf UCase(dlb.Name) = "PNL-PIN" Then
                                        cdn = j
                                    End If
                                Next j
                            End If
                        Else
                            ' Other signal layers need ibg and ChkOut and use the first PNL-COMP.
                            If ibg AndAlso DLGV_CTPad(ino).ChkOut Then
                                '外工艺边
                                '复层焊接面 查找PNL-COMP
                                For j = 1 To paly.NDataLayers
                                    dlb = paly.GetNthDataLayer(j)
                                    If UCase(dlb.Name) = "PNL-COMP" Then
                                        cdn = j
                                        Exit For
                                    End If
                                Next j
                            End If

                        End If
                    Case WeldeNor.GCB_PHYSLAYER_TYPE.GCB_LAYER_SOLDERMASK
                        ' Solder mask layers use the first PNL-COMP, else the first PNL-BED.
                        If imk AndAlso DLGV_CTPad(ino).ChkMask Then
                            '阻焊 查找PNL-COMP ,PNL-BED
                            For j = 1 To paly.NDataLayers
                                dlb = paly.GetNthDataLayer(j)
                                If UCase(dlb.Name) = "PNL-COMP" Then
                                    cdn = j
                                    Exit For
                                End If
                            Next j
                            If cdn = 0 Then
                                '到BED上
                                For j = 1 To paly.NDataLayers
                                    dlb = paly.GetNthDataLayer(j)
                                    If UCase(dlb.Name) = "PNL-BED" Then
                                        cdn = j
                                        Exit For
                                    End If
                                Next j
                            End If
                        End If
                    Case WeldeNor.GCB_PHYSLAYER_TYPE.GCB_LAYER_SILKSCREEN
                        ' Silkscreen layers take only PNL-PIN; without it nothing is placed.
                        If ibt AndAlso DLGV_CTPad(ino).ChkSilk Then
                            '丝印 查找PNL-PIN
                            For j = 1 To paly.NDataLayers
                                dlb = paly.GetNthDataLayer(j)
                                If UCase(dlb.Name) = "PNL-PIN" Then
                                    cdn = j
                                    Exit For
                                End If
                            Next j
                        End If
                    Case WeldeNor.GCB_PHYSLAYER_TYPE.GCB_LAYER_VCUT
                        ' VCUT layers fall back like solder mask, except that the PNL-BED search
                        ' keeps the last match.
                        If ibd AndAlso DLGV_CTPad(ino).ChkSai Then
                            '锣带 查找PNL-COMP
                            For j = 1 To paly.NDataLayers
                                dlb = paly.GetNthDataLayer(j)
                                If UCase(dlb.Name) = "PNL-COMP" Then
                                    cdn = j
                                    Exit For
                                End If
                            Next j
                            If cdn = 0 Then
                                '到BED上
                                For j = 1 To paly.NDataLayers
                                    dlb = paly.GetNthDataLayer(j)
                                    If UCase(dlb.Name) = "PNL-BED" Then
                                        cdn = j
                                    End If
                                Next j
                            End If
                        End If
                End Select
            End If

            '放置标签的层次
            If cdn <> 0 Then
                ' The pad is rebuilt at the target point for each layer because the previous one
                ' was moved out of the scratch layer through DeleteToBuffer.
                plg = lgr(1)
                '通过工具列表,创建shape
                tmplgr = alists(plg.ToolListNum)
                ' AddAper(NApers) appends an aperture at index NApers, which becomes a custom
                ' flash from plstr and the layer's pad aperture.
                tmplgr.AddAper(tmplgr.NApers)
                tmplgr(tmplgr.NApers).SetCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_FLASH_USHAPE_BYUSER, plstr)
                plg.PadAperNum = tmplgr.NApers
                plg.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_EDITABLE
                plg.CreatePad(cpt.X, cpt.Y, 0)

                WeldeNor.Globals.GCBUNITS = WeldeNor.GCB_UNITS.GCB_MM
                '旋转自定义PAD
                Select Case DLGV_CTPad(ino).Side
                    ' Rotation turns about the target point: 90 degrees for
                    ' Opposite_Soldering_Side, 270 for Opposite_Solder_Mask_Side.
                    Case CLS_Side.Opposite_Soldering_Side : WeldeNor.Gf.Rotate(cpt.X.Value, cpt.Y.Value, 90.0#, False)
                    Case CLS_Side.Opposite_Solder_Mask_Side : WeldeNor.Gf.Rotate(cpt.X.Value, cpt.Y.Value, 270.0#, False)
                    Case Else
                End Select
                ' On Opposite_Soldering_Side layers mirroring happens only when cpdn is even (the
                ' 2nd, 4th, ...); on bottom layers it always happens. Soldering and solder mask
                ' sides mirror in X about cpt.X, the opposite sides in Y about cpt.Y.
                If paly.Side = CLS_Side.Opposite_Soldering_Side Then
                    If cpdn Mod 2 = 0 Then
                        Select Case DLGV_CTPad(ino).Side
                            Case CLS_Side.Soldering_Side, CLS_Side.Solder_Mask_Side : WeldeNor.Gf.MirrorXMarked(cpt.X, True)
                            Case CLS_Side.Opposite_Soldering_Side, CLS_Side.Opposite_Solder_Mask_Side : WeldeNor.Gf.MirrorYMarked(cpt.Y, True)
                            Case Else
                        End Select
                    End If
                ElseIf paly.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCB_SIDE_BOTTOM Then
                    Select Case DLGV_CTPad(ino).Side
                        Case CLS_Side.Soldering_Side, CLS_Side.Solder_Mask_Side : WeldeNor.Gf.MirrorXMarked(cpt.X, True)
                        Case CLS_Side.Opposite_Soldering_Side, CLS_Side.Opposite_Solder_Mask_Side : WeldeNor.Gf.MirrorYMarked(cpt.Y, True)
                        Case Else
                    End Select
                End If
                ' Extents after rotation and mirroring give the centre; shifting by target minus
                ' centre, e.g. centre x 240 to target 250 gives +10, puts the pad's centre back on
                ' the point.
                layr = plg.GetLayerExtents
                cpw.Value = layr.xMax - layr.xMin
                cph.Value = layr.yMax - layr.yMin
                lrox = layr.xMin + (layr.xMax - layr.xMin) / 2.0#
                lroy = layr.yMin + (layr.yMax - layr.yMin) / 2.0#
                '移动到放置的坐标
                WeldeNor.Gf.OffsetMarked(New WeldeNor.EDistance(cpt.X.Value - lrox), New WeldeNor.EDistance(cpt.Y.Value - lroy))

                '将所有对象全选
                WeldeNor.Gf.MarkAll(plg.LayerGroupText)
                '放置Pad到目标层次
                WeldeNor.Gf.DeleteToBuffer()
                ' The buffer goes into the chosen data layer without offset, so the pad keeps the
                ' recentred position.
                dlb = paly.GetNthDataLayer(cdn)
                WeldeNor.Gf.InsertBufferTo(dlb.LayerGroupText, True, New WeldeNor.EDistance(0.0#), New WeldeNor.EDistance(0.0#), False, False, False)

                ' Marked pads on the target are the inserted ones; each gets AUTOPANEL = capf and
                ' is unmarked so later passes skip it.
                pll = dlb.CreatePadList

                Do While pll.Next
                    If pll.IsMarked() Then
                        pll.AddPointAttributes()
                        pll.SetPointUserAttribute("AUTOPANEL", capf)
                        pll.IsMarked = False
                    End If
                Loop
                '只有在目标层次的单端和双端不一样的时候,才需要生成临时Pad
                If cdn <> bdn Then
                    ' bdn is set only on Opposite_Soldering_Side layers. The crosshair there is 50
                    ' larger than the pad's extents in each direction, e.g. 20 x 10 becomes 70 x
                    ' 60, and is centred on the target point.
                    If bdn <> 0 Then
                        tmpdly = paly.GetNthDataLayer(bdn)
                        tmplgr = alists(tmpdly.ToolListNum)
                        tmplgr.AddAper(tmplgr.NApers)
                        tmplgr(tmplgr.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_FLASH_AUTO_CROSSHAIR, layr.xMax - layr.xMin + 50.0#, layr.yMax - layr.yMin + 50.0#)
                        tmpdly.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_EDITABLE
                        tmpdly.PadAperNum = tmplgr.NApers
                        tmpdly.CreatePad(cpt.X, cpt.Y, 0)

                        pll = tmpdly.CreatePadList

                        Do While pll.Next
                            If pll.IsMarked() Then
                                pll.AddPointAttributes()
                                pll.SetPointUserAttribute("AUTOPANEL", capf)
                                pll.IsMarked = False
                            End If
                        Loop
                    End If
                End If

                ' Unmarking the layer and U.1 keeps this pass's marks from reaching the next
                ' layer.
                lgrs.Text = "P" + CStr(i) + ",U.1"
                lgrs.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_UNMARKED)
            End If
        Next i
        '删除临时视图层
        plg = lgr(1)
        ' After the loop the scratch layer's tool list is compressed and the layer unloaded.
        alists(plg.ToolListNum).Compress()
        plg.Unload(True)
    End Sub
End Class
