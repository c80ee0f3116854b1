' Places target pads in rows and columns outside the panel outline on one layer, after choosing a
' drill tool or aperture for them. Callers set the write-only properties and then call Act. Act
' picks or creates the tool, builds one group of pads at the origin, moves the group beside a
' panel edge and repeats it along that edge. It does this for the bottom, top, left and right
' edges in turn. Assignatb tags the new pads with an AUTOPANEL attribute named after their side,
' then clears the marks so the next marked extent covers only the next group. Act rewrites
' _slayertype to "inn" or "out", and Assignatb reads it afterwards.
Imports WeldeNor


Public Class ClsAct_CreateInnHole

#Region "Varible"
    Private _binn As Boolean
    Private _bforview As Boolean
    Private _iunit As Integer
    Private _imode As Integer
    Private _countX As Integer
    Private _countY As Integer
    ''' <summary>
    ''' Pads per group, already increased by one in the CountGroup setter.
    ''' </summary>
    Private _countGroup As Integer
    Private _distX As Double
    Private _distY As Double
    Private _holesize As Double
    Private _dist2panel As Double
    Private _distEach As Double
    Private _slg As String
    Private _slayertype As String
    ''' <summary>
    ''' _imode is compared against these values; any value other than byCount takes the byDist
    ''' branches.
    ''' </summary>
    Private Enum Mode
        byCount
        byDist
    End Enum

#End Region

#Region "New/Parameters"

    Public WriteOnly Property RunLayer() As String
        Set(ByVal value As String)
            _slg = value
        End Set
    End Property

    Public WriteOnly Property RunLayerType() As String
        Set(ByVal value As String)
            _slayertype = value
        End Set
    End Property

    '是否內層
    Public WriteOnly Property IsInnLayer() As Boolean
        Set(ByVal value As Boolean)
            _binn = value
        End Set
    End Property

    Public WriteOnly Property IsForView() As Boolean
        Set(ByVal value As Boolean)
            _bforview = value
        End Set
    End Property

    Public WriteOnly Property Unit() As Integer
        Set(ByVal value As Integer)
            _iunit = value
        End Set
    End Property

    Public WriteOnly Property CreateMode() As Integer
        Set(ByVal value As Integer)
            _imode = value
        End Set
    End Property

    Public WriteOnly Property CountX() As Integer
        Set(ByVal value As Integer)
            _countX = value
        End Set
    End Property

    Public WriteOnly Property CountY() As Integer
        Set(ByVal value As Integer)
            _countY = value
        End Set
    End Property

    Public WriteOnly Property CountGroup() As Integer
        Set(ByVal value As Integer)
            ' Stored plus one because the group loops run 1 To _countGroup, so CountGroup = 2
            ' yields three pads per group.
            _countGroup = value + 1
        End Set
    End Property

    Public WriteOnly Property DistX() As Double
        Set(ByVal value As Double)
            _distX = value
        End Set
    End Property

    Public WriteOnly Property DistY() As Double
        Set(ByVal value As Double)
            _distY = value
        End Set
    End Property

    Public WriteOnly Property HoleSize() As Double
        Set(ByVal value As Double)
            _holesize = value
        End Set
    End Property

    Public WriteOnly Property Dist2Panel() As Double
        Set(ByVal value As Double)
            _dist2panel = value
        End Set
    End Property

    Public WriteOnly Property DistEachHole() As Double
        Set(ByVal value As Double)
            _distEach = value
        End Set
    End Property
#End Region

#Region "Act"
    ''' <summary>
    ''' Runs in a fixed order: choose the pad tool, work out the count and spacing per side, then
    ''' run two passes. The first pass fills the bottom and top edges along X; the second fills the
    ''' left and right edges along Y.
    ''' </summary>
    Public Sub Act()
        Dim iholeno As Integer

        Dim lgRun, lgAll As New WeldeNor.ELayerGroup
        Dim edlay As WeldeNor.EDatalayer
        Dim erks As New WeldeNor.ERacks
        Dim erk As WeldeNor.ERack

        'aperture list info
        Dim ealists As New WeldeNor.EALists
        Dim ealist As WeldeNor.EAList

        '總個數
        Dim iNumX, iNumY As Integer

        '第幾面
        Dim iFi As Integer
        Dim i, j As Integer
        Dim dCalX, dCalY As Double
        Dim dMountX, dMountY As Double
        Dim g_currentPoint As New WeldeNor.EPoint
        Dim scpToll As New Cls_ScriptTools
        Dim scpToll2 As New Cls_ScriptTools


        Dim erect As New WeldeNor.ERect

        '***********
        lgRun.Text = _slg

        edlay = lgRun.Item(1)
        ' The caller's unit is set before any size is applied, and set again after the branches
        ' below switch temporarily to unit 2.
        Globals.GCBUNITS = _iunit

        '防靶大小從tool抓
        If edlay.ToolListType = GCB_TOOL_LIST_TYPE.GCBTL_DRILL Then
            erk = erks.Item(edlay.ToolListNum)

            ' This match is case-sensitive, unlike the aperture branch. A layer type other than
            ' these two leaves iholeno at 0.
            Select Case _slayertype

                Case "inndrill"
                    iholeno = GetDrillNo(erk, False) '防靶放在既有的tool
                    _slayertype = "inn"
                Case "outdrill"
                    iholeno = GetDrillNo(erk, True)   '防靶放在既有的tool
                    _slayertype = "out"
            End Select
        Else
            '防靶大小從aperture抓
            ealist = ealists.Item(edlay.ToolListNum)
            ' An aperture is appended, and Aper(NApers) is then shaped as the target.
            ealist.AddAper(ealist.NApers)

            Select Case LCase(_slayertype)
                Case "innmap"
                    ' Donut whose inner size is 90% of the outer one, e.g. a hole size of 2.0
                    ' gives an inner size of 1.8.
                    ealist.Aper(ealist.NApers).SetNonCustom(GCB_APER_TYPE.GCBAT_DONUT, _holesize, _holesize - _holesize * 0.1)
                    iholeno = ealist.NApers
                    _slayertype = "inn"
                Case "outmap"
                    ealist.Aper(ealist.NApers).SetNonCustom(GCB_APER_TYPE.GCBAT_DONUT, _holesize, _holesize - _holesize * 0.1)
                    iholeno = ealist.NApers
                    _slayertype = "out"
                Case "inn", "out"
                    If edlay.Polarity = GCB_LAYER_POLARITY.GCBLP_NEGATIVE Then
                        ealist.Aper(ealist.NApers).SetNonCustom(GCB_APER_TYPE.GCBAT_SQUARE, _holesize, _holesize)
                        ' Unit 2 is switched on before the second SetNonCustom, so the +44 growth
                        ' is measured in unit 2, not in the caller's unit.
                        Globals.GCBUNITS = 2
                        ealist.Aper(ealist.NApers).SetNonCustom(GCB_APER_TYPE.GCBAT_SQUARE, ealist.Aper(ealist.NApers).Dim1 + 44, ealist.Aper(ealist.NApers).Dim2 + 44)
                    Else
                        ealist.Aper(ealist.NApers).SetNonCustom(GCB_APER_TYPE.GCBAT_ROUND, _holesize, _holesize)
                        Globals.GCBUNITS = 2
                        ealist.Aper(ealist.NApers).SetNonCustom(GCB_APER_TYPE.GCBAT_DONUT, ealist.Aper(ealist.NApers).Dim1 + 24, ealist.Aper(ealist.NApers).Dim2 + 4)
                    End If
                    iholeno = ealist.NApers
            End Select
        End If

        ' Restored so the placement distances below are read in the caller's unit.
        Globals.GCBUNITS = _iunit
        If _bforview = False Then
            lgAll.Text = "all"
            lgAll.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCBLES_EDITABLE) '若不解鎖的話，外層touch不到
        End If

        edlay.EditStatus = GCB_LAYER_EDIT_STATUS.GCBLES_ACTIVE
        ' Each CreatePad call below uses the tool chosen above.
        edlay.PadAperNum = iholeno

        If _imode = Mode.byCount Then
            iNumX = _countX
            iNumY = _countY
            ' Splits the panel into countX+1 equal gaps, e.g. px=500 with countX=4 gives
            ' dCalX=100, so pads sit at 100, 200, 300 and 400.
            dCalX = DLGV_JobInfo.px.Value / (iNumX + 1)
            dCalY = DLGV_JobInfo.py.Value / (iNumY + 1)
        Else
            dCalX = DLGV_JobInfo.px.Value / _distX

            ' Format "#" rounds to a whole number. A non-integer quotient keeps the rounded count,
            ' e.g. 500/120=4.17 gives 4. An exact quotient drops one, e.g. 480/120=4 gives 3, so
            ' no pad lands on the panel edge.
            If CDbl(Format(dCalX, "#")) < dCalX Or CDbl(Format(dCalX, "#")) > dCalX Then
                iNumX = Format(dCalX, "#")
            Else
                iNumX = Format(dCalX, "#") - 1
            End If

            dCalY = DLGV_JobInfo.py.Value / _distY

            If CDbl(Format(dCalY, "#")) < dCalY Or CDbl(Format(dCalY, "#")) > dCalY Then
                iNumY = Format(dCalY, "#")
            Else
                iNumY = Format(dCalY, "#") - 1
            End If

            ' In byDist mode the step between copies is the requested distance itself.
            dCalX = _distX
            dCalY = _distY

        End If

        For iFi = 1 To 2
            dMountX = 0
            dMountY = 0

            For j = 1 To _countGroup '(這是一面每一組的個數)
                ' Builds one group at the origin with pads _distEach apart along X.
                edlay.CreatePad(New WeldeNor.EDistance(dMountX), New WeldeNor.EDistance(dMountY), 0)
                dMountX = dMountX + _distEach
            Next

            ' The relative origin is zeroed at the centre of the marked extent, so the later move
            ' places the group by its centre.
            If scpToll.GetMarkedSize(_slg, erect) Then
                g_currentPoint.x.Value = erect.xMin + (erect.xMax - erect.xMin) / 2
                g_currentPoint.y.Value = erect.yMin + (erect.yMax - erect.yMin) / 2
                WeldeNor.Gf.JumpXY(g_currentPoint.x, g_currentPoint.y)
                WeldeNor.Gf.ZeroRelative()
            End If

            If _imode = Mode.byCount Then
                dMountX = 0 + dCalX
            Else
                ' Centres the row, e.g. px=500, distX=120, iNumX=4 gives (500-360)/2=70, so pads
                ' sit at 70, 190, 310 and 430.
                dMountX = (DLGV_JobInfo.px.Value - (iNumX - 1) * dCalX) / 2
                dMountX = 0 + dMountX
            End If

            '要拉幾面大板
            If iFi = 1 Then
                ' The first side lies _dist2panel below the panel and the second lies the same
                ' distance above py.
                dMountY = 0 - _dist2panel
            Else
                dMountY = DLGV_JobInfo.py.Value + _dist2panel
            End If

            WeldeNor.Gf.JumpXY(New WeldeNor.EDistance(dMountX), New WeldeNor.EDistance(dMountY))
            ' The relative reading is the move from the zeroed group centre to the target, so the
            ' marked group is shifted by exactly that amount.
            WeldeNor.Gf.OffsetMarked(New WeldeNor.EDistance(WeldeNor.Gf.RelativeX), New WeldeNor.EDistance(WeldeNor.Gf.RelativeY))


            'Common function
            If _bforview = False Then
                Assignatb(False)   '不在bot的時候做
            End If


            ' Repeats the marked group iNumX-1 times with a step of dCalX. Assignatb(True) then
            ' tags the copies and unmarks every pad, so the next side starts from an empty
            ' selection.
            For i = 2 To iNumX
                scpToll2.Copy2Offset(dCalX, 0)
            Next

            'AOI 的pad一定要有attributes(Genesis特性) 要不然AOI無法辨別是防靶
            Assignatb(True)
        Next


        ' Mirrors the first pass with X and Y swapped. Groups run along Y at the origin, are
        ' placed left at -dist2panel and right at px+dist2panel, and are repeated upward by dCalY.
        For iFi = 1 To 2
            dMountX = 0
            dMountY = 0

            For j = 1 To _countGroup '(這是一面每一組的個數)
                edlay.CreatePad(New WeldeNor.EDistance(dMountX), New WeldeNor.EDistance(dMountY), 0)
                dMountY = dMountY + _distEach
            Next

            If scpToll.GetMarkedSize(_slg, erect) Then
                g_currentPoint.x.Value = erect.xMin + (erect.xMax - erect.xMin) / 2
                g_currentPoint.y.Value = erect.yMin + (erect.yMax - erect.yMin) / 2
                WeldeNor.Gf.JumpXY(g_currentPoint.x, g_currentPoint.y)
                WeldeNor.Gf.ZeroRelative()
            End If

            If _imode = Mode.byCount Then
                dMountY = 0 + dCalY
            Else
                dMountY = (DLGV_JobInfo.py.Value - (iNumY - 1) * dCalY) / 2
                dMountY = 0 + dMountY
            End If


            '要拉幾面大板
            If iFi = 1 Then
                dMountX = 0 - _dist2panel
            Else
                dMountX = DLGV_JobInfo.px.Value + _dist2panel
            End If


            WeldeNor.Gf.JumpXY(New WeldeNor.EDistance(dMountX), New WeldeNor.EDistance(dMountY))
            WeldeNor.Gf.OffsetMarked(New WeldeNor.EDistance(WeldeNor.Gf.RelativeX), New WeldeNor.EDistance(WeldeNor.Gf.RelativeY))


            'Common function
            If _bforview = False Then
                Assignatb(False) '不是外層 則做atb
            End If

            ' Only this pass puts the marked group in the buffer before the copies.
            WeldeNor.Gf.CopyToBuffer()

            For i = 2 To iNumY
                scpToll2.Copy2Offset(0, dCalY)
            Next
            Assignatb(True)
        Next

    End Sub

    ''' <summary>
    ''' Returns the rack index of an unplated drill of _holesize and adds one when none matches. In
    ''' inner mode a new drill is always appended at the end. In outer mode it is inserted before
    ''' the first larger drill.
    ''' </summary>
    Private Function GetDrillNo(ByRef rk As WeldeNor.ERack, ByVal bOutMode As Boolean) As Integer
        Dim id As Integer = Nothing
        Dim i As Integer
        Dim paramdiam As New WeldeNor.EDistance
        Dim paramfeed As New WeldeNor.EDistance
        Dim iabovedrl As Integer

        If rk.NDrills <> 0 Then
            For i = 1 To rk.NDrills
                ' This is an exact Double comparison, so a diameter that differs only by rounding
                ' counts as no match.
                If rk.Drill(i).Diam.Value = _holesize Then
                    id = i
                    Exit For
                End If
            Next
        End If

        ' The scan starts at drill 2 when drill 1 uses spindle 1. For example, a rack of
        ' 0.3/0.5/0.8 with hole 0.6 and drill 1 not on spindle 1 gets the new drill inserted at
        ' index 3.
        If bOutMode = True And id = 0 And rk.NDrills > 0 Then
            If rk.Drill(1).Spindle = 1 Then
                iabovedrl = 2
            Else
                iabovedrl = 1
            End If

            '外層找此tool後方是否有比鑽孔大的tool存在
            If iabovedrl <= rk.NDrills Then
                For i = iabovedrl To rk.NDrills
                    If rk.Drill(i).Diam.Value > _holesize Then
                        ' The new drill is added after index i-1 and then addressed as Drill(i),
                        ' shifting the larger drills up by one.
                        rk.AddDrill(i - 1)
                        paramdiam.Value = _holesize
                        rk.Drill(i).Diam = paramdiam
                        rk.Drill(i).IsPlated = False
                        rk.Drill(i).Spindle = 1
                        ' Multiplying by zero discards the old feed, so the feed is set to the
                        ' hole size.
                        paramfeed.Value = rk.Drill(i).Feed.Value * 0 + _holesize
                        rk.Drill(i).Feed = paramfeed
                        id = i
                        Exit For
                    End If
                Next
            End If
        End If

        ' Reached in inner mode, or in outer mode when no larger drill exists; the drill goes at
        ' the end of the rack.
        If id = 0 Then
            rk.AddDrill(rk.NDrills)

            paramdiam.Value = _holesize
            rk.Drill(rk.NDrills).Diam = paramdiam
            rk.Drill(rk.NDrills).IsPlated = False
            rk.Drill(rk.NDrills).Spindle = 1
            paramfeed.Value = rk.Drill(rk.NDrills).Feed.Value * 0 + _holesize
            rk.Drill(rk.NDrills).Feed = paramfeed

            id = rk.NDrills
        End If


        ' Tool codes are renumbered 1..NDrills in rack order, so an insertion keeps the codes
        ' consecutive.
        For i = 1 To rk.NDrills
            rk.Drill(i).TCode = i
        Next

        Return id
    End Function

    ''' <summary>
    ''' Walks every pad of the layer and tags the untagged ones. When bunmark is True it also
    ''' unmarks every pad, which Act relies on to isolate the next group.
    ''' </summary>
    Public Sub Assignatb(ByVal bunmark As Boolean)
        Dim lgRun As New WeldeNor.ELayerGroup
        Dim edlay As WeldeNor.EDatalayer
        Dim epadl As WeldeNor.EPadList
        Dim iup As Integer
        Dim iright As Integer
        Dim ileft As Integer
        Dim idown As Integer

        '此method 必須要在工作方窗且解鎖 才會分正確

        lgRun.Text = _slg
        edlay = lgRun.Item(1)
        ' Any layer type other than "out" gets the "inn" prefix.
        Dim sprefix As String = If(LCase(_slayertype) = "out", "out", "inn")

        epadl = edlay.CreatePadList

        While epadl.Next

            ' Pads that already carry attributes keep them. The side counters start at 1 on each
            ' call and count only newly tagged pads.
            If epadl.PadHasAttributes = False Then
                epadl.AddPointAttributes()

                'up
                If epadl.y > DLGV_JobInfo.py.Value Then
                    iup = iup + 1
                    epadl.SetPointUserAttribute("AUTOPANEL", sprefix & "_up" & iup)

                ElseIf epadl.x < 0 Then
                    ileft = ileft + 1
                    epadl.SetPointUserAttribute("AUTOPANEL", sprefix & "_left" & ileft)

                ElseIf epadl.y < 0 Then
                    idown = idown + 1
                    epadl.SetPointUserAttribute("AUTOPANEL", sprefix & "_down" & idown)

                ElseIf epadl.x > DLGV_JobInfo.px.Value Then
                    iright = iright + 1
                    epadl.SetPointUserAttribute("AUTOPANEL", sprefix & "_right" & iright)

                End If
            End If

            ' Unmarking happens whether or not the pad was tagged in this call.
            If bunmark Then
                epadl.IsMarked = False
            End If

        End While


    End Sub

#End Region


End Class
