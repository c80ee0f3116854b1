' Places job-number text on a panel layer at up to five edge positions. Act first sets each
' position's mirror flag and layer-name label from the layer type and the side of the physical
' layer. For each enabled position it joins the text parts with the chosen separator and draws
' them at the origin of a scratch unassigned layer, where they can be measured. It then either
' puts a single square pad the size of that text on the target layer (composite) or moves the
' measured text there and mirrors it if needed. Marked pads on the target layer are then tagged
' with their position number.
Imports System.Math
Imports WeldeNor
Imports WeldeNor.GCConst
Imports WeldeNor.WeldeNorMethods

Public Class ClsAct_CreateJobNo
    Implements IDisposable
    ''' <summary>
    ''' Index into EPhysicalLayers for the layer being worked on; its Side picks the auto-mirror
    ''' flag and the TOP/BOT style labels.
    ''' </summary>
    Private _ipl As Integer     'layer Index
    ''' <summary>
    ''' Layer group text of the target layer; it selects dLr and names the layer that receives the
    ''' buffer insert.
    ''' </summary>
    Private _slg As String      'layer Name
    ''' <summary>
    ''' Dialog settings that drive Act: which positions are enabled, the text parts, separator,
    ''' font, height, unit, and the per-position mirror and layer-side drop-downs.
    ''' </summary>
    Private dlgvalue As New Struct_DialogValue_JobNo
    ''' <summary>
    ''' Number of text positions; arrays sized with it are used from index 1 to 5, so element 0
    ''' stays unused.
    ''' </summary>
    Private Const IMAX As Integer = 5
    ''' <summary>
    ''' When False, the side-mark file names use the Chinese base names instead of the English ones.
    ''' </summary>
    Private _bEng As Boolean


    ''' <summary>
    ''' The setters below must all be called before Act, which reads these fields without checking
    ''' them.
    ''' </summary>
    Public WriteOnly Property RunLayer() As String
        Set(ByVal value As String)
            _slg = value
        End Set
    End Property
    Public WriteOnly Property PLno() As Integer
        Set(ByVal value As Integer)
            _ipl = value
        End Set
    End Property
    Public WriteOnly Property DialogValue() As Struct_DialogValue_JobNo
        Set(ByVal value As Struct_DialogValue_JobNo)
            dlgvalue = value
        End Set
    End Property
    Public WriteOnly Property IsEngLang As Boolean
        Set(value As Boolean)
            _bEng = value
        End Set
    End Property


    ''' <summary>
    ''' bforview False puts every layer into view-only mode first. slayertype is one of map, inn,
    ''' out, mask, silk or sai and decides labels, margins, mirroring and placement. bcomposite
    ''' picks pad-per-position output over moving the real text. iinnno is the zero-based
    ''' inner-layer number.
    ''' </summary>
    Public Sub Act(ByVal bforview As Boolean, slayertype As String, bcomposite As Boolean, iinnno As Integer)
        Dim gLrs As New ELayerGroup
        Dim gLrs_0 As New ELayerGroup
        Dim gLrs_Cur As New ELayerGroup
        Dim pLgs As New EPhysicalLayers
        Dim pLg As EPhysicalLayer
        Dim uLgs As New EUnassignedLayers
        Dim aLs As New EALists
        Dim dLr As EDatalayer
        Dim orgLr As EDatalayer
        Dim aL As New EAList
        Dim sTitName, sDate, sOtherName, sSlit As String
        Dim sLayerName(IMAX) As String
        Dim sText, stext1, stext2 As String
        Dim ia As Integer
        Dim ipl As Integer
        Dim gwhich As Integer
        Dim iunits As Integer
        Dim sUnit As String
        Dim dHei, dBold As Double
        Dim dh_Rotate(IMAX) As Double
        Dim bmirror(IMAX) As Boolean
        Dim bleftright As Integer
        Dim dSep, dSep_sai, dMargin As New EDistance
        Dim dX, dY As New EDistance

        ' The target layer is made editable again further down, after this view-only change to all
        ' layers.
        If bforview = False Then
            gLrs_Cur.Text = "all"           'archive previous 2009.04.29 not work
            gLrs_Cur.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_EDIT_VIEWONLY)
        End If

        sTitName = "" : sDate = "" : sOtherName = "" : sText = "" : sSlit = ""
        ' Only the first layer of the group is used, and the tool list that matches its
        ' ToolListNum gets any new apertures.
        gLrs.Text = _slg : dLr = gLrs(1) : aL = aLs(dLr.ToolListNum)        'make sure one layer only and for tool check create pad

        ' These base names become the .cap file names for the single- or double-sided mark, so the
        ' language setting changes which file is looked up.
        stext1 = "singlesilk" : stext2 = "doublesilk"
        If _bEng = False Then
            stext1 = "單面文字" : stext2 = "雙面文字"
        End If

        ' dSep_sai is set while GCBUNITS holds the pin dialog's unit. It later works as a spacing
        ' step, for example 2 × 1.27 past the panel centre.
        GCBUNITS = DLGV_PinMain.unit
        dSep_sai.Value = DLGV_PinMain.PinSize   '1.27
        ' Pin count when left/right pins are enabled, else 0. The side positions move along y by
        ' count × 1.5 × pin size, e.g. 4 × 1.5 × 1.27 = 7.62.
        bleftright = IIf(DLGV_PinMain.bleftright, DLGV_PinMain.count, 0)

        iunits = dlgVALue.unit
        sUnit = Gf.GetUnitString(iunits)
        Dim bUpDown As Boolean = DLGV_PHS.bRunUpdDown

        ' The separator goes between non-empty text parts. Mode 4 gives the two-character "# ".
        Select Case dlgvalue.SlitMode
            Case 0
                sSlit = " "
            Case 1
                sSlit = "/"
            Case 2
                sSlit = "-"
            Case 3
                sSlit = "."
            Case 4
                sSlit = "# "
        End Select
        Dim gftype As GCB_FONT
        Select Case dlgvalue.FontType
            Case 0
                gftype = GCB_FONT.GCB_FONT_CURRENT
            Case 1
                gftype = GCB_FONT.GCB_FONT_GOLD
            Case 2
                gftype = GCB_FONT.GCB_FONT_NORMAL
        End Select

        ' Font height and stroke width are taken in the job-number dialog's unit. The stroke is
        ' one tenth of the height, e.g. 30 gives 3.
        GCBUNITS = dlgvalue.Unit
        dHei = dlgvalue.FontHeight  '30
        dBold = dHei / 10           '3

        ' Rotation per position: 1 and 4 are level, 2 and 3 turned 90°, 5 turned 270°. The
        ' side-mark offsets and the mirror axes below follow the same grouping.
        dh_Rotate(1) = 0.0
        dh_Rotate(2) = 90.0
        dh_Rotate(3) = 90.0
        dh_Rotate(4) = 0.0
        dh_Rotate(5) = 270.0

        pLg = pLgs(_ipl)
        ' Mirror mode 0 (auto): map layers are never mirrored, inner layers are mirrored when
        ' iinnno is even, and other layers are mirrored when their physical layer is not on the
        ' top side.
        For idx As Integer = 1 To 5
            Select Case dlgvalue.DropMirror(idx)
                Case 0              'MIRROR_Auto
                    If LCase(slayertype) = "map" Then
                        bmirror(idx) = False
                    ElseIf LCase(slayertype) = "inn" Then
                        ' For example iinnno 1 (label L2) is odd and not mirrored, while iinnno 2
                        ' (label L3) is mirrored.
                        Dim ic As Integer = iinnno Mod 2
                        If ic = 0 Then
                            bmirror(idx) = True
                        Else
                            bmirror(idx) = False
                        End If
                    Else
                        If pLg.Side = GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Then
                            bmirror(idx) = False
                        Else
                            bmirror(idx) = True
                        End If
                    End If
                Case 1
                    bmirror(idx) = False
                Case 2
                    bmirror(idx) = True
            End Select
        Next

        ' Each optional part is left empty when its check box is off, so the join below skips it.
        If dlgvalue.chkOname = True Then sTitName = dlgvalue.TxtOname
        If dlgvalue.chkDate = True Then sDate = Frm_SetJobNo.DateText(dlgvalue.DateFormat)
        If dlgvalue.chkOther = True Then sOtherName = dlgvalue.TxtOther

        ' Each branch fills the per-position labels and also sets dMargin. Inner and map layers
        ' use the inner bar dialog's unit and margin, all others use the outer bar dialog's.
        If dlgvalue.chkLayerNo = True Then
            Select Case LCase(slayertype)
                Case "map"
                    For ipl = 1 To IMAX
                        sLayerName(ipl) = "MAP"
                    Next
                    GCBUNITS = DLGV_BarInn.unit
                    dMargin.Value = DLGV_BarInn.margin
                Case "inn"
                    ' The opposite side of layer L(k) in a job of n signal layers is L(n + 1 - k).
                    gwhich = DLGV_JobInfo.signalcount
                    ' Example with 6 signal layers and iinnno 1: side 0 gives "L2" and the
                    ' opposite side gives "L5".
                    For ipl = 1 To IMAX
                        If dlgvalue.DropLayerSide(ipl) = 0 Then
                            sLayerName(ipl) = "L" & (iinnno + 1)    'start from 1
                        Else
                            sLayerName(ipl) = "L" & (gwhich - iinnno)
                        End If
                    Next
                    GCBUNITS = DLGV_BarInn.unit
                    dMargin.Value = DLGV_BarInn.margin
                Case "out"
                    ' Side 0 labels the physical layer's own side and any other value labels the
                    ' opposite side. The mask, silk and sai branches below pair their codes the
                    ' same way.
                    For ipl = 1 To IMAX
                        If dlgvalue.DropLayerSide(ipl) = 0 Then
                            If pLg.Side = GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Then
                                sLayerName(ipl) = "TOP"
                            Else
                                sLayerName(ipl) = "BOT"
                            End If
                        Else
                            If pLg.Side = GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Then
                                sLayerName(ipl) = "BOT"
                            Else
                                sLayerName(ipl) = "TOP"
                            End If
                        End If
                    Next
                    GCBUNITS = DLGV_BarOut.unit
                    dMargin.Value = DLGV_BarOut.margin
                Case "mask"
                    For ipl = 1 To IMAX
                        If dlgvalue.DropLayerSide(ipl) = 0 Then
                            If pLg.Side = GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Then
                                sLayerName(ipl) = "MT"
                            Else
                                sLayerName(ipl) = "MB"
                            End If
                        Else
                            If pLg.Side = GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Then
                                sLayerName(ipl) = "MB"
                            Else
                                sLayerName(ipl) = "MT"
                            End If
                        End If
                    Next
                    GCBUNITS = DLGV_BarOut.unit
                    dMargin.Value = DLGV_BarOut.margin
                Case "silk"
                    For ipl = 1 To IMAX
                        If dlgvalue.DropLayerSide(ipl) = 0 Then
                            If pLg.Side = GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Then
                                sLayerName(ipl) = "SST"
                            Else
                                sLayerName(ipl) = "SSB"
                            End If
                        Else
                            If pLg.Side = GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Then
                                sLayerName(ipl) = "SSB"
                            Else
                                sLayerName(ipl) = "SST"
                            End If
                        End If
                    Next
                    GCBUNITS = DLGV_BarOut.unit
                    dMargin.Value = DLGV_BarOut.margin
                Case "sai"
                    For ipl = 1 To IMAX
                        If dlgvalue.DropLayerSide(ipl) = 0 Then
                            If pLg.Side = GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Then
                                sLayerName(ipl) = "SDT"
                            Else
                                sLayerName(ipl) = "SDB"
                            End If
                        Else
                            If pLg.Side = GCB_PHYSLAYER_SIDE.GCB_SIDE_TOP Then
                                sLayerName(ipl) = "SDB"
                            Else
                                sLayerName(ipl) = "SDT"
                            End If
                        End If
                    Next
                    GCBUNITS = DLGV_BarOut.unit
                    dMargin.Value = DLGV_BarOut.margin
            End Select
        Else
            ' With no layer label, margin and unit are still set from the bar dialogs, so
            ' placement works the same. An unknown layer type leaves dMargin at its default.
            Select Case LCase(slayertype)
                Case "map", "inn"
                    GCBUNITS = DLGV_BarInn.unit
                    dMargin.Value = DLGV_BarInn.margin
                Case "out", "mask", "silk", "sai"
                    GCBUNITS = DLGV_BarOut.unit
                    dMargin.Value = DLGV_BarOut.margin
            End Select
        End If

        ' The side mark below tells a single-sided legend (one legend layer) from a double-sided one (two).
        ipl = 0
        ' ipl now holds the count of legend layers. Only a count of 1 or 2 selects a side-mark
        ' file; any other count adds no mark.
        For ia = 1 To pLgs.NLayers
            If pLgs.PhysicalLayer(ia).LayerType = GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_LEGEND Then ipl = ipl + 1
        Next

        ' The scratch layer holds one position's text at a time. It shares the target's created
        ' tool list, so apertures added to aL serve both layers.
        uLgs.AddNewUnassignedLayer(0)
        orgLr = uLgs(1)
        orgLr.SetToolList(GCB_TOOL_LIST_TYPE.GCB_TOOL_LIST_CREATED, aL.Index, GCB_TOO_FEW_TOOLS_ACTION.GCB_TOO_FEW_ADD_REPEAT_TOOLS)
        gLrs_0.Text = orgLr.LayerGroupText
        orgLr.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_EDIT_EDITABLE      'for pad
        GCBUNITS = GCB_UNITS.GCB_UNITS_MILLIMETERS
        dSep.Value = 0.2
        ' dLr is taken again and made editable, since bforview False left every layer view-only.
        dLr = gLrs(1)
        dLr.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_EDIT_EDITABLE        'for pad
        ' The loop works in the dialog's unit. Branches that switch GCBUNITS set it back to this
        ' before the next pass.
        GCBUNITS = dlgvalue.Unit
        For ia = 1 To IMAX
            ' Only positions whose flag in dlgvalue is True get text.
            If dlgvalue(ia) = True Then
                sText = ""
                ' The parts are joined as title, date, layer label and other name. For example
                ' "A12", "0415" and "L2" with "-" give "A12-0415-L2".
                If sTitName <> "" Then sText = sTitName
                If sDate <> "" Then
                    If sText = "" Then
                        sText = sDate
                    Else
                        sText = sText & sSlit & sDate
                    End If
                End If
                If sLayerName(ia) <> "" Then
                    If sText = "" Then
                        sText = sLayerName(ia)
                    Else
                        sText = sText & sSlit & sLayerName(ia)
                    End If
                End If
                If sOtherName <> "" Then
                    If sText = "" Then
                        sText = sOtherName
                    Else
                        sText = sText & sSlit & sOtherName
                    End If
                End If
                ' Only one trailing character is compared, so the two-character "# " separator
                ' never matches here.
                If Right(sText, 1) = sSlit Then sText = Left(sText, Len(sText) - 1)

                ' Drawn at the origin with this position's rotation, so the extents read below
                ' give the text's size and placement.
                orgLr.CreateText(sText, New EDistance(0), New EDistance(0), New EDistance(dHei), dh_Rotate(ia), False, gftype, False, New EDistance(dBold), 0.85, 1) 'create title text for measure
                'create polarity silk for measure 2012.06.07
                If slayertype = "silk" AndAlso dlgvalue.chkMarkSide = True Then
                    ' Extents of the text alone; the mark's offsets below are measured from its
                    ' edges.
                    Dim ERc_Meas As ERect = orgLr.GetLayerExtents
                    Dim i_unit As Integer
                    Dim dDataX, dDataY As New EDistance
                    Gf.Unmark()
                    Dim file_meas As String
                    If ipl = 1 Then '單面
                        file_meas = stext1 & ".cap"
                    ElseIf ipl = 2 Then  '雙面
                        file_meas = stext2 & ".cap"
                    End If
                    If ipl = 1 OrElse ipl = 2 Then
                        ' Without the shape file a message is shown and the text is still placed,
                        ' only without the mark.
                        If IO.File.Exists(MDL_GetCustomShapeFolderLoc() & file_meas) = False Then
                            MsgBox("無法建立單/雙面文字符號 !" + vbLf + "原因：找不到所需要的檔案 - " & file_meas, MsgBoxStyle.Question, "程式訊息")
                        Else
                            ' A new aperture is added at the end of the list and filled from the
                            ' .cap shape. It becomes the scratch layer's pad aperture so that
                            ' CreatePad uses it.
                            aL.AddAper(aL.NApers())     '130 add pad
                            aL(aL.NApers()).SetCustom(GCB_APER_TYPE.GCB_CU_FontList, MDL_GetCustomShapeFolderLoc() & file_meas)
                            orgLr.PadAperNum = aL.NApers()

                            ' Offsets of 90 and 10 are taken in GCB_UNITS_CURRENT; the saved unit
                            ' is restored afterwards.
                            i_unit = GCBUNITS   'save
                            GCBUNITS = GCB_UNITS.GCB_UNITS_CURRENT
                            ' Level text (1, 4) gets the mark 90 past its right edge. Turned text
                            ' gets it 90 above (2, 3) or 90 below (5) and is then rotated to
                            ' match.
                            Select Case ia
                                Case 1, 4
                                    dDataX.Value = ERc_Meas.xMax + 90.0
                                    dDataY.Value = ERc_Meas.yMin - 10.0
                                    orgLr.CreatePad(dDataX, dDataY, GCB_POL_OPTION.GCB_POL_OPTION_DARK)
                                Case 2, 3
                                    dDataX.Value = ERc_Meas.xMax + 10.0
                                    dDataY.Value = ERc_Meas.yMax + 90.0
                                    orgLr.CreatePad(dDataX, dDataY, GCB_POL_OPTION.GCB_POL_OPTION_DARK)  '2011.06.23 not need take clean pin margin
                                    Gf.Rotate(dDataX.Value, dDataY.Value, 90.0, True)
                                Case 5
                                    dDataX.Value = ERc_Meas.xMin - 10.0
                                    dDataY.Value = ERc_Meas.yMin - 90.0
                                    orgLr.CreatePad(dDataX, dDataY, GCB_POL_OPTION.GCB_POL_OPTION_DARK)
                                    Gf.Rotate(dDataX.Value, dDataY.Value, -90.0, True)
                            End Select
                            GCBUNITS = i_unit   'restore
                        End If
                    End If
                End If

                ' These extents now include the mark when one was added. Both branches use them to
                ' size the pad or to offset the move.
                Dim ERect_Roi As ERect = orgLr.GetLayerExtents
                ' Every pad on the scratch layer is marked so the following buffer and mirror
                ' calls cover this position's text and mark.
                Dim EPds_All As EPadList = orgLr.CreatePadList()
                While EPds_All.Next
                    EPds_All.IsMarked = True
                End While
                If bcomposite = True Then
                    ' Before the square pad is made, the marked text on the scratch layer goes
                    ' through DeleteToBuffer.
                    If Gf.GCBNumMarked <> 0 Then Gf.DeleteToBuffer()   'buffer
                    aL.AddAper(aL.NApers())     '130 add pad
                    ' The square's first size is the extents' width and height. It is then set
                    ' again with 100 added to each, in current units. For example 400 × 30 becomes
                    ' 500 × 130.
                    aL(aL.NApers()).SetNonCustom(GCB_APER_TYPE.GCB_NC_Square, ERect_Roi.xMax - ERect_Roi.xMin, ERect_Roi.yMax - ERect_Roi.yMin)
                    GCBUNITS = GCB_UNITS.GCB_UNITS_CURRENT
                    aL(aL.NApers()).SetNonCustom(GCB_APER_TYPE.GCB_NC_Square, aL(aL.NApers()).Dim1 + 100, aL(aL.NApers()).Dim2 + 100)   'include mirror
                    GCBUNITS = dlgvalue.Unit
                    ' The new aperture becomes dLr's pad aperture, and the CreatePad at the end of
                    ' this branch uses it.
                    dLr.PadAperNum = aL.NApers()
                    Select Case ia
                        Case 1
                            If slayertype = "inn" Or slayertype = "map" Then
                                dX.Value = DLGV_JobInfo.px.Value / 2.0
                            Else
                                ' Here half the text width is added to px/2 + 2 × pin size. The
                                ' non-composite branch below places the text's left corner at px/2
                                ' + 2 × pin size without it.
                                If bupdown = True Then
                                    '2011.06.23 不要管結板相關因素 '2011.08.09 改回來
                                    dX.Value = DLGV_JobInfo.px.Value / 2.0 + dSep_sai.Value * 2 + (ERect_Roi.xMax - ERect_Roi.xMin) / 2.0
                                Else
                                    dX.Value = DLGV_JobInfo.px.Value / 2.0
                                End If
                            End If
                            ' The quarter of the pad height added here gives the pad a y that
                            ' differs from the -3 × margin the non-composite branch uses.
                            dY.Value = -dMargin.Value * 3.0 + aL(aL.NApers()).Dim2 / 4
                        Case 2
                            dX.Value = DLGV_JobInfo.px.Value + dMargin.Value * 3 - aL(aL.NApers()).Dim1 / 4
                            ' Starts above the bottom by the pin offset plus half the text height.
                            ' Position 3 mirrors this from the top edge.
                            dY.Value = 0.0 + bleftright * 1.5 * dSep_sai.Value + (ERect_Roi.yMax - ERect_Roi.yMin) / 2.0
                        Case 3
                            dX.Value = DLGV_JobInfo.px.Value + dMargin.Value * 3 - aL(aL.NApers()).Dim1 / 4
                            dY.Value = DLGV_JobInfo.py.Value - (bleftright * 1.5 * dSep_sai.Value + (ERect_Roi.yMax - ERect_Roi.yMin)) + (ERect_Roi.yMax - ERect_Roi.yMin) / 2.0
                        Case 4
                            If slayertype = "inn" Or slayertype = "map" Then
                                dX.Value = DLGV_JobInfo.px.Value / 2.0
                            Else
                                If bupdown = True Then
                                    '2011.06.23 不要管結板相關因素 '2011.08.09 改回來
                                    dX.Value = DLGV_JobInfo.px.Value / 2.0 + dSep_sai.Value * 2 + (ERect_Roi.xMax - ERect_Roi.xMin) / 2.0
                                Else
                                    dX.Value = DLGV_JobInfo.px.Value / 2.0
                                End If
                            End If
                            dY.Value = DLGV_JobInfo.py.Value + dMargin.Value * 3.0 - dHei + aL(aL.NApers()).Dim2 / 4
                        Case 5
                            dX.Value = -dMargin.Value * 3.0 + aL(aL.NApers()).Dim1 / 4
                            dY.Value = DLGV_JobInfo.py.Value - (bleftright * 1.5 * dSep_sai.Value + (ERect_Roi.yMax - ERect_Roi.yMin) / 2.0)
                    End Select
                    dLr.CreatePad(dX, dY, GCB_POL_OPTION.GCB_POL_OPTION_DARK)  '2011.06.23 not need take clean pin margin
                Else
                    ' Each case sets a target (dX, dY) and jumps to one corner of the measured
                    ' extents: lower-left for 1 and 4, lower-right for 2 and 3, upper-left for 5.
                    ' That corner is the point that lands on the target.
                    Select Case ia
                        Case 1
                            If slayertype = "inn" Or slayertype = "map" Then
                                ' Centres the text about px/2. For example px 500 and width 120
                                ' give dX 190.
                                dX.Value = DLGV_JobInfo.px.Value / 2.0 - (ERect_Roi.xMax - ERect_Roi.xMin) / 2.0
                            Else
                                If bupdown = True Then
                                    '2011.06.23 不要管結板相關因素 '2011.08.09 改回來
                                    dX.Value = DLGV_JobInfo.px.Value / 2.0 + dSep_sai.Value * 2
                                Else
                                    dX.Value = DLGV_JobInfo.px.Value / 2.0 - (ERect_Roi.xMax - ERect_Roi.xMin) / 2.0
                                End If
                            End If
                            If slayertype = "map" Then
                                ' Map layers sit below the panel by two pin steps plus the text
                                ' height, not by the margin.
                                dY.Value = -(dSep_sai.Value * 2 + dHei)
                            Else
                                dY.Value = -dMargin.Value * 3.0
                            End If
                            Gf.JumpXY(New EDistance(ERect_Roi.xMin), New EDistance(ERect_Roi.yMin))
                        Case 2
                            ' The right-side text starts 1.1 × (margin + height) past the panel
                            ' width. Position 5 uses the same distance on the left.
                            dX.Value = DLGV_JobInfo.px.Value + (dMargin.Value + dHei) * 1.1
                            dY.Value = 0.0 + bleftright * 1.5 * dSep_sai.Value
                            Gf.JumpXY(New EDistance(ERect_Roi.xMax), New EDistance(ERect_Roi.yMin))
                        Case 3
                            dX.Value = DLGV_JobInfo.px.Value + dMargin.Value * 3
                            dY.Value = DLGV_JobInfo.py.Value - (bleftright * 1.5 * dSep_sai.Value + (ERect_Roi.yMax - ERect_Roi.yMin))
                            Gf.JumpXY(New EDistance(ERect_Roi.xMax), New EDistance(ERect_Roi.yMin))
                        Case 4

                            If slayertype = "inn" Or slayertype = "map" Then
                                dX.Value = DLGV_JobInfo.px.Value / 2.0 - (ERect_Roi.xMax - ERect_Roi.xMin) / 2.0
                            Else
                                If bupdown = True Then
                                    '2011.06.23 不要管結板相關因素 '2011.08.09 改回來
                                    dX.Value = DLGV_JobInfo.px.Value / 2.0 + dSep_sai.Value * 2
                                Else
                                    dX.Value = DLGV_JobInfo.px.Value / 2.0 - (ERect_Roi.xMax - ERect_Roi.xMin) / 2.0
                                End If
                            End If

                            If slayertype = "map" Then
                                dY.Value = DLGV_JobInfo.py.Value + (dSep_sai.Value * 2 + dHei * 0.5)
                            Else
                                dY.Value = DLGV_JobInfo.py.Value + dMargin.Value * 3.0 - dHei
                            End If
                            Gf.JumpXY(New EDistance(ERect_Roi.xMin), New EDistance(ERect_Roi.yMin))
                        Case 5
                            dX.Value = -(dMargin.Value + dHei) * 1.1
                            dY.Value = DLGV_JobInfo.py.Value - bleftright * 1.5 * dSep_sai.Value
                            Gf.JumpXY(New EDistance(ERect_Roi.xMin), New EDistance(ERect_Roi.yMax))
                    End Select


                    ' The corner jumped to above is zeroed before jumping to (dX, dY).
                    ' RelativeX/RelativeY, read after these calls, give the insert offset.
                    Gf.ZeroRelative()
                    Gf.JumpXY(dX, dY)   '因為講iunit是用mm,所以需於layer closed才將buffer內的文字insert

                    ' Only the marked scratch-layer pads of this position are buffered. The
                    ' earlier positions' pads were unmarked at the end of their pass.
                    Gf.DeleteToBuffer()
                    ' The insert goes to the layer named by RunLayer, not to the scratch layer,
                    ' using the relative offset from the jumps above.
                    Gf.InsertBufferTo(_slg, True, New EDistance(Gf.RelativeX), New EDistance(Gf.RelativeY), False, False, False)

                    ' Each mirror axis runs through the middle of the placed text, so the text
                    ' stays in its place and only flips.
                    If bmirror(ia) = True Then
                        Select Case ia
                            Case 1
                                ' Positions 1 and 4 flip about the panel's centre line px/2, which
                                ' centres them unless the up/down shift applies.
                                dX.Value = DLGV_JobInfo.px.Value / 2
                                Gf.MirrorXMarked(dX, True)
                            Case 2
                                ' Positions 2 and 3 have their lower edge at dY, so their middle
                                ' is half the text height higher.
                                dY.Value = dY.Value + (ERect_Roi.yMax - ERect_Roi.yMin) / 2.0
                                Gf.MirrorYMarked(dY, True)
                            Case 3
                                dY.Value = dY.Value + (ERect_Roi.yMax - ERect_Roi.yMin) / 2.0
                                Gf.MirrorYMarked(dY, True)
                            Case 4
                                dX.Value = DLGV_JobInfo.px.Value / 2
                                Gf.MirrorXMarked(dX, True)
                            Case 5
                                ' Position 5 has its upper edge at dY, so its middle is half the
                                ' text height lower.
                                dY.Value = dY.Value - (ERect_Roi.yMax - ERect_Roi.yMin) / 2.0
                                Gf.MirrorYMarked(dY, True)
                        End Select
                    End If
                End If
                ' The pads that are still marked on dLr after the insert, or the pad just created
                ' in the composite branch, are tagged with the position number, e.g. FONT-2.
                Dim EPds As EPadList = dLr.CreatePadList()
                While EPds.Next  'add dcode
                    If EPds.IsMarked = True Then
                        ' Pads that already have attributes keep them and get no new tag, but they
                        ' are still unmarked.
                        If EPds.PadHasAttributes = False Then
                            EPds.AddPointAttributes()
                            EPds.SetPointUserAttribute("AUTOPANEL", "FONT" & "-" & ia)
                        End If
                        ' Unmarking stops the next position's buffer, mirror and tagging steps
                        ' from acting on these pads again.
                        EPds.IsMarked = False
                    End If
                End While
            End If
        Next

        ' Removes tools that no pad uses, such as side-mark apertures that were used only on the
        ' scratch layer.
        aL.Compress()   'delete unused tool 2009.04.15
        ' The scratch layer is unloaded only once, after all positions are done.
        orgLr.Unload(True)
    End Sub


#Region " Dispose "
    ''' <summary>
    ''' Set on the first call so a second Dispose does nothing again; there are no resources to
    ''' release.
    ''' </summary>
    Private disposedValue As Boolean   ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub
    ' This code added by Visual Basic to correctly implement the
    ' Dispose pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put "cleanup" code in Dispose(ByVal disposing As 
        ' Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
