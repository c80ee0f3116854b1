Imports AutoFabPanel
Imports HostStandIn

''' <summary>The shipped "default" record, run by Default in the panel wizard on a 4-layer job.</summary>
Public Class DefaultRecordTests

    ''' <summary>
    ''' Each Replace edits the base job text, and the order matters. The first Replace adds IN1,
    ''' IN2, BOTTOM and OUTLINE physical entries. The second moves every layer bound to Phys 2 onto
    ''' Phys 4, following BOTTOM. The third binds outline.gbr to Phys 5. in1.gbr and in2.gbr are
    ''' inserted last, so their Phys="2" is not renumbered to 4 by the second Replace.
    ''' </summary>
    <Fact>
    Public Sub Default_OnAFourLayerJob_CreatesThePanelWithoutAnError()
        ' Two negative inner layers between top and bottom; the outline a physical OUTLINE layer.
        TestJob.Load(Function(xml) xml.Replace("<Phys Num=""2"" Name=""BOTTOM"" Side=""1"" Type=""2"" />",
                                               "<Phys Num=""2"" Name=""IN1"" Side=""2"" Type=""2"" /><Phys Num=""3"" Name=""IN2"" Side=""2"" Type=""2"" />" &
                                               "<Phys Num=""4"" Name=""BOTTOM"" Side=""1"" Type=""2"" /><Phys Num=""5"" Name=""OUTLINE"" Side=""3"" Type=""7"" />") _
                                      .Replace("Phys=""2""", "Phys=""4""") _
                                      .Replace("<Layer Id=""4"" Name=""outline.gbr"" Kind=""2""", "<Layer Id=""4"" Name=""outline.gbr"" Kind=""0"" Phys=""5""") _
                                      .Replace("<Layer Id=""3""", "<Layer Id=""5"" Name=""in1.gbr"" Kind=""0"" Phys=""2"" ToolList=""1"" Polarity=""1"" />" &
                                               "<Layer Id=""6"" Name=""in2.gbr"" Kind=""0"" Phys=""3"" ToolList=""1"" Polarity=""1"" /><Layer Id=""3"""))
        TestJob.FreshDb()
        ' Collects the text of every message the run shows; the test passes only if it stays
        ' empty.
        Dim messages As New List(Of String)

        ' Ui.Run starts ClsEntry.Run with Nothing and answers each form as it opens: the main
        ' dialog, then the job setup, then the panel items. OnMessage takes any message text
        ' instead of showing it.
        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Ui.On("FrmMain", Sub(f)
                                    f.Get(Of RadioButton)("optdefault").Checked = True
                                    f.Get(Of Button)("btnok").PerformClick()
                                End Sub),
               Ui.On("FrmSetJob", Sub(f)
                                      ' A panel size of 6 by 4.5, in whatever unit the job setup
                                      ' dialog uses.
                                      f.Get(Of TextBox)("txtbx").Text = "6"
                                      f.Get(Of TextBox)("txtby").Text = "4.5"
                                      ' Drill, outer and inner items are all ticked, so the inner
                                      ' layers added above are part of the run that the assertions
                                      ' check.
                                      For Each c In {"chkdrl", "chkouter", "chkinner"}
                                          f.Get(Of CheckBox)(c).Checked = True
                                      Next
                                      f.Get(Of Button)("btnnext").PerformClick()
                                  End Sub),
               Ui.On("Frm_SetPanelItems", Sub(f) f.Get(Of Button)("btnrun").PerformClick()),
               Ui.OnMessage(AddressOf messages.Add))

        Assert.Empty(messages)
        ' Panel layers are found by "PNL" in their name. Physical numbers of 0 or less are
        ' dropped, and Distinct is used because several PNL layers can share one physical layer.
        Dim panel As List(Of Layer) = Board.Current.Layers.Where(Function(l) l.Name.Contains("PNL")).ToList()
        ' Panel layers on all four signal layers, and every panel pad has its aperture.
        Assert.Equal({1, 2, 3, 4}, panel.Select(Function(l) l.Phys).Where(Function(p) p > 0).Distinct().OrderBy(Function(p) p))
        ' A pad whose Aper is 0 counts as a pad with no aperture.
        Assert.DoesNotContain(panel.SelectMany(Function(l) l.Pads), Function(p) p.Aper = 0)
    End Sub

End Class
