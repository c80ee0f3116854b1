Imports System.Reflection
Imports AutoFabPanel
Imports HostStandIn

''' <summary>The panel-item settings dialogs and the manual-item job (FrmMain "Manual item").</summary>
Public Class ItemDialogTests

    ''' <summary>
    ''' MdlMain is Friend, so it is reached by reflection through the assembly that holds ClsEntry.
    ''' Dlgv, Text and the MDL_ calls below all go through this Type.
    ''' </summary>
    Private Shared ReadOnly MdlMain As Type = GetType(ClsEntry).Assembly.GetType("AutoFabPanel.MdlMain")

    ''' <summary>A dialog value held in 006's (Friend) module MdlMain, such as DLGV_LwGap; used late bound.</summary>
    Private Shared Function Dlgv(name As String) As Object
        ' GetField with only a name searches public members, and GetValue(Nothing) reads a Shared
        ' field. The returned object is the live module value, so later changes to it show through
        ' the reference. Reading its members late bound needs Option Strict Off.
        Return MdlMain.GetField(name).GetValue(Nothing)
    End Function

    Private Shared Function Text(key As String) As String
        ' Invokes MDL_GetProgramString with the key. This lets the captions of
        ' SettingsDialogs_BuildFromTheirLayouts be compared with the program's own strings.
        Return CStr(MdlMain.GetMethod("MDL_GetProgramString").Invoke(Nothing, {key}))
    End Function

    ''' <summary>Answers Yes in the open Yes/No message box, handing its text to seen.</summary>
    Private Shared Function Yes(seen As List(Of String)) As Ui.UiStep
        ' Matches the form named MessageBoxForm and reads its non-public msgbox_text instance
        ' field. It then clicks the button whose text, with any & removed, is "Yes". First throws
        ' if the box has no such button.
        Return Ui.On("MessageBoxForm", Sub(box)
                                           seen.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                           box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick()
                                       End Sub)
    End Function

    ''' <summary>
    ''' The job as a panel run leaves it: its job row (order PANEL, panel 4 x 3), the panel's tool list and
    ''' PNL-BED layers on both sides; the crosshair below the panel.
    ''' </summary>
    Private Shared Sub PanelJob()
        ' CursorX and CursorY are added to the Job element. Two PNL-BED layers on Phys 1 and Phys
        ' 2, both on tool list 2, are inserted just before the first AList.
        TestJob.Load(Function(xml) xml.Replace("<Job ", "<Job CursorX=""2"" CursorY=""-0.5"" ").
                         Replace("  <AList Num=""1"">", "  <Layer Id=""5"" Name=""PNL-BED"" Kind=""0"" Phys=""1"" ToolList=""2"" />" & vbLf &
                                                      "  <Layer Id=""6"" Name=""PNL-BED"" Kind=""0"" Phys=""2"" ToolList=""2"" />" & vbLf & "  <AList Num=""1"">"))
        TestJob.FreshDb()
        Call New ClsDBAct_SaveRC().Dispose() ' opens, and so makes, the database
        TestJob.Exec("insert into actionvalue(actionname,pname,oname,layernum,iunit,panelx,panely,bedx,bedy,irk,rundrill,runmap,runinn,runout,runmask,runsilk,runsai,plw,pdw,prw,puw) " &
                     "values('panel','default','PANEL',2,0,4,3,6,5,1,True,False,False,True,False,False,False,1,1,1,1)")
        ' Runs last, once the job layers and the actionvalue row are both in place.
        MdlMain.GetMethod("MDL_GetFabPanelTable").Invoke(Nothing, {True})
    End Sub

    ''' <summary>FrmMain "Manual item", then Frm_SetManualItem with the layer number set up in Frm_SetLayerNo.</summary>
    Private Shared Sub RunLayerNumber(messages As List(Of String), Optional record As String = Nothing)
        ' Frm_SetManualItem has two steps because it appears twice: first to open Frm_SetLayerNo
        ' through btnlayerno, then again after that dialog's OK, to tick the item and run.
        Ui.Run(Sub() Call New ClsEntry().Run(Nothing),
               Ui.On("FrmMain", Sub(f)
                                    f.Get(Of RadioButton)("optmanual").Checked = True
                                    f.Get(Of Button)("btnok").PerformClick()
                                End Sub),
               Ui.On("Frm_SetManualItem", Sub(f) f.Get(Of Button)("btnlayerno").PerformClick()),
               Ui.On("Frm_SetLayerNo", Sub(f)
                                           ' Font size 60 is later read back as "60" in
                                           ' scurrent_mlayerno and as 60.0 in xcustom_mlayerno.
                                           f.Get(Of TextBox)("txtsize").Text = "60"
                                           ' Only the outer box is ticked, which the recorded row
                                           ' shows as chkinn False and chkout True.
                                           f.Get(Of CheckBox)("chkout").Checked = True
                                           f.Get(Of Button)("btnok").PerformClick()
                                       End Sub),
               Ui.On("Frm_SetManualItem", Sub(f)
                                              f.Get(Of CheckBox)("chklayerno").Checked = True
                                              ' With a record name given, chksave2db is ticked and
                                              ' the record chosen in lstrc. The confirmation text
                                              ' then becomes the save line that the second test
                                              ' checks.
                                              If record IsNot Nothing Then
                                                  f.Get(Of CheckBox)("chksave2db").Checked = True
                                                  f.Get(Of ListBox)("lstrc").SelectedItem = record
                                              End If
                                              f.Get(Of Button)("btnrun").PerformClick()
                                          End Sub),
               Yes(messages),
               Ui.OnMessage(AddressOf messages.Add))
    End Sub

    <Fact>
    Public Sub ManualItem_LayerNumber_IsPlacedAtTheCursorAndRecorded()
        PanelJob()
        Dim messages As New List(Of String)
        ' A first run: no cached .cap, so each label's aperture is taught.
        Dim capFolder = CStr(MdlMain.GetMethod("MDL_GetLayerNoFolder").Invoke(Nothing, Nothing)).Replace("\", "/")
        If IO.Directory.Exists(capFolder) Then IO.Directory.Delete(capFolder, True)

        RunLayerNumber(messages)

        ' The only message is the confirmation, its three lines joined with vbLf.
        Assert.Equal({"You are going to perform action below:" & vbLf & "Execute[Layer number]" & vbLf & "Confirm ?"}, messages)
        ' One numbered label per signal layer, on its PNL-BED layer, the block centred on the crosshair.
        Dim labels = Board.Current.Layers.Where(Function(l) l.Name = "PNL-BED").SelectMany(Function(l) l.Pads).ToList()
        ' Two labels: the PanelJob setup has one PNL-BED layer on each of Phys 1 and Phys 2.
        Assert.Equal(2, labels.Count)
        Assert.All(labels, Sub(p) Assert.Contains("AUTOPANEL=LAYERNO-1", p.Attr))
        ' Each label's aperture is the taught number shape of its layer.
        Assert.Equal({"1", "2"}, labels.Select(Function(p) Board.Current.AList(2).Apers.Find(Function(a) a.Num = p.Aper).Custom))
        ' The average of the two label positions must equal the cursor to 6 decimal places. For
        ' example, with CursorX 2, the labels sit symmetrically about X = 2.
        Assert.Equal(Board.Current.CursorX, labels.Average(Function(p) p.X), 6) ' both in the job's units, whatever the item set them to
        Assert.Equal(Board.Current.CursorY, labels.Average(Function(p) p.Y), 6)
        ' Rules out the centring check passing only because both the cursor and the labels ended
        ' up at 0.
        Assert.NotEqual(0.0, Board.Current.CursorX)
        ' Recorded: its settings as the current manual item, and the job's counter row.
        Dim row = TestJob.Query("select pname, fontsize, chkinn, chkout from scurrent_mlayerno").Single()
        ' CStr turns the Boolean columns into "False" and "True" for the comparison.
        Assert.Equal({"default", "60", "False", "True"}, row.Select(Function(v) CStr(v)).ToArray())
        ' The counter is 1 after one run, compared as 1L, a Long.
        Assert.Equal(1L, TestJob.Query("select layerno from manualitem where oname='PANEL'").Single()(0))
    End Sub

    <Fact>
    Public Sub ManualItem_SavedToARecord_KeepsItsSettingsInTheRecord()
        PanelJob()
        Dim messages As New List(Of String)

        RunLayerNumber(messages, "default")

        ' Single() also proves that saving to a record shows just one message.
        Assert.Contains("Save action into format database - default", messages.Single())
        Assert.True(CBool(TestJob.Query("select runlayerno from xcustom_runitem where pname='default'").Single()(0)))
        Assert.Equal(60.0, CDbl(TestJob.Query("select fontsize from xcustom_mlayerno where pname='default'").Single()(0)), 6)
    End Sub

    <Fact>
    Public Sub LineWidthDialog_OuterRingValue_ReachesTheRecordAndReadsBack()
        TestJob.Load()
        TestJob.FreshDb()
        ' lw is the live DLGV_LwGap object, so values written by the dialog and by GetRecord_LWGap
        ' both show through it.
        Dim lw As Object = Dlgv("DLGV_LwGap")

        Ui.Run(Sub() Call New Frm_SetLWGap().ShowDialog(),
               Ui.On("Frm_SetLWGap", Sub(f)
                                         ' Every other box gets a valid number, because the dialog
                                         ' checks every box, as the blank-box test below shows.
                                         For Each t In {"txtlw_inn", "txtgap_inn", "txtring_inn", "txtlw_out", "txtgap_out"}
                                             f.Get(Of TextBox)(t).Text = "4"
                                         Next
                                         f.Get(Of CheckBox)("chkring_out").Checked = True
                                         f.Get(Of TextBox)("txtring_out").Text = "7.5"
                                         f.Get(Of Button)("btnsave").PerformClick()
                                     End Sub))
        Assert.True(lw.ChkRing_out)
        Assert.Equal(7.5, CDbl(lw.Ring_out), 6)

        Using save As New ClsDBAct_SaveRC
            ' Writes the current line-width values under the default record.
            save.SaveManualItem(False, Strings_ItemKind.LineWgap, "default", 0)
        End Using
        ' Zeroed after saving, so the 7.5 read back below can only come from the database.
        lw.Ring_out = 0
        Dim cn As Object = TestJob.OpenDb()
        Try
            ' Reads from the scurrent_ tables with an empty where clause. Close sits in Finally so
            ' the connection is closed even if the read throws.
            Call New ClsDBAct_GetRC().GetRecord_LWGap(cn, "scurrent_", "")
        Finally
            cn.Close()
        End Try

        Assert.Equal(7.5, CDbl(lw.Ring_out), 6)
    End Sub

    <Fact>
    Public Sub CurrentCutHole_IsLoadedWithTheOtherManualItems()
        TestJob.Load()
        TestJob.FreshDb()
        Call New ClsDBAct_SaveRC().Dispose()
        ' Only scurrent_mcuthole gets a row. holeSize is set to 0 next, so the 0.25 checked below
        ' must come from GetManualItemsRecord, and Side from iside.
        TestJob.Exec("insert into scurrent_mcuthole(pname,iside,locunit,dx,dy,csize,cunit) values('default',2,2,0.5,30,0.25,0)")
        Dim cut As Object = Dlgv("DLGV_CutHole")
        cut.holeSize = 0

        Dim cn As Object = TestJob.OpenDb()
        Try
            Call New ClsDBAct_GetRC().GetManualItemsRecord(cn)
        Finally
            cn.Close()
        End Try

        Assert.Equal(0.25, CDbl(cut.holeSize), 6)
        Assert.Equal(2, CInt(cut.Side))
    End Sub

    ''' <summary>
    ''' The rivet-shape and check-line dialogs list their custom-shape folders: on the default record,
    ''' with the data files as 006 makes them, each opens on its empty folder without an error.
    ''' </summary>
    <Fact>
    Public Sub ShapeDialogs_OpenOnTheDefaultRecord_WithTheirShapeFoldersMade()
        TestJob.Load()
        TestJob.FreshDb()
        Call New ClsDBAct_SaveRC().Dispose()
        Dim cn As Object = TestJob.OpenDb()
        Try
            ' Loads the rivet and check-line settings of the default record from the xcustom_
            ' tables. The where clause starts with a space and is passed whole.
            Call New ClsDBAct_GetRC().GetRecord_SetMao(cn, "xcustom_", " where pname='default'")
            Call New ClsDBAct_GetRC().GetRecord_CheckLine(cn, "xcustom_", " where pname='default'")
        Finally
            cn.Close()
        End Try
        Dim errors As New List(Of String), lists As New List(Of String)
        ' Collects exceptions raised inside the dialogs' message loop instead of letting them
        ' break the run. The handler is removed in Finally so later tests are not affected.
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception.Message)
        AddHandler Application.ThreadException, onError
        Try
            ' Each dialog is paired with the name of the list box that shows its shapes. The
            ' folders are empty, so both counts must be 0.
            For Each shown In {Tuple.Create(Of Form, String)(New Frm_SetMao_GetShape(), "lstshape"), Tuple.Create(Of Form, String)(New Frm_SetCheckLine(), "lstname")}
                ' A form shown with ShowDialog is hidden, not disposed, when closed, so Using
                ' disposes each one.
                Using dialog As Form = shown.Item1
                    Ui.Run(Sub() dialog.ShowDialog(),
                           Ui.On(dialog.GetType().Name, Sub(f)
                                                            lists.Add(f.Name & ":" & f.Get(Of ListBox)(shown.Item2).Items.Count)
                                                            f.Close()
                                                        End Sub),
                           Ui.OnMessage(AddressOf errors.Add))
                End Using
            Next
        Finally
            RemoveHandler Application.ThreadException, onError
        End Try

        Assert.Empty(errors)
        Assert.Equal({"Frm_SetMao_GetShape:0", "Frm_SetCheckLine:0"}, lists)
    End Sub

    ''' <summary>
    ''' The dialogs that draw their preview in mils as they open set the job's unit back, and the text
    ''' dialog opens on a ticked inner layer that has no text yet.
    ''' </summary>
    <Fact>
    Public Sub PreviewDialogs_OpenAndLeaveTheJobUnitAsTheyFoundIt()
        TestJob.Load()
        ' Sets the state the dialogs open on: inner text ticked with an empty list, a 0.25 cut
        ' hole, a default.cap in the check-line shape folder, and a blank check-line shape.
        Dim font2 As Object = Dlgv("DLGV_Font2")
        font2.ChkInn = True
        font2.InnValue = New List(Of String)
        Dlgv("DLGV_CutHole").holeSize = 0.25
        Dim shapes = CStr(MdlMain.GetMethod("MDL_GetCheckLineShapeFolder").Invoke(Nothing, Nothing)).Replace("\", "/")
        Directory.CreateDirectory(shapes)
        File.WriteAllText(Path.Combine(shapes, "default.cap"), "<Cap Dim1=""0.1"" Dim2=""0.1"" />")
        Dlgv("DLGV_CHeckLine").Shape = ""
        Dim names = {"Frm_SetLWGap", "Frm_SetCuArea", "Frm_SetCutHole", "Frm_SetFont2", "Frm_SetProcess", "Frm_SetCheckLine"}
        Dim seen As New List(Of String), errors As New List(Of String)
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) errors.Add(e.Exception.Message)
        AddHandler Application.ThreadException, onError
        Try
            For Each name In names
                ' The unit is reset to 0 before each dialog and read after it closes, so each ":0"
                ' in seen shows that one dialog left the unit as it found it.
                WeldeNor.Globals.GCBUNITS = 0
                ' Each dialog is created by name through reflection, since the names are strings
                ' here.
                Using dialog As Form = CType(Activator.CreateInstance(GetType(ClsEntry).Assembly.GetType("AutoFabPanel." & name)), Form)
                    Ui.Run(Sub() dialog.ShowDialog(), Ui.On(name, Sub(f) f.Close()), Ui.OnMessage(AddressOf errors.Add))
                End Using
                seen.Add(name & ":" & CInt(WeldeNor.Globals.GCBUNITS))
            Next
        Finally
            RemoveHandler Application.ThreadException, onError
            File.Delete(Path.Combine(shapes, "default.cap"))
        End Try

        Assert.Empty(errors)
        Assert.Equal(names.Select(Function(n) n & ":0"), seen)
    End Sub

    ''' <summary>Line width: every number box is checked whichever item is ticked, so a blank one keeps the dialog open.</summary>
    <Fact>
    Public Sub LineWidthDialog_ABlankBoxWithOnlyAnOuterItemTicked_KeepsTheDialogOpen()
        TestJob.Load()
        Dim messages As New List(Of String), open As Boolean = False

        Ui.Run(Sub() Call New Frm_SetLWGap().ShowDialog(),
               Ui.On("Frm_SetLWGap", Sub(f)
                                         ' txtgap_out is left blank while chklw_inn is unticked
                                         ' and only the outer ring is ticked. That blank box must
                                         ' still stop the save.
                                         For Each t In {"txtlw_inn", "txtgap_inn", "txtring_inn", "txtlw_out", "txtring_out"}
                                             f.Get(Of TextBox)(t).Text = "4"
                                         Next
                                         f.Get(Of TextBox)("txtgap_out").Text = ""
                                         f.Get(Of CheckBox)("chklw_inn").Checked = False
                                         f.Get(Of CheckBox)("chkring_out").Checked = True
                                         ' The second Frm_SetLWGap step only runs if the dialog is
                                         ' still open after Save. That step sets open, and there
                                         ' must be exactly one message.
                                         f.Get(Of Button)("btnsave").PerformClick()
                                     End Sub),
               Ui.OnMessage(AddressOf messages.Add),
               Ui.On("Frm_SetLWGap", Sub(f)
                                         open = True
                                         f.Close()
                                     End Sub))

        Assert.Single(messages)
        Assert.True(open)
    End Sub

    ''' <summary>Rivet: the unit chosen in the dialog is saved with the sizes typed in it.</summary>
    <Fact>
    Public Sub RivetDialog_SavesTheChosenUnit()
        TestJob.Load()
        TestJob.FreshDb()
        Call New ClsDBAct_SaveRC().Dispose()
        Dim cn As Object = TestJob.OpenDb()
        Try
            Call New ClsDBAct_GetRC().GetRecord_SetMao(cn, "xcustom_", " where pname='default'")
        Finally
            cn.Close()
        End Try
        Dim mao As Object = Dlgv("DLGV_Mao")
        ' Unit is set to 0 first, so reading 1 afterwards shows it came from the combo's index 1.
        ' OnMessage throws, so any message fails the test.
        mao.Unit = 0

        Ui.Run(Sub() Call New Frm_SetMao().ShowDialog(),
               Ui.On("Frm_SetMao", Sub(f)
                                       f.Get(Of ComboBox)("dropunit").SelectedIndex = 1
                                       f.Get(Of Button)("btnsave").PerformClick()
                                   End Sub),
               Ui.OnMessage(Sub(m) Throw New Exception(m)))

        Assert.Equal(1, CInt(mao.Unit))
    End Sub

    ''' <summary>Each settings dialog builds from its layout: captions, and the combo items its code reads by index.</summary>
    <Fact>
    Public Sub SettingsDialogs_BuildFromTheirLayouts()
        ' Split on single spaces. The order matters because forms(0), forms(1) and forms(3) are
        ' Frm_SetManualItem, Frm_SetJobNo and Frm_SetBar_INN.
        Dim names As String() = ("Frm_SetManualItem Frm_SetJobNo Frm_DateFormat Frm_SetBar_INN Frm_SetBar_Out Frm_SetBar_Mask Frm_SetPin_Main " &
            "frm_SetPin_InnOut Frm_SetPin_Map Frm_SetPin_Mask Frm_SetPin_Silk Frm_SetInnHole_LayerSelection Frm_SetInnHole Frm_SetTG Frm_SetTGShape " &
            "Frm_SetMao Frm_SetMao_GetShape Frm_SetPHS Frm_SetCheckBreakHole Frm_SetLC Frm_SetIB Frm_SetLWGap Frm_SetLayerRatio Frm_SetCuArea " &
            "Frm_SetLayerNo Frm_SetCheckLine Frm_SetProcess Frm_SetCutHole Frm_SetFont2 Frm_SetFont2_inner Frm_SetMaskColor Frm_SetSilkColor Frm_SetCustomPad").Split(" "c)
        ' The forms are only constructed, never shown, and the Finally block disposes all of them.
        Dim forms = names.Select(Function(n) CType(Activator.CreateInstance(GetType(ClsEntry).Assembly.GetType("AutoFabPanel." & n)), Form)).ToList()
        Try
            ' Every form must carry a non-empty caption.
            Assert.All(forms, Sub(f) Assert.NotEqual("", f.Text))
            Dim manual = forms(0)
            ' 5.15: the group captions are the item names ClsAct_ManualItemCreation.Act compares with.
            Assert.Equal(Text(Strings_ItemKind.LayerNo), manual.Get(Of GroupBox)("gplayerno").Text)
            Assert.Equal(Text(Strings_ItemKind.CutHole), manual.Get(Of GroupBox)("gpcuthole").Text)
            ' The custom-pad caption is keyed by CustomPad with "3" appended.
            Assert.Equal(Text(Strings_ItemKind.CustomPad & "3"), manual.Get(Of GroupBox)("gpctpad3").Text)
            ' Unit combos list the units in GCB_UNITS order; the mirror combo's index 0 is "auto".
            Assert.Equal({"Inch", "MM", "Mil", "Micron"}, forms(1).Get(Of ComboBox)("dropunit").Items.Cast(Of String)())
            Assert.Equal("Auto", forms(1).Get(Of ComboBox)("dropmirror3").Items(0))
            ' Frm_SetBar_INN's dropstarside_up must hold 12 items, because the code reads it by
            ' index.
            Assert.Equal(12, forms(3).Get(Of ComboBox)("dropstarside_up").Items.Count)
        Finally
            forms.ForEach(Sub(f) f.Dispose())
        End Try
    End Sub

End Class
