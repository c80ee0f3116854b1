''' <summary>
''' Builds and runs panel-level creation actions from the shared DLGV_* dialog settings. Each public
''' Create* method creates one action object, copies call arguments and the matching global settings
''' into its properties, and calls its Act or Run method. Every one except CreateIB then calls
''' WeldeNor.Gf.Unmark. IsEngLang must be set before calling the methods that forward it. The
''' disposable support only records that Dispose was called and releases nothing itself.
''' </summary>
Public Class ClsAct_PanelItemCreation
    Implements IDisposable
    ''' <summary>
    ''' Forwarded to the PHS, break-hole, job-number, same-location and IB actions; the other
    ''' actions do not receive it.
    ''' </summary>
    Dim _bEng As Boolean
    Public WriteOnly Property IsEngLang() As Boolean
        Set(ByVal bEng As Boolean)
            _bEng = bEng
        End Set
    End Property

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub CreatePin(ByVal bforview As Boolean, ByVal srunlayer As String, ByVal iplact As Integer)
        Dim act As New ClsAct_CreatePin
        act.IsForView = bforview
        act.RunLayer = srunlayer
        act.PLno = iplact
        ' Every pin setting comes from DLGV_PinMain except the mask-window flag, which is read
        ' from DLGV_PinOut.
        act.Unit = DLGV_PinMain.unit
        act.PinCount = DLGV_PinMain.count
        act.PinCountLeftDown = DLGV_PinMain.CountLeftDown
        act.IsRunUpDown = DLGV_PinMain.bupdown
        act.IsRunLeftRight = DLGV_PinMain.bleftright
        act.Dist2Panel = DLGV_PinMain.DistPanel
        act.DistPin2Pin = DLGV_PinMain.DistPin
        act.PinSize = DLGV_PinMain.PinSize
        act.IsUseOffset = DLGV_PinMain.bPinOffset
        act.OffsetSide = DLGV_PinMain.iPinOffsetSide
        act.OffsetDist = DLGV_PinMain.PinOffsetDist

        act.IsMaskWindowMode = DLGV_PinOut.bMaskArea
        act.Act()
        WeldeNor.Gf.Unmark()
    End Sub

    Public Sub CreateInn(ByVal bforview As Boolean, ByVal binnlayer As Boolean, ByVal srunlayer As String, ByVal iplact As Integer, ByVal slayertype As String)
        Dim act As New ClsAct_CreateInnHole
        act.RunLayer = srunlayer
        act.RunLayerType = slayertype
        act.IsInnLayer = binnlayer
        act.IsForView = bforview
        ' binnlayer picks DLGV_InnHoleInn or DLGV_InnHoleOut for each setting; for example, True
        ' takes xCount from DLGV_InnHoleInn. IIf evaluates both arguments, so both objects are
        ' read every time, and its Object result is converted on assignment.
        act.Unit = IIf(binnlayer, DLGV_InnHoleInn.unit, DLGV_InnHoleOut.unit)
        act.CreateMode = IIf(binnlayer, DLGV_InnHoleInn.mode, DLGV_InnHoleOut.mode)
        act.CountX = IIf(binnlayer, DLGV_InnHoleInn.xCount, DLGV_InnHoleOut.xCount)
        act.CountY = IIf(binnlayer, DLGV_InnHoleInn.yCount, DLGV_InnHoleOut.yCount)
        act.CountGroup = IIf(binnlayer, DLGV_InnHoleInn.eachcount, DLGV_InnHoleOut.eachcount)
        act.DistX = IIf(binnlayer, DLGV_InnHoleInn.xDist, DLGV_InnHoleOut.xDist)
        act.DistY = IIf(binnlayer, DLGV_InnHoleInn.yDist, DLGV_InnHoleOut.yDist)
        act.HoleSize = IIf(binnlayer, DLGV_InnHoleInn.size, DLGV_InnHoleOut.size)
        act.Dist2Panel = IIf(binnlayer, DLGV_InnHoleInn.Dist2Panel, DLGV_InnHoleOut.Dist2Panel)
        act.DistEachHole = IIf(binnlayer, DLGV_InnHoleInn.eachDist, DLGV_InnHoleOut.eachDist)
        act.Act()
        WeldeNor.Gf.Unmark()
    End Sub

    Public Sub CreateTG(ByVal bforview As Boolean, ByVal srunlayer As String, ByVal iplact As Integer, ByVal slayertype As String)
        Dim act As New ClsAct_CreateTG
        act.RunLayer = srunlayer
        act.PLno = iplact
        ' The whole DLGV_TG value is handed over, and the action runs with False as its first
        ' argument.
        act.TGValue = DLGV_TG
        act.Act(False, slayertype)
        WeldeNor.Gf.Unmark()
    End Sub

    Public Sub CreateMao(ByVal srunlayer As String, ByVal iplact As Integer, ByVal slayertype As String)
        Dim act As New ClsAct_CreateMao
        act.DialogValue = DLGV_Mao
        act.RunLayer = srunlayer
        act.Act(False, slayertype)
        WeldeNor.Gf.Unmark()
    End Sub

    Public Sub CreatePhenSi(ByVal srunlayer As String, ByVal iplact As Integer, ByVal slayertype As String)
        Dim act As New ClsAct_CreatePHS
        act.RunLayer = srunlayer
        act.PLno = iplact
        act.IsEng = _bEng
        act.DialogValue = DLGV_PHS
        act.Act(False, slayertype)
        WeldeNor.Gf.Unmark()
    End Sub

    Public Sub CreateCheckBreakHole(ByVal srunlayer As String, ByVal iplact As Integer, ByVal irk As Integer, ByVal slayertype As String)
        Dim act As New ClsAct_CBkHole
        act.RunLayer = srunlayer
        act.IsEng = _bEng
        act.PLno = iplact
        act.RackNo = irk
        ' irk becomes the rack number, and the position comes from DLGV_CBkHole.LocPos.
        act.CreateLoc = DLGV_CBkHole.LocPos
        act.Act(False, slayertype)
        WeldeNor.Gf.Unmark()
    End Sub

    Public Sub CreateLCorner(ByVal srunlayer As String)
        Dim act As New ClsAct_CreateLC

        Dim dLineWidth As Double
        ' Line width follows the unit code: 0 gives 0.01, 1 gives 0.254, 2 gives 10 and 3 gives
        ' 254. Any other code leaves the width at 0.
        Select Case DLGV_LC.Unit
            Case 0
                dLineWidth = 0.01
            Case 1
                dLineWidth = 0.254
            Case 2
                dLineWidth = 10
            Case 3
                dLineWidth = 254
        End Select

        ' The rectangle spans from the origin to the job's panel size px by py, and Run is called
        ' with all four flags True.
        act.SetRect(0, 0, DLGV_JobInfo.px.Value, DLGV_JobInfo.py.Value)
        act.Unit = DLGV_LC.Unit
        act.DistX = DLGV_LC.DistX
        act.DistY = DLGV_LC.DistY
        act.Leng = DLGV_LC.Length
        act.LineWidth = dLineWidth
        act.RunLayer = srunlayer
        act.Run(True, True, True, True)
        WeldeNor.Gf.Unmark()
    End Sub

    Public Sub CreateJobNo(ByVal bforview As Boolean, ByVal srunlayer As String, ByVal iplact As Integer, ByVal slayertype As String, ByVal innindex As Integer)
        Dim act As New ClsAct_CreateJobNo
        Dim lg As New WeldeNor.ELayerGroup With {.Text = srunlayer}
        ' Polarity is read from Item(1) of a group built from the srunlayer text. That polarity is
        ' used only for the inn and map layer types.
        Dim dl As WeldeNor.EDatalayer = lg.Item(1)
        act.PLno = iplact
        act.RunLayer = srunlayer
        act.IsEngLang = _bEng
        act.DialogValue = DLGV_JobNo
        Select Case slayertype
            Case "inn", "map"
                ' For inn and map, a negative layer passes True and innindex is forwarded; every
                ' other layer type passes False and index 0.
                act.Act(bforview, slayertype, IIf(dl.Polarity = WeldeNor.GCB_LAYER_POLARITY.GCLP_NEGATIVE, True, False), innindex)
            Case Else
                act.Act(bforview, slayertype, False, 0)
        End Select

        WeldeNor.Gf.Unmark()
    End Sub

    Public Sub CreateSameLoc(ByVal srunlayer As String, ByVal iplact As Integer, ByVal ino As Integer, ByVal icreatecount As Integer)
        Dim act As New ClsAct_CreateSameLoc
        act.RunLayer = srunlayer
        act.IsEngLang = _bEng
        act.DialogValue = DLGV_SameLoc
        act.Act(ino, icreatecount)
        WeldeNor.Gf.Unmark()
    End Sub
    'CreateIB
    Public Sub CreateIB(ByVal bforview As Boolean, ByVal srunlayer As String, ByVal iplact As Integer, ByVal iinnno As Integer)
        Dim act As New ClsAct_CreateIB
        act.RunLayer = srunlayer
        act.IsEngLang = _bEng
        ' Up/down side is chosen only when DLGV_IB.Side is 0; any other value gives False.
        act.IsUpDownSide = IIf(DLGV_IB.Side = 0, True, False)
        act.Act(bforview, iinnno)
    End Sub


    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposing branch is empty. disposedValue is set on every call, so repeated calls
        ' just set it again.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
