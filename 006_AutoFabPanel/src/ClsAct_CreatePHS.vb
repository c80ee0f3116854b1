' Act adds one pad tool to the layer named by RunLayer and places up to four pads around the
' panel, spaced by the dialog's distance. It tags every marked pad with AUTOPANEL = "PHS".
' RunLayer and DialogValue must be set before Act, because they supply the layer, units, hole
' size, distance and which pad pairs to place. In view mode a drill aperture is always added.
' Otherwise slayertype chooses between finding or inserting a drill in the rack ("drill"), a
' square aperture ("map"), or a shape set by layer polarity and pin type ("out").
Imports WeldeNor
Imports System.Math

Public Class ClsAct_CreatePHS

#Region " CLASS MEMBERS AND READ/WRITE PROPERTIES"

    ''' <summary>
    ''' Source of the unit, hole size, panel distance and up/down or left/right flags read by Act.
    ''' </summary>
    Private dlgvalue As New Struct_DialogValue_PhenSi

    Private _slg As String
    Private _iplno As Integer
    Private _bEng As Boolean

    Public WriteOnly Property RunLayer() As String
        Set(ByVal value As String)
            _slg = value
        End Set
    End Property

    Public WriteOnly Property PLno() As Integer
        Set(ByVal value As Integer)
            _iplno = value
        End Set
    End Property

    Public WriteOnly Property IsEng() As Boolean
        Set(ByVal value As Boolean)
            _bEng = value
        End Set
    End Property

    Public WriteOnly Property DialogValue() As Struct_DialogValue_PhenSi
        Set(ByVal value As Struct_DialogValue_PhenSi)
            dlgvalue = value
        End Set
    End Property

#End Region


#Region "Public Method"
    Public Sub Act(ByVal bforview As Boolean, ByVal slayertype As String)

        Dim pcentGrp As New ELayerGroup
        Dim selGrp As New ELayerGroup
        Dim stdLayer As EDatalayer

        Dim aperLists As New EALists
        Dim aperList As EAList
        Dim pd As Integer
        Dim racks As New ERacks
        Dim rack As ERack

        Dim toolNum As Integer
        Dim result As Integer
        Dim i As Integer
        Dim holeDiam, tmp1, tmp2 As New EDistance

        ' In view mode editing is first switched off on all layers, so only stdLayer, switched on
        ' below, receives pads.
        If bforview Then
            selGrp.Text = "all"
            selGrp.SetEditStatus(0)
        End If

        pcentGrp.Text = _slg

        stdLayer = pcentGrp(1)

        toolNum = stdLayer.ToolListNum

        ' Every hole size is interpreted in the dialog's unit unless a branch switches GCBUNITS to
        ' inches.
        GCBUNITS = dlgvalue.Unit
        If bforview Then
            aperList = aperLists.Item(toolNum)
            aperList.AddAper(aperList.NApers)
            aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_DRILL, dlgvalue.HoleSize, dlgvalue.HoleSize)
            result = aperList.NApers
        Else

            ' An unrecognised slayertype leaves result at 0, and that value is then set as
            ' PadAperNum.
            Select Case slayertype
                Case "drill"

                    rack = racks.Item(toolNum)
                    holeDiam.Value = dlgvalue.HoleSize

                    ' An exact diameter match reuses the existing drill index.
                    For i = 1 To rack.NDrills
                        If rack.Item(i).Diam.Value = dlgvalue.HoleSize Then
                            result = i
                            Exit For
                        End If
                    Next

                    ' pd starts the search at 2 when the first drill's Spindle is 1, so nothing is
                    ' inserted ahead of that first drill. AddDrill(i - 1) makes the new drill item
                    ' i, placed before the first larger one. For example, diameters 0.5, 1.0, 2.0
                    ' with hole 1.5 and pd 1 give result 3.
                    If result = 0 And rack.NDrills > 0 Then
                        '먼저  h값보다 크면  drill 갯수 추가
                        If rack.Item(1).Spindle = 1 Then
                            pd = 2
                        Else
                            pd = 1
                        End If

                        If pd <= rack.NDrills Then
                            For i = pd To rack.NDrills

                                If rack.Item(i).Diam.Value > dlgvalue.HoleSize Then

                                    rack.AddDrill(i - 1)
                                    rack.Item(i).Diam = holeDiam
                                    rack.Item(i).IsPlated = False
                                    rack.Item(i).Spindle = 1
                                    rack.Item(i).Feed = holeDiam
                                    result = i
                                    Exit For
                                End If
                            Next
                        End If

                    End If

                    ' This runs when no larger drill is found or the rack is empty. The drill is
                    ' appended, the rack is sorted, and the new drill's index is found again by
                    ' diameter.
                    If result = 0 Then
                        For i = 1 To rack.NDrills
                            rack.Item(i).TCode = i + 1
                        Next
                        rack.AddDrill(rack.NDrills)
                        rack.Item(rack.NDrills).Diam = holeDiam
                        rack.Item(rack.NDrills).Spindle = 1
                        rack.Item(rack.NDrills).Feed = holeDiam
                        rack.Sort()
                        result = rack.NDrills
                        For i = 1 To rack.NDrills
                            If rack.Item(i).Diam.Value = dlgvalue.HoleSize Then
                                result = i
                                Exit For
                            End If
                        Next
                    End If


                    ' Tool codes are renumbered 1..NDrills so they follow rack order after an
                    ' insert or sort.
                    For i = 1 To rack.NDrills
                        rack.Item(i).TCode = i
                    Next

                Case "map"
                    aperList = aperLists.Item(stdLayer.ToolListNum)
                    aperList.AddAper(aperList.NApers)
                    ' The square is HoleSize by 80% of HoleSize; for example, 2 gives 2 × 1.6.
                    aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_SQUARE, dlgvalue.HoleSize, dlgvalue.HoleSize - (dlgvalue.HoleSize * 0.2))
                    result = aperList.NApers

                Case "out"
                    aperList = aperLists.Item(stdLayer.ToolListNum)

                    aperList.AddAper(aperList.NApers)

                    ' Only pinType(1) is read. Negative layers get larger or oval shapes, for
                    ' example HoleSize 2 in case 1 gives a 2.8 drill, while positive layers mostly
                    ' get plain drills or squares.
                    If stdLayer.Polarity = GCB_LAYER_POLARITY.gPOLARITY_NEGATIVE Then

                        Select Case DLGV_PinOut.pinType(1)

                            Case 0
                                GCBUNITS = dlgvalue.Unit
                                aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_SQUARE, _
                                                                            dlgvalue.HoleSize + (dlgvalue.HoleSize * 0.2), dlgvalue.HoleSize)
                            Case 1
                                GCBUNITS = dlgvalue.Unit
                                aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_DRILL, _
                                                                            dlgvalue.HoleSize + (dlgvalue.HoleSize * 0.4), dlgvalue.HoleSize + (dlgvalue.HoleSize * 0.4))
                            Case 2

                                GCBUNITS = dlgvalue.Unit
                                aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_OVAL, _
                                                                            dlgvalue.HoleSize + (dlgvalue.HoleSize * 0.4), dlgvalue.HoleSize + (dlgvalue.HoleSize * 0.4))
                            Case 3, 4
                                GCBUNITS = dlgvalue.Unit
                                aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_DRILL, _
                                                                            dlgvalue.HoleSize, dlgvalue.HoleSize)

                                ' Dim1 is read after GCBUNITS becomes inches, so the added 4 (or 6
                                ' and 5 below) is taken in inches while the base size used dialog
                                ' units.
                                GCBUNITS = GCB_UNITS.gUNITS_INCHES
                                aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_DRILL, _
                                                                            aperList.Item(aperList.NApers).Dim1 + 4, aperList.Item(aperList.NApers).Dim1 + 4)

                        End Select
                    Else

                        Select Case DLGV_PinOut.pinType(1)

                            Case 0
                                GCBUNITS = dlgvalue.Unit
                                aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_DRILL, _
                                                                            dlgvalue.HoleSize, dlgvalue.HoleSize)
                            Case 1, 2
                                GCBUNITS = dlgvalue.Unit
                                aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_SQUARE, _
                                                                            dlgvalue.HoleSize + (dlgvalue.HoleSize * 0.2), dlgvalue.HoleSize)

                            Case 3, 4

                                GCBUNITS = dlgvalue.Unit
                                aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_DRILL, _
                                                                            dlgvalue.HoleSize, dlgvalue.HoleSize)

                                GCBUNITS = GCB_UNITS.gUNITS_INCHES
                                aperList.Item(aperList.NApers).SetNonCustom(GCB_APER_TYPE.gTYPE_SQUARE, _
                                                                            aperList.Item(aperList.NApers).Dim1 + 6, aperList.Item(aperList.NApers).Dim1 + 5)

                        End Select

                    End If

                    result = aperList.NApers


            End Select

        End If

        stdLayer.EditStatus = GCB_LAYER_EDIT_STATUS.gEDIT_ON

        stdLayer.PadAperNum = result

        ' Restores dialog units, since the "out" branch may have left GCBUNITS in inches before
        ' the positions are computed.
        GCBUNITS = dlgvalue.Unit
        ' Up and down pads sit at mid-width, and left and right pads at mid-height, each
        ' Dist2Panel outside the panel. With px = 100, py = 50 and distance 5, the pads are
        ' (50,55), (50,-5), (-5,25) and (105,25).
        If dlgvalue.bRunUpdDown Then

            tmp1.Value = DLGV_JobInfo.px.Value / 2
            'Up
            tmp2.Value = DLGV_JobInfo.py.Value + dlgvalue.Dist2Panel

            Call stdLayer.CreatePad(tmp1, tmp2, 0)

            'down
            tmp2.Value = -dlgvalue.Dist2Panel

            Call stdLayer.CreatePad(tmp1, tmp2, 0)

        End If

        If dlgvalue.bRunLeftRight Then
            ' left 
            tmp1.Value = -dlgvalue.Dist2Panel

            tmp2.Value = DLGV_JobInfo.py.Value / 2

            Call stdLayer.CreatePad(tmp1, tmp2, 0)

            ' right 
            tmp1.Value = DLGV_JobInfo.px.Value + dlgvalue.Dist2Panel
            Call stdLayer.CreatePad(tmp1, tmp2, 0)
        End If

        ' Pads just created are still marked; tagging them clears the mark, so only the new pads
        ' get the attribute.
        Dim pAttrList As EPadList = stdLayer.CreatePadList


        While pAttrList.Next
            If pAttrList.IsMarked Then
                pAttrList.AddPointAttributes()
                pAttrList.SetPointUserAttribute("AUTOPANEL", "PHS")
                pAttrList.IsMarked = False

            End If

        End While

    End Sub

#End Region


End Class
