Imports AutoFabPanel

''' <summary>Records: saved by ClsDBAct_SaveRC, read by ClsDBAct_GetRC.</summary>
Public Class RecordTests

    ''' <summary>A dialog value held in 006's (Friend) module MdlMain, such as DLGV_TG; used late bound.</summary>
    Private Shared Function Dlgv(name As String) As Object
        ' Looks up the public shared field of the Friend module MdlMain by name and returns its
        ' value as Object. Members on that object are then resolved at run time, so the test
        ' compiles without access to the module's types.
        Return GetType(ClsEntry).Assembly.GetType("AutoFabPanel.MdlMain").GetField(name).GetValue(Nothing)
    End Function

    <Fact>
    Public Sub SavedRecord_ReadsBackThroughGetRC()
        TestJob.Load()
        TestJob.FreshDb()
        ' Both values are fetched once and reused for setting, clearing and checking, so every
        ' step works on the same objects.
        Dim DLGV_TG As Object = Dlgv("DLGV_TG")
        Dim DLGV_JobNo As Object = Dlgv("DLGV_JobNo")
        ' Each part of a record (run items, bar, pin, TG, job number) gets a value unlike its
        ' cleared value, so a round trip can be told apart from the defaults.
        DLGV_RunItem.Mao = True
        DLGV_BarMap.chkmargin = True
        DLGV_BarInn.margin = 0.3
        DLGV_PinMain.count = 3
        DLGV_PinMain.PinSize = 0.25
        DLGV_PinMain.bupdown = True
        DLGV_PinINN.pinType(2) = GlobalVariable.PinType.NTS
        DLGV_TG.TGPointCreation(3) = True
        DLGV_TG.TGPointShape(3) = "star"
        DLGV_JobNo.chkPos(2) = True
        DLGV_JobNo.TxtOname = "JOB-1"
        Dim messages As New List(Of String)

        ' The save runs inside Ui.Run so that any message box it shows is captured and closed
        ' instead of blocking the test; the later Assert.Empty requires that none appeared.
        Ui.Run(Sub()
                   Using save As New ClsDBAct_SaveRC
                       save.RCName = "rec1"
                       save.Act(True, True, True)
                   End Using
               End Sub, Ui.OnMessage(AddressOf messages.Add))

        ' Every value is cleared before reading, so the asserts below can only pass if the
        ' GetRecord_ calls load the values from the saved "rec1" rows.
        DLGV_RunItem.Mao = False
        DLGV_BarMap.chkmargin = False
        DLGV_BarInn.margin = 0
        DLGV_PinMain.count = 0
        DLGV_PinMain.PinSize = 0
        DLGV_PinMain.bupdown = False
        DLGV_PinINN.pinType(2) = 0
        DLGV_TG.TGPointCreation(3) = False
        DLGV_TG.TGPointShape(3) = ""
        DLGV_JobNo.chkPos(2) = False
        DLGV_JobNo.TxtOname = ""
        Dim cn As Object = TestJob.OpenDb()
        Try
            Dim read As New ClsDBAct_GetRC
            ' The count 4 stands for four signal layers, so the rivet and TG flags are read as
            ' well; the two-layer test shows that they are skipped for 2.
            read.GetRecord_RunItem(cn, 4, "xcustom_", " where pname='rec1'")
            read.GetRecord_SetBar(cn, "xcustom_", " where pname='rec1'")
            read.GetRecord_SetPin(cn, "xcustom_", " where pname='rec1'")
            read.GetRecord_SetTG(cn, "xcustom_", " where pname='rec1'")
            read.GetRecord_SetJobNo(cn, "xcustom_", " where pname='rec1'")
        Finally
            cn.Close()
        End Try

        Assert.Empty(messages)
        Assert.True(DLGV_RunItem.Mao)
        Assert.True(DLGV_BarMap.chkmargin)
        Assert.Equal(0.3, DLGV_BarInn.margin, 6)
        Assert.Equal(3, DLGV_PinMain.count)
        Assert.Equal(0.25, DLGV_PinMain.PinSize, 6)
        Assert.True(DLGV_PinMain.bupdown)
        Assert.Equal(CInt(GlobalVariable.PinType.NTS), DLGV_PinINN.pinType(2))
        Assert.True(DLGV_TG.TGPointCreation(3))
        Assert.Equal("star", DLGV_TG.TGPointShape(3))
        Assert.True(DLGV_JobNo.chkPos(2))
        Assert.Equal("JOB-1", DLGV_JobNo.TxtOname)
        ' A new record is listed by name and also kept as the current (scurrent_) set.
        Assert.Contains("rec1", TestJob.Query("select pname from panelname").Select(Function(r) CStr(r(0))))
        Assert.Equal("rec1", TestJob.Query("select pname from scurrent_setpin").Single()(0))
    End Sub

    <Fact>
    Public Sub RunItems_OfATwoLayerJob_TakeTheInnerHoleFromTheOuterHoleSetting()
        TestJob.Load()
        TestJob.FreshDb()
        ' FreshDb deleted the file, so a SaveRC must be opened before Exec can insert into
        ' scurrent_setinn.
        Call New ClsDBAct_SaveRC().Dispose() ' opens, and so makes, the database
        ' -1 is the database's True, so the current outer-hole setting is on; the two-layer read
        ' should copy it into InnerHole.
        TestJob.Exec("insert into scurrent_setinn(pname,outrun) values('x',-1)")
        ' InnerHole starts False and Mao starts True, so InnerHole can only become True from the
        ' inserted row, and Mao staying True shows that the flag was not read.
        DLGV_RunItem.InnerHole = False
        DLGV_RunItem.Mao = True
        Dim cn As Object = TestJob.OpenDb()
        Try
            ' The default record has the inner hole and rivet items off.
            Call New ClsDBAct_GetRC().GetRecord_RunItem(cn, 2, "xcustom_", " where pname='default'")
        Finally
            cn.Close()
        End Try

        Assert.True(DLGV_RunItem.InnerHole)
        ' With two signal layers the rivet (and TG) flags are not read: Mao keeps its value.
        Assert.True(DLGV_RunItem.Mao)
        Assert.True(DLGV_RunItem.Bar)
        Assert.False(DLGV_RunItem.LineWidth)
    End Sub

End Class
