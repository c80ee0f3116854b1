''' <summary>
''' Draws the drilling panel marks into data layers of one physical layer, chosen by PLNo, instead
''' of hole/rout layers. At most two data layers are created on that layer, a panel layer and an
''' inner layer, and each is inserted at the front. The creation steps keep _ipnl and _iinn in step
''' as they go. After all items are drawn, the created layers are moved behind the existing data
''' layers. Set PLNo, RackNum and IsEngLang before Act.
''' </summary>
Public Class ClsLayerAct_Map
    Dim _bEng As Boolean
    Dim _irk, _ipl, _ipnl, _iinn As Integer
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

    Public WriteOnly Property PLNo() As Integer
        Set(ByVal value As Integer)
            _ipl = value
        End Set
    End Property
    Public Sub Act(ByVal ial As Integer)
        Dim clsact As New ClsAct_PanelItemCreation
        Dim clsbact As New ClsAct_CreateBarBox
        Dim pl As WeldeNor.EPhysicalLayer
        Dim pls As New WeldeNor.EPhysicalLayers
        Dim racks As New WeldeNor.ERacks
        Dim eh As New WeldeNor.EHoleRoutLayers
        Dim pdl As WeldeNor.EDatalayer
        Dim i As Integer
        ' The physical layer comes from PLNo, so _ipl must be set first.
        pl = pls.Item(_ipl)
        ' When the hole/rout list has a DRL-PNL layer, a panel data layer is created at once. When
        ' it has INN or TG, an inner data layer is created. The index checks keep each from being
        ' created twice.
        For i = 1 To eh.NLayers
            If UCase(eh.Item(i).Name) = "DRL-PNL" Then
                If _ipnl = 0 Then _ipnl = CreatePnlLayer(pl, ial)
            ElseIf UCase(eh.Item(i).Name) = "INN" Or _
                   UCase(eh.Item(i).Name) = "TG" Then
                If _iinn = 0 Then _iinn = createinnlayer(pl, ial)
            End If
        Next
        Dim tool As WeldeNor.ETool
        tool = racks.Item(_irk)

        clsact.IsEngLang = _bEng
        If DLGV_RunItem.Pin = True Then
            ' Otherwise the panel layer is created here on first need; ial is passed on as its
            ' tool number.
            If _ipnl = 0 Then _ipnl = CreatePnlLayer(pl, ial)
            pdl = pl.GetNthDataLayer(_ipnl)
            clsact.CreatePin(False, pdl.LayerGroupText, _ipl)
        End If

        If DLGV_RunItem.InnerHole = True Then
            If DLGV_InnHoleOut.brun = True Then
                If _ipnl = 0 Then _ipnl = CreatePnlLayer(pl, ial)
                pdl = pl.GetNthDataLayer(_ipnl)
                clsact.CreateInn(False, False, pdl.LayerGroupText, _ipl, "outmap")
            End If
        End If

        If DLGV_RunItem.Phensi = True Then
            If _ipnl = 0 Then _ipnl = CreatePnlLayer(pl, ial)
            pdl = pl.GetNthDataLayer(_ipnl)
            clsact.CreatePhenSi(pdl.LayerGroupText, _ipl, "map")
        End If

        ' Unlike the hole/rout version, the break-hole check goes into the shared panel layer,
        ' using rack _irk.
        If DLGV_RunItem.CheckBreakHole = True Then
            If _ipnl = 0 Then _ipnl = CreatePnlLayer(pl, ial)
            pdl = pl.GetNthDataLayer(_ipnl)
            clsact.CreateCheckBreakHole(pdl.LayerGroupText, _ipl, _irk, "map")
        End If
        ' Inner items need signalcount above 2, and mao additionally needs it above 5.
        If DLGV_JobInfo.signalcount > 2 Then
            If DLGV_RunItem.Pin = True Then
                If _iinn = 0 Then _iinn = createinnlayer(pl, ial)
                pdl = pl.GetNthDataLayer(_iinn)
                clsact.CreatePin(False, pdl.LayerGroupText, _ipl)
            End If
            If DLGV_RunItem.InnerHole = True Then
                If DLGV_InnHoleInn.brun = True Then
                    If _iinn = 0 Then _iinn = createinnlayer(pl, ial)
                    pdl = pl.GetNthDataLayer(_iinn)
                    clsact.CreateInn(False, True, pdl.LayerGroupText, _ipl, "innmap")
                End If
            End If
            If DLGV_RunItem.TG = True Then
                If _iinn = 0 Then _iinn = createinnlayer(pl, ial)
                pdl = pl.GetNthDataLayer(_iinn)
                clsact.CreateTG(False, pdl.LayerGroupText, _ipl, Strings_LayerKind.Map)
            End If
            If DLGV_JobInfo.signalcount > 5 Then
                If DLGV_RunItem.Mao = True Then
                    If _iinn = 0 Then _iinn = createinnlayer(pl, ial)
                    pdl = pl.GetNthDataLayer(_iinn)
                    clsact.CreateMao(pdl.LayerGroupText, _ipl, "map")
                End If
            End If

        End If
        ' Bar boxes, L corners and job numbers are drawn only into layers that already exist, and
        ' never create one.
        If DLGV_RunItem.Bar = True Then
            If DLGV_BarMap.brun = True Then
                If DLGV_BarMap.chkpanel = True Then
                    If _ipnl <> 0 Then
                        pdl = pl.GetNthDataLayer(_ipnl)
                        clsbact.CreatePanelBox(pdl.LayerGroupText, DLGV_JobInfo.unit, 0)

                    End If
                    If _iinn <> 0 Then
                        pdl = pl.GetNthDataLayer(_iinn)
                        clsbact.CreatePanelBox(pdl.LayerGroupText, DLGV_JobInfo.unit, 0)
                    End If
                End If
                If DLGV_BarMap.chkmargin = True Then
                    If _ipnl <> 0 Then
                        pdl = pl.GetNthDataLayer(_ipnl)
                        clsbact.CreateBedBox(pdl.LayerGroupText)
                    End If
                    If _iinn <> 0 Then
                        pdl = pl.GetNthDataLayer(_iinn)
                        clsbact.CreateBedBox(pdl.LayerGroupText)
                    End If
                End If
            End If
        End If
        If DLGV_RunItem.LC = True Then
            If DLGV_LC.ChkMap = True Then
                If _ipnl <> 0 Then
                    pdl = pl.GetNthDataLayer(_ipnl)
                    clsact.CreateLCorner(pdl.LayerGroupText)

                End If
                If _iinn <> 0 Then
                    pdl = pl.GetNthDataLayer(_iinn)
                    clsact.CreateLCorner(pdl.LayerGroupText)
                End If
            End If
        End If
        If DLGV_RunItem.JobNo = True Then
            If _ipnl <> 0 Then
                pdl = pl.GetNthDataLayer(_ipnl)
                clsact.CreateJobNo(False, pdl.LayerGroupText, _ipl, "map", 0)

            End If
            If _iinn <> 0 Then
                pdl = pl.GetNthDataLayer(_iinn)
                clsact.CreateJobNo(False, pdl.LayerGroupText, _ipl, "map", 0)

            End If
        End If

        ' itotal counts the created layers (0 to 2), which sit at indices 1 to itotal since each
        ' was inserted at the front. Moving each one, from the highest index down, after the
        ' current last layer puts them all behind the existing data layers.
        Dim itotal As Integer
        If _ipnl <> 0 Then itotal = itotal + 1
        If _iinn <> 0 Then itotal = itotal + 1
        If itotal <> 0 Then
            For i = itotal To 1 Step -1
                pl.MoveMthDataLayerAfterNth(i, pl.NDataLayers)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Inserts a data layer at the front with tool list type 0 and tool toolnum, shifts _iinn,
    ''' names it PNL-DRL and returns its index, 1.
    ''' </summary>
    Function CreatePnlLayer(ByRef pl As WeldeNor.EPhysicalLayer, ByVal toolnum As Integer) As Integer
        pl.AddNewDataLayerAfterNth(0)
        If _iinn <> 0 Then _iinn = _iinn + 1
        Dim pdl As WeldeNor.EDatalayer
        pdl = pl.GetNthDataLayer(1)
        pdl.SetToolList(CType(0, WeldeNor.GCB_TOOL_LIST_TYPE), toolnum, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCBD_TFTA_INSERT_AT_MARKERS)
        pdl.Name = "PNL-DRL"
        Return 1
    End Function
    ''' <summary>
    ''' Mirrors CreatePnlLayer for the inner layer named PNL-INN and shifts _ipnl instead.
    ''' </summary>
    Function createinnlayer(ByRef pl As WeldeNor.EPhysicalLayer, ByVal toolnum As Integer) As Integer
        pl.AddNewDataLayerAfterNth(0)
        If _ipnl <> 0 Then _ipnl = _ipnl + 1
        Dim pdl As WeldeNor.EDatalayer
        pdl = pl.GetNthDataLayer(1)
        pdl.SetToolList(CType(0, WeldeNor.GCB_TOOL_LIST_TYPE), toolnum, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCBD_TFTA_INSERT_AT_MARKERS)
        pdl.Name = "PNL-INN"
        Return 1
    End Function
End Class
