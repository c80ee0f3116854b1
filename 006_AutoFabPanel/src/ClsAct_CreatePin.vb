' Places tooling-pin pads around the outside of a panel on one layer and, unless only previewing,
' tags each new pad with an AUTOPANEL point attribute naming its side and number. A caller sets
' the write-only properties and then calls Act. Act asks CreatePadAper for a drill or aperture
' that fits the layer's type and polarity, makes it the layer's pad tool, and places pads at
' points that GetCreatePoint computes from the panel size in DLGV_JobInfo. Globals.GCBUNITS is
' shared state that many steps switch, so each dimension is taken in whatever unit was set last.
' Assignatb runs after each group of pads and relies on new pads being the only ones without
' attributes.
Option Explicit On

Imports System.Math
Imports AutoFabPanel.frmMain
Imports AutoFabPanel.GlobalVariable
Imports GenesisPlugin.Help
Imports WeldeNor

Public Class ClsAct_CreatePin
    ''' <summary>
    ''' Each position names the panel edge a pad sits beyond and the corner from which its pitch is
    ''' measured. The values run around the panel, starting on the bottom edge at the left corner.
    ''' </summary>
    Private Enum PinLoc As Integer
        DownSide_Left = 1
        DownSide_Right = 2
        RightSide_Down = 3
        RightSide_Up = 4
        UpSide_Right = 5
        UpSide_Left = 6
        LeftSide_Up = 7
        LeftSide_Down = 8
    End Enum
    ''' <summary>
    ''' With this set, pads are placed but not tagged, the mask-window step is skipped, and
    ''' CreatePadAper renames the physical layer to "map".
    ''' </summary>
    Private _bforview As Boolean
    Private _bleftright As Boolean
    Private _bupdown As Boolean
    ''' <summary>
    ''' With _boffset set, only the last pin is shifted by _offsetdist.
    ''' </summary>
    Private _boffset As Boolean
    ''' <summary>
    ''' Mask-window mode gives the side pins of an outer solder-joint layer a separate, smaller
    ''' rectangle aperture after placement.
    ''' </summary>
    Private _bmaskwindow As Boolean
    Private _slg As String
    ''' <summary>
    ''' Index into EPhysicalLayers. The layer it picks decides the aperture kind, and it must be
    ''' above zero for the mask-window step.
    ''' </summary>
    Private _ipl As Integer
    Private _iunit As Integer
    ''' <summary>
    ''' _count pins go to every enabled corner; the _countleftdown pins after them go only to the
    ''' bottom-left and left-bottom positions.
    ''' </summary>
    Private _count As Integer
    Private _countleftdown As Integer
    ''' <summary>
    ''' Zero adds _offsetdist to the last pin's pitch; any other value subtracts it.
    ''' </summary>
    Private _offsetmode As Integer
    Private _distpanel As EDistance
    Private _distpin2pin As EDistance
    Private _pinsize As EDistance
    Private _offsetdist As EDistance

    Public WriteOnly Property IsForView As Boolean
        Set(ByVal value As Boolean)
            _bforview = value
        End Set
    End Property

    Public WriteOnly Property RunLayer As String
        Set(ByVal value As String)
            _slg = value
        End Set
    End Property

    Public WriteOnly Property PLno As Integer
        Set(ByVal value As Integer)
            _ipl = value
        End Set
    End Property

    Public WriteOnly Property Unit As Integer
        Set(ByVal value As Integer)
            _iunit = value
            ' Also switches the shared unit at once, so it is active for any EDistance values
            ' assigned afterwards.
            Globals.GCBUNITS = value
        End Set
    End Property

    Public WriteOnly Property PinCount As Integer
        Set(ByVal value As Integer)
            _count = value
        End Set
    End Property

    Public WriteOnly Property PinCountLeftDown As Integer
        Set(ByVal value As Integer)
            _countleftdown = value
        End Set
    End Property

    Public WriteOnly Property IsRunLeftRight As Boolean
        Set(ByVal value As Boolean)
            _bleftright = value
        End Set
    End Property

    Public WriteOnly Property IsRunUpDown As Boolean
        Set(ByVal value As Boolean)
            _bupdown = value
        End Set
    End Property

    Public WriteOnly Property Dist2Panel As Double
        Set(ByVal value As Double)
            ' Each assignment makes a fresh EDistance; GetCreatePoint later reads it through
            ' Value.
            _distpanel = New EDistance
            _distpanel.Value = value
        End Set
    End Property

    Public WriteOnly Property DistPin2Pin As Double
        Set(ByVal value As Double)
            _distpin2pin = New EDistance
            _distpin2pin.Value = value
        End Set
    End Property

    Public WriteOnly Property PinSize As Double
        Set(ByVal value As Double)
            _pinsize = New EDistance
            _pinsize.Value = value
        End Set
    End Property

    Public WriteOnly Property IsUseOffset As Boolean
        Set(ByVal value As Boolean)
            _boffset = value
        End Set
    End Property

    Public WriteOnly Property OffsetSide As Integer
        Set(ByVal value As Integer)
            _offsetmode = value 'Top left for 0
        End Set
    End Property
    Public WriteOnly Property OffsetDist As Double
        Set(ByVal value As Double)
            _offsetdist = New EDistance
            _offsetdist.Value = value
        End Set
    End Property
    Public WriteOnly Property IsMaskWindowMode As Boolean
        Set(ByVal value As Boolean)
            _bmaskwindow = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the pad tool, places all pins and tags them. Nothing is placed when CreatePadAper
    ''' returns 0.
    ''' </summary>
    Public Sub Act()
        Dim ilg As New ELayerGroup
        Dim jPLs As New EPhysicalLayers
        Dim kPL As EPhysicalLayer
        Dim sDL As EDatalayer
        Dim iaper As Integer
        Dim i As Integer
        Dim itotalpins As Integer
        Dim koffpoint As New EPoint
        Dim klist As EPadList
        Dim ialist As EAList
        Dim binner As Boolean

        ' Setting Text selects layers by name. Only the first data layer of the group is used,
        ' here and again in Assignatb.
        ilg.Text = _slg
        sDL = ilg(1)
        iaper = CreatePadAper(sDL)
        ' Zero means CreatePadAper rejected the mask settings, so no pads are placed.
        If iaper <> 0 Then
            sDL.PadAperNum = iaper
            sDL.EditStatus = GCB_LAYER_EDIT_STATUS.gcbLAYER_EDIT_SINGLE

            ' CreatePadAper can leave the unit at whatever its last aperture call used, often mil.
            ' Pad coordinates must be given in the job unit.
            Globals.GCBUNITS = _iunit

            ' Example: PinCount 3 and PinCountLeftDown 2 give 5 pins. Pins 1 to 3 go to all
            ' enabled corners, pins 4 and 5 only to the bottom-left and left-bottom positions, and
            ' pin 5 is the one the offset shifts.
            itotalpins = _count + _countleftdown
            For i = 1 To _count
                ' binner marks the last pin overall, the only one GetCreatePoint shifts. When
                ' extra pins follow, the last regular pin stays unshifted.
                If i = _count And _countleftdown = 0 Then binner = True
                CreateEachLocationPin(sDL, i, itotalpins, binner)
            Next

            If _countleftdown > 0 Then
                binner = False
                ' Extra pins continue the pitch from the same corners, so pin i still sits (i - 1)
                ' pitches along.
                For i = _count + 1 To itotalpins
                    If i = itotalpins Then binner = True
                    'Up
                    If _bupdown Then
                        koffpoint = GetCreatePoint(i, PinLoc.DownSide_Left, binner)
                        sDL.CreatePad(koffpoint.x, koffpoint.y, 0)
                        ' Tagging right after each direction lets Assignatb apply its flag to just
                        ' the pads created since its previous call.
                        If Not _bforview Then Assignatb(True)
                    End If
                    If _bleftright Then
                        ' Extra left/right pins only go up the left edge from the bottom corner.
                        koffpoint = GetCreatePoint(i, PinLoc.LeftSide_Down, binner)
                        sDL.CreatePad(koffpoint.x, koffpoint.y, 0)
                        If Not _bforview Then Assignatb(False)
                    End If
                Next
            End If


            ' Applies only on an outer (top or bottom) solder-joint layer, with both directions
            ' run and positive polarity.
            If _bmaskwindow And Not _bforview Then
                If _ipl > 0 Then
                    kPL = jPLs(_ipl)
                    If kPL.LayerType = GCB_PHYSLAYER_TYPE.gcbPHYSLAYER_SOLDER_JOINT AndAlso (kPL.Side = GCB_PHYSLAYER_SIDE.gcbPHYSLAYER_SIDE_TOP Or kPL.Side = GCB_PHYSLAYER_SIDE.gcbPHYSLAYER_SIDE_BOTTOM) Then
                        If _bleftright And _bupdown Then
                            If sDL.Polarity = GCB_LAYER_POLARITY.gcbPOS_POLARITY Then
                                ialist = New EAList
                                ialist.Index = sDL.ToolListNum
                                ' The 230 by 230 size is given in mil, and the unit stays mil
                                ' after this step.
                                Globals.GCBUNITS = GCB_UNITS.MIL
                                ' Appending after the last entry puts the new aperture at index
                                ' NApers, which is how the next lines address it.
                                ialist.AddAper(ialist.NApers)
                                ialist(ialist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_RECTANGLE, 230, 230) '縮小0,3mm(一辺）
                                klist = sDL.CreatePadList
                                While klist.Next
                                    ' Only pads left of 0 or right of the panel width, which are
                                    ' the left and right pins, switch to the new rectangle. Top
                                    ' and bottom pins keep the pad aperture.
                                    If klist.x < 0 Or klist.x > DLGV_JobInfo.px.Value Then klist.PadToolNum = ialist.NApers
                                End While
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Places pin ipinno at both ends of each enabled pair of edges. Up/down gives four pads on the
    ''' bottom and top edges; left/right gives four on the left and right edges. The pads mirror
    ''' each other because each is measured from its own corner.
    ''' </summary>
    Private Sub CreateEachLocationPin(ByRef DL As EDatalayer, ipinno As Integer, totalcount As Integer, bLast As Boolean)
        Dim koffpoint As New EPoint
        If _bupdown Then
            'up
            koffpoint = GetCreatePoint(ipinno, PinLoc.DownSide_Left, bLast)
            DL.CreatePad(koffpoint.x, koffpoint.y, 0)

            koffpoint = GetCreatePoint(ipinno, PinLoc.DownSide_Right, bLast)
            DL.CreatePad(koffpoint.x, koffpoint.y, 0)

            koffpoint = GetCreatePoint(ipinno, PinLoc.UpSide_Left, bLast)
            DL.CreatePad(koffpoint.x, koffpoint.y, 0)

            koffpoint = GetCreatePoint(ipinno, PinLoc.UpSide_Right, bLast)
            DL.CreatePad(koffpoint.x, koffpoint.y, 0)
            If Not _bforview Then Assignatb(True)
        End If


        If _bleftright Then
            'left
            koffpoint = GetCreatePoint(ipinno, PinLoc.LeftSide_Down, bLast)
            DL.CreatePad(koffpoint.x, koffpoint.y, 0)

            koffpoint = GetCreatePoint(ipinno, PinLoc.RightSide_Down, bLast)
            DL.CreatePad(koffpoint.x, koffpoint.y, 0)

            koffpoint = GetCreatePoint(ipinno, PinLoc.RightSide_Up, bLast)
            DL.CreatePad(koffpoint.x, koffpoint.y, 0)

            koffpoint = GetCreatePoint(ipinno, PinLoc.LeftSide_Up, bLast)
            DL.CreatePad(koffpoint.x, koffpoint.y, 0)
            If Not _bforview Then Assignatb(False)
        End If
    End Sub

    ''' <summary>
    ''' Returns the pad centre for pin ipinno at position iside. The panel spans 0..px by 0..py, and
    ''' every pad lies _distpanel outside one edge.
    ''' </summary>
    Private Function GetCreatePoint(ipinno As Integer, iside As Integer, isLast As Boolean) As EPoint
        Dim koffpoint As New EPoint
        Dim j As Integer
        Dim dpitch As Double

        ' Example: a pitch of 10 and pin 3 give 20. If it is the last pin with offset 5, mode 0
        ' makes it 25 and any other mode makes it 15.
        dpitch = (ipinno - 1) * _distpin2pin.Value
        If isLast Then
            If _boffset Then
                If _offsetmode = 0 Then
                    dpitch += _offsetdist.Value 'top left
                Else
                    dpitch -= _offsetdist.Value 'bottom right
                End If
            End If
        End If

        j = iside
        ' Positions measured from the right or top corner subtract dpitch from px or py, so the
        ' pitch always runs inward from the named corner. For example, px 500 and dpitch 20 give x
        ' 20 for DownSide_Left and x 480 for DownSide_Right.
        Select Case j
            Case PinLoc.DownSide_Left
                koffpoint.x.Value = 0# + dpitch
                ' The negative y puts the pad below the bottom edge by the panel distance.
                koffpoint.y.Value = 0# - _distpanel.Value
            Case PinLoc.DownSide_Right
                koffpoint.x.Value = DLGV_JobInfo.px.Value - dpitch
                koffpoint.y.Value = 0# - _distpanel.Value
            Case PinLoc.RightSide_Down
                koffpoint.x.Value = DLGV_JobInfo.px.Value + _distpanel.Value
                koffpoint.y.Value = 0# + dpitch
            Case PinLoc.RightSide_Up
                koffpoint.x.Value = DLGV_JobInfo.px.Value + _distpanel.Value
                koffpoint.y.Value = DLGV_JobInfo.py.Value - dpitch
            Case PinLoc.UpSide_Right
                koffpoint.x.Value = DLGV_JobInfo.px.Value - dpitch
                koffpoint.y.Value = DLGV_JobInfo.py.Value + _distpanel.Value
            Case PinLoc.UpSide_Left
                koffpoint.x.Value = 0# + dpitch
                koffpoint.y.Value = DLGV_JobInfo.py.Value + _distpanel.Value
            Case PinLoc.LeftSide_Up
                koffpoint.x.Value = 0# - _distpanel.Value
                koffpoint.y.Value = DLGV_JobInfo.py.Value - dpitch
            Case PinLoc.LeftSide_Down
                koffpoint.x.Value = 0# - _distpanel.Value
                koffpoint.y.Value = 0# + dpitch
        End Select
        Return koffpoint
    End Function

    ''' <summary>
    ''' Ensures the layer's tool list holds a tool for the pins and returns its number. Drill layers
    ''' get a drill index; other layers get the last aperture index added. The result is 0 when the
    ''' negative mask settings raise a warning.
    ''' </summary>
    Private Function CreatePadAper(ByRef DL As EDatalayer) As Integer
        Dim kPLs As New EPhysicalLayers
        Dim kPL As EPhysicalLayer
        Dim kaperlist As New EALists
        Dim kalist As EAList
        Dim krs As New ERacks
        Dim krack As ERack
        Dim idrills(4) As Integer 'phototool
        Dim g As Integer
        Dim m As Integer
        Dim im As Integer
        Dim dsize As Double
        Dim dim2 As EDistance = New EDistance
        Dim bwarning As Boolean = False

        ' Sizes compared and created below use the job unit unless a branch switches it.
        Globals.GCBUNITS = _iunit

        If DL.ToolListType = GCB_TOOL_LIST_TYPE.gcbDRILLTOOL Then
            krack = krs(DL.ToolListNum)
            For m = 1 To krack.NDrills
                ' A drill is reused only when its diameter exactly equals the pin size and it is
                ' on spindle 1. The first match wins, and Exit For keeps its index in m as the
                ' result.
                If krack(m).Diam.Value = _pinsize.Value And krack(m).Spindle = 1 Then
                    For g = 1 To 5
                        idrills(g - 1) = m
                    Next
                    Exit For
                End If
            Next

            ' With no match, every existing T-code shifts up by one so that a new unplated
            ' spindle-1 drill can take T-code 1. The rack is then sorted and the result is 1.
            If idrills(0) = 0 Then
                For m = 1 To krack.NDrills
                    krack(m).TCode = m + 1
                Next
                krack.AddDrill(krack.NDrills)
                krack(krack.NDrills).TCode = 1
                dim2.Value = _pinsize.Value
                krack(krack.NDrills).Diam = dim2
                krack(krack.NDrills).IsPlated = False
                krack(krack.NDrills).Spindle = 1
                krack(krack.NDrills).Feed = dim2
                krack.Sort()
                For g = 1 To 5
                    idrills(g - 1) = 1
                Next
                m = 1
            End If

        Else
            'Phototool
            kPL = kPLs(_ipl)
            ' After this rename, a layer whose type matches none of the listed cases gets the map
            ' aperture in Case Else.
            If _bforview Then kPL.Name = "map"
            kalist = kaperlist(DL.ToolListNum)


            Select Case kPL.LayerType
                Case GCB_PHYSLAYER_TYPE.gcbPHYSLAYER_SOLDER_JOINT
                    ' Inner layers read DLGV_PinINN and top or bottom layers read DLGV_PinOut. Any
                    ' other side leaves im and dsize at zero.
                    If kPL.Side = GCB_PHYSLAYER_SIDE.gcbPHYSLAYER_SIDE_INNER Then
                        im = DLGV_PinINN.unit
                        dsize = DLGV_PinINN.size
                    ElseIf kPL.Side = GCB_PHYSLAYER_SIDE.gcbPHYSLAYER_SIDE_TOP Or kPL.Side = GCB_PHYSLAYER_SIDE.gcbPHYSLAYER_SIDE_BOTTOM Then
                        im = DLGV_PinOut.unit
                        dsize = DLGV_PinOut.size
                    End If

                    ' Appends one aperture per pin, two for a positive SquareRound, using that
                    ' pin's own type from the pinType table.
                    For g = 1 To _count + _countleftdown
                        If kPL.Side = GCB_PHYSLAYER_SIDE.gcbPHYSLAYER_SIDE_INNER Then
                            m = DLGV_PinINN.pinType(g)
                        Else
                            m = DLGV_PinOut.pinType(g)
                        End If

                        ' Appending after the last entry makes the new aperture
                        ' kalist(kalist.NApers).
                        kalist.AddAper(kalist.NApers)

                        If DL.Polarity = GCB_LAYER_POLARITY.gcbPOS_POLARITY Then
                            Select Case m
                                Case PinType.Round
                                    Globals.GCBUNITS = im
                                    ' The donut's outer size is 1.2 times the pin size and its
                                    ' inner size equals it, so size 100 gives 120 by 100.
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, dsize + dsize * 0.2, dsize)
                                Case PinType.SquareRound
                                    Globals.GCBUNITS = GCB_UNITS.MIL
                                    ' The 230-mil rectangle fills the current aperture, then a
                                    ' second square 1.4 times the pin size is appended; size 100
                                    ' gives 140.
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_RECTANGLE, 230, 230) '縮小0,3mm(一辺）
                                    Globals.GCBUNITS = im
                                    kalist.AddAper(kalist.NApers)
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize + dsize * 0.4, dsize + dsize * 0.4)
                                Case PinType.SquareWithFillet, PinType.NTS
                                    Globals.GCBUNITS = im
                                    ' The 1.6-times rectangle is then replaced on the same
                                    ' aperture by setPinAper with a 240 by 240 rectangle in unit
                                    ' 2.
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_RECTANGLE, dsize + dsize * 0.6, dsize + dsize * 0.6)
                                    setPinAper(kalist, kalist.NApers, GCB_APER_TYPE.gcbAPR_RECTANGLE, 2, 240, 240) 'as per customer's requirement 20160405
                                Case PinType.Square
                                    Globals.GCBUNITS = im
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                            End Select
                        Else
                            Select Case m
                                Case PinType.Round
                                    Globals.GCBUNITS = im
                                    ' On negative layers, every pin type starts as a plain square
                                    ' of the pin size.
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                                Case PinType.SquareRound
                                    Globals.GCBUNITS = im
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                                    Globals.GCBUNITS = GCB_UNITS.MIL
                                    ' Dim1 and Dim2 are read after switching to mil. The square
                                    ' becomes a donut whose outer size is 20 larger, with the
                                    ' inner size unchanged.
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, kalist(kalist.NApers).Dim1 + 20, kalist(kalist.NApers).Dim2)
                                Case PinType.SquareWithFillet
                                    Globals.GCBUNITS = im
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                                    Globals.GCBUNITS = GCB_UNITS.MIL
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, kalist(kalist.NApers).Dim1 + 20, kalist(kalist.NApers).Dim2)
                                Case PinType.Square
                                    Globals.GCBUNITS = im
                                    ' With DLGV_BarOut.brun set, the square becomes a donut with
                                    ' outer Dim1 + 6 and inner Dim1 + 5.5, read after switching to
                                    ' mil.
                                    If DLGV_BarOut.brun Then
                                        kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                                        Globals.GCBUNITS = GCB_UNITS.MIL
                                        kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, kalist(kalist.NApers).Dim1 + 6, kalist(kalist.NApers).Dim1 + 5.5)
                                    Else
                                        kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                                    End If
                                Case PinType.NTS
                                    Globals.GCBUNITS = im
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                            End Select
                        End If
                        idrills(g - 1) = kalist.NApers
                    Next

                ' Solder mask gets a single aperture shared by all pins, built from the size, type
                ' and unit in DLGV_PinMask.
                Case GCB_PHYSLAYER_TYPE.gcbPHYSLAYER_SOLDER_MASK
                    Globals.GCBUNITS = DLGV_PinMask.unit
                    dsize = DLGV_PinMask.size
                    kalist.AddAper(kalist.NApers)
                    If DL.Polarity = GCB_LAYER_POLARITY.gcbPOS_POLARITY Then
                        Select Case DLGV_PinMask.type
                            Case BarMaskPinType.Round
                                kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, dsize + dsize * 0.2, dsize)
                            Case BarMaskPinType.Square
                                kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                            Case BarMaskPinType.RoundwithPad
                                kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                                ' RoundwithPad starts as a square of the pin size, then grows by
                                ' 40 percent on each side from its own dimensions; size 100 gives
                                ' 140.
                                kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, kalist(kalist.NApers).Dim1 + kalist(kalist.NApers).Dim1 * 0.4, kalist(kalist.NApers).Dim2 + kalist(kalist.NApers).Dim2 * 0.4)
                        End Select
                    Else
                        ' In square bar-mask mode on a negative layer, only RoundwithPad is
                        ' accepted. Any other type sets bwarning, which makes the function return
                        ' 0, so Act places nothing.
                        If DLGV_BarMask.mode = BarMaskpinMode.Square Then
                            Select Case DLGV_PinMask.type
                                Case BarMaskPinType.RoundwithPad
                                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, dsize + dsize * 0.2, dsize)
                                Case Else
                                    bwarning = True
                            End Select
                        Else
                            If DLGV_PinMask.type = BarMaskPinType.Round Or DLGV_PinMask.type = BarMaskPinType.RoundwithPad Then
                                kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, dsize + dsize * 0.2, dsize)
                            Else
                                kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, dsize, dsize)
                            End If
                        End If
                    End If
                    For g = 1 To 5
                        idrills(g - 1) = kalist.NApers
                    Next

                ' Silk screen gets one donut 1.2 times the silk pin size.
                Case GCB_PHYSLAYER_TYPE.gcbPHYSLAYER_SILK_SCREEN
                    Globals.GCBUNITS = DLGV_PinSilk.unit
                    dsize = DLGV_PinSilk.size
                    kalist.AddAper(kalist.NApers)

                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, dsize + dsize * 0.2, dsize)
                    For g = 1 To 5
                        idrills(g - 1) = kalist.NApers
                    Next

                ' Component layers start with a square of the outer pin size, then turn it into a
                ' donut 20 mil larger on the outside.
                Case GCB_PHYSLAYER_TYPE.gcbPHYSLAYER_COMPONENT
                    kalist.AddAper(kalist.NApers)
                    Globals.GCBUNITS = DLGV_PinOut.unit
                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, DLGV_PinOut.size, DLGV_PinOut.size)
                    Globals.GCBUNITS = GCB_UNITS.MIL
                    kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, kalist(kalist.NApers).Dim1 + 20, kalist(kalist.NApers).Dim2)

                    For g = 1 To 5
                        idrills(g - 1) = kalist.NApers
                    Next

                Case Else
                    ' Any other layer type gets an aperture only when the layer is named "map", in
                    ' any letter case. Circle mode gives a square of the pin size; otherwise the
                    ' donut's inner size is 80 percent of the pin size.
                    Select Case LCase(kPL.Name)
                        Case "map"
                            Globals.GCBUNITS = _iunit
                            kalist.AddAper(kalist.NApers)
                            If DLGV_PinMap.mode = PinMapMode.Circle Then
                                kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_SQUARE, _pinsize.Value, _pinsize.Value)
                            Else
                                kalist(kalist.NApers).SetNonCustom(GCB_APER_TYPE.gcbAPR_DONUT, _pinsize.Value, _pinsize.Value - _pinsize.Value * 0.2)
                            End If
                            For g = 1 To 5
                                idrills(g - 1) = kalist.NApers
                            Next
                    End Select
            End Select
            ' The result is the highest aperture index, which is the one appended last.
            m = kalist.NApers
        End If

        If bwarning Then
            Return 0
        Else
            Return m
        End If
    End Function
    ''' <summary>
    ''' Sets one aperture's shape and dimensions in targetunit, then restores the previous global
    ''' unit so the caller keeps its unit.
    ''' </summary>
    Private Sub setPinAper(ByRef al As EAList, iaper As Long, itype As Long, targetunit As Long, ddim1 As Double, ddim2 As Double)
        Dim iunittemp As Long
        iunittemp = Globals.GCBUNITS
        Globals.GCBUNITS = CInt(targetunit)
        al.Item(CInt(iaper)).SetNonCustom(CType(CInt(itype), GCB_APER_TYPE), ddim1, ddim2)
        Globals.GCBUNITS = CInt(iunittemp)
    End Sub

    ''' <summary>
    ''' Gives each pad that has no attributes yet an AUTOPANEL value naming the side it lies beyond,
    ''' plus a running number. For pads beyond a corner, bupdown chooses between the up/down and
    ''' left/right names.
    ''' </summary>
    Private Sub Assignatb(bupdown As Boolean)
        Dim il As New ELayerGroup
        Dim jDL As EDatalayer
        Dim kplist As EPadList

        ' The counters start at zero on each call, so numbering restarts with every group tagged
        ' and follows the pad list order.
        Dim iuD As Integer
        Dim iuR As Integer
        Dim iuL As Integer
        Dim iuU As Integer

        Dim dPanelwidth As Double
        Dim dPanelheight As Double

        il.Text = _slg
        jDL = il.Item(1)

        dPanelwidth = DLGV_JobInfo.px.Value
        dPanelheight = DLGV_JobInfo.py.Value
        kplist = jDL.CreatePadList
        While kplist.Next
            ' Pads tagged by an earlier call are skipped, which is why Act calls this right after
            ' each group of pads.
            If kplist.PadHasAttributes = False Then
                ' Pads inside the panel outline also get attributes here. They match no branch
                ' below, so they get no AUTOPANEL value.
                kplist.AddPointAttributes()
                ' Checks run in the order above, left, below, right, so a pad beyond two edges is
                ' placed by the first match and then by bupdown. Example: a pad at x -5, y -5 with
                ' bupdown False becomes pin_left.
                If kplist.y > dPanelheight Then
                    If bupdown Then
                        iuU += 1
                        kplist.SetPointUserAttribute("AUTOPANEL", "pin_up" & iuU)
                    Else
                        If kplist.x < 0 Then 'left absolute
                            iuL += 1
                            kplist.SetPointUserAttribute("AUTOPANEL", "pin_left" & iuL)
                        Else
                            iuR += 1
                            kplist.SetPointUserAttribute("AUTOPANEL", "pin_right" & iuR)
                        End If
                    End If
                ElseIf kplist.x < 0 Then
                    If Not bupdown Then
                        iuL += 1
                        kplist.SetPointUserAttribute("AUTOPANEL", "pin_left" & iuL)
                    Else
                        If kplist.y < 0 Then 'down absolute
                            iuD += 1
                            kplist.SetPointUserAttribute("AUTOPANEL", "pin_down" & iuD)
                        Else
                            iuU += 1
                            kplist.SetPointUserAttribute("AUTOPANEL", "pin_up" & iuU)
                        End If
                    End If
                ElseIf kplist.y < 0 Then
                    If bupdown Then
                        iuD += 1
                        kplist.SetPointUserAttribute("AUTOPANEL", "pin_down" & iuD)
                    Else
                        If kplist.x < 0 Then
                            iuL += 1
                            kplist.SetPointUserAttribute("AUTOPANEL", "pin_left" & iuL)
                        Else
                            iuR += 1
                            kplist.SetPointUserAttribute("AUTOPANEL", "pin_right" & iuR)
                        End If
                    End If
                ElseIf kplist.x > dPanelwidth Then
                    If Not bupdown Then
                        iuR += 1
                        kplist.SetPointUserAttribute("AUTOPANEL", "pin_right" & iuR)
                    Else
                        If kplist.y < 0 Then 'down absolute
                            iuD += 1
                            kplist.SetPointUserAttribute("AUTOPANEL", "pin_down" & iuD)
                        Else
                            iuU += 1
                            kplist.SetPointUserAttribute("AUTOPANEL", "pin_up" & iuU)
                        End If
                    End If
                End If
            End If
            ' Every pad in the list is left unmarked, whether tagged or not.
            kplist.IsMarked = False
        End While
    End Sub
End Class
