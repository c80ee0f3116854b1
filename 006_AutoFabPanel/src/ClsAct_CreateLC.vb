' Draws L-shaped corner marks on the data layer named by RunLayer, around the rectangle given to
' SetRect. Callers set the rectangle, DistX, DistY, Leng, LineWidth and RunLayer, then call Run
' with one flag per corner. Run adds a round aperture of diameter LineWidth to the layer's tool
' list and makes it the trace aperture. For each corner that is switched on, it draws two traces
' of length Leng that meet at a point pushed outward by DistX and DistY. Any exception is reported
' in a message box and Run returns False.
Imports WeldeNor
Imports WeldeNor.GCB_LAYER_EDIT_STATUS
Imports WeldeNor.GCB_DIRECTION

Public Class ClsAct_CreateLC
    Implements IDisposable

#Region "Private Variables"

    ' Private VAR for process
    Private RctExt As New ERect

#End Region

#Region " Properties "

    Private _ddistX As Single            'WTMARK
    Private _ddistY As Single            'WTMARK
    Private _dleng As Single            'WTMARK
    Private _dwidth As Single
    Private _slg As String = ""
    Private _unit As Integer            '0:inch 1:mm 2:mil 3:micron


    ''' <summary>
    ''' Sets the rectangle that the corner marks surround. Call it before Run, because Run reads
    ''' RctExt directly.
    ''' </summary>
    Public Sub SetRect(ByVal xmin As Single, ByVal ymin As Single, ByVal xmax As Single, ByVal ymax As Single)
        RctExt.Set(xmin, ymin, xmax, ymax)
    End Sub

    Public Property Unit() As Integer
        Get
            Return _unit
        End Get
        Set(ByVal Value As Integer)
            _unit = Value
            ' Also writes the global unit setting, so this setter affects other code that reads
            ' Globals.GCBUNITS. Run never reads _unit.
            Globals.GCBUNITS = Value
        End Set
    End Property

    Public Property DistX() As Single
        Get
            Return _ddistX
        End Get
        Set(ByVal Value As Single)
            _ddistX = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Double but stored in a Single field, so a value assigned here loses precision
    ''' beyond single.
    ''' </summary>
    Public Property DistY() As Double
        Get
            Return _ddistY
        End Get
        Set(ByVal Value As Double)
            _ddistY = Value
        End Set
    End Property

    Public Property Leng() As Single
        Get
            Return _dleng
        End Get
        Set(ByVal Value As Single)
            _dleng = Value
        End Set
    End Property
    Public Property LineWidth() As Single
        Get
            Return _dwidth
        End Get
        Set(ByVal Value As Single)
            _dwidth = Value
        End Set
    End Property

    Public Property RunLayer() As String
        Get
            Return _slg
        End Get
        Set(ByVal Value As String)
            _slg = Value
        End Set
    End Property

#End Region
    '--------------------

    Public Function Run(ByVal bLeftDown As Boolean, ByVal bRightDown As Boolean, ByVal bRightUp As Boolean, ByVal bLeftUp As Boolean) As Boolean
        Dim datalayer As EDataLayer
        Dim ALis As New EAList
        Dim x As New EDistance
        Dim y As New EDistance


        Try
            ' Uses the first data layer of the group named by RunLayer. A bad or empty name fails
            ' here and ends in the Catch.
            datalayer = (New ELayerGroup(RunLayer))(1)
            ALis.Index = datalayer.ToolListNum
            ' A new aperture is appended on every Run call, so repeated runs grow the layer's tool
            ' list.
            ALis.AddAper(ALis.NApers)
            ALis(ALis.NApers).SetNonCustom(GCB_APER_TYPE.NONSTD_CIRCLE, LineWidth, LineWidth)
            datalayer.TraceAperNum = ALis.NApers
            datalayer.EditStatus = GCB_LAYER_EDIT_STATUS.EDIT_MARKED

            ' The bottom-left corner point is pushed left and down, and its arms run up and right.
            ' With xMin=10, yMin=20, DistX=2, DistY=3 and Leng=5, the corner is at (8,17), and the
            ' traces go from (8,22) to (8,17) and from (8,17) to (13,17).
            If bLeftDown Then
                x.Value = RctExt.xMin - DistX
                y.Value = RctExt.yMin - DistY
                datalayer.CreateTrace(x, New EDistance(y.Value + Leng), x, y)
                datalayer.CreateTrace(x, y, New EDistance(x.Value + Leng), y)
            End If

            ' The bottom-right corner point is pushed right and down, and its arms run left and
            ' up.
            If bRightDown Then
                x.Value = RctExt.xMax + DistX
                y.Value = RctExt.yMin - DistY
                datalayer.CreateTrace(New EDistance(x.Value - Leng), y, x, y)
                datalayer.CreateTrace(x, y, x, New EDistance(y.Value + Leng))
            End If

            ' The top-right corner point is pushed right and up, and its arms run down and left.
            If bRightUp Then
                x.Value = RctExt.xMax + DistX
                y.Value = RctExt.yMax + DistY
                datalayer.CreateTrace(x, New EDistance(y.Value - Leng), x, y)
                datalayer.CreateTrace(x, y, New EDistance(x.Value - Leng), y)
            End If

            ' The top-left corner point is pushed left and up, and its arms run right and down.
            If bLeftUp Then
                x.Value = RctExt.xMin - DistX
                y.Value = RctExt.yMax + DistY
                datalayer.CreateTrace(New EDistance(x.Value + Leng), y, x, y)
                datalayer.CreateTrace(x, y, x, New EDistance(y.Value - Leng))
            End If

            Return True
        Catch ex As Exception
            MsgBox("Error in DSACT Create LCorner !" & vbCrLf & "Description : " & ex.Message, MsgBoxStyle.Critical, "Message")
            Return False
        End Try


    End Function

#Region " IDisposable Support "

    Private disposedValue As Boolean = False    ' Detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' There are no resources to release, so disposing only records that it ran.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code. Put cleanup code in Dispose(disposing) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
