' Places a cut hole on a panel as a row of pads at one point and writes it into several named data
' layers: drill hits on DRL-PNL, round pads on MAP's PNL-DRL, pads with thin bars on PNL-PIN of
' board layers, wider pads on laminate layers, and outline rectangles on PNL-COMP. Act picks the
' point from the bed centre, from the dialog's side and ratios, or from the cursor. It then builds
' each shape on a scratch layer, rotates it for sides 2 and 4, mirrors it for some layers,
' recentres it on the point and moves it into the target layer. The helpers createroundpad and
' createrectpad lay down the horizontal pad rows every pass starts from. GCBUNITS is shared global
' state that is switched often, so each distance value is taken in the unit set just before it.
Imports WeldeNor
Public Class ClsAct_CreateCutHole
    Dim _bEng As Boolean
    Dim _slg As String

    Public WriteOnly Property IsEngLang As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property

	Public WriteOnly Property RunLayer() As String
		Set(ByVal value As String)
			_slg = value
		End Set
	End Property


    ''' <summary>
    ''' Runs five passes in a fixed order: drill layer, MAP, top board layers, component and solder
    ''' board layers, then laminate layers. bforview wins over bautomode, which only matters when
    ''' bforview is False. All passes share the placement point, the hole size and the scratch view
    ''' layer grp1v(1), and each finds its target layers by case-insensitive name.
    ''' </summary>
    Public Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)
        Dim ngtlidx As Integer
        Dim ndrillidx As Integer
        Dim grp1v As New ELayerGroup
        Dim grp2v As New ELayerGroup
        Dim grpvvv As New ELayerGroup

        Dim bredi, bredj, bredk, bredl As Integer

        'temp variables
        Dim physLy_tt As New EPhysicalLayers
        Dim phLy_ttt As EPhysicalLayer
        Dim AList_Bottom_t As New EALists
        Dim AList As EAList
        Dim ERacks_t As New ERacks
        Dim ERack_t As ERack

        Dim objT1, objT2, objT3, objT31, objT4, objT5 As WeldeNor.EDatalayer
        Dim EUns_t As New EUnassignedLayers
        Dim EHoleRoutLayers_t As New EHoleRoutLayers

        Dim PadL_t As WeldeNor.EPadList
        Dim rotatePnt As New EPoint
        ' This value is written as the AUTOPANEL point attribute on each pad tagged below.
        Dim napp As String = MDL_GetManualAtbName("cuthole")
        Dim ptmpx, ptmpy, ptmpz As Integer
        Dim pdist1 As New EDistance
        Dim pdist2 As New EDistance
        Dim pdwidth As New EDistance
        Dim pdhight As New EDistance
        Dim pextw, pexth As New EDistance

        ' For a view, the point is the centre of the bed extents: with xMin 0 and xMax 600 it
        ' lands at x = 300.
        If bforview = True Then
            rotatePnt.x.Value = EBedExtents.xMin + (EBedExtents.xMax - EBedExtents.xMin) / 2
            rotatePnt.y.Value = EBedExtents.yMin + (EBedExtents.yMax - EBedExtents.yMin) / 2
        Else
            ' The dialog's location unit becomes current before the coordinates are set, so the
            ' ratios and job sizes are read in that unit.
            If bautomode = True Then
                GCBUNITS = DLGV_CutHole.LocUnit

                ' Sides 1 and 3 scale the job width px by LocRatioX, and sides 2 and 4 scale the
                ' job height py by LocRatioY. The other coordinate is an offset, negated for sides
                ' 1 and 4 and added to px or py for sides 2 and 3. Example: side 3 with px 20, py
                ' 16 and ratios 0.5 and 0.3 gives x 10, y 16.3. A side outside 1 to 4 leaves the
                ' point unset by this block.
                Select Case DLGV_CutHole.Side
                    Case 1 'left
                        rotatePnt.x.Value = DLGV_JobInfo.px.Value * DLGV_CutHole.LocRatioX
                        rotatePnt.y.Value = -DLGV_CutHole.LocRatioY
                    Case 2 'Top
                        rotatePnt.x.Value = DLGV_JobInfo.px.Value + DLGV_CutHole.LocRatioX
                        rotatePnt.y.Value = DLGV_JobInfo.py.Value * DLGV_CutHole.LocRatioY
                    Case 3 'right
                        rotatePnt.x.Value = DLGV_JobInfo.px.Value * DLGV_CutHole.LocRatioX
                        rotatePnt.y.Value = DLGV_JobInfo.py.Value + DLGV_CutHole.LocRatioY
                    Case 4 'bottom
                        rotatePnt.x.Value = -DLGV_CutHole.LocRatioX
                        rotatePnt.y.Value = DLGV_JobInfo.py.Value * DLGV_CutHole.LocRatioY
                End Select
            Else
                ' In manual mode the cursor position is taken in unit 2, and the side comes from
                ' MDL_GetManualCreationSide, so the later rotate and mirror steps follow it.
                GCBUNITS = 2
                rotatePnt.x.Value = CursorAbsX()
                rotatePnt.y.Value = CursorAbsY()
                DLGV_CutHole.Side = MDL_GetManualCreationSide()
            End If

        End If

        ' grp2v names every layer; it is used only to set them all read-only after each pass.
        grp2v.Text = "all"
        ' grp1v wraps the temporary view layer from MDL_CreateTempViewULayer. Its first layer is
        ' the scratch layer where the MAP, PNL-PIN and laminate shapes are drawn before being
        ' moved out.
        grp1v.Text = MDL_CreateTempViewULayer()
        objT1 = grp1v(1)
        'grp: check unit for cuthole
        ptmpz = DLGV_CutHole.holeUnit
        GCBUNITS = ptmpz
        pdhight.Value = DLGV_CutHole.holeSize
        ' The bar width and the laminate clearance are fixed amounts in unit 2. Later they are
        ' added to the hole size while GCBUNITS is ptmpz, so the sums are read in the hole's unit.
        GCBUNITS = 2
        pdwidth.Value = 12 '12mil
        pdist2.Value = 20 '20mil

        'Guid Layer tool
        ptmpx = 0
        ' Finds the hole/rout layer named DRL-PNL. ptmpx stays 0 when it is absent, and the whole
        ' drill pass is then skipped.
        For bredl = 1 To EHoleRoutLayers_t.NLayers
            If UCase(EHoleRoutLayers_t(bredl).Name) = UCase("DRL-PNL") Then
                ptmpx = bredl
                Exit For
            End If
        Next
        If ptmpx <> 0 Then
            objT2 = EHoleRoutLayers_t(ptmpx)
            'ULayer
            EUns_t.AddNewUnassignedLayer(0)
            EUns_t.MoveMthUnassignedLayerAfterNth(1, EUns_t.NLayers)
            objT4 = EUns_t(EUns_t.NLayers)
            ' Binding the scratch layer to DRL-PNL's Excellon tool list lets PadAperNum below pick
            ' a drill by its rack index.
            objT4.SetToolList(GCB_TOOL_LIST_TYPE.GCBD_TOOLLIST_EXCELLON, objT2.ToolListNum, GCB_TOO_FEW_TOOLS_ACTION.GCBD_TFTA_AUTO_ALIGN)
            GCBUNITS = ptmpz
            ERack_t = ERacks_t(objT2.ToolListNum)
            'first check tool
            For bredj = 1 To ERack_t.NDrills
                ' A drill is reused only on an exact diameter match in the hole's unit; any other
                ' value adds another drill.
                If ERack_t.Drill(bredj).Diam.Value = pdhight.Value Then
                    ndrillidx = bredj
                    Exit For
                End If
            Next
            ' pdist1 carries the hole size as an EDistance so it can be assigned to the Diam and
            ' Feed of a new drill.
            pdist1.Value = pdhight.Value
            'add drill if no drill
            If ndrillidx = 0 Then
                ' The scan keeps the rack in ascending diameter order after drill 1, the pin drill
                ' at T1, which stays first. It inserts before the first larger drill: with 20, 30,
                ' 50 and a hole of 40, the new drill lands at index 3 and 50 moves to 4. If no
                ' drill is larger, the append below runs.
                For bredj = 2 To ERack_t.NDrills
                    If ERack_t.Drill(bredj).Diam.Value > pdhight.Value Then
                        ERack_t.AddDrill(bredj - 1)
                        ERack_t.Drill(bredj).Diam = pdist1
                        ERack_t.Drill(bredj).IsPlated = False
                        ERack_t.Drill(bredj).Spindle = 1
                        ERack_t.Drill(bredj).Feed = pdist1
                        ndrillidx = bredj
                        Exit For
                    End If
                Next
            End If

            ' If no drill is larger than the hole, or the rack holds only drill 1, the new drill
            ' is appended as the last one.
            If ndrillidx = 0 Then
                ERack_t.AddDrill(ERack_t.NDrills)
                ERack_t.Drill(ERack_t.NDrills).Diam = pdist1
                ERack_t.Drill(ERack_t.NDrills).IsPlated = False
                ERack_t.Drill(ERack_t.NDrills).Spindle = 1
                ERack_t.Drill(ERack_t.NDrills).Feed = pdist1
                'last drill
                ndrillidx = ERack_t.NDrills
            End If
            ' Renumbering TCode from 1 keeps tool codes equal to rack positions after an insertion
            ' shifts later drills. With the 20, 30, 50 example, the old drill 3 of 50 now gets T4.
            For bredj = 1 To ERack_t.NDrills
                ERack_t.Drill(bredj).TCode = bredj
            Next

            'Tool under Extlayer
            objT4.PadAperNum = ndrillidx
            'add hole loop create drill
            GCBUNITS = ptmpz
            objT4.EditStatus = GCB_LAYER_EDIT_STATUS.GCBD_LAYER_WRITEENABLED
            ' Lays five hits in a horizontal row centred on the point, spaced twice the hole size
            ' apart. Sides 2 and 4 turn the row vertical by rotating it about the same point.
            createroundpad(objT4, rotatePnt.x.Value, rotatePnt.y.Value, pdhight.Value)
            If DLGV_CutHole.Side = 2 Then
                Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 90, False)
            ElseIf DLGV_CutHole.Side = 4 Then
                Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 270, False)
            End If
            ' The extents centre is compared with the point, and the marked shape is shifted by
            ' the difference so it ends up centred on the point whatever the rotation did.
            ' Example: extents from 800 to 1200 give a centre of 1000, and with the point at 1010
            ' the shift is 10.
            Dim tmps = objT4.GetLayerExtents
            Dim xcenter As Double = tmps.xMin + ((tmps.xMax - tmps.xMin) / 2)
            Dim ycenter As Double = tmps.yMin + ((tmps.yMax - tmps.yMin) / 2)
            Dim xoffset As Double = rotatePnt.x.Value - xcenter
            Dim yoffset As Double = rotatePnt.y.Value - ycenter
            OffsetMarked(New EDistance(xoffset), New EDistance(yoffset))

            'copy to drill layer
            objT2 = EHoleRoutLayers_t(ptmpx)
            ' Hits are copied pad by pad onto DRL-PNL using the drill found or added above, rather
            ' than moved through the buffer as in the later passes.
            objT2.PadAperNum = ndrillidx
            objT2.EditStatus = GCB_LAYER_EDIT_STATUS.GCBD_LAYER_WRITEENABLED
            PadL_t = objT4.CreatePadList
            Do While PadL_t.Next
                objT2.CreatePad(New EDistance(PadL_t.x), New EDistance(PadL_t.y), 0)
            Loop
            ' Only pads still marked get the attribute and are then unmarked. This relies on the
            ' newly created hits being the marked ones on DRL-PNL.
            PadL_t = objT2.CreatePadList
            Do While PadL_t.Next
                If PadL_t.IsMarked = True Then
                    PadL_t.AddPointAttributes()
                    PadL_t.SetPointUserAttribute("AUTOPANEL", napp)
                    PadL_t.IsMarked = False
                End If
            Loop
            ' The drill scratch layer is unloaded once its hits are copied.
            objT4.Unload(True)
        End If
        ' Every layer is set back to read-only after each pass, which undoes the write-enable set
        ' on the layers that pass touched.
        grp2v.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCBD_LAYER_READONLY)


        ''Map layer PNL-DRL
        ptmpx = 0
        ' Handles the physical layer named MAP. Its data layers are scanned from last to first, so
        ' with two PNL-DRL layers the higher index is used. If MAP has no PNL-DRL, the loop ends
        ' and no later physical layer is examined.
        For bredi = 1 To physLy_tt.NLayers
            phLy_ttt = physLy_tt(bredi)
            If UCase(phLy_ttt.Name) = UCase("MAP") Then
                'Data layer
                For bredj = phLy_ttt.NDataLayers To 1 Step -1
                    objT31 = phLy_ttt.GetNthDataLayer(bredj)
                    If UCase(objT31.Name) = UCase("PNL-DRL") Then
                        ptmpx = bredj
                        Exit For
                    End If
                Next
                If ptmpx = 0 Then
                    Exit For
                End If
                objT1 = grp1v(1)
                objT1.EditStatus = GCB_LAYER_EDIT_STATUS.GCBD_LAYER_WRITEENABLED
                ' A round aperture of hole size is appended to the scratch layer's aperture list
                ' and selected, so these pads have the hole's diameter.
                AList = AList_Bottom_t(objT1.ToolListNum)
                GCBUNITS = ptmpz
                AList.AddAper(AList.NApers)
                AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_ROUND, pdhight.Value, pdhight.Value)
                objT1.PadAperNum = AList.NApers
                ' MAP pads are plain round hits, with no bars and no mirroring.
                createroundpad(objT1, rotatePnt.x.Value, rotatePnt.y.Value, pdhight.Value)
                If DLGV_CutHole.Side = 2 Then
                    Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 90, False)
                ElseIf DLGV_CutHole.Side = 4 Then
                    Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 270, False)
                End If
                Dim tmps = objT1.GetLayerExtents
                Dim xcenter As Double = tmps.xMin + ((tmps.xMax - tmps.xMin) / 2)
                Dim ycenter As Double = tmps.yMin + ((tmps.yMax - tmps.yMin) / 2)
                Dim xoffset As Double = rotatePnt.x.Value - xcenter
                Dim yoffset As Double = rotatePnt.y.Value - ycenter
                OffsetMarked(New EDistance(xoffset), New EDistance(yoffset))

                'copy to drill layer
                objT31 = phLy_ttt.GetNthDataLayer(ptmpx)
                ' DeleteToBuffer and InsertBufferTo with zero offsets move the marked shape out of
                ' the scratch layer into PNL-DRL's group at the same position.
                DeleteToBuffer()
                InsertBufferTo(objT31.LayerGroupText, True, New EDistance(0), New EDistance(0), False, False, False)
                PadL_t = objT31.CreatePadList
                Do While PadL_t.Next
                    If PadL_t.IsMarked = True Then
                        PadL_t.AddPointAttributes()
                        PadL_t.SetPointUserAttribute("AUTOPANEL", napp)
                        PadL_t.IsMarked = False
                    End If
                Loop
            End If
        Next
        grp2v.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCBD_LAYER_READONLY)


        ''layer: PNL-PIN + PNL-COMP
        ngtlidx = 0
        ' Handles each top board layer. ngtlidx counts them in order so that every second one is
        ' mirrored below.
        For bredi = 1 To physLy_tt.NLayers
            phLy_ttt = physLy_tt(bredi)
            If phLy_ttt.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_BOARD And phLy_ttt.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_TOP Then
                'Min layer
                ptmpx = 0 : ptmpy = 0
                ngtlidx = ngtlidx + 1
                'Data layer
                For bredj = phLy_ttt.NDataLayers To 1 Step -1
                    ' This scan has no Exit For, so with duplicates the lowest-index PNL-PIN and
                    ' PNL-COMP win. A top layer without PNL-PIN ends the whole loop, and later top
                    ' layers get nothing.
                    objT3 = phLy_ttt.GetNthDataLayer(bredj)
                    If UCase(objT3.Name) = UCase("PNL-PIN") Then
                        ptmpx = bredj
                    ElseIf UCase(objT3.Name) = UCase("PNL-COMP") Then
                        ptmpy = bredj
                    End If
                Next
                If ptmpx = 0 Then
                    Exit For
                End If
                AList = AList_Bottom_t(objT1.ToolListNum)
                GCBUNITS = ptmpz
                objT1 = grp1v(1)
                objT1.EditStatus = GCB_LAYER_EDIT_STATUS.GCBD_LAYER_WRITEENABLED
                AList.AddAper(AList.NApers)
                ' The round pads get an aperture pdwidth wider than the hole. With a hole of 40
                ' and both values in unit 2, they are 52 across.
                AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_ROUND, pdhight.Value + pdwidth.Value, pdhight.Value + pdwidth.Value)
                objT1.PadAperNum = AList.NApers
                createroundpad(objT1, rotatePnt.x.Value, rotatePnt.y.Value, pdhight.Value)
                ' A square of hole size is appended and then reshaped in unit 2 into a rectangle 6
                ' wide. It keeps its height Dim2, which equals the hole size.
                AList.AddAper(AList.NApers)
                AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_SQUARE, pdhight.Value, pdhight.Value)
                GCBUNITS = 2
                AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_RECTANGLE, 6, AList.Aper(AList.NApers).Dim2)
                GCBUNITS = ptmpz
                'init
                objT1.PadAperNum = AList.NApers
                ' The bars sit one and three hole sizes either side of the point, midway between
                ' the round pads at 0, 2 and 4. With a hole of 40 at x 1000, the pads are at 840,
                ' 920, 1000, 1080 and 1160, and the bars at 880, 960, 1040 and 1120.
                createrectpad(objT1, rotatePnt.x.Value, rotatePnt.y.Value, pdhight.Value)
                If DLGV_CutHole.Side = 2 Then
                    Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 90, False)
                ElseIf DLGV_CutHole.Side = 4 Then
                    Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 270, False)
                End If
                ' Even-numbered top layers are mirrored about the point, across x for sides 1 and
                ' 3 and across y for sides 2 and 4.
                If ngtlidx Mod 2 = 0 Then
                    Select Case DLGV_CutHole.Side
                        Case 1, 3
                            MirrorXMarked(rotatePnt.x, True)
                        Case 2, 4
                            MirrorYMarked(rotatePnt.y, True)
                    End Select
                End If
                ' The shape's extents are kept in pextw and pexth before recentring, as the base
                ' size of the PNL-COMP rectangle.
                Dim tmps = objT1.GetLayerExtents
                pextw.Value = tmps.xMax - tmps.xMin
                pexth.Value = tmps.yMax - tmps.yMin
                Dim xcenter As Double = tmps.xMin + ((tmps.xMax - tmps.xMin) / 2)
                Dim ycenter As Double = tmps.yMin + ((tmps.yMax - tmps.yMin) / 2)
                Dim xoffset As Double = rotatePnt.x.Value - xcenter
                Dim yoffset As Double = rotatePnt.y.Value - ycenter
                OffsetMarked(New EDistance(xoffset), New EDistance(yoffset))

                'copy to drill layer
                objT3 = phLy_ttt.GetNthDataLayer(ptmpx)
                ' Moves the round pads and bars from the scratch layer into PNL-PIN's group at the
                ' same position.
                DeleteToBuffer()
                InsertBufferTo(objT3.LayerGroupText, True, New EDistance(0), New EDistance(0), False, False, False)
                PadL_t = objT3.CreatePadList
                Do While PadL_t.Next
                    If PadL_t.IsMarked = True Then
                        PadL_t.AddPointAttributes()
                        PadL_t.SetPointUserAttribute("AUTOPANEL", napp)
                        PadL_t.IsMarked = False
                    End If
                Loop
                'PNL-COMP
                If ptmpy <> 0 Then
                    ' The outline grows by 150 in width and 100 in height, given in unit 2. It is
                    ' then placed as one rectangular pad centred on the point, using PNL-COMP's
                    ' own aperture list.
                    GCBUNITS = 2
                    pextw.Value += 150
                    pexth.Value += 100
                    GCBUNITS = ptmpz
                    objT5 = phLy_ttt.GetNthDataLayer(ptmpy)
                    AList = AList_Bottom_t(objT5.ToolListNum)
                    AList.AddAper(AList.NApers)
                    AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_RECTANGLE, pextw.Value, pexth.Value)
                    objT5.EditStatus = GCB_LAYER_EDIT_STATUS.GCBD_LAYER_WRITEENABLED
                    objT5.PadAperNum = AList.NApers
                    objT5.CreatePad(rotatePnt.x, rotatePnt.y, 0)
                    PadL_t = objT5.CreatePadList
                    Do While PadL_t.Next
                        If PadL_t.IsMarked = True Then
                            PadL_t.AddPointAttributes()
                            PadL_t.SetPointUserAttribute("AUTOPANEL", napp)
                            PadL_t.IsMarked = False
                        End If
                    Loop

                End If

            End If
        Next
        grp2v.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCBD_LAYER_READONLY)


        ''not top & not bottom have PNL-PIN pad
        For bredi = 1 To physLy_tt.NLayers
            phLy_ttt = physLy_tt(bredi)
            ' Repeats the top pass for board layers on the component or solder side, but here
            ' mirroring follows the side, not a count. A layer of this kind without PNL-PIN ends
            ' the loop.
            If (phLy_ttt.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_BOARD And phLy_ttt.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_COMPONENT) Or (phLy_ttt.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_BOARD And phLy_ttt.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SOLDER) Then
                'Min layer
                ptmpx = 0 : ptmpy = 0
                'Data layer have one of spec name exit layer
                For bredj = phLy_ttt.NDataLayers To 1 Step -1
                    objT3 = phLy_ttt.GetNthDataLayer(bredj)
                    If UCase(objT3.Name) = UCase("PNL-PIN") Then
                        ptmpx = bredj
                    ElseIf UCase(objT3.Name) = UCase("PNL-COMP") Then
                        ptmpy = bredj
                    End If
                Next
                If ptmpx = 0 Then
                    Exit For
                End If
                'Tools
                objT1 = grp1v(1)
                AList = AList_Bottom_t(objT1.ToolListNum)
                GCBUNITS = ptmpz
                objT1.EditStatus = GCB_LAYER_EDIT_STATUS.GCBD_LAYER_WRITEENABLED
                AList.AddAper(AList.NApers)
                AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_ROUND, pdhight.Value + pdwidth.Value, pdhight.Value + pdwidth.Value)
                objT1.PadAperNum = AList.NApers
                createroundpad(objT1, rotatePnt.x.Value, rotatePnt.y.Value, pdhight.Value)
                AList.AddAper(AList.NApers)
                AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_SQUARE, pdhight.Value, pdhight.Value)
                GCBUNITS = 2
                AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_RECTANGLE, 6, AList.Aper(AList.NApers).Dim2)
                GCBUNITS = ptmpz
                'init
                objT1.PadAperNum = AList.NApers
                createrectpad(objT1, rotatePnt.x.Value, rotatePnt.y.Value, pdhight.Value)
                If DLGV_CutHole.Side = 2 Then
                    Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 90, False)
                ElseIf DLGV_CutHole.Side = 4 Then
                    Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 270, False)
                End If
                ' Only solder-side layers are mirrored, so the solder shape is the mirror image of
                ' the component one.
                If phLy_ttt.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SOLDER Then
                    Select Case DLGV_CutHole.Side
                        Case 1, 3
                            MirrorXMarked(rotatePnt.x, True)
                        Case 2, 4
                            MirrorYMarked(rotatePnt.y, True)
                    End Select
                End If
                Dim tmps = objT1.GetLayerExtents
                pextw.Value = tmps.xMax - tmps.xMin
                pexth.Value = tmps.yMax - tmps.yMin
                Dim xcenter As Double = tmps.xMin + ((tmps.xMax - tmps.xMin) / 2)
                Dim ycenter As Double = tmps.yMin + ((tmps.yMax - tmps.yMin) / 2)
                Dim xoffset As Double = rotatePnt.x.Value - xcenter
                Dim yoffset As Double = rotatePnt.y.Value - ycenter
                OffsetMarked(New EDistance(xoffset), New EDistance(yoffset))

                'copy to drill layer
                objT3 = phLy_ttt.GetNthDataLayer(ptmpx)
                DeleteToBuffer()
                InsertBufferTo(objT3.LayerGroupText, True, New EDistance(0), New EDistance(0), False, False, False)

                PadL_t = objT3.CreatePadList
                Do While PadL_t.Next
                    If PadL_t.IsMarked = True Then
                        PadL_t.AddPointAttributes()
                        PadL_t.SetPointUserAttribute("AUTOPANEL", napp)
                        PadL_t.IsMarked = False
                    End If
                Loop
                'PNL-COMP
                If ptmpy <> 0 Then
                    GCBUNITS = 2
                    pextw.Value += 150
                    pexth.Value += 100
                    GCBUNITS = ptmpz
                    objT5 = phLy_ttt.GetNthDataLayer(ptmpy)
                    AList = AList_Bottom_t(objT5.ToolListNum)
                    AList.AddAper(AList.NApers)
                    AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_RECTANGLE, pextw.Value, pexth.Value)
                    objT5.EditStatus = GCB_LAYER_EDIT_STATUS.GCBD_LAYER_WRITEENABLED
                    objT5.PadAperNum = AList.NApers
                    objT5.CreatePad(rotatePnt.x, rotatePnt.y, 0)
                    PadL_t = objT5.CreatePadList
                    Do While PadL_t.Next
                        If PadL_t.IsMarked = True Then
                            PadL_t.AddPointAttributes()
                            PadL_t.SetPointUserAttribute("AUTOPANEL", napp)
                            PadL_t.IsMarked = False
                        End If
                    Loop
                End If

            End If
        Next
        grp2v.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCBD_LAYER_READONLY)

        'add layer FULL
        For bredi = 1 To physLy_tt.NLayers
            phLy_ttt = physLy_tt(bredi)
            ' Handles laminate layers on the component or solder side. The shape goes into PNL-PIN
            ' when PNL-COMP exists, or else into PNL-BED, and the loop ends if neither is found.
            ' These scans stop at the first hit from the end, so the highest index wins.
            If (phLy_ttt.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_LAMINATE And phLy_ttt.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_COMPONENT) Or (phLy_ttt.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_LAMINATE And phLy_ttt.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SOLDER) Then
                'Min layer
                ptmpx = 0 : ptmpy = 0
                'Data layer have one of spec name exit layer
                For bredj = phLy_ttt.NDataLayers To 1 Step -1
                    objT3 = phLy_ttt.GetNthDataLayer(bredj)
                    If UCase(objT3.Name) = UCase("PNL-COMP") Then
                        ptmpx = bredj
                        Exit For
                    End If
                Next
                ' Without PNL-COMP, the target is PNL-BED, and no outline rectangle is made
                ' because ptmpx stays 0.
                If ptmpx = 0 Then
                    For bredj = phLy_ttt.NDataLayers To 1 Step -1
                        objT3 = phLy_ttt.GetNthDataLayer(bredj)
                        If UCase(objT3.Name) = UCase("PNL-BED") Then
                            ptmpy = bredj
                            Exit For
                        End If
                    Next
                Else
                    For bredj = phLy_ttt.NDataLayers To 1 Step -1
                        objT3 = phLy_ttt.GetNthDataLayer(bredj)
                        If UCase(objT3.Name) = UCase("PNL-PIN") Then
                            ptmpy = bredj
                            Exit For
                        End If
                    Next
                    ' When PNL-COMP exists but PNL-PIN does not, a data layer is inserted at the
                    ' front. This pushes PNL-COMP down by one, hence the increment. The front
                    ' layer is then moved after ptmpx - 1, and the code takes that index as the
                    ' new PNL-PIN, sharing PNL-COMP's tool list as a Gerber list.
                    If ptmpy = 0 Then
                        phLy_ttt.AddNewDataLayerAfterNth(0)
                        ptmpx = ptmpx + 1
                        objT5 = phLy_ttt.GetNthDataLayer(ptmpx)
                        phLy_ttt.MoveMthDataLayerAfterNth(1, ptmpx - 1)
                        ptmpy = ptmpx - 1
                        objT3 = phLy_ttt.GetNthDataLayer(ptmpy)
                        objT3.Name = "PNL-PIN"
                        objT3.SetToolList(GCB_TOOL_LIST_TYPE.GCBD_TOOLLIST_GERBER, objT5.ToolListNum, GCB_TOO_FEW_TOOLS_ACTION.GCBD_TFTA_AUTO_ALIGN)
                    End If
                End If
                If ptmpy = 0 Then
                    Exit For
                End If
                AList = AList_Bottom_t(objT1.ToolListNum)

                GCBUNITS = ptmpz
                'Tools
                objT1 = grp1v(1)
                objT1.EditStatus = GCB_LAYER_EDIT_STATUS.GCBD_LAYER_WRITEENABLED
                AList.AddAper(AList.NApers)
                ' Laminate pads are pdist2 wider than the hole and have no bars. A hole of 40
                ' gives pads 60 across when both values are in unit 2.
                AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_ROUND, pdhight.Value + pdist2.Value, pdhight.Value + pdist2.Value)
                objT1.PadAperNum = AList.NApers
                createroundpad(objT1, rotatePnt.x.Value, rotatePnt.y.Value, pdhight.Value)
                If DLGV_CutHole.Side = 2 Then
                    Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 90, False)
                ElseIf DLGV_CutHole.Side = 4 Then
                    Rotate(rotatePnt.x.Value, rotatePnt.y.Value, 270, False)
                End If
                ' Solder-side laminates are mirrored about the point, as for the board layers.
                If phLy_ttt.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SOLDER Then
                    Select Case DLGV_CutHole.Side
                        Case 1, 3
                            MirrorXMarked(rotatePnt.x, True)
                        Case 2, 4
                            MirrorYMarked(rotatePnt.y, True)
                    End Select
                End If
                Dim tmps = objT1.GetLayerExtents
                pextw.Value = tmps.xMax - tmps.xMin
                pexth.Value = tmps.yMax - tmps.yMin
                Dim xcenter As Double = tmps.xMin + ((tmps.xMax - tmps.xMin) / 2)
                Dim ycenter As Double = tmps.yMin + ((tmps.yMax - tmps.yMin) / 2)
                Dim xoffset As Double = rotatePnt.x.Value - xcenter
                Dim yoffset As Double = rotatePnt.y.Value - ycenter
                OffsetMarked(New EDistance(xoffset), New EDistance(yoffset))

                'copy to drill layer
                objT3 = phLy_ttt.GetNthDataLayer(ptmpy)
                DeleteToBuffer()
                InsertBufferTo(objT3.LayerGroupText, True, New EDistance(0), New EDistance(0), False, False, False)

                PadL_t = objT3.CreatePadList
                Do While PadL_t.Next
                    If PadL_t.IsMarked = True Then
                        PadL_t.AddPointAttributes()
                        PadL_t.SetPointUserAttribute("AUTOPANEL", napp)
                        PadL_t.IsMarked = False
                    End If
                Loop
                'PNL-COMP
                If ptmpx <> 0 Then
                    ' Applies the same 150 by 100 growth as the board passes to the outline on the
                    ' PNL-COMP found first.
                    GCBUNITS = 2
                    pextw.Value += 150
                    pexth.Value += 100
                    GCBUNITS = ptmpz
                    objT5 = phLy_ttt.GetNthDataLayer(ptmpx)
                    AList = AList_Bottom_t(objT5.ToolListNum)
                    AList.AddAper(AList.NApers)
                    AList.Aper(AList.NApers).SetNonCustom(GCB_APER_TYPE.GCBD_APER_RECTANGLE, pextw.Value, pexth.Value)
                    objT5.EditStatus = GCB_LAYER_EDIT_STATUS.GCBD_LAYER_WRITEENABLED
                    objT5.PadAperNum = AList.NApers
                    objT5.CreatePad(rotatePnt.x, rotatePnt.y, 0)
                    PadL_t = objT5.CreatePadList
                    Do While PadL_t.Next
                        If PadL_t.IsMarked = True Then
                            PadL_t.AddPointAttributes()
                            PadL_t.SetPointUserAttribute("AUTOPANEL", napp)
                            PadL_t.IsMarked = False
                        End If
                    Loop
                End If

            End If
        Next
        grp2v.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCBD_LAYER_READONLY)


        ' The scratch layer's aperture list gained entries in every pass, so it is compressed
        ' before the temporary layer is unloaded.
        objT1 = grp1v(1)
        AList_Bottom_t(objT1.ToolListNum).Compress()
        objT1.Unload(True)
    End Sub

    ''' <summary>
    ''' Adds five pads on a horizontal line through (locx, locy): the centre, plus two on each side
    ''' at 2 and 4 times hsize. Each pad uses whatever aperture the layer has selected.
    ''' </summary>
    Public Sub createroundpad(ByRef DL As WeldeNor.EDatalayer, ByVal locx As Double, ByVal locy As Double, ByVal hsize As Double)
        Dim bredk As Integer
        DL.CreatePad(New EDistance(locx), New EDistance(locy), 0)
        For bredk = 2 To 4 Step 2 'left
            DL.CreatePad(New EDistance(locx - hsize * bredk), New EDistance(locy), 0)
        Next
        For bredk = 2 To 4 Step 2 'right
            DL.CreatePad(New EDistance(locx + hsize * bredk), New EDistance(locy), 0)
        Next
    End Sub

    ''' <summary>
    ''' Adds four pads at 1 and 3 times hsize left and right of (locx, locy), with no centre pad.
    ''' For the same hsize, they fall between the pads of createroundpad.
    ''' </summary>
    Public Sub createrectpad(ByRef DL As WeldeNor.EDatalayer, ByVal locx As Double, ByVal locy As Double, ByVal hsize As Double)
        Dim bredk As Integer
        For bredk = 1 To 3 Step 2 'left
            DL.CreatePad(New EDistance(locx - hsize * bredk), New EDistance(locy), 0)
        Next
        For bredk = 1 To 3 Step 2 'right
            DL.CreatePad(New EDistance(locx + hsize * bredk), New EDistance(locy), 0)
        Next
    End Sub

End Class
