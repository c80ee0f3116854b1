' Builds bed features: dot venting, a star of radial spokes, corner strengthening lines and
' sandwich lines beside the bed. Bed extents and panel border widths (pwleft, pwright, pwdown,
' pwup) come from the imported job module. Each method picks a data layer, appends a round
' aperture to its tool list, enables editing, and then vents or draws traces. CreateBarDot and
' CreateStarPanel share the first-venting flag, and CreateStarPanel stores the edge distance that
' GetIntPoint reads when clipping spokes.
Imports WeldeNor
Imports AutoFabPanel.DLGV_JobInfo

Public Class ClsAct_CreateBedInn
    ''' <summary>
    ''' Edge distance saved by CreateStarPanel. GetIntPoint reads it to decide whether spokes end on
    ''' the bed side or beyond it.
    ''' </summary>
    Dim dedgedist As Double
    ''' <summary>
    ''' Stays True until the first vent on this instance. That first DoVent result is undone and the
    ''' vent is run again, after which both venting methods vent once per call.
    ''' </summary>
    Dim bfirstventing As Boolean = True
    ''' <summary>
    ''' The dedge argument is replaced below by a value that depends on the unit. The saved global
    ''' unit is restored before returning, even after a vent error.
    ''' </summary>
    Public Sub CreateBarDot(ByVal slg As String _
                                           , ByVal skeepoutlg As String _
                                           , ByVal dmargin As Double _
                                           , ByVal dedge As Double _
                                           , ByVal iunit As Integer _
                                           , ByVal dapersize As Double _
                                           , ByVal dspace As Double)
        Dim playert As New WeldeNor.ELayerGroup
        Dim playerd As WeldeNor.EDatalayer
        Dim alists As New WeldeNor.EALists
        Dim alist As WeldeNor.EAList
        Dim iaper As Integer
        Dim pointunit As Integer = WeldeNor.Globals.GCBUNITS
        WeldeNor.Globals.GCBUNITS = iunit

        'set edge
        Select Case iunit
            Case WeldeNor.GCB_UNITS.GCB_INCHES
                dedge = 0.01
            Case WeldeNor.GCB_UNITS.GCB_MM
                dedge = 0.254
            Case WeldeNor.GCB_UNITS.GCB_MILS
                dedge = 10.0
            Case WeldeNor.GCB_UNITS.GCB_MICRONS
                dedge = 254.0
        End Select

        '....set keepoutlayer
        playert.Text = skeepoutlg
        playert.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_ALL)

        '....set tracelayer
        playert.Text = slg
        playerd = playert.Item(1)
        alist = alists.Item(playerd.ToolListNum)
        alist.AddAper(alist.NApers)
        alist.Aper(alist.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dapersize, dapersize)
        iaper = alist.NApers

        playerd.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WITHIN_RANGE
        ' Vents with dots of the new aperture in a perpendicular pattern spaced by dspace, keeping
        ' clear of the keepout layer.
        Try
            WeldeNor.Gf.DoVent(WeldeNor.GCB_VENT_TYPE.GCB_VENT_USE_PATTERN _
                            , playerd, skeepoutlg, dmargin, dedge _
                            , iaper, WeldeNor.GCB_VENT_ANGLE.GCB_PERPENDICULAR, dspace)
            If bfirstventing Then
                WeldeNor.Gf.UndoLastEdit()
                WeldeNor.Gf.DoVent(WeldeNor.GCB_VENT_TYPE.GCB_VENT_USE_PATTERN _
                , playerd, skeepoutlg, dmargin, dedge _
                , iaper, WeldeNor.GCB_VENT_ANGLE.GCB_PERPENDICULAR, dspace)
                bfirstventing = False
            End If
        Catch ex As Exception
            MsgBox("Error to Venting Dot !" & vbLf & "Message : " & ex.Message)
        End Try
        WeldeNor.Globals.GCBUNITS = pointunit
    End Sub

    ''' <summary>
    ''' ipl selects the physical layer. The vent goes on its data layer idl and the spokes on data
    ''' layer idl - 1. Margin, edge and spoke width are taken in useunit, which stays set afterward.
    ''' </summary>
    Public Sub CreateStarPanel(ByVal ipl As Long, ByVal idl As Long _
                              , ByVal skeepoutlayer As String _
                              , ByVal useunit As Integer _
                              , ByVal dmargin As Double _
                              , ByVal dedge As Double _
                               , ByVal dspokew As Double _
                               , ByVal ispokeleft As Integer _
                               , ByVal ispokeright As Integer _
                               , ByVal ispokedown As Integer _
                               , ByVal ispokeup As Integer _
                              )
        Dim js As New Cls_ScriptTools

        Dim plt As New WeldeNor.EPhysicalLayers, pl As WeldeNor.EPhysicalLayer
        Dim pd As WeldeNor.EDatalayer
        Dim pa As WeldeNor.EAList
        Dim pal As New WeldeNor.EALists

        Dim langleend, langlestart, lminrad As Double
        Dim iside As Integer
        Dim ipointbed As New WeldeNor.DPoint
        Dim dsafemargin As Double
        Dim dpx, dpy, dpleft, dpright, dpdown, dpup As Double

        WeldeNor.Globals.GCBUNITS = useunit

        'get bed center
        ipointbed.x = EBedExtents.xMin + (EBedExtents.xMax - EBedExtents.xMin) / 2.0
        ipointbed.y = EBedExtents.yMin + (EBedExtents.yMax - EBedExtents.yMin) / 2.0

        '. get rad
        lminrad = js.getleng(EBedExtents.xMin, EBedExtents.yMin, EBedExtents.xMax, EBedExtents.yMax) / 2.0

        'get for different spoke width not odd number
        dpx = px.Value
        dpy = py.Value
        dpleft = pwleft.Value
        dpright = pwright.Value
        dpdown = pwdown.Value
        dpup = pwup.Value
        ' Saved for GetIntPoint. A negative edge shortens the spoke reach by its size, so 250 with
        ' edge -5 becomes 245.
        dedgedist = dedge
        If dedgedist < 0.0 Then
            lminrad = lminrad + dedgedist
        End If

        ' Each border width loses margin plus edge. Example: pwleft 50 with margin 5 and edge 5
        ' gives 40.
        dsafemargin = dmargin + dedge
        dpleft = dpleft - dsafemargin
        dpdown = dpdown - dsafemargin
        dpright = dpright - dsafemargin
        dpup = dpup - dsafemargin
        WeldeNor.Gf.Unmark()
        pl = plt.Item(ipl)
        pd = pl.GetNthDataLayer(idl)
        pd.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WITHIN_RANGE

        pa = pal.Item(pd.ToolListNum)
        pa.AddAper(pa.NApers)

        ' The vent dot is one fifth of the smaller of the reduced left and up widths, so left 40
        ' and up 60 give 8. The right and down widths do not enter this choice.
        If dpleft < dpup Then
            pa.Aper(pa.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dpleft / 5.0, dpleft / 5.0)
        Else
            pa.Aper(pa.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dpup / 5.0, dpup / 5.0)
        End If

        ' The spacing passed is half the dot diameter, for example 4 for a dot of 8.
        WeldeNor.Gf.DoVent(WeldeNor.GCB_VENT_TYPE.GCB_VENT_USE_BOUNDARY, pd, skeepoutlayer, dmargin, dedge, pa.NApers, WeldeNor.GCB_VENT_ANGLE.GCB_VENT_0, pa.Aper(pa.NApers).Dim1 / 2.0, True)
        ' As in CreateBarDot, the first vent on this instance is undone and run once more.
        If bfirstventing Then
            WeldeNor.Gf.UndoLastEdit()
            WeldeNor.Gf.DoVent(WeldeNor.GCB_VENT_TYPE.GCB_VENT_USE_BOUNDARY, pd, skeepoutlayer, dmargin, dedge, pa.NApers, WeldeNor.GCB_VENT_ANGLE.GCB_VENT_0, pa.Aper(pa.NApers).Dim1 / 2.0, True)
            bfirstventing = False
        End If

        '***create spoke
        WeldeNor.Gf.Unmark()
        ' Spokes go on the data layer before the vented one and are traced with a new round
        ' aperture dspokew wide.
        pd = pl.GetNthDataLayer(idl - 1)
        pa = pal.Item(pd.ToolListNum)
        pa.AddAper(pa.NApers)
        pa.Aper(pa.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dspokew, dspokew)
        pd.TraceAperNum = pa.NApers
        pd.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WITHIN_RANGE

        'create line left
        iside = ispokeleft
        langlestart = js.getangle(ipointbed.x, ipointbed.y, EBedExtents.xMin, EBedExtents.yMax)
        langleend = js.getangle(ipointbed.x, ipointbed.y, EBedExtents.xMin, EBedExtents.yMin)
        DrawLine(iside, langlestart, langleend, "left", pd, lminrad, ipointbed)

        'create line right
        iside = ispokeright
        langlestart = js.getangle(ipointbed.x, ipointbed.y, EBedExtents.xMax, EBedExtents.yMin)
        ' Unlike the other sides, the end angle here has 360 added before DrawLine measures the
        ' span from the start angle.
        langleend = 360.0 + js.getangle(ipointbed.x, ipointbed.y, EBedExtents.xMax, EBedExtents.yMax)
        DrawLine(iside, langlestart, langleend, "right", pd, lminrad, ipointbed)

        'create line up
        iside = ispokeup
        langlestart = js.getangle(ipointbed.x, ipointbed.y, EBedExtents.xMax, EBedExtents.yMax)
        langleend = js.getangle(ipointbed.x, ipointbed.y, EBedExtents.xMin, EBedExtents.yMax)
        DrawLine(iside, langlestart, langleend, "up", pd, lminrad, ipointbed)

        'create line down
        iside = ispokedown
        langlestart = js.getangle(ipointbed.x, ipointbed.y, EBedExtents.xMin, EBedExtents.yMin)
        langleend = js.getangle(ipointbed.x, ipointbed.y, EBedExtents.xMax, EBedExtents.yMin)
        DrawLine(iside, langlestart, langleend, "down", pd, lminrad, ipointbed)

        js.Dispose()

    End Sub

    ''' <summary>
    ''' Draws icount spokes from locpt, evenly spaced inside the span and never on its two end
    ''' directions. step = |limit - start| / (icount + 1). For example, 135 to 225 with 2 spokes
    ''' gives step 30 and angles 165 and 195. A count of 0 draws nothing. Angles always grow from
    ''' dstartangle.
    ''' </summary>
    Private Sub DrawLine(ByRef icount As Long, ByRef dstartangle As Double, ByRef dlimitangle As Double _
                         , ByVal sside As String, ByRef ly As WeldeNor.EDatalayer _
                         , ByRef dleng As Double, ByVal locpt As WeldeNor.DPoint)

        Dim js As New Cls_ScriptTools
        Dim ipt1, ipt2 As New WeldeNor.DPoint
        Dim i As Long
        Dim dangle, dstart, distep, ddeplng As Double
        ddeplng = Math.Abs(dlimitangle - dstartangle) / (icount + 1)
        For i = 1 To icount
            dangle = dstartangle + (ddeplng * i)
            dstart = locpt.x
            distep = locpt.y
            ' A point dleng away at the spoke angle sets the direction. GetIntPoint then finds
            ' where that line meets the chosen bed side, and the trace runs from the centre to
            ' that point.
            ipt1 = js.GetAnglePoint(dstart, distep, dangle, dleng)
            'get interrupt 
            ipt2 = GetIntPoint(sside, locpt.x, locpt.y, ipt1.x, ipt1.y)
            ly.CreateTrace(New WeldeNor.EDistance(locpt.x), New WeldeNor.EDistance(locpt.y), New WeldeNor.EDistance(ipt2.x), New WeldeNor.EDistance(ipt2.y), 0)
        Next i

        js.Dispose()
    End Sub

    ''' <summary>
    ''' With a positive saved edge, the spoke ends on the bed side itself. With zero or a negative
    ''' edge, it ends on a line moved outward by the edge size, so xMax 300 with edge -5 puts the
    ''' right line at x 305. The side name is matched in any case, and an unknown name returns the
    ''' DPoint as created.
    ''' </summary>
    Private Function GetIntPoint(ByVal sside As String, ByVal dcx As Double, ByVal dcy As Double, ByRef locx As Double, ByRef locy As Double) As WeldeNor.DPoint
        Dim js As New Cls_ScriptTools
        Dim pt As New WeldeNor.DPoint
        Dim dnewxbed, dnewybed, dedgeAbs As Double
        dedgeAbs = Math.Abs(dedgedist)
        Select Case UCase(sside)
            Case "RIGHT"
                If dedgedist > 0.0 Then
                    pt = js.GetIntersectPoint(dcx, dcy, locx, locy, EBedExtents.xMax, EBedExtents.yMin, EBedExtents.xMax, EBedExtents.yMax)
                Else
                    dnewxbed = EBedExtents.xMax + dedgeAbs
                    pt = js.GetIntersectPoint(dcx, dcy, locx, locy, dnewxbed, EBedExtents.yMin, dnewxbed, EBedExtents.yMax)
                End If
            Case "LEFT"
                If dedgedist > 0.0 Then
                    pt = js.GetIntersectPoint(dcx, dcy, locx, locy, EBedExtents.xMin, EBedExtents.yMin, EBedExtents.xMin, EBedExtents.yMax)
                Else
                    dnewxbed = EBedExtents.xMin - dedgeAbs
                    pt = js.GetIntersectPoint(dcx, dcy, locx, locy, dnewxbed, EBedExtents.yMin, dnewxbed, EBedExtents.yMax)
                End If
            Case "DOWN"
                If dedgedist > 0.0 Then
                    pt = js.GetIntersectPoint(dcx, dcy, locx, locy, EBedExtents.xMin, EBedExtents.yMin, EBedExtents.xMax, EBedExtents.yMin)
                Else
                    dnewybed = EBedExtents.yMin - dedgeAbs
                    pt = js.GetIntersectPoint(dcx, dcy, locx, locy, EBedExtents.xMin, dnewybed, EBedExtents.xMax, dnewybed)
                End If
            Case "UP"
                If dedgedist > 0.0 Then
                    pt = js.GetIntersectPoint(dcx, dcy, locx, locy, EBedExtents.xMin, EBedExtents.yMax, EBedExtents.xMax, EBedExtents.yMax)
                Else
                    dnewybed = EBedExtents.yMax + dedgeAbs
                    pt = js.GetIntersectPoint(dcx, dcy, locx, locy, EBedExtents.xMin, dnewybed, EBedExtents.xMax, dnewybed)
                End If
        End Select
        js.Dispose()
        Return pt
    End Function

    ''' <summary>
    ''' Draws an L-shaped pair of traces, each dlineleng long, at every bed corner, centred in the
    ''' border strips. One aperture per side is appended to the passed list al, at 85% of that
    ''' side's width. A negative dedge first narrows every width by its size. Example: dwleft 40
    ''' gives a 34 aperture on x = xMin + 20. The global unit is not set here.
    ''' </summary>
    Public Sub CreateStrengthLine(ByVal slgcreate As String, ByRef al As WeldeNor.EAList, ByVal dedge As Double, ByVal dlineleng As Double)
        Dim g As New WeldeNor.ELayerGroup
        Dim y As WeldeNor.EDatalayer
        Dim dwup, dwdown, dwleft, dwright As Double
        Dim p1, p2 As New WeldeNor.EPoint

        g.Text = slgcreate

        dwleft = pwleft.Value
        dwright = pwright.Value
        dwdown = pwdown.Value
        dwup = pwup.Value
        If dedge < 0.0 Then
            dwleft = dwleft + dedge
            dwright = dwright + dedge
            dwdown = dwdown + dedge
            dwup = dwup + dedge
        End If
        y = g.Item(1)

        'left
        al.AddAper(al.NApers)
        al.Aper(al.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dwleft * 0.85, dwleft * 0.85)
        y.TraceAperNum = al.NApers
        ' Editing is enabled once, and every later trace on this layer relies on it.
        y.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WITHIN_RANGE
        p1.x.Value = EBedExtents.xMin + dwleft / 2.0
        p1.y.Value = EBedExtents.yMin + dwdown / 2.0
        p2.x.Value = EBedExtents.xMin + dwleft / 2.0
        p2.y.Value = EBedExtents.yMin + dwdown / 2.0 + dlineleng
        y.CreateTrace(p1.x, p1.y, p2.x, p2.y, 0)

        p1.x.Value = EBedExtents.xMin + dwleft / 2.0
        p1.y.Value = EBedExtents.yMax - dwup / 2.0
        p2.x.Value = EBedExtents.xMin + dwleft / 2.0
        p2.y.Value = EBedExtents.yMax - dwup / 2.0 - dlineleng
        y.CreateTrace(p1.x, p1.y, p2.x, p2.y, 0)

        'right
        al.AddAper(al.NApers)
        al.Aper(al.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dwright * 0.85, dwright * 0.85)
        y.TraceAperNum = al.NApers
        p1.x.Value = EBedExtents.xMax - dwright / 2.0
        p1.y.Value = EBedExtents.yMin + dwdown / 2.0
        p2.x.Value = EBedExtents.xMax - dwright / 2.0
        p2.y.Value = EBedExtents.yMin + dwdown / 2.0 + dlineleng
        y.CreateTrace(p1.x, p1.y, p2.x, p2.y, 0)

        p1.x.Value = EBedExtents.xMax - dwright / 2.0
        p1.y.Value = EBedExtents.yMax - dwup / 2.0
        p2.x.Value = EBedExtents.xMax - dwright / 2.0
        p2.y.Value = EBedExtents.yMax - dwup / 2.0 - dlineleng
        y.CreateTrace(p1.x, p1.y, p2.x, p2.y, 0)

        'down
        al.AddAper(al.NApers)
        al.Aper(al.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dwdown * 0.85, dwdown * 0.85)
        y.TraceAperNum = al.NApers
        p1.x.Value = EBedExtents.xMin + dwleft / 2.0
        p1.y.Value = EBedExtents.yMin + dwdown / 2.0
        p2.x.Value = EBedExtents.xMin + dwleft / 2.0 + dlineleng
        p2.y.Value = EBedExtents.yMin + dwdown / 2.0
        y.CreateTrace(p1.x, p1.y, p2.x, p2.y, 0)
        p1.x.Value = EBedExtents.xMax - dwright / 2.0
        p1.y.Value = EBedExtents.yMin + dwdown / 2.0
        p2.x.Value = EBedExtents.xMax - dwright / 2.0 - dlineleng
        p2.y.Value = EBedExtents.yMin + dwdown / 2.0
        y.CreateTrace(p1.x, p1.y, p2.x, p2.y, 0)

        'up
        al.AddAper(al.NApers)
        al.Aper(al.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dwup * 0.85, dwup * 0.85)
        y.TraceAperNum = al.NApers
        p1.x.Value = EBedExtents.xMin + dwleft / 2.0
        p1.y.Value = EBedExtents.yMax - dwup / 2.0
        p2.x.Value = EBedExtents.xMin + dwleft / 2.0 + dlineleng
        p2.y.Value = EBedExtents.yMax - dwup / 2.0
        y.CreateTrace(p1.x, p1.y, p2.x, p2.y, 0)
        p1.x.Value = EBedExtents.xMax - dwright / 2.0
        p1.y.Value = EBedExtents.yMax - dwup / 2.0
        p2.x.Value = EBedExtents.xMax - dwright / 2.0 - dlineleng
        p2.y.Value = EBedExtents.yMax - dwup / 2.0
        y.CreateTrace(p1.x, p1.y, p2.x, p2.y, 0)

    End Sub

    ''' <summary>
    ''' Draws one 10-mil trace parallel to the chosen bed side, ddist outside it and as long as that
    ''' side. The aperture is sized under mils, then the unit switches to iunit for the position and
    ''' stays there. An iside matching no enumSW_side case still appends the aperture but draws
    ''' nothing. Example: xMin 0 and ddist 20 on the left give a line at x -20 from yMin to yMax.
    ''' </summary>
    Public Sub CreateSandWichLine(ByVal slg As String, ByRef al As WeldeNor.EAList, ByVal iunit As Integer, ByVal ddist As Double, ByVal iside As Integer)
        Dim playergroup As New WeldeNor.ELayerGroup
        Dim pl As WeldeNor.EDatalayer
        Dim dapersize As New WeldeNor.EDistance, x As New WeldeNor.EPoint, y As New WeldeNor.EPoint

        WeldeNor.Globals.GCBUNITS = GCB_UNITS.GCB_MILS
        dapersize.Value = 10.0
        WeldeNor.Globals.GCBUNITS = iunit

        playergroup.Text = slg
        pl = playergroup.Item(1)

        'd-code
        al.AddAper(al.NApers)
        al.Aper(al.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dapersize.Value, dapersize.Value)
        pl.TraceAperNum = al.NApers

        pl.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WITHIN_RANGE

        Select Case iside
            Case enumSW_side.left
                x.x.Value = EBedExtents.xMin - ddist
                x.y.Value = EBedExtents.yMin
                y.x.Value = x.x.Value
                y.y.Value = EBedExtents.yMax
                pl.CreateTrace(x.x, x.y, y.x, y.y, 0)
            Case enumSW_side.down
                x.x.Value = EBedExtents.xMin
                x.y.Value = EBedExtents.yMin - ddist
                y.x.Value = EBedExtents.xMax
                y.y.Value = x.y.Value
                pl.CreateTrace(x.x, x.y, y.x, y.y, 0)
            Case enumSW_side.right
                x.x.Value = EBedExtents.xMax + ddist
                x.y.Value = EBedExtents.yMin
                y.x.Value = x.x.Value
                y.y.Value = EBedExtents.yMax
                pl.CreateTrace(x.x, x.y, y.x, y.y, 0)
            Case enumSW_side.up
                x.x.Value = EBedExtents.xMin
                x.y.Value = EBedExtents.yMax + ddist
                y.x.Value = EBedExtents.xMax
                y.y.Value = x.y.Value
                pl.CreateTrace(x.x, x.y, y.x, y.y, 0)

        End Select
    End Sub

End Class
