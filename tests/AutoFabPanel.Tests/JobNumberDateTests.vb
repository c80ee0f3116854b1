Imports AutoFabPanel
Imports HostStandIn

''' <summary>The date of the job-number text, in the format chosen in its settings (Frm_SetJobNo, Frm_DateFormat).</summary>
Public Class JobNumberDateTests

    ''' <summary>
    ''' Ui.Run starts the wizard and handles each form with the next matching Ui.On step as the form
    ''' opens, so the steps must follow the order the forms appear. Frm_SetJobNo appears twice:
    ''' first to open the date-format dialog, then again after that dialog closes, to read the
    ''' result and save.
    ''' </summary>
    <Fact>
    Public Sub JobNumber_ShowsTheDateInTheChosenFormat_InThePreviewAndOnThePanel()
        ' A two-layer run reads no TG, rivet or align-hole flag: start with them off.
        DLGV_RunItem.TG = False
        DLGV_RunItem.Mao = False
        DLGV_RunItem.InnerHole = False
        ' The job's XML is edited before loading. The outline layer's Kind changes from 2 to 0 and
        ' the layer is tied to physical layer 3, which is inserted before layer 1 as an OUTLINE of
        ' type 7, so the board size is read from it.
        TestJob.Load(Function(xml) xml.Replace("<Layer Id=""4"" Name=""outline.gbr"" Kind=""2""", "<Layer Id=""4"" Name=""outline.gbr"" Kind=""0"" Phys=""3""") _
                                      .Replace("<Layer Id=""1""", "<Phys Num=""3"" Name=""OUTLINE"" Side=""3"" Type=""7"" /><Layer Id=""1"""))
        ' Each test gets its own empty database, so records saved by other tests cannot change the
        ' defaults this run starts from.
        TestJob.FreshDb()
        ' Both strings are filled inside the second Frm_SetJobNo handler and are checked only
        ' after Ui.Run returns.
        Dim preview As String = "", shown As String = ""

        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Ui.On("FrmMain", Sub(f)
                                    f.Get(Of RadioButton)("optdefault").Checked = True
                                    f.Get(Of Button)("btnok").PerformClick()
                                End Sub),
               Ui.On("FrmSetJob", Sub(f)
                                      f.Get(Of TextBox)("txtbx").Text = "6"
                                      f.Get(Of TextBox)("txtby").Text = "4.5"
                                      f.Get(Of CheckBox)("chkdrl").Checked = True
                                      f.Get(Of CheckBox)("chkouter").Checked = True
                                      f.Get(Of Button)("btnnext").PerformClick()
                                  End Sub),
               Ui.On("Frm_SetPanelItems", Sub(f) f.Get(Of Button)("btnsetjobno").PerformClick()),
               Ui.On("Frm_SetJobNo", Sub(f) f.Get(Of Button)("btndateformat").PerformClick()),
               Ui.On("Frm_DateFormat", Sub(f)
                                           ' The format is chosen by its position in the list, so
                                           ' reordering Frm_DateFormat's list changes which format
                                           ' this test picks.
                                           f.Get(Of ListBox)("lst").SelectedIndex = 1 ' yyyy/mm/dd
                                           f.Get(Of Button)("btnok").PerformClick()
                                       End Sub),
               Ui.On("Frm_SetJobNo", Sub(f)
                                         shown = f.Get(Of TextBox)("txtdate").Text
                                         ' The preview is read from the board's "Font" layer while
                                         ' Frm_SetJobNo is still open; that layer must hold
                                         ' exactly one text, or Single throws.
                                         preview = Board.Current.Layers.Single(Function(l) l.Name = "Font").Texts.Single().Str
                                         f.Get(Of Button)("btnsave").PerformClick()
                                     End Sub),
               Ui.On("Frm_SetPanelItems", Sub(f) f.Get(Of Button)("btnrun").PerformClick()))

        ' In .NET custom formats, MM is the month (mm would be minutes), and "/" takes the current
        ' culture's date separator.
        Dim today As String = Date.Today.ToString("yyyy/MM/dd")
        Assert.Equal(today, shown)
        ' The spaces on both sides check that the date stands as its own word inside the
        ' job-number text.
        Assert.Contains(" " & today & " ", preview)
        Assert.All(Board.Current.Layers.Where(Function(l) l.Name = "PNL-COMP"), Sub(l) Assert.Contains(" " & today & " ", l.Texts.Single().Str))
    End Sub

End Class
