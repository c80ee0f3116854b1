' Writes a "COLOR : <colour>" label onto the PNL-PIN data layer of solder mask layers. Act picks
' an anchor from the bed centre, the dialog side ratios or the cursor, and draws the text on a
' temporary view layer. The text is rotated for sides 2 and 4, mirrored on the solder side and
' centred on the anchor. It is then moved into the target layer and its pads are tagged with an
' AUTOPANEL attribute. The temporary layer is unloaded at the end.
Imports WeldeNor

Public Class ClsAct_CreateSilkColor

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

    Public Sub Act(ByVal bforview As Boolean, ByVal bautomode As Boolean)
        Dim lgu, lgc, lgt As New ELayerGroup
        Dim dlu As EDatalayer
        Dim alr As New EALists
        Dim ulr As New EUnassignedLayers
        Dim phys As New EPhysicalLayers
        Dim pl As EPhysicalLayer
        Dim pos As New EPoint
        Dim i As Integer, idin As Integer, j As Integer, ct As String
        Dim plst As EPadList
        Dim wid As Double, st As Double, rex As Double, rey As Double, rx As Double, ry As Double
        Dim ent As Boolean
        Dim ext As ERect
        Dim dst As New EDistance, dheight As New EDistance, dwidth As New EDistance
        Dim ftt As GCB_FONT  'text font
        ftt = GCB_FONT.Arial
        Dim pvname As String = MDL_GetManualAtbName("silkcolor")

        ' ent gates all placement: auto mode uses the job's mask flag, manual mode always places,
        ' and in preview ent keeps its default False, so no layer receives the label.
        If bforview = True Then
            pos.x.Value = EBedExtents.xMin + (EBedExtents.xMax - EBedExtents.xMin) / 2
            pos.y.Value = EBedExtents.yMin + (EBedExtents.yMax - EBedExtents.yMin) / 2
        Else
            If bautomode = True Then
                ent = DLGV_JobInfo.chkmask
                GCBUNITS = DLGV_SilkColor.LocUnit
                ' Side positions use the same formulas as ClsAct_CreateLwGap, e.g. side 3 with py
                ' 400 and LocRatioY 20 gives y = 420.
                Select Case DLGV_SilkColor.Side
                    Case 1
                        pos.x.Value = DLGV_JobInfo.px.Value * DLGV_SilkColor.LocRatioX
                        pos.y.Value = -DLGV_SilkColor.LocRatioY

                    Case 2
                        pos.x.Value = DLGV_JobInfo.px.Value + DLGV_SilkColor.LocRatioX
                        pos.y.Value = DLGV_JobInfo.py.Value * DLGV_SilkColor.LocRatioY

                    Case 3
                        pos.x.Value = DLGV_JobInfo.px.Value * DLGV_SilkColor.LocRatioX
                        pos.y.Value = DLGV_JobInfo.py.Value + DLGV_SilkColor.LocRatioY

                    Case 4
                        pos.x.Value = -DLGV_SilkColor.LocRatioX
                        pos.y.Value = DLGV_JobInfo.py.Value * DLGV_SilkColor.LocRatioY
                End Select
            Else
                ent = True
                GCBUNITS = 2
                pos.x.Value = GF.CursorAbsX
                pos.y.Value = GF.CursorAbsY
                DLGV_SilkColor.Side = MDL_GetManualCreationSide()
            End If
        End If


        ' Editing is switched off everywhere, so only the layers enabled later take part in
        ' marking.
        lgc.Text = "all"
        lgc.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditOff)

        lgt.Text = MDL_CreateTempViewULayer()

        ' Every physical layer is visited; only solder mask layers with a PNL-PIN data layer (last
        ' match wins) get a label.
        For j = 1 To phys.NLayers
            pl = phys(j)
            idin = 0
            GF.Unmark()
            If pl.LayerType = GCB_PHYSLAYER_TYPE.SolderMask Then
                If ent = True Then
                    For i = 1 To pl.NDataLayers
                        If UCase(pl.GetNthDataLayer(i).Name) = "PNL-PIN" Then
                            idin = i
                        End If
                    Next
                End If
                If idin <> 0 Then
                    ct = "COLOR : " & UCase(DLGV_SilkColor.Color.ToString)
                    ftt = GCB_FONT.ArialBold
                    st = 0.8
                    dlu = lgt.Layer(1)
                    dlu.EditStatus = GCB_LAYER_EDIT_STATUS.EditNew
                    GCBUNITS = 2
                    ' Text is 110 high in unit mode 2, written at the anchor with direction 90 for
                    ' side 2, 270 for side 4 and 0 otherwise.
                    dheight.Value = 110
                    Dim tdir As Double
                    If DLGV_SilkColor.Side = 2 Then
                        tdir = 90
                    ElseIf DLGV_SilkColor.Side = 4 Then
                        tdir = 270
                    Else
                        tdir = 0
                    End If
                    dlu.CreateText(ct, pos.x, pos.y, dheight, tdir, False, ftt, False, New EDistance(12), st, 1)


                    ' On the solder side the text is mirrored about the anchor: about its x for
                    ' sides 1 and 3, and about its y for sides 2 and 4.
                    If pl.Side = GCB_PHYSLAYER_SIDE.SolderSide Then
                        If DLGV_SilkColor.Side = 1 Or DLGV_SilkColor.Side = 3 Then
                            GF.MirrorXMarked(pos.x, True)
                        ElseIf DLGV_SilkColor.Side = 2 Or DLGV_SilkColor.Side = 4 Then
                            GF.MirrorYMarked(pos.y, True)

                        End If
                    End If
                    ' Centres the label's extents on the anchor: extents x 0..400 with anchor x
                    ' 300 give rex 200 and a shift of +100.
                    GF.MarkAll()
                    ext = dlu.GetLayerExtents()
                    dwidth.Value = ext.xMax - ext.xMin
                    dst.Value = ext.yMax - ext.yMin
                    rex = ext.xMin + (ext.xMax - ext.xMin) / 2
                    rey = ext.yMin + (ext.yMax - ext.yMin) / 2
                    Dim shx = pos.x.Value - rex
                    Dim shy = pos.y.Value - rey
                    GF.OffsetMarked(shx, shy)

                    ' Deleting to the buffer empties the temporary layer, so the next solder mask
                    ' layer starts from a fresh label.
                    dlu = pl.GetNthDataLayer(idin)
                    GF.DeleteToBuffer()
                    GF.InsertBufferTo(dlu.LayerGroupText, True, 0, 0, False, False)
                    ' Marked pads on the target receive the AUTOPANEL attribute and are unmarked.
                    plst = dlu.CreatePadList
                    Do While plst.Next = True
                        If plst.IsMarked = True Then
                            plst.AddPointAttributes()
                            plst.SetPointUserAttribute("AUTOPANEL", pvname)

                            plst.IsMarked = False
                        End If
                    Loop
                    ' Turns editing off for this physical layer together with U.1 before the next
                    ' layer.
                    lgu.Text = "P" & j & ",U.1"
                    lgu.SetEditStatus(GCB_LAYER_EDIT_STATUS.EditOff)
                End If
            End If
        Next j
        ' Compresses the temporary layer's aperture list before unloading it.
        dlu = lgt.Layer(1)
        alr(dlu.ToolListNum).Compress()
        dlu.Unload(True)

    End Sub


#End Region

End Class
