Imports AutoFabPanel
Imports HostStandIn

''' <summary>Where the quick panel marks (CLSMain_BelbeRix.ShowDialog) go against the job's outline.</summary>
Public Class QuickMarkExtentsTests

    <Fact>
    Public Sub Marks_FrameASixByThreeInchOutline()
        ' The outline layer named "outline", 6 x 3 in at the origin.
        TestJob.Load(Function(xml) xml.Replace("Name=""outline.gbr""", "Name=""outline""").Replace("X2=""4"" Y2=""0""", "X2=""6"" Y2=""0""") _
                                      .Replace("X1=""4"" Y1=""0"" X2=""4""", "X1=""6"" Y1=""0"" X2=""6""").Replace("X1=""4"" Y1=""3""", "X1=""6"" Y1=""3"""))

        Ui.Run(Sub() Call New CLSMain_BelbeRix().ShowDialog(),
               Ui.On("FrmMain_BelbeRix", Sub(f)
                                             f.Get(Of TextBox)("txtono").Text = "JOB1"
                                             f.Get(Of Button)("btnrun").PerformClick()
                                         End Sub))

        Dim inch As Double = {1, 1 / 25.4, 0.001, 1 / 25400.0}(Board.Current.Units)
        Dim marks As List(Of Trace) = Board.Current.Layers.Single(Function(l) l.Name = "PNL").Traces
        Dim xs = marks.SelectMany(Function(t) {t.X1, t.X2}), ys = marks.SelectMany(Function(t) {t.Y1, t.Y2})
        ' The L corners 0.5 mm out, the centre lines out to 10.5 mm (1.5 + 2 x 0.5 + 8) past each edge.
        Assert.Equal({-0.413, -0.413, 6.413, 3.413}, {xs.Min(), ys.Min(), xs.Max(), ys.Max()}.Select(Function(v) Math.Round(v * inch, 3)))
        ' The lower-left L corner's vertex, 0.5 mm out of the outline's corner.
        Assert.Contains(marks, Function(t) Math.Round(t.X2 * inch, 4) = -0.0197 And Math.Round(t.Y2 * inch, 4) = -0.0197)
    End Sub

End Class
