' Builds numbered label "caps", one per component-type physical layer whose side is not 3, and
' stamps them into each layer's panel data layers. Act first stacks one cap pad per layer on a
' temporary unassigned layer and tags each pad with its number. It records the layer index, number
' and side of each in STLST_CapNo. Act then rotates the caps for the panel side and moves them as
' a block to a location taken from the bed centre, the job size or the cursor. A second loop
' copies each layer's cap into PNL-PIN, or PNL-BED if that is missing, mirroring where required,
' and puts an outline box on PNL-COMP. Cap apertures are cached as .cap files per text height, and
' CreateCap generates any missing file.
Imports WeldeNor
Imports WeldeNor.GCB_LAYER_EDIT_STATUS
Imports WeldeNor.GCB_DIRECTION
Imports WeldeNor.GCB_BOX_TYPE
Imports System.IO

Public Class ClsAct_CreateLayerNo


    ''' <summary>
    ''' Per-layer record: ipl is the physical layer index, ino is the cap number, side is the
    ''' physical side, iinn is the 1-based inner-layer ordinal (0 if not inner), and locx/locy is
    ''' the pad position before the move.
    ''' </summary>
    Private Class struct_CAPdata
        Public ipl As Integer
        Public ino As Integer
        Public side As GCB_PHYSLAYER_SIDE
        Public iinn As Integer
        Public locx As Double
        Public locy As Double

    End Class

#Region " Properties "

    Private _bEng As Boolean
    Private _slg As String
    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal Value As Boolean)
            _bEng = Value
        End Set
    End Property
    Public WriteOnly Property RunLayer() As String
        Set(ByVal Value As String)
            _slg = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Filled by the first loop in Act and read by the second, one entry per labelled layer.
    ''' </summary>
    Private STLST_CapNo As New List(Of struct_CAPdata)

    Public Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)


        Dim art As New ELayerGroup
        Dim nagt As New ELayerGroup
        Dim DL As EDataLayer
        Dim fdatalayer As EDataLayer
        Dim eALS As New EALists
        Dim PlotTools As EAList
        Dim ueL As New EUnassignedLayers
        Dim PCBL As New EPhysicalLayers
        Dim PCBLr As EPhysicalLayer

        Dim loc As New EPoint

        Dim ild As Integer
        Dim idl As Integer
        Dim c1 As Integer
        Dim c2 As Integer
        Dim iapid As Integer
        Dim iinn As Integer
        Dim siinn As String
        Dim stxt As String
        Dim sfolder As String

        Dim padl As EPadList

        Dim dTH As Double
        Dim dGAP As Double
        Dim dOffY As Double

        Dim txtX As Double
        Dim txtY As Double
        Dim acx As Double
        Dim acy As Double

        Dim cextentx As Double
        Dim cextenty As Double
        Dim rect As ERect
        Dim STapprc As struct_CAPdata

        Dim distnocap As New EDistance
        ' Value written into the AUTOPANEL user attribute of every pad this routine places.
        stxt = MDL_GetManualAtbName("layerno")

        Dim binn As Boolean
        Dim bout As Boolean

        ' For a preview, the caps go to the centre of the bed extents.
        If bforview Then
            'giat chỗ ở giữa
            loc.x.Value = EBedExtents.xMin + (EBedExtents.xMax - EBedExtents.xMin) / 2.0
            loc.y.Value = EBedExtents.yMin + (EBedExtents.yMax - EBedExtents.yMin) / 2.0
        Else

            If bautomode Then
                binn = DLGV_JobInfo.chkinn
                bout = DLGV_JobInfo.chkout
                ' The global unit code is LocUnit while the auto location is computed, and is
                ' reset to 2 at the shared step below.
                Globals.GCBUNITS = DLGV_LayerNo.LocUnit
                'lay toa do tam lam toa do bat dau
                Select Case DLGV_LayerNo.Side

                    ' Side 1 scales the job X by the ratio and uses the negated Y ratio, so px=500
                    ' with LocRatioX=0.5 gives x=250.
                    Case 1
                        '1. Mirror Y
                        loc.x.Value = DLGV_JobInfo.px.Value * DLGV_LayerNo.LocRatioX
                        loc.y.Value = -DLGV_LayerNo.LocRatioY

                    Case 2
                        '2. Exchange X-Y, mirror Y
                        loc.x.Value = DLGV_JobInfo.px.Value + DLGV_LayerNo.LocRatioX
                        loc.y.Value = DLGV_JobInfo.py.Value * DLGV_LayerNo.LocRatioY

                    Case 3
                        '3. Exchange X-Y
                        loc.x.Value = DLGV_JobInfo.px.Value * DLGV_LayerNo.LocRatioX
                        loc.y.Value = DLGV_JobInfo.py.Value + DLGV_LayerNo.LocRatioY

                    Case 4
                        '4.Mirror X
                        loc.x.Value = -DLGV_LayerNo.LocRatioX
                        loc.y.Value = DLGV_JobInfo.py.Value * DLGV_LayerNo.LocRatioY
                End Select

            Else
                binn = DLGV_LayerNo.ChkInn
                bout = DLGV_LayerNo.ChkOut
                Globals.GCBUNITS = 2
                loc.x.Value = Gf.CursorAbsX
                loc.y.Value = Gf.CursorAbsY
                ' In manual mode the cursor gives the location, and the panel side is read back
                ' into DLGV_LayerNo.Side for the rotation and mirroring below.
                DLGV_LayerNo.Side = MDL_GetManualCreationSide()
            End If
        End If


        Globals.GCBUNITS = 2
        ' A font height of zero falls back to 140.
        dTH = IIf(DLGV_LayerNo.fontHeight <> 0, DLGV_LayerNo.fontHeight, 140) '140um 
        dGAP = 5

        distnocap.Value = 1
        ueL.AddNewUnassignedLayer
        fdatalayer = ueL(1)
        fdatalayer.Name = "temp-autopanel"
        PlotTools = eALS(fdatalayer.ToolListNum)
        'add all

        PlotTools.AddAper(PlotTools.NApers)
        ' This 8x8 round aperture is passed to CreateCap as the stroke aperture for the cap text
        ' and outline.
        PlotTools(PlotTools.NApers).SetNonCustom(GCB_APER_TYPE.NONSTD_CIRCLE, 8, 8)
        iapid = PlotTools.NApers

        ' One cache folder per text height, e.g. height 140 gives a folder named 140 holding
        ' 1.cap, 2.cap and so on.
        sfolder = MDL_GetLayerNoFolder() & dTH & "\"

        If Directory.Exists(sfolder) = False Then
            FileSystem.MkDir(sfolder)
        End If

        art.Text = "all"
        art.SetEditStatus(GCB_LAYER_STATUS_NEW)

        '+++++++++++++++++

        c1 = 0
        iinn = 0
        ' c1 numbers the qualifying layers in order. The first cap sits at offset 0, and each
        ' later one starts dGAP above the current top of the temporary layer, so the caps stack
        ' without overlapping.
        For ild = 1 To PCBL.NLayers
            PCBLr = PCBL(ild)
            If PCBLr.LayerType = GCB_PHYSLAYER_TYPE.TYPE_COMPONENT AndAlso PCBLr.Side <> 3 Then
                c1 += 1
                'tạo cap no 
                If c1 = 1 Then
                    dOffY = 0
                Else
                    rect = fdatalayer.GetLayerExtents
                    dOffY = rect.yMax + dGAP
                End If


                ' Existing cap files are loaded as custom apertures. Either way, the pad below
                ' uses the last aperture in the list.
                If System.IO.File.Exists(sfolder & c1 & ".cap") = False Then
                    'tạo cap
                    CreateCap(c1, sfolder, dTH, fdatalayer.ToolListNum, iapid)
                Else
                    PlotTools.AddAper(PlotTools.NApers)
                    PlotTools.Item(PlotTools.NApers).SetCustom(GCB_APER_TYPE.CUSTOM_APER, sfolder & c1 & ".cap")
                End If

                ' The layer is read again because CreateCap adds and reorders unassigned layers.
                fdatalayer = ueL(1)
                fdatalayer.EditStatus = GCB_LAYER_EDIT_STATUS.EDIT_MARKED
                fdatalayer.PadAperNum = PlotTools.NApers

                ' The cap outline made by CreateCap is square, so Dim1 also serves as its height.
                ' The pad centre sits half a cap above the offset.
                cextentx = PlotTools.Item(PlotTools.NApers).Dim1

                txtX = 0
                txtY = dOffY + cextentx * 0.5

                fdatalayer.CreatePad(New EDistance(txtX), New EDistance(txtY), 0)
                ' Add a pad ID attribute to the text pad.

                padl = fdatalayer.CreatePadList
                ' The resval attribute stores the cap number, so the second loop can find this pad
                ' again after the whole layer has been moved.
                Do While padl.Next
                    If padl.IsMarked = True Then
                        padl.AddPointAttributes()
                        padl.SetPointResValAttribute(c1)
                        padl.IsMarked = False
                    End If
                Loop


                STapprc = New struct_CAPdata
                STapprc.ipl = ild
                STapprc.ino = c1
                STapprc.locx = txtX
                STapprc.locy = txtY
                STapprc.side = PCBLr.Side

                ' Only side 2 (inner) layers get an inner ordinal, which drives the every-other
                ' mirroring below.
                If PCBLr.Side = 2 Then
                    iinn += 1

                    STapprc.iinn = iinn
                Else
                    STapprc.iinn = 0
                End If

                STLST_CapNo.Add(STapprc)

            End If

        Next

        acx = loc.x.Value
        acy = loc.y.Value
        '+++++++++++++++++++++chuyển layer caps vào chỗ foam cxác
        fdatalayer = ueL(1)

        ' Rotation by side: 270 degrees for sides 1 and 3, 180 for side 4, none for side 2.
        If DLGV_LayerNo.Side = 1 Or DLGV_LayerNo.Side = 3 Then
            Gf.Rotate(0, 0, 270)
        ElseIf DLGV_LayerNo.Side = 4 Then
            Gf.Rotate(0, 0, 180)
        End If

        ' Extents are read after rotation. Their size is reused later for the PNL-COMP box.
        rect = fdatalayer.GetLayerExtents
        cextentx = rect.xMax - rect.xMin
        cextenty = rect.yMax - rect.yMin
        Gf.MarkAll(fdatalayer.LayerGroupText)

        txtX = rect.xMin + (rect.xMax - rect.xMin) / 2.0
        txtY = rect.yMin + (rect.yMax - rect.yMin) / 2.0

        ' Moves the extents centre onto loc. With extents x 0..100 and y 0..400 and loc
        ' (1000,500), the offset is (950,300).
        Gf.OffsetMarked(New EDistance(loc.x.Value - txtX), New EDistance(loc.y.Value - txtY))
        Gf.Unmark()

        For Each STapprc In STLST_CapNo
            ild = STapprc.ipl
            PCBLr = PCBL(ild)

            ' Sides 0 and 1 are gated by the outer flag, and the other sides by the inner flag.
            If STapprc.side = 0 Or STapprc.side = 1 Then
                If bout = False Then
                    Continue For
                End If
            Else
                If binn = False Then
                    Continue For
                End If
            End If

            c1 = 0
            c2 = 0
            Gf.Unmark()
            ' Names are compared case-insensitively. When a name repeats, the last match wins
            ' here, while the PNL-BED fallback takes the first match.
            For idl = 1 To PCBLr.NDataLayers
                DL = PCBLr.GetNthDataLayer(idl)
                If UCase(DL.Name) = "PNL-COMP" Then
                    c1 = idl
                ElseIf UCase(DL.Name) = "PNL-PIN" Then
                    c2 = idl
                End If
            Next

            If c2 = 0 Then
                For idl = 1 To PCBLr.NDataLayers
                    DL = PCBLr.GetNthDataLayer(idl)
                    If UCase(DL.Name) = "PNL-BED" Then
                        c2 = idl
                        Exit For
                    End If
                Next
            End If

            ' Marks only the pad whose stored number matches this layer's cap, and keeps its
            ' position as the mirror axis so the mirrored copy stays in place.
            If c2 <> 0 Then

                fdatalayer.EditStatus = GCB_LAYER_EDIT_STATUS.EDIT_MARKED
                padl = fdatalayer.CreatePadList
                Do While padl.Next

                    If padl.PadHasAttributes Then
                        If padl.GetPointResValAttribute = STapprc.ino Then
                            padl.IsMarked = True
                            txtX = padl.x
                            txtY = padl.y
                            Exit Do
                        End If
                    End If
                Loop

                If Gf.GCBNumMarked > 0 Then
                    Gf.CopyToBuffer()
                    ' The target is the layer group "P<physical index>.<data layer index>", e.g.
                    ' "P3.2".
                    Gf.InsertBufferTo("P" & ild & "." & c2, True, New EDistance(0), New EDistance(0))

                    ' Xoay lại để đúng với chiều who ra gia cong
                    If PCBLr.Side = 2 Then 'INNER
                        ' Inner labels are mirrored only on even counts (2nd, 4th, ...), while
                        ' bottom labels are always mirrored. Sides 1 and 3 mirror in X and sides 2
                        ' and 4 mirror in Y.
                        If (STapprc.iinn Mod 2) = 0 Then
                            If DLGV_LayerNo.Side = 1 Or DLGV_LayerNo.Side = 3 Then
                                Gf.MirrorXMarked(New EDistance(txtX), True)
                            Else '2 or 4
                                Gf.MirrorYMarked(New EDistance(txtY), True)
                            End If
                        End If
                    ElseIf PCBLr.Side = 1 Then 'BOTTOM
                        If DLGV_LayerNo.Side = 1 Or DLGV_LayerNo.Side = 3 Then
                            Gf.MirrorXMarked(New EDistance(txtX), True)
                        Else '2 or 4
                            Gf.MirrorYMarked(New EDistance(txtY), True)
                        End If
                    End If

                    'set attri
                    padl = PCBLr.GetNthDataLayer(c2).CreatePadList
                    ' Marked pads on the target layer get the AUTOPANEL attribute and are then
                    ' unmarked.
                    Do While padl.Next
                        If padl.IsMarked = True Then
                            padl.AddPointAttributes()
                            padl.SetPointUserAttribute("AUTOPANEL", stxt)
                            padl.IsMarked = False
                        End If
                    Loop
                End If

                Globals.GCBUNITS = 2
                ' The PNL-COMP box is 50 larger than the whole cap block in each direction and
                ' centred on loc. Extents of 100 by 400 give a 150 by 450 box.
                If c1 <> 0 Then
                    'fix vi tri tex va out line nay!
                    DL = PCBLr.GetNthDataLayer(c1)
                    PlotTools = eALS(DL.ToolListNum)

                    PlotTools.AddAper(PlotTools.NApers)
                    PlotTools(PlotTools.NApers).SetNonCustom(GCB_APER_TYPE.NONSTD_BOX, cextentx + 50, cextenty + 50)

                    DL.PadAperNum = PlotTools.NApers
                    DL.EditStatus = GCB_LAYER_EDIT_STATUS.EDIT_MARKED

                    DL.CreatePad(loc.x, loc.y, 0)
                    ' Add a pad ID attribute to the text pad.
                    padl = DL.CreatePadList
                    Do While padl.Next
                        If padl.IsMarked = True Then
                            padl.AddPointAttributes()
                            padl.SetPointUserAttribute("AUTOPANEL", stxt)
                            padl.IsMarked = False
                        End If
                    Loop
                End If
                'fix vi tri tex va out line nay!
                art.Text = "P" & ild & ",U.1"
                ' Selects the group of this physical layer with unassigned layer 1 and sets its
                ' status to new.
                art.SetEditStatus(GCB_LAYER_STATUS_NEW)

            End If

        Next

        ' Compresses the temporary layer's tool list before unloading that layer.
        fdatalayer = ueL(1)
        PlotTools = eALS.Item(fdatalayer.ToolListNum)
        PlotTools.Compress()
        fdatalayer.Unload(True)
    End Sub

    ''' <summary>
    ''' Makes the .cap file for number ino: it writes the number as text at height dsize on a new
    ''' unassigned layer that uses tool list ial and trace aperture iaper. It then draws a square
    ''' outline around the text, saves the result with TeachCustomAperture and unloads the layer.
    ''' </summary>
    Private Sub CreateCap(ByVal ino As Long, ByVal scapfolder As String, ByVal dsize As Double, ByVal ial As Long, ByVal iaper As Long)
        Dim spath As String
        Dim rect As New ERect
        Dim ueL As EUnassignedLayers

        Dim x As Double
        Dim y As Double
        Dim xcen As Double
        Dim ycen As Double
        Dim ALis As New EAList
        Dim fdatalayer As EDataLayer

        Dim ddd As Double
        Dim TechType As Integer

        TechType = 1
        spath = scapfolder & ino & ".cap"

        ueL = New EUnassignedLayers

        ueL.AddNewUnassignedLayer(0)
        If ueL.NLayers > 1 Then ueL.MoveMthUnassignedLayerAfterNth(1, ueL.NLayers)

        fdatalayer = ueL.Item(ueL.NLayers)
        fdatalayer.SetToolList(GCB_TOOL_LIST_TYPE.TOOL_LIST_CUSTOM, CShort(ial), GCB_TOO_FEW_TOOLS_ACTION.TOO_FEW_TOOLS_APPEND)
        fdatalayer.TraceAperNum = iaper
        fdatalayer.EditStatus = GCB_LAYER_EDIT_STATUS.EDIT_MARKED

        ALis = Nothing


        Gf.Unmark
        Dim sizetext As Double
        ' Numbers of two or more digits use a smaller character size so that they stay within the
        ' cap.
        If ino < 10 Then
            sizetext = 1
        Else
            sizetext = 0.8
        End If

        fdatalayer.CreateText(ino, New EDistance(0), New EDistance(0), New EDistance(dsize), 90, False, 3, False, New EDistance(10), sizetext, 1)

        rect = fdatalayer.GetLayerExtents
        xcen = rect.xMin + (rect.xMax - rect.xMin) / 2.0
        ycen = rect.yMin + (rect.yMax - rect.yMin) / 2.0
        ' Create a line around it
        ddd = dsize / 2 + 20 'mm

        ' The half-side ddd is dsize/2 + 20, so height 140 gives a square 180 wide centred on the
        ' text extents.
        fdatalayer.CreateBox(New EDistance(xcen - ddd), New EDistance(ycen - ddd), New EDistance(xcen + ddd), New EDistance(ycen + ddd), GCB_DIRECTION.DIR_CCW, GCB_BOX_TYPE.BOX_TYPE_OUTLINE, New EDistance(0))

        ' Saves the layer content as a custom aperture at spath with millimetre datum type, which
        ' Act later loads by path.
        Gf.TeachCustomAperture(spath, False, TechType, GCB_DATUM_DATATYPE.GCB_DATUM_DATATYPE_MM, 0, 0, 0, True, False, "", True)
        fdatalayer.Unload(True)
    End Sub

End Class
