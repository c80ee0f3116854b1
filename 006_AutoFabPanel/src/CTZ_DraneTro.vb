' Places pads on named data layers of the open design, positioned around a panel rectangle, using
' the WeldeNor layer, aperture and pad objects. SetPanelSize and the BedWidth and BedHeight
' setters store the rectangle and bed size in fields that the other methods read, so they must be
' called first. CreateOutMaskHalfFDC adds eight pads just outside the panel edges on a given layer
' group. Copy8mmPadFromOutLayer copies selected round pads from the top PNL-PIN layer into a layer
' group. CreateInnGumSYmbol puts twelve rectangular pads on the bottom PNL-COMP and PNL-PIN
' layers, at positions built by SetGumSymbolLocation. Each of these three saves Globals.GCBUNITS,
' sets it to 1 for its work and restores the saved value at its end, and each picks its layout by
' whether the panel is taller (y span) than it is wide (x span).
Imports WeldeNor
Public Class CTZ_DraneTro
    Implements IDisposable
    ''' <summary>
    ''' Panel rectangle bounds, written only by SetPanelSize. Every placement compares ymax−ymin
    ''' with xmax−xmin; only a strictly taller panel takes the first branch, so a square panel uses
    ''' the wide layout.
    ''' </summary>
    Dim rctxmin As EDistance
    Dim rctymin As EDistance
    Dim rctxmax As EDistance
    Dim rctymax As EDistance
    ''' <summary>
    ''' Bed width and height, written only through the write-only properties below.
    ''' SetGumSymbolLocation pushes pads half of each outside the panel, and CreateInnGumSYmbol
    ''' sizes its apertures from the smaller one.
    ''' </summary>
    Dim _bedw As EDistance
    Dim _bedh As EDistance

    ''' <summary>
    ''' One pad position for CreateInnGumSYmbol. The side label is only ever tested for an
    ''' underscore: labels with one mark the pairs placed beyond the panel's longer edges (top and
    ''' bottom for a square), the others the single pads beyond the shorter edges.
    ''' </summary>
    Private Class Struct_GumLoc
        Property side As String
        Property locX As Double
        Property locY As Double
    End Class

    ''' <summary>
    ''' Sets the global unit value to iunit before building the four EDistance bounds and leaves it
    ''' at that value. The placement methods later restore whatever value is current when they
    ''' start, so this call also fixes what they restore.
    ''' </summary>
    Public Sub SetPanelSize(iunit As Integer, xmin As Double, ymin As Double, xmax As Double, ymax As Double)
        Globals.GCBUNITS = iunit
        rctxmin = New EDistance(xmin)
        rctymin = New EDistance(ymin)
        rctxmax = New EDistance(xmax)
        rctymax = New EDistance(ymax)
    End Sub
    ''' <summary>
    ''' There is no getter; CreateInnGumSYmbol and SetGumSymbolLocation read the stored field, so it
    ''' must be set before either runs.
    ''' </summary>
    Public WriteOnly Property BedWidth As Single
        Set(w As Single)
            _bedw = New EDistance(w)

        End Set
    End Property
    ''' <summary>
    ''' Half of this height is the vertical gap between the panel edge and the pads placed above and
    ''' below it.
    ''' </summary>
    Public WriteOnly Property BedHeight As Single
        Set(h As Single)
            _bedh = New EDistance(h)

        End Set
    End Property
    ''' <summary>
    ''' Adds one aperture to the tool list of the group's first data layer and places eight pads
    ''' with it, two beyond each panel edge at distance Y8mm_Dis. Along each edge the pads are inset
    ''' from both corners, by 40 on the longer edges and 30 on the shorter. Example: a tall panel x
    ''' 0..300, y 0..500 gets bottom pads at (30, −1.854) and (270, −1.854) and left pads at
    ''' (−1.854, 40) and (−1.854, 460).
    ''' </summary>
    Public Sub CreateOutMaskHalfFDC(slg As String, IsOutLayer As Boolean)
        Dim LG As New ELayerGroup
        Dim DL As EDatalayer
        Dim apers As New EALists
        Dim aper As EAList
        Dim gcb As Long = Globals.GCBUNITS
        ' Offsets and aperture sizes below are given with the unit value at 1; the caller's value
        ' is put back at the end.
        Globals.GCBUNITS = 1
        Dim yDis, xDis, Y8mm_Dis As Double
        '前後
        xDis = 30
        '左右
        yDis = 40
        Y8mm_Dis = 1.854

        LG.Text = slg
        DL = LG(1)
        aper = apers(DL.ToolListNum)
        ' After the add, the new aperture is addressed at index NApers, the end of the list, and
        ' is then made the layer's pad aperture.
        aper.AddAper(aper.NApers)
        ' Outer layers get an octagon of 5 when the layer has the GCB_PWRGND polarity and a round
        ' of 2.5 otherwise; any other layer gets a round of 1.
        If IsOutLayer = True Then
            If DL.Polarity = GCB_LAYER_POLARITY.GCB_PWRGND Then
                aper(aper.NApers).SetNonCustom(GCB_APER_TYPE.GCB_OCTAGON, 5, 5)
            Else
                aper(aper.NApers).SetNonCustom(GCB_APER_TYPE.GCB_ROUND, 2.5, 2.5)
            End If
        Else
            aper(aper.NApers).SetNonCustom(GCB_APER_TYPE.GCB_ROUND, 1, 1)
        End If

        DL.PadAperNum = aper.NApers
        DL.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_WORKANDDONTCARE
        If rctymax.Value - rctymin.Value > rctxmax.Value - rctxmin.Value Then
            '類比TOP When Reflow Orient = vertical
            Dim yCoor As Double = xDis
            DL.CreatePad(New EDistance(rctxmin.Value + yCoor), New EDistance(rctymin.Value - Y8mm_Dis), 0)
            DL.CreatePad(New EDistance(rctxmax.Value - yCoor), New EDistance(rctymin.Value - Y8mm_Dis), 0)
            DL.CreatePad(New EDistance(rctxmin.Value + yCoor), New EDistance(rctymax.Value + Y8mm_Dis), 0)
            DL.CreatePad(New EDistance(rctxmax.Value - yCoor), New EDistance(rctymax.Value + Y8mm_Dis), 0)

            ' The same variable is reused as the inset for the left and right pads, so in this
            ' branch the 40 applies along the y span.
            yCoor = yDis
            DL.CreatePad(New EDistance(rctxmin.Value - Y8mm_Dis), New EDistance(rctymin.Value + yCoor), 0)
            DL.CreatePad(New EDistance(rctxmin.Value - Y8mm_Dis), New EDistance(rctymax.Value - yCoor), 0)
            DL.CreatePad(New EDistance(rctxmax.Value + Y8mm_Dis), New EDistance(rctymin.Value + yCoor), 0)
            DL.CreatePad(New EDistance(rctxmax.Value + Y8mm_Dis), New EDistance(rctymax.Value - yCoor), 0)
        Else
            '類比TOP When Reflow Orient = Horizontal
            Dim yCoor As Double = yDis
            DL.CreatePad(New EDistance(rctxmin.Value + yCoor), New EDistance(rctymin.Value - Y8mm_Dis), 0)
            DL.CreatePad(New EDistance(rctxmax.Value - yCoor), New EDistance(rctymin.Value - Y8mm_Dis), 0)
            DL.CreatePad(New EDistance(rctxmin.Value + yCoor), New EDistance(rctymax.Value + Y8mm_Dis), 0)
            DL.CreatePad(New EDistance(rctxmax.Value - yCoor), New EDistance(rctymax.Value + Y8mm_Dis), 0)

            ' Roles swap in this branch: 40 was the inset along x above, and 30 is now the inset
            ' along y for the left and right pads.
            yCoor = xDis
            DL.CreatePad(New EDistance(rctxmin.Value - Y8mm_Dis), New EDistance(rctymin.Value + yCoor), 0)
            DL.CreatePad(New EDistance(rctxmin.Value - Y8mm_Dis), New EDistance(rctymax.Value - yCoor), 0)
            DL.CreatePad(New EDistance(rctxmax.Value + Y8mm_Dis), New EDistance(rctymin.Value + yCoor), 0)
            DL.CreatePad(New EDistance(rctxmax.Value + Y8mm_Dis), New EDistance(rctymax.Value - yCoor), 0)

        End If

        Globals.GCBUNITS = gcb
    End Sub
    ''' <summary>
    ''' Copies every pad on the PNL-PIN data layer of the first top-side signal layer whose aperture
    ''' is round with first dimension exactly 8 into layer group slgmask, at zero offset. The name
    ''' match is case-sensitive here, unlike CreateInnGumSYmbol, which upper-cases names.
    ''' </summary>
    Public Sub Copy8mmPadFromOutLayer(slgmask As String)
        Dim gcb As Integer = Globals.GCBUNITS
        Dim pLyrs As New EPhysicalLayers
        Dim pLyr As EPhysicalLayer
        Dim dl As EDatalayer
        Dim apers As New EALists
        Dim aper As EAList
        Dim i, j As Integer
        Dim pL As EPadList

        ' Clears all marks first so that the copy below takes only the pads marked in this method.
        Gf.Unmark()
        Globals.GCBUNITS = 1
        For i = 1 To pLyrs.NLayers
            pLyr = pLyrs(i)
            If pLyr.LayerType <> GCB_PHYSLAYER_TYPE.GCB_SIGNAL OrElse pLyr.Side <> GCB_PHYSLAYER_SIDE.GCB_TOP Then
                Continue For

            End If

            ' Data layers are searched from the highest index down, and only the first PNL-PIN
            ' found is used.
            For j = pLyr.NDataLayers To 1 Step -1
                If pLyr.GetNthDataLayer(j).Name <> "PNL-PIN" Then
                    Continue For
                End If

                dl = pLyr.GetNthDataLayer(j)
                ' The layer is in work status only while its pads are scanned and copied, and is
                ' set back to DONTCARE afterwards.
                dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_WORKANDDONTCARE
                aper = apers(dl.ToolListNum)
                pL = dl.CreatePadList
                ' Walks each pad of the layer; the aperture looked up by the pad's tool number
                ' decides whether it is marked.
                Do While pL.Next
                    If aper(pL.PadToolNum).Type = GCB_APER_TYPE.GCB_ROUND AndAlso aper(pL.PadToolNum).Dim1 = 8 Then
                        pL.IsMarked = True
                    End If
                Loop

                ' Nothing is copied when no pad matched. After the insert the marks are cleared
                ' again, so later selections start empty.
                If Gf.GCBNumMarkedPartsAndPads > 0 Then
                    Gf.CopyToBuffer()
                    Gf.InsertBufferTo(slgmask, True, New EDistance(0), New EDistance(0), False, False, False)
                    Gf.Unmark()
                End If
                dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_DONTCARE
                Exit For

            Next j

            ' Reached after the first layer that passed the type and side test, whether or not it
            ' had a PNL-PIN layer, so later top signal layers are never examined.
            Exit For
        Next i
        Globals.GCBUNITS = gcb
    End Sub

#Region "InnGumSymbol.Begin"
    ''' <summary>
    ''' Puts a rectangular pad at each of the twelve positions from SetGumSymbolLocation on every
    ''' PNL-COMP and PNL-PIN data layer of each bottom-side signal layer. Pins use (minval, 20) or
    ''' (20, minval) and components (minval+10, 30) or (30, minval+10). Pads beyond the left and
    ''' right panel edges always get the form with minval first, and pads beyond the top and bottom
    ''' the form with minval second.
    ''' </summary>
    Public Sub CreateInnGumSYmbol()
        Dim gcbunits As Integer = Globals.GCBUNITS

        Dim pLyrs As New EPhysicalLayers
        Dim pLyr As EPhysicalLayer
        Dim dl As EDatalayer
        Dim apers As New EALists
        Dim aper As EAList
        Dim i, j As Integer
        Dim minval As Double
        Dim bedMin As Double

        Dim STLst As New List(Of Struct_GumLoc)
        Globals.GCBUNITS = 1
        If _bedw.Value < _bedh.Value Then
            bedMin = _bedw.Value
        Else
            bedMin = _bedh.Value
        End If


        ' minval is 8 when the bed's smaller side exceeds 18. Otherwise it is the smaller side
        ' less 10, rounded by CInt (half to even) and raised to at least 5, so it always lies in
        ' 5..8. Example: 16 gives 6, 16.5 gives 6, and 12 gives 2, which is raised to 5.
        If bedMin > 18 Then
            minval = 8
        Else
            minval = CInt(bedMin - 10)
            If minval < 5 Then
                minval = 5
            End If
        End If

        ' Zero means not yet added; the check before the additions tests only compWideAperNum, the
        ' last of the four to be set.
        Dim compTallAperNum As Integer = 0
        Dim pinTallAperNum As Integer = 0
        Dim pinWideAperNum As Integer = 0
        Dim compWideAperNum As Integer = 0


        ' Positions depend only on the panel and bed fields, so they are built once and reused for
        ' every layer.
        SetGumSymbolLocation(STLst)
        For i = 1 To pLyrs.NLayers
            pLyr = pLyrs(i)
            If pLyr.LayerType <> GCB_PHYSLAYER_TYPE.GCB_SIGNAL OrElse pLyr.Side <> GCB_PHYSLAYER_SIDE.GCB_BOTTOM Then
                Continue For
            End If

            For j = pLyr.NDataLayers To 1 Step -1
                dl = pLyr.GetNthDataLayer(j)
                aper = apers(dl.ToolListNum)
                ' The four apertures are added once, on the first PNL-COMP or PNL-PIN layer met
                ' (data layers are walked from the highest index down, so either may come first).
                ' Their indices are reused for every later bottom layer.
                If compWideAperNum = 0 AndAlso (UCase(dl.Name) = "PNL-COMP" OrElse UCase(dl.Name) = "PNL-PIN") Then
                    aper.AddAper(aper.NApers)
                    aper(aper.NApers).SetNonCustom(GCB_APER_TYPE.GCB_RECT, minval, 20)
                    pinTallAperNum = aper.NApers

                    aper.AddAper(aper.NApers)
                    aper(aper.NApers).SetNonCustom(GCB_APER_TYPE.GCB_RECT, 20, minval)
                    pinWideAperNum = aper.NApers
                    aper.AddAper(aper.NApers)
                    aper(aper.NApers).SetNonCustom(GCB_APER_TYPE.GCB_RECT, minval + 10, 30)
                    compTallAperNum = aper.NApers
                    aper.AddAper(aper.NApers)
                    aper(aper.NApers).SetNonCustom(GCB_APER_TYPE.GCB_RECT, 30, minval + 10)
                    compWideAperNum = aper.NApers
                End If
                ' Upper-casing lets the names match regardless of case; other data layers are left
                ' untouched.
                Select Case UCase(dl.Name)
                    Case "PNL-COMP"
                        ' Each layer is set to WORKANDDONTCARE only while its pads are created,
                        ' and set back to DONTCARE afterwards.
                        dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_WORKANDDONTCARE

                        For Each myStruct As Struct_GumLoc In STLst
                            ' An underscore label is a pad beyond the left or right edge on a tall
                            ' panel and beyond the top or bottom on a wide one. The aperture
                            ' choice therefore flips between the two branches.
                            If rctymax.Value - rctymin.Value > rctxmax.Value - rctxmin.Value Then

                                If InStr(myStruct.side, "_") > 0 Then
                                    dl.PadAperNum = compTallAperNum
                                Else
                                    dl.PadAperNum = compWideAperNum

                                End If

                            ElseIf InStr(myStruct.side, "_") > 0 Then
                                dl.PadAperNum = compWideAperNum

                            Else
                                dl.PadAperNum = compTallAperNum

                            End If

                            ' The pad takes whichever aperture was just set as the layer's pad
                            ' aperture.
                            dl.CreatePad(New EDistance(myStruct.locX), New EDistance(myStruct.locY), 0)

                        Next

                        dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_DONTCARE
                    Case "PNL-PIN"
                        dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_WORKANDDONTCARE
                        For Each myStruct As Struct_GumLoc In STLst
                            ' Same selection as for PNL-COMP, with the smaller pin apertures.
                            If rctymax.Value - rctymin.Value > rctxmax.Value - rctxmin.Value Then

                                If InStr(myStruct.side, "_") > 0 Then
                                    dl.PadAperNum = pinTallAperNum

                                Else
                                    dl.PadAperNum = pinWideAperNum

                                End If
                            ElseIf InStr(myStruct.side, "_") > 0 Then
                                dl.PadAperNum = pinWideAperNum

                            Else
                                dl.PadAperNum = pinTallAperNum

                            End If

                            dl.CreatePad(New EDistance(myStruct.locX), New EDistance(myStruct.locY), 0)
                        Next

                        dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_DONTCARE

                End Select
            Next j

        Next i
        Globals.GCBUNITS = gcbunits
    End Sub
    ''' <summary>
    ''' Appends twelve positions to STLst: eight in four pairs beyond the longer edges and four
    ''' single ones beyond the shorter edges. Pads beyond the left and right edges sit half the bed
    ''' width outside them, and those above and below sit half the bed height outside. The list is
    ''' only appended to, so any entries it already holds are kept.
    ''' </summary>
    Private Sub SetGumSymbolLocation(ByRef STLst As List(Of Struct_GumLoc))
        Dim myST As Struct_GumLoc
        ' Spacing between the two pads of each pair, always stepped from the pair's first pad
        ' toward the panel's middle.
        Dim x_Dis As Double = 43
        Dim xCoor, ycoor As Double
        Dim LrxCoor As Double
        Dim edgeCoor As Double = _bedw.Value / 2
        Dim edgeCoory As Double = _bedh.Value / 2
        Dim Denominator As Double = 6.5
        ' Fraction of the span, measured from each end, used for the four single pads; the 6.5
        ' above divides the span instead.
        Dim Denominator_h As Double = 0.33

        If rctymax.Value - rctymin.Value > rctxmax.Value - rctxmin.Value Then
            '左下比較小
            'LeftDown
            myST = New Struct_GumLoc
            myST.side = "Left_Down1"
            myST.locX = rctxmin.Value - edgeCoor
            ' This divides the panel height, so the offset is a 6.5th of the height. With y 0..650
            ' the pads sit at 100 and 143, and the Up pair below at 550 and 507.
            ycoor = rctymin.Value + (rctymax.Value - rctymin.Value) / Denominator
            myST.locY = ycoor
            STLst.Add(myST)
            myST = New Struct_GumLoc
            myST.side = "Left_Down2"
            myST.locX = rctxmin.Value - edgeCoor
            myST.locY = ycoor + x_Dis
            STLst.Add(myST)

            '右下比較小
            'Right Down
            myST = New Struct_GumLoc
            myST.side = "Right_Down1"
            ' Right pads use the same heights as the left ones, so ycoor must not change before
            ' them.
            myST.locX = rctxmax.Value + edgeCoor
            myST.locY = ycoor
            STLst.Add(myST)
            myST = New Struct_GumLoc
            myST.side = "Right_Down2"
            myST.locX = rctxmax.Value + edgeCoor
            myST.locY = ycoor + x_Dis
            STLst.Add(myST)

            '左上比較小
            'Left Up 
            myST = New Struct_GumLoc
            myST.side = "Left_Up1"
            myST.locX = rctxmin.Value - edgeCoor
            ' ycoor is reused for the upper pairs, now measured down from ymax.
            ycoor = rctymax.Value - (rctymax.Value - rctymin.Value) / Denominator
            myST.locY = ycoor
            STLst.Add(myST)
            myST = New Struct_GumLoc
            myST.side = "Left_Up2"
            myST.locX = rctxmin.Value - edgeCoor
            myST.locY = ycoor - x_Dis
            STLst.Add(myST)

            '右上比較小
            'Right Up
            myST = New Struct_GumLoc
            myST.side = "Right_Up1"
            myST.locX = rctxmax.Value + edgeCoor
            myST.locY = ycoor
            STLst.Add(myST)
            myST = New Struct_GumLoc
            myST.side = "Right_Up2"
            myST.locX = rctxmax.Value + edgeCoor
            myST.locY = ycoor - x_Dis
            STLst.Add(myST)

            '類比左（TOP）Down
            myST = New Struct_GumLoc
            myST.side = "Down1"
            ' This scales the panel width. With x 0..300 the two pairs fall at 99 and 201.
            xCoor = rctxmin.Value + (rctxmax.Value - rctxmin.Value) * Denominator_h
            myST.locX = xCoor
            ' Example: with bed height 20 and y 0..500, the bottom pads sit at −10 and the top
            ' ones at 510.
            myST.locY = rctymin.Value - edgeCoory
            STLst.Add(myST)

            '類比左（TOP）Up
            myST = New Struct_GumLoc
            myST.side = "Up1"
            myST.locX = xCoor
            myST.locY = rctymax.Value + edgeCoory
            STLst.Add(myST)
            '類比右（TOP）Down
            myST = New Struct_GumLoc
            myST.side = "Down2"
            ' Mirrors the left single pads from xmax, so both sit the same fraction in from their
            ' ends.
            LrxCoor = rctxmax.Value - (rctxmax.Value - rctxmin.Value) * Denominator_h
            myST.locX = LrxCoor
            myST.locY = rctymin.Value - edgeCoory
            STLst.Add(myST)

            '類比右（TOP）Up
            myST = New Struct_GumLoc
            myST.side = "Up2"
            myST.locX = LrxCoor
            myST.locY = rctymax.Value + edgeCoory
            STLst.Add(myST)
        Else
            '左下比較小
            'LeftDown
            myST = New Struct_GumLoc
            myST.side = "Down_Left1"
            ' The same scaling of the panel width applies here. With x 0..650 the left pair sits at 100
            ' and 143 and the right pair at 550 and 507.
            xCoor = rctxmin.Value + (rctxmax.Value - rctxmin.Value) / Denominator
            ' Both lower pairs share this y, half the bed height below the panel.
            ycoor = rctymin.Value - edgeCoory

            myST.locX = xCoor
            myST.locY = ycoor
            STLst.Add(myST)
            myST = New Struct_GumLoc
            myST.side = "Down_Left2"
            myST.locX = xCoor + x_Dis
            myST.locY = ycoor
            STLst.Add(myST)

            '左上比較小
            'Left Up 
            myST = New Struct_GumLoc
            myST.side = "UP_Left1"

            ' The upper-left pair reuses the lower pair's xCoor and only moves y.
            ycoor = rctymax.Value + edgeCoory
            myST.locX = xCoor
            myST.locY = ycoor
            STLst.Add(myST)
            myST = New Struct_GumLoc
            myST.side = "UP_Left2"
            myST.locX = xCoor + x_Dis
            myST.locY = ycoor
            STLst.Add(myST)

            '右下比較小
            'Right Down
            myST = New Struct_GumLoc
            myST.side = "Down_Right1"
            ' xCoor is overwritten for the right pairs, measured in from xmax.
            xCoor = rctxmax.Value - (rctxmax.Value - rctxmin.Value) / Denominator

            ycoor = rctymin.Value - edgeCoory

            myST.locX = xCoor
            myST.locY = ycoor
            STLst.Add(myST)
            myST = New Struct_GumLoc
            myST.side = "Down_Right2"
            myST.locX = xCoor - x_Dis
            myST.locY = ycoor
            STLst.Add(myST)

            '右上比較小
            'Right Up
            myST = New Struct_GumLoc
            myST.side = "UP_Right1"
            myST.locX = xCoor
            ycoor = rctymax.Value + edgeCoory
            myST.locY = ycoor
            STLst.Add(myST)
            myST = New Struct_GumLoc
            myST.side = "UP_Right2"
            myST.locX = xCoor - x_Dis
            myST.locY = ycoor
            STLst.Add(myST)


            '類比左（TOP）Down去
            myST = New Struct_GumLoc
            myST.side = "Left1"
            ' Left1 and Right1 share this height, and Left2 and Right2 share the one measured down
            ' from ymax. Example: y 0..300 gives 99 and 201.
            ycoor = rctymin.Value + (rctymax.Value - rctymin.Value) * Denominator_h
            myST.locX = rctxmin.Value - edgeCoor
            myST.locY = ycoor
            STLst.Add(myST)

            '類比左（TOP）Up
            myST = New Struct_GumLoc
            myST.side = "Right1"
            myST.locX = rctxmax.Value + edgeCoor
            myST.locY = ycoor
            STLst.Add(myST)

            '類比右（TOP）Down
            myST = New Struct_GumLoc
            myST.side = "Left2"
            ycoor = rctymax.Value - (rctymax.Value - rctymin.Value) * Denominator_h
            myST.locX = rctxmin.Value - edgeCoor
            myST.locY = ycoor
            STLst.Add(myST)

            '類比右（TOP）Up
            myST = New Struct_GumLoc
            myST.side = "Right2"
            myST.locX = rctxmax.Value + edgeCoor
            myST.locY = ycoor

            STLst.Add(myST)
        End If
    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' 偵測多餘的呼叫

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

            End If

        End If
        Me.disposedValue = True
    End Sub

    ' Visual Basic 加入這段程式碼是為了正確實作可處置的模式。
    Sub Dispose() Implements IDisposable.Dispose
        ' 請不要變更這一行。請把清除程式碼放入上面的 Dispose(disposing As Boolean) 中。
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
