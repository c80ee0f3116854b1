' Adds panel marks to chosen physical layers of the open job, using values entered in a dialog: L
' corners, centre lines, plus and minus marks, target pads and a text line. ShowDialog copies the
' dialog's rectangle, layer numbers and text fields into instance state and records whether the
' rectangle is wider than tall. It then calls CreatePanelItems, which finds or adds a data layer
' named PNL on each chosen layer and runs the drawing methods in a fixed order. Apart from the L
' corners, every mark is offset outside the rectangle by LCornerDist plus fixed amounts. Marks go
' along the bottom edge for a wide rectangle and along the right edge otherwise. CreateCenterLine
' must run before CreateTargetSymbol, because it stores the coordinates the targets are placed on.
Imports PluginLib
Imports GCApp
Imports WeldeNor


Public Class CLSMain_BelbeRix
    Implements IDisposable
#Region "定義變數"
    ''' <summary>
    ''' Physical layer numbers picked in the dialog for signal, mask, top silk and bottom silk; each
    ''' is 0 when its layer was not ticked.
    ''' </summary>
    Private iplsg As Integer
    Private iplmask As Integer
    Private iplsst As Integer
    Private iplssb As Integer
    ''' <summary>
    ''' Tool list index shared by every PNL data layer this run creates or finds; 0 until one is
    ''' chosen, and it keeps the last value set across the layer loop.
    ''' </summary>
    Private ialpnl As Integer
    ''' <summary>
    ''' Rectangle returned by the dialog; every mark position is derived from its edges or centre.
    ''' </summary>
    Private rctsize As New ERect

    ''' <summary>
    ''' Set by CreateCenterLine to the inner X of the right centre line and the inner Y of the
    ''' bottom one, then read by CreateTargetSymbol to place the targets on the same line.
    ''' </summary>
    Private CenterLineRight_LeftX As Double
    Private CenterLineDown_UpY As Double
    ''' <summary>
    ''' True when the rectangle's X span exceeds its Y span; a tie counts as not bigger, so a square
    ''' gets its marks on the right side.
    ''' </summary>
    Private bXSizeBigger As Boolean

    ''' <summary>
    ''' Keeps the dialog's values after the form is disposed, so the drawing methods can read them
    ''' later.
    ''' </summary>
    Private Dlg As New DialogValue

#End Region

    Public Sub ShowDialog()
        Dim dlgMain As New FrmMain_BelbeRix

        dlgMain.Caption = "2.1.1"
        ' Any result other than Cancel goes on to draw; on Cancel the form is only disposed and no
        ' state changes.
        If Not dlgMain.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
            rctsize = dlgMain.GetRectSize

            ' Only ono, makedate, username and LCornerDist are read later by the drawing code; the
            ' run flags decide which layer numbers are kept below.
            Dlg.ono = dlgMain.Ono()
            Dlg.makeno = dlgMain.MakeNo()
            Dlg.makedate = dlgMain.MakeDate()
            Dlg.username = dlgMain.UserName()
            Dlg.runsg = dlgMain.RunSignal()
            Dlg.runmask = dlgMain.RunMask()
            Dlg.runsst = dlgMain.RunSilkTop()
            Dlg.runssb = dlgMain.RunSilkBot()
            ' Only a ticked layer keeps its number; 0 never matches a layer, so an unticked one
            ' is not drawn on.
            iplsg = If(Dlg.runsg, dlgMain.GetPLNo_Signal(), 0)
            iplmask = If(Dlg.runmask, dlgMain.GetPLNo_Mask(), 0)
            iplsst = If(Dlg.runsst, dlgMain.GetPLNo_SilkTop(), 0)
            iplssb = If(Dlg.runssb, dlgMain.GetPLNo_SilkBot(), 0)
            Dlg.LCornerDist = dlgMain.GetValue_LcornerDist()
            dlgMain.Dispose()

            ' Example: a rectangle 0..300 by 0..200 gives 300 > 200, so marks go along the bottom
            ' edge.
            If rctsize.xMax - rctsize.xMin > rctsize.yMax - rctsize.yMin Then
                bXSizeBigger = True
            Else
                bXSizeBigger = False
            End If

            CreatePanelItems()
        Else
            dlgMain.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Walks every physical layer and draws the full mark set on those chosen in the dialog, then
    ''' compresses the tool list held in ialpnl.
    ''' </summary>
    Private Sub CreatePanelItems()
        Dim PLs As New EPhysicalLayers
        Dim PL As New EPhysicalLayer
        Dim DL As New EDatalayer
        Dim iLayNum As Integer
        Dim AList As New EAList

        For l As Integer = 1 To PLs.NLayers
            PL = PLs(l)
            Select Case l
                ' A layer number listed twice still matches once per l, so each physical layer is
                ' drawn at most once per run.
                Case iplsg, iplmask, iplsst, iplssb
                    iLayNum = GetPanelLayerInPL(PL) 'Find Panel data layer.
                    ' GetPanelLayerInPL returns 0 when no PNL data layer exists, so a new one is
                    ' added at the end and its index is the new layer count.
                    If iLayNum = 0 Then 'no data layer, add one
                        PL.AddNewDataLayerAfterNth(PL.NDataLayers)
                        iLayNum = PL.NDataLayers

                        ' The first new layer searches lists 1 to 128 for an empty one. Later new
                        ' layers reuse ialpnl, so they share that list. If no empty list is found,
                        ' ialpnl stays 0.
                        If ialpnl = 0 Then 'if tool list is not assigned, find an empty tool list.
                            For i As Integer = 1 To 128
                                AList.Index = i
                                If AList.IsEmpty Then
                                    ialpnl = i
                                    Exit For
                                End If
                            Next

                        End If

                        DL = PL.GetNthDataLayer(iLayNum)
                        DL.SetToolList(GCB_TOOL_LIST_TYPE.ABOVE_MISC_INFO_TOOL_LIST, CShort(ialpnl), GCB_TOO_FEW_TOOLS_ACTION.FAIL_INSUFF_TOOLS)
                    Else
                        DL = PL.GetNthDataLayer(iLayNum)
                        ' An existing PNL layer supplies its own tool list. Any new layer created
                        ' after it in this loop is then given that same list.
                        ialpnl = DL.ToolListNum
                    End If

                    DL.Name = "PNL"
                    DL.EditStatus = GCB_LAYER_EDIT_STATUS.UNLOCKED 'prepare to draw

                    ' The order matters: the centre line sets the target coordinates, and each
                    ' step appends apertures to the same tool list.
                    CreateLCorner(DL)
                    CreateCenterLine(DL)
                    CreatePlusMinusSymbol(DL)

                    ' Targets go on signal layers and on bottom silk only; mask and top silk get
                    ' no targets.
                    Select Case PL.LayerType
                        Case GCB_PHYSLAYER_TYPE.SIGNAL
                            CreateTargetSymbol(DL, PL.LayerType)
                        Case GCB_PHYSLAYER_TYPE.SILK
                            If PL.Side = GCB_PHYSLAYER_SIDE.BOT Then
                                CreateTargetSymbol(DL, PL.LayerType)
                            End If
                    End Select

                    CreatePanelText(DL, PL)
            End Select
        Next

        ' Only the list in ialpnl at the end of the loop is compressed. If layers used different
        ' lists, the earlier ones are left as they are.
        AList.Index = ialpnl
        AList.Compress() 'remove empty apers from list
    End Sub
    ''' <summary>
    ''' Passes the rectangle, LCornerDist as both X and Y distance, a 0.4 line width and a length of
    ''' 3, in mils, to ClsAct_CreateLC, and runs it on this data layer's group.
    ''' </summary>
    Private Sub CreateLCorner(ByRef dl As EDatalayer)
        Try
            Dim ClsAct_CreateLC As New ClsAct_CreateLC

            ClsAct_CreateLC.Unit = GCB_GLOBAL_DISTANCE_UNITS.MILS
            ClsAct_CreateLC.LineWidth = 0.4
            ClsAct_CreateLC.DistX = Dlg.LCornerDist
            ClsAct_CreateLC.DistY = Dlg.LCornerDist
            ClsAct_CreateLC.Leng = 3
            ClsAct_CreateLC.SetRect(rctsize.xMin, rctsize.yMin, rctsize.xMax, rctsize.yMax)
            ClsAct_CreateLC.RunLayer = dl.LayerGroupText
            ClsAct_CreateLC.Run(True, True, True, True)
            ClsAct_CreateLC.Dispose()

            Gf.Unmark()

        Catch ex As Exception
            MsgBox("Error in Create L Line !" & vbCrLf & "Description : " & ex.Message, MsgBoxStyle.Information, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Draws four 8-long traces, one outside each edge of the rectangle and pointing away from it,
    ''' through the rectangle's centre.
    ''' </summary>
    Private Sub CreateCenterLine(ByRef dl As EDatalayer)
        Dim AList As New EAList
        Dim dLength As Double = 8
        Dim dDist As Double = 1.5 + Dlg.LCornerDist 'Lcorner & threshhold
        Dim StartX, StartY As New EDistance

        Try
            AList.Index = dl.ToolListNum
            ' Or evaluates both sides. If the last aperture is not a round 0.4, a new one is
            ' appended after it. Calls on the same layer then reuse it while it stays last, but
            ' targets append apertures after it.
            If Not AList(AList.NApers).Type = GCB_APER_TYPE.ROUND Or Not AList(AList.NApers).Dim1 = 0.4 Then 'last aper is not a 0.4 round, add one
                AList.AddAper(AList.NApers)
                AList(AList.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, 0.4, 0.4)
            End If
            dl.TraceAperNum = AList.NApers

            StartX.Value = rctsize.xMin + (rctsize.xMax - rctsize.xMin) / 2
            StartY.Value = rctsize.yMin + (rctsize.yMax - rctsize.yMin) / 2
            ' The distance ends up as 1.5 plus twice LCornerDist. Example: with LCornerDist 5,
            ' dDist is 11.5, so the left line runs from xMin-11.5 to xMin-19.5.
            dDist = dDist + Dlg.LCornerDist

            'Left
            dl.CreateTrace(New EDistance(rctsize.xMin - dDist), StartY, New EDistance(rctsize.xMin - (dDist + dLength)), StartY, GCB_CREATE_TRACE_MODE.FROM_MARKED_SET)
            'Right
            CenterLineRight_LeftX = rctsize.xMax + dDist
            dl.CreateTrace(New EDistance(CenterLineRight_LeftX), StartY, New EDistance(rctsize.xMax + (dDist + dLength)), StartY, GCB_CREATE_TRACE_MODE.FROM_MARKED_SET)
            'Down
            CenterLineDown_UpY = rctsize.yMin - dDist
            dl.CreateTrace(StartX, New EDistance(CenterLineDown_UpY), StartX, New EDistance(rctsize.yMin - (dDist + dLength)), GCB_CREATE_TRACE_MODE.FROM_MARKED_SET)
            'Up
            dl.CreateTrace(StartX, New EDistance(rctsize.yMax + dDist), StartX, New EDistance(rctsize.yMax + (dDist + dLength)), GCB_CREATE_TRACE_MODE.FROM_MARKED_SET)

            Gf.Unmark()

        Catch ex As Exception
            MsgBox("Error in Create Center Line !" & vbCrLf & "Description : " & ex.Message, MsgBoxStyle.Information, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Draws a cross of two 4-long strokes below the rectangle, at the left corner when wide or the
    ''' right corner when tall. It then draws a single stroke at the right side: horizontal below
    ''' when wide, vertical above when tall.
    ''' </summary>
    Private Sub CreatePlusMinusSymbol(ByRef dl As EDatalayer)
        Dim AList As New EAList
        Dim dLength As Double = 2
        Dim dDist As Double = 1.5
        Dim StartX, StartY As New EDistance

        'lt sign (-), rt sign (+)
        Try
            AList.Index = dl.ToolListNum
            If Not AList(AList.NApers).Type = GCB_APER_TYPE.ROUND Or Not AList(AList.NApers).Dim1 = 0.4 Then 'last aper is not a 0.4 round, add one
                AList.AddAper(AList.NApers)
                AList(AList.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, 0.4, 0.4)
            End If
            dl.TraceAperNum = AList.NApers

            ' Example: with LCornerDist 5, dDist is 6.5. On a wide rectangle from (0,0), the cross
            ' is centred at (-6.5,-6.5) and its horizontal stroke runs from x -8.5 to -4.5.
            dDist = dDist + Dlg.LCornerDist

            If bXSizeBigger Then
                StartX.Value = rctsize.xMin - dDist
            Else
                StartX.Value = rctsize.xMax + dDist
            End If
            StartY.Value = rctsize.yMin - dDist
            dl.CreateTrace(New EDistance(StartX.Value - dLength), StartY, New EDistance(StartX.Value + dLength), StartY, GCB_CREATE_TRACE_MODE.FROM_MARKED_SET)
            dl.CreateTrace(StartX, New EDistance(StartY.Value - dLength), StartX, New EDistance(StartY.Value + dLength), GCB_CREATE_TRACE_MODE.FROM_MARKED_SET)

            StartX.Value = rctsize.xMax + dDist
            If bXSizeBigger Then
                StartY.Value = rctsize.yMin - dDist
                dl.CreateTrace(New EDistance(StartX.Value - dLength), StartY, New EDistance(StartX.Value + dLength), StartY, GCB_CREATE_TRACE_MODE.FROM_MARKED_SET)
            Else
                StartY.Value = rctsize.yMax + dDist
                dl.CreateTrace(StartX, New EDistance(StartY.Value - dLength), StartX, New EDistance(StartY.Value + dLength), GCB_CREATE_TRACE_MODE.FROM_MARKED_SET)
            End If

            Gf.Unmark()

        Catch ex As Exception
            MsgBox("Error in Create Plus Symbol !" & vbCrLf & "Description : " & ex.Message, MsgBoxStyle.Information, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Always appends two new apertures, an outer donut and an inner shape sized by layer type, and
    ''' stacks them as pads at two points 220 either side of the rectangle's centre.
    ''' </summary>
    Private Sub CreateTargetSymbol(ByRef dl As EDatalayer, ByVal ilayertype As GCB_PHYSLAYER_TYPE)
        Dim AList As New EAList
        Dim iAperOut, iAperIn As Integer
        Dim StartX, StartY As New EDistance
        Dim PadX, PadY As New EDistance

        Try
            AList.Index = dl.ToolListNum
            AList.AddAper(AList.NApers)
            Select Case ilayertype
                Case GCB_PHYSLAYER_TYPE.SIGNAL
                    AList(AList.NApers).SetNonCustom(GCB_APER_TYPE.ROUND_DONUT, 2.15, 1.65)
                Case GCB_PHYSLAYER_TYPE.SILK
                    AList(AList.NApers).SetNonCustom(GCB_APER_TYPE.ROUND_DONUT, 2.9, 2.1)
            End Select
            iAperOut = AList.NApers

            AList.AddAper(AList.NApers)
            Select Case ilayertype
                Case GCB_PHYSLAYER_TYPE.SIGNAL
                    AList(AList.NApers).SetNonCustom(GCB_APER_TYPE.ROUND_DONUT, 1.15, 0.65)
                Case GCB_PHYSLAYER_TYPE.SILK
                    AList(AList.NApers).SetNonCustom(GCB_APER_TYPE.ROUND, 0.7, 0.7)
            End Select
            iAperIn = AList.NApers

            Dim idx As Double = 220

            ' Wide: pads sit on the bottom centre-line Y at centre X ± 220; for x from 0 to 600
            ' they land at 80 and 520. Tall: pads sit on the right centre-line X at centre Y ±
            ' 220.
            If bXSizeBigger Then 'add downside
                StartX.Value = rctsize.xMin + (rctsize.xMax - rctsize.xMin) / 2
                StartY.Value = CenterLineDown_UpY
                PadX.Value = StartX.Value - idx
                PadY.Value = StartY.Value
            Else 'add rightside
                StartX.Value = CenterLineRight_LeftX
                StartY.Value = rctsize.yMin + (rctsize.yMax - rctsize.yMin) / 2

                PadX.Value = StartX.Value
                PadY.Value = StartY.Value - idx
            End If

            ' The outer pad is created before the inner one at the same point, so the two overlap
            ' to form one target.
            dl.PadAperNum = iAperOut
            dl.CreatePad(PadX, PadY, GCB_CREATE_PAD_SHAPE.USE_APER_DEF)
            dl.PadAperNum = iAperIn
            dl.CreatePad(PadX, PadY, GCB_CREATE_PAD_SHAPE.USE_APER_DEF)

            If bXSizeBigger Then
                PadX.Value = StartX.Value + idx
            Else
                PadY.Value = StartY.Value + idx
            End If
            dl.PadAperNum = iAperOut
            dl.CreatePad(PadX, PadY, GCB_CREATE_PAD_SHAPE.USE_APER_DEF)
            dl.PadAperNum = iAperIn
            dl.CreatePad(PadX, PadY, GCB_CREATE_PAD_SHAPE.USE_APER_DEF)

            Gf.Unmark()

        Catch ex As Exception
            MsgBox("Error in Create Target !" & vbCrLf & "Description : " & ex.Message, MsgBoxStyle.Information, "Message")
        End Try
    End Sub 'Create Target Symbol
    ''' <summary>
    ''' Builds a line of ono, makedate and username plus a layer code (SP, SM, SS or CS). Other
    ''' layer types get no code. The text is created at the origin and then moved below or to the
    ''' right of the rectangle.
    ''' </summary>
    Private Sub CreatePanelText(ByRef dl As EDatalayer, ByRef pl As EPhysicalLayer)
        Dim padlist As EPadList
        Dim rect As New ERect
        Dim startx, starty As New EDistance
        Dim size As New EDistance
        Dim angle As Double
        Dim dLineWidth As Double = 0.8
        Dim sText As String
        Dim dTextLen As Double
        Dim i0 As Boolean = False

        Try
            sText = Dlg.ono & " " & Dlg.makedate & " " & Dlg.username & " "

            Select Case pl.LayerType
                Case GCB_PHYSLAYER_TYPE.SIGNAL
                    sText = sText + "SP"
                Case GCB_PHYSLAYER_TYPE.SOLDER
                    sText = sText + "SM"
                Case GCB_PHYSLAYER_TYPE.SILK
                    If pl.Side = GCB_PHYSLAYER_SIDE.TOP Then
                        sText = sText + "SS"
                    Else
                        sText = sText + "CS"
                    End If
            End Select

            size.Value = 2.8

            If bXSizeBigger Then 'add downside
                ' A 90-degree angle runs the text along the right edge of a tall rectangle.
                angle = 0
            Else 'add rightside
                angle = 90
            End If
            dl.CreateText(sText, New EDistance(0), New EDistance(0), size, angle, False, GCB_FONT.ADVANCED_PCB, False, New EDistance(0.4), dLineWidth, 1)

            ' Bottom silk is left unmirrored; every other layer gets the Gf.MirrorXMarked call
            ' about x 0, and i0 records that it was made.
            If pl.LayerType = GCB_PHYSLAYER_TYPE.SILK And pl.Side = GCB_PHYSLAYER_SIDE.BOT Then
            Else
                Gf.MirrorXMarked(New EDistance(0), True)
                i0 = True
            End If

            ' The pad list bounds are the whole layer's extents, and each entry it yields is moved
            ' to the text position and unmarked.
            rect = dl.GetLayerExtents
            padlist = dl.CreateBoundedPadList(rect, True)
            While padlist.Next
                rect = padlist.GetPadExtents
                dTextLen = rect.xMax - rect.xMin
                If bXSizeBigger Then
                    ' Example: with xMin 0, yMin 0 and LCornerDist 5, x is 7 and y is -12.8. When
                    ' mirrored, the text width is added, so a 40-wide text gets x 47.
                    padlist.x = rctsize.xMin + Dlg.LCornerDist + 2
                    If i0 = True Then
                        padlist.x += dTextLen
                    End If
                    padlist.y = rctsize.yMin - (Dlg.LCornerDist + 5 + size.Value)
                Else
                    ' On the right side the width is added when the text was not mirrored; this is
                    ' the inverse of the bottom-side case.
                    padlist.x = rctsize.xMax + Dlg.LCornerDist + 5
                    If i0 = False Then
                        padlist.x += dTextLen
                    End If
                    padlist.y = rctsize.yMin + Dlg.LCornerDist + 2
                End If
                padlist.IsMarked = False
            End While

        Catch ex As Exception
            MsgBox("Error in Create Panel Text !" & vbCrLf & "Description : " & ex.Message, MsgBoxStyle.Information, "Message")
        End Try
    End Sub


    'dialog value
    Private Class DialogValue
        ''' <summary>
        ''' Values copied from the dialog in ShowDialog; makeno and the run flags are stored but not
        ''' read by the drawing code.
        ''' </summary>
        Public Property ono As String

        Public Property makeno As String

        Public Property makedate As String

        Public Property username As String

        Public Property runsg As Boolean
        Public Property runmask As Boolean
        Public Property runsst As Boolean
        Public Property runssb As Boolean

        ''' <summary>
        ''' Base offset from the rectangle for every mark drawn outside it.
        ''' </summary>
        Public Property LCornerDist As Double

    End Class

    ''' <summary>
    ''' Set by Dispose(Boolean); no resources are released, since the class holds nothing that needs
    ''' it.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Skips finalization for this instance after the explicit Dispose.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
