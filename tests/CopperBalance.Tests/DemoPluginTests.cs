/*
 * Calls each plug-in entry point as the host would, with a job loaded by Board.Load from the test
 * output folder. The dialog each one opens is driven by Ui.Run steps that set controls and click
 * buttons. Results are read back from the job's layers and parts, from out values and argument
 * arrays, from the frResults list boxes, or from the report viewer's table. Parallel runs are
 * disabled for the assembly because the tests share Application.OpenForms and the job last loaded.
 * Each test instance gets its own temp folder for the files the plug-ins write.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CopperBalance.BarCode;
using CopperBalance.CadXY;
using CopperBalance.DFMReport2;
using CopperBalance.GCUserForms;
using HostStandIn;
using WeldeNor;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CopperBalance.Tests
{
    /// <summary>
    /// The six plug-ins of WindowsFormsDemoForm.cs, called as the host calls them, their dialogs
    /// driven by their controls; the board is the host stand-in's job document.
    /// </summary>
    public class DemoPluginTests : IDisposable
    {
        /// <summary>
        /// The test output folder, where the jobs and bom.csv are looked up.
        /// </summary>
        static readonly string Dir = AppDomain.CurrentDomain.BaseDirectory;
        /// <summary>
        /// A new folder under the temp path for each test instance, holding report data files and
        /// copies; the Guid keeps runs apart.
        /// </summary>
        readonly string tmp = Path.Combine(Path.GetTempPath(), "CopperBalance.Tests", Guid.NewGuid().ToString("N"));

        public DemoPluginTests()
        {
            Directory.CreateDirectory(tmp);
        }

        public void Dispose()
        {
            // Closes forms left open when a step failed or a dialog stayed up, then deletes the
            // temp folder with everything in it.
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList()) f.Close();
            Directory.Delete(tmp, true);
        }

        /// <summary>
        /// Tests that discard the returned Board still need this call, because the plug-ins then
        /// run on that job.
        /// </summary>
        static Board Load(string job) => Board.Load(Path.Combine(Dir, job));

        /// <summary>
        /// The results form names its list boxes lb1, lb2 and so on, one for each kind of
        /// difference.
        /// </summary>
        static ListBox Lines(frResults fr, int n) => Ui.Get<ListBox>(fr, "lb" + n);

        /// <summary>
        /// Single fails if the plug-in left no results form or more than one.
        /// </summary>
        static frResults Results() => Application.OpenForms.OfType<frResults>().Single();

        // ---- CAD-XY compare / merge

        /// <summary>The dialog's OK, with the side, layers and tolerance it offers or is given.</summary>
        static Ui.Step CadXYOk(string tol, Action<frCadXY> more = null) => Ui.On<frCadXY>(f =>
        {
            // The tolerance is set first and OK is pressed last, so any extra choices made by more
            // are in place when OK is pressed.
            Ui.SetText(f, "tbTol", tol);
            more?.Invoke(f);
            Ui.Click(f, "btOK");
        });

        [Fact]
        public void CompareReportsEachKindOfDifferenceAndLeavesTheJob()
        {
            Board b = Load("jobs/cadxy.xml");
            // Counted before the run, so the final asserts show that Merge(0) changed neither
            // layers nor parts.
            int layers = b.Layers.Count, parts = b.Parts.Count;

            // Merge(0) only compares, and the summary label checked below says so.
            Assert.True(Ui.Run(() => new CADXYM().Merge(0), CadXYOk("0.005")));

            frResults fr = Results();
            Assert.Contains("C1", Assert.Single(Lines(fr, 1).Items.Cast<string>()));       // part without CAD part
            // Only the last space-separated word of each line is compared: the reference and its
            // coordinates.
            Assert.Equal(new[] { "U3(4.05,1)", "X9(5,5)" },                                 // CAD parts without part
                         Lines(fr, 2).Items.Cast<string>().Select(l => l.Substring(l.LastIndexOf(' ') + 1)));
            string extra = Assert.Single(Lines(fr, 3).Items.Cast<string>());               // two CAD parts on U2
            Assert.Contains("There are 2 CAD parts within", extra);
            Assert.Contains("CAD part U2(4,1) was matched", extra);
            // Tolerance 0.005 is below U1's 0.01 offset, so the offset is reported.
            Assert.Contains("U1", Assert.Single(Lines(fr, 4).Items.Cast<string>()));       // centroid 0.01 off
            Assert.StartsWith("Rotation value differs by 90", Assert.Single(Lines(fr, 5).Items.Cast<string>()));
            Assert.Empty(Lines(fr, 6).Items);
            Assert.Contains("comparison only", Ui.Get<Label>(fr, "lbSummary").Text);
            Assert.Equal(layers, b.Layers.Count);
            Assert.Equal(parts, b.Parts.Count);
        }

        [Fact]
        public void MergeWritesTheMatchedPartsOnANewLayerOfThePartSide()
        {
            Board b = Load("jobs/cadxy.xml");
            // Merge(1) writes the matched parts; the checks choose where each value is taken from.
            Assert.True(Ui.Run(() => new CADXYM().Merge(1), CadXYOk("0.005", f =>
            {
                Ui.Check(f, "rbcent2", true);   // part layer centroid
                Ui.Check(f, "rboren", true);    // CAD rotation
                Ui.Check(f, "rbrefd", true);    // CAD refdes
            })));

            // Picks the first copper layer (Kind 0) on physical layer 1, because its index must
            // equal the first such index. The merge's new layer is expected to be that one,
            // matching the P1.1 name in the summary.
            Layer merged = b.Layers.Single(l => l.Kind == 0 && l.Phys == 1 && b.Layers.IndexOf(l) == b.Layers.FindIndex(x => x.Kind == 0 && x.Phys == 1));
            var made = b.Parts.Where(p => p.Layer == merged.Id).OrderBy(p => p.Ref).ToList();
            Assert.Equal(new[] { "R1", "U1", "U2" }, made.Select(p => p.Ref));
            // made is ordered by Ref, so index 0 is R1 and index 1 is U1.
            Assert.Equal(1.0, made[1].X, 9);                 // U1 at the part layer's centroid, not the CAD one
            Assert.Equal(0.0, made[0].Rot, 9);               // R1 turned as in the CAD data
            Assert.Contains("layer is now named P1.1", Ui.Get<Label>(Results(), "lbSummary").Text);
        }

        [Fact]
        public void ToleranceDecidesWhichCentroidsAreReported()
        {
            Load("jobs/cadxy.xml");
            // The layers come from the named groups and are compared directly through CadXYLib,
            // with no dialog.
            EDatalayer gc = new ELayerGroup("place top")[1], cad = new ELayerGroup("CAD-XY top")[1];
            // Each call uses a new CadXYLib and writes its own file named after the tolerance, so
            // the two reports don't mix.
            string Report(double tol)
            {
                var lib = new CadXYLib(false);
                lib.do_lyr_compare_merge(false, gc, cad, null, tol);
                string file = Path.Combine(tmp, tol + ".txt");
                lib.WritePrint(true, file);
                return File.ReadAllText(file);
            }
            // 0.005 is below U1's 0.01 offset, so it is reported; 0.02 is above it, so nothing is.
            Assert.Contains("centroids are off by 0.01 inch: CAD part U1", Report(0.005));
            Assert.DoesNotContain("centroids are off by 0.01", Report(0.02));
        }

        [Fact]
        public void DialogOffersTheLayersOfTheChosenSide()
        {
            Load("jobs/cadxy.xml");
            string cad = null, gc = null;
            // Only the side is changed. Both boxes are read afterwards to show that they follow
            // that side, and Cancel then closes without comparing or merging.
            Ui.Run(() => new frCadXY(new CadXYLib(true)).ShowDialog(), Ui.On<frCadXY>(f =>
            {
                Ui.Check(f, "rbBot", true);
                cad = Ui.Get<TextBox>(f, "tbcadxy").Text;
                gc = Ui.Get<TextBox>(f, "tbprod").Text;
                Ui.Click(f, "btCancel");
            }));
            // Both boxes show the bottom side's layers, each with its name in quotes.
            Assert.Equal("U.2 \"CAD-XY bot\"", cad);
            Assert.Equal("P2.1 \"place bot\"", gc);
        }

        // ---- Text edit

        [Fact]
        public void TextEditGivesBackTheEditedLines()
        {
            // The array holds the view (1 is the text edit), the text with CRLF line ends, and a
            // slot where the edited text comes back.
            object[] args = { 1, "first\r\nsecond", null };
            string[] shown = null;
            int ret = 0;
            Ui.Run(() => ret = new GCUserDialog().ShowWinForm(args), Ui.On<frmTextEdit>(f =>
            {
                TextBox tb = Ui.Get<TextBox>(f, "tbText");
                shown = tb.Lines;
                tb.Lines = new[] { "first", "changed" };
                Ui.Click(f, "btOK");
            }));
            // The CRLF text shows as two lines, and the edit comes back joined with LF only.
            Assert.Equal(new[] { "first", "second" }, shown);
            Assert.Equal(1, ret);
            Assert.Equal("first\nchanged", args[2]);
        }

        [Fact]
        public void TextEditCancelLeavesTheTextAndOtherViewsShowNothing()
        {
            // The output slot starts as "old", so the assert shows that Cancel leaves it
            // untouched.
            object[] args = { 1, "text", "old" };
            int ret = -1;
            Ui.Run(() => ret = new GCUserDialog().ShowWinForm(args), Ui.On<frmTextEdit>(f => Ui.Click(f, "btCancel")));
            Assert.Equal(0, ret);
            Assert.Equal("old", args[2]);
            // View 2 is called outside Ui.Run, so it must show no modal form; it returns 0.
            Assert.Equal(0, new GCUserDialog().ShowWinForm(new object[] { 2, "text", null }));
        }

        // ---- Barcode

        [Fact]
        public void BarcodeGoesIntoTheJobAsCode128Text()
        {
            Board b = Load("sample.xml");
            // Each out value starts at -1, so the assert shows it was really set.
            int ret = 0, toolList = -1, tool = -1, bx = -1, by = -1;
            Ui.Run(() => ret = new BarCodeCreator().GenerateBarcode(out toolList, out tool, out bx, out by), Ui.On<AddBarcoToGC>(f =>
            {
                Ui.SetText(f, "tbData", "SN-0042");
                Ui.SetText(f, "tbLayer", "P1.1");
                Ui.SetText(f, "tbX", "0.5");
                Ui.SetText(f, "tbY", "2.5");
                Ui.SetText(f, "tbHeight", "0.2");
                Ui.Click(f, "btOK");
            }));
            // Checked in order: ret, toolList, tool, bx and by.
            Assert.Equal(new[] { 1, 0, 1, 0, 100 }, new[] { ret, toolList, tool, bx, by });
            // The barcode is expected as the newest text on layer 1.
            Text t = b.Layer(1).Texts.Last();
            Assert.Equal("SN-0042", t.Str);
            Assert.Equal((int)GCB_FONT.GCF_FONT_CODE128, t.Font);
            Assert.Equal(0.2, t.Height, 9);
            // The attribute string must carry the BARCODE attribute number set to 1.
            Assert.Contains(".B" + (int)GCB_PAD_ATTRIBUTE_TYPE.BARCODE + "=1", t.Attr);
        }

        [Fact]
        public void BarcodeRefusesDataCode128CannotHold()
        {
            Board b = Load("sample.xml");
            int texts = b.Layer(1).Texts.Count, ret = -1;
            bool warned = false;
            // Three steps run in turn. The first enters data with non-ASCII letters and presses
            // OK, the second closes whatever form comes next, and the third cancels the barcode
            // form. warned is true only if that next form is something other than the barcode
            // form, that is, a warning opened on top of it.
            Ui.Run(() => ret = new BarCodeCreator().GenerateBarcode(out _, out _, out _, out _),
                Ui.On<AddBarcoToGC>(f =>
                {
                    Ui.SetText(f, "tbData", "Größe");
                    Ui.SetText(f, "tbLayer", "P1.1");
                    Ui.Click(f, "btOK");
                }),
                Ui.On<Form>(f => { warned = !(f is AddBarcoToGC); f.Close(); }),
                Ui.On<AddBarcoToGC>(f => Ui.Click(f, "btCancel")));
            // After the warning, Cancel returns 0 and adds no text to layer 1.
            Assert.True(warned);
            Assert.Equal(0, ret);
            Assert.Equal(texts, b.Layer(1).Texts.Count);
        }

        // ---- DFM and net-compare reports

        static DataTable ReportRows(Form1 f) => Ui.Get<Microsoft.Reporting.WinForms.ReportViewer>(f, "reportViewer1").ShownTable;

        [Fact]
        public void DfmReportListsTheJobsDfmResults()
        {
            Load("sample.xml");
            DataTable rows = null;
            Assert.True(Ui.Run(() => new DFMReport().RunReport(),
                Ui.On<frmStart>(f =>
                {
                    Ui.Check(f, "ckRun", false);
                    Ui.Check(f, "rbAll", true);
                    Ui.Check(f, "ckLocation", true);
                    Ui.Check(f, "ckSeverity", true);
                    // The report's data file goes in the per-test folder, so Dispose removes it.
                    Ui.SetText(f, "tbDatFile", Path.Combine(tmp, "dfm.dat"));
                    Ui.Click(f, "btOK");
                }),
                Ui.On<Form1>(f => { rows = ReportRows(f); f.Close(); })));
            // Column 0 holds the multi-line description; the asserts also read columns 3 and 4.
            Assert.Equal(2, rows.Rows.Count);
            string first = (string)rows.Rows[0][0];
            Assert.StartsWith("SL_PAD2PAD", first);
            Assert.Contains("Location: (2.5,1.5)", first);
            Assert.Contains("Severity: Red", first);
            Assert.Equal("1", rows.Rows[0][4]);
            Assert.Contains("Severity: Yellow", (string)rows.Rows[1][0]);
            Assert.Equal("drill.drl", rows.Rows[1][3]);
        }

        [Fact]
        public void DfmReportOfSelectedErrorsOnly()
        {
            Load("sample.xml");
            DataTable rows = null;
            Ui.Run(() => new DFMReport().RunReport(),
                Ui.On<frmStart>(f =>
                {
                    Ui.Check(f, "ckRun", false);
                    // With rbSelected on and ckLocation off, only the selected error is listed,
                    // without its location.
                    Ui.Check(f, "rbSelected", true);
                    Ui.Check(f, "ckLocation", false);
                    Ui.SetText(f, "tbDatFile", Path.Combine(tmp, "dfm.dat"));
                    Ui.Click(f, "btOK");
                }),
                Ui.On<Form1>(f => { rows = ReportRows(f); f.Close(); }));
            // Single fails unless exactly one row is listed.
            string only = (string)Assert.Single(rows.Rows.Cast<DataRow>())[0];
            Assert.StartsWith("DL_DRL2DRL", only);
            Assert.DoesNotContain("Location", only);
        }

        [Fact]
        public void NetCompareReportListsTheChosenKinds()
        {
            Load("sample.xml");
            DataTable all = null, shorts = null;
            // ckOpen decides whether opens are listed, and each run writes its own data file.
            Ui.Step Start(bool opens, string file) => Ui.On<NetCompareReport>(f =>
            {
                Ui.Check(f, "ckOpen", opens);
                Ui.SetText(f, "tbDatFile", Path.Combine(tmp, file));
                Ui.Click(f, "btOK");
            });
            // Two separate runs, each with its own report form closed by its step.
            Ui.Run(() => new NETCompareReport().RunReport(), Start(true, "n1.dat"), Ui.On<Form1>(f => { all = ReportRows(f); f.Close(); }));
            Ui.Run(() => new NETCompareReport().RunReport(), Start(false, "n2.dat"), Ui.On<Form1>(f => { shorts = ReportRows(f); f.Close(); }));

            // With opens listed there are two rows, and the open comes before the short.
            Assert.Equal(2, all.Rows.Count);
            Assert.StartsWith("Open", (string)all.Rows[0][0]);         // opens come first
            DataRow s = Assert.Single(shorts.Rows.Cast<DataRow>());
            // The description lines are joined with LF, and with opens off only the short remains.
            Assert.StartsWith("Short\nReference net: 1\nSignal net: 2\nLocation: (2,1)", (string)s[0]);
            // Columns 4 to 6 are compared together as one array.
            Assert.Equal(new object[] { "1", "Reference net 1", "Signal net 2" }, new[] { s[4], s[5], s[6] });
        }

        // ---- Excel BOM reader (002's extractor)

        [Fact]
        public void BomReaderHandsBackTheColumnWidthsAsText()
        {
            // The reader works on a copy in the temp folder, which Dispose deletes.
            string csv = Path.Combine(tmp, "bom.csv");
            File.Copy(Path.Combine(Dir, "bom.csv"), csv);
            int ret = 0;
            string widths = null;
            // 002's dialog: columns picked from its sheet (a cell, then the field's button), rows 2-5 selected.
            Ui.Run(() => ret = new GCExcelBOMReader().DisplayExcelReaderForm(csv, out widths), Ui.On<Form>(f =>
            {
                // The step's ready check waits until lblExcelFileName shows a path with a
                // directory separator, so the sheet is loaded by now; the grid sits inside the
                // WebBrowserXLS control.
                DataGridView sheet = Ui.Get<Control>(f, "WebBrowserXLS").Controls.OfType<DataGridView>().Single();
                sheet.CurrentCell = sheet[0, 1];
                Ui.Click(f, "cmdSelRefDeg");
                sheet.CurrentCell = sheet[1, 1];
                Ui.Click(f, "cmdSelPartNum");
                Ui.SetText(f, "txtColumnPkgNum", "C");
                Ui.SetText(f, "txtColumnValue1", "D");
                Ui.SetText(f, "txtColumnDesc", "E");
                sheet.ClearSelection();
                for (int r = 1; r <= 4; r++) sheet.Rows[r].Selected = true;
                Ui.Click(f, "cmdOverwriteRowRanges");
                Ui.Click(f, "cmdOK");
            }, f => Ui.Get<Label>(f, "lblExcelFileName")?.Text.Contains(Path.DirectorySeparatorChar) == true));
            Assert.Equal(1, ret);
            // The widths come back as one comma-joined string of fifteen numbers.
            Assert.Equal("15,0,4,7,0,0,0,0,6,0,0,0,0,0,21", widths);
        }

        // ---- The menu command

        [Fact]
        public void MenuCommandOpensTheInformationForm()
        {
            // Run(null) opens the demo's information form, and pressing its OK ends the run.
            Assert.True(Ui.Run(() => new CADXYM().Run(null), Ui.On<WindowsFormsDemo.WindowsFormsDemoForm>(f => Ui.Click(f, "btOK"))));
        }
    }
}
