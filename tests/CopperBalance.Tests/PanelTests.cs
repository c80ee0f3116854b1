/*
 * Exercises two nesting tools through their Windows Forms: the flex optimiser places copies of the
 * job board on a sheet, and the rigid optimiser ranks a list of panels and imports the best
 * layout. Each UI test loads a job from inline XML or sample.xml into Board, drives the forms step
 * by step with PanelUi or Ui, then reads back the layer "Panel Import". It groups that layer's
 * traces by four into bounding boxes to check sizes, borders and gaps. Settings tests round-trip
 * GCDBPanelModel XML through XDG folders redirected per test. The last tests call
 * PanelMain.FitPanel and PanelMain.Compare directly, with no form.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Serialization;
using CopperBalance.Panelizer;
using HostStandIn;
using WeldeNor;
using Xunit;
using static CopperBalance.Tests.PanelUi;

namespace CopperBalance.Tests
{
    /// <summary>Flex PCB optimisation (FlexPcbOptim, NorleVik.PanelMain, the gcnest replacement) and rigid panel optimisation (PanelOptim, Panelizer.PanelMain).</summary>
    public class PanelTests : IDisposable
    {
        /// <summary>A job in mm with a 40 x 30 board outline on the layer outline.gbr.</summary>
        const string MmJob = @"<Job Units='1' BedXMax='300' BedYMax='200'>
  <Phys Num='1' Name='TOP' Side='0' Type='2' />
  <Layer Id='1' Name='top.gbr' Kind='0' Phys='1' ToolList='1' EditStatus='2'><Pad X='10' Y='10' Aper='10' /></Layer>
  <Layer Id='2' Name='outline.gbr' Kind='2' ToolList='1'>
    <Trace X1='0' Y1='0' X2='40' Y2='0' Aper='13' /><Trace X1='40' Y1='0' X2='40' Y2='30' Aper='13' />
    <Trace X1='40' Y1='30' X2='0' Y2='30' Aper='13' /><Trace X1='0' Y1='30' X2='0' Y2='0' Aper='13' />
  </Layer>
  <AList Num='1'><Aper Num='10' Type='0' Dim1='1' /><Aper Num='13' Type='0' Dim1='0.1' /></AList>
</Job>";

        /// <summary>
        /// A GUID in the name gives each test instance its own folder, so saved settings from one
        /// test never reach another.
        /// </summary>
        readonly string _home = Path.Combine(Path.GetTempPath(), "PanelTests-" + Guid.NewGuid().ToString("N"));
        readonly string _dataHome, _configHome;

        /// <summary>The forms' settings and the nester's files go to a fresh folder for each test.</summary>
        public PanelTests()
        {
            // The previous values are kept for Dispose; either may be null if unset, and setting a
            // variable to null removes it again.
            _dataHome = Environment.GetEnvironmentVariable("XDG_DATA_HOME");
            _configHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");
            Directory.CreateDirectory(Path.Combine(_home, "data"));
            Directory.CreateDirectory(Path.Combine(_home, "config"));
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(_home, "data"));
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(_home, "config"));
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", _dataHome);
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _configHome);
            // Only an IOException is swallowed, so a folder that can't be deleted is left behind
            // rather than failing a test that already passed.
            try { Directory.Delete(_home, true); } catch (IOException) { }
        }

        static void LoadJob(string xml)
        {
            // A fixed path in the temp folder, since the method is static and has no _home; each
            // call overwrites the file the last one wrote.
            string path = Path.Combine(Path.GetTempPath(), "panel_test_job.xml");
            File.WriteAllText(path, xml);
            Board.Load(path);
        }

        static void LoadSample()
        {
            // sample.xml is looked up in the folder the test assembly was loaded from.
            Board.Load(Path.Combine(Path.GetDirectoryName(typeof(PanelTests).Assembly.Location), "sample.xml"));
        }

        /// <summary>The traces of the job's layer named name, as (x1, y1, x2, y2).</summary>
        internal static List<double[]> Traces(string name)
        {
            // Single throws if no layer, or more than one, has this name, so a missing import
            // fails here rather than as an empty list.
            EDatalayer lyr = new ELayerGroup("ALL").GetLayers().Single(l => l.Name == name);
            var list = new List<double[]>();
            ETraceList t = lyr.CreateTraceList();
            // Next is called before each read, so the list has one entry per trace and is empty
            // for a layer with none.
            while (t.Next())
                list.Add(new[] { t.xStart, t.yStart, t.xEnd, t.yEnd });
            return list;
        }

        /// <summary>Bounding boxes of consecutive groups of n traces.</summary>
        internal static List<double[]> Boxes(List<double[]> traces, int n)
        {
            var boxes = new List<double[]>();
            // A trailing group shorter than n is dropped: 22 traces with n = 4 give 5 boxes, and
            // the last 2 traces are ignored.
            for (int i = 0; i + n <= traces.Count; i += n)
            {
                var g = traces.Skip(i).Take(n).ToList();
                // Both endpoints count for the minimum and maximum, because traces can run either
                // way; MmJob's third trace goes from (40, 30) back to (0, 30).
                boxes.Add(new[] { g.Min(t => Math.Min(t[0], t[2])), g.Min(t => Math.Min(t[1], t[3])), g.Max(t => Math.Max(t[0], t[2])), g.Max(t => Math.Max(t[1], t[3])) });
            }
            return boxes;
        }

        static bool Apart(double[] a, double[] b, double gap)
        {
            const double e = 1e-3;
            // True when the boxes are separated by at least gap along x or along y, with 1e-3
            // slack. For example, [2, 2, 42, 32] and [44, 2, 84, 32] with gap 2: 42 + 2 = 44 <=
            // 44.001.
            return a[2] + gap <= b[0] + e || b[2] + gap <= a[0] + e || a[3] + gap <= b[1] + e || b[3] + gap <= a[1] + e;
        }

        /// <summary>
        /// Parsed with the invariant culture, so "123.5" reads the same whatever the thread culture
        /// is.
        /// </summary>
        static double Num(string s) => double.Parse(s, CultureInfo.InvariantCulture);

        // ---- flex PCB optimisation

        [Fact]
        public void FlexOptimizeNestsTheJobBoardOnTheSheetAndImportsThePlacements()
        {
            LoadJob(MmJob);
            // Optimize leaves its form open, so Loop runs its message loop until the last step
            // closes it. The Job Board dialog has to be confirmed before the optimisation form
            // appears.
            Run(() => { new FlexPcbOptim().Optimize(0, 0, 0, 0); Loop("FlexPCB Optimization"); },
                () => OnForm("Job Board", f => Get<Button>(f, "btOK").PerformClick()),
                () => OnForm("FlexPCB Optimization", f =>
                {
                    Get<TextBox>(f, "numericTextBox4").Text = "100";   // sheet 100 x 80 mm
                    Get<TextBox>(f, "numericTextBox3").Text = "80";
                    Get<TextBox>(f, "numericTextBox1").Text = "2";     // sheet clearance
                    Get<TextBox>(f, "numericTextBox9").Text = "2";     // spacing
                    Get<CheckBox>(f, "ckDeg").Checked = false;         // 2 rotations
                    Get<Button>(f, "btRun").PerformClick();
                    // The import button counts as the sign that the nester produced placements; if
                    // it stays disabled, the message names that as the cause.
                    Assert.True(Get<Button>(f, "btImport").Enabled, "the nester wrote no placements");
                    Assert.Equal(2, Get<NumericUpDown>(f, "numericUpDown1").Value);
                    Get<Button>(f, "btImport").PerformClick();
                    f.Close();
                }));

            // the sheet's outline, then 4 boards (2 x 2: 42 x 32 mm cells in the 98 x 78 mm the sheet leaves)
            var traces = Traces("Panel Import");
            // Four traces per rectangle: one sheet outline plus four board outlines.
            Assert.Equal(4 + 4 * 4, traces.Count);
            // The first 16 traces, grouped by four, are taken as the board outlines checked below.
            var boards = Boxes(traces.Take(16).ToList(), 4);
            foreach (var b in boards)
            {
                Assert.Equal(40, b[2] - b[0], 2);
                Assert.Equal(30, b[3] - b[1], 2);
                // A clearance of 2 on a 100 x 80 sheet leaves x from 2 to 98 and y from 2 to 78;
                // the 1e-3 slack absorbs rounding.
                Assert.True(b[0] >= 2 - 1e-3 && b[1] >= 2 - 1e-3 && b[2] <= 98 + 1e-3 && b[3] <= 78 + 1e-3, "a board lies in the sheet's clearance");
            }
            for (int i = 0; i < boards.Count; i++)
                for (int j = i + 1; j < boards.Count; j++)
                    Assert.True(Apart(boards[i], boards[j], 2), "two boards are closer than the spacing");

            // the saved settings hold the rotation count the nester was given
            string ini = Path.Combine(_home, "data", "FlexPCBOptimization.xml");
            // The path lies under the data folder the constructor redirected XDG_DATA_HOME to, so
            // this is the file this run wrote.
            var model = (GCDBPanelModel)new XmlSerializer(typeof(GCDBPanelModel)).Deserialize(new StringReader(File.ReadAllText(ini)));
            Assert.Equal(2, model.dbSetting._nRotations);
        }

        /// <summary>
        /// Open: a file of another kind is kept and its error shown; a settings file opened stays
        /// the one Save writes, also after a run (which saves the default file too).
        /// </summary>
        [Fact]
        public void FlexOpenKeepsAFileOfAnotherKind_AndSaveWritesTheSettingsFileOpened()
        {
            LoadJob(MmJob);
            // other.xml holds an unrelated root element, not a GCDBPanelModel; mine.xml holds a
            // default model, so both can be opened but only one is valid.
            string other = Path.Combine(_home, "other.xml"), mine = Path.Combine(_home, "mine.xml");
            File.WriteAllText(other, "<notes/>");
            using (var w = new StreamWriter(mine))
                new XmlSerializer(typeof(GCDBPanelModel)).Serialize(w, new GCDBPanelModel());
            string message = null;
            // The counter is shared by both choose steps, so the second dialog's count carries on
            // from the first one's.
            int settled = 0;
            // Mono's file dialog: the path typed into its name box, then Open (once it has settled).
            Ui.Step choose(string path) => Ui.On<Form>(d =>
            {
                var all = new List<Control>();
                void Walk(Control c) { foreach (Control x in c.Controls) { all.Add(x); Walk(x); } }
                Walk(d);
                // The first editable combo box (style DropDown) found in the nested controls is
                // taken as the name box; First throws if the dialog has none.
                all.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
                all.OfType<Button>().First(b => b.Text == "Open").PerformClick();
            }, d => d.GetType().Name == "DialogForm" && ++settled % 10 == 0);
            // The flex form is matched by its title, not its type.
            Ui.Step flex(Action<Form> act) => Ui.On<Form>(act, f => f.Text == "FlexPCB Optimization");

            // Order: confirm the board, open other.xml, pick up the error message, open mine.xml,
            // then run, change the width and save.
            Assert.True(Ui.Run(() => { new FlexPcbOptim().Optimize(0, 0, 0, 0); Loop("FlexPCB Optimization"); },
                Ui.On<Form>(f => Get<Button>(f, "btOK").PerformClick(), f => f.Text == "Job Board"),
                flex(f => Field<ToolStripButton>(f, "openToolStripButton").PerformClick()),
                choose(other),
                Ui.OnMessage(m => message = m),
                flex(f => Field<ToolStripButton>(f, "openToolStripButton").PerformClick()),
                choose(mine),
                flex(f =>
                {
                    Get<TextBox>(f, "numericTextBox4").Text = "100";
                    Get<TextBox>(f, "numericTextBox3").Text = "80";
                    Get<Button>(f, "btRun").PerformClick();
                    Get<TextBox>(f, "numericTextBox4").Text = "150";
                    Field<ToolStripButton>(f, "saveToolStripButton").PerformClick();
                    f.Close();
                })));

            // The rejected file still exists after the failed open.
            Assert.True(File.Exists(other));
            Assert.NotNull(message);
            var model = (GCDBPanelModel)new XmlSerializer(typeof(GCDBPanelModel)).Deserialize(new StringReader(File.ReadAllText(mine)));
            // 150 is the width set after the run, not the 100 used for it. So mine.xml, not the
            // default file the run saved, received the last Save.
            Assert.Equal(150, model.dbBorad._dW);
        }

        [Fact]
        public void FlexRunWithoutAJobBoardSaysSoInsteadOfFailing()
        {
            LoadSample();
            string status = null;
            // Run(null) opens the form straight away, without the Job Board step that Optimize
            // goes through, so no board is chosen.
            Run(() => new FlexPcbOptim().Run(null),
                () => OnForm("FlexPCB Optimization", f =>
                {
                    Get<Button>(f, "btRun").PerformClick();
                    status = Field<ToolStripStatusLabel>(f, "toolStripStatusLabel").Text;
                    // After the failed run the Run button is still enabled, so the form can be
                    // used again.
                    Assert.True(Get<Button>(f, "btRun").Enabled);
                    f.Close();
                }));
            Assert.StartsWith("No board outline layer", status);
        }

        [Fact]
        public void FlexSettingsSavedComeBackOnTheNextStart()
        {
            LoadSample();
            // The first session only enters values and saves them; the second session, below,
            // starts a new form that must load them.
            Run(() => new FlexPcbOptim().Run(null),
                () => OnForm("FlexPCB Optimization", f =>
                {
                    Get<TextBox>(f, "numericTextBox4").Text = "123.5";
                    Get<TextBox>(f, "numericTextBox3").Text = "45";
                    Get<CheckBox>(f, "ckGreedy").Checked = true;
                    Get<RadioButton>(f, "radioButton2").Checked = true;
                    Field<ToolStripButton>(f, "saveToolStripButton").PerformClick();
                    f.Close();
                }));
            string w = null, h = null;
            // array starts true and stepRepeat false, so each assertion below passes only if the
            // control was actually read with the opposite value.
            bool greedy = false, array = true, stepRepeat = false;
            Run(() => new FlexPcbOptim().Run(null),
                () => OnForm("FlexPCB Optimization", f =>
                {
                    w = Get<TextBox>(f, "numericTextBox4").Text;
                    h = Get<TextBox>(f, "numericTextBox3").Text;
                    greedy = Get<CheckBox>(f, "ckGreedy").Checked;
                    array = Get<CheckBox>(f, "ckArray").Checked;
                    stepRepeat = Get<RadioButton>(f, "radioButton2").Checked;
                    f.Close();
                }));
            // These are the values entered in the first session, read back after a fresh start.
            Assert.Equal(123.5, Num(w));
            Assert.Equal(45, Num(h));
            Assert.True(greedy);
            Assert.False(array);   // greedy excludes the array mode
            Assert.True(stepRepeat);
        }

        [Fact]
        public void FlexUnitChangeConvertsTheLengths()
        {
            LoadSample();
            string w = null, clr = null;
            Run(() => new FlexPcbOptim().Run(null),
                () => OnForm("FlexPCB Optimization", f =>
                {
                    ToolStripComboBox unit = Field<ToolStripComboBox>(f, "toolStripComboBox1");
                    Assert.Equal("mm", unit.Text);
                    Get<TextBox>(f, "numericTextBox4").Text = "254";
                    Get<TextBox>(f, "numericTextBox1").Text = "2.54";
                    // The form starts in mm because the settings folder is new. Switching to
                    // inches must divide every length by 25.4: 254 becomes 10 and 2.54 becomes
                    // 0.1.
                    unit.SelectedIndex = 0;   // inches
                    w = Get<TextBox>(f, "numericTextBox4").Text;
                    clr = Get<TextBox>(f, "numericTextBox1").Text;
                    f.Close();
                }));
            Assert.Equal(10, Num(w), 6);
            Assert.Equal(0.1, Num(clr), 6);
        }

        // ---- rigid panel optimisation

        [Fact]
        public void RigidOptimizeRanksThePanelsAndImportsTheBestLayout()
        {
            // Each board is 4 x 3 = 12 sq in.
            LoadSample();   // the job board: 4 x 3 inches on outline.gbr
            string[] rows = null;
            Run(() => { new PanelOptim().Optimize(0, 0, 0, 0); Loop("Panel Optimization"); },
                () => OnForm("Job Board", f => Get<Button>(f, "btOK").PerformClick()),
                () => OnForm("Panel Optimization", f =>
                {
                    Get<Button>(f, "btRun").PerformClick();
                    // Each row is turned into the panel's name plus the text of its fourth column,
                    // the board count.
                    rows = Get<ListView>(f, "lvResults").Items.Cast<ListViewItem>()
                        .Select(i => i.Text + " " + i.SubItems[3].Text).ToArray();
                    Get<Button>(f, "btImport").PerformClick();
                    f.Close();
                }));

            // default panels 12 x 18, 20 x 24, 18 x 24 in, borders 0.5, clearance 0.1: yields 12, 30
            // and 28 boards of 12 sq in: 66.7 %, 75 %, 77.8 %
            Assert.Equal(new[] { "Panel3 28", "Panel2 30", "Panel1 12" }, rows);
            var traces = Traces("Panel Import");
            // 4 + 112 + 112 = 228 traces for 28 boards.
            Assert.Equal(4 + 28 * 4 + 28 * 4, traces.Count);   // the panel, each sub-panel, each board's outline
            var boxes = Boxes(traces, 4);
            // The first box is the 18 x 24 panel, Panel3, which the ranking put on top.
            Assert.Equal(new[] { 0.0, 0, 18, 24 }, boxes[0].Select(v => Math.Round(v, 6)));
            foreach (var b in boxes.Skip(1))
                Assert.True(b[0] >= 0.5 - 1e-3 && b[1] >= 0.5 - 1e-3 && b[2] <= 17.5 + 1e-3 && b[3] <= 23.5 + 1e-3, "a board lies in the panel's border");
        }

        [Fact]
        public void APanelSizeThatIsNoNumberKeepsThePanelListAndTheDialogOpen()
        {
            var panels = new List<GCDBPanel> { new GCDBPanel { _bActive = true, _sName = "Panel1", _dWidth = 12, _dHeight = 18, _dBorderX = 0.5, _dBorderY = 0.5, _nUnit = "inch" } };
            bool open = false;
            Assert.True(Ui.Run(() => new PanelEdit(panels).ShowDialog(), Ui.On<PanelEdit>(f =>
            {
                Ui.Get<DataGridView>(f, "dataGridView1").Rows[0].Cells[2].Value = ".";   // the key filter lets a lone point through
                Ui.Click(f, "btSave");
                // Read before Cancel: after Save with a value that is no number, the dialog must
                // still be visible and have no DialogResult.
                open = f.Visible && f.DialogResult == DialogResult.None;
                Ui.Click(f, "btCancel");
            })));
            Assert.True(open);
            // After Cancel the list still holds its one panel with its width unchanged at 12.
            Assert.Equal(12, Assert.Single(panels)._dWidth);
        }

        static GCDBBoard BoardOf(double w, double h) => new GCDBBoard { _dW = w, _dH = h };

        [Fact]
        public void RotationIsChosenWhenItFitsMore()
        {
            var sp = new GCDBSubPanel();
            // The arguments after the sub-panel are the panel width and height, the x and y
            // borders, and whether turning is allowed. A 10 x 4 board on 12 x 30: as is, 1 x 7 =
            // 7; turned to 4 x 10, 3 x 3 = 9.
            GCBPanelResult straight = PanelMain.FitPanel(BoardOf(10, 4), sp, 12, 30, 0, 0, false);
            GCBPanelResult turned = PanelMain.FitPanel(BoardOf(10, 4), sp, 12, 30, 0, 0, true);
            Assert.Equal(7, straight._dps.Length);            // 1 x 7 as it is
            Assert.Equal(9, turned._dps.Length);              // 3 x 3 turned
            Assert.All(turned._dps, p => Assert.Equal(90, p.direction));
            // A 5 x 4 board on 20 x 8: as is, 4 x 2 = 8; turned to 4 x 5, 5 x 1 = 5. The larger
            // count wins, so the boards stay at 0 degrees.
            GCBPanelResult kept = PanelMain.FitPanel(BoardOf(5, 4), sp, 20, 8, 0, 0, true);     // 4 x 2 as it is, 5 turned
            Assert.Equal(8, kept._dps.Length);
            Assert.All(kept._dps, p => Assert.Equal(0, p.direction));
        }

        [Fact]
        public void SubPanelsStayInsideTheBordersAndKeepTheirClearance()
        {
            var sp = new GCDBSubPanel { _nRow = 2, _nCol = 1, _dy = 0.2, _dBX = 0.25, _dBY = 0.25, _dClr = 0.3 };
            // The sub-panel measures 4 + 2 x 0.25 = 4.5 by 2 x 3 + 0.2 + 2 x 0.25 = 6.7. The
            // borders leave 15 x 12.5, so 3 fit across in one row; the 12.5 - 6.7 - 0.3 = 5.5 left
            // above that row takes 2 turned sub-panels, 4.5 tall.
            GCBPanelResult res = PanelMain.FitPanel(BoardOf(4, 3), sp, 16, 14, 0.5, 0.75, true);
            Assert.Equal(5, res._dps.Length);   // 3 x 1 as they are, 2 turned in the strip left
            var boxes = res._dps.Select(p =>
            {
                // p.x and p.y are the centre; a turned sub-panel swaps its width and height.
                double w = p.direction == 90 ? p.dy : p.dx, h = p.direction == 90 ? p.dx : p.dy;
                return new[] { p.x - w / 2, p.y - h / 2, p.x + w / 2, p.y + h / 2 };
            }).ToList();
            Assert.All(res._dps, p => { Assert.Equal(4.5, p.dx, 9); Assert.Equal(6.7, p.dy, 9); });
            Assert.Contains(res._dps, p => p.direction == 0);
            Assert.Contains(res._dps, p => p.direction == 90);   // the strip left over takes turned sub-panels
            foreach (var b in boxes)
                Assert.True(b[0] >= 0.5 - 1e-9 && b[1] >= 0.75 - 1e-9 && b[2] <= 15.5 + 1e-9 && b[3] <= 13.25 + 1e-9);
            for (int i = 0; i < boxes.Count; i++)
                for (int j = i + 1; j < boxes.Count; j++)
                    Assert.True(Apart(boxes[i], boxes[j], 0.3 - 1e-6));
        }

        [Fact]
        public void ABoardLargerThanThePanelGivesNoLayout()
        {
            var sp = new GCDBSubPanel();
            // A 30 x 10 board is too wide for 20 as is, and turned to 10 x 30 it is too tall for
            // 24.
            Assert.Null(PanelMain.FitPanel(BoardOf(30, 10), sp, 20, 24, 0, 0, true));
            // The 0.5 borders leave 19, less than 19.5, and turning is not allowed.
            Assert.Null(PanelMain.FitPanel(BoardOf(19.5, 10), sp, 20, 24, 0.5, 0.5, false));  // fits only over the border
            // Five 4-wide boards in one row already span 20, more than the 19 left inside the
            // borders, before any gap is added.
            Assert.Null(PanelMain.FitPanel(BoardOf(4, 3), new GCDBSubPanel { _nRow = 1, _nCol = 5, _dX = 0.5 }, 20, 24, 0.5, 0.5, false));
        }

        [Fact]
        public void PanelsRankByCostPerBoardWhenBothHaveACostElseByYield()
        {
            var cheap = new PanelMain.PanelScore { _nBoards = 10, _dYield = 0.6, _dCostPerBoard = 1.0 };
            var dear = new PanelMain.PanelScore { _nBoards = 12, _dYield = 0.8, _dCostPerBoard = 1.5 };
            var noCost = new PanelMain.PanelScore { _nBoards = 9, _dYield = 0.7 };
            var none = new PanelMain.PanelScore();
            var list = new List<PanelMain.PanelScore> { none, dear, noCost, cheap };
            // Sorting is ascending by Compare, so the best score comes first; the empty score,
            // with no boards, sorts last.
            list.Sort(PanelMain.Compare);
            Assert.Same(none, list[3]);
            // Both have a cost, so the lower cost per board wins even though dear has more boards
            // and a higher yield.
            Assert.True(PanelMain.Compare(cheap, dear) < 0);
            // noCost has no cost, so yield decides: 0.7 beats 0.6.
            Assert.True(PanelMain.Compare(noCost, cheap) < 0);   // without a cost the yield decides
        }
    }
}
