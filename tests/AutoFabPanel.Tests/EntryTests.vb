Imports AutoFabPanel

''' <summary>ClsEntry.Run, as the host's AutoFabPanel command starts it.</summary>
Public Class EntryTests

    ''' <summary>
    ''' The seven FrmMain option buttons. Their order is the order of both the expected text array
    ''' and the expected enabled array, so reordering them changes both.
    ''' </summary>
    Private Shared ReadOnly Options As String() = {"optrecord", "optdefault", "optsamelast", "optcustomize", "optmanual", "optedit", "optdel"}

    <Fact>
    Public Sub Run_MakesAndOpensTheDatabase_ShowsTheMainDialog_AndCancelReturns()
        ' Load and FreshDb run without creating the database. The File.Exists check then shows
        ' that Run itself makes it.
        TestJob.Load()
        TestJob.FreshDb()
        ' Both arrays are filled inside the FrmMain handler and read after Ui.Run returns. They
        ' stay Nothing if the form never opens.
        Dim texts As String() = Nothing
        Dim enabled As Boolean() = Nothing
        Dim messages As New List(Of String)

        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Ui.On("FrmMain", Sub(f)
                                    texts = Options.Select(Function(n) f.Get(Of RadioButton)(n).Text).ToArray()
                                    enabled = Options.Select(Function(n) f.Get(Of RadioButton)(n).Enabled).ToArray()
                                    ' The form caption and the lblmain text are appended after the
                                    ' seven option texts, giving the nine expected strings.
                                    texts = texts.Concat({f.Text, f.Get(Of Label)("lblmain").Text}).ToArray()
                                    ' Closing the form without pressing OK is the cancel path. Run
                                    ' must return from it without showing any message.
                                    f.Close()
                                End Sub),
               Ui.OnMessage(AddressOf messages.Add))

        Assert.Empty(messages)
        Assert.Equal({"Use a saved record", "Default", "Same as last", "Customize", "Manual item", "Edit panel", "Delete panel",
                      "Auto Fab Panel", "Please select the action:"}, texts)
        ' No job row yet: "same as last" is off; "customize" is always off.
        Assert.Equal({True, True, False, False, True, True, True}, enabled)
        Assert.True(File.Exists(TestJob.DbFile))
        ' Single() fails unless xcustom_runitem holds exactly one row, so the new database must
        ' carry the default record and no other.
        Assert.Equal("default", TestJob.Query("select pname from xcustom_runitem").Single()(0))
    End Sub

    <Fact>
    Public Sub Run_OffersSameAsLast_OnceTheJobHasARow()
        TestJob.Load()
        TestJob.FreshDb()
        Call New ClsDBAct_SaveRC().Dispose() ' opens, and so makes, the database
        ' An actionvalue row with action 'panel' for order PANEL is the only difference from the
        ' first test, and it is what turns optsamelast on.
        TestJob.Exec("insert into actionvalue(actionname,pname,oname) values('panel','rec7','PANEL')")
        Dim samelast As Boolean = False

        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Ui.On("FrmMain", Sub(f)
                                    samelast = f.Get(Of RadioButton)("optsamelast").Enabled
                                    f.Close()
                                End Sub))

        Assert.True(samelast)
    End Sub

    <Fact>
    Public Sub Run_WithoutADrlLayer_SaysSoAndStops()
        ' Renaming DRL.drl to drill.drl means the drill layer's name no longer starts with DRL. No
        ' database is prepared, since Run is expected to stop before it needs one.
        TestJob.Load(Function(xml) xml.Replace("Name=""DRL.drl""", "Name=""drill.drl"""))
        Dim messages As New List(Of String)
        Dim shown As Boolean = False

        ' The FrmMain handler sets shown only if the form appears. shown staying False proves Run
        ' returned right after the message.
        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Ui.OnMessage(AddressOf messages.Add),
               Ui.On("FrmMain", Sub(f)
                                    shown = True
                                    f.Close()
                                End Sub))

        Assert.Equal({"No drill layer (name starting with DRL) found in this job!"}, messages)
        Assert.False(shown)
    End Sub

End Class
