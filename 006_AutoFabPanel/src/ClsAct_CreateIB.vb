' Adds four IB pads just outside the panel edges on the first data layer of the group named by
' RunLayer, and tags them IB1 onward. Act appends one aperture to that layer's tool list, shaped
' by preview mode, layer polarity and whether iibno is odd. It then places pads from the pin
' dialog values along the bottom and top edges, or otherwise the left and right edges. RunLayer
' and IsUpDownSide are read by Act, so they are set before it runs.
Option Explicit On

Imports WeldeNor
Public Class ClsAct_CreateIB
    Implements IDisposable

    Private _slg As String
    Private _bEng As Boolean
    ''' <summary>
    ''' A True value places pads at y below 0 and above py; False places them at x below 0 and
    ''' beyond px.
    ''' </summary>
    Private _bUpDown As Boolean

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

    Public WriteOnly Property IsUpDownSide() As Boolean
        Set(ByVal Value As Boolean)
            _bUpDown = Value
        End Set
    End Property


    ''' <summary>
    ''' 執行新增IB點 
    ''' </summary>
    ''' <param name="bforview">指示是否為預覽執行否則為正式執行</param>
    ''' <param name="iibno">指示現在執行到第幾個</param>
    ''' <remarks></remarks>
    Public Sub Act(ByVal bforview As Boolean, ByVal iibno As Integer)
        Dim ls As New ELayerGroup
        Dim lsaft As New ELayerGroup
        Dim dl As EDatalayer
        Dim itlnum As Integer
        Dim i As Integer
        Dim i_temp As Integer
        Dim tmplist As New EALists
        Dim eal As EAList
        Dim pdl As EPadList

        Dim fx As New EDistance
        Dim fy As New EDistance
        Dim fxx As New EDistance
        Dim fyy As New EDistance

        lsaft.Text = "all"
        lsaft.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LES_NONE_LAYER)
        ls.Text = _slg
        ' Only the first data layer of the group receives the aperture and the pads.
        dl = ls(1)
        itlnum = dl.ToolListNum
        '----- set value
        GCBUNITS = 2
        fx.Value = 50
        fy.Value = 50

        eal = tmplist(itlnum)
        eal.AddAper(eal.NApers)
        ' Preview always uses a round pad of Size. For a real run the shape alternates with iibno:
        ' on a positive layer, odd numbers get a donut of twice Size and even numbers a round of
        ' Size - 2. On other polarities this flips, giving a round of Size for odd numbers and a
        ' donut for even ones. With Size 10 and iibno 3 on a positive layer, the aperture is a 20
        ' by 20 donut.
        If bforview Then
            eal(eal.NApers).SetNonCustom(GCB_APER_TYPE.GCB_AT_ROUND, DLGV_IB.Size, DLGV_IB.Size)
        Else
            If dl.Polarity = GCB_LAYER_POLARITY.GCB_LP_POSITIVE Then
                If Not iibno Mod 2 = 0 Then '單數
                    eal(eal.NApers).SetNonCustom(GCB_APER_TYPE.GCB_AT_DONUT, DLGV_IB.Size * 2, DLGV_IB.Size * 2)
                Else
                    eal(eal.NApers).SetNonCustom(GCB_APER_TYPE.GCB_AT_ROUND, DLGV_IB.Size - 2, DLGV_IB.Size - 2)
                End If
            Else
                If Not iibno Mod 2 = 0 Then '單數
                    eal(eal.NApers).SetNonCustom(GCB_APER_TYPE.GCB_AT_ROUND, DLGV_IB.Size, DLGV_IB.Size)
                Else
                    eal(eal.NApers).SetNonCustom(GCB_APER_TYPE.GCB_AT_DONUT, DLGV_IB.Size * 2, DLGV_IB.Size * 2)
                End If
            End If
        End If
        dl.PadAperNum = eal.NApers
        dl.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LES_CURRENT_LAYER

        ' Apertures above are sized under unit setting 2, while the coordinates below use the pin
        ' dialog's unit.
        GCBUNITS = DLGV_PinMain.unit
        ' Pads sit 0.3 × dblD = 0.75 × PinSize past the pin position, and the pin offset applies
        ' only to the first pad.
        Dim dblD As Double = DLGV_PinMain.PinSize * 2.5
        Dim dPinOffset As Double
        If DLGV_PinMain.bPinOffset Then dPinOffset = DLGV_PinMain.PinOffsetDist


        If _bUpDown Then
            i = DLGV_PinMain.count + DLGV_PinMain.CountLeftDown
            ' With PinSize 2, DistPin 10, count 3, CountLeftDown 0 and no offset, this pad lies 2
            ' + 10 × 2 + 1.5 = 23.5 from 0. The next two pads keep that distance back from px, and
            ' the fourth keeps it from 0 using count alone.
            fxx.Value = 0 + (DLGV_PinMain.PinSize + DLGV_PinMain.DistPin * (i - 1)) + dblD * 0.3 + dPinOffset
            fyy.Value = 0 - (DLGV_PinMain.DistPanel)
            dl.CreatePad(fxx, fyy, 0)
            'from click down
            i = DLGV_PinMain.count
            fxx.Value = (DLGV_JobInfo.px.Value) - (DLGV_PinMain.PinSize + DLGV_PinMain.DistPin * (i - 1)) - dblD * 0.3
            fyy.Value = 0 - (DLGV_PinMain.DistPanel)
            dl.CreatePad(fxx, fyy, 0)
            'from click down
            fxx.Value = (DLGV_JobInfo.px.Value) - (DLGV_PinMain.PinSize + DLGV_PinMain.DistPin * (i - 1)) - dblD * 0.3
            fyy.Value = (DLGV_JobInfo.py.Value) + DLGV_PinMain.DistPanel
            dl.CreatePad(fxx, fyy, 0)
            'from click up
            fxx.Value = 0 + (DLGV_PinMain.PinSize + DLGV_PinMain.DistPin * (i - 1)) + dblD * 0.3
            fyy.Value = (DLGV_JobInfo.py.Value) + DLGV_PinMain.DistPanel
            dl.CreatePad(fxx, fyy, 0)
        Else

            i = DLGV_PinMain.count + DLGV_PinMain.CountLeftDown
            fyy.Value = 0 + (DLGV_PinMain.PinSize + DLGV_PinMain.DistPin * (i - 1)) + dblD * 0.3 + dPinOffset
            fxx.Value = 0 - (DLGV_PinMain.DistPanel)
            dl.CreatePad(fxx, fyy, 0)
            'from click down
            i = DLGV_PinMain.count
            fyy.Value = (DLGV_JobInfo.py.Value) - (DLGV_PinMain.PinSize + DLGV_PinMain.DistPin * (i - 1)) - dblD * 0.3
            fxx.Value = 0 - (DLGV_PinMain.DistPanel)
            dl.CreatePad(fxx, fyy, 0)
            'from click down
            fyy.Value = (DLGV_JobInfo.py.Value) - (DLGV_PinMain.PinSize + DLGV_PinMain.DistPin * (i - 1)) - dblD * 0.3
            fxx.Value = (DLGV_JobInfo.px.Value) + DLGV_PinMain.DistPanel
            dl.CreatePad(fxx, fyy, 0)
            'from click up
            fyy.Value = 0 + (DLGV_PinMain.PinSize + DLGV_PinMain.DistPin * (i - 1)) + dblD * 0.3
            fxx.Value = (DLGV_JobInfo.px.Value) + DLGV_PinMain.DistPanel
            dl.CreatePad(fxx, fyy, 0)
        End If


        'AUTOPANEL命名
        i_temp = 0

        ' Marked pads are numbered IB1, IB2 and so on in pad list order, then unmarked so a later
        ' call does not rename them; numbering restarts at 1 on each call.
        pdl = dl.CreatePadList
        Do While pdl.Next
            If pdl.IsMarked Then
                i_temp = i_temp + 1
                pdl.AddPointAttributes()
                pdl.SetPointUserAttribute("AUTOPANEL", "IB" & CStr(i_temp))
                pdl.IsMarked = False
            End If
        Loop

    End Sub


#Region "Dispose"
    Private disposedValue As Boolean     ' To detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' This only records that disposal ran; nothing is released here.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put the cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put the cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region


End Class
