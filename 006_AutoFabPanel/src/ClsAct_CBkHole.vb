' Places a row of round check-hole pads outside one edge of the panel on the run layer, one pad
' for each tool-rack drill from the second drill onward, and then tags marked pads with a point
' attribute. The caller sets the run layer, rack index and location code through the write-only
' properties, then calls Act. Act reads the panel size, pin sizes and spacings, pin counts and the
' up-down and left-right flags from the imported dialog modules, so those must be filled in first.
' It changes the global WeldeNor unit setting while it works.
Imports WeldeNor
Imports AutoFabPanel.DLGV_PinMain
Imports AutoFabPanel.DLGV_JobInfo

Public Class ClsAct_CBkHole
    Dim _iplno As Integer
    ''' <summary>
    ''' Zero-based location code. Act adds one and expects 0 to 7, with two codes per panel side,
    ''' and the code chooses where the row starts and which way it runs.
    ''' </summary>
    Dim _iposition As Integer 'up,right,down,left
    Dim _bEng As Boolean
    Dim _slg As String
    ''' <summary>
    ''' Index of the tool rack whose drills, after the first, each give one pad.
    ''' </summary>
    Dim _irkno As Integer 'no tool rack

    Public WriteOnly Property RunLayer As String
        Set(ByVal value As String)
            _slg = value
        End Set
    End Property

    Public WriteOnly Property PLno() As Integer
        Set(ByVal value As Integer)
            _iplno = value
        End Set
    End Property
    Public WriteOnly Property IsEng() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property
    Public WriteOnly Property CreateLoc() As Integer
        Set(ByVal value As Integer)
            _iposition = value
        End Set
    End Property
    Public WriteOnly Property RackNo() As Integer
        Set(ByVal value As Integer)
            _irkno = value
        End Set
    End Property
    ''' <summary>
    ''' When bforview is set, or the layer type is "map" in any letter case, each pad gets a new
    ''' round aperture sized to its drill. Otherwise drill i uses aperture number i of the layer's
    ''' list.
    ''' </summary>
    Public Sub Act(ByVal bforview As Boolean, ByVal slayertype As String)
        'create tooling address
        Dim pgroup As New WeldeNor.ELayerGroup 'original tooling
        Dim pgroup2 As New WeldeNor.ELayerGroup 'create tooling dummy
        Dim layer As WeldeNor.EDatalayer
        Dim plists As New WeldeNor.EALists
        Dim plist As WeldeNor.EAList
        Dim prks As New WeldeNor.ERacks
        Dim prk As WeldeNor.ERack
        Dim itoolnum As Integer
        Dim i As Integer
        Dim dia As New WeldeNor.EDistance
        Dim dia1 As New WeldeNor.EDistance
        Dim x As New WeldeNor.EDistance
        Dim y As New WeldeNor.EDistance
        Dim ddist As New WeldeNor.EDistance
        Dim pdist As Double
        Dim npads As Integer
        Dim padlist As WeldeNor.EPadList

        ' Editing is turned off for the whole "all" group before the run layer alone is set to
        ' within-range editing further down.
        pgroup2.Text = "all"
        pgroup2.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_NONE)
        pgroup.Text = _slg
        ' The first data layer of the run layer group receives the pads, and its tool list
        ' supplies the apertures.
        layer = pgroup.Item(1)
        itoolnum = layer.ToolListNum
        ' The 40 gap is assigned and the rack is read while the global unit is mils. The unit is
        ' then switched to the pin dialog unit for the coordinate work.
        WeldeNor.Globals.GCBUNITS = GCB_UNITS.GCB_MILS
        ddist.Value = 40.0 'distance foor center pin
        prk = prks.Item(_irkno)
        WeldeNor.Globals.GCBUNITS = DLGV_PinMain.unit
        ' The optional pin offset enters only codes 1 and 8, the two that also count CountLeftDown
        ' pads.
        If bPinOffset Then pdist = PinOffsetDist Else pdist = 0.0
        ' Each case sets the first pad position. Example for case 1 with bupdown set: count 3,
        ' CountLeftDown 2, PinSize 100, DistPin 200, gap 40 and no offset give y = 100 + 200*4 +
        ' 40 = 940, and x = -DistPanel. With the flag clear, the row starts at 0 or at the far
        ' panel size. Codes outside 0..7 leave x and y as created.
        Select Case _iposition + 1
            Case 1 'up
                npads = count + CountLeftDown
                If bupdown Then
                    y.Value = 0.0 + PinSize + DistPin * (npads - 1) + ddist.Value + pdist
                Else
                    y.Value = 0.0
                End If
                x.Value = -DistPanel
            Case 2 'up
                If bupdown Then
                    ' count + 1 - 1 equals count, so this start lies PinSize + DistPin*count + gap
                    ' back from px.
                    y.Value = px.Value - (PinSize + DistPin * (count + 1 - 1) + ddist.Value)
                Else
                    y.Value = px.Value
                End If
                x.Value = -DistPanel
            Case 3 'right
                y.Value = px.Value + DistPanel
                If bleftright Then
                    x.Value = 0.0 + PinSize + DistPin * (count + 1 - 1) + ddist.Value
                Else
                    x.Value = 0.0
                End If
            Case 4 'right
                y.Value = px.Value + DistPanel
                If bleftright Then
                    x.Value = py.Value - (PinSize + DistPin * (count + 1 - 1) + ddist.Value)
                Else
                    x.Value = py.Value
                End If
            Case 5 'down
                If bupdown Then
                    y.Value = px.Value - (PinSize + DistPin * (count + 1 - 1) + ddist.Value)
                Else
                    y.Value = px.Value
                End If
                x.Value = py.Value + DistPanel
            Case 6 'down
                If bupdown Then
                    y.Value = 0.0 + PinSize + DistPin * (count + 1 - 1) + ddist.Value
                Else
                    y.Value = 0.0
                End If
                x.Value = py.Value + DistPanel
            Case 7 'left
                y.Value = -DistPanel
                If bleftright Then
                    x.Value = py.Value - (PinSize + DistPin * (count + 1 - 1) + ddist.Value)
                Else
                    x.Value = py.Value
                End If
            Case 8 'left
                y.Value = -DistPanel
                If bleftright Then
                    npads = count + CountLeftDown
                    x.Value = 0.0 + PinSize + DistPin * (npads - 1) + ddist.Value + pdist
                Else
                    x.Value = 0.0
                End If
        End Select

        layer.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WITHIN_RANGE
        ' Starting at the second drill means a rack with N drills yields N-1 pads. dia1 holds the
        ' next drill's diameter for the spacing step.
        For i = 2 To prk.NDrills
            dia.Value = prk.Drill(i).Diam.Value
            If i < prk.NDrills Then dia1.Value = prk.Drill(i + 1).Diam.Value
            'cek apakah for viewing atau utk standart record
            If bforview Or (LCase(slayertype) = "map") Then
                plist = plists.Item(itoolnum)
                plist.AddAper(plist.NApers)
                plist.Aper(plist.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, dia.Value, dia.Value)
                layer.PadAperNum = plist.NApers
            Else
                ' The aperture number is taken equal to the drill index, so the layer's aperture
                ' list has to follow the rack's drill order.
                layer.PadAperNum = i
            End If
            layer.CreatePad(y, x)

            ' The position moves by half this diameter plus half the next plus the gap, which
            ' leaves a gap-sized space between pad edges. For example, diameters 100 and 150 with
            ' gap 40 move it 165. Codes 1 and 6 step up in y, 2 and 5 step down in y, 3 and 8 step
            ' up in x, and 4 and 7 step down in x. The last drill skips the step, so the leftover
            ' dia1 is never read.
            Select Case _iposition + 1
                Case 1, 6 'up
                    If i = prk.NDrills Then Continue For
                    y.Value = y.Value + (dia.Value / 2.0 + dia1.Value / 2.0 + ddist.Value)
                Case 2, 5 'up
                    If i = prk.NDrills Then Continue For
                    y.Value = y.Value - (dia.Value / 2.0 + dia1.Value / 2.0 + ddist.Value)
                Case 3, 8 'right
                    If i = prk.NDrills Then Continue For
                    x.Value = x.Value + (dia.Value / 2.0 + dia1.Value / 2.0 + ddist.Value)
                Case 4, 7 'right
                    If i = prk.NDrills Then Continue For
                    x.Value = x.Value - (dia.Value / 2.0 + dia1.Value / 2.0 + ddist.Value)
            End Select

        Next

        'copy to material
        padlist = layer.CreatePadList
        ' Each marked pad on the layer gets point attributes, with AUTOPANEL set to CHECKHOLE, and
        ' is then unmarked. i counts these pads.
        i = 0
        Do While padlist.Next
            If padlist.IsMarked Then
                i = i + 1
                padlist.AddPointAttributes()
                padlist.SetPointUserAttribute("AUTOPANEL", "CHECKHOLE")
                padlist.IsMarked = False
            End If
        Loop
    End Sub

End Class
