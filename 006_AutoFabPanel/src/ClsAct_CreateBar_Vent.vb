' Fills the run layer with a vent pattern drawn with a newly appended aperture, keeping clear of
' the keepout layer. The keepout group is made fully editable and the aperture is created under
' mils. DoVent then runs with margin and edge in iunit.
Imports WeldeNor

Public Class ClsAct_CreateBar_Vent
    Public Sub VentHatch(ByVal slg As String, ByVal skeepout As String, ByVal iunit As Integer, ByVal apertype As Integer, ByVal apersize As Double, ByVal dmargin As Double, ByVal dedge As Double)
        Dim pgrouprun As New WeldeNor.ELayerGroup, pgroupkeepout As New WeldeNor.ELayerGroup
        Dim pLayer As WeldeNor.EDatalayer
        Dim plists As New WeldeNor.EALists
        Dim plist As WeldeNor.EAList
        Dim edist As New WeldeNor.EDistance

        ' The aperture size and the 20 spacing are given while the unit is mils. The unit changes
        ' to iunit only just before venting and stays at iunit afterward.
        WeldeNor.Globals.GCBUNITS = WeldeNor.GCB_UNITS.GCB_MILS
        edist.Value = 20.0

        'keepout
        pgroupkeepout.Text = skeepout
        pgroupkeepout.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_ALL)

        'run
        pgrouprun.Text = slg
        pLayer = pgrouprun.Item(1)
        plist = plists.Item(pLayer.ToolListNum)
        plist.AddAper(plist.NApers)
        plist.Aper(plist.NApers).SetNonCustom(apertype, apersize, apersize)

        'venting
        WeldeNor.Globals.GCBUNITS = iunit
        pLayer.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_WITHIN_RANGE
        ' Boundary venting at 0 degrees, using the newest aperture in the run layer's list.
        WeldeNor.Gf.DoVent(WeldeNor.GCB_VENT_TYPE.GCB_VENT_USE_BOUNDARY, pLayer, skeepout, dmargin, dedge, plist.NApers, WeldeNor.GCB_VENT_ANGLE.GCB_VENT_0, edist.Value)
    End Sub

End Class
