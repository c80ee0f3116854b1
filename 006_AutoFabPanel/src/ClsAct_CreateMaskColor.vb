' Act writes a "COLOR : " label with the top or bottom mask colour onto each physical layer of
' type 4 that has a PNL-COMP or PNL-BED data layer. The label is first drawn on a temporary layer,
' mirrored for non-top sides, recentred on a chosen point, then cut and pasted into the target
' data layer. Pasted items and any enclosing map pad get an AUTOPANEL attribute with the manual
' attribute name. The centre point comes from the bed extents in view mode, from the job size and
' side ratios in auto mode, or from the cursor otherwise.
Imports WeldeNor
Imports System.Math

Public Class ClsAct_CreateMaskColor

#Region " CLASS MEMBERS AND READ/WRITE PROPERTIES"
    Private _bEng As Boolean

    Private _slg As String


    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property

    Public WriteOnly Property RunLayer() As String
        Set(ByVal value As String)
            _slg = value
        End Set
    End Property


#End Region

#Region "Public Method"
    Public Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)

        ' Controls whether data layers are searched at all; if it stays False, k stays 0 and no
        ' layer receives text.
        Dim bLayerSelect As Boolean

        Dim brdGrp As New ELayerGroup
        Dim sltGrp As New ELayerGroup
        Dim dstGrp As New ELayerGroup

        Dim stdLayer As EDatalayer
        Dim targetLayer As EDatalayer
        Dim mapLayer As EDatalayer

        Dim aperLists As New EALists
        Dim aperList As EAList

        Dim unassParam As New EUnassignedLayers

        Dim physL As New EPhysicalLayers
        Dim physL1 As EPhysicalLayer

        Dim cent As New EPoint

        Dim n As Integer
        Dim i As Integer
        Dim j, k, kmap As Integer

        Dim slayer As String
        Dim retstr As String

        Dim padlist2 As EPadList
        Dim orgx, orgy, twidth, px, py As Double
        Dim lrect As ERect
        Dim textheight As New EDistance
        Dim scopepadwidth As New EDistance
        Dim scopepadheight As New EDistance
        Dim tfont As GCB_FONT
        tfont = GCB_FONT.gFont_ARIAL


        ' Value written into every AUTOPANEL attribute this method creates.
        slayer = MDL_GetManualAtbName("maskcolor")

        If bforview Then
            cent.x.Value = EBedExtents.xMin + (EBedExtents.xMax - EBedExtents.xMin) / 2.0
            cent.y.Value = EBedExtents.yMin + (EBedExtents.yMax - EBedExtents.yMin) / 2.0
        Else

            If bautomode Then
                bLayerSelect = DLGV_JobInfo.chkmask
                GCBUNITS = DLGV_MaskColor.LocUnit
                ' Sides 1 and 3 scale px by LocRatioX and place y outside the panel, while 2 and 4
                ' place x outside and scale py. For example, with Side 2, px = 10 and LocRatioX =
                ' 0.5, cent.x = 10.5.
                Select Case DLGV_MaskColor.Side
                    Case 1
                        cent.x.Value = DLGV_JobInfo.px.Value * DLGV_MaskColor.LocRatioX
                        cent.y.Value = -DLGV_MaskColor.LocRatioY
                    Case 2
                        cent.x.Value = DLGV_JobInfo.px.Value + DLGV_MaskColor.LocRatioX
                        cent.y.Value = DLGV_JobInfo.py.Value * DLGV_MaskColor.LocRatioY
                    Case 3
                        cent.x.Value = DLGV_JobInfo.px.Value * DLGV_MaskColor.LocRatioX
                        cent.y.Value = DLGV_JobInfo.py.Value + DLGV_MaskColor.LocRatioY
                    Case 4
                        cent.x.Value = -DLGV_MaskColor.LocRatioX
                        cent.y.Value = DLGV_JobInfo.py.Value * DLGV_MaskColor.LocRatioY
                End Select
            Else
                bLayerSelect = True
                GCBUNITS = GCB_UNITS.gUNITS_INCHES
                cent.x.Value = CursorAbsX()
                cent.y.Value = CursorAbsY()
                ' Manual placement stores the side back into the dialog, because the rotation and
                ' mirroring below read DLGV_MaskColor.Side.
                DLGV_MaskColor.Side = MDL_GetManualCreationSide()
            End If
        End If

        ' Turns editing off on every layer, so new items land only on layers that are explicitly
        ' switched on later.
        dstGrp.Text = "all"
        dstGrp.SetEditStatus(0)

        ' A temporary layer is used for building the text before it is moved; sltGrp(1) refers to
        ' it here and after the loop.
        sltGrp.Text = MDL_CreateTempViewULayer()





        n = 0
        For i = 1 To physL.NLayers

            physL1 = physL(i)

            k = 0 : kmap = 0


            ' Clears leftover marks from the previous iteration, so MarkAll, mirror, offset and
            ' delete act only on what this pass builds.
            Call Unmark()

            If physL1.LayerType = 4 Then

                ' PNL-COMP is taken first. PNL-BED is the fallback, and if several layers match
                ' it, the last one wins. With layer selection off, or with neither name present, k
                ' stays 0 and the layer gets no text. The map pad around the text goes on that
                ' PNL-BED (kmap) when the text itself is on PNL-COMP.
                If bLayerSelect Then
                    For j = 1 To physL1.NDataLayers
                        If UCase(physL1.GetNthDataLayer(j).Name) = "PNL-COMP" Then
                            k = j
                            Exit For
                        End If
                    Next
                    For j = 1 To physL1.NDataLayers
                        If UCase(physL1.GetNthDataLayer(j).Name) = "PNL-BED" Then kmap = j
                    Next
                    If k = 0 Then
                        For j = 1 To physL1.NDataLayers
                            If UCase(physL1.GetNthDataLayer(j).Name) = "PNL-BED" Then
                                k = j
                            End If
                        Next
                    End If


                End If

                If k <> 0 Then

                    If physL1.Side = 0 Then
                        retstr = "COLOR : " & UCase(DLGV_MaskColor.TopColor)
                    Else
                        retstr = "COLOR : " & UCase(DLGV_MaskColor.BotColor)
                    End If

                    tfont = GCB_FONT.gFont_SIMPLEX_B


                    ' py is reused: here it holds the text rotation in degrees, and after MarkAll
                    ' it holds the y offset.
                    twidth = 0.8

                    stdLayer = sltGrp(1)
                    stdLayer.EditStatus = GCB_LAYER_EDIT_STATUS.gEDIT_ON

                    ' Units are forced to inches before the fixed text height, spacing and the +50
                    ' pad margin are applied, overriding the auto-mode LocUnit.
                    GCBUNITS = GCB_UNITS.gUNITS_INCHES

                    textheight.Value = 140.0

                    If DLGV_MaskColor.Side = 2 Then
                        py = 90.0
                    ElseIf DLGV_MaskColor.Side = 4 Then
                        py = 270.0
                    Else
                        py = 0.0
                    End If

                    Call stdLayer.CreateText(retstr, cent.x, cent.y, textheight, py, False, tfont, False, _
                                                     New EDistance(12), twidth, 1.0)

                    ' Side 1 layers are always mirrored, while Side 2 layers are mirrored only
                    ' when n is even. The mirror axis runs through cent, along x for label sides 1
                    ' and 3 and along y for sides 2 and 4.
                    If physL1.Side = 2 Then
                        If n Mod 2 = 0 Then
                            Select Case DLGV_MaskColor.Side
                                Case 1, 3
                                    MirrorXMarked(cent.x, True)
                                Case 2, 4
                                    MirrorYMarked(cent.y, True)
                            End Select
                        End If
                    ElseIf physL1.Side = 1 Then

                        Select Case DLGV_MaskColor.Side
                            Case 1, 3
                                MirrorXMarked(cent.x, True)
                            Case 2, 4
                                MirrorYMarked(cent.y, True)
                        End Select
                    End If


                    ' Centres the temporary layer's extents on cent, since text creation and
                    ' mirroring do not leave it centred. For example, x extents 2 to 6 give orgx =
                    ' 4, and with cent.x = 10 the offset px = 6 moves the text to 8 to 12.
                    MarkAll()
                    lrect = stdLayer.GetLayerExtents
                    scopepadwidth.Value = lrect.xMax - lrect.xMin
                    scopepadheight.Value = lrect.yMax - lrect.yMin
                    orgx = lrect.xMin + (lrect.xMax - lrect.xMin) / 2.0
                    orgy = lrect.yMin + (lrect.yMax - lrect.yMin) / 2.0


                    px = cent.x.Value - orgx
                    py = cent.y.Value - orgy

                    Call OffsetMarked(New EDistance(px), New EDistance(py))

                    targetLayer = physL1.GetNthDataLayer(k)

                    ' Cuts the marked text and pastes it at zero offset into the target layer's
                    ' group; the loop below relies on the pasted items still being marked.
                    Call DeleteToBuffer()

                    Call InsertBufferTo(targetLayer.LayerGroupText, True, New EDistance(0), New EDistance(0), False, False, False)

                    padlist2 = targetLayer.CreatePadList()

                    While padlist2.Next = True
                        If padlist2.IsMarked Then
                            padlist2.AddPointAttributes()
                            padlist2.SetPointUserAttribute("AUTOPANEL", slayer)
                            padlist2.IsMarked = False
                        End If
                    End While

                    ' A map pad is added only when the text went to PNL-COMP and a separate
                    ' PNL-BED layer exists.
                    If kmap <> k AndAlso kmap <> 0 Then

                        mapLayer = physL1.GetNthDataLayer(kmap)

                        aperList = aperLists.Item(mapLayer.ToolListNum)

                        ' Appends an aperture after the current last one, so Item(NApers) is the
                        ' new aperture, sized 50 units wider and taller than the text extents.
                        aperList.AddAper(aperList.NApers)


                        aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_RECTANGLE, _
                                                                    scopepadwidth.Value + 50, scopepadheight.Value + 50)

                        mapLayer.EditStatus = GCB_LAYER_EDIT_STATUS.gEDIT_ON
                        mapLayer.PadAperNum = aperList.NApers
                        mapLayer.CreatePad(cent.x, cent.y, 0)
                        padlist2 = mapLayer.CreatePadList

                        While padlist2.Next = True
                            If padlist2.IsMarked Then
                                padlist2.AddPointAttributes()
                                padlist2.SetPointUserAttribute("AUTOPANEL", slayer)
                                padlist2.IsMarked = False
                            End If
                        End While

                    End If


                    ' Turns editing off for this physical layer's group before the next iteration.
                    brdGrp.Text = "P" & i & ",U.1"
                    brdGrp.SetEditStatus(GCB_LAYER_EDIT_STATUS.gEDIT_OFF)

                End If
            End If

        Next

        ' After the loop, the temporary layer's aperture list is compressed and the layer is
        ' unloaded.
        stdLayer = sltGrp(1)

        aperLists.Item(stdLayer.ToolListNum).Compress()
        stdLayer.Unload(True)



    End Sub
#End Region

End Class
