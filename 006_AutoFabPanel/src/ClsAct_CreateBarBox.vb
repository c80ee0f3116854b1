' Draws rectangular outline boxes with a 10-mil round trace: one around the panel, pushed outward
' by a margin, and one on the bed extents. Both public methods take the first data layer of the
' named group, append a trace aperture through CreateTraceAper, and enable editing before drawing.
' The IDisposable part holds no resources and only records that Dispose ran.
Imports WeldeNor
Imports AutoFabPanel.DLGV_JobInfo

Public Class ClsAct_CreateBarBox
    Implements IDisposable
    Private disposedValue As Boolean

    ''' <summary>
    ''' Saves the global unit and switches to mils so the 10 by 10 round aperture is sized in mils.
    ''' It then restores the unit and returns the new aperture's number, which is the list count
    ''' after appending.
    ''' </summary>
    Private Function CreateTraceAper(ByVal itoolnum As Integer) As Integer
        Dim players As New WeldeNor.EALists
        Dim pointunit As Integer = WeldeNor.Globals.GCBUNITS
        WeldeNor.Globals.GCBUNITS = GCB_UNITS.GCB_MILS 'trace 10 mils
        Dim alist As WeldeNor.EAList
        alist = players.Item(itoolnum)
        alist.AddAper(alist.NApers)
        alist.Aper(alist.NApers).SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_APER_ROUND, 10.0, 10.0)
        WeldeNor.Globals.GCBUNITS = pointunit
        Return alist.NApers
    End Function
    ''' <summary>
    ''' ddist arrives in iunit and is converted to the job unit when the two differ. Example: px 10,
    ''' py 8 and ddist 0.5 give a box from (-0.5, -0.5) to (10.5, 8.5).
    ''' </summary>
    Public Sub CreatePanelBox(ByVal slg As String, ByVal iunit As Integer, ByVal ddist As Double)
        Dim pgroup As New WeldeNor.ELayerGroup
        Dim layer As WeldeNor.EDatalayer
        Dim p1 As New WeldeNor.EPoint, p2 As New WeldeNor.EPoint

        If iunit <> DLGV_JobInfo.unit Then
            ddist = WeldeNor.Gf.ConvertUnits(ddist, iunit, DLGV_JobInfo.unit)
        End If

        pgroup.Text = slg
        layer = pgroup.Item(1)
        layer.TraceAperNum = CreateTraceAper(layer.ToolListNum)
        layer.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WITHIN_RANGE
        ' The corners are set after the global unit becomes the job unit, which matches the
        ' converted margin.
        WeldeNor.Globals.GCBUNITS = DLGV_JobInfo.unit
        p1.x.Value = -ddist
        p1.y.Value = -ddist
        p2.x.Value = px.Value + ddist
        p2.y.Value = py.Value + ddist
        layer.CreateBox(p1.x, p1.y, p2.x, p2.y, WeldeNor.GCB_DIRECTION.GCB_RIGHT, WeldeNor.GCB_BOX_TYPE.GCB_LINE, New WeldeNor.EDistance(0.0))
    End Sub
    ''' <summary>
    ''' Uses the bed extents as they are and does not set the global unit, so whatever unit is
    ''' current applies.
    ''' </summary>
    Public Sub CreateBedBox(ByVal slg As String)
        Dim pgroup As New WeldeNor.ELayerGroup
        Dim layer As WeldeNor.EDatalayer
        Dim x1 As New WeldeNor.EDistance, x2 As New WeldeNor.EDistance
        Dim y1 As New WeldeNor.EDistance, y2 As New WeldeNor.EDistance

        pgroup.Text = slg
        layer = pgroup.Item(1)
        layer.TraceAperNum = CreateTraceAper(layer.ToolListNum)
        layer.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WITHIN_RANGE
        x1.Value = EBedExtents.xMin
        y1.Value = EBedExtents.yMin
        x2.Value = EBedExtents.xMax
        y2.Value = EBedExtents.yMax
        layer.CreateBox(x1, y1, x2, y2, WeldeNor.GCB_DIRECTION.GCB_RIGHT, WeldeNor.GCB_BOX_TYPE.GCB_LINE, New WeldeNor.EDistance(0.0))
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
        End If
        disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
