' Writes minimum trace/gap and minimum ring labels for inner and outer layers and stamps them onto
' panel routing layers. Act picks an anchor point and draws up to four text labels into four fresh
' unassigned layers. It rotates and recentres the inner pair (U.3-4) and the outer pair (U.1-2) on
' that anchor. For each qualifying routing layer it copies the matching pair into a PNL-* data
' layer, tags the copied pads with an AUTOPANEL attribute and, on inner layers, adds a rectangular
' pad behind the label. It reads and writes the shared DLGV_LwGap, DLGV_JobInfo and GCBUNITS
' state, and unloads the unassigned layers before returning.
Imports WeldeNor

Public Class ClsAct_CreateLwGap

#Region "Fields"

    Private _bEng As Boolean
    Private _slg As String

#End Region

#Region "Properties"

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

#Region "Methods"

    ''' <summary>
    ''' bforview places the labels at the bed centre; otherwise bautomode chooses between
    ''' dialog-driven placement and the cursor position. bmk and bmr, set from the job or dialog
    ''' flags, decide whether inner and top/solder routing layers receive copies.
    ''' </summary>
    Public Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)
        Dim lgu, lgc, lgi, lgo, lgr As New ELayerGroup
        Dim dlu, dlr, dli, dlo, dlc As EDatalayer
        Dim phys As New EPhysicalLayers
        Dim pl As EPhysicalLayer
        Dim ul As New EUnassignedLayers
        Dim alr As New EALists, apr, aps As EAList
        Dim ft, fts As GCB_FONT
        Dim pos As New EPoint, dst As New EDistance, dsl As New EDistance, dsr As New EDistance, dss As New EDistance
        Dim epr As New Cls_ScriptTools
        Dim wid As Double, sep As Double, rex As Double, rey As Double, rx As Double, ry As Double
        Dim i As Integer, j As Integer, idin As Integer, idout As Integer, n As Integer
        Dim ext As ERect, plst As EPadList
        Dim bmk As Boolean, bmr As Boolean
        ' Value stored under the AUTOPANEL attribute on every pad this run tags on a routing
        ' layer.
        Dim pvname As String = MDL_GetManualAtbName("linewidth")

        ' Switches editing off for every layer first; each later step turns editing on only for
        ' the group it works on, so the MarkAll and copy calls act on that group.
        lgu.Text = "all"
        lgu.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditOff)

        ft = GCB_FONT.Arial
        wid = 0.5
        GCBUNITS = 2
        ' dss (150) is the text height passed to CreateText, which is why consecutive label lines
        ' are stepped 160 apart; dsr and wid are the other fixed text parameters.
        dsr.Value = 14
        dss.Value = 150
        n = 0

        ' The preview anchor is the bed centre, e.g. xMin 0 and xMax 600 give x = 300.
        If bforview = True Then
            pos.x.Value = EBedExtents.xMin + (EBedExtents.xMax - EBedExtents.xMin) / 2
            pos.y.Value = EBedExtents.yMin + (EBedExtents.yMax - EBedExtents.yMin) / 2
        Else
            If bautomode = True Then
                GCBUNITS = DLGV_LwGap.LocUnit
                bmk = DLGV_JobInfo.chkinn
                bmr = DLGV_JobInfo.chkout
                ' Side picks the panel edge: sides 1 and 3 scale the panel width px by LocRatioX
                ' and use y = -LocRatioY or py + LocRatioY; sides 2 and 4 scale py by LocRatioY
                ' and use x = px + LocRatioX or -LocRatioX. For px = 500 and LocRatioX = 0.4, side
                ' 1 gives x = 200.
                Select Case DLGV_LwGap.Side
                    Case 1
                        pos.x.Value = DLGV_JobInfo.px.Value * DLGV_LwGap.LocRatioX
                        pos.y.Value = -DLGV_LwGap.LocRatioY

                    Case 2
                        pos.x.Value = DLGV_JobInfo.px.Value + DLGV_LwGap.LocRatioX
                        pos.y.Value = DLGV_JobInfo.py.Value * DLGV_LwGap.LocRatioY

                    Case 3
                        pos.x.Value = DLGV_JobInfo.px.Value * DLGV_LwGap.LocRatioX
                        pos.y.Value = DLGV_JobInfo.py.Value + DLGV_LwGap.LocRatioY

                    Case 4
                        pos.x.Value = -DLGV_LwGap.LocRatioX
                        pos.y.Value = DLGV_JobInfo.py.Value * DLGV_LwGap.LocRatioY
                End Select
            Else
                GCBUNITS = 2

                ' In manual mode the routing-layer gates follow the dialog checkboxes rather than
                ' the job info flags.
                If DLGV_LwGap.ChkLW_Inn = True Or DLGV_LwGap.ChkRing_Inn = True Then bmk = True
                If DLGV_LwGap.ChkLW_out = True Or DLGV_LwGap.ChkRing_out = True Then bmr = True
                pos.x.Value = GF.CursorAbsX
                pos.y.Value = GF.CursorAbsY
                ' Side is stored back so the rotation steps below treat cursor placement the same
                ' way as auto placement.
                DLGV_LwGap.Side = MDL_GetManualCreationSide()
            End If
        End If


        ' One temporary layer per label: ul(1) outer ring, ul(2) outer trace/gap, ul(3) inner
        ' ring, ul(4) inner trace/gap. The group names U.1-2 and U.3-4 used later rely on this
        ' pairing.
        ul.AddNewUnassignedLayer()
        ul.AddNewUnassignedLayer()
        ul.AddNewUnassignedLayer()
        ul.AddNewUnassignedLayer()
        lgr.Text = ul(1).LayerGroupText
        lgo.Text = ul(2).LayerGroupText
        lgi.Text = ul(3).LayerGroupText
        lgc.Text = ul(4).LayerGroupText

        ' The text sizes, the 160 line step and the +50 pad margin below are applied under unit
        ' mode 2.
        GCBUNITS = 2

        dsl.Value = pos.x.Value
        dst.Value = pos.y.Value

        ' Inner column: the trace/gap line sits on the anchor and, if it was drawn, the ring line
        ' drops 160 below it; with only the ring checked, the ring line sits on the anchor itself.
        If DLGV_LwGap.ChkLW_Inn = True Then
            dlc = lgc.Layer(1)
            dlc.EditStatus = GCB_LAYER_EDIT_STATUS.EditNew
            dlc.CreateText("MinTrace/Gap:" & DLGV_LwGap.LW_inn & "/" & DLGV_LwGap.Gap_inn, dsl, dst, dss, 0, False, ft, False, dsr, wid, 1)
            dlc.EditStatus = GCB_LAYER_EDIT_STATUS.EditOff
        End If
        If lgc.Layer(1).HasData = True Then
            dst.Value = dst.Value - 160
        End If

        If DLGV_LwGap.ChkRing_Inn = True Then
            dli = lgi.Layer(1)
            dli.EditStatus = GCB_LAYER_EDIT_STATUS.EditNew
            dli.CreateText("MinRing:" & DLGV_LwGap.Ring_inn, dsl, dst, dss, 0, False, ft, False, dsr, wid, 1)
            dli.EditStatus = GCB_LAYER_EDIT_STATUS.EditOff
        End If

        ' The outer column restarts at the anchor and follows the same two-line layout on its own
        ' layers.
        dsl.Value = pos.x.Value
        dst.Value = pos.y.Value

        If DLGV_LwGap.ChkLW_out = True Then
            dlo = lgo.Layer(1)
            dlo.EditStatus = GCB_LAYER_EDIT_STATUS.EditNew
            dlo.CreateText("MinTrace/Gap:" & DLGV_LwGap.LW_out & "/" & DLGV_LwGap.Gap_out, dsl, dst, dss, 0, False, ft, False, dsr, wid, 1)
            dlo.EditStatus = GCB_LAYER_EDIT_STATUS.EditOff
        End If
        If lgo.Layer(1).HasData = True Then
            dst.Value = dst.Value - 160
        End If

        If DLGV_LwGap.ChkRing_out = True Then
            dlr = lgr.Layer(1)
            dlr.EditStatus = GCB_LAYER_EDIT_STATUS.EditNew
            dlr.CreateText("MinRing:" & DLGV_LwGap.Ring_out, dsl, dst, dss, 0, False, ft, False, dsr, wid, 1)
            dlr.EditStatus = GCB_LAYER_EDIT_STATUS.EditOff
        End If


        ' Turns on only ul(3) and ul(4), rotates about the anchor for side 2 (90) or side 4 (270),
        ' then centres the extents on the anchor. For extents x 100..700 and anchor x 300, rex =
        ' 400 and the shift is -100. rx and ry keep the rotated width and height for the backing
        ' pad.
        If DLGV_LwGap.ChkLW_Inn = True Or DLGV_LwGap.ChkRing_Inn = True Then
            lgu.Text = "U.3-4"
            lgu.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditNew)
            GF.MarkAll()
            If DLGV_LwGap.Side = 2 Then
                GF.Rotate(pos.x.Value, pos.y.Value, 90, False)
            ElseIf DLGV_LwGap.Side = 4 Then
                GF.Rotate(pos.x.Value, pos.y.Value, 270, False)
            End If
            GF.MarkAll(lgu.Text)
            ext = lgu.GetLayerExtents()
            rx = ext.xMax - ext.xMin
            ry = ext.yMax - ext.yMin
            rex = ext.xMin + (ext.xMax - ext.xMin) / 2
            rey = ext.yMin + (ext.yMax - ext.yMin) / 2
            Dim shx = pos.x.Value - rex
            Dim shy = pos.y.Value - rey

            GF.OffsetMarked(shx, shy)
            GF.Unmark()
            lgu.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditOff)
        End If
        ' Same recentring for the outer pair, but measured with CenterLineExtents, read before the
        ' remark. rx and ry are not updated here, so the backing pad size comes from the inner
        ' labels only.
        If DLGV_LwGap.ChkLW_out = True Or DLGV_LwGap.ChkRing_out = True Then
            lgu.Text = "U.1-2"
            lgu.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditNew)
            GF.MarkAll()
            If DLGV_LwGap.Side = 2 Then
                GF.Rotate(pos.x.Value, pos.y.Value, 90, False)
            ElseIf DLGV_LwGap.Side = 4 Then
                GF.Rotate(pos.x.Value, pos.y.Value, 270, False)
            End If
            ext = lgu.CenterLineExtents
            GF.MarkAll(lgu.Text)

            rex = ext.xMin + (ext.xMax - ext.xMin) / 2
            rey = ext.yMin + (ext.yMax - ext.yMin) / 2
            Dim shx = pos.x.Value - rex
            Dim shy = pos.y.Value - rey
            GF.OffsetMarked(shx, shy)
            GF.Unmark()
            lgu.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditOff)
        End If
        ' Only routing layers are handled: top and solder sides need bmr, inner sides need bmk,
        ' and any other side jumps to skp and moves on to the next layer.
        For j = 1 To phys.NLayers Step 1
            pl = phys(j)

            If pl.LayerType = GCB_PHYSLAYER_TYPE.RoutingLayer Then
                Select Case pl.Side
                    Case GCB_PHYSLAYER_SIDE.TopOrIn1Side, GCB_PHYSLAYER_SIDE.SolderSide
                        If bmr = False Then GoTo skp
                    Case GCB_PHYSLAYER_SIDE.InnerSide

                        If bmk = False Then GoTo skp
                    Case Else
                        GoTo skp
                End Select

                ' Finds target data layers by case-insensitive name, and a later match overrides
                ' an earlier one. On inner layers PNL-PIN receives the label copy and PNL-COMP the
                ' backing pad; on outer layers PNL-COMP receives the copy. If the matching label
                ' checkboxes are all off, GoTo skp abandons this physical layer.
                idin = 0
                idout = 0
                GF.Unmark()
                For i = 1 To pl.NDataLayers Step 1
                    dlu = pl.GetNthDataLayer(i)
                    If pl.Side = GCB_PHYSLAYER_SIDE.InnerSide Then
                        If DLGV_LwGap.ChkLW_Inn = False And DLGV_LwGap.ChkRing_Inn = False Then GoTo skp

                        If UCase(dlu.Name) = "PNL-COMP" Then
                            idin = i
                        ElseIf UCase(dlu.Name) = "PNL-PIN" Then
                            idout = i
                        End If
                    Else
                        If DLGV_LwGap.ChkLW_out = False And DLGV_LwGap.ChkRing_out = False Then GoTo skp

                        If UCase(dlu.Name) = "PNL-COMP" Then
                            idout = i
                        End If
                    End If


                Next
                ' With no named target, the first PNL-BED data layer receives the copy instead.
                If idout = 0 Then
                    For i = 1 To pl.NDataLayers Step 1
                        dlu = pl.GetNthDataLayer(i)
                        If UCase(dlu.Name) = "PNL-BED" Then
                            idout = i
                            Exit For
                        End If
                    Next
                End If

                ' n counts inner layers that get a copy, so the mirroring below alternates across
                ' them.
                If idout <> 0 Then
                    If pl.Side = GCB_PHYSLAYER_SIDE.InnerSide Then
                        lgu.Text = "U.3-4"
                        n = n + 1
                    Else
                        lgu.Text = "U.1-2"
                    End If
                    lgu.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditNew)
                    GF.MarkAll()
                    GF.CopyToBuffer()
                    ' The target is addressed as P<layer>.<data layer>, e.g. j = 3 and idout = 2
                    ' give "P3.2".
                    GF.InsertBufferTo("P" & j & "." & idout, True, 0, 0, False, False)

                    ' Inner copies are mirrored about the anchor's y on every second inner layer
                    ' (the 2nd, 4th, ...). Solder side copies are always mirrored, and top side
                    ' copies never are.
                    If pl.Side = GCB_PHYSLAYER_SIDE.InnerSide Then
                        If n Mod 2 = 0 Then GF.MirrorYMarked(pos.y, True)
                    ElseIf pl.Side = GCB_PHYSLAYER_SIDE.SolderSide Then
                        GF.MirrorYMarked(pos.y, True)
                    End If
                    dlu = pl.GetNthDataLayer(idout)
                    ' Marked pads on the target layer receive the AUTOPANEL attribute and are
                    ' unmarked, so a later pass does not tag them again.
                    plst = dlu.CreatePadList
                    Do While plst.Next = True
                        If plst.IsMarked = True Then
                            plst.AddPointAttributes()
                            plst.SetPointUserAttribute("AUTOPANEL", pvname)

                            plst.IsMarked = False
                        End If
                    Loop

                    GCBUNITS = 2

                    ' Backing pad: a new rectangular aperture 50 larger than the inner label block
                    ' in each direction, e.g. rx 600 and ry 300 give 650 by 350. It is appended to
                    ' the PNL-COMP layer's aperture list, flashed at the anchor, then tagged like
                    ' the copied pads.
                    If idin <> 0 Then
                        dli = pl.GetNthDataLayer(idin)
                        apr = alr(dli.ToolListNum)
                        apr.AddAper(apr.NApers)
                        apr.Aper(apr.NApers).SetNonCustom(GCB_APER_TYPE.Rectangular, rx + 50, ry + 50)
                        dli.PadAperNum = apr.NApers
                        dli.EditStatus = GCB_LAYER_EDIT_STATUS.EditNew
                        dli.CreatePad(pos.x, pos.y, 0)
                        plst = dli.CreatePadList

                        Do While plst.Next = True
                            If plst.IsMarked = True Then
                                plst.AddPointAttributes()
                                plst.SetPointUserAttribute("AUTOPANEL", pvname)

                                plst.IsMarked = False
                            End If
                        Loop
                    End If


                    ' Adds this physical layer to the group, so the following EditOff turns off
                    ' both the U pair and P<j> before the next layer.
                    lgu.Text = lgu.Text & ",P" & j
                    lgu.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditOff)
                End If

            End If
skp:
        Next
        ' Compresses each temporary layer's aperture list and unloads it, from ul(4) down to
        ' ul(1).
        For i = 4 To 1 Step -1
            dlu = ul(i)
            alr(dlu.ToolListNum).Compress()
            dlu.Unload(True)
        Next


    End Sub


#End Region

End Class
