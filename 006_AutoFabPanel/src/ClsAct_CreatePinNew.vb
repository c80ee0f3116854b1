' Places registration pins as pads around the panel outline on a named data layer, and tags each
' new pad with an AUTOPANEL point attribute that names its side. Callers set the write-only
' properties (layer name, physical layer number, unit, counts, spacing, pin size) and then call
' Act. Act takes the first layer of the group, and for drill tool lists CreatePin_Drill finds or
' adds a drill of the pin size and passes its index to CreatePinAct. CreatePinAct and
' CreateEachLocationPin get each coordinate from GetCreatePoint, create the pad, and then call
' Assignatb unless the run is only for view. Globals.GCBUNITS is shared state that most methods
' set before passing sizes or coordinates, and panel size and offset settings are read from the
' DLGV_ objects.
Imports WeldeNor

Public Class ClsAct_CreatePinNew
    ''' <summary>
    ''' Pin positions around the panel, one per corner and direction. The numeric values are the
    ''' same as the side codes that GetCreatePoint's Select Case handles, so members and plain
    ''' integers 1 to 8 can be used in either place.
    ''' </summary>
    Private Enum PinLoc
        DownSide_Left = 1
        DownSide_Right
        RightSide_Down
        RightSide_Up
        UpSide_Right
        UpSide_Left
        LeftSide_Up
        LeftSide_Down
    End Enum
    ''' <summary>
    ''' When True, pads are created but Assignatb is skipped, so no AUTOPANEL attributes are
    ''' written.
    ''' </summary>
    Private _bforview As Boolean
    Private _bleftright As Boolean
    Private _bupdown As Boolean
    Private _boffset As Boolean
    Private _slg As String
    Private _ipl As Integer
    Private _iunit As Integer
    Private _count As Integer
    ''' <summary>
    ''' Extra pins placed only on the bottom and left sides, numbered after the _count pins.
    ''' </summary>
    Private _countleftdown As Integer
    Private _offsetmode As Integer
    ''' <summary>
    ''' These EDistance fields stay Nothing until their Double properties are set, and
    ''' CreatePin_Drill, CreatePinAct and GetCreatePoint dereference them, so they must be set
    ''' before Act.
    ''' </summary>
    Private _distpanel As EDistance
    Private _distpin2pin As EDistance
    Private _pinsize As EDistance
    Private _offsetdist As EDistance

    ''' <summary>
    ''' Cached by the PLno setter and read by Act's Select Case.
    ''' </summary>
    Private pltype As GCB_PHYSLAYER_TYPE

    Public WriteOnly Property IsForView() As Boolean
        Set(ByVal value As Boolean)
            _bforview = value
        End Set
    End Property

    Public WriteOnly Property RunLayer() As String
        Set(ByVal value As String)
            _slg = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the number and also looks up that physical layer at once to cache its type. The
    ''' setter therefore touches the layer collection, and the number must be valid when assigned.
    ''' </summary>
    Public WriteOnly Property PLno() As Integer
        Set(ByVal value As Integer)
            Dim pls As New EPhysicalLayers
            Dim pl As EPhysicalLayer
            _ipl = value
            pl = pls(value)
            pltype = pl.LayerType
        End Set
    End Property

    ''' <summary>
    ''' Writes the global unit as well as the field, so the new unit takes effect for any library
    ''' call made right after the assignment.
    ''' </summary>
    Public WriteOnly Property Unit() As Integer
        Set(ByVal value As Integer)
            _iunit = value
            Globals.GCBUNITS = value
        End Set
    End Property

    Public WriteOnly Property PinCount() As Integer
        Set(ByVal value As Integer)
            _count = value
        End Set
    End Property

    Public WriteOnly Property PinCountLeftDown() As Integer
        Set(ByVal value As Integer)
            _countleftdown = value
        End Set
    End Property

    Public WriteOnly Property IsRunLeftRight() As Boolean
        Set(ByVal value As Boolean)
            _bleftright = value
        End Set
    End Property

    Public WriteOnly Property IsRunUpDown() As Boolean
        Set(ByVal value As Boolean)
            _bupdown = value
        End Set
    End Property

    ''' <summary>
    ''' Each set wraps the Double in a fresh EDistance instead of changing an existing one.
    ''' </summary>
    Public WriteOnly Property Dist2Panel() As Double
        Set(ByVal value As Double)
            Me._distpanel = New EDistance
            _distpanel.Value = value
        End Set
    End Property

    Public WriteOnly Property DistPin2Pin() As Double
        Set(ByVal value As Double)
            Me._distpin2pin = New EDistance
            _distpin2pin.Value = value
        End Set
    End Property

    Public WriteOnly Property PinSize() As Double
        Set(ByVal value As Double)
            Me._pinsize = New EDistance
            _pinsize.Value = value
        End Set
    End Property

    Public WriteOnly Property IsUseOffset() As Boolean
        Set(ByVal value As Boolean)
            _boffset = value
        End Set
    End Property

    Public WriteOnly Property OffsetSide() As Integer
        Set(ByVal value As Integer)
            _offsetmode = value
        End Set
    End Property

    Public WriteOnly Property OffsetDist() As Double
        Set(ByVal value As Double)
            _offsetdist = New EDistance
            _offsetdist.Value = value
        End Set
    End Property

    Public Sub Act()
        ' Resolves the layer by the name given through RunLayer and takes the first layer of that
        ' group.
        Dim DL As EDatalayer = (New ELayerGroup() With {.Text = _slg}).Layer(1)

        ' Tool list type 1 is taken as a drill layer and handled fully by CreatePin_Drill, so the
        ' physical-layer Select Case below is not reached for it.
        If DL.ToolListType = 1 Then
            CreatePin_Drill(DL)
            Exit Sub
        End If

        Select Case pltype
            Case GCB_PHYSLAYER_TYPE.BOTTOM_LAYER

            Case GCB_PHYSLAYER_TYPE.INNER_LAYER

            Case GCB_PHYSLAYER_TYPE.TOP_LAYER

        End Select

    End Sub

    ''' <summary>
    ''' Finds or creates a spindle-1 drill whose diameter equals the pin size in the layer's rack,
    ''' then places every pin with that drill index.
    ''' </summary>
    Private Sub CreatePin_Drill(ByRef DL As EDatalayer)
        Dim D_rcks As New ERacks
        Dim tmp_rck As ERack
        Dim tmp_drl As EDistance
        Dim p As New EPoint
        Dim ind As Integer = 0
        ' The rack is chosen by the layer's tool list number.
        tmp_rck = D_rcks.Rack(DL.ToolListNum)

        tmp_drl = New EDistance
        tmp_drl.Value = _pinsize.Value

        ' Only an exact Double match on diameter together with spindle 1 counts. For example, with
        ' pin size 3.175 a 3.175 drill on spindle 2 is not reused.
        For i As Integer = 1 To tmp_rck.NDrills
            If tmp_rck.Drill(i).Diam.Value = _pinsize.Value And tmp_rck.Drill(i).Spindle = 1 Then
                ind = i
                Exit For
            End If
        Next

        ' Zero means no match was found, because drill indexes start at 1.
        If ind = 0 Then
            ' Moves every existing tool code up by one to free code 1 for the new drill. For
            ' example, drills coded 1,2,3 become 2,3,4.
            For i As Integer = 1 To tmp_rck.NDrills
                tmp_rck.Drill(i).TCode = i + 1
            Next
            ' Appends after the current last drill, so NDrills then points at the new entry that
            ' the next lines fill in.
            tmp_rck.AddDrill(tmp_rck.NDrills)
            tmp_rck.Drill(tmp_rck.NDrills).TCode = 1
            tmp_rck.Drill(tmp_rck.NDrills).Diam = tmp_drl
            tmp_rck.Drill(tmp_rck.NDrills).IsPlated = False
            tmp_rck.Drill(tmp_rck.NDrills).Spindle = 1
            ' The feed is given the same EDistance object as the diameter.
            tmp_rck.Drill(tmp_rck.NDrills).Feed = tmp_drl

            tmp_rck.Sort()

            ' The pads are placed with index 1, the tool code just given to the new drill.
            ind = 1
        End If

        ' Zero mask aperture and False for the signal flag mean every pad uses this one drill
        ' index.
        CreatePinAct(DL, ind, 0, False)

    End Sub

    ''' <summary>
    ''' Adds one new aperture to the layer's aperture list, round or octagon depending on the
    ''' pin-map mode, and places all pins with it.
    ''' </summary>
    Private Sub CreatPin_Map(ByRef DL As EDatalayer)
        Dim D_als As New EALists
        Dim tmp_al As EAList
        Dim iapernum As Integer = 0


        tmp_al = D_als.AList(DL.ToolListNum)
        Globals.GCBUNITS = _iunit

        ' Appends after the last aperture, so NApers then refers to the new one.
        tmp_al.AddAper(tmp_al.NApers)

        If DLGV_PinMap.mode = 0 Then
            tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
        Else
            ' The octagon's second dimension is 80% of the first. For example, pin size 2.0 gives
            ' 2.0 by 1.6.
            tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, _pinsize.Value, _pinsize.Value - _pinsize.Value * 0.2)
        End If

        iapernum = tmp_al.NApers

        CreatePinAct(DL, iapernum, 0, False)

    End Sub

    ''' <summary>
    ''' Selects the unit for the inner-layer pin settings and appends one aperture to the layer's
    ''' list.
    ''' </summary>
    Private Sub CreatPin_Inn(ByRef DL As EDatalayer)
        Dim D_als As New EALists
        Dim tmp_als As EAList
        tmp_als = D_als.AList(DL.ToolListNum)
        Globals.GCBUNITS = DLGV_PinINN.unit

        tmp_als.AddAper(tmp_als.NApers)

    End Sub

    ''' <summary>
    ''' Places all pins: _count numbered positions on the enabled sides, then _countleftdown extra
    ''' pins only on the bottom and left. bLast marks the pin that may get the extra offset in
    ''' GetCreatePoint.
    ''' </summary>
    Private Sub CreatePinAct(ByRef DL As EDatalayer, ByVal iaperno As Integer, ByVal iaperno_mask As Integer, ByVal bSignalOutlayer As Boolean)
        Dim pt As New EPoint
        Dim isum As Integer
        Dim bLast = False

        ' The layer is switched to this edit status before any pad is created.
        DL.EditStatus = GCB_LAYER_EDIT_STATUS.SIGNAL_LAYER

        Globals.GCBUNITS = _iunit

        ' Total pin count, used as the last pin number of the extra loop.
        isum = _count + _countleftdown

        ' Only pin _count is marked last, and only when there are no extra pins. For example, with
        ' _count=3 and _countleftdown=0, pin 3 gets the offset.
        bLast = False
        For i As Integer = 1 To _count
            If i = _count Then
                If _countleftdown = 0 Then
                    bLast = True
                End If
            End If
            CreateEachLocationPin(DL, i, isum, bLast, iaperno, iaperno_mask, bSignalOutlayer)

        Next

        ' The extra pins continue the numbering, so their spacing carries on from the regular
        ' pins. For example, with _count=3 and _countleftdown=2, pins 4 and 5 are placed and pin 5
        ' is last.
        If _countleftdown > 0 Then
            bLast = False
            For i = _count + 1 To isum
                If i = isum Then
                    bLast = True
                End If
                If _bupdown = True Then

                    ' Side 1 is the bottom edge measured from the left, so extra up/down pins go
                    ' only along the bottom.
                    pt = GetCreatePoint(i, 1, bLast)
                    DL.PadAperNum = iaperno
                    DL.CreatePad(pt.x, pt.y, 0)
                    If _bforview = False Then
                        Assignatb(True)
                    End If

                End If

                If _bleftright = True Then
                    ' Side 8 is the left edge measured from the bottom, so extra left/right pins
                    ' go only up the left edge.
                    pt = GetCreatePoint(i, 8, bLast)
                    ' The mask aperture is used only for a signal outer layer with the mask-area
                    ' option on, and the plain aperture in every other case.
                    If bSignalOutlayer = False Then
                        DL.PadAperNum = iaperno
                    ElseIf DLGV_PinOut.bMaskArea = True Then
                        DL.PadAperNum = iaperno_mask
                    Else
                        DL.PadAperNum = iaperno
                    End If

                    DL.CreatePad(pt.x, pt.y, 0)
                    If _bforview = False Then
                        Assignatb(False)
                    End If
                End If

            Next


        End If

    End Sub

    ''' <summary>
    ''' Creates the pads for one pin number at mirrored positions. Up/down pins go at both ends of
    ''' the bottom and top edges, and left/right pins at both ends of the left and right edges, so
    ''' each number can yield up to eight pads.
    ''' </summary>
    Private Sub CreateEachLocationPin(ByRef DL As EDatalayer, ByVal ipinno As Integer, ByVal totalcount As Integer, ByVal bLast As Boolean, ByVal iaperno As Integer, ByVal iapermask As Integer, ByRef bsignaloutlayer As Boolean)
        Dim pt As New EPoint

        ' All four up/down pads use the plain aperture, with no mask choice as in the left/right
        ' branch.
        If _bupdown = True Then
            DL.PadAperNum = iaperno
            pt = GetCreatePoint(ipinno, PinLoc.DownSide_Left, bLast)
            DL.CreatePad(pt.x, pt.y, 0)
            pt = GetCreatePoint(ipinno, PinLoc.DownSide_Right, bLast)
            DL.CreatePad(pt.x, pt.y, 0)
            pt = GetCreatePoint(ipinno, PinLoc.UpSide_Left, bLast)
            DL.CreatePad(pt.x, pt.y, 0)
            pt = GetCreatePoint(ipinno, PinLoc.UpSide_Right, bLast)
            DL.CreatePad(pt.x, pt.y, 0)

            ' Labels the pads just created as up/down pins. Attributes are given only to pads that
            ' have none yet, so each call touches only the new pads.
            If _bforview = False Then
                Assignatb(True)

            End If
        End If


        ' The aperture choice is repeated before each pad, with the same result for all four pads
        ' of this pin.
        If _bleftright = True Then
            pt = GetCreatePoint(ipinno, PinLoc.LeftSide_Down, bLast)
            If bsignaloutlayer = False Then
                DL.PadAperNum = iaperno
            ElseIf DLGV_PinOut.bMaskArea = True Then
                DL.PadAperNum = iapermask
            Else
                DL.PadAperNum = iaperno
            End If
            DL.CreatePad(pt.x, pt.y, 0)
            pt = GetCreatePoint(ipinno, PinLoc.RightSide_Down, bLast)
            If bsignaloutlayer = False Then
                DL.PadAperNum = iaperno
            ElseIf DLGV_PinOut.bMaskArea = True Then
                DL.PadAperNum = iapermask
            Else
                DL.PadAperNum = iaperno
            End If
            DL.CreatePad(pt.x, pt.y, 0)
            pt = GetCreatePoint(ipinno, PinLoc.RightSide_Up, bLast)
            If bsignaloutlayer = False Then
                DL.PadAperNum = iaperno
            ElseIf DLGV_PinOut.bMaskArea = True Then
                DL.PadAperNum = iapermask
            Else
                DL.PadAperNum = iaperno
            End If
            DL.CreatePad(pt.x, pt.y, 0)
            pt = GetCreatePoint(ipinno, PinLoc.LeftSide_Up, bLast)
            If bsignaloutlayer = False Then
                DL.PadAperNum = iaperno
            ElseIf DLGV_PinOut.bMaskArea = True Then
                DL.PadAperNum = iapermask
            Else
                DL.PadAperNum = iaperno
            End If
            DL.CreatePad(pt.x, pt.y, 0)
            If _bforview = False Then
                Assignatb(False)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a pad position for a pin number and side code. The position is measured along the
    ''' edge from the corner the side code names, and lies _distpanel outside the panel, which spans
    ''' 0..px by 0..py.
    ''' </summary>
    Private Function GetCreatePoint(ByVal ipinno As Integer, ByVal iside As Integer, ByVal isLast As Boolean) As EPoint
        Dim p As New EPoint
        Dim dif As Double

        ' Pin 1 sits at the corner and each further pin moves one pitch along. For example, pin 3
        ' with pitch 10 gives dif = 20.
        dif = (ipinno - 1) * _distpin2pin.Value

        ' The last pin is shifted by the dialog's offset distance: further along the edge for side
        ' setting 0, back toward the corner otherwise.
        If isLast = True And DLGV_PinMain.bPinOffset = True Then
            If DLGV_PinMain.iPinOffsetSide = 0 Then
                dif = dif + DLGV_PinMain.PinOffsetDist
            Else
                dif = dif - DLGV_PinMain.PinOffsetDist
            End If
        End If

        ' Even codes measure from the far corner. For example, with px=100, dif=20 and distance 5,
        ' side 1 gives (20,-5) and side 2 gives (80,-5).
        Select Case iside
            Case 1
                p.x.Value = 0 + dif
                p.y.Value = 0 - _distpanel.Value
            Case 2
                p.x.Value = DLGV_JobInfo.px.Value - dif
                p.y.Value = 0 - _distpanel.Value
            Case 3
                p.x.Value = DLGV_JobInfo.px.Value + _distpanel.Value
                p.y.Value = 0 + dif
            Case 4
                p.x.Value = DLGV_JobInfo.px.Value + _distpanel.Value
                p.y.Value = DLGV_JobInfo.py.Value - dif
            Case 5
                p.x.Value = DLGV_JobInfo.px.Value - dif
                p.y.Value = DLGV_JobInfo.py.Value + _distpanel.Value
            Case 6
                p.x.Value = 0 + dif
                p.y.Value = DLGV_JobInfo.py.Value + _distpanel.Value
            Case 7
                p.x.Value = 0 - _distpanel.Value
                p.y.Value = DLGV_JobInfo.py.Value - dif
            Case 8
                p.x.Value = 0 - _distpanel.Value
                p.y.Value = 0 + dif
        End Select

        Return p

    End Function

    ''' <summary>
    ''' Builds pad apertures for the configured physical layer and returns the last aperture number,
    ''' or 0 when the bottom-layer mask case decides no aperture is needed. Each branch first
    ''' appends at the end of the list, so NApers is the new aperture.
    ''' </summary>
    Private Function CreatePadAper(ByRef DL As EDatalayer) As Integer
        Dim D_pls As New EPhysicalLayers
        Dim D_als As New EALists
        Dim tmp_pl As EPhysicalLayer
        Dim tmp_al As EAList
        Dim D As New EDistance
        Dim iaperarr(4) As Integer
        Dim pintype As Integer
        Dim i, iSignalMask As Integer
        Dim bMap As Boolean = False
        Dim tunit As Integer

        Globals.GCBUNITS = _iunit

        tmp_pl = D_pls.PhysicalLayer(_ipl)

        ' In view mode the physical layer is renamed before its apertures are built.
        If _bforview = True Then
            tmp_pl.Name = "map"
        End If

        tmp_al = D_als.AList(DL.ToolListNum)

        ' The aperture unit for inner layers comes from the inner-pin settings on B_A_INS sides
        ' and from the outer-pin settings on electrical or non-electrical sides.
        Select Case tmp_pl.LayerType
            Case GCB_PHYSLAYER_TYPE.INNER_LAYER
                If tmp_pl.Side = GCB_PHYSLAYER_SIDE.B_A_INS_LAYER Then
                    tunit = DLGV_PinINN.unit
                ElseIf tmp_pl.Side = GCB_PHYSLAYER_SIDE.NON_ELECTRICAL_LAYER Or tmp_pl.Side = GCB_PHYSLAYER_SIDE.ELECTRICAL_LAYER Then
                    tunit = DLGV_PinOut.unit
                End If

                ' One aperture is built per pin, with the pin type read per pin from the matching
                ' settings object.
                For i = 1 To _count + _countleftdown

                    If tmp_pl.Side = GCB_PHYSLAYER_SIDE.B_A_INS_LAYER Then
                        pintype = DLGV_PinINN.pinType(i)
                    Else
                        pintype = DLGV_PinOut.pinType(i)
                    End If

                    tmp_al.AddAper(tmp_al.NApers)

                    If DL.Polarity = GCB_LAYER_POLARITY.NEGATIVE Then
                        Select Case pintype
                            Case 0
                                Globals.GCBUNITS = tunit
                                ' Octagon 20% wider than the pin. For example, pin size 2.0 gives
                                ' 2.4 by 2.0.
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, _pinsize.Value + _pinsize.Value * 0.2, _pinsize.Value)
                            Case 1
                                ' Pin type 1 on a negative layer adds two apertures: a fixed 230
                                ' square under unit code 2, then a round 40% larger than the pin
                                ' in the settings unit.
                                Globals.GCBUNITS = 2
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.SQUARE, 230, 230)
                                Globals.GCBUNITS = tunit
                                tmp_al.AddAper(tmp_al.NApers)
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value + _pinsize.Value * 0.4, _pinsize.Value + _pinsize.Value * 0.4)
                            Case 2, 4
                                Globals.GCBUNITS = tunit
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.SQUARE, _pinsize.Value + _pinsize.Value * 0.6, _pinsize.Value + _pinsize.Value * 0.6)
                                ' setPinAper then redefines the same aperture with type 3 at 240
                                ' by 240 under unit code 2, so the square set just before is
                                ' replaced.
                                setPinAper(tmp_al, tmp_al.NApers, 3, 2, 240, 240)
                            Case 3
                                Globals.GCBUNITS = tunit
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                        End Select

                    Else
                        Select Case pintype

                            Case 0
                                Globals.GCBUNITS = _iunit
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                            Case 1
                                Globals.GCBUNITS = tunit
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                                Globals.GCBUNITS = 2
                                ' The second call reads back the dimensions set by the first after
                                ' the unit switch and widens Dim1 by 20 in unit code 2.
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, tmp_al.Aper(tmp_al.NApers).Dim1 + 20, tmp_al.Aper(tmp_al.NApers).Dim2)
                            Case 2
                                Globals.GCBUNITS = tunit
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                                Globals.GCBUNITS = 2
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, tmp_al.Aper(tmp_al.NApers).Dim1 + 20, tmp_al.Aper(tmp_al.NApers).Dim2)
                            Case 3
                                Globals.GCBUNITS = tunit
                                If DLGV_BarOut.brun = True Then
                                    tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                                    Globals.GCBUNITS = 2
                                    ' With the bar option on, both dimensions are derived from
                                    ' Dim1 after the unit switch, plus 6 and plus 5.5.
                                    tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, tmp_al.Aper(tmp_al.NApers).Dim1 + 6, tmp_al.Aper(tmp_al.NApers).Dim1 + 5.5)
                                Else
                                    tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                                End If
                            Case 4
                                Globals.GCBUNITS = tunit
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                        End Select

                    End If

                    ' Records the last aperture number for pin i in the array.
                    iaperarr(i - 1) = tmp_al.NApers
                Next


            ' Bottom layer: one aperture for all pins, its shape chosen by the mask pin type and
            ' layer polarity.
            Case GCB_PHYSLAYER_TYPE.BOTTOM_LAYER
                Globals.GCBUNITS = _iunit
                If DL.Polarity = GCB_LAYER_POLARITY.NEGATIVE Then
                    tmp_al.AddAper(tmp_al.NApers)
                    Select Case DLGV_PinMask.type
                        Case 0
                            tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, _pinsize.Value + _pinsize.Value * 0.2, _pinsize.Value)
                        Case 1
                            tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                        Case 2
                            tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                            ' Type 2 first sets a round of the pin size, then redefines it 40%
                            ' larger from its own dimensions. For example, 2.0 becomes 2.8.
                            tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, tmp_al.Aper(tmp_al.NApers).Dim1 + tmp_al.Aper(tmp_al.NApers).Dim1 * 0.4, tmp_al.Aper(tmp_al.NApers).Dim2 + tmp_al.Aper(tmp_al.NApers).Dim2 * 0.4)
                    End Select

                Else
                    ' On a positive layer with bar mode 0, only mask type 2 gets an aperture. Any
                    ' other type sets bMap, which makes the function return 0.
                    If DLGV_BarMask.mode = 0 Then
                        Select Case DLGV_PinMask.type
                            Case 2
                                tmp_al.AddAper(tmp_al.NApers)
                                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, _pinsize.Value + _pinsize.Value * 0.2, _pinsize.Value)
                            Case Else
                                bMap = True
                        End Select
                    Else
                        tmp_al.AddAper(tmp_al.NApers)
                        If DLGV_PinMask.type = 0 Or DLGV_PinMask.type = 2 Then
                            tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, _pinsize.Value + _pinsize.Value * 0.2, _pinsize.Value)
                        Else
                            tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, _pinsize.Value, _pinsize.Value)
                        End If
                    End If
                End If

                ' All five array slots get the same aperture number, since one aperture serves
                ' every pin.
                For i = 1 To 5
                    iaperarr(i - 1) = tmp_al.NApers
                Next

            Case GCB_PHYSLAYER_TYPE.TOP_LAYER
                Globals.GCBUNITS = _iunit
                tmp_al.AddAper(tmp_al.NApers)
                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, _pinsize.Value + _pinsize.Value * 0.2, _pinsize.Value)
                For i = 1 To 5
                    iaperarr(i - 1) = tmp_al.NApers
                Next

            ' Signal layer: the size comes from the outer-pin settings, not from PinSize, then the
            ' aperture is rebuilt as an octagon 20 wider in unit code 2.
            Case GCB_PHYSLAYER_TYPE.SIGNAL_LAYER
                tmp_al.AddAper(tmp_al.NApers)
                Globals.GCBUNITS = DLGV_PinOut.unit
                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, DLGV_PinOut.size, DLGV_PinOut.size)
                Globals.GCBUNITS = 2
                tmp_al.Aper(tmp_al.NApers).SetNonCustom(GCB_APER_TYPE.OCTAGON, tmp_al.Aper(tmp_al.NApers).Dim1 + 20, tmp_al.Aper(tmp_al.NApers).Dim2)

                For i = 1 To 5
                    iaperarr(i - 1) = tmp_al.NApers
                Next

        End Select

        ' The result is the last aperture in the list, whichever branch added it.
        iSignalMask = tmp_al.NApers

        If bMap = True Then
            Return 0
        Else
            Return iSignalMask
        End If

    End Function


    ''' <summary>
    ''' Sets one aperture under a given unit, then restores the previous global unit so the caller's
    ''' unit is unchanged.
    ''' </summary>
    Private Sub setPinAper(ByRef al As EAList, ByVal iaper As Long, ByVal itype As Long, ByVal targetunit As Long, ByVal ddim1 As Double, ByVal ddim2 As Double)
        Dim tunit As Long
        tunit = Globals.GCBUNITS
        Globals.GCBUNITS = targetunit
        al.Aper(iaper).SetNonCustom(itype, ddim1, ddim2)
        Globals.GCBUNITS = tunit
    End Sub
    ''' <summary>
    ''' Gives an AUTOPANEL point attribute to each pad on the layer that has no attributes yet. The
    ''' side is chosen by the pad's position against the panel box 0..px by 0..py, and the bupdown
    ''' flag decides between up/down and left/right names.
    ''' </summary>
    Private Sub Assignatb(ByVal bupdown As Boolean)
        ' Looks up the layer again by name rather than taking one from the caller.
        Dim DL As EDatalayer = (New ELayerGroup() With {.Text = _slg}).Layer(1)
        ' The counters are locals, so numbering restarts at 1 in each call and covers only the
        ' pads labelled in that call.
        Dim idown, iup, ileft, iright As Integer
        Dim jx, jy As Double
        Dim PL As EPadList
        jx = DLGV_JobInfo.px.Value
        jy = DLGV_JobInfo.py.Value
        PL = DL.CreatePadList
        Do While PL.Next
            ' Pads that already have attributes keep them, which is why pads from earlier calls
            ' are not renamed.
            If PL.PadHasAttributes = False Then
                PL.AddPointAttributes()
                ' Checks run in the order above, left, below, right, so a corner pad is named by
                ' the first test it passes. For example, a pad above and left of the panel in
                ' up/down mode is named pin_up.
                If PL.y > jy Then
                    If bupdown = True Then
                        iup += 1
                        PL.SetPointUserAttribute("AUTOPANEL", "pin_up" & iup)
                    Else
                        ' Pads inside the panel box pass none of the outer tests. They still get
                        ' attributes added above, but no AUTOPANEL name.
                        If PL.x < 0 Then
                            ileft += 1
                            PL.SetPointUserAttribute("AUTOPANEL", "pin_left" & ileft)
                        Else
                            iright += 1
                            PL.SetPointUserAttribute("AUTOPANEL", "pin_right" & iright)
                        End If

                    End If
                ElseIf PL.x < 0 Then
                    If bupdown = False Then
                        ileft += 1
                        PL.SetPointUserAttribute("AUTOPANEL", "pin_left" & ileft)
                    Else
                        If PL.y < 0 Then
                            idown += 1
                            PL.SetPointUserAttribute("AUTOPANEL", "pin_down" & idown)
                        Else
                            iup += 1
                            PL.SetPointUserAttribute("AUTOPANEL", "pin_up" & iup)
                        End If
                    End If
                ElseIf PL.y < 0 Then
                    If bupdown = True Then
                        idown += 1
                        PL.SetPointUserAttribute("AUTOPANEL", "pin_down" & idown)
                    Else
                        If PL.x < 0 Then
                            ileft += 1
                            PL.SetPointUserAttribute("AUTOPANEL", "pin_left" & ileft)
                        Else
                            iright += 1
                            PL.SetPointUserAttribute("AUTOPANEL", "pin_right" & iright)
                        End If
                    End If
                ElseIf PL.x > jx Then
                    If bupdown = False Then
                        iright += 1
                        PL.SetPointUserAttribute("AUTOPANEL", "pin_right" & iright)
                    Else
                        If PL.y < 0 Then
                            idown += 1
                            PL.SetPointUserAttribute("AUTOPANEL", "pin_down" & idown)
                        Else
                            iup += 1
                            PL.SetPointUserAttribute("AUTOPANEL", "pin_up" & iup)
                        End If
                    End If
                End If
            End If
            ' Every pad visited is unmarked, whether or not it was labelled.
            PL.IsMarked = False
        Loop

    End Sub
End Class
