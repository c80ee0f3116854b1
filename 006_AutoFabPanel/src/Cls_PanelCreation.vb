' Adds panel-frame items (pins, job numbers, corner marks, vent hatches, boxes) to the board's
' physical layers through the GCB object model. Cls_PanelCreation.Act picks the fab panel aperture
' list and builds a temporary keepout layer holding a panel box. It sets bed and display size,
' then runs each per-layer-type handler switched on in DLGV_JobInfo in a fixed order and finally
' removes the keepout layer. Each handler gets its settings through write-only properties before
' Act(ial) is called with the aperture list index. Handlers walk every physical layer, filter by
' type and front/back side, and pass data-layer group text to ClsAct_PanelItemCreation according
' to the global DLGV_RunItem switches. All of them share global state: GCBUNITS, the DLGV_*
' settings and Gf's mark set.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports WeldeNor
Imports WeldeNor.GCB_PHYSLAYER_TYPE
Imports WeldeNor.GCB_PHYSLAYER_SIDE
Imports AutoFabPanel.CLS_Strings

''' <summary>
''' Handles front and back solder mask layers; RackNum, IsEngLang and KeepoutLayer are meant to be
''' set before Act, and KeepoutLayer is the group text passed to VentHatch as the hatch keepout.
''' </summary>
Public Class ClsLayerAct_Mask

    Private _bEng As Boolean
    Private _irk As Integer
    Private _ipnl As Integer
    Private _iinn As Integer

    Private _slgkeep As String

    Public WriteOnly Property RackNum() As Integer
        Set(ByVal value As Integer)
            _irk = value
        End Set
    End Property
    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property
    Public WriteOnly Property KeepoutLayer() As String
        Set(ByVal value As String)
            _slgkeep = value
        End Set
    End Property
    ''' <summary>
    ''' ial indexes the EALists collection and is also passed to the data-layer lookup helpers, so
    ''' every layer touched here uses the same aperture list.
    ''' </summary>
    Public Sub Act(ByVal ial As Integer)
        Dim lg As New ELayerGroup
        Dim lgkeep As New ELayerGroup
        Dim pic As New ClsAct_PanelItemCreation
        Dim barvent As New ClsAct_CreateBar_Vent
        Dim pls As New EPhysicalLayers
        Dim phl As EPhysicalLayer
        Dim hrlys As New EHoleRoutLayers
        Dim als As New EALists
        Dim disLeft As Double
        Dim d As New EDistance
        Dim irc As Integer

        Dim al As EAList
        Dim dlpin, dlcomp, dljobno, dlbed As EDatalayer
        Dim ipin, icomp, iboard, iguide, ibed As Integer
        Dim ip As Integer
        Dim dmask As New EDistance
        Dim dbox As New EDistance
        Dim dbar As New EDistance

        Dim bfirstbox As Boolean = True

        ' Setting Text makes lgkeep refer to the keepout group, so the later SetEditStatus call
        ' acts on that group.
        lgkeep.Text = _slgkeep

        al = als(ial)

        ' The global unit setting is fixed before the aperture is added; the Bar branch later
        ' replaces it with DLGV_BarMask.unit and it is not put back afterwards.
        GCBUNITS = 2

        ' AddAper(al.NApers) inserts after the current last aperture, so afterwards al.NApers
        ' indexes the new one; the next line and iguide depend on that.
        al.AddAper(al.NApers)
        al.Aper(al.NApers).SetNonCustom(GCB_APER_TYPE.GCB_APER_RECT, 10, 10) '加白色方塊
        iguide = al.NApers

        ' dmask is passed to VentHatch, and dbox sets both the square box aperture size and the
        ' Dim1 test used to reuse an existing aperture.
        dmask.Value = 150
        d.Value = 20
        dbox.Value = 10

        For ip = 1 To pls.NLayers
            phl = pls.PhysicalLayer(ip)
            ' Only soldermask layers on the front or back side pass; layers of other types or
            ' sides are skipped entirely.
            If (phl.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_SOLDERMASK And phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_FRONT) Or (phl.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_SOLDERMASK And phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BACK) Then
                ' The helpers return positions of the pin, component and bed data layers on this
                ' physical layer; comp is requested negative, the other two positive.
                ipin = MDL_GetPNLPinDataLayer(phl, True, ial, GCB_LAYER_POLARITY.GCB_LAYER_POSITIVE)
                icomp = MDL_GetPNLCompDataLayer(phl, True, ial, GCB_LAYER_POLARITY.GCB_LAYER_NEGATIVE)
                ibed = MDL_GetPNLBEDDataLayer(phl, True, ial, GCB_LAYER_POLARITY.GCB_LAYER_POSITIVE)
                dlbed = phl.GetNthDataLayer(ibed)
                dlcomp = phl.GetNthDataLayer(icomp)
                dlpin = phl.GetNthDataLayer(ipin)
                ' The Bar settings decide where the job number goes (irc): mode 0 hatches the bed
                ' layer and routes it to the comp layer; any other mode may draw a box and routes
                ' it to the bed layer.
                If DLGV_RunItem.Bar Then
                    dlbed = phl.GetNthDataLayer(ibed)
                    ' The bed layer is put into change mode before drawing and made static again
                    ' once the branch finishes.
                    dlbed.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_CHANGE

                    GCBUNITS = DLGV_BarMask.unit

                    If DLGV_BarMask.mode = 0 Then
                        irc = icomp
                        ' The keepout group is made static before hatching, so VentHatch can read
                        ' it as a boundary without it being edited.
                        lgkeep.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATIC)
                        barvent.VentHatch(dlbed.LayerGroupText, lgkeep.Text, DLGV_BarMask.unit, 3, dmask.Value, DLGV_BarMask.margin, DLGV_BarMask.edge)
                        ' On the first mask layer only, everything in the bed group is marked and
                        ' deleted to the buffer, then the hatch is drawn again; that group then
                        ' holds only the second pass, and later layers get a single pass.
                        If bfirstbox Then
                            Gf.MarkAll(dlbed.LayerGroupText)
                            If Gf.GCBNumMarked > 0 Then
                                Gf.DeleteToBuffer()
                            End If
                            barvent.VentHatch(dlbed.LayerGroupText, lgkeep.Text, DLGV_BarMask.unit, 3, dmask.Value, DLGV_BarMask.margin, DLGV_BarMask.edge)
                            bfirstbox = False
                        End If
                    Else
                        irc = ibed
                        If DLGV_BarMask.baddbox Then
                            ' The last aperture is reused when it is already a rectangle with Dim1
                            ' equal to dbox; with the 10×10 rectangle added at the start still
                            ' last, 10 = 10, so no new aperture is added.
                            If Not (al.Aper(al.NApers).Type = GCB_APER_TYPE.GCB_APER_RECT And al.Aper(al.NApers).Dim1 = dbox.Value) Then
                                al.AddAper(al.NApers)
                                al.Aper(al.NApers).SetNonCustom(GCB_APER_TYPE.GCB_APER_RECT, dbox.Value, dbox.Value)
                            End If
                            dlbed.TraceAperNum = al.NApers
                            ' The box runs from (-boxDist, -boxDist) to (px + boxDist, py +
                            ' boxDist); for example px = 500, py = 400, boxDist = 5 gives corners
                            ' (-5, -5) and (505, 405), drawn clockwise with the aperture chosen
                            ' above.
                            dlbed.CreateBox(New EDistance(0 - DLGV_BarMask.boxDist), New EDistance(0 - DLGV_BarMask.boxDist), New EDistance(DLGV_JobInfo.px.Value + DLGV_BarMask.boxDist), New EDistance(DLGV_JobInfo.py.Value + DLGV_BarMask.boxDist), GCB_DIRECTION.GCB_DIR_CW, GCB_BOX_TYPE.GCB_BOX_CORNER, New EDistance(0))
                        End If
                    End If
                    dlbed.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATIC
                Else
                    ' With Bar off, the job number always goes to the bed layer.
                    irc = ibed
                End If
                If DLGV_RunItem.Pin Then
                    ' In hatch mode (irc = icomp) pins go on both the comp and pin layers; in
                    ' every other case only the pin layer gets them.
                    If irc = icomp Then
                        dlcomp = phl.GetNthDataLayer(icomp)
                        pic.CreatePin(False, dlcomp.LayerGroupText, phl.Value)
                        dlpin = phl.GetNthDataLayer(ipin)
                        pic.CreatePin(False, dlpin.LayerGroupText, phl.Value)
                    ElseIf irc = ibed Then
                        dlpin = phl.GetNthDataLayer(ipin)
                        pic.CreatePin(False, dlpin.LayerGroupText, phl.Value)
                    End If
                End If
                If DLGV_RunItem.JobNo Then
                    ' The data layer chosen as irc above gets the job number; the "mask" tag and 0
                    ' are handed to CreateJobNo unchanged.
                    dljobno = phl.GetNthDataLayer(irc)
                    pic.CreateJobNo(False, dljobno.LayerGroupText, phl.Value, "mask", 0)
                End If
                If DLGV_RunItem.LC Then
                    ' Corner marks go on the bed layer, and only when the mask option in DLGV_LC
                    ' is ticked as well as the run switch.
                    dlbed = phl.GetNthDataLayer(ibed)
                    If DLGV_LC.ChkMask Then
                        pic.CreateLCorner(dlbed.LayerGroupText)
                    End If
                End If
                If DLGV_RunItem.Donut Then
                End If
                If DLGV_RunItem.customsub Then

                End If

                ' The group named "P" plus the physical layer position (for example "P3" for ip =
                ' 3) has editing switched off once this layer is done.
                lg.Text = "P" & ip
                lg.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_OFF)

                ' Comp and pin layers are fetched again by index and unloaded when nothing was
                ' drawn on them, so only layers with content stay.
                dlcomp = phl.GetNthDataLayer(icomp)
                If dlcomp.HasData = False Then
                    dlcomp.Unload(True)
                End If
                dlpin = phl.GetNthDataLayer(ipin)
                If dlpin.HasData = False Then
                    dlpin.Unload(True)
                End If
            End If
        Next
    End Sub

End Class
''' <summary>
''' Handles front and back plating (outer) layers in the same way as the mask handler, adding
''' inner-hole, PhenSi and same-location items; PLNo is stored but Act works from its own layer
''' loop.
''' </summary>
Public Class ClsLayerAct_Out

    Private _bEng As Boolean
    ''' <summary>
    ''' bfirstvent is reset at the start of every Act, so the delete-and-redraw of the first hatch
    ''' happens once per call.
    ''' </summary>
    Private bfirstvent As Boolean
    Private _irk As Integer
    Private _ipl As Integer
    Private _ipnl As Integer
    Private _iinn As Integer

    Private _slgkeep As String

    Public WriteOnly Property RackNum() As Integer
        Set(ByVal value As Integer)
            _irk = value
        End Set
    End Property
    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property
    Public WriteOnly Property KeepoutLayer() As String
        Set(ByVal value As String)
            _slgkeep = value
        End Set
    End Property
    Public WriteOnly Property PLNo() As Integer
        Set(ByVal value As Integer)
            _ipl = value
        End Set
    End Property

    Public Sub Act(ByVal ial As Integer)
        Dim lg As New ELayerGroup
        Dim lgkeep As New ELayerGroup
        Dim pic As New ClsAct_PanelItemCreation
        Dim barvent As New ClsAct_CreateBar_Vent
        Dim sli As New ClsLayerAct_INN
        Dim pls As New EPhysicalLayers
        Dim phl As EPhysicalLayer
        Dim als As New EALists
        Dim disLeft As Double
        Dim isamelocount As Integer
        Dim irc As Integer

        Dim al As EAList
        Dim dlpin, dlcomp, dljobno, dlbed As EDatalayer
        Dim ipin, icomp, iboard, iguide, ibed As Integer
        Dim ip As Integer

        lgkeep.Text = _slgkeep

        al = als(ial)

        ' The same-location count comes from a temporary ClsLayerAct_INN that is disposed straight
        ' away; when ChkOut is off the count stays 0.
        If DLGV_SameLoc.ChkOut Then
            isamelocount = sli.GetSameLocCreateCount
        End If
        sli.Dispose()

        bfirstvent = True

        For ip = 1 To pls.NLayers
            phl = pls.PhysicalLayer(ip)
            If (phl.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_PLATING And phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_FRONT) Or (phl.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_PLATING And phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BACK) Then
                ipin = MDL_GetPNLPinDataLayer(phl, True, ial, GCB_LAYER_POLARITY.GCB_LAYER_POSITIVE)
                icomp = MDL_GetPNLCompDataLayer(phl, True, ial, GCB_LAYER_POLARITY.GCB_LAYER_NEGATIVE)
                ibed = MDL_GetPNLBEDDataLayer(phl, True, ial, GCB_LAYER_POLARITY.GCB_LAYER_POSITIVE)
                dlbed = phl.GetNthDataLayer(ibed)
                dlcomp = phl.GetNthDataLayer(icomp)
                dlpin = phl.GetNthDataLayer(ipin)

                ' irc becomes icomp only when Bar runs with DLGV_BarOut.brun set; otherwise it is
                ' ipin, and that choice later decides which layers are unloaded.
                If DLGV_RunItem.Bar Then
                    dlbed.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_CHANGE
                    ' GCBUNITS is set to the outer-bar unit for the rest of this layer's work and
                    ' is not put back afterwards.
                    GCBUNITS = DLGV_BarOut.unit
                    If DLGV_BarOut.brun Then
                        lgkeep.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATIC)
                        GCBUNITS = DLGV_BarOut.unit
                        barvent.VentHatch(dlbed.LayerGroupText, lgkeep.Text, DLGV_BarOut.unit, 3, 150, DLGV_BarOut.margin, DLGV_BarOut.edge)
                        ' As on the mask layers, the first plating layer's bed group is cleared
                        ' after the first hatch and hatched again, leaving one pass.
                        If bfirstvent Then
                            Gf.MarkAll(dlbed.LayerGroupText)
                            If Gf.GCBNumMarked > 0 Then
                                Gf.DeleteToBuffer()
                            End If
                            barvent.VentHatch(dlbed.LayerGroupText, lgkeep.Text, DLGV_BarOut.unit, 3, 150, DLGV_BarOut.margin, DLGV_BarOut.edge)
                            bfirstvent = False
                        End If
                        irc = icomp
                    Else
                        irc = ipin
                    End If
                Else
                    irc = ipin
                End If
                ' The bed layer goes back to static whatever branch ran, including when Bar was
                ' off and it was never switched to change mode.
                dlbed.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATIC

                ' Pins always go on both comp and pin layers here, whatever irc is.
                If DLGV_RunItem.Pin Then
                    dlcomp = phl.GetNthDataLayer(icomp)
                    pic.CreatePin(False, dlcomp.LayerGroupText, phl.Value)
                    dlpin = phl.GetNthDataLayer(ipin)
                    pic.CreatePin(False, dlpin.LayerGroupText, phl.Value)
                End If
                If DLGV_RunItem.InnerHole Then
                    If DLGV_InnHoleOut.brun Then
                        dlcomp = phl.GetNthDataLayer(icomp)
                        ' IIf returns Object, and Option Strict Off lets it pass as the Boolean
                        ' argument; the "out" tag marks the call as coming from the outer-layer
                        ' handler.
                        pic.CreateInn(False, IIf(phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOTH, True, False), dlcomp.LayerGroupText, phl.Value, "out")
                        dlpin = phl.GetNthDataLayer(ipin)
                        pic.CreateInn(False, IIf(phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOTH, True, False), dlpin.LayerGroupText, phl.Value, "out")
                    End If
                End If
                If DLGV_RunItem.Phensi Then
                    dlcomp = phl.GetNthDataLayer(icomp)
                    pic.CreatePhenSi(dlcomp.LayerGroupText, phl.Value, "out")
                    dlpin = phl.GetNthDataLayer(ipin)
                    pic.CreatePhenSi(dlpin.LayerGroupText, phl.Value, "out")
                End If
                If DLGV_RunItem.JobNo Then
                    dljobno = phl.GetNthDataLayer(irc)
                    pic.CreateJobNo(False, dljobno.LayerGroupText, phl.Value, "out", 0)
                End If
                If DLGV_RunItem.LC Then
                    dlpin = phl.GetNthDataLayer(ipin)
                    If DLGV_LC.ChkOut Then
                        pic.CreateLCorner(dlpin.LayerGroupText)
                    End If
                End If
                If DLGV_RunItem.Donut Then
                    Dim i_2pc As Integer
                    ' Front layers pass 1 as the first count and others pass isamelocount; with a
                    ' count of 4, front sends (1, 4) and back sends (4, 4).
                    If DLGV_SameLoc.ChkOut Then
                        If phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_FRONT Then
                            i_2pc = 1
                        Else
                            i_2pc = isamelocount
                        End If
                        dlcomp = phl.GetNthDataLayer(icomp)
                        pic.CreateSameLoc(dlcomp.LayerGroupText, phl.Value, i_2pc, isamelocount)
                        dlpin = phl.GetNthDataLayer(ipin)
                        pic.CreateSameLoc(dlpin.LayerGroupText, phl.Value, i_2pc, isamelocount)
                    End If
                End If

                If DLGV_RunItem.customsub Then

                End If

                lg.Text = "P" & ip
                lg.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_OFF)

                ' Without a hatch the output stays on the pin layer, so the bed and comp layers of
                ' this physical layer are unloaded whether or not they hold data.
                If irc = ipin Then
                    dlbed = phl.GetNthDataLayer(ibed)
                    dlbed.Unload(True)
                    dlcomp = phl.GetNthDataLayer(icomp)
                    dlcomp.Unload(True)
                End If
            End If

        Next
    End Sub

End Class
''' <summary>
''' Handles front and back silkscreen layers by creating a fresh "PNL-PIN" data layer at the end of
''' each one and putting pins, job number and corner marks on it.
''' </summary>
Public Class ClsLayerAct_Sai
    Private _bEng As Boolean

    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property
    Public Sub Act(ByVal ial As Integer)
        Dim lg As New ELayerGroup
        Dim pic As New ClsAct_PanelItemCreation
        Dim pls As New EPhysicalLayers
        Dim phl As EPhysicalLayer
        Dim dl As EDatalayer
        Dim lidx As Integer
        Dim irc As Integer

        For ip As Integer = 1 To pls.NLayers
            phl = pls.PhysicalLayer(ip)
            If (phl.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_SILKSCREEN And phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_FRONT) Or (phl.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_SILKSCREEN And phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BACK) Then
                ' Adding after the 0th puts the new layer first, and moving the 1st after the last
                ' sends it to the end; with 2 existing layers the new one ends as layer 3, which
                ' NDataLayers then indexes.
                phl.AddNewDataLayerAfterNth(0)
                phl.MoveMthDataLayerAfterNth(1, phl.NDataLayers)

                irc = phl.NDataLayers
                dl = phl.GetNthDataLayer(irc)
                dl.Name = "PNL-PIN"
                ' The new layer's punch tool list comes from the same aperture list, and when
                ' there are too few tools the SKIP action is used.
                dl.SetToolList(GCB_TOOL_LIST_TYPE.GCB_TOOL_PUNCH, ial, GCB_TOO_FEW_TOOLS_ACTION.GCB_TOO_FEW_SKIP)

                If DLGV_RunItem.Pin Then
                    pic.CreatePin(False, dl.LayerGroupText, phl.Value)
                End If
                If DLGV_RunItem.JobNo Then
                    pic.CreateJobNo(False, dl.LayerGroupText, phl.Value, "sai", 0)
                End If
                If DLGV_RunItem.LC Then
                    If DLGV_LC.ChkSai Then
                        pic.CreateLCorner(dl.LayerGroupText)
                    End If
                End If

                lg.Text = "P" & ip
                lg.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_OFF)
            End If
        Next
    End Sub
End Class
''' <summary>
''' Handles front and back legend layers with the same steps as the silkscreen handler, using the
''' "silk" job-number tag and the ChkSilk corner option.
''' </summary>
Public Class ClsLayerAct_Silk
    Private _bEng As Boolean

    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property
    Public Sub Act(ByVal ial As Integer)
        Dim lg As New ELayerGroup
        Dim pic As New ClsAct_PanelItemCreation
        Dim pls As New EPhysicalLayers
        Dim phl As EPhysicalLayer
        Dim dl As EDatalayer
        Dim lidx As Integer
        Dim irc As Integer

        For ip As Integer = 1 To pls.NLayers
            phl = pls.PhysicalLayer(ip)
            If (phl.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_LEGEND And phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_FRONT) Or (phl.LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_LEGEND And phl.Side = GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BACK) Then
                phl.AddNewDataLayerAfterNth(0)
                phl.MoveMthDataLayerAfterNth(1, phl.NDataLayers)
                ' The layer just moved to the end is named "PNL-PIN", and every item below is
                ' drawn on it through its index irc.
                dl = phl.GetNthDataLayer(phl.NDataLayers)
                dl.Name = "PNL-PIN"
                dl.SetToolList(GCB_TOOL_LIST_TYPE.GCB_TOOL_PUNCH, ial, GCB_TOO_FEW_TOOLS_ACTION.GCB_TOO_FEW_SKIP)

                irc = phl.NDataLayers
                If DLGV_RunItem.Pin Then
                    dl = phl.GetNthDataLayer(irc)
                    pic.CreatePin(False, dl.LayerGroupText, phl.Value)
                End If
                If DLGV_RunItem.JobNo Then
                    dl = phl.GetNthDataLayer(irc)
                    pic.CreateJobNo(False, dl.LayerGroupText, phl.Value, "silk", 0)
                End If

                If DLGV_RunItem.LC Then
                    dl = phl.GetNthDataLayer(irc)
                    If DLGV_LC.ChkSilk Then
                        pic.CreateLCorner(dl.LayerGroupText)
                    End If
                End If

                If DLGV_RunItem.Donut Then
                End If

                lg.Text = "P" & ip
                lg.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_OFF)
            End If
        Next
    End Sub
End Class

''' <summary>
''' Runs the whole panel build; RackToolNum and IsEngLang must be set before Act, which passes them
''' on to each handler it creates.
''' </summary>
Public Class Cls_PanelCreation
    Implements IDisposable
    Private _irk As Integer
    Private _ial As Integer
    Private _slgkeepout As String
    Private _bEng As Boolean

    Public WriteOnly Property RackToolNum() As Integer
        Set(ByVal value As Integer)
            _irk = value
        End Set
    End Property
    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property

    Public Sub Act()
        Dim als As New EALists
        Dim al As EAList

        ' The returned index chooses the fab panel aperture list used by every handler; unused
        ' apertures are removed first, but only when the list is not empty.
        _ial = MDL_GetFabPanelTable(True)
        al = als(_ial)

        If al.NApers > 0 Then
            al.RemoveUnused()
        End If
        ' The keepout layer must exist before the handlers run, because Inn, Out and Mask receive
        ' its group text; it is removed again at the end if one was made.
        _slgkeepout = CreateKeepOutLayer()

        ' Bed and display size are set before any layer work so that later drawing uses them.
        MDL_SetBedSize()
        MDL_SetDisplaySize()

        ' Each stage runs only when its job flag is set, in this fixed order: drill, map, inner,
        ' outer, mask, silk, sai.
        If DLGV_JobInfo.chkdrill Then
            RunDrill()
        End If
        If DLGV_JobInfo.chkmap Then
            RunMap()
        End If
        If DLGV_JobInfo.chkinn Then
            RunInn()
        End If
        If DLGV_JobInfo.chkout Then
            RunOut()
        End If

        If DLGV_JobInfo.chkmask Then
            RunMask()
        End If
        If DLGV_JobInfo.chksilk Then
            RunSilk()
        End If
        If DLGV_JobInfo.chksai Then
            RunSai()
        End If
        If _slgkeepout <> "" Then
            MDL_RemoveThisDataLayer(_slgkeepout)
        End If
    End Sub
    ''' <summary>
    ''' Builds the keepout layer as a new unassigned layer at the end of the list with a panel box
    ''' in the job unit, makes it static and returns its group text.
    ''' </summary>
    Private Function CreateKeepOutLayer() As String
        Dim ugls As New EUnassignedLayers
        Dim b As New ClsAct_CreateBarBox

        ugls.AddNewUnassignedLayer(0)
        ' The new layer is added first; when others exist it is moved to the end, so with 3
        ' existing layers it becomes layer 4 and UnassignedLayer(NLayers) returns it.
        If ugls.NLayers > 1 Then
            ugls.MoveMthUnassignedLayerAfterNth(1, ugls.NLayers)
        End If

        Dim dl As EDatalayer
        dl = ugls.UnassignedLayer(ugls.NLayers)
        dl.SetToolList(GCB_TOOL_LIST_TYPE.GCB_TOOL_PUNCH, _ial, GCB_TOO_FEW_TOOLS_ACTION.GCB_TOO_FEW_SKIP)

        b.CreatePanelBox(dl.LayerGroupText, DLGV_JobInfo.unit, 0)

        ' Static status keeps the box from being edited by the handlers that use it as a keepout.
        dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_STATIC

        Return dl.LayerGroupText
    End Function
    Private Sub RunDrill()
        Dim b As New ClsLayerAct_Drill
        b.ToolNum = _irk
        b.Act()
    End Sub
    ''' <summary>
    ''' Finds the first physical layer whose upper-cased name is "MAP"; when none exists i_2map
    ''' stays 0, a warning is shown and the map stage is skipped.
    ''' </summary>
    Private Sub RunMap()
        Dim pls As New EPhysicalLayers
        Dim i_2map As Integer
        For ipl As Integer = 1 To pls.NLayers
            If UCase(pls.PhysicalLayer(ipl).Name) = "MAP" Then
                i_2map = ipl
                Exit For
            End If
        Next
        If i_2map = 0 Then
            MsgBox(MDL_GetProgramString(CLS_Strings.str_notfound) & " MAP 圖層 !" & vbLf & "無法執行該圖層相關的板框功能。", MsgBoxStyle.Exclamation, "Message")
            Exit Sub
        End If
        Dim b As New ClsLayerAct_Map
        b.IsEngLang = _bEng
        b.RackNum = _irk
        ' PLNo carries the MAP layer's position, so the map handler does not need to search for it
        ' again.
        b.PLNo = i_2map
        b.Act(_ial)
    End Sub

    Private Sub RunInn()
        Dim b As New ClsLayerAct_INN
        b.IsEngLang = _bEng
        b.RackNum = _irk
        b.KeepoutLayer = _slgkeepout
        b.Act(_ial)
    End Sub
    Private Sub RunOut()
        Dim b As New ClsLayerAct_Out
        b.IsEngLang = _bEng
        b.RackNum = _irk
        ' Inner, outer and mask handlers all get the same keepout group text from this instance.
        b.KeepoutLayer = _slgkeepout
        b.Act(_ial)
    End Sub

    Private Sub RunMask()
        Dim b As New ClsLayerAct_Mask
        b.IsEngLang = _bEng
        b.RackNum = _irk
        b.KeepoutLayer = _slgkeepout
        b.Act(_ial)
    End Sub
    Private Sub RunSilk()
        Dim b As New ClsLayerAct_Silk
        b.IsEngLang = _bEng
        b.Act(_ial)
    End Sub
    Private Sub RunSai()
        Dim b As New ClsLayerAct_Sai
        b.IsEngLang = _bEng
        b.Act(_ial)
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Set after the first Dispose, so repeat calls see it already true; the disposing branch holds
    ''' no cleanup.
    ''' </summary>
    Private disposedValue As Boolean ' 偵測多餘的呼叫

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' 由 Visual Basic 新增這個程式碼以正確實作可處置的模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 請勿變更這個程式碼。請將清除程式碼放入上方的 Dispose(disposing As Boolean) 中。
        Dispose(True)
        ' SuppressFinalize stops the garbage collector from finalizing this object after an
        ' explicit Dispose.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
