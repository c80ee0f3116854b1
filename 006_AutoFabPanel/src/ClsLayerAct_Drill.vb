''' <summary>
''' Adds panel marks for drilling to the job's hole/rout layers. Act first unloads hole/rout layers
''' that have no data. It then finds the layers named DRL-PNL, INN and TG by position and creates
''' any missing one when an item first needs it. Each item selected in DLGV_RunItem is then drawn
''' through ClsAct_PanelItemCreation into the layer group of its matching layer. Every new layer is
''' inserted at index 1, so each creation step shifts the other stored indices up by one to keep
''' them pointing at the same layers. Set ToolNum and IsEngLang before calling Act.
''' </summary>
Public Class ClsLayerAct_Drill
    ''' <summary>
    ''' _irk is the rack number given through ToolNum. _ipnl, _inn and _itg are 1-based positions of
    ''' the DRL-PNL, INN and TG layers in the hole/rout list, and 0 means the layer has not been
    ''' found or created yet.
    ''' </summary>
    Dim _irk, _inn, _itg, _ipnl As Integer
    Dim _bEng As Boolean
    Public WriteOnly Property ToolNum() As Integer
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
        Dim clsact As New ClsAct_PanelItemCreation
        Dim eh As New WeldeNor.EHoleRoutLayers
        Dim pdl As WeldeNor.EDatalayer
        Dim racks As New WeldeNor.ERacks
        Dim i As Integer
        ' Walking from the last layer down keeps the indices of layers not yet visited stable if
        ' unloading takes a layer out of the list.
        For i = eh.NLayers To 1 Step -1
            pdl = eh.Item(i)
            If pdl.HasData = False Then pdl.Unload(True)
        Next
        ' Names are upper-cased, so case differences still match. If a name appears twice, the
        ' later layer wins, and an index stays 0 when no layer has that name.
        For i = 1 To eh.NLayers
            If UCase(eh.Item(i).Name) = "DRL-PNL" Then
                _ipnl = i
            ElseIf UCase(eh.Item(i).Name) = "INN" Then
                _inn = i
            ElseIf UCase(eh.Item(i).Name) = "TG" Then
                _itg = i
            End If
        Next

        Dim tool As WeldeNor.ETool
        tool = racks.Item(_irk)

        clsact.IsEngLang = _bEng
        ' Pin, outer inner-hole and Phensi share the panel layer, which is created on first need;
        ' CreatePnlLayer returns 1 because the new layer sits at the front.
        If DLGV_RunItem.Pin = True Then
            If _ipnl = 0 Then _ipnl = CreatePnlLayer(_irk)
            pdl = eh.Item(_ipnl)
            clsact.CreatePin(False, pdl.LayerGroupText, 0)
        End If

        If DLGV_RunItem.InnerHole = True Then
            If DLGV_InnHoleOut.brun = True Then
                If _ipnl = 0 Then _ipnl = CreatePnlLayer(_irk)
                pdl = eh.Item(_ipnl)
                clsact.CreateInn(False, False, pdl.LayerGroupText, 0, "outdrill")
            End If

        End If

        If DLGV_RunItem.Phensi = True Then
            If _ipnl = 0 Then _ipnl = CreatePnlLayer(_irk)
            pdl = eh.Item(_ipnl)
            clsact.CreatePhenSi(pdl.LayerGroupText, 0, "drill")
        End If
        ' Items for inner layers run only when DLGV_JobInfo.signalcount exceeds 2, and all except
        ' TG in mode other than 0 share the INN layer.
        If DLGV_JobInfo.signalcount > 2 Then
            If DLGV_RunItem.Pin = True Then
                If _inn = 0 Then
                    ' With no empty rack slot, CreateInnLayer adds nothing and _inn stays 0, so a
                    ' warning is shown and the item is skipped. Each later item that needs INN
                    ' tries again and may warn again.
                    If CreateInnLayer() = False Then
                        MsgBox(MDL_GetProgramString("str_notfound") & "可以利用的「孔徑表」!" & Chr(10) & _
                               "程式將不執行鑽孔層「" & MDL_GetProgramString(Strings_ItemKind.alignhole) & "」的程序 ", MsgBoxStyle.Exclamation, "Message")
                    Else
                        ' The new INN layer was inserted at the front, so its index is 1.
                        _inn = 1
                    End If
                End If
                If _inn <> 0 Then
                    pdl = eh.Item(_inn)
                    clsact.CreatePin(False, pdl.LayerGroupText, 0)
                End If
            End If
            If DLGV_RunItem.InnerHole = True Then
                If DLGV_InnHoleInn.brun = True Then
                    If _inn = 0 Then
                        If CreateInnLayer() = False Then
                            MsgBox(MDL_GetProgramString("str_notfound") & "可以利用的「孔徑表」!" & Chr(10) & _
                               "程式將不執行鑽孔層「" & MDL_GetProgramString(Strings_ItemKind.alignhole) & "」的程序 ", MsgBoxStyle.Exclamation, "Message")
                        Else
                            _inn = 1
                        End If
                    End If
                    If _inn <> 0 Then
                        pdl = eh.Item(_inn)
                        clsact.CreateInn(False, True, pdl.LayerGroupText, 0, "inndrill")
                    End If
                End If
            End If
            If DLGV_RunItem.TG = True Then
                ' HoleLayerMode 0 puts TG holes into the shared INN layer, and any other value
                ' uses a separate TG layer.
                If DLGV_TG.HoleLayerMode = 0 Then
                    If _inn = 0 Then
                        If CreateInnLayer() = False Then
                            MsgBox(MDL_GetProgramString("str_notfound") & "可以利用的「孔徑表」!" & Chr(10) & _
                                   "程式將不執行鑽孔層「" & MDL_GetProgramString(Strings_ItemKind.tg) & "」的程序 ", MsgBoxStyle.Exclamation, "Message")
                        Else
                            _inn = 1
                        End If
                    End If
                    If _inn <> 0 Then
                        pdl = eh.Item(_inn)
                        clsact.CreateTG(False, pdl.LayerGroupText, 0, Strings_LayerKind.Drill)
                    End If
                Else
                    If _itg = 0 Then
                        If CreateTGLayer() = False Then
                            MsgBox(MDL_GetProgramString("str_notfound") & "可以利用的「孔徑表」!" & Chr(10) & _
                                   "程式將不執行鑽孔層「" & MDL_GetProgramString(Strings_ItemKind.tg) & "」的程序 ", MsgBoxStyle.Exclamation, "Message")
                        Else
                            _itg = 1
                        End If
                    End If
                    If _itg <> 0 Then
                        pdl = eh.Item(_itg)
                        clsact.CreateTG(False, pdl.LayerGroupText, 0, Strings_LayerKind.Drill)
                    End If
                End If
            End If
            If DLGV_RunItem.Mao = True Then
                If _inn = 0 Then
                    If CreateInnLayer() = False Then
                        MsgBox(MDL_GetProgramString("str_notfound") & "可以利用的「孔徑表」!" & Chr(10) & _
                               "程式將不執行鑽孔層「" & MDL_GetProgramString(Strings_ItemKind.mao) & "」的程序 ", MsgBoxStyle.Exclamation, "Message")
                    Else
                        _inn = 1
                    End If
                End If
                If _inn <> 0 Then
                    pdl = eh.Item(_inn)
                    clsact.CreateMao(pdl.LayerGroupText, 0, "drill")
                End If
            End If

        End If

        ' The break-hole check layer is always created new, never looked up. Because it is
        ' inserted at index 1, every stored index that is set moves up by one.
        If DLGV_RunItem.CheckBreakHole = True Then
            eh.AddNewHoleRoutLayer(0)
            pdl = eh.Item(1)
            If _ipnl <> 0 Then _ipnl = _ipnl + 1
            If _inn <> 0 Then _inn = _inn + 1
            If _itg <> 0 Then _itg = _itg + 1
            ' Uses the same rack, _irk, as the panel layer tool list.
            pdl.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.GCBD_TLT_SINGLE, _irk, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCBD_TFTA_INSERT_AT_MARKERS)
            pdl.Name = "DRL-" & MDL_GetProgramString(Strings_ItemKind.CheckBrokeHole)
            clsact.CreateCheckBreakHole(pdl.LayerGroupText, 0, _irk, "drill")
            ' Moves the new layer (index 1) to just before DRL-PNL. For example, with [check, X,
            ' DRL-PNL], DRL-PNL is at i = 3, and moving layer 1 after layer 2 gives [X, check,
            ' DRL-PNL]. When DRL-PNL is at i = 2, the layers are already adjacent and nothing
            ' moves.
            For i = 1 To eh.NLayers
                If LCase(eh.Item(i).Name) = "drl-pnl" Then
                    If i - 1 > 1 Then
                        eh.MoveMthHoleRoutLayerAfterNth(1, i - 1)
                    End If
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Inserts a hole/rout layer at the front with a single-tool list from rack itno and names it
    ''' DRL-PNL. _inn and _itg are bumped to keep their targets, and the caller stores the returned
    ''' 1 in _ipnl.
    ''' </summary>
    Function CreatePnlLayer(ByVal itno As Integer) As Integer
        Dim eh As New WeldeNor.EHoleRoutLayers
        eh.AddNewHoleRoutLayer(0)
        Dim pdl As WeldeNor.EDatalayer
        pdl = eh.Item(1)
        If _inn <> 0 Then _inn = _inn + 1
        If _itg <> 0 Then _itg = _itg + 1
        pdl.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.GCBD_TLT_SINGLE, itno, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCBD_TFTA_INSERT_AT_MARKERS)
        pdl.Name = "DRL-PNL"
        Return 1
    End Function
    ''' <summary>
    ''' Takes the first empty rack among 1 to 128 as the tool, so if racks 1 to 3 are used and 4 is
    ''' empty, itno is 4. If none is empty, itno stays 0, no layer is added and the result is False.
    ''' </summary>
    Public Function CreateInnLayer() As Boolean
        Dim eh As New WeldeNor.EHoleRoutLayers
        Dim i, itno As Integer
        Dim racks As New WeldeNor.ERacks
        For i = 1 To 128
            If racks.Item(i).IsEmpty = True Then
                itno = i
                Exit For
            End If
        Next
        If itno <> 0 Then
            eh.AddNewHoleRoutLayer(0)
            Dim pdl As WeldeNor.EDatalayer
            pdl = eh.Item(1)
            ' The new layer took index 1, so the other known layers move down one place.
            If _ipnl <> 0 Then _ipnl = _ipnl + 1
            If _itg <> 0 Then _itg = _itg + 1
            pdl.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.GCBD_TLT_SINGLE, itno, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCBD_TFTA_INSERT_AT_MARKERS)
            pdl.Name = "INN"
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Works like CreateInnLayer but names the layer TG, and it shifts _ipnl and _inn instead of
    ''' _itg.
    ''' </summary>
    Public Function CreateTGLayer() As Boolean
        Dim eh As New WeldeNor.EHoleRoutLayers
        Dim i, itno As Integer
        Dim racks As New WeldeNor.ERacks
        For i = 1 To 128
            If racks.Item(i).IsEmpty = True Then
                itno = i
                Exit For
            End If
        Next
        If itno <> 0 Then
            eh.AddNewHoleRoutLayer(0)
            Dim pdl As WeldeNor.EDatalayer
            pdl = eh.Item(1)
            If _ipnl <> 0 Then _ipnl = _ipnl + 1
            If _inn <> 0 Then _inn = _inn + 1
            pdl.SetToolList(WeldeNor.GCB_TOOL_LIST_TYPE.GCBD_TLT_SINGLE, itno, WeldeNor.GCB_TOO_FEW_TOOLS_ACTION.GCBD_TFTA_INSERT_AT_MARKERS)
            pdl.Name = "TG"
            Return True
        Else
            Return False
        End If


    End Function
End Class
