' Gathers helpers for the panel scripts: checking TextBox input against MyValueType codes with
' message boxes, plane geometry in degrees, and WeldeNor layer work such as bounding marked items,
' listing editable layers, copying with an offset and measuring area. CheckTextBox is the entry
' point for input checks and hands numbers on to CheckNumValueIsValid for the range limit. Several
' methods read or briefly change WeldeNor.Globals.GCBUNITS, the shared unit setting, and
' CheckNumValueIsValid puts it back before returning. The geometry functions only compute from
' their arguments and share no state with the layer methods.
Imports System.Windows.Forms
Imports WeldeNor

Public Class Cls_ScriptTools
    Implements IDisposable

    ''' <summary>
    ''' Returns MyValueType.Pass, ErrValue or Empty. Empty text yields Pass when ballowempty is set,
    ''' otherwise Empty after a prompt; an unknown RequiredType yields Pass. Failed type checks move
    ''' focus back to the box.
    ''' </summary>
    Public Function CheckTextBox(ByRef mytxt As TextBox, ByVal RequiredType As Integer, _
                                 ByVal ballowempty As Boolean, ByVal ballowminus As Boolean, _
                                 ByVal sdefaultvalue As String, _
                                 ByVal smsg As String) As Integer
        Dim inum As Integer = 0
        If mytxt.Text <> "" Then
            Select Case RequiredType
                Case MyValueType.Iinteger
                    ' IsNumeric accepts decimals, so "1.5" gets past here but fails
                    ' Integer.TryParse and receives the whole-number message with ErrValue.
                    If IsNumeric(mytxt.Text) Then
                        If Integer.TryParse(mytxt.Text, inum) = False Then
                            MsgBox("無效的數據 - " & smsg & vbCrLf & "請輸入整數 ", MsgBoxStyle.Information, "Script Message")
                            mytxt.Focus()
                            CheckTextBox = MyValueType.ErrValue
                        Else
                            ' The text goes where a Double is expected and relies on implicit
                            ' conversion, which is reached only after IsNumeric has accepted it.
                            If CheckNumValueIsValid(mytxt.Text) = False Then
                                CheckTextBox = MyValueType.ErrValue
                            Else
                                CheckTextBox = MyValueType.Pass
                            End If
                        End If
                    Else
                        MsgBox("無效的數據 - " & smsg, MsgBoxStyle.Exclamation, "Script Message")
                        mytxt.Focus()
                        CheckTextBox = MyValueType.ErrValue
                    End If
                Case MyValueType.Ddouble
                    If IsNumeric(mytxt.Text) Then
                        If CheckNumValueIsValid(mytxt.Text) = False Then
                            CheckTextBox = MyValueType.ErrValue
                        Else
                            CheckTextBox = MyValueType.Pass
                        End If
                    Else
                        MsgBox("無效的數據 - " & smsg, MsgBoxStyle.Exclamation, "Script Message")
                        mytxt.Focus()
                        CheckTextBox = MyValueType.ErrValue
                    End If
                Case MyValueType.Ddate
                    If IsDate(mytxt.Text) Then
                        CheckTextBox = MyValueType.Pass
                    Else
                        MsgBox("無效的數據 - " & smsg & vbCrLf & "請輸入日期", MsgBoxStyle.Exclamation, "Script Message")
                        mytxt.Focus()
                        CheckTextBox = MyValueType.ErrValue
                    End If
                Case MyValueType.Sstring
                    ' With b fixed at True the test reads "looks like a date or a number", so "12"
                    ' is rejected as not a string while "abc" passes.
                    Dim b As Boolean = True
                    If b = IsDate(mytxt.Text) OrElse b = IsNumeric(mytxt.Text) Then
                        MsgBox("無效的數據 - " & smsg & vbCrLf & "請輸入字串", MsgBoxStyle.Information, "Script Message")
                        mytxt.Focus()
                        CheckTextBox = MyValueType.ErrValue
                    Else
                        CheckTextBox = MyValueType.Pass
                    End If

                Case Else
                    CheckTextBox = MyValueType.Pass
            End Select
            Exit Function
        Else
            If ballowempty Then
                CheckTextBox = MyValueType.Pass
                Exit Function
            Else
                MsgBox("請輸入數據 - " & smsg & " !", MsgBoxStyle.Information, "Script Message")
                CheckTextBox = MyValueType.Empty
                Exit Function
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns False with a message when dvalue lies outside plus or minus edist.Value. GCBUNITS is
    ''' 0 only while the limit is assigned, and it is restored before edist.Value is read and before
    ''' the message formats the unit from tunit, so that order must stay.
    ''' </summary>
    Public Function CheckNumValueIsValid(ByVal dvalue As Double) As Boolean
        Dim tunit As Integer = WeldeNor.Globals.GCBUNITS
        Dim edist As New EDistance
        WeldeNor.Globals.GCBUNITS = 0
        edist.Value = 81
        WeldeNor.Globals.GCBUNITS = tunit
        If dvalue > edist.Value Or dvalue < -edist.Value Then
            MsgBox("數據「" & dvalue & WeldeNor.Gf.GetUnitString(tunit) & "」 已經超出軟體極限 !", MsgBoxStyle.Question, "Script Message")
            CheckNumValueIsValid = False
        Else
            CheckNumValueIsValid = True
        End If
    End Function

    ''' <summary>
    ''' Straight-line distance between the two points, e.g. (0,0) to (3,4) gives 5.
    ''' </summary>
    Public Function getleng(ByVal xfrom As Double, ByVal yfrom As Double, _
                                  ByVal xto As Double, ByVal yto As Double) As Double
        Dim dleng As Double
        dleng = Math.Sqrt((yto - yfrom) * (yto - yfrom) + (xto - xfrom) * (xto - xfrom))
        getleng = dleng
    End Function

    ''' <summary>
    ''' Direction from the first point to the second in degrees within 0 to 360, with 0 along +X and
    ''' 90 along +Y. Axis-aligned cases are set directly so nothing divides by zero; identical
    ''' points give 270 because yto &gt; yfrom is false.
    ''' </summary>
    Public Function getangle(ByVal xfrom As Double, ByVal yfrom As Double, _
                                  ByVal xto As Double, ByVal yto As Double) As Double
        Dim dangle As Double
        If xfrom = xto Then
            If yto > yfrom Then
                dangle = 90
            Else
                dangle = 270
            End If
        Else
            If yfrom = yto Then
                If xto > xfrom Then
                    dangle = 0
                Else
                    dangle = 180
                End If
            Else
                ' Atan only spans -90 to 90, so the quadrant is rebuilt from the signs: (0,0) to
                ' (-1,1) gives -45, abs 45, then 180 - 45 = 135.
                dangle = Math.Atan((yto - yfrom) / (xto - xfrom)) * (180 / Math.PI)
                If yto > yfrom And xto > xfrom Then
                    dangle = 0 + Math.Abs(dangle)
                ElseIf yto > yfrom And xto < xfrom Then
                    dangle = 180 - Math.Abs(dangle)
                ElseIf yto < yfrom And xto < xfrom Then
                    dangle = 180 + Math.Abs(dangle)
                ElseIf yto < yfrom And xto > xfrom Then
                    dangle = 360 - Math.Abs(dangle)
                End If
            End If
        End If
        getangle = dangle
    End Function

    ''' <summary>
    ''' Grows a bounding box over marked pads and traces in every layer of group slg and writes it
    ''' into rct. Returns False only when the group is empty; if nothing is marked it still returns
    ''' True with the sentinels, xMin 999999 above xMax -999999, so an inverted box means nothing
    ''' was marked.
    ''' </summary>
    Public Function GetMarkedSize(ByVal slg As String, ByRef rct As ERect) As Boolean
        Dim glay As ELayerGroup = New ELayerGroup()
        Dim gpad As EPadList = New EPadList()
        Dim gtrace As ETraceList = New ETraceList()
        Dim rctsize As ERect = New ERect()
        Dim ilayer As Integer = 0
        Dim dxmin As Double = 999999
        Dim dymin As Double = 999999
        Dim dxmax As Double = -999999
        Dim dymax As Double = -999999
        glay.Text = slg
        If glay.Count = 0 Then
            GetMarkedSize = False
            Exit Function
        End If

        Dim dlay As EDatalayer
        For ilayer = 1 To glay.Count
            dlay = glay(ilayer)
            gpad = dlay.CreatePadList
            Do While gpad.Next
                If gpad.IsMarked Then
                    rctsize = gpad.GetPadExtents()

                    If rctsize.xMin < dxmin Then dxmin = rctsize.xMin
                    If rctsize.yMin < dymin Then dymin = rctsize.yMin
                    If rctsize.xMax > dxmax Then dxmax = rctsize.xMax
                    If rctsize.yMax > dymax Then dymax = rctsize.yMax
                End If
            Loop
            gtrace = dlay.CreateTraceList()
            Do While gtrace.Next
                If gtrace.IsMarked Then
                    rctsize = gtrace.GetTraceExtents()

                    If rctsize.xMin < dxmin Then dxmin = rctsize.xMin
                    If rctsize.yMin < dymin Then dymin = rctsize.yMin
                    If rctsize.xMax > dxmax Then dxmax = rctsize.xMax
                    If rctsize.yMax > dymax Then dymax = rctsize.yMax
                End If
            Loop
        Next

        rct.xMin = dxmin
        rct.yMin = dymin
        rct.xMax = dxmax
        rct.yMax = dymax
        GetMarkedSize = True
    End Function

    Public Function GetAnglePoint(ByVal locx As Double, ByVal locy As Double, ByVal dangle As Double, ByVal dleng As Double) As DPoint
        Dim dcos As Double
        Dim dsin As Double
        Dim p As New DPoint

        ' Cos and sin are rounded to 8 decimals through Format so near-zero results such as cos
        ' 90°, about 6e-17, become exactly 0; e.g. (0,0) at 90° with length 10 gives (0,10).
        dcos = Math.Cos(dangle / (180 / Math.PI))
        dcos = Format(dcos, "0.00000000")
        dsin = Math.Sin(dangle / (180 / Math.PI))
        dsin = Format(dsin, "0.00000000")
        p.x = locx + (dleng * dcos)
        p.y = locy + (dleng * dsin)
        Return p
    End Function

    ''' <summary>
    ''' Intersects the infinite lines through points 1-2 and 3-4 and returns point 1 plus u times
    ''' (point 2 - point 1); nothing keeps u inside 0..1. Example: (0,0)-(2,2) with (0,2)-(2,0)
    ''' gives uNum -4, uDenom -8, u 0.5, result (1,1).
    ''' </summary>
    Public Function GetIntersectPoint(ByVal dx1 As Double, ByVal dy1 As Double, _
                                       ByVal dx2 As Double, ByVal dy2 As Double, _
                                       ByVal dx3 As Double, ByVal dy3 As Double, _
                                       ByVal dx4 As Double, ByVal dy4 As Double) As DPoint
        Dim uNum As Double
        Dim vNum As Double
        Dim uDenom As Double
        Dim vDenom As Double
        Dim cor As DPoint = New DPoint()

        uNum = (dy1 - dy3) * (dx4 - dx3) - (dx1 - dx3) * (dy4 - dy3)
        uDenom = (dx2 - dx1) * (dy4 - dy3) - (dy2 - dy1) * (dx4 - dx3)

        vNum = (dy1 - dy3) * (dx2 - dx1) - (dx1 - dx3) * (dy2 - dy1)
        vDenom = (dx2 - dx1) * (dy4 - dy3) - (dy2 - dy1) * (dx4 - dx3)

        ' When numerator and denominator are both 0, as for overlapping lines, the denominator
        ' becomes 0.01 so u is 0 and the result is point 1.
        If uNum = 0 And uDenom = 0 Then uNum = 0 : uDenom = 0.01
        If vNum = 0 And vDenom = 0 Then vNum = 0 : vDenom = 0.01

        uNum = CDbl(uNum)
        uDenom = CDbl(uDenom)
        vNum = CDbl(vNum)
        vDenom = CDbl(vDenom)

        Dim u As Double = uNum / uDenom
        Dim v As Double = vNum / vDenom

        cor.x = CDbl(dx1) + u * (dx2 - dx1)
        cor.y = CDbl(dy1) + u * (dy2 - dy1)
        GetIntersectPoint = cor
    End Function

    ''' <summary>
    ''' Builds a comma list of editable layers: a physical layer whose data layers are all editable
    ''' appears as "P" plus its number, otherwise its editable data layers appear by LayerGroupText.
    ''' Empty input or "all" selects the "editable" group, but the group only decides the early
    ''' empty return, since the loop walks every physical layer. E.g. P2 with three data layers all
    ''' editable adds "P2"; two of three editable, named A and B, add "A,B".
    ''' </summary>
    Public Function GetEditLayerString(ByVal stargetLG As String, _
                                       ByVal bListOutline As Boolean, _
                                       ByVal bJustOnlyFirstLayerInPL As Boolean) As String
        Dim totalLayer As String = ""
        Dim startLayer As String = ""
        Dim dOrgLayers As EPhysicalLayers = New EPhysicalLayers
        Dim theOrgLayer As EPhysicalLayer = New EPhysicalLayer
        Dim theDataLayer As EDatalayer
        Dim PlNo As Integer, DLNo As Integer
        Dim countEditLayer As Integer, countEditLayerInPL As Integer
        Dim glayer As ELayerGroup = New ELayerGroup()

        If stargetLG = "" Or LCase(stargetLG) = "all" Then
            glayer.Text = "editable"
        Else
            glayer.Text = stargetLG
        End If

        If glayer.Count = 0 Then
            GetEditLayerString = ""
            Exit Function
        End If

        If dOrgLayers.NLayers = 0 Then
            GetEditLayerString = ""
            Exit Function
        End If
        For PlNo = 1 To dOrgLayers.NLayers

            theOrgLayer = dOrgLayers(PlNo)

            If theOrgLayer.LayerType = GCB_PHYSLAYER_TYPE.gcbOUTLINE And Not bListOutline Then Continue For

            countEditLayer = 0
            countEditLayerInPL = 0
            startLayer = ""

            If theOrgLayer.NDataLayers > 0 Then

                For DLNo = 1 To theOrgLayer.NDataLayers
                    theDataLayer = theOrgLayer.GetNthDataLayer(DLNo)

                    If theDataLayer.EditStatus = GCB_LAYER_EDIT_STATUS.gcbEDITABLE Then
                        countEditLayerInPL = countEditLayerInPL + 1

                        ' With bJustOnlyFirstLayerInPL the count stops at one, so only a physical
                        ' layer with exactly one data layer can still equal NDataLayers and be
                        ' listed as "Pn".
                        If bJustOnlyFirstLayerInPL Then If countEditLayerInPL > 1 Then Exit For

                        countEditLayer = countEditLayer + 1
                        startLayer = startLayer + "," & theDataLayer.LayerGroupText

                    End If
                Next

                If countEditLayer = theOrgLayer.NDataLayers Then
                    totalLayer = totalLayer + "," & "P" & CStr(PlNo)
                Else
                    Try
                        If startLayer <> "" Then
                            ' Drops the leading comma each entry was built with; the same trimming
                            ' at the end turns ",P1,A" into "P1,A".
                            totalLayer = totalLayer + "," & Right(startLayer, Len(startLayer) - 1)
                        End If
                    Catch ex4 As Exception
                        MsgBox("layergroup temp error ! value = " & startLayer _
                               & vbCrLf & ex4.ToString)
                    End Try
                End If

            End If
        Next

        If totalLayer = "" Then
            GetEditLayerString = ""
        Else
            GetEditLayerString = Right(totalLayer, Len(totalLayer) - 1)
        End If
    End Function

    Public Sub ReleaseUserZero()
        WeldeNor.Gf.ZeroUser(New EDistance(0), New EDistance(0))
    End Sub

    ''' <summary>
    ''' Takes a buffer copy with Gf.CopyToBuffer and inserts it at the same (0,0) point it was
    ''' copied from, then offsets whatever is marked afterwards; the offset step is skipped when
    ''' both offsets are 0.
    ''' </summary>
    Public Sub Copy2Offset(ByVal offsetx As Double, ByVal offsety As Double)
        Dim dxx As EDistance = New EDistance()
        Dim dyy As EDistance = New EDistance()
        dxx.Value = 0
        dyy.Value = 0

        Gf.JumpXY(dxx, dyy)
        Gf.CopyToBuffer()
        Gf.InsertBuffer(dxx, dyy)
        If offsetx <> 0 Or offsety <> 0 Then
            Gf.OffsetMarked(New EDistance(offsetx), New EDistance(offsety))
        End If
    End Sub

    ''' <summary>
    ''' The sizes per unit describe the same lengths, 0.001 inch = 0.0254 mm = 1 mil and 0.063 inch
    ''' = 1.6 mm = 63 mil; any other unit leaves them at the EDistance default.
    ''' </summary>
    Public Function CalcArea(ByVal slg As String) As Double
        Dim mylgp As ELayerGroup = New ELayerGroup()
        Dim totalarea As Double
        Dim esz_polygon As EDistance = New EDistance()
        Dim esz_hole As EDistance = New EDistance()

        Select Case Globals.GCBUNITS
            Case GCB_UNITS.gcbINCH
                esz_polygon.Value = 0.001
                esz_hole.Value = 0.063

            Case GCB_UNITS.gcbMM
                esz_polygon.Value = 0.0254
                esz_hole.Value = 1.6

            Case GCB_UNITS.gcbMIL
                esz_polygon.Value = 1
                esz_hole.Value = 63

        End Select

        mylgp.Text = slg
        mylgp.SetEditStatus(GCB_LAYER_EDIT_STATUS.gcbVISIBLE)
        ' Format with "0.####" rounds to four decimals and the result converts back to Double,
        ' e.g. 12.345678 becomes 12.3457.
        totalarea = Format(mylgp.Area(esz_polygon, GCB_LAYER_AREA.gcbAREA_DEFAULT), "0.####")
        CalcArea = totalarea
    End Function

#Region "IDisposable Support"
    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is released here; only the flag is set.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "

    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
#End Region

End Class
