''' <summary>
''' Writes an area value as text on each top and bottom signal layer of the panel. Act picks a
''' placement point with the same side formulas as ClsAct_CreateCheckLine, then for each such layer
''' asks Cls_ScriptTools.CalcArea for the area of "drills,P&lt;i&gt;". The text is created on a
''' temporary layer and centred on the point. It is then moved into PNL-COMP, else PNL-BED, and a
''' PNL-BED layer is created when neither exists. The target is renamed by its polarity, each new
''' item is tagged with an AUTOPANEL attribute, and any exception ends the run with a message.
''' </summary>
Public Class ClsAct_CreateCuArea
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


    Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)

        Dim lgr As New WeldeNor.ELayerGroup
        Dim tmplgr As New WeldeNor.ELayerGroup
        Dim dly, tmpdly As WeldeNor.EDatalayer
        Dim alists As New WeldeNor.EALists
        Dim ualys As New WeldeNor.EUnassignedLayers
        Dim palys As New WeldeNor.EPhysicalLayers
        Dim paly As WeldeNor.EPhysicalLayer
        Dim spt As New WeldeNor.EPoint
        Dim tmpd As New WeldeNor.EDistance
        Dim tmpd2 As New WeldeNor.EDistance
        Dim tmpd3 As New WeldeNor.EDistance
        Dim i, j, cdn, hdn, sdn As Integer
        Dim capf, stxt, cunitname As String
        Dim cunit As Integer
        Dim pltxt As WeldeNor.EPadList
        Dim xo, yo, stunit, stratio, stlineratio, strotate As Double
        Dim layext As WeldeNor.ERect
        Dim gcufont As WeldeNor.GCB_FONT
        gcufont = Nothing

        Dim sct As New Cls_ScriptTools

        capf = MDL_GetManualAtbName("cuarea")
        Dim beng As Boolean
        beng = _bEng

        Try
            If bforview Then
                spt.X.Value = WeldeNor.EBedExtents.xMin + (WeldeNor.EBedExtents.xMax - WeldeNor.EBedExtents.xMin) / 2.0#
                spt.Y.Value = WeldeNor.EBedExtents.yMin + (WeldeNor.EBedExtents.yMax - WeldeNor.EBedExtents.yMin) / 2.0#
            Else
                If bautomode Then
                    WeldeNor.Globals.GCBUNITS = DLGV_CuArea.LocUnit
                    Select Case DLGV_CuArea.Side
                        ' E.g. px 500 with LocRatioX 0.5 and LocRatioY 5 on Soldering_Side gives
                        ' (250, -5); an unmatched side leaves the point at its default.
                        Case CLS_Side.Soldering_Side : spt.X.Value = (DLGV_JobInfo.px.Value * DLGV_CuArea.LocRatioX) : spt.Y.Value = (0.0# - DLGV_CuArea.LocRatioY)
                        Case CLS_Side.Opposite_Soldering_Side : spt.X.Value = (DLGV_JobInfo.px.Value + DLGV_CuArea.LocRatioX) : spt.Y.Value = (DLGV_JobInfo.py.Value * DLGV_CuArea.LocRatioY)
                        Case CLS_Side.Solder_Mask_Side : spt.X.Value = (DLGV_JobInfo.px.Value * DLGV_CuArea.LocRatioX) : spt.Y.Value = (DLGV_JobInfo.py.Value + DLGV_CuArea.LocRatioY)
                        Case CLS_Side.Opposite_Solder_Mask_Side : spt.X.Value = (0.0# - DLGV_CuArea.LocRatioX) : spt.Y.Value = (DLGV_JobInfo.py.Value * DLGV_CuArea.LocRatioY)
                        Case Else
                    End Select
                Else
                    WeldeNor.Globals.GCBUNITS = WeldeNor.GCB_UNITS.GCB_MM
                    spt.X.Value = WeldeNor.Gf.CursorAbsX
                    spt.Y.Value = WeldeNor.Gf.CursorAbsY
                    ' Storing the side lets the text rotation below use it.
                    DLGV_CuArea.Side = MDL_GetManualCreationSide()
                End If
            End If

            ' Unmarking everything first leaves only the new text marked for OffsetMarked and the
            ' pad-list loop.
            lgr.Text = "all"

            lgr.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_UNMARKED)

            tmplgr.Text = MDL_CreateTempViewULayer()

            '获取单位
            cunit = DLGV_CuArea.CUnit
            ' CUnit is also made the current unit. A value of 0 selects square inches with sizes
            ' 0.1 and 0.01; anything else selects square millimetres with 2.54 and 0.254, the same
            ' sizes scaled by 25.4.
            WeldeNor.Globals.GCBUNITS = cunit
            If cunit = 0 Then
                cunitname = "Sq/IN"
                stunit = 0.1
                stratio = 0.01
            Else
                cunitname = "Sq/MM"
                stunit = 2.54
                stratio = 0.254
            End If
            '文字类型变化
            gcufont = Nothing
            stlineratio = 0.6
            '文字旋转角度
            Select Case DLGV_CuArea.Side
                ' Opposite sides rotate the text 90 or 270 degrees; any other side keeps 0.
                Case CLS_Side.Opposite_Soldering_Side : strotate = 90.0#
                Case CLS_Side.Opposite_Solder_Mask_Side : strotate = 270.0#
                Case Else : strotate = 0.0#
            End Select

            '循环所有层次,为面积标签创建PAD
            For i = 1 To palys.NLayers
                paly = palys(i)
                If (paly.LayerType = WeldeNor.GCB_PHYSLAYER_TYPE.GCB_LAYER_SIGNAL) AndAlso (paly.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Or paly.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCB_SIDE_BOTTOM) Then
                    cdn = 0
                    hdn = 0
                    sdn = 0
                    ' With no Exit For, the last PNL-COMP and last PNL-BED win; PNL-COMP is
                    ' preferred below.
                    For j = 1 To paly.NDataLayers
                        dly = paly.GetNthDataLayer(j)
                        If UCase(dly.Name) = "PNL-COMP" Then
                            cdn = j
                        ElseIf UCase(dly.Name) = "PNL-BED" Then
                            hdn = j
                        End If
                    Next j

                    '放置面积标签的层次
                    If cdn <> 0 Then
                        sdn = cdn
                    Else
                        sdn = hdn
                    End If

                    '如果没有完整的层次
                    If sdn = 0 Then
                        ' With neither layer present, a new data layer is inserted first, named
                        ' PNL-BED and used at index 1; cdn and hdn are both 0 here, so no stored
                        ' index is shifted.
                        paly.AddNewDataLayerAfterNth(0)
                        dly = paly.GetNthDataLayer(1)
                        dly.Name = "PNL-BED"
                        sdn = 1
                    End If

                    '计算面积
                    stxt = CStr(sct.CalcArea("drills,P" + CStr(i))) + cunitname

                    tmpdly = tmplgr(1)
                    tmpdly.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_EDITABLE
                    'CuArea标签方向
                    tmpdly.CreateText(stxt, spt.X, spt.Y, New WeldeNor.EDistance(stunit), strotate, paly.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCB_SIDE_BOTTOM, gcufont, False, New WeldeNor.EDistance(stratio), stlineratio, 1.0#)

                    ' Each earlier text left the scratch layer through DeleteToBuffer, so these
                    ' extents are those of this text alone and their centre is the text centre.
                    layext = tmpdly.GetLayerExtents
                    xo = layext.xMin + (layext.xMax - layext.xMin) / 2.0#
                    yo = layext.yMin + (layext.yMax - layext.yMin) / 2.0#

                    WeldeNor.Gf.OffsetMarked(New WeldeNor.EDistance(spt.X.Value - xo), New WeldeNor.EDistance(spt.Y.Value - yo))

                    '拷贝Pad到面积标签所在层次
                    dly = paly.GetNthDataLayer(sdn)
                    ' The buffer is inserted into the target without offset, so the text keeps the
                    ' position just set.
                    WeldeNor.Gf.DeleteToBuffer()
                    WeldeNor.Gf.InsertBufferTo(dly.LayerGroupText, True, New WeldeNor.EDistance(0.0#), New WeldeNor.EDistance(0.0#), False, False, False)
                    ' The target is renamed by polarity, so a newly made PNL-BED on a positive
                    ' layer becomes PNL-COMP.
                    If dly.Polarity = WeldeNor.GCB_LAYER_POLARITY.GCB_POS Then
                        dly.Name = "PNL-COMP"
                    Else
                        dly.Name = "PNL-BED"
                    End If

                    '为新生成的Pad填写属性
                    pltxt = dly.CreatePadList
                    Do While pltxt.Next
                        If pltxt.IsMarked() Then
                            pltxt.AddPointAttributes()

                            pltxt.SetPointUserAttribute("AUTOPANEL", capf)
                            pltxt.IsMarked = False
                        End If
                    Loop
                    ' Unmarking the layer and the scratch group keeps this selection from reaching
                    ' the next layer.
                    lgr.Text = "P" + CStr(i) + "," + tmplgr.Text
                    lgr.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDITSTATUS_UNMARKED)
                End If
            Next i

            '删除临时视图层
            tmpdly = tmplgr(1)
            alists(tmpdly.ToolListNum).Compress()
            tmpdly.Unload(True)
        Catch ex As Exception
            ' Any failure, including in CalcArea or a layer edit, stops the remaining layers and
            ' only shows this message.
            MsgBox("Exception during Calculate Area !" + vbLf + "Description : " + ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

End Class
