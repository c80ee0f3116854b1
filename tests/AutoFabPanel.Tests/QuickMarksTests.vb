Imports AutoFabPanel
Imports HostStandIn

''' <summary>
''' The quick panel marks (CLSMain_BelbeRix.ShowDialog), the licensed entry ClsEntry.RunAutoPanel
''' and the language of the string table.
''' </summary>
Public Class QuickMarksTests

    ''' <summary>The test job with a mask and two silk layers beside its two signal layers, and its outline layer named "outline".</summary>
    Private Shared Sub LoadMarksJob()
        TestJob.Load(Function(xml) xml.Replace("Name=""outline.gbr""", "Name=""outline""").Replace(
            "<Phys Num=""2"" Name=""BOTTOM"" Side=""1"" Type=""2"" />",
            "<Phys Num=""2"" Name=""BOTTOM"" Side=""1"" Type=""2"" /><Phys Num=""3"" Name=""MASK"" Side=""0"" Type=""4"" />" &
            "<Phys Num=""4"" Name=""SILKTOP"" Side=""0"" Type=""3"" /><Phys Num=""5"" Name=""SILKBOT"" Side=""1"" Type=""3"" />"))
    End Sub

    <Fact>
    Public Sub ShowDialog_DrawsTheMarks_OnTheTickedLayersOnly()
        LoadMarksJob()
        Dim ticked As Boolean() = Nothing
        Dim messages As New List(Of String)

        Ui.Run(Sub() Call New CLSMain_BelbeRix().ShowDialog(),
               Ui.On("FrmMain_BelbeRix", Sub(f)
                                             ticked = {"chksignal", "chkmask", "chksilktop", "chksilkbot"}.Select(Function(n) f.Get(Of CheckBox)(n).Checked).ToArray()
                                             f.Get(Of TextBox)("txtono").Text = "JOB12"
                                             f.Get(Of CheckBox)("chkmask").Checked = False
                                             f.Get(Of Button)("btnrun").PerformClick()
                                         End Sub),
               Ui.OnMessage(AddressOf messages.Add))

        Assert.Empty(messages)
        ' No layer had a PNL layer yet, so every box started ticked.
        Assert.Equal({True, True, True, True}, ticked)
        Dim pnl As List(Of Layer) = Board.Current.Layers.Where(Function(l) l.Name = "PNL").ToList()
        ' The last signal layer (bottom), the top and bottom silk: not the unticked mask.
        Assert.Equal({2, 4, 5}, pnl.Select(Function(l) l.Phys).OrderBy(Function(p) p).ToArray())
        Dim signal As Layer = pnl.Single(Function(l) l.Phys = 2)
        ' Eight L-corner strokes, four centre lines, the plus and the minus; two targets of two pads.
        Assert.Equal(15, signal.Traces.Count)
        Assert.Equal(4, signal.Pads.Count)
        Dim text As String = signal.Texts.Single().Str
        Assert.StartsWith("JOB12 ", text)
        Assert.EndsWith(" AB SP", text)
        ' Top silk has no targets; bottom silk has them and its text is not mirrored.
        Assert.Empty(pnl.Single(Function(l) l.Phys = 4).Pads)
        Assert.Equal(4, pnl.Single(Function(l) l.Phys = 5).Pads.Count)
        Assert.EndsWith(" CS", pnl.Single(Function(l) l.Phys = 5).Texts.Single().Str)
    End Sub

    <Fact>
    Public Sub ShowDialog_AnLCornerDistanceThatIsNoNumber_KeepsTheDialogOpenAndDrawsNothing()
        LoadMarksJob()
        Dim messages As New List(Of String), open As Boolean = False

        Ui.Run(Sub() Call New CLSMain_BelbeRix().ShowDialog(),
               Ui.On("FrmMain_BelbeRix", Sub(f)
                                             f.Get(Of TextBox)("txtono").Text = "JOB12"
                                             f.Get(Of TextBox)("txtlcorner_dist").Text = "abc"
                                             f.Get(Of Button)("btnrun").PerformClick()
                                         End Sub),
               Ui.OnMessage(AddressOf messages.Add),
               Ui.On("FrmMain_BelbeRix", Sub(f)
                                             open = True
                                             f.Close()
                                         End Sub))

        Assert.Single(messages)
        Assert.True(open)
        Assert.DoesNotContain(Board.Current.Layers, Function(l) l.Name = "PNL")
    End Sub

    <Fact>
    Public Sub DeleteMenu_UnloadsThePnlLayers()
        LoadMarksJob()
        Dim j As String = File.ReadAllText(Path.Combine(TestJob.Root, "job", "panel.xml")).Replace("</Job>",
            "<Layer Id=""5"" Name=""PNL"" Kind=""0"" Phys=""2"" ToolList=""1"" /><Layer Id=""6"" Name=""pnl"" Kind=""0"" Phys=""4"" ToolList=""1"" /></Job>")
        File.WriteAllText(Path.Combine(TestJob.Root, "job", "panel.xml"), j)
        Board.Load(Path.Combine(TestJob.Root, "job", "panel.xml"))
        Dim ticked As Boolean() = Nothing
        Dim messages As New List(Of String)

        Ui.Run(Sub() Call New CLSMain_BelbeRix().ShowDialog(),
               Ui.On("FrmMain_BelbeRix", Sub(f)
                                             ticked = {"chksignal", "chkmask", "chksilktop", "chksilkbot"}.Select(Function(n) f.Get(Of CheckBox)(n).Checked).ToArray()
                                             CType(f.Get(Of MenuStrip)("mmenu").Items(0), ToolStripMenuItem).DropDownItems.Find("mmenu_delpnllayer", False)(0).PerformClick()
                                         End Sub),
               Ui.On("MessageBoxForm", Sub(box)
                                           Dim buttons As String() = box.Controls.OfType(Of Button)().Select(Function(b) b.Text.Replace("&", "")).ToArray()
                                           messages.Add(String.Join("/", buttons))
                                           box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick()
                                       End Sub),
               Ui.OnMessage(AddressOf messages.Add),
               Ui.On("FrmMain_BelbeRix", Sub(f) f.Get(Of Button)("btncnl").PerformClick()))

        ' A layer that already has a PNL layer starts unticked.
        Assert.Equal({False, True, False, True}, ticked)
        Assert.Equal({"Yes/No", "已刪除共 2 層板框圖層 !"}, messages)
        Assert.DoesNotContain(Board.Current.Layers, Function(l) l.Name.ToUpper() = "PNL")
    End Sub

    <Fact>
    Public Sub DraneTro_ByNameThroughTheHost_SetsThePanel_AndPadsTheHalfMask()
        TestJob.Load()
        Dim top As Layer = Board.Current.Layers.First(Function(l) l.Name = "top.gbr")
        Dim before As Integer = top.Pads.Count

        ' The host's call by name (PluginBuilder.InvokeMethod, internal to WeldeNor), which keeps one instance per class.
        Dim invoke As Reflection.MethodInfo = GetType(WeldeNor.Gf).Assembly.GetType("WeldeNor.PluginBuilder").GetMethod("InvokeMethod", {GetType(String), GetType(String), GetType(String), GetType(Object())})
        invoke.Invoke(Nothing, {"AutoFabPanel.dll", "CTZ_DraneTro", "SetPanelSize", New Object() {1, 0.0, 0.0, 300.0, 500.0}})
        invoke.Invoke(Nothing, {"AutoFabPanel.dll", "CTZ_DraneTro", "CreateOutMaskHalfFDC", New Object() {"top.gbr", True}})

        ' The job is now in mm; a panel taller than wide gets pads 30 in from the short edges and 40 in from the long ones.
        Assert.Equal(1, Board.Current.Units)
        Dim pads = top.Pads.Skip(before).Select(Function(p) (Math.Round(p.X, 3), Math.Round(p.Y, 3))).ToList()
        Assert.Equal({(30.0, -1.854), (270.0, -1.854), (30.0, 501.854), (270.0, 501.854),
                      (-1.854, 40.0), (-1.854, 460.0), (301.854, 40.0), (301.854, 460.0)}, pads)
    End Sub

    <Fact>
    Public Sub RunAutoPanel_StopsAtTheRefusedPermission()
        TestJob.Load()
        TestJob.FreshDb()
        Dim messages As New List(Of String)
        Dim shown As Boolean = False

        Ui.Run(Sub() Call New ClsEntry().RunAutoPanel(),
               Ui.OnMessage(AddressOf messages.Add),
               Ui.On("FrmMain", Sub(f)
                                    shown = True
                                    f.Close()
                                End Sub))

        Assert.Empty(messages)
        Assert.False(shown)
        ' Stopped before the database was looked for.
        Assert.False(File.Exists(TestJob.DbFile))
    End Sub

    <Fact>
    Public Sub ProgramStrings_FollowTheChosenLanguage_NotTheUiCulture()
        TestJob.Load()
        Dim mdl As Type = GetType(ClsEntry).Assembly.GetType("AutoFabPanel.MdlMain")
        Dim saved As Boolean = GP.bIsEng
        Try
            GP.bIsEng = False
            Dim chinese As String = CStr(mdl.GetMethod("MDL_GetProgramString").Invoke(Nothing, {"str_myname"}))
            ' The shape folder is the Chinese tree here (no autofabpanel\customshape), and so its sub-folder name.
            Dim folder As String = CStr(mdl.GetMethod("MDL_GetManualItemShapeFolder").Invoke(Nothing, Nothing))
            GP.bIsEng = True
            Dim english As String = CStr(mdl.GetMethod("MDL_GetProgramString").Invoke(Nothing, {"str_myname"}))

            Assert.Equal("自動板框", chinese)
            Assert.EndsWith("板框程式工具\特殊形狀\手動項目\", folder)
            Assert.Equal("Auto Fab Panel", english)
        Finally
            GP.bIsEng = saved
        End Try
    End Sub

End Class
