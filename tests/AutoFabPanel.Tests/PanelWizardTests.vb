Imports System.Globalization
Imports System.Threading
Imports AutoFabPanel
Imports HostStandIn

''' <summary>
''' The panel wizard of ClsEntry.Run (FrmMain, Frm_GetCustomRecord, FrmSetJob, Frm_SetPanelItems) and
''' the panel LayerActs makes, on the test job with its outline as a physical OUTLINE layer (a 4 x 3
''' board at the origin) and its DRL layer.
''' </summary>
Public Class PanelWizardTests

    ''' <summary>
    ''' Loads the test job with its outline made a data layer on a new physical OUTLINE layer
    ''' (number 3, type 7) placed before layer 1. Every test that needs a panel calls this before
    ''' FreshDb, so the board and the database start the same each time.
    ''' </summary>
    Private Shared Sub LoadOutlineJob()
        ' The item flags are shared fields that outlive a run, and a two-layer job's run reads no TG
        ' or rivet flag, and its align-hole flag from scurrent_setinn, which a record or default run
        ' has just emptied: start these tests with the three off.
        DLGV_RunItem.TG = False
        DLGV_RunItem.Mao = False
        DLGV_RunItem.InnerHole = False
        TestJob.Load(Function(xml) xml.Replace("<Layer Id=""4"" Name=""outline.gbr"" Kind=""2""", "<Layer Id=""4"" Name=""outline.gbr"" Kind=""0"" Phys=""3""") _
                                      .Replace("<Layer Id=""1""", "<Phys Num=""3"" Name=""OUTLINE"" Side=""3"" Type=""7"" /><Layer Id=""1"""))
    End Sub

    ''' <summary>The outline job with more physical and data layers (their XML) before its first layer.</summary>
    Private Shared Sub LoadOutlineJob(more As String)
        ' The base outline job is loaded first and its file read back, so the extra XML is added
        ' on top of the outline edits and not onto the unedited test job.
        LoadOutlineJob()
        Dim job As String = File.ReadAllText(Board.Current.FilePath)
        ' The extra XML goes before the first data layer, so its Phys elements are declared ahead
        ' of every Layer.
        TestJob.Load(Function(xml) job.Replace("<Layer Id=""1""", more & "<Layer Id=""1"""))
    End Sub

    ''' <summary>Top and bottom solder mask (physical type 4) beside the copper.</summary>
    Private Const MaskLayers As String = "<Phys Num=""4"" Name=""TOPMASK"" Side=""0"" Type=""4"" />" &
        "<Phys Num=""5"" Name=""BOTMASK"" Side=""1"" Type=""4"" /><Layer Id=""5"" Name=""tm.gbr"" Kind=""0"" Phys=""4"" ToolList=""1"" />" &
        "<Layer Id=""6"" Name=""bm.gbr"" Kind=""0"" Phys=""5"" ToolList=""1"" />"

    ''' <summary>
    ''' Matches by name prefix and keeps board order, so "PNL-PIN" finds one layer per outer, mask,
    ''' inner or legend layer the run chose.
    ''' </summary>
    Private Shared Function Layers(prefix As String) As List(Of Layer)
        Return Board.Current.Layers.Where(Function(l) l.Name.StartsWith(prefix)).ToList()
    End Function

    ''' <summary>The panel's data: each PNL / DRL-PNL layer with its pads (position, tag) and trace count.</summary>
    Private Shared Function Panel() As String()
        ' Each string reads "name@phys: x,y/attr ... traces n", with coordinates rounded to three
        ' decimals. Comparing whole arrays checks the layer order as well as the contents.
        Return Board.Current.Layers.Where(Function(l) l.Name.Contains("PNL")) _
            .Select(Function(l) l.Name & "@" & l.Phys & ": " & String.Join(" ", l.Pads.Select(Function(p) $"{p.X:0.###},{p.Y:0.###}/{p.Attr}")) & " traces " & l.Traces.Count).ToArray()
    End Function

    ''' <summary>Answers the open message box with result, handing its text to seen.</summary>
    Private Shared Function Answer(result As DialogResult, seen As List(Of String)) As Ui.UiStep
        ' The box's text comes from its non-public instance field msgbox_text through reflection;
        ' if that field is absent, GetField returns Nothing and the step throws. Setting
        ' DialogResult ends the modal box with the given answer.
        Return Ui.On("MessageBoxForm", Sub(box)
                                           seen.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                           box.DialogResult = result
                                       End Sub)
    End Function

    ''' <summary>
    ''' Picks one FrmMain mode by its option name (optdefault, optrecord, optsamelast, optdel or
    ''' optedit) and confirms it with OK.
    ''' </summary>
    Private Shared Function Main(optionName As String) As Ui.UiStep
        Return Ui.On("FrmMain", Sub(f)
                                    f.Get(Of RadioButton)(optionName).Checked = True
                                    f.Get(Of Button)("btnok").PerformClick()
                                End Sub)
    End Function

    ''' <summary>FrmSetJob: bed size typed, drill and outer layers ticked, then the button named.</summary>
    Private Shared Function SetJob(button As String, Optional bx As String = "6", Optional by As String = "4.5") As Ui.UiStep
        Return Ui.On("FrmSetJob", Sub(f)
                                      ' Passing bx:=Nothing leaves the bed size the form already
                                      ' holds, such as one applied through FrmSetBedSize or loaded
                                      ' from a record.
                                      If bx IsNot Nothing Then
                                          f.Get(Of TextBox)("txtbx").Text = bx
                                          f.Get(Of TextBox)("txtby").Text = by
                                      End If
                                      f.Get(Of CheckBox)("chkdrl").Checked = True
                                      f.Get(Of CheckBox)("chkouter").Checked = True
                                      f.Get(Of Button)(button).PerformClick()
                                  End Sub)
    End Function

    ''' <summary>
    ''' change runs before btnrun, so a test can set the item check boxes that the run then reads.
    ''' </summary>
    Private Shared Function RunItems(Optional change As Action(Of Form) = Nothing) As Ui.UiStep
        Return Ui.On("Frm_SetPanelItems", Sub(f)
                                              If change IsNot Nothing Then change(f)
                                              f.Get(Of Button)("btnrun").PerformClick()
                                          End Sub)
    End Function

    ''' <summary>
    ''' Default mode, with the bed set through FrmSetBedSize. The pins, bars, corner lines and job
    ''' number are checked on each outer layer and the drill layer, along with the rows the run
    ''' writes to the database.
    ''' </summary>
    <Fact>
    Public Sub Default_SetJobNextAndRun_CreatesThePanel_AndSavesTheRun()
        LoadOutlineJob()
        TestJob.FreshDb()
        Dim messages As New List(Of String)
        ' goEnabled starts True, so the later Assert.False can pass only if the form really
        ' disabled btngo.
        Dim board As String = "", goEnabled As Boolean = True, bed As String = ""

        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Main("optdefault"),
               Ui.On("FrmSetJob", Sub(f)
                                      ' Read when FrmSetJob first opens, before any bed size is
                                      ' set, so this is the board size taken from the outline
                                      ' layer.
                                      board = f.Get(Of TextBox)("txtpx").Text & " x " & f.Get(Of TextBox)("txtpy").Text
                                      goEnabled = f.Get(Of Button)("btngo").Enabled
                                      f.Get(Of Button)("btnsetbedsize").PerformClick()
                                  End Sub),
               Ui.On("FrmSetBedSize", Sub(f)
                                          ' The margin for a two-layer job, in inches (the job's unit).
                                          f.Get(Of TextBox)("txtbx2").Text = "2"
                                          ' Worked example: board 4 x 3 plus margin 2 x 1.5 gives
                                          ' the 6 x 4.5 bed checked below.
                                          f.Get(Of TextBox)("txtby2").Text = "1.5"
                                          f.Get(Of Button)("btnapply").PerformClick()
                                      End Sub),
               Ui.On("FrmSetJob", Sub(f) bed = f.Get(Of TextBox)("txtbx").Text & " x " & f.Get(Of TextBox)("txtby").Text),
               SetJob("btnnext", bx:=Nothing),
               RunItems(),
               Ui.OnMessage(AddressOf messages.Add))

        ' Any message box shown during the run, warning or error, fails the test here.
        Assert.Empty(messages)
        ' The board size comes from the outline layer; the bed adds the two-layer margin.
        Assert.Equal("4 x 3", board)
        Assert.Equal("6 x 4.5", bed)
        ' Default mode has no "go": it always goes through the panel items.
        Assert.False(goEnabled)
        ' The pins (default record: 2 a side, top and bottom, 0.2 off the board, the inner pair 1 in):
        ' drilled on DRL-PNL and padded on each outer layer's PNL-PIN and PNL-COMP.
        Dim pins As String = "0,-0.2/AUTOPANEL=pin_down1 4,-0.2/AUTOPANEL=pin_down2 0,3.2/AUTOPANEL=pin_up1 4,3.2/AUTOPANEL=pin_up2 " &
                             "1,-0.2/AUTOPANEL=pin_down1 3,-0.2/AUTOPANEL=pin_down2 1,3.2/AUTOPANEL=pin_up1 3,3.2/AUTOPANEL=pin_up2"
        ' Worked example: the outer pins sit at x 0 and 4 (the board's edges) and y -0.2 and 3.2
        ' (0.2 below 0 and above 3); the inner pair sits at x 1 and 3. Layers come in the order
        ' PIN then COMP for physical layers 1 and 2, then DRL-PNL on 0. The 8 traces are the
        ' L-corner lines, which the saved-record test shows are gone when chklc is off.
        Assert.Equal({"PNL-PIN@1: " & pins & " traces 8", "PNL-COMP@1: " & pins & " traces 0",
                      "PNL-PIN@2: " & pins & " traces 8", "PNL-COMP@2: " & pins & " traces 0",
                      "DRL-PNL@0: " & pins & " traces 0"}, Panel().Where(Function(l) Not l.StartsWith("PNL-BED")))
        ' The bar (vent) pads of each outer layer's PNL-BED lie on the bed (-1,-0.75 to 5,3.75), off the board.
        Assert.Equal(2, Layers("PNL-BED").Count)
        ' Worked example: the 2 x 1.5 margin is split evenly, 1 and 0.75 a side, so the bed spans
        ' -1..5 by -0.75..3.75. Each bar pad must lie strictly inside that span and outside the
        ' 0..4 by 0..3 board.
        Assert.All(Layers("PNL-BED").SelectMany(Function(l) l.Pads), Sub(p) Assert.True(p.X > -1 And p.X < 5 And p.Y > -0.75 And p.Y < 3.75 And
                                                                                          (p.X < 0 Or p.X > 4 Or p.Y < 0 Or p.Y > 3)))
        ' The job number text on each outer layer's PNL-COMP.
        Assert.All(Layers("PNL-COMP"), Sub(l) Assert.StartsWith("panel ", l.Texts.Single().Str))
        ' The saved job holds the panel.
        Dim saved As String = Path.Combine(TestJob.Root, "saved.xml")
        HostStandIn.Board.Current.Save(saved)
        ' Saving and reloading shows that all seven PNL layers (two PIN, two COMP, two BED, one
        ' DRL-PNL) survive the job file.
        Assert.Equal(7, HostStandIn.Board.Load(saved).Layers.Where(Function(l) l.Name.Contains("PNL")).Count())
        ' The run's rows: the job's sizes and margins, the job in runrecord, the current item flags.
        Assert.Equal({"panel", "default", "PANEL", "4", "3", "6", "4.5", "1", "0.75"},
                     TestJob.Query("select actionname,pname,oname,panelx,panely,bedx,bedy,plw,pdw from actionvalue").Single().Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)).ToArray())
        ' plw and pdw above are 1 and 0.75, the per-side margins (2 / 2 and 1.5 / 2). runrecord
        ' gets one row, named after the action ("panel"), not after the record.
        Assert.Equal("panel", TestJob.Query("select rcname from runrecord").Single()(0))
        ' The current item flags for bar, pin and L corner are all on in the default record and
        ' are read back as strings.
        Assert.Equal({"default", "True", "True", "True"}, TestJob.Query("select pname,runbar,runpin,runlc from scurrent_runitem").Single().Select(Function(v) CStr(v)).ToArray())
    End Sub

    ''' <summary>
    ''' Adds one lower-left pin to the default record and checks that the extra pin is tagged like
    ''' the rest.
    ''' </summary>
    <Fact>
    Public Sub Default_WithAnExtraPinBelow_TagsEveryPin()
        LoadOutlineJob()
        TestJob.FreshDb()
        ' The update below needs the default record's row, which exists only once the database has
        ' been opened.
        Call New ClsDBAct_SaveRC().Dispose() ' opens, and so makes, the database
        TestJob.Exec("update xcustom_setpin set pincountleftdown=1 where pname='default'")
        Dim messages As New List(Of String)

        Ui.Run(Sub() Call New ClsEntry().Run(Nothing), Main("optdefault"), SetJob("btnnext"), RunItems(), Ui.OnMessage(AddressOf messages.Add))

        Assert.Empty(messages)
        Dim pins As List(Of Pad) = Layers("DRL-PNL").Single().Pads
        ' 9 = the 8 default pins plus the one extra lower-left pin.
        Assert.Equal(9, pins.Count)
        Assert.All(pins, Sub(p) Assert.StartsWith("AUTOPANEL=pin_", p.Attr))
    End Sub

    ''' <summary>
    ''' Only chkmask is ticked (no drill or outer layers), so the panel layers go on physical layers
    ''' 4 and 5 and no DRL-PNL is made.
    ''' </summary>
    <Fact>
    Public Sub Default_OnTheSolderMaskWithBarOff_PutsTheMaskPinsAndJobNumbers()
        LoadOutlineJob(MaskLayers)
        TestJob.FreshDb()
        Dim messages As New List(Of String)

        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Main("optdefault"),
               Ui.On("FrmSetJob", Sub(f)
                                      f.Get(Of TextBox)("txtbx").Text = "6"
                                      f.Get(Of TextBox)("txtby").Text = "4.5"
                                      f.Get(Of CheckBox)("chkmask").Checked = True
                                      f.Get(Of Button)("btnnext").PerformClick()
                                  End Sub),
               Ui.On("Frm_SetPanelItems", Sub(f) f.Get(Of Button)("btnsetpin").PerformClick()),
               Ui.On("Frm_SetPin_Main", Sub(f) f.Get(Of Button)("btnmasksetting").PerformClick()),
               Ui.On("Frm_SetPin_Mask", Sub(f)
                                            ' Donut 2: the mask pin shape a positive mask layer takes beside hatched bars (mode 0).
                                            f.Get(Of RadioButton)("optdonut2").Checked = True
                                            ' Saving the mask dialog returns to Frm_SetPin_Main,
                                            ' which needs its own save before the panel items
                                            ' dialog comes back.
                                            f.Get(Of Button)("btnsave_inner").PerformClick()
                                        End Sub),
               Ui.On("Frm_SetPin_Main", Sub(f) f.Get(Of Button)("btnsave").PerformClick()),
               RunItems(Sub(f)
                            f.Get(Of CheckBox)("chkbar").Checked = False
                            f.Get(Of CheckBox)("chkpin").Checked = True
                            f.Get(Of CheckBox)("chkjobno").Checked = True
                        End Sub),
               Ui.OnMessage(AddressOf messages.Add))

        Assert.Empty(messages)
        ' Bar off: the pins on each mask layer's PNL-PIN, the job number on its PNL-BED.
        Dim pins As String = "0,-0.2/AUTOPANEL=pin_down1 4,-0.2/AUTOPANEL=pin_down2 0,3.2/AUTOPANEL=pin_up1 4,3.2/AUTOPANEL=pin_up2 " &
                             "1,-0.2/AUTOPANEL=pin_down1 3,-0.2/AUTOPANEL=pin_down2 1,3.2/AUTOPANEL=pin_up1 3,3.2/AUTOPANEL=pin_up2"
        ' With the bar off, PNL-BED has no pads; the two spaces in "PNL-BED@4:  traces 0" come
        ' from an empty pad list joined to "".
        Assert.Equal({"PNL-PIN@4: " & pins & " traces 0", "PNL-BED@4:  traces 0", "PNL-PIN@5: " & pins & " traces 0", "PNL-BED@5:  traces 0"}, Panel())
        Assert.All(Layers("PNL-BED"), Sub(l) Assert.StartsWith("panel ", l.Texts.Single().Str))
    End Sub

    <Fact>
    Public Sub Default_JobNumbers_NameTheOppositeInnerLayer_AndMarkATwoSidedLegend()
        ' Two inner signal layers and a legend (physical type 3) on each side: four signal layers.
        LoadOutlineJob("<Phys Num=""6"" Name=""L2"" Side=""2"" Type=""2"" /><Phys Num=""7"" Name=""L3"" Side=""2"" Type=""2"" />" &
            "<Phys Num=""8"" Name=""SST"" Side=""0"" Type=""3"" /><Phys Num=""9"" Name=""SSB"" Side=""1"" Type=""3"" />" &
            "<Layer Id=""5"" Name=""l2.gbr"" Kind=""0"" Phys=""6"" ToolList=""1"" /><Layer Id=""6"" Name=""l3.gbr"" Kind=""0"" Phys=""7"" ToolList=""1"" />" &
            "<Layer Id=""7"" Name=""sst.gbr"" Kind=""0"" Phys=""8"" ToolList=""1"" /><Layer Id=""8"" Name=""ssb.gbr"" Kind=""0"" Phys=""9"" ToolList=""1"" />")
        ' Four signal layers (top, L2, L3, bottom) make this a multi-layer job, unlike the
        ' two-layer job of the other tests.
        TestJob.FreshDb()
        Call New ClsDBAct_SaveRC().Dispose() ' opens, and so makes, the database
        ' Position 1 names the opposite side; the legend gets the single/double-sided mark.
        TestJob.Exec("update xcustom_setfont set tl1=1, tmarkside=-1 where pname='default'")
        ' The mark's shape, in the (Chinese) shape folder of the tests' job.
        Dim shape As String = Path.Combine(Directory.CreateDirectory(Path.Combine(TestJob.Root, "板框程式工具", "特殊形狀")).FullName, "雙面文字.cap")
        ' The .cap file supplies the mark's shape. It is written before the run and deleted in
        ' Finally, so it does not stay in the job root for other tests.
        File.WriteAllText(shape, "<Cap Dim1=""0.2"" Dim2=""0.1"" />")
        Dim messages As New List(Of String)

        Try
            Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
                   Main("optdefault"),
                   Ui.On("FrmSetJob", Sub(f)
                                          f.Get(Of TextBox)("txtbx").Text = "6"
                                          f.Get(Of TextBox)("txtby").Text = "4.5"
                                          ' Inner and silk are ticked but outer is not, so the
                                          ' PNL-PIN layers go on the two legend layers and the two
                                          ' inner layers only.
                                          f.Get(Of CheckBox)("chkinner").Checked = True
                                          f.Get(Of CheckBox)("chksilk").Checked = True
                                          f.Get(Of Button)("btnnext").PerformClick()
                                      End Sub),
                   RunItems(Sub(f) f.Get(Of CheckBox)("chkjobno").Checked = True),
                   Ui.OnMessage(AddressOf messages.Add))
        Finally
            File.Delete(shape)
        End Try

        ' The first PNL-PIN text ends in SSB, so it sits on SST. The mark is found by looking up
        ' each pad's aperture in its layer's tool list and matching the aperture's custom shape
        ' name to the .cap file's name.
        Assert.Empty(messages)
        ' The job numbers end in the opposite layer's name: the legends' and the inner layers' (L2 faces L3).
        Assert.Equal({"SSB", "SST", "L3", "L2"}, Layers("PNL-PIN").Select(Function(l) l.Texts.Single().Str.Split(" "c).Last()))
        ' Each legend's job number (the first two) has the double-sided mark beside it.
        Assert.All(Layers("PNL-PIN").Take(2), Sub(l) Assert.Single(l.Pads, Function(p) Board.Current.ALists.Single(Function(a) a.Num = l.ToolList).Apers.Single(Function(a) a.Num = p.Aper).Custom = "雙面文字"))
    End Sub

    <Fact>
    Public Sub Default_MaskColour_OnTheMaskCompLayer_WithAWindowPadOnItsBed()
        LoadOutlineJob(MaskLayers)
        TestJob.FreshDb()
        ' The update and insert below change the default record, so the database must exist first.
        Call New ClsDBAct_SaveRC().Dispose() ' opens, and so makes, the database
        ' The mask colour label below the panel, half way along.
        TestJob.Exec("update xcustom_runitem set runmaskcolor=-1 where pname='default'")
        ' One colour row for the default record. Its two names come out upper-cased, GREEN on the
        ' first mask layer and BLACK on the second.
        TestJob.Exec("insert into xcustom_mmaskcolor values('default',1,0,0.5,0.3,'green','black')")
        Dim messages As New List(Of String)

        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Main("optdefault"),
               Ui.On("FrmSetJob", Sub(f)
                                      f.Get(Of TextBox)("txtbx").Text = "6"
                                      f.Get(Of TextBox)("txtby").Text = "4.5"
                                      f.Get(Of CheckBox)("chkmask").Checked = True
                                      f.Get(Of Button)("btnnext").PerformClick()
                                  End Sub),
               RunItems(),
               Ui.OnMessage(AddressOf messages.Add))

        Assert.Empty(messages)
        ' The label on each mask layer's PNL-COMP, and the window pad around it on its PNL-BED.
        Assert.Equal({"COLOR : GREEN", "COLOR : BLACK"}, Layers("PNL-COMP").Select(Function(l) l.Texts.Last().Str))
        ' The window pad carries the AUTOPANEL=MASKCOLOR-1 tag; exactly one must be on each bed
        ' layer.
        Assert.All(Layers("PNL-BED"), Sub(l) Assert.Single(l.Pads, Function(p) p.Attr = "AUTOPANEL=MASKCOLOR-1"))
        ' Checked separately because Assert.All also passes when no PNL-BED layer exists.
        Assert.Equal(2, Layers("PNL-BED").Count)
    End Sub

    ''' <summary>
    ''' A default run saved as record rec1 with L corners off, then rerun from that record with
    ''' btngo, must give an identical panel.
    ''' </summary>
    <Fact>
    Public Sub SavedRecord_ChosenAgainWithGo_GivesTheSamePanel_WithItsItemsOnAndOff()
        LoadOutlineJob()
        TestJob.FreshDb()
        Dim messages As New List(Of String)
        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Main("optdefault"), SetJob("btnnext"),
               RunItems(Sub(f)
                            f.Get(Of CheckBox)("chklc").Checked = False
                            ' With chksave2db ticked and a record name typed, the run saves a new
                            ' record and asks to confirm, which Answer handles with Yes.
                            f.Get(Of CheckBox)("chksave2db").Checked = True
                            f.Get(Of ComboBox)("droprcname").Text = "rec1"
                        End Sub),
               Answer(DialogResult.Yes, messages))
        ' Captured before the job is reloaded, since reloading replaces Board.Current.
        Dim first As String() = Panel()

        ' Reloading the job clears the first run's panel layers; the database is kept, so rec1 is
        ' still there.
        LoadOutlineJob()
        Dim items As String() = Nothing, goEnabled As Boolean = False, itemsShown As Boolean = False
        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Main("optrecord"),
               Ui.On("Frm_GetCustomRecord", Sub(f)
                                                ' Selecting rec1 fills lstrcvalue with the record's
                                                ' item names, checked below.
                                                f.Get(Of ListBox)("lstrcname").SelectedItem = "rec1"
                                                items = f.Get(Of ListBox)("lstrcvalue").Items.Cast(Of String)().ToArray()
                                                f.Get(Of Button)("Button1").PerformClick()
                                            End Sub),
               Ui.On("FrmSetJob", Sub(f) goEnabled = f.Get(Of Button)("btngo").Enabled),
               SetJob("btngo", bx:=Nothing),
               Ui.On("Frm_SetPanelItems", Sub(f)
                                              ' btngo runs without the panel items dialog, so this
                                              ' step should never fire; if it does, it closes the
                                              ' form and itemsShown fails the test.
                                              itemsShown = True
                                              f.Close()
                                          End Sub),
               Ui.OnMessage(AddressOf messages.Add))

        ' Over both runs, the only message is the confirmation from saving rec1.
        Assert.Equal({"Add the new record rec1" & vbLf & "Confirm?"}, messages)
        Assert.Equal({"Bar", "Pin hole", "Job number"}, items)
        Assert.True(goEnabled)
        Assert.False(itemsShown)
        Assert.Equal(first, Panel())
        ' L corners off in the record: the PNL-PIN layers hold the pins and no corner lines.
        Assert.All(Layers("PNL-PIN"), Sub(l) Assert.Empty(l.Traces))
        ' Single shows actionvalue holds one row, rewritten by each run; after the second run it
        ' carries the record name rec1.
        Assert.Equal("rec1", TestJob.Query("select pname from actionvalue").Single()(0))
    End Sub

    <Fact>
    Public Sub SavedRecord_BackOrCancelInSetJob_ShowsTheMainDialogAgain_WhichThenCloses()
        LoadOutlineJob()
        TestJob.FreshDb()
        ' One step value, used twice, since the record dialog opens once per pass through FrmMain.
        Dim pick As Ui.UiStep = Ui.On("Frm_GetCustomRecord", Sub(f)
                                                                 f.Get(Of ListBox)("lstrcname").SelectedItem = "default"
                                                                 f.Get(Of Button)("Button1").PerformClick()
                                                             End Sub)
        ' Both flags are checked after Ui.Run, to prove FrmMain came back after Back and after
        ' Cancel, and not a third time.
        Dim closed As Boolean = False, shownAgain As Boolean = False
        ' Back, then the main dialog again; the job dialog closed (cancel), then the main dialog closed.
        ' Shown once more after that, it is ended with Cancel so the test fails instead of hanging.
        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Main("optrecord"), pick, Ui.On("FrmSetJob", Sub(f) f.Get(Of Button)("btnback").PerformClick()),
               Main("optrecord"), pick, Ui.On("FrmSetJob", Sub(f) f.Close()),
               Ui.On("FrmMain", Sub(f)
                                    closed = True
                                    f.Close()
                                End Sub),
               Ui.On("FrmMain", Sub(f)
                                    shownAgain = True
                                    ' Setting DialogResult ends the modal FrmMain, so an
                                    ' unexpected extra showing returns and fails the test instead
                                    ' of waiting forever.
                                    f.DialogResult = DialogResult.Cancel
                                End Sub))
        Assert.True(closed)
        Assert.False(shownAgain)
        ' Neither pass got past FrmSetJob, so no panel layer was made.
        Assert.Empty(Panel())
    End Sub

    <Fact>
    Public Sub SameAsLast_Go_RerunsTheLastPanel_AndALaterDefaultRunShowsTheItemsAgain()
        LoadOutlineJob()
        TestJob.FreshDb()
        ' One ClsEntry instance serves all three runs, so any state it keeps between runs is
        ' exercised here.
        Dim entry As New ClsEntry
        Ui.Run(Sub() entry.Run(Nothing), Main("optdefault"), SetJob("btnnext"), RunItems())
        Dim first As String() = Panel()

        LoadOutlineJob()
        Dim oname As String = "", bed As String = ""
        Ui.Run(Sub() entry.Run(Nothing),
               Main("optsamelast"),
               Ui.On("FrmSetJob", Sub(f)
                                      oname = f.Get(Of TextBox)("txtoname").Text
                                      bed = f.Get(Of TextBox)("txtbx").Text & " x " & f.Get(Of TextBox)("txtby").Text
                                      f.Get(Of CheckBox)("chkdrl").Checked = True
                                      f.Get(Of CheckBox)("chkouter").Checked = True
                                      ' btngo builds the panel straight from the last run's
                                      ' values, with no panel items dialog.
                                      f.Get(Of Button)("btngo").PerformClick()
                                  End Sub))
        ' The output name and the bed come back from the previous run.
        Assert.Equal("PANEL", oname)
        Assert.Equal("6 x 4.5", bed)
        Assert.Equal(first, Panel())

        ' The same plug-in instance, run again: "go" belonged to the last run only.
        Dim itemsShown As Boolean = False
        ' A third run in default mode must show the panel items again; btncnl closes it without
        ' building anything.
        Ui.Run(Sub() entry.Run(Nothing), Main("optdefault"), SetJob("btnnext"),
               Ui.On("Frm_SetPanelItems", Sub(f)
                                              itemsShown = True
                                              f.Get(Of Button)("btncnl").PerformClick()
                                          End Sub))
        Assert.True(itemsShown)
    End Sub

    <Fact>
    Public Sub DeletePanel_UnloadsThePanelLayersAndTheirTools()
        LoadOutlineJob()
        TestJob.FreshDb()
        Dim entry As New ClsEntry
        Ui.Run(Sub() entry.Run(Nothing), Main("optdefault"), SetJob("btnnext"), RunItems())
        ' The tool list number is taken before the delete, so its apertures can be checked
        ' afterwards.
        Dim panelTools As Integer = Layers("PNL-PIN").First().ToolList
        Dim messages As New List(Of String)

        Ui.Run(Sub() entry.Run(Nothing),
               Main("optdel"),
               Ui.On("FrmDelPanel", Sub(f)
                                        f.Get(Of RadioButton)("optall").Checked = True
                                        f.Get(Of Button)("btnok").PerformClick()
                                    End Sub),
               Ui.OnMessage(AddressOf messages.Add))

        Assert.Equal({"The panel has been deleted."}, messages)
        Assert.Empty(Panel())
        ' Only the job's four original layers remain, in their original order.
        Assert.Equal({"top.gbr", "bottom.gbr", "DRL.drl", "outline.gbr"}, Board.Current.Layers.Select(Function(l) l.Name))
        ' The panel's tool list is still reachable by number but holds no apertures. Drill
        ' diameters below are rounded to 6 places to absorb floating-point noise.
        Assert.Empty(Board.Current.AList(panelTools).Apers)
        ' The drill rack keeps the job's own drills, renumbered.
        Assert.Equal({0.03, 0.04}, Board.Current.Rack(1).Drills.Select(Function(d) Math.Round(d.Diam, 6)))
    End Sub

    <Fact>
    Public Sub EditPanel_MarksTheDataWithTheTagsOfTheMarkedPad_OnTheChosenKinds()
        LoadOutlineJob()
        TestJob.FreshDb()
        Dim entry As New ClsEntry
        Ui.Run(Sub() entry.Run(Nothing), Main("optdefault"), SetJob("btnnext"), RunItems())
        ' Clears every mark the first run left, so only the single pin marked below drives the
        ' edit.
        For Each l In Board.Current.Layers
            l.Pads.ForEach(Sub(p) p.Marked = False)
            l.Traces.ForEach(Sub(t) t.Marked = False)
        Next
        ' The user marks the lower left pin on the top layer.
        Layers("PNL-PIN").First().Pads.First(Function(p) p.X = 0 And p.Y = -0.2).Marked = True

        ' Edit mode with drill and outer layers ticked copies the mark onto the panel layers of
        ' those kinds.
        Ui.Run(Sub() entry.Run(Nothing),
               Main("optedit"),
               Ui.On("FrmEditPanel", Sub(f)
                                         f.Get(Of CheckBox)("chkdrl").Checked = True
                                         f.Get(Of CheckBox)("chkouter").Checked = True
                                         f.Get(Of Button)("btnok").PerformClick()
                                     End Sub))

        ' That pin and nothing else, on the drill layer and both outer layers' panel layers.
        Dim marked = Board.Current.Layers.SelectMany(Function(l) l.Pads.Where(Function(p) p.Marked).Select(Function(p) $"{l.Name}@{l.Phys} {p.X},{p.Y}")).ToArray()
        ' The inner pin at 1,-0.2 has the same pin_down1 tag but stays unmarked, so matching
        ' depends on more than the tag.
        Assert.Equal({"PNL-PIN@1 0,-0.2", "PNL-COMP@1 0,-0.2", "PNL-PIN@2 0,-0.2", "PNL-COMP@2 0,-0.2", "DRL-PNL@0 0,-0.2"}, marked)
    End Sub

    <Fact>
    Public Sub RecordDialog_DeletesARecord_AndCopiesItBackFromAnotherDatabase()
        TestJob.Load()
        TestJob.FreshDb()
        ' rec9 is saved directly through ClsDBAct_SaveRC, with the pin flag on and TG off, before
        ' any dialog opens.
        Using save As New ClsDBAct_SaveRC
            DLGV_RunItem.Pin = True
            DLGV_RunItem.TG = False
            save.RCName = "rec9"
            save.Act(False, True, True)
        End Using
        Dim other As String = Path.Combine(TestJob.Root, "other", "AutoPanel.mdb")
        Directory.CreateDirectory(Path.GetDirectoryName(other))
        ' The copy is taken while rec9 exists, so it can later be copied back from this other
        ' database after the delete.
        File.Copy(TestJob.DbFile, other, True)
        Dim messages As New List(Of String)
        Dim afterDelete As String() = Nothing, copyList As String() = Nothing, afterCopy As String() = Nothing

        ' The record dialog is shown on its own, not through ClsEntry.
        Ui.Run(Sub() Call New Frm_GetCustomRecord().ShowDialog(),
               Ui.On("Frm_GetCustomRecord", Sub(f)
                                                f.Get(Of ListBox)("lstrcname").SelectedItem = "rec9"
                                                f.Get(Of Button)("btndelrcname").PerformClick()
                                            End Sub),
               Answer(DialogResult.Yes, messages), Ui.OnMessage(AddressOf messages.Add),
               Ui.On("Frm_GetCustomRecord", Sub(f)
                                                afterDelete = f.Get(Of ListBox)("lstrcname").Items.Cast(Of String)().ToArray()
                                                f.Get(Of Button)("btncopyrc").PerformClick()
                                            End Sub),
               Ui.OnMessage(AddressOf messages.Add),
               Ui.On("DialogForm", Sub(d)
                                       ' Walks the file dialog's control tree recursively to find
                                       ' its editable (DropDown-style) combo box and the button
                                       ' whose text is "Open"; both lookups depend on the dialog's
                                       ' layout and labels.
                                       Dim all As New List(Of Control)
                                       Dim walk As Action(Of Control) = Sub(c)
                                                                            For Each x As Control In c.Controls
                                                                                all.Add(x)
                                                                                walk(x)
                                                                            Next
                                                                        End Sub
                                       walk(d)
                                       all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = other
                                       all.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                   End Sub),
               Ui.On("Frm_CopyOtherRC", Sub(f)
                                            ' The list comes from the chosen database, so it still
                                            ' shows rec9.
                                            copyList = f.Get(Of ListBox)("lstrc").Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
                                            f.Get(Of ListBox)("lstrc").SelectedItem = "rec9"
                                            f.Get(Of Button)("btnok").PerformClick()
                                        End Sub),
               Ui.OnMessage(AddressOf messages.Add),
               Ui.On("Frm_CopyOtherRC", Sub(f) f.Get(Of Button)("btncnl").PerformClick()),
               Ui.On("Frm_GetCustomRecord", Sub(f)
                                                afterCopy = f.Get(Of ListBox)("lstrcname").Items.Cast(Of String)().ToArray()
                                                f.Close()
                                            End Sub))

        Assert.Equal({"Delete this record, confirm?rec9" & vbLf & "Confirm?", "The record has be removed ",
                      "Please select the source database file - [AutoPanel.mdb]", "Record [rec9] copied done "}, messages)
        Assert.Equal({"default"}, afterDelete)
        ' The list is the chosen database's, which still has the record.
        Assert.Equal({"default", "rec9"}, copyList)
        Assert.Equal({"default", "rec9"}, afterCopy)
        ' The copied record keeps the flags it was saved with: pin on and TG off.
        Assert.Equal({"rec9", "True", "False"}, TestJob.Query("select pname,runpin,runtg from xcustom_runitem where pname='rec9'").Single().Select(Function(v) CStr(v)).ToArray())
        Assert.Single(TestJob.Query("select pname from xcustom_setpin where pname='rec9'"))
    End Sub

    <Fact>
    Public Sub Run_InACommaDecimalCulture_StoresTheNumbersAsNumbers()
        LoadOutlineJob()
        TestJob.FreshDb()
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' de-DE uses a comma for decimals, so the bed height is typed as "4,5", as a user of that
        ' culture would type it.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Ui.Run(Sub() Call New ClsEntry().Run(Nothing), Main("optdefault"), SetJob("btnnext", "6", "4,5"), RunItems())
        Finally
            ' Restored in Finally so later tests on this thread run in their own culture even if
            ' the run throws.
            Thread.CurrentThread.CurrentCulture = culture
        End Try

        ' The comma input is stored as the number 4.5. Worked example: pdw and puw = (4.5 - 3) / 2
        ' = 0.75, the margin below and above the board.
        Assert.Equal({4.5, 0.75, 0.75}, TestJob.Query("select bedy,pdw,puw from actionvalue").Single().Select(Function(v) CDbl(v)))
        ' The pin values come from the default record and must also come back as numbers under the
        ' comma culture.
        Assert.Equal({0.2, 0.125}, TestJob.Query("select pindistpanel,pinsize from scurrent_setpin").Single().Select(Function(v) CDbl(v)))
    End Sub

End Class
