' Places a text string on each physical layer that the panel dialog enables, then moves it onto a
' chosen data layer of that layer. Act first fixes an anchor point: the bed centre for preview, a
' side-based position from the font dialog in auto mode, or the cursor otherwise. For each
' physical layer it then picks a destination data layer index by name and layer kind. The text is
' drawn in a temporary view layer, mirrored where needed, centred on the anchor, cut to the buffer
' and pasted into the destination, and each new item is tagged with an AUTOPANEL attribute. After
' the loop, the temporary layer's aperture list is compressed and the layer is unloaded.
Option Explicit On
Imports WeldeNor

Public Class ClsAct_CreateFont2

    Private _bEng As Boolean
    Private _slg As String

    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal Value As Boolean)
            _bEng = Value
        End Set
    End Property

    Public WriteOnly Property RunLayer() As String
        Set(ByVal Value As String)
            _slg = Value
        End Set
    End Property

    ''' <summary>
    ''' 執行新增字元 
    ''' </summary>
    ''' <param name="bforview">指示是否執行預覽</param>
    ''' <param name="bautomode">指示是否按照正常的排版規則自動排入</param>
    ''' <remarks></remarks>
    Public Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)
        Dim ls As New ELayerGroup
        Dim lsaft As New ELayerGroup
        Dim lsfnt As New ELayerGroup
        Dim dl, dlaft, dlfnt As EDatalayer
        Dim invsidecount As Integer
        Dim tmplist As New EALists
        Dim unusetmplist As New EUnassignedLayers
        Dim unusedatalist As List(Of EDatalayer)
        Dim eal As EAList
        Dim pls As New EPhysicalLayers
        Dim pl As EPhysicalLayer
        Dim fpt As New EPoint
        Dim i, j, k, rslt As Integer
        Dim lname, rvalue As String
        Dim pdl As EPadList
        Dim xmin, xmax, ymin, ymax, dx, dy, mx, my As Double
        Dim rect As ERect
        Dim fheight As New EDistance
        Dim xwidth As New EDistance
        Dim yheight As New EDistance
        Dim lthick As Double
        Dim ttp As GCB_FONT
        '決定是否執行的.u為map的.v為inner.w為outter.x為Mask.y為silk.z為sai
        Dim u, v, w, x, y, z As Boolean
        ttp = Nothing
        ' The returned name becomes the AUTOPANEL attribute value on every item this call tags.
        lname = MdlMain.MDL_GetManualAtbName("Text2")
        '決定置中點
        If bforview Then
            ' Preview anchors the text on the bed centre; for example, bed x from 0 to 600 gives 0
            ' + 600 / 2 = 300.
            fpt.X.Value = EBedExtents.xMin + (EBedExtents.xMax - EBedExtents.xMin) / 2
            fpt.Y.Value = EBedExtents.yMin + (EBedExtents.yMax - EBedExtents.yMin) / 2
        Else
            '這邊決定要不要放的問題
            MdlMain.MDL_SetLayerRunSituation(bautomode, u, v, w, x, y, z, Strings_ItemKind.Font2, 0)

            If bautomode Then
                '自動   
                GCBUNITS = DLGV_Font2.LocUnit
                ' Auto placement puts the anchor beyond the panel edge named by Side: 1 at
                ' negative y, 2 past x = px, 3 past y = py, 4 at negative x. The ratio scales the
                ' position along that edge, and the other value is the distance from it. For Side
                ' 1 with px 500, LocRatioX 0.4 and LocRatioY 10, the anchor is (200, -10). A Side
                ' outside 1 to 4 leaves the anchor at its initial point.
                With DLGV_Font2
                    Select Case .Side
                        Case 1
                            fpt.x.Value = (DLGV_JobInfo.px.Value * .LocRatioX)
                            fpt.y.Value = 0 - .LocRatioY
                        Case 2
                            fpt.x.Value = DLGV_JobInfo.px.Value + .LocRatioX
                            fpt.y.Value = (DLGV_JobInfo.py.Value * .LocRatioY)
                        Case 3
                            fpt.x.Value = (DLGV_JobInfo.px.Value * .LocRatioX)
                            fpt.y.Value = DLGV_JobInfo.py.Value + .LocRatioY
                        Case 4
                            fpt.x.Value = 0 - .LocRatioX
                            fpt.y.Value = (DLGV_JobInfo.py.Value * .LocRatioY)
                    End Select
                End With
            Else
                ' Manual placement takes the cursor position in unit setting 2 and stores the side
                ' returned here, which later sets the text angle and mirror axis.
                GCBUNITS = 2
                fpt.X.Value = CursorAbsX()
                fpt.Y.Value = CursorAbsY()
                DLGV_Font2.Side = MdlMain.MDL_GetManualCreationSide()
            End If
        End If
        '========
        lsaft.Text = "all"
        ' Every layer is taken out of editing first, so that only the temporary text layer becomes
        ' current during text creation.
        lsaft.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LES_NONE_LAYER)

        ' The first data layer of this temporary group receives every text before it is moved, and
        ' it is unloaded after the loop.
        lsfnt.Text = MdlMain.MDL_CreateTempViewULayer()

        'Loop through the boardside and datalayer
        For j = 1 To pls.NLayers
            ' k is the destination data layer index within this physical layer, and rslt is the
            ' index of a comp layer that may receive a backing pad. Both are reset for each layer,
            ' and 0 means none was found. Unmark clears marks so the later marked-item steps start
            ' from an empty selection.
            pl = pls(j)
            k = 0
            rslt = 0
            'Determine the layer round by map or mask or silk or sai or inner or outer
            Unmark()

            ' The MAP layer is matched by name before its type is checked, so it never reaches the
            ' type cases; its destination is the first data layer whose name starts with PNL.
            If UCase(pl.Name) = "MAP" Then
                '如果是map層，則只有"pnl"字首的才要
                If u Then
                    With DLGV_Font2
                        If .ChkMap Then
                            For i = 1 To pl.NDataLayers
                                dlfnt = pl.GetNthDataLayer(i)  'find MAP layer
                                If UCase(Left(dlfnt.Name, 3)) = "PNL" Then
                                    k = i
                                    Exit For
                                End If
                            Next
                        End If
                    End With
                End If


            Else
                Select Case pl.LayerType
                    Case GCB_PHYSLAYER_TYPE.GCB_PLT_ELECTRICAL
                        ' Top-side electrical layers take the inner branch: PNL-PIN is the
                        ' destination, and PNL-COMP, if present, is kept in rslt for a square pad
                        ' under the text. With no Exit For, the last match wins for both names.
                        If pl.Side = GCB_PHYSLAYER_SIDE.GCB_PLS_TOP Then
                            If v Then
                                With DLGV_Font2
                                    If .ChkInn Then
                                        For i = 1 To pl.NDataLayers
                                            dlfnt = pl.GetNthDataLayer(i)
                                            Select Case UCase(dlfnt.Name)
                                                Case "PNL-COMP" : rslt = i
                                                Case "PNL-PIN" : k = i
                                            End Select
                                        Next
                                    End If
                                End With
                            End If
                        Else
                            If w Then
                                With DLGV_Font2
                                    If .ChkOut Then
                                        k = 0
                                        ' Other electrical layers take the outer branch, where
                                        ' PNL-BED only decides which search follows. If a bed is
                                        ' found, the first PNL-COMP becomes the destination, and k
                                        ' keeps the bed index when no comp layer exists. Without a
                                        ' bed, the first PNL-PIN is used.
                                        For i = pl.NDataLayers To 1 Step -1
                                            dlfnt = pl.GetNthDataLayer(i)
                                            If UCase(dlfnt.Name) = "PNL-BED" Then
                                                k = i
                                                Exit For
                                            End If
                                        Next

                                        '只要有bed時，則找comp，沒有bed時則找pin
                                        If k > 0 Then
                                            For i = 1 To pl.NDataLayers
                                                dlfnt = pl.GetNthDataLayer(i)
                                                If UCase(dlfnt.Name) = "PNL-COMP" Then
                                                    k = i
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            For i = 1 To pl.NDataLayers
                                                dlfnt = pl.GetNthDataLayer(i)
                                                If UCase(dlfnt.Name) = "PNL-PIN" Then
                                                    k = i
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End With
                            End If
                        End If
                    Case GCB_PHYSLAYER_TYPE.GCB_PLT_SOLDER_MASK
                        If x Then
                            With DLGV_Font2
                                If .ChkMask Then
                                    For i = 1 To pl.NDataLayers
                                        dlfnt = pl.GetNthDataLayer(i)
                                        If UCase(dlfnt.Name) = "PNL-COMP" Then
                                            k = i
                                            Exit For
                                        End If
                                    Next
                                    ' When no PNL-COMP exists, the last PNL-BED is taken, since
                                    ' this loop does not stop at the first match.
                                    If k = 0 Then
                                        For i = 1 To pl.NDataLayers
                                            dlfnt = pl.GetNthDataLayer(i)
                                            If UCase(dlfnt.Name) = "PNL-BED" Then
                                                k = i
                                            End If
                                        Next
                                    End If
                                End If
                            End With
                        End If
                    Case GCB_PHYSLAYER_TYPE.GCB_PLT_SILK_SCREEN
                        If y Then
                            With DLGV_Font2
                                If .ChkSilk Then
                                    ' Silk uses the last PNL-PIN on the layer, because the loop
                                    ' never exits early.
                                    For i = 1 To pl.NDataLayers
                                        dlfnt = pl.GetNthDataLayer(i)
                                        If UCase(dlfnt.Name) = "PNL-PIN" Then
                                            k = i
                                        End If
                                    Next
                                End If
                            End With
                        End If
                    Case GCB_PHYSLAYER_TYPE.GCB_PLT_EXTERNAL
                        If z Then
                            With DLGV_Font2
                                If .ChkSai Then

                                    For i = 1 To pl.NDataLayers
                                        dlfnt = pl.GetNthDataLayer(i)
                                        If UCase(dlfnt.Name) = "PNL-COMP" Then
                                            k = i
                                            Exit For
                                        End If
                                    Next
                                    ' This is the same fallback as the mask case: the first
                                    ' PNL-COMP, otherwise the last PNL-BED.
                                    If k = 0 Then
                                        For i = 1 To pl.NDataLayers
                                            dlfnt = pl.GetNthDataLayer(i)
                                            If UCase(dlfnt.Name) = "PNL-BED" Then
                                                k = i
                                            End If
                                        Next
                                    End If
                                End If
                            End With
                        End If
                End Select
            End If
            '=========
            If k <> 0 Then
                'Giving the font value
                If UCase(pl.Name) = "MAP" Then
                    ' MAP layers use MapValue whatever their type. Electrical layers split into
                    ' inner (top side) and outer, and any other type gets an empty string.
                    rvalue = DLGV_Font2.MapValue
                Else
                    Select Case pl.LayerType
                        Case GCB_PHYSLAYER_TYPE.GCB_PLT_ELECTRICAL
                            'inner
                            If pl.Side = GCB_PHYSLAYER_SIDE.GCB_PLS_TOP Then
                                ' invsidecount counts only inner layers that found a destination,
                                ' in loop order. A single inner value is reused for all of them;
                                ' otherwise the nth such layer takes InnValue(n - 1), so the list
                                ' needs at least as many entries as matched inner layers.
                                invsidecount += 1
                                If DLGV_Font2.InnValue.Count = 1 Then
                                    rvalue = DLGV_Font2.InnValue(0)
                                Else
                                    rvalue = DLGV_Font2.InnValue(invsidecount - 1)
                                End If
                            Else
                                rvalue = DLGV_Font2.OutValue
                            End If

                        Case GCB_PHYSLAYER_TYPE.GCB_PLT_SOLDER_MASK
                            rvalue = DLGV_Font2.MaskValue
                        Case GCB_PHYSLAYER_TYPE.GCB_PLT_SILK_SCREEN
                            rvalue = DLGV_Font2.SilkValue
                        Case GCB_PHYSLAYER_TYPE.GCB_PLT_EXTERNAL
                            rvalue = DLGV_Font2.SaiValue
                        Case Else
                            rvalue = ""
                    End Select
                End If

                ' fontType 0 to 2 picks the font and stroke thickness: 0.5 for standard and 0.8
                ' for both upper-case styles. Any other value leaves ttp as Nothing and lthick at
                ' its earlier value, which is 0 on the first layer.
                Select Case DLGV_Font2.fontType
                    Case 0
                        ttp = GCB_FONT.GCB_FT_STANDARD
                        lthick = 0.5
                    Case 1
                        ttp = GCB_FONT.GCB_FT_UPPER_CASE
                        lthick = 0.8
                    Case 2
                        ttp = GCB_FONT.GCB_FT_UPPER_VARIABLE
                        lthick = 0.8
                End Select

                '-----------------------
                dlfnt = lsfnt(1)
                ' The temporary layer is made current so that CreateText draws there; the unit
                ' setting switches to 2 before the height is read.
                dlfnt.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LES_CURRENT_LAYER
                GCBUNITS = 2
                fheight.value = DLGV_Font2.fontHeight
                Dim angle As Double
                ' Sides 2 and 4 run the text vertically, at 90 and 270 degrees, while sides 1 and
                ' 3 keep it horizontal.
                If DLGV_Font2.Side = 2 Then
                    angle = 90
                ElseIf DLGV_Font2.Side = 4 Then
                    angle = 270
                Else
                    angle = 0
                End If

                ' The text is created at the anchor, but the extent-based offset below is what
                ' actually centres it there.
                dlfnt.CreateText(rvalue, fpt.x, fpt.y, fheight, angle, False, ttp, False, _
                        New EDistance(12.0#), lthick, 1.0#)

                ' Inner layers are mirrored on every second counted layer (2nd, 4th, and so on),
                ' and bottom layers are always mirrored. Sides 1 and 3 use MirrorXMarked at the
                ' anchor x, and sides 2 and 4 use MirrorYMarked at the anchor y.
                If pl.Side = GCB_PHYSLAYER_SIDE.GCB_PLS_TOP AndAlso pl.LayerType = GCB_PHYSLAYER_TYPE.GCB_PLT_ELECTRICAL Then '只要是內層都需要鏡射
                    If invsidecount Mod 2 = 0 Then '都是雙數才需鏡射
                        Select Case DLGV_Font2.Side
                            Case 1, 3
                                MirrorXMarked(fpt.x, True)
                            Case 2, 4
                                MirrorYMarked(fpt.y, True)
                        End Select
                    End If
                ElseIf pl.Side = GCB_PHYSLAYER_SIDE.GCB_PLS_BOTTOM Then
                    Select Case DLGV_Font2.Side
                        Case 1, 3
                            MirrorXMarked(fpt.x, True)
                        Case 2, 4
                            MirrorYMarked(fpt.y, True)
                    End Select
                End If

                ' After MarkAll, the temporary layer's extents give the text size and centre; xmin
                ' and ymin hold the centre, not the minimum. For example, extents x 10 to 30 give
                ' centre 20, so an anchor x of 100 yields mx = 80, which moves the text centre
                ' onto the anchor.
                MarkAll()
                rect = dlfnt.GetLayerExtents
                xwidth.value = rect.xMax - rect.xMin
                yheight.value = rect.yMax - rect.yMin
                xmin = rect.xMin + (rect.xMax - rect.xMin) / 2
                ymin = rect.yMin + (rect.yMax - rect.yMin) / 2

                mx = fpt.x.Value - xmin
                my = fpt.y.Value - ymin

                OffsetMarked(New EDistance(mx), New EDistance(my))

                'after the layer pattern for a while,then we delete这是重点喔,前面用到的只是假的喔
                dlaft = pl.GetNthDataLayer(k)
                ' The marked text is cut to the buffer and pasted with zero offset into the
                ' destination layer's group, so the temporary layer only ever holds it briefly.
                DeleteToBuffer()
                InsertBufferTo(dlaft.LayerGroupText, True, New EDistance(0), New EDistance(0), False, False, False)

                ' Each marked pad in the destination gets the AUTOPANEL attribute and is unmarked,
                ' so a pass over a later layer does not tag it again.
                pdl = dlaft.CreatePadList
                Do While pdl.Next
                    If pdl.IsMarked Then
                        pdl.AddPointAttributes()
                        pdl.SetPointUserAttribute("AUTOPANEL", lname)
                        pdl.IsMarked = False
                    End If
                Loop

                ' Only inner layers set rslt, and a pad is added only when the comp layer differs
                ' from the destination. It is a square aperture 50 larger than the text in each
                ' direction, so text 120 by 30 gives 170 by 80, placed once at the anchor on the
                ' comp layer and tagged like the text.
                If rslt <> k AndAlso rslt <> 0 Then
                    dlfnt = pl.GetNthDataLayer(rslt)
                    eal = tmplist(dlfnt.ToolListNum)
                    eal.AddAper(eal.NApers)

                    eal(eal.NApers).SetNonCustom( _
                           GCB_APER_TYPE.GCB_AT_SQUARE, xwidth.value + 50, yheight.value + 50)
                    dlfnt.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LES_CURRENT_LAYER

                    dlfnt.PadAperNum = eal.NApers
                    dlfnt.CreatePad(fpt.X, fpt.Y, 0)
                    pdl = dlfnt.CreatePadList
                    Do While pdl.Next
                        If pdl.IsMarked Then
                            pdl.AddPointAttributes()
                            pdl.SetPointUserAttribute("AUTOPANEL", lname)
                            pdl.IsMarked = False
                        End If
                    Loop

                End If

                '最後把曾經跑過的那層變成unselect,
                ls.Text = "P" + CStr(j) + ",U.1"

                ' Unselect
                ls.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LES_NONE_LAYER)
            End If
        Next
        '最後把所有動到的墊板刪掉,不要亂設阿
        dlfnt = lsfnt(1)
        ' Runs once after the loop: the temporary layer's aperture list, which holds no backing
        ' pads since those go to comp layers, is compressed, and then the temporary layer is
        ' unloaded.
        tmplist(dlfnt.ToolListNum).Compress()
        dlfnt.Unload(True)
    End Sub


End Class
