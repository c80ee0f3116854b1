<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' ExtractBOMfromXLS.fnCallDll as the host calls it: the dialog opens on a copy of a sample BOM,
''' the test maps columns and rows through the dialog's controls and the sheet view.
''' </summary>
Public Class ExtractBOMTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own folder named by a fresh
    ''' GUID, and its copies and text BOMs never meet another test's.
    ''' </summary>
    Private ReadOnly m_dir As String = Path.Combine(Path.GetTempPath(), "xlsBOMdll.Tests", Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Runs after each test and deletes the folder with everything in it, including the text BOM
    ''' that the dll wrote beside the copy.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(m_dir) Then Directory.Delete(m_dir, True)
    End Sub

    ' A copy of the sample in its own folder: the text BOM is written beside it.
    Private Function Sample(name As String) As String
        Directory.CreateDirectory(m_dir)
        Dim file As String = Path.Combine(m_dir, name)
        ' The sample comes from the data folder beside the test binaries. File.Copy throws if the
        ' target already exists, so a test can copy each sample name only once.
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", Path.GetFileName(name)), file)
        Return file
    End Function

    Private Function TextBom(name As String) As String
        ' The name is the sample's base name, an underscore, today's date as dd-MM-yy, and .txt.
        ' The test must read the file on the same day it was written.
        Return Path.Combine(m_dir, name & "_" & Date.Now.ToString("dd-MM-yy") & ".txt")
    End Function

    Private Shared Function CallDll(file As String, widths() As Integer, ParamArray steps() As UiStep) As Short
        ' fnCallDll fills the caller's widths array in place and returns 1 for OK and 2 for cancel
        ' or refusal, as the asserts below expect.
        Return Run(Function() New xlsBOMdll.ExtractBOMfromXLS().fnCallDll(file, widths), steps)
    End Function

    ' Maps a column by selecting a cell of it in the sheet and pressing the field's ".." button.
    Private Shared Sub Pick(f As Form, col As Integer, button As String)
        f.SelectCell(2, col)
        f.Press(button)
    End Sub

    <Fact>
    Public Sub Csv_OkWritesTextBomAndReturnsWidths()
        Dim file As String = Sample("bom.csv")
        ' Fifteen slots, indices 0 to 14, one for each field position listed in the comment above
        ' the widths assert.
        Dim widths(14) As Integer
        Dim result As Short = CallDll(file, widths,
            OnBom(Sub(f)
                      Pick(f, 1, "cmdSelRefDeg")
                      Pick(f, 2, "cmdSelPartNum")
                      f.Get(Of TextBox)("txtColumnPkgNum").Text = "C"
                      f.Get(Of TextBox)("txtColumnValue1").Text = "D"
                      f.Get(Of TextBox)("txtColumnDesc").Text = "E"
                      ' Overwriting with the selected rows 2 to 5 gives "$2:$5,", and the RefDes
                      ' label joins column A with those rows.
                      f.SelectRows(2, 5)
                      f.Press("cmdOverwriteRowRanges")
                      Assert.Equal("$2:$5,", f.Get(Of TextBox)("txtRowRanges").Text)
                      Assert.Equal("A2:A5,", f.Get(Of Label)("lblRangeRefDes").Text)
                      f.Press("cmdOK")
                  End Sub))

        Assert.Equal(1S, result)
        ' PartNum, AltPartNum, RefDes, PkgName, ... Value1 (8), ... Desc (14): longest text + 2.
        Assert.Equal(New Integer() {15, 0, 4, 7, 0, 0, 0, 0, 6, 0, 0, 0, 0, 0, 21}, widths)
        ' Fields are left-aligned and padded to their widths. For example, RES-10K-0603 (12
        ' characters) is padded to 15, and R1 to 4. Only the four selected rows give non-empty
        ' lines.
        Dim lines() As String = IO.File.ReadAllLines(TextBom("bom"))
        Assert.Equal("RES-10K-0603   R1  0603   10k   Resistor 10k 1%      ", lines(0))
        Assert.Equal("CAP-100N-0402  C1  0402   100n  Capacitor 100nF X7R  ", lines(2))
        Assert.Equal("IC-LM358       U1  SOIC8        Dual op amp          ", lines(3))
        Assert.Equal(4, lines.Count(Function(l) l.Length > 0))
    End Sub

    <Fact>
    Public Sub Xlsx_TextBomHoldsCellsAsExcelShowsThem()
        Dim file As String = Sample("bom.xlsx")
        Dim widths(14) As Integer
        Dim result As Short = CallDll(file, widths,
            OnBom(Sub(f)
                      f.Get(Of TextBox)("txtColumnRefDeg").Text = "A"
                      f.Get(Of TextBox)("txtColumnPartNum").Text = "B"
                      f.Get(Of TextBox)("txtColumnValue1").Text = "D"
                      f.Get(Of TextBox)("txtRowRanges").Text = "$2:$3,"
                      f.Press("cmdOK")
                  End Sub))

        Assert.Equal(1S, result)
        ' The value cells carry the number format 0.00.
        Assert.Equal({"RES-4K7-0603  R1  " & 4.7.ToString("0.00") & "   ", "CAP-10U-0805  C1  " & 10.ToString("0.00") & "  "},
                     IO.File.ReadAllLines(TextBom("bom")).Take(2).ToArray())
    End Sub

    <Fact>
    Public Sub Cancel_Returns2AndWritesNothing()
        Dim file As String = Sample("bom.csv")
        Dim widths(14) As Integer
        Dim result As Short = CallDll(file, widths,
            OnBom(Sub(f)
                      f.Get(Of TextBox)("txtColumnRefDeg").Text = "A"
                      f.Press("cmdCancel")
                  End Sub))

        ' Cancel leaves the widths array untouched, so every width is still 0.
        Assert.Equal(2S, result)
        Assert.False(IO.File.Exists(TextBom("bom")))
        Assert.All(widths, Sub(w) Assert.Equal(0, w))
    End Sub

    <Fact>
    Public Sub OtherExtension_IsRefused()
        ' The .txt file is written directly because fnCallDll refuses it before any dialog opens;
        ' the only step given handles its message.
        Dim file As String = Path.Combine(m_dir, "bom.txt")
        Directory.CreateDirectory(m_dir)
        IO.File.WriteAllText(file, "R1")
        Dim message As String = Nothing
        Dim widths(14) As Integer

        Assert.Equal(2S, CallDll(file, widths, OnMessage(Sub(m) message = m)))
        Assert.Contains("extension", message)
    End Sub

    <Fact>
    Public Sub Ok_WithoutRefDesAndPartNum_KeepsTheDialogOpen()
        Dim file As String = Sample("bom.csv")
        Dim widths(14) As Integer
        Dim message As String = Nothing
        Dim result As Short = CallDll(file, widths,
            OnBom(Sub(f)
                      ' Only RefDes is mapped. OK then shows a message naming Part Number and
                      ' leaves the dialog open, so the last step cancels, which gives result 2.
                      f.Get(Of TextBox)("txtColumnRefDeg").Text = "A"
                      f.Press("cmdOK")
                  End Sub),
            OnMessage(Sub(m) message = m),
            OnBom(Sub(f) f.Press("cmdCancel")))

        Assert.Contains("Part Number", message)
        Assert.Equal(2S, result)
        Assert.False(IO.File.Exists(TextBom("bom")))
    End Sub

    <Fact>
    Public Sub ToggleView_ShowsTheTextBomThenTheSheetAgain()
        Dim file As String = Sample("bom.csv")
        Dim widths(14) As Integer
        Dim shown As String = Nothing
        CallDll(file, widths,
            OnBom(Sub(f)
                      f.Get(Of TextBox)("txtColumnRefDeg").Text = "A"
                      f.Get(Of TextBox)("txtColumnPartNum").Text = "B"
                      ' Only row 5 is used, so the part width is 8 ("IC-LM358") plus 2, which
                      ' gives 10, as the StartsWith checks.
                      f.Get(Of TextBox)("txtRowRanges").Text = "$5:$5,"
                      f.Press("cmdToggleBOMview")
                  End Sub),
            [On]("FrmExtractBOM", Sub(f)
                                      shown = f.Get(Of Control)("WebBrowserXLS").Controls.OfType(Of TextBox)().Single().Text
                                      Assert.False(f.Get(Of Button)("cmdOK").Enabled)
                                      f.Press("cmdToggleBOMview")
                                  End Sub, Function(f) f.Get(Of Label)("lblExcelFileName").Text.EndsWith(".txt")),
            OnBom(Sub(f)
                      Assert.True(f.Sheet().Visible)
                      f.Press("cmdCancel")
                  End Sub))

        Assert.StartsWith("IC-LM358  U1  ", shown)
    End Sub

    ' Row ranges: each entry "$first:$last," with rows 1 to 65536, else the whole used range.
    ' Column letters: A to Z, then AA to IV; a letter and a digit, or a column past IV, is none.
    <Theory>
    <InlineData("A", "$2:$5,", "A2:A5,")>
    <InlineData("A", "$2:$3,$5:$5,", "A2:A3,A5:A5,")>
    <InlineData("A", "$2:$5", "A2:A5")>
    <InlineData("A", "", "A1:A5")>
    <InlineData("A", "$2:$5,$7,", "A1:A5")>
    <InlineData("A", "2:5,", "A1:A5")>
    <InlineData("A", "$2:$x,", "A1:A5")>
    <InlineData("A", "$0:$3,", "A1:A5")>
    <InlineData("A", "$1:$70000,", "A1:A5")>
    <InlineData("AZ", "", "AZ1:AZ5")>
    <InlineData("A1", "", "<<NONE>>")>
    <InlineData("JA", "", "<<NONE>>")>
    <InlineData("IW", "", "<<NONE>>")>
    Public Sub ColumnAndRowRanges_AreValidatedAsTyped(column As String, ranges As String, label As String)
        Dim file As String = Sample("bom.csv")
        Dim widths(14) As Integer
        Dim shown As String = Nothing
        CallDll(file, widths,
            OnBom(Sub(f)
                      f.Get(Of TextBox)("txtColumnRefDeg").Text = column
                      f.Get(Of TextBox)("txtRowRanges").Text = ranges
                      ' The label is read right after typing, so it already reflects the text just
                      ' set. An invalid range falls back to the sheet's used rows 1 to 5.
                      shown = f.Get(Of Label)("lblRangeRefDes").Text
                      f.Press("cmdCancel")
                  End Sub))

        Assert.Equal(label, shown)
    End Sub

    <Theory>
    <InlineData("$4:$5,$2:$4,", "$2:$5,")>
    <InlineData("$5:$5,$3:$2,", "$2:$3,$5:$5,")>
    <InlineData("$2:$2,$3:$3,", "$2:$3,")>
    Public Sub Consolidate_MergesRangesInRowOrder(ranges As String, consolidated As String)
        Dim file As String = Sample("bom.csv")
        Dim widths(14) As Integer
        Dim shown As String = Nothing
        CallDll(file, widths,
            OnBom(Sub(f)
                      f.Get(Of TextBox)("txtRowRanges").Text = ranges
                      ' Ranges are sorted by first row. A reversed range such as $3:$2 becomes
                      ' rows 2 to 3, and touching ranges such as $2:$2 and $3:$3 merge.
                      f.Press("cmdConsolidateRowRanges")
                      shown = f.Get(Of TextBox)("txtRowRanges").Text
                      f.Press("cmdCancel")
                  End Sub))

        Assert.Equal(consolidated, shown)
    End Sub

    <Fact>
    Public Sub OverlappingRanges_WriteEachRowOnce()
        Dim file As String = Sample("bom.csv")
        Dim widths(14) As Integer
        CallDll(file, widths,
            OnBom(Sub(f)
                      f.Get(Of TextBox)("txtColumnRefDeg").Text = "A"
                      f.Get(Of TextBox)("txtColumnPartNum").Text = "B"
                      ' Rows 3–4 and 2–3 overlap on row 3. Each of rows 2, 3 and 4 is written
                      ' once, in row order, and the part width is 13 ("CAP-100N-0402") plus 2,
                      ' which gives 15.
                      f.Get(Of TextBox)("txtRowRanges").Text = "$3:$4,$2:$3,"
                      f.Press("cmdOK")
                  End Sub))

        Assert.Equal({"RES-10K-0603   R1  ", "RES-10K-0603   R2  ", "CAP-100N-0402  C1  "},
                     IO.File.ReadAllLines(TextBom("bom")).Where(Function(l) l.Length > 0).ToArray())
    End Sub

    <Fact>
    Public Sub InvalidRowRange_IsReportedAndTheUsedRangeWritten()
        Dim file As String = Sample("bom.csv")
        Dim widths(14) As Integer
        Dim message As String = Nothing
        Dim result As Short = CallDll(file, widths,
            OnBom(Sub(f)
                      f.Get(Of TextBox)("txtColumnRefDeg").Text = "A"
                      f.Get(Of TextBox)("txtColumnPartNum").Text = "B"
                      ' "$9," has no colon, so the message quotes it. OK still succeeds and writes
                      ' the whole used range of five lines, header included.
                      f.Get(Of TextBox)("txtRowRanges").Text = "$2:$3,$9,"
                      f.Press("cmdOK")
                  End Sub),
            OnMessage(Sub(m) message = m))

        Assert.Contains("$9", message)
        Assert.Equal(1S, result)
        Dim lines() As String = IO.File.ReadAllLines(TextBom("bom")).Where(Function(l) l.Length > 0).ToArray()
        Assert.Equal(5, lines.Length)
        ' The header is padded the same way: "PartNumber" (10 characters) to 15 and "RefDes" (6
        ' characters) plus 2, which gives 8.
        Assert.Equal("PartNumber     RefDes  ", lines(0))
    End Sub

    <Fact>
    Public Sub RowRange_TypedCharacterByCharacter_WritesThoseRows()
        Dim file As String = Sample("bom.csv")
        Dim widths(14) As Integer
        Dim result As Short = CallDll(file, widths,
            OnBom(Sub(f)
                      f.Get(Of TextBox)("txtColumnRefDeg").Text = "A"
                      f.Get(Of TextBox)("txtColumnPartNum").Text = "B"
                      ' AppendText changes the text once per character, so partial entries such as
                      ' "$3:" are checked along the way; the final text still maps to A3:A4.
                      For Each c As Char In "$3:$4,"
                          f.Get(Of TextBox)("txtRowRanges").AppendText(c)
                      Next
                      Assert.Equal("A3:A4,", f.Get(Of Label)("lblRangeRefDes").Text)
                      f.Press("cmdOK")
                  End Sub))

        Assert.Equal(1S, result)
        Assert.Equal({"RES-10K-0603   R2  ", "CAP-100N-0402  C1  "},
                     IO.File.ReadAllLines(TextBom("bom")).Where(Function(l) l.Length > 0).ToArray())
    End Sub

End Class
