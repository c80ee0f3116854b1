''' <summary>
''' Draws panel marks onto the data layers of every inner signal layer of the job. For each such
''' layer, Act gets three data-layer numbers from the MDL_GetPNL helpers for aperture list ial: a
''' pin layer (positive), a comp layer (negative) and a BED layer (positive). The bar pattern is
''' drawn first, against the BED layer and the keepout layer group. Pins, inner holes, TG, mao, job
''' number, same-location donuts and IB then follow, and most are drawn once into the comp layer and
''' once into the pin layer. itotal counts the inner layers met so far and is passed on as that
''' layer's ordinal. KeepoutLayer must be set before Act.
''' </summary>
Public Class ClsLayerAct_INN
    Implements IDisposable
    Dim _bEng As Boolean
    Dim _irk, _ipl, _ipnl, _iinn As Integer
    ''' <summary>
    ''' Text of the keepout layer group. Act copies it into lgb so the bar routines receive it.
    ''' </summary>
    Dim _slgkeep As String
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
    ''' <summary>
    ''' ial selects the aperture list in EALists and is also passed to the data-layer lookups.
    ''' </summary>
    Public Sub Act(ByVal ial As Integer)
        Dim lga As New WeldeNor.ELayerGroup
        Dim lgb As New WeldeNor.ELayerGroup
        Dim clsact As New ClsAct_PanelItemCreation
        Dim clsscact As New ClsAct_CreateSameLoc
        Dim clsibact As New ClsAct_CreateIB
        Dim clsbedact As New ClsAct_CreateBedInn
        Dim pls As New WeldeNor.EPhysicalLayers
        Dim al As WeldeNor.EALists
        Dim pl As WeldeNor.EPhysicalLayer
        Dim alist As WeldeNor.EAList
        Dim pdl, pdlinn, pdllc As WeldeNor.EDatalayer

        Dim ipnl As Integer
        Dim i As Integer
        Dim itotal As Integer
        Dim isdlayernum, inndlayernum As Integer
        Dim sameloccreatecount As Integer

        al = New WeldeNor.EALists
        lgb.Text = _slgkeep
        alist = al.Item(ial)
        ' The same-location count spans every signal layer, not just the current one, so it is
        ' computed once before the loop.
        If DLGV_SameLoc.ChkInn = True Then
            sameloccreatecount = GetSameLocCreateCount()
        End If

        For i = 1 To pls.NLayers
            pl = pls.Item(i)
            ' Only inner signal layers pass, and itotal numbers them from 1. For a stack of top,
            ' in1, in2 and bottom, in1 gets 1 and in2 gets 2.
            If pl.LayerType = WeldeNor.GCB_PHYSLAYER_TYPE.GCBD_PLT_SIGNAL And _
                pl.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCBD_PLS_INNER Then
                itotal = itotal + 1
                ipnl = MDL_GetPNLPinDataLayer(pl, True, ial, WeldeNor.GCB_LAYER_POLARITY.GCBD_LP_POSITIVE)
                inndlayernum = MDL_GetPNLCompDataLayer(pl, True, ial, WeldeNor.GCB_LAYER_POLARITY.GCBD_LP_NEGATIVE)
                isdlayernum = MDL_GetPNLBEDDataLayer(pl, True, ial, WeldeNor.GCB_LAYER_POLARITY.GCBD_LP_POSITIVE)

                pdl = pl.GetNthDataLayer(isdlayernum)
                pdlinn = pl.GetNthDataLayer(inndlayernum)
                pdllc = pl.GetNthDataLayer(ipnl)
                ' The BED and comp layers are read-only while the bar pattern is drawn and are
                ' made editable again afterwards, whether or not DLGV_BarInn.brun ran.
                If DLGV_RunItem.Bar = True Then
                    pdl.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCBD_LES_READ_ONLY
                    pdlinn.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCBD_LES_READ_ONLY
                    If DLGV_BarInn.brun = True Then

                        ' The global units are switched so the bar sizes are read in
                        ' DLGV_BarInn.unit.
                        WeldeNor.Globals.GCBUNITS = DLGV_BarInn.unit
                        lgb.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCBD_LES_EDITABLE)
                        Dim pw As Double
                        If DLGV_BarInn.edge < 0 Then
                            pw = DLGV_JobInfo.pwleft.Value
                            pw = DLGV_JobInfo.pwright.Value
                            pw = DLGV_JobInfo.pwdown.Value
                            pw = DLGV_JobInfo.pwup.Value
                        End If
                        ' Mode 0 draws dot bars, with optional strength lines, into the BED layer;
                        ' any other mode builds a star panel with a spoke count for each side.
                        If DLGV_BarInn.mode = 0 Then
                            clsbedact.CreateBarDot(pdl.LayerGroupText, lgb.Text, DLGV_BarInn.margin, DLGV_BarInn.edge, DLGV_BarInn.unit, DLGV_BarInn.apersize, DLGV_BarInn.space)
                            If DLGV_BarInn.baddstrength = True Then
                                pdl = pl.GetNthDataLayer(isdlayernum)
                                clsbedact.CreateStrengthLine(pdl.LayerGroupText, alist, DLGV_BarInn.edge, DLGV_BarInn.strengthLineleng)
                            End If
                        Else
                            clsbedact.CreateStarPanel(pl.Value, isdlayernum, lgb.Text, DLGV_BarInn.unit, DLGV_BarInn.margin, DLGV_BarInn.edge, DLGV_BarInn.spokewidth, _
                                                     DLGV_BarInn.spokecount_left, DLGV_BarInn.spokecount_right, DLGV_BarInn.spokecount_down, _
                                                     DLGV_BarInn.spokecount_up)
                        End If

                        ' Clears the current marked set before the comp-layer outlines are drawn.
                        WeldeNor.Gf.Unmark()
                        pdlinn.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCBD_LES_READ_ONLY
                        ' Appends a round aperture of diameter twice the margin and traces the
                        ' panel outline from (0,0) to (px,py) with it. With margin 5 the pen is 10
                        ' wide, reaching 5 to each side of the edge. After AddAper, the new
                        ' aperture is the last one, found through NApers.
                        If DLGV_BarInn.margin > 0 Then
                            alist.AddAper(alist.NApers)
                            alist.Item(alist.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCBD_AT_ROUND, DLGV_BarInn.margin * 2, DLGV_BarInn.margin * 2)
                            pdlinn.TraceAperNum = alist.NApers
                            pdlinn.CreateBox(New WeldeNor.EDistance(0), New WeldeNor.EDistance(0), DLGV_JobInfo.px, _
                                             DLGV_JobInfo.py, WeldeNor.GCB_DIRECTION.GCBD_DIR_POSITIVE, _
                                             WeldeNor.GCB_BOX_TYPE.GCBD_BOX_OUTLINE, New WeldeNor.EDistance(0))

                        End If

                        ' Same method as the margin box, but the outline follows the bed extents
                        ' and the pen diameter is twice the edge value.
                        If DLGV_BarInn.edge > 0 Then
                            alist.AddAper(alist.NApers)
                            alist.Item(alist.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCBD_AT_ROUND, DLGV_BarInn.edge * 2, DLGV_BarInn.edge * 2)
                            pdlinn.TraceAperNum = alist.NApers
                            pdlinn.CreateBox(New WeldeNor.EDistance(WeldeNor.EBedExtents.xMin), New WeldeNor.EDistance(WeldeNor.EBedExtents.yMin), _
                                             New WeldeNor.EDistance(WeldeNor.EBedExtents.xMax), New WeldeNor.EDistance(WeldeNor.EBedExtents.yMax), _
                                             WeldeNor.GCB_DIRECTION.GCBD_DIR_POSITIVE, WeldeNor.GCB_BOX_TYPE.GCBD_BOX_OUTLINE, _
                                             New WeldeNor.EDistance(0))

                        End If
                        WeldeNor.Gf.Unmark()
                        If DLGV_BarInn.bsandwichLine = True Then
                            pdl = pl.GetNthDataLayer(isdlayernum)
                            clsbedact.CreateSandWichLine(pdl.LayerGroupText, alist, DLGV_BarInn.unit, DLGV_BarInn.sandwichDist, DLGV_BarInn.sandiwichSide)
                        End If

                    End If
                    pdl.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCBD_LES_EDITABLE
                    pdlinn.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCBD_LES_EDITABLE
                End If
                ' Each data layer is fetched again by number before use, and pl.Value is passed as
                ' the layer argument.
                If DLGV_RunItem.Pin = True Then
                    pdlinn = pl.GetNthDataLayer(inndlayernum)
                    clsact.CreatePin(False, pdlinn.LayerGroupText, pl.Value)

                    pdllc = pl.GetNthDataLayer(ipnl)
                    clsact.CreatePin(False, pdllc.LayerGroupText, pl.Value)
                End If

                If DLGV_RunItem.InnerHole = True Then
                    If DLGV_InnHoleInn.brun = True Then
                        pdlinn = pl.GetNthDataLayer(inndlayernum)
                        ' The IIf is always True here, since only inner layers reach this point.
                        clsact.CreateInn(False, IIf(pl.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCBD_PLS_INNER, True, False), pdlinn.LayerGroupText, pl.Value, "inn")

                        pdllc = pl.GetNthDataLayer(ipnl)
                        clsact.CreateInn(False, IIf(pl.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCBD_PLS_INNER, True, False), pdllc.LayerGroupText, pl.Value, "inn")
                    End If
                End If

                If DLGV_RunItem.TG = True Then
                    pdlinn = pl.GetNthDataLayer(inndlayernum)
                    clsact.CreateTG(False, pdlinn.LayerGroupText, pl.Value, Strings_LayerKind.Inn)

                    pdllc = pl.GetNthDataLayer(ipnl)
                    clsact.CreateTG(False, pdllc.LayerGroupText, pl.Value, Strings_LayerKind.Inn)
                End If
                If DLGV_RunItem.Mao = True Then
                    pdlinn = pl.GetNthDataLayer(inndlayernum)
                    clsact.CreateMao(pdlinn.LayerGroupText, pl.Value, "inn")

                    pdllc = pl.GetNthDataLayer(ipnl)
                    clsact.CreateMao(pdllc.LayerGroupText, pl.Value, "inn")
                End If
                If DLGV_RunItem.JobNo = True Then
                    pdlinn = pl.GetNthDataLayer(inndlayernum)
                    clsact.CreateJobNo(False, pdlinn.LayerGroupText, pl.Value, "inn", itotal)

                    pdllc = pl.GetNthDataLayer(ipnl)
                    clsact.CreateJobNo(False, pdllc.LayerGroupText, pl.Value, "inn", itotal)
                End If
                ' The L corner goes only into the pin data layer, and only when DLGV_LC.ChkInn is
                ' set.
                If DLGV_RunItem.LC = True Then
                    pdllc = pl.GetNthDataLayer(ipnl)
                    If DLGV_LC.ChkInn = True Then
                        clsact.CreateLCorner(pdllc.LayerGroupText)
                    End If
                End If

                If DLGV_RunItem.Donut = True Then
                    If DLGV_SameLoc.ChkInn = True Then

                        ' Ordinal of this layer among the same-location layers. When outer layers
                        ' also take part, one is added, so the first inner layer gets 2.
                        Dim isamelocno As Integer
                        If DLGV_SameLoc.ChkOut = False Then
                            isamelocno = itotal

                        Else
                            isamelocno = itotal + 1
                        End If
                        pdlinn = pl.GetNthDataLayer(inndlayernum)
                        clsact.CreateSameLoc(pdlinn.LayerGroupText, pl.Value, isamelocno, sameloccreatecount)

                        pdllc = pl.GetNthDataLayer(ipnl)
                        clsact.CreateSameLoc(pdllc.LayerGroupText, pl.Value, isamelocno, sameloccreatecount)

                    End If
                End If
                ' Odd-numbered inner layers (itotal 1, 3 and so on) get IB in the comp and pin
                ' layers. Even ones get it in the BED and comp layers, so itotal 2 uses BED and
                ' comp.
                If DLGV_RunItem.InnerFDC = True Then
                    If itotal Mod 2 <> 0 Then
                        pdlinn = pl.GetNthDataLayer(inndlayernum)
                        clsact.CreateIB(False, pdlinn.LayerGroupText, pl.Value, itotal)
                        pdllc = pl.GetNthDataLayer(ipnl)
                        clsact.CreateIB(False, pdllc.LayerGroupText, pl.Value, itotal)
                    Else
                        pdl = pl.GetNthDataLayer(isdlayernum)
                        clsact.CreateIB(False, pdl.LayerGroupText, pl.Value, itotal)
                        pdlinn = pl.GetNthDataLayer(inndlayernum)
                        clsact.CreateIB(False, pdlinn.LayerGroupText, pl.Value, itotal)
                    End If

                End If
                ' After drawing, the layer group named "P" plus the physical-layer index (P3 for
                ' the third) is set to no edit status.
                lga.Text = "P" & CStr(i)
                lga.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCBD_LES_NONE)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Counts the signal layers that take part in same-location marks: top and bottom when ChkOut
    ''' is set, inner ones when ChkInn is set. With four signal layers and both set, the count is 4;
    ''' with only ChkInn, it is 2.
    ''' </summary>
    Function GetSameLocCreateCount() As Integer
        Dim i As Integer
        Dim pl As WeldeNor.EPhysicalLayer
        Dim pls As New WeldeNor.EPhysicalLayers
        Dim itotal As Integer
        For i = 1 To pls.NLayers
            pl = pls.Item(i)
            If pl.LayerType = WeldeNor.GCB_PHYSLAYER_TYPE.GCBD_PLT_SIGNAL Then
                If pl.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCBD_PLS_TOP Or pl.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCBD_PLS_BOTTOM Then

                    If DLGV_SameLoc.ChkOut = True Then itotal = itotal + 1
                ElseIf pl.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCBD_PLS_INNER Then

                    If DLGV_SameLoc.ChkInn = True Then itotal = itotal + 1
                End If
            End If
        Next
        Return itotal
    End Function

#Region "   IDisposable Support       "
    Private disposedValue As Boolean ' 偵測多餘的呼叫

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is released here; only the flag is recorded, so repeated calls change nothing.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' 這個 Sub 加入，正確實作可處置的模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 請勿變更這個程式碼。請將清除程式碼放入上方的 Dispose(ByVal disposing As Boolean) 中。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
