''' <summary>
''' Modal dialog that removes panel layers from the open job, either every kind or only the kinds
''' ticked in seven checkboxes. The OK click checks the choice, runs DelPanelAction and closes the
''' dialog with OK, while the two radio buttons only decide whether the checkboxes can be edited.
''' DelPanelAction first clears layers in the hole/rout collection and their racks. It then walks
''' each physical layer and passes matching ones to DeletePnlLayerInThisPL, which unloads data
''' layers whose names start with pnl and records their tool list numbers in STLst_itoolnum. Those
''' numbers are then checked against the remaining data layers, and any list no layer still uses is
''' unloaded.
''' </summary>
Public Class FrmDelPanel

    Private sbtn As String
    Private beng As Boolean
    Const sTable As String = "AutoFabPanel"

    Public WriteOnly Property IsEnglish() As Boolean
        Set(ByVal value As Boolean)
            beng = value
        End Set
    End Property

    Public ReadOnly Property getbtn() As String
        Get
            Return sbtn
        End Get
    End Property
    ''' <summary>
    ''' Reports the box's ticked state as it stands; under the All option the box is disabled but
    ''' keeps whatever state it had, so the value need not match what DelPanelAction used.
    ''' </summary>
    Public ReadOnly Property chkdrlvalue() As Boolean
        Get
            Return chkdrl.Checked
        End Get
    End Property
    Public ReadOnly Property chkmapvalue() As Boolean
        Get
            Return chkmap.Checked
        End Get
    End Property
    Public ReadOnly Property chkinnervalue() As Boolean
        Get
            Return chkinner.Checked
        End Get
    End Property
    Public ReadOnly Property chkoutervalue() As Boolean
        Get
            Return chkouter.Checked
        End Get
    End Property
    Public ReadOnly Property chkmaskvalue() As Boolean
        Get
            Return chkmask.Checked
        End Get
    End Property
    Public ReadOnly Property chksilkvalue() As Boolean
        Get
            Return chksilk.Checked
        End Get
    End Property
    Public ReadOnly Property chksaivalue() As Boolean
        Get
            Return chksai.Checked
        End Get
    End Property

    Private Sub FrmDelPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cleared on every load, so a reused form does not carry the previous value.
        sbtn = ""

        Me.Icon = My.Resources.GC_Logo
        Me.btnok.Image = My.Resources.OK

        ' Every caption comes from MDL_GetProgramString by key, so the dialog follows the
        ' program's string table rather than fixed text.
        Me.Text = MDL_GetProgramString("str_delpanellayer")
        Me.lblmain.Text = MDL_GetProgramString("dlgdelpnl_lblmain")
        Me.optall.Text = MDL_GetProgramString("dlgdelpnl_optall")
        Me.optselect.Text = MDL_GetProgramString("dlgdelpnl_optselect")

        Me.chkdrl.Text = MDL_GetProgramString(Strings_LayerKind.Drill)
        Me.chkmap.Text = MDL_GetProgramString(Strings_LayerKind.Map)
        Me.chkinner.Text = MDL_GetProgramString(Strings_LayerKind.Inn)
        Me.chkouter.Text = MDL_GetProgramString(Strings_LayerKind.Out)
        Me.chkmask.Text = MDL_GetProgramString(Strings_LayerKind.Mask)
        Me.chksilk.Text = MDL_GetProgramString(Strings_LayerKind.Silk)
        Me.chksai.Text = MDL_GetProgramString(Strings_LayerKind.Sai)
    End Sub

    Private Sub optall_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optall.CheckedChanged
        Dim rad As RadioButton = DirectCast(sender, RadioButton)
        ' When the pair switches, both handlers fire, and each derives Enabled from its own
        ' button's state, so they agree: boxes are editable only while optselect is on.
        chkdrl.Enabled = Not rad.Checked
        chkmap.Enabled = Not rad.Checked
        chkinner.Enabled = Not rad.Checked
        chkouter.Enabled = Not rad.Checked
        chkmask.Enabled = Not rad.Checked
        chksilk.Enabled = Not rad.Checked
        chksai.Enabled = Not rad.Checked
    End Sub

    Private Sub optselect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optselect.CheckedChanged
        Dim rad As RadioButton = DirectCast(sender, RadioButton)
        chkdrl.Enabled = rad.Checked
        chkmap.Enabled = rad.Checked
        chkinner.Enabled = rad.Checked
        chkouter.Enabled = rad.Checked
        chkmask.Enabled = rad.Checked
        chksilk.Enabled = rad.Checked
        chksai.Enabled = rad.Checked
    End Sub

    Private Sub btnok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnok.Click
        Dim smsgbox1 As String = MDL_GetProgramString("str_msgboxtitle")
        If optselect.Checked Then
            ' In select mode with all seven boxes clear, the message is shown and Exit Sub skips
            ' the DialogResult line, so the dialog stays open for another try.
            If (chkdrl.Checked = False And chkmap.Checked = False And chkinner.Checked = False And chkouter.Checked = False And chkmask.Checked = False And chksilk.Checked = False And chksai.Checked = False) Then
                MsgBox(MDL_GetProgramString("str_pleaseselect") + MDL_GetProgramString("str_runlayer") + " !", MsgBoxStyle.Information, smsgbox1)
                Exit Sub
            Else
                DelPanelAction()
            End If
        Else
            DelPanelAction()
        End If
        ' Setting DialogResult closes a form shown with ShowDialog; the All mode reaches here with
        ' no checkbox check at all.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub DelPanelAction()
        Dim bDel_Drill As Boolean
        Dim bDel_Map As Boolean
        Dim bDel_Inn As Boolean
        Dim bDel_Outer As Boolean
        Dim bDel_Mask As Boolean
        Dim bDel_Silk As Boolean
        Dim bDel_Sai As Boolean
        Dim illayer As Integer, iplayer As Integer, tLayer As Integer
        Dim oDL As WeldeNor.EDatalayer
        Dim oPL As New WeldeNor.EPhysicalLayers
        Dim oSinglePL As WeldeNor.EPhysicalLayer
        Dim oHoleRoutL As New WeldeNor.EHoleRoutLayers
        Dim oUnassigned As New WeldeNor.EUnassignedLayers
        Dim oRacks As New WeldeNor.ERacks
        Dim oRack As WeldeNor.ERack
        Dim oALists As New WeldeNor.EALists
        Dim boldtl As Boolean

        ' The All option forces all seven flags on and ignores the boxes entirely.
        If optall.Checked Then
            bDel_Drill = True
            bDel_Map = True
            bDel_Inn = True
            bDel_Outer = True
            bDel_Mask = True
            bDel_Silk = True
            bDel_Sai = True
        Else
            bDel_Drill = chkdrl.Checked
            bDel_Map = chkmap.Checked
            bDel_Inn = chkinner.Checked
            bDel_Outer = chkouter.Checked
            bDel_Mask = chkmask.Checked
            bDel_Silk = chksilk.Checked
            bDel_Sai = chksai.Checked
        End If

        If bDel_Drill = True Then '刪除鑽孔檔
            ' Two passes: the first unloads layers whose name contains the localized check-hole
            ' text, and the second then reads NLayers afresh before handling the inn/tg/tar and
            ' PNL layers.
            If oHoleRoutL.NLayers > 0 Then '第一次判斷
                ' Walks from the last index down so that entries removed by Unload do not shift
                ' the indices still to be visited.
                For illayer = oHoleRoutL.NLayers To 1 Step -1
                    oDL = oHoleRoutL(illayer)
                    If InStr(1, oDL.Name, MDL_GetProgramString("str_checkhole")) <> 0 Then
                        oDL.Unload(True)
                    End If
                Next
                For illayer = oHoleRoutL.NLayers To 1 Step -1
                    oDL = oHoleRoutL(illayer)
                    ' Exact names, compared case-insensitively; for these, the rack at the layer's
                    ' ToolListNum loses its name and is unloaded whole, not just trimmed.
                    If LCase(oDL.Name) = "inn" Or LCase(oDL.Name) = "tg" Or LCase(oDL.Name) = "tar" Then
                        oRack = oRacks(oDL.ToolListNum)
                        oDL.Unload(True)
                        oRack.Name = ""
                        oRack.Unload()
                    ElseIf InStr(1, oDL.Name, "PNL") <> 0 Then
                        oRack = oRacks(oDL.ToolListNum)
                        oDL.Unload(True)
                        ' The rack is kept but pruned, then its remaining drills are renumbered in
                        ' order; for example, a rack left with three drills gets TCodes 1, 2 and
                        ' 3.
                        oRack.RemoveUnused()
                        For tLayer = 1 To oRack.NDrills
                            oRack(tLayer).TCode = tLayer
                        Next
                    End If
                Next
            End If
        End If

        For iplayer = 1 To oPL.NLayers
            oSinglePL = oPL(iplayer)
            ' A layer named map in any case is governed only by the Map flag, whatever its layer
            ' type.
            If LCase(oSinglePL.Name) = "map" Then
                If bDel_Map = True Then
                    DeletePnlLayerInThisPL(oSinglePL)
                End If
            Else
                Select Case oSinglePL.LayerType
                    Case WeldeNor.GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_TYPE_MASK
                        If bDel_Mask = True Then
                            DeletePnlLayerInThisPL(oSinglePL)
                        End If
                    Case WeldeNor.GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_TYPE_SILKSCREEN
                        If bDel_Silk = True Then
                            DeletePnlLayerInThisPL(oSinglePL)
                        End If
                    Case WeldeNor.GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_TYPE_COMPONENT
                        If bDel_Sai = True Then
                            DeletePnlLayerInThisPL(oSinglePL)
                        End If
                    Case WeldeNor.GCB_PHYSLAYER_TYPE.GCB_PHYSLAYER_TYPE_SIGNAL
                        ' Signal layers are split by side: inner goes with the Inner flag, top or
                        ' bottom with the Outer flag, and any other side is left alone.
                        If oSinglePL.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_INNER Then
                            If bDel_Inn = True Then
                                DeletePnlLayerInThisPL(oSinglePL)
                            End If
                        ElseIf oSinglePL.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_TOP Or oSinglePL.Side = WeldeNor.GCB_PHYSLAYER_SIDE.GCB_PHYSLAYER_SIDE_BOT Then
                            If bDel_Outer = True Then
                                DeletePnlLayerInThisPL(oSinglePL)
                            End If
                        End If
                End Select
            End If
        Next
        Dim idx_itoolnum As Integer
        ' Each tool list number that was used by a removed pnl layer is kept only if some
        ' remaining layer still refers to it.
        For Each idx_itoolnum In STLst_itoolnum
            boldtl = False
            For iplayer = 1 To oPL.NLayers
                oSinglePL = oPL(iplayer)
                For illayer = 1 To oSinglePL.NDataLayers
                    oDL = oSinglePL.GetNthDataLayer(illayer)
                    If oDL.ToolListNum = idx_itoolnum Then
                        boldtl = True
                    End If
                Next
                ' Exit For leaves only the physical-layer loop, and only after every data layer of
                ' the matching layer has been scanned.
                If boldtl = True Then Exit For
            Next
            ' Unassigned layers are searched only when no physical layer used the number.
            If boldtl = False Then '未在PhysicalLayer中存在
                For illayer = 1 To oUnassigned.NLayers
                    oDL = oUnassigned(illayer)
                    If oDL.ToolListNum = idx_itoolnum Then
                        boldtl = True
                    End If
                Next
            End If
            ' No remaining layer refers to this number, so the list at that index loses its name
            ' and is unloaded.
            If boldtl = False Then '未在UnassignedLayers中存在
                With oALists(idx_itoolnum)
                    .Name = ""
                    .Unload()
                End With
            End If
        Next

        ' The graphics window is redrawn once, after all removals, and only then is the
        ' confirmation shown.
        WeldeNor.Gf.RedisplayGraphicsWindow()
        MsgBox(MDL_GetProgramString("msg_delpanel_confirm"), MsgBoxStyle.Information, "Message")

    End Sub

    ''' <summary>
    ''' Lives as long as the form instance and is never cleared in this class, so numbers recorded
    ''' in one run are still present in any later run.
    ''' </summary>
    Private STLst_itoolnum As New List(Of Integer)

    Private Sub DeletePnlLayerInThisPL(ByRef PL As WeldeNor.EPhysicalLayer)
        Dim i As Integer
        Dim oDL As WeldeNor.EDatalayer
        ' Iterates backwards so that unloading a data layer does not shift the indices of layers
        ' not yet checked.
        For i = PL.NDataLayers To 1 Step -1
            oDL = PL.GetNthDataLayer(i)
            ' The test is a case-insensitive prefix match: Pnl_top and PNL1 match, toppnl does
            ' not.
            If LCase(Microsoft.VisualBasic.Left(oDL.Name, 3)) = "pnl" Then
                ' The tool number is read and recorded before the layer is unloaded, and it is
                ' added only once even when several layers share it.
                If AddNewToolNum(oDL.ToolListNum) = True Then
                    STLst_itoolnum.Add(oDL.ToolListNum)
                End If
                oDL.Unload(True)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns True only when ino is not yet in STLst_itoolnum; with {3, 5} stored, 5 gives False
    ''' and 7 gives True, and an empty list always gives True.
    ''' </summary>
    Private Function AddNewToolNum(ByVal ino As Integer) As Boolean
        If STLst_itoolnum.Count = 0 Then
            Return True
        Else
            For Each iitoolnum As Integer In STLst_itoolnum
                If iitoolnum = ino Then
                    Return False '不增加
                End If
            Next
            Return True
        End If
    End Function

End Class
