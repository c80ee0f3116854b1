' Adds a custom aperture built from a shape string to the first layer of a named layer group,
' makes it that layer's pad aperture, and creates a pad from twice the aperture's two dimensions.
' It then frames the edit window around the group's extents with a margin and redraws.
Imports WeldeNor
Public Class ShowCustoPadShape
    Implements IDisposable

    Private disposedValue As Boolean

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub Act(slayer As String, scap As String)
        Dim lg As New ELayerGroup
        Dim lr As EDatalayer
        Dim al As New EALists
        lg.Text = slayer
        lr = lg(1)
        Dim la As EAList = al(lr.ToolListNum)
        ' The new aperture is then always addressed as la(la.NApers), so the code relies on it
        ' being the last entry once added.
        la.AddAper(la.NApers)
        la(la.NApers).SetCustom(GCB_APER_TYPE.GCB_APER_CUSTOM, scap)
        lr.PadAperNum = la.NApers
        Dim dim1, dim2 As Double
        dim1 = la(la.NApers).Dim1
        dim2 = la(la.NApers).Dim2
        Dim x, y As Double
        x = dim1 * 2
        y = dim2 * 2
        lr.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDITING
        lr.CreatePad(New EDistance(x), New EDistance(y), 0)
        Gf.Unmark()
        'set display window size
        SetDisplaySize(slayer)
    End Sub

    Private Sub SetDisplaySize(ByRef slg As String)
        Dim lg As New ELayerGroup
        Dim unts As Integer = Globals.GCBUNITS
        Dim ld, ld1 As New EDistance
        Dim lr As ERect
        lg.Text = slg
        lr = lg.GetLayerExtents
        EEditWindow.SetEmpty()
        ' GCBUNITS is set to 2 only while the 400 margins are assigned, then restored so other
        ' code sees the caller's unit setting.
        Globals.GCBUNITS = 2
        ld.Value = 400
        ld1.Value = 400
        Globals.GCBUNITS = unts
        EEditWindow.Set(lr.xMin - ld.Value, lr.yMin - ld1.Value, lr.xMax + ld1.Value, lr.yMax + ld1.Value)
        Gf.ZoomIn()
        Gf.RedisplayGraphicsWindow()
    End Sub
    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
