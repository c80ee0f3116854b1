' Places the process name as stroke text on each selected physical layer of the panel, and on
' inner layers it can also add a round pad beneath the text on a second data layer. Act first
' fixes one text location for the whole run: the bed centre for view, a point computed from the
' job size and process side in auto mode, or the cursor in manual mode. It then walks the physical
' layers and picks a target data layer for each layer type from the data layers named with PNL.
' For each target, the text is drawn on a temporary view layer, rotated and mirrored, centred on
' the location, and moved into the target layer, where its pads get an AUTOPANEL attribute. After
' the loop, the temporary layer's tool list is compressed and the layer is unloaded.
Option Strict Off
Option Explicit On
Imports WeldeNor
Public Class ClsAct_CreateProcess

    Dim _bEng As Boolean
    Dim _slg As String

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

    ''' <summary>
    ''' bforview selects bed-centre placement and skips the run-situation query; otherwise bautomode
    ''' selects computed or cursor placement. The flags bIs to bSa, together with the dialog check
    ''' boxes, decide which layer families are processed.
    ''' </summary>
    Public Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)
        Dim bIs, bOt, bSi, bMa, bSk, bSa As Boolean

        Dim doLG1, doLG2, doLG3 As ELayerGroup

        doLG1 = New ELayerGroup
        doLG2 = New ELayerGroup
        doLG3 = New ELayerGroup

        Dim DL As EDatalayer
        Dim DL1, DL2 As EDatalayer
        Dim Tool As EALists
        Dim G As EUnassignedLayers
        Dim Tool1 As EAList

        Dim LU As EPhysicalLayers
        Dim PL As EPhysicalLayer

        Dim txtloc As EPoint
        Dim txtLayer As String
        Dim strtxt As String

        Dim LHndx As Integer, LBndx As Integer
        ' LayerCnt counts inner base layers in stack order, whether or not they are processed; its
        ' parity decides mirroring below.
        Dim LayerCnt As Integer, iBase As Integer, iSur As Integer

        Dim PL1 As EPadList
        Dim dcx, dcy As Double, dDx, dDy As Double
        Dim TxtRot As Double, dRatio As Double

        Dim aE As ERect

        Dim dTextH As EDistance, dPadX As EDistance, dPadY As EDistance
        Dim fontT As GCB_FONT

        Tool = New EALists    'initialize the tool list
        G = New EUnassignedLayers   'initialize the unassigned layer list
        LU = New EPhysicalLayers  'initialize the physical layer list
        txtloc = New EPoint
        dTextH = New EDistance
        dPadX = New EDistance
        dPadY = New EDistance
        fontT = Nothing

        ' This attribute name becomes the AUTOPANEL value stored on every pad created below.
        txtLayer = MdlMain.MDL_GetManualAtbName("process")

        If bforview Then
            ' With a bed from xMin 0 to xMax 400, the text is centred at X 200.
            txtloc.X.Value = EBedExtents.xMin + (EBedExtents.xMax - EBedExtents.xMin) / 2
            txtloc.Y.Value = EBedExtents.yMin + (EBedExtents.yMax - EBedExtents.yMin) / 2
        Else
            'get layer type
            Call MdlMain.MDL_SetLayerRunSituation(bautomode, bIs, bOt, bSi, bMa, bSk, bSa, Strings_ItemKind.Process, 0)
            ' Units are switched to LocUnit so the ratios are read in that unit. On sides 1 and 3,
            ' X is scaled by px; for example, px 300 and LocRatioX 0.5 give X 150. Side 1 gives Y
            ' -LocRatioY and side 3 gives Y py+LocRatioY. Sides 2 and 4 do the same with the axes
            ' swapped.
            If bautomode Then
                Globals.GCBUNITS = DLGV_Process.LocUnit

                Select Case DLGV_Process.Side
                    Case 1
                        txtloc.X.Value = DLGV_JobInfo.px.Value * DLGV_Process.LocRatioX
                        txtloc.Y.Value = -DLGV_Process.LocRatioY
                    Case 2
                        txtloc.X.Value = DLGV_JobInfo.px.Value + DLGV_Process.LocRatioX
                        txtloc.Y.Value = DLGV_JobInfo.py.Value * DLGV_Process.LocRatioY
                    Case 3
                        txtloc.X.Value = DLGV_JobInfo.px.Value * DLGV_Process.LocRatioX
                        txtloc.Y.Value = DLGV_JobInfo.py.Value + DLGV_Process.LocRatioY
                    Case 4
                        txtloc.X.Value = -DLGV_Process.LocRatioX
                        txtloc.Y.Value = DLGV_JobInfo.py.Value * DLGV_Process.LocRatioY
                End Select
            Else
                ' In manual mode the cursor position is used, and the side is read back so the
                ' rotation and mirroring below still follow a side.
                Globals.GCBUNITS = GCB_UNITS.GCBU_CURRENT
                txtloc.X.Value = Gf.CursorAbsX
                txtloc.Y.Value = Gf.CursorAbsY
                DLGV_Process.Side = MdlMain.MDL_GetManualCreationSide()
            End If
        End If

        ' Editing is switched off for the "all" group first; the data layers written to below
        ' (DL1, DL2) are switched on one by one.
        doLG2.Text = "all"
        doLG2.SetEditStatus(0)  'edit off
        'create temp view layer
        doLG3.Text = MdlMain.MDL_CreateTempViewULayer

        LayerCnt = 0
        ' iBase and iSur are reset for each physical layer; 0 means no target was found, and the
        ' layer is then skipped.
        For LHndx = 1 To LU.NLayers
            PL = LU(LHndx)
            iBase = 0
            iSur = 0
            Gf.Unmark()
            ' On the MAP layer, the target is the first data layer whose name starts with PNL.
            If UCase(PL.Name) = "MAP" Then
                If bIs AndAlso DLGV_Process.ChkMap Then
                    For LBndx = 1 To PL.NDataLayers
                        DL = PL.GetNthDataLayer(LBndx)

                        If UCase(Left(DL.Name, 3)) = "PNL" Then
                            iBase = LBndx
                            Exit For
                        End If
                    Next
                End If
            Else
                Select Case PL.LayerType
                    Case GCB_PHYSLAYER_TYPE.GCB_PLT_BASE
                        iSur = 0
                        ' On inner base layers, iSur takes PNL-COMP and iBase takes PNL-PIN. With
                        ' no Exit For, the last match of each name wins.
                        If PL.Side = GCB_PHYSLAYER_SIDE.GCB_PLS_INNER Then
                            LayerCnt += 1
                            If bOt AndAlso DLGV_Process.ChkInn Then

                                For LBndx = 1 To PL.NDataLayers
                                    DL = PL.GetNthDataLayer(LBndx)
                                    If UCase(DL.Name) = "PNL-COMP" Then
                                        iSur = LBndx
                                    ElseIf UCase(DL.Name) = "PNL-PIN" Then

                                        iBase = LBndx
                                    End If
                                Next
                            End If
                        Else

                            ' On outer base layers, PNL-BED is searched from the top down only to
                            ' test whether it exists.
                            If bSi AndAlso DLGV_Process.ChkOut Then

                                iBase = 0
                                For LBndx = PL.NDataLayers To 1 Step -1
                                    DL = PL.GetNthDataLayer(LBndx)
                                    If UCase(DL.Name) = "PNL-BED" Then
                                        iBase = LBndx
                                        Exit For
                                    End If
                                Next
                                ' If PNL-BED exists, the first PNL-COMP replaces it, but PNL-BED
                                ' stays the target when there is no PNL-COMP. Without PNL-BED, the
                                ' first PNL-PIN is used.
                                If iBase > 0 Then
                                    For LBndx = 1 To PL.NDataLayers
                                        DL = PL.GetNthDataLayer(LBndx)
                                        If UCase(DL.Name) = "PNL-COMP" Then

                                            iBase = LBndx
                                            Exit For
                                        End If
                                    Next
                                Else
                                    For LBndx = 1 To PL.NDataLayers
                                        DL = PL.GetNthDataLayer(LBndx)
                                        If UCase(DL.Name) = "PNL-PIN" Then

                                            iBase = LBndx
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    ' On mask layers, the first PNL-COMP is used, or else the last PNL-BED.
                    Case GCB_PHYSLAYER_TYPE.GCB_PLT_MASK
                        If bMa AndAlso DLGV_Process.ChkMask Then
                            For LBndx = 1 To PL.NDataLayers
                                DL = PL.GetNthDataLayer(LBndx)
                                If UCase(DL.Name) = "PNL-COMP" Then
                                    iBase = LBndx
                                    Exit For
                                End If
                            Next
                            If iBase = 0 Then
                                For LBndx = 1 To PL.NDataLayers
                                    DL = PL.GetNthDataLayer(LBndx)
                                    If UCase(DL.Name) = "PNL-BED" Then
                                        iBase = LBndx
                                    End If
                                Next
                            End If
                        End If
                    ' On silk layers, the last PNL-PIN is the target.
                    Case GCB_PHYSLAYER_TYPE.GCB_PLT_SILK
                        If bSk AndAlso DLGV_Process.ChkSilk Then
                            For LBndx = 1 To PL.NDataLayers
                                DL = PL.GetNthDataLayer(LBndx)
                                If UCase(DL.Name) = "PNL-PIN" Then

                                    iBase = LBndx
                                End If
                            Next
                        End If
                    ' Solder layers follow the same rule as mask layers: the first PNL-COMP, or
                    ' else the last PNL-BED.
                    Case GCB_PHYSLAYER_TYPE.GCB_PLT_SOLD
                        If bSa AndAlso DLGV_Process.ChkSai Then
                            For LBndx = 1 To PL.NDataLayers
                                DL = PL.GetNthDataLayer(LBndx)
                                If UCase(DL.Name) = "PNL-COMP" Then
                                    iBase = LBndx
                                    Exit For
                                End If
                            Next
                            If iBase = 0 Then
                                For LBndx = 1 To PL.NDataLayers
                                    DL = PL.GetNthDataLayer(LBndx)
                                    If UCase(DL.Name) = "PNL-BED" Then

                                        iBase = LBndx
                                    End If
                                Next
                            End If
                        End If
                End Select
            End If

            ' Under Option Strict Off, any nonzero index counts as True here.
            If iBase Then
                strtxt = DLGV_Process.ProcessName
                fontT = GCB_FONT.GCBF_STROKE
                dRatio = 0.8

                'put text
                DL1 = doLG3(1)
                DL1.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LES_ON 'edit on
                ' Units go back to current before the font height is applied, so fontHeight is
                ' read in current units even in auto mode.
                Globals.GCBUNITS = GCB_UNITS.GCBU_CURRENT


                dTextH.Value = DLGV_Process.fontHeight
                ' Side 2 text is turned 90 degrees and side 4 text 270 degrees, so text along the
                ' left and right edges runs vertically.
                If DLGV_Process.Side = 2 Then
                    TxtRot = 90
                ElseIf DLGV_Process.Side = 4 Then
                    TxtRot = 270
                Else
                    TxtRot = 0
                End If

                DL1.CreateText(strtxt, txtloc.X, txtloc.Y, dTextH, TxtRot, False, fontT, False, New EDistance(12), dRatio, 1.0)

                ' Inner layers are mirrored only when LayerCnt is even; for example, the second
                ' and fourth inner layers are. Bottom layers are always mirrored. Sides 1 and 3
                ' mirror about txtloc.X, and sides 2 and 4 about txtloc.Y.
                If PL.Side = GCB_PHYSLAYER_SIDE.GCB_PLS_INNER Then
                    If LayerCnt Mod 2 = 0 Then
                    Select Case DLGV_Process.Side
                        Case 1, 3
                            Gf.MirrorXMarked(txtloc.X, True)
                        Case 2, 4
                            Gf.MirrorYMarked(txtloc.Y, True)
                        Case Else

                    End Select
                    End If
                ElseIf PL.Side = GCB_PHYSLAYER_SIDE.GCB_PLS_BOT Then
                    Select Case DLGV_Process.Side
                        Case 1, 3
                            Gf.MirrorXMarked(txtloc.X, True)
                        Case 2, 4
                            Gf.MirrorYMarked(txtloc.Y, True)
                        Case Else
                    End Select
                End If

                Gf.MarkAll()
                ' The text is centred on txtloc using the temporary layer's extents. For example,
                ' xMin 10 and xMax 30 give a width of 20 and dcx 20; with txtloc.X at 50, dDx is
                ' 30. The widths are kept for sizing the pad.
                aE = DL1.GetLayerExtents

                dPadX.Value = aE.xMax - aE.xMin
                dPadY.Value = aE.yMax - aE.yMin

                dcx = aE.xMin + (aE.xMax - aE.xMin) / 2
                dcy = aE.yMin + (aE.yMax - aE.yMin) / 2
                dDx = txtloc.X.Value - dcx
                dDy = txtloc.Y.Value - dcy
                Gf.OffsetMarked(New EDistance(dDx), New EDistance(dDy))


                ' iBase indexes the current physical layer, so this is the target chosen above.
                DL = PL.GetNthDataLayer(iBase)

                Gf.DeleteToBuffer()
                ' The text is moved out of the temporary layer into the target layer's group with
                ' zero offset, which keeps the centred position.
                Gf.InsertBufferTo(DL.LayerGroupText, True, New EDistance(0), New EDistance(0), False, False, False)

                ' Only marked pads get the attribute, and each one is unmarked, so later passes do
                ' not tag the same items again.
                PL1 = DL.CreatePadList()
                Do While PL1.Next
                    If PL1.IsMarked Then
                        PL1.AddPointAttributes()
                        PL1.SetPointUserAttribute("AUTOPANEL", txtLayer)
                        PL1.IsMarked = False
                    End If
                Loop

                'If the selected Surface layer is not same as the BASE Layer, and it is not equal to zero then
                If iSur <> iBase AndAlso iSur <> 0 Then
                    DL2 = PL.GetNthDataLayer(iSur)
                    Tool1 = Tool(DL2.ToolListNum)

                    ' A new aperture is appended to the surface layer's tool list. It is a round
                    ' aperture 50 larger than the text in each direction; for example, text 120 by
                    ' 40 gives 170 by 90.
                    Tool1.AddAper(Tool1.NApers)

                    Tool1(Tool1.NApers).SetNonCustom(GCB_APER_TYPE.GCB_APT_ROUND, dPadX.Value + 50, dPadY.Value + 50)

                    DL2.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LES_ON 'edit on
                    DL2.PadAperNum = Tool1.NApers
                    ' The pad is placed at txtloc, which is also the centre of the text, and is
                    ' tagged the same way as the text pads.
                    DL2.CreatePad(txtloc.X, txtloc.Y, 0)
                    PL1 = DL2.CreatePadList()
                    Do While PL1.Next
                        If PL1.IsMarked Then
                            PL1.AddPointAttributes()
                            PL1.SetPointUserAttribute("AUTOPANEL", txtLayer)
                            PL1.IsMarked = False
                        End If
                    Loop
                End If

                ' The group for this physical layer, named "P" plus its index and ",U.1", is
                ' switched back to edit status 0 once its items are in place.
                doLG1.Text = "P" & LHndx & ",U.1"
                doLG1.SetEditStatus(0)

            End If
        Next LHndx

        'delete the tool temp text layer
        DL1 = doLG3(1)
        ' The temporary layer is fetched again after the loop. Its tool list is compressed before
        ' the layer is unloaded.
        Tool(DL1.ToolListNum).Compress()

        DL1.Unload(True)

    End Sub


End Class
