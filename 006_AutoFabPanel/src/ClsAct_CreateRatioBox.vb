' Places a scale-ratio box, which is a custom-shape pad with "X:" and "Y:" text beside it. It
' either draws a single preview on the run layer or copies the box onto matching panel data layers
' of each physical layer. Callers set IsEngLang and RunLayer before calling Act. Act takes the box
' position from the bed centre, from the DLGV_Ratio side and ratio settings, or from the cursor.
' For real runs, each box is drawn on a temporary unassigned layer and rotated and mirrored there.
' It is then moved through the buffer onto the target data layer and tagged with an AUTOPANEL
' point attribute, and the temporary layer is unloaded at the end.
Imports WeldeNor
Imports WeldeNor.Globals

Public Class ClsAct_CreateRatioBox

    ''' <summary>
    ''' Chooses between the English scalebox shape file and the other one; set through IsEngLang.
    ''' </summary>
    Dim _bEng As Boolean
    ''' <summary>
    ''' Layer group text that the preview box is drawn on; it is only read when Act runs with
    ''' bforview set.
    ''' </summary>
    Dim _slg As String
    Public WriteOnly Property IsEngLang As Boolean
        Set(value As Boolean)
            _bEng = value
        End Set
    End Property
    Public WriteOnly Property RunLayer As String
        Set(value As String)
            _slg = value
        End Set
    End Property
    ''' <summary>
    ''' bforview draws one preview and returns early; otherwise bautomode selects dialog-driven
    ''' placement over cursor placement. The layer flags below are given values only through the
    ''' MDL_SetLayerRunSituation call, which preview mode skips.
    ''' </summary>
    Public Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)
        ' Counts the inner signal layers that actually received a box, so that alternate ones can
        ' be mirrored.
        Dim Layernumforinn As Integer
        Dim bMap, bInner, bSurface, bMask, bSilk, bSai As Boolean
        Dim lgTempInn As WeldeNor.ELayerGroup = New WeldeNor.ELayerGroup
        Dim lg As WeldeNor.ELayerGroup = New WeldeNor.ELayerGroup
        Dim dl As WeldeNor.EDatalayer
        Dim dltemp As WeldeNor.EDatalayer
        Dim dlAddcompfornotinnLayer As WeldeNor.EDatalayer
        Dim eals As WeldeNor.EALists = New WeldeNor.EALists
        Dim eal As WeldeNor.EAList
        Dim ul As WeldeNor.EUnassignedLayers = New WeldeNor.EUnassignedLayers
        Dim pls As WeldeNor.EPhysicalLayers = New WeldeNor.EPhysicalLayers
        Dim pl As WeldeNor.EPhysicalLayer
        Dim pta As WeldeNor.EPoint = New WeldeNor.EPoint
        Dim ptb As WeldeNor.EPoint = New WeldeNor.EPoint
        Dim ptc As WeldeNor.EPoint = New WeldeNor.EPoint
        ' countMap holds the index of the target data layer on the current physical layer (0 means
        ' none); Addcompfornotinnlayercount holds the index of an inner layer's PNL-COMP layer.
        Dim i, n, countMap, Addcompfornotinnlayercount As Integer
        Dim sx, sy As String
        Dim skind As String = MDL_GetManualAtbName("ratio")
        Dim rregion1 As WeldeNor.ERect
        Dim padlist As WeldeNor.EPadList
        If bforview Then
            ' Preview puts the box at the centre of the bed extents.
            pta.x.Value = WeldeNor.EBedExtents.xMin + ((WeldeNor.EBedExtents.xMax - WeldeNor.EBedExtents.xMin) / 2)
            pta.y.Value = WeldeNor.EBedExtents.yMin + ((WeldeNor.EBedExtents.yMax - WeldeNor.EBedExtents.yMin) / 2)
        Else
            MDL_SetLayerRunSituation(bautomode, bMap, bInner, bSurface, bMask, bSilk, bSai, Strings_ItemKind.LayerRatio, 0)
            If bautomode Then
                GCBUNITS = DLGV_Ratio.LocUnit
                ' Side picks the panel edge: sides 1 and 3 scale px by LocRatioX and sit LocRatioY
                ' below y=0 or above py; sides 2 and 4 scale py by LocRatioY and sit LocRatioX
                ' right of px or left of x=0. For example, side 1 with px 400, LocRatioX 0.5 and
                ' LocRatioY 10 gives (200, -10).
                Select Case DLGV_Ratio.Side
                    Case 1
                        pta.x.Value = (DLGV_JobInfo.px.Value * DLGV_Ratio.LocRatioX)
                        pta.y.Value = -1 * DLGV_Ratio.LocRatioY
                    Case 2
                        pta.x.Value = DLGV_JobInfo.px.Value + DLGV_Ratio.LocRatioX
                        pta.y.Value = (DLGV_JobInfo.py.Value * DLGV_Ratio.LocRatioY)
                    Case 3
                        pta.x.Value = (DLGV_JobInfo.px.Value * DLGV_Ratio.LocRatioX)
                        pta.y.Value = DLGV_JobInfo.py.Value + DLGV_Ratio.LocRatioY
                    Case 4
                        pta.x.Value = -1 * DLGV_Ratio.LocRatioX
                        pta.y.Value = (DLGV_JobInfo.py.Value * DLGV_Ratio.LocRatioY)
                End Select
            Else
                ' Manual placement uses the cursor position and asks for the side, which later
                ' drives rotation and mirroring.
                GCBUNITS = 2
                pta.x.Value = WeldeNor.Gf.CursorAbsX
                pta.y.Value = WeldeNor.Gf.CursorAbsY
                DLGV_Ratio.Side = MDL_GetManualCreationSide()
            End If
        End If
            ' Everything below, including the fixed text offsets and sizes, is expressed with
            ' GCBUNITS set to 2.
            If GCBUNITS <> 2 Then
                GCBUNITS = 2
            End If
            ' Text anchors sit left of and below the pad; see GetXpoint and GetYpoint.
            ptb = GetXpoint(pta)
            ptc = GetYpoint(pta)
            If bforview Then
                lg.Text = _slg
                dl = lg.Layers(1)
                ' A new aperture is appended to the layer's tool list, loaded with the
                ' language-specific scalebox shape file and made the current pad aperture.
                eal = eals(dl.ToolListNum)

                eal.AddAper(eal.NApers)
                If Not _bEng Then
                    eal.Apers(eal.NApers).SetCustom(GCB_APER_TYPE.GCB_AT_CUSTOM_FILE, MDL_GetManualItemShapeFolder() + "scalebox_chn.cap")
                Else
                    eal.Apers(eal.NApers).SetCustom(GCB_APER_TYPE.GCB_AT_CUSTOM_FILE, MDL_GetManualItemShapeFolder() + "scalebox_eng.cap")
                End If

                dl.PadAperNum = eal.NApers
                dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LES_UNLOCKED
                dl.CreatePad(pta.x, pta.y, 0)

                GCBUNITS = 2
                ' Preview shows a ratio of 1 on both axes, formatted like the real values.
                sx = "1"
                sx = FormatRatioValue(sx)
                sy = sx

                dl.CreateText("X:" & sx, ptb.x, ptb.y, New WeldeNor.EDistance(120), 0, False, GCB_FONT.GCB_F_Default, False, New WeldeNor.EDistance(12), 0.5, 1.0)
                dl.CreateText("Y:" & sy, ptc.x, ptc.y, New WeldeNor.EDistance(120), 0, False, GCB_FONT.GCB_F_Default, False, New WeldeNor.EDistance(12), 0.5, 1.0)
                ' Clears the marks on the new preview items so that later marked-item operations
                ' do not act on them.
                Gf.Unmark()

                Exit Sub
            End If
            ' Creates a scratch unassigned layer; each box is built there first, so that rotation,
            ' mirroring and MarkAll touch only that box.
            ul.AddNewUnassignedLayer(0)
            lgTempInn.Text = ul.UnassignedLayers(1).LayerGroupText

            ' Each physical layer is handled on its own; its counters and marks are reset first.
            For n = 1 To pls.NLayers
                pl = pls.Layers(n)
                countMap = 0
                Addcompfornotinnlayercount = 0
                Gf.Unmark()
                ' On the MAP layer, the first data layer whose name starts with PNL is the target.
                If UCase(pl.Name) = "MAP" Then
                    If bMap Then
                        If DLGV_Ratio.ChkMap Then
                            For i = 1 To pl.NDataLayers
                                dltemp = pl.GetNthDataLayer(i)
                                If UCase(Left(dltemp.Name, 3)) = "PNL" Then
                                    countMap = i : Exit For
                                End If
                            Next
                        End If
                    End If
                Else
                    Select Case pl.LayerType
                        Case GCB_PHYSLAYER_TYPE.GCB_PT_SIGNAL
                            If pl.Side = GCB_PHYSLAYER_SIDE.GCB_PS_INNER Then
                                If bInner Then
                                    If DLGV_Ratio.ChkInn Then
                                        ' This loop does not stop early, so if names repeat, the
                                        ' last PNL-PIN becomes the target and the last PNL-COMP is
                                        ' kept for the extra square pad.
                                        For i = 1 To pl.NDataLayers
                                            dltemp = pl.GetNthDataLayer(i)
                                            If UCase(dltemp.Name) = "PNL-COMP" Then
                                                Addcompfornotinnlayercount = i
                                            ElseIf UCase(dltemp.Name) = "PNL-PIN" Then
                                                countMap = i
                                            End If
                                        Next  'i
                                    End If
                                End If
                            Else
                                If bSurface Then
                                    If DLGV_Ratio.ChkOut Then
                                        ' Outer signal layers take their first PNL-COMP layer.
                                        For i = 1 To pl.NDataLayers
                                            dltemp = pl.GetNthDataLayer(i)
                                            If UCase(dltemp.Name) = "PNL-COMP" Then
                                                countMap = i : Exit For
                                            End If
                                        Next  'i
                                    End If
                                End If
                            End If

                        Case GCB_PHYSLAYER_TYPE.GCB_PT_DRILL_CONTACT
                            If bMask Then
                                If DLGV_Ratio.ChkMask Then
                                    For i = 1 To pl.NDataLayers
                                        dltemp = pl.GetNthDataLayer(i)
                                        If UCase(dltemp.Name) = "PNL-COMP" Then
                                            countMap = i : Exit For
                                        End If
                                    Next  'i

                                    ' Mask layers fall back to PNL-BED only when no PNL-COMP
                                    ' exists.
                                    If countMap = 0 Then
                                        For i = 1 To pl.NDataLayers
                                            dltemp = pl.GetNthDataLayer(i)
                                            If UCase(dltemp.Name) = "PNL-BED" Then
                                                countMap = i : Exit For
                                            End If
                                        Next  'i
                                    End If
                                End If
                            End If
                        Case GCB_PHYSLAYER_TYPE.GCB_PT_SILKSCREEN_SMT
                            If bSilk Then
                                If DLGV_Ratio.ChkSilk Then
                                    For i = 1 To pl.NDataLayers
                                        dltemp = pl.GetNthDataLayer(i)
                                        If UCase(dltemp.Name) = "PNL-PIN" Then
                                            countMap = i : Exit For
                                        End If
                                    Next  'i
                                End If
                            End If

                        Case GCB_PHYSLAYER_TYPE.GCB_PT_OTHER
                            If bSai Then
                                If DLGV_Ratio.ChkSai Then
                                    For i = 1 To pl.NDataLayers
                                        dltemp = pl.GetNthDataLayer(i)
                                        If UCase(dltemp.Name) = "PNL-COMP" Then
                                            countMap = i : Exit For
                                        End If
                                    Next  'i

                                    ' Same fallback as for mask layers, but without Exit For, so
                                    ' the last PNL-BED wins.
                                    If countMap = 0 Then
                                        For i = 1 To pl.NDataLayers
                                            dltemp = pl.GetNthDataLayer(i)
                                            If UCase(dltemp.Name) = "PNL-BED" Then
                                                countMap = i
                                            End If
                                        Next 'i
                                    End If
                                End If
                            End If
                    End Select
                End If

                ' Layers with no target data layer get no box.
                If countMap <> 0 Then
                    If UCase(pl.Name) = "MAP" Then
                        sx = DLGV_Ratio.MapX
                        sy = DLGV_Ratio.MapY
                    Else
                        Select Case pl.LayerType
                            Case GCB_PHYSLAYER_TYPE.GCB_PT_SIGNAL
                                If pl.Side = GCB_PHYSLAYER_SIDE.GCB_PS_INNER Then
                                    ' Counted only here, so inner layers without a target do not
                                    ' shift the odd/even order used for mirroring.
                                    Layernumforinn = Layernumforinn + 1
                                    sx = DLGV_Ratio.InnX
                                    sy = DLGV_Ratio.InnY
                                Else
                                    sx = DLGV_Ratio.OutX
                                    sy = DLGV_Ratio.OutY
                                End If
                            Case GCB_PHYSLAYER_TYPE.GCB_PT_DRILL_CONTACT
                                sx = DLGV_Ratio.MaskX
                                sy = DLGV_Ratio.MaskY
                            Case GCB_PHYSLAYER_TYPE.GCB_PT_SILKSCREEN_SMT
                                sx = DLGV_Ratio.SilkX
                                sy = DLGV_Ratio.SilkY
                            Case GCB_PHYSLAYER_TYPE.GCB_PT_OTHER
                                sx = DLGV_Ratio.SaiX
                                sy = DLGV_Ratio.SaiY
                            ' Any other layer type keeps countMap at 0 above, so this branch only
                            ' supplies a numeric fallback.
                            Case Else
                                sx = "0"
                                sy = sx
                        End Select
                    End If
                    ' Dialog strings become numbers with five decimals; a non-numeric string makes
                    ' FormatNumber throw.
                    sx = FormatRatioValue(sx)
                    sy = FormatRatioValue(sy)

                    ' The box is drawn on the scratch layer with a fresh custom aperture, the same
                    ' way as in preview.
                    dltemp = lgTempInn.Layers(1)
                    eal = eals(dltemp.ToolListNum)
                    eal.AddAper(eal.NApers)
                    If Not _bEng Then
                        eal.Apers(eal.NApers).SetCustom(GCB_APER_TYPE.GCB_AT_CUSTOM_FILE, MDL_GetManualItemShapeFolder() + "scalebox_chn.cap")
                    Else
                        eal.Apers(eal.NApers).SetCustom(GCB_APER_TYPE.GCB_AT_CUSTOM_FILE, MDL_GetManualItemShapeFolder() + "scalebox_eng.cap")
                    End If

                    dltemp.PadAperNum = eal.NApers
                    dltemp.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LES_UNLOCKED
                    dltemp.CreatePad(pta.x, pta.y, 0)

                    GCBUNITS = 2
                    dltemp.CreateText("X:" & sx, ptb.x, ptb.y, New WeldeNor.EDistance(120), 0, False, GCB_FONT.GCB_F_Default, False, New WeldeNor.EDistance(12), 0.5, 1.0)
                    dltemp.CreateText("Y:" & sy, ptc.x, ptc.y, New WeldeNor.EDistance(120), 0, False, GCB_FONT.GCB_F_Default, False, New WeldeNor.EDistance(12), 0.5, 1.0)

                    '*******************************************************************************
                    'Rotate item
                    '*******************************************************************************
                    Select Case DLGV_Ratio.Side
                        Case 2
                            ' Sides 2 and 4 turn the box by 90 and 270 degrees about the pad
                            ' centre; sides 1 and 3 are left unrotated.
                            Gf.Rotate(pta.x.Value, pta.y.Value, 90, False)
                        Case 4
                            Gf.Rotate(pta.x.Value, pta.y.Value, 270, False)
                    End Select

                    ' Bottom layers are always mirrored, and inner layers every second time
                    ' (Layernumforinn 2, 4, ...). The mirror is about pta.x for sides 1 and 3 and
                    ' about pta.y for sides 2 and 4.
                    If pl.Side = GCB_PHYSLAYER_SIDE.GCB_PS_INNER Then
                        If Layernumforinn Mod 2 = 0 Then
                            Select Case DLGV_Ratio.Side
                                Case 1, 3
                                    Gf.MirrorXMarked(pta.x, True)
                                Case 2, 4
                                    Gf.MirrorYMarked(pta.y, True)
                            End Select
                        End If
                    ElseIf pl.Side = GCB_PHYSLAYER_SIDE.GCB_PS_BOTTOM Then
                        Select Case DLGV_Ratio.Side
                            Case 1, 3
                                Gf.MirrorXMarked(pta.x, True)
                            Case 2, 4
                                Gf.MirrorYMarked(pta.y, True)
                        End Select
                    End If

                    ' Extents are read before the scratch layer is emptied; they size the square
                    ' pad added to PNL-COMP below.
                    rregion1 = dltemp.GetLayerExtents

                    ' Marking everything and deleting to the buffer moves the whole box off the
                    ' scratch layer; the box is then inserted with zero offset into the target
                    ' data layer.
                    Gf.MarkAll()
                    Gf.DeleteToBuffer()
                    dl = pl.GetNthDataLayer(countMap)
                    Gf.InsertBufferTo(dl.LayerGroupText, True, New EDistance(0), New EDistance(0), False, False, False)

                    ' Pads still marked after the insert are tagged with the ratio kind and
                    ' unmarked, so the next layer's pass does not pick them up again.
                    padlist = dl.CreatePadList()
                    Do While padlist.Next()
                        If padlist.IsMarked() Then
                            padlist.AddPointAttributes()
                            padlist.SetPointUserAttribute("AUTOPANEL", skind)
                            padlist.IsMarked = 0
                        End If
                    Loop

                    ' Inner layers with a separate PNL-COMP layer also get a plain square pad at
                    ' pta, 50 larger than the box extents on each axis; a box 300 by 200 gives a
                    ' 350 by 250 square.
                    If Addcompfornotinnlayercount <> countMap AndAlso Addcompfornotinnlayercount <> 0 Then
                        dlAddcompfornotinnLayer = pl.GetNthDataLayer(Addcompfornotinnlayercount)
                        eal = eals(dlAddcompfornotinnLayer.ToolListNum)
                        eal.AddAper(eal.NApers)
                        eal.Apers(eal.NApers).SetNonCustom(GCB_APER_TYPE.GCB_AT_SQUARE,
                                           rregion1.xMax - rregion1.xMin + 50, rregion1.yMax - rregion1.yMin + 50)

                        dlAddcompfornotinnLayer.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LES_UNLOCKED
                        dlAddcompfornotinnLayer.PadAperNum = eal.NApers
                        dlAddcompfornotinnLayer.CreatePad(pta.x, pta.y, 0)
                        padlist = dlAddcompfornotinnLayer.CreatePadList()
                        Do While padlist.Next()
                            If padlist.IsMarked() Then
                                padlist.AddPointAttributes()
                                padlist.SetPointUserAttribute("AUTOPANEL", skind)
                                padlist.IsMarked = 0
                            End If
                        Loop
                    End If
                    ' Selects the group "P<n>,U.1" (for example "P3,U.1" for the third physical
                    ' layer) and locks it.
                    lg.Text = "P" & n & ",U." & 1
                    lg.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LES_LOCKED)
                End If
            Next

            ' After all layers, the scratch layer's tool list is compressed and the layer is
            ' unloaded.
            dltemp = lgTempInn.Layers(1)
            eals(dltemp.ToolListNum).Compress()
            dltemp.Unload(True)
    End Sub
    ''' <summary>
    ''' VB FormatNumber with five decimals, so "1" becomes 1.00000 with a point separator; grouping
    ''' and separators follow the current culture.
    ''' </summary>
    Private Function FormatRatioValue(ByVal stext As String) As String
        Return FormatNumber(stext, 5)
    End Function
    ''' <summary>
    ''' Anchor for the X text, 155 left of and 14 below the pad; pta (1000, 500) gives (845, 486).
    ''' Returns a new point and leaves pt unchanged.
    ''' </summary>
    Private Function GetXpoint(ByRef pt As EPoint) As EPoint
        GetXpoint = New EPoint
        GetXpoint.x.Value = pt.x.Value - 155
        GetXpoint.y.Value = pt.y.Value - 14
    End Function
    ''' <summary>
    ''' Anchor for the Y text, 132 lower than the X text; pta (1000, 500) gives (845, 354).
    ''' </summary>
    Private Function GetYpoint(ByRef pt As EPoint) As EPoint
        GetYpoint = New EPoint
        GetYpoint.x.Value = pt.x.Value - 155
        GetYpoint.y.Value = pt.y.Value - 146
    End Function
End Class
