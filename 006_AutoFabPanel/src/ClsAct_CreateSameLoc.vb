' Places four same-location marker pads just outside the job outline on a chosen layer group,
' using pin settings from DLGV_PinMain and donut settings supplied through DialogValue. Callers
' set RunLayer and DialogValue before calling Act. Act builds an aperture (a donut, or a round on
' negative layers) or picks a 0.5 drill, then sets the four pad positions from the pin row
' geometry. It tags the new pads with AUTOPANEL=SAMELOC. GetSameLocCreateCount counts qualifying
' layers, and GetSize grows the donut with the index passed in, so successive indices give larger
' rings at the same spots.
Imports WeldeNor
Imports WeldeNor.Globals

Public Class ClsAct_CreateSameLoc
    Private _slg As String
    Private _bEng As Boolean
    ''' <summary>
    ''' Donut size, spacing, thickness, unit and layer checks used by Act, GetSize and
    ''' GetSameLocCreateCount; DialogValue replaces the whole value.
    ''' </summary>
    Private Dlgvalue As Struct_DialogValue_SameLocDonut = New Struct_DialogValue_SameLocDonut

    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal Value As Boolean)
            Me._bEng = Value
        End Set
    End Property
    Public WriteOnly Property RunLayer() As String
        Set(ByVal Value As String)
            Me._slg = Value
        End Set
    End Property

    Public WriteOnly Property DialogValue As Struct_DialogValue_SameLocDonut
        Set(value As Struct_DialogValue_SameLocDonut)
            Me.Dlgvalue = value
        End Set
    End Property

    ''' <summary>
    ''' ino picks the donut ring size and icreatecount the size of the negative-layer round. On
    ''' drill layers, ino is reused as a loop counter, which does not reach the caller because it is
    ''' passed ByVal.
    ''' </summary>
    Public Sub Act(ByVal ino As Integer, ByVal icreatecount As Integer)
        Dim lg As WeldeNor.ELayerGroup = New WeldeNor.ELayerGroup
        Dim lgtempinn As WeldeNor.ELayerGroup = New WeldeNor.ELayerGroup
        Dim dl As WeldeNor.EDatalayer
        Dim eals As WeldeNor.EALists = New WeldeNor.EALists
        Dim eal As WeldeNor.EAList = New WeldeNor.EAList
        Dim rks As WeldeNor.ERacks = New WeldeNor.ERacks
        Dim rk As WeldeNor.ERack
        Dim i, pin, vcperbox As Integer
        Dim size As Double
        Dim pinsize As WeldeNor.EDistance = New WeldeNor.EDistance
        Dim distpt As WeldeNor.EDistance = New WeldeNor.EDistance
        Dim pt As WeldeNor.EDistance = New WeldeNor.EDistance
        Dim edpd As WeldeNor.EPadList
        Dim w, w1, PtLd, JobLd, DistPin As WeldeNor.EDistance
        w = New WeldeNor.EDistance
        w1 = New WeldeNor.EDistance
        PtLd = New WeldeNor.EDistance
        JobLd = New WeldeNor.EDistance
        DistPin = New WeldeNor.EDistance

        ' Locks every layer first; only the run layer's first data layer is unlocked again below.
        lg.Text = "all"
        lg.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LES_LOCKED)
        lg.Text = _slg

        dl = lg.Layers(1)
        pin = dl.ToolListNum
        ' Pin geometry is read while GCBUNITS is DLGV_PinMain.unit; PtLd is 2.5 pin sizes, and
        ' JobLd applies the optional pin offset.
        GCBUNITS = DLGV_PinMain.unit
        PtLd.Value = DLGV_PinMain.PinSize * 2.5
        If DLGV_PinMain.bPinOffset Then
            JobLd.Value = DLGV_PinMain.PinOffsetDist
        Else
            JobLd.Value = 0
        End If
        pinsize.Value = DLGV_PinMain.PinSize
        DistPin.Value = DLGV_PinMain.DistPin
        distpt.Value = DLGV_PinMain.DistPanel

        GCBUNITS = Dlgvalue.Unit

        i = 0
        If dl.ToolListType = GCB_TOOL_LIST_TYPE.GCB_TLT_APER Then
            eal = eals(pin)
            eal.AddAper(eal.NApers)
            If dl.Polarity = GCB_LAYER_POLARITY.GCB_LP_NEGATIVE Then
                ' Negative layers get a solid round 20 larger than the ring for icreatecount;
                ' positive layers get a donut whose second size is DonutThick smaller than its
                ' first.
                size = GetSize(icreatecount) + 20
                eal.Apers(eal.NApers).SetNonCustom(GCB_APER_TYPE.GCB_AT_ROUND, size, size)
            Else
                size = GetSize(ino)
                eal.Apers(eal.NApers).SetNonCustom(GCB_APER_TYPE.GCB_AT_DONUT, size, size - Dlgvalue.DonutThick)
            End If
            i = eal.NApers
        Else
            ' Drill layers reuse an existing 0.5 drill; otherwise one is added and set to 0.5
            ' diameter and feed, and every tool code is renumbered to its position.
            GCBUNITS = 1
            w.Value = 0.5
            rk = rks(pin)
            For ino = 1 To rk.NDrills
                If rk.Drills(ino).Diam.Value = 0.5 Then
                    i = ino
                    Exit For
                End If
            Next
            If i = 0 Then
                rk.AddDrill(1)
                i = 2
                rk.Drills(i).Diam = w
                rk.Drills(i).Feed = w
                For ino = 1 To rk.NDrills
                    rk.Drills(ino).TCode = ino
                Next
            End If
        End If

        dl.PadAperNum = i
        dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LES_UNLOCKED

        ' bupdown puts the pads distpt outside the bottom and top edges; otherwise they go outside
        ' the left and right edges. The first pad's offset counts count+CountLeftDown pins plus
        ' JobLd, while the other three use count alone. Example: PinSize 2, DistPin 10, count 3,
        ' CountLeftDown 1 and JobLd 0 give 2+30+5 = 37 for the first pad and px-27 for the second.
        If DLGV_PinMain.bupdown Then
            vcperbox = DLGV_PinMain.count + DLGV_PinMain.CountLeftDown
            w1.Value = 0 + PinSize.Value + (DistPin.Value * (vcperbox - 1)) + PtLd.Value + JobLd.Value
            pt.Value = -distpt.Value
            dl.CreatePad(w1, pt, 0)

            vcperbox = DLGV_PinMain.count
            w1.Value = DLGV_JobInfo.px.Value - (pinsize.Value + (DistPin.Value * (vcperbox - 1))) - PtLd.Value
            pt.Value = -distpt.Value
            dl.CreatePad(w1, pt, 0)

            w1.Value = DLGV_JobInfo.px.Value - (pinsize.Value + (DistPin.Value * (vcperbox - 1))) - PtLd.Value
            pt.Value = DLGV_JobInfo.py.Value + distpt.Value
            dl.CreatePad(w1, pt, 0)

            w1.Value = 0 + PinSize.Value + (DistPin.Value * (vcperbox - 1)) + PtLd.Value
            pt.Value = DLGV_JobInfo.py.Value + distpt.Value
            dl.CreatePad(w1, pt, 0)
        Else
            vcperbox = DLGV_PinMain.count + DLGV_PinMain.CountLeftDown
            pt.Value = 0 + PinSize.Value + (DistPin.Value * (vcperbox - 1)) + PtLd.Value + JobLd.Value
            w1.Value = 0 - DistPt.Value
            dl.CreatePad(w1, pt, 0)

            vcperbox = DLGV_PinMain.count
            pt.Value = DLGV_JobInfo.py.Value - (pinsize.Value + (DistPin.Value * (vcperbox - 1))) - Ptld.Value
            w1.Value = 0 - DistPt.Value
            dl.CreatePad(w1, pt, 0)

            pt.Value = DLGV_JobInfo.py.Value - (pinsize.Value + (DistPin.Value * (vcperbox - 1))) - Ptld.Value
            w1.Value = DLGV_JobInfo.px.Value + DistPt.Value
            dl.CreatePad(w1, pt, 0)

            pt.Value = 0 + PinSize.Value + (DistPin.Value * (vcperbox - 1)) + PtLd.Value
            w1.Value = DLGV_JobInfo.px.Value + DistPt.Value
            dl.CreatePad(w1, pt, 0)
        End If

        '*********************************************************
        'make point attribute
        '*********************************************************
        i = 0
        ' The new pads are the marked ones; each is tagged AUTOPANEL=SAMELOC and unmarked.
        edpd = dl.CreatePadList()
        Do While edpd.Next()
            If edpd.IsMarked Then
                i = i + 1
                edpd.AddPointAttributes()
                edpd.SetPointUserAttribute("AUTOPANEL", "SAMELOC")
                edpd.IsMarked = 0
            End If
        Loop

    End Sub
    ''' <summary>
    ''' Counts layers whose LayerType is 2. For inner runs, inner layers always count and top/bottom
    ''' layers count only when ChkOut is set; otherwise top/bottom layers always count and inner
    ''' layers only when ChkInn is set. Example: 2 outer and 4 inner layers with bInnLayer True and
    ''' ChkOut False give 4.
    ''' </summary>
    Public Function GetSameLocCreateCount(ByVal bInnLayer As Boolean) As Long
        Dim pls As WeldeNor.EPhysicalLayers = New WeldeNor.EPhysicalLayers
        Dim pl As WeldeNor.EPhysicalLayer
        Dim k As Integer
        Dim mCount As Long = 0

        For k = 1 To pls.NLayers
            pl = pls.Layers(k)
            If pl.LayerType = 2 Then
                If pl.Side = GCB_PHYSLAYER_SIDE.GCB_PS_TOP Or pl.Side = GCB_PHYSLAYER_SIDE.GCB_PS_BOTTOM Then
                    If bInnLayer Then
                        If Dlgvalue.ChkOut Then
                            mCount = mCount + 1
                        End If
                    Else
                        mCount = mCount + 1
                    End If
                ElseIf pl.Side = GCB_PHYSLAYER_SIDE.GCB_PS_INNER Then
                    If bInnLayer Then
                        mCount = mCount + 1
                    Else
                        If Dlgvalue.ChkInn Then
                            mCount = mCount + 1
                        End If
                    End If
                End If
            End If

        Next

        Return mCount

    End Function
    ''' <summary>
    ''' Each step adds 2×DonutDist + DonutThick, so ring n+1's second size exceeds ring n's first
    ''' size by 2×DonutDist. Example: DonutSize 50, DonutDist 5 and DonutThick 3 give 50, 63, 76.
    ''' </summary>
    Private Function GetSize(ByVal ino As Long) As Double
        Return Dlgvalue.DonutSize + ((ino - 1) * (Dlgvalue.DonutDist * 2)) + ((ino - 1) * Dlgvalue.DonutThick)
    End Function
End Class
