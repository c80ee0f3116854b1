using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CopperBalance;
using HostStandIn;
using WeldeNor;
using Xunit;

namespace CopperBalance.Tests
{
    /// <summary>Copper balancing (CuBalance, CuForm) and the rout-tab control (uInsertTab) on the host stand-in.</summary>
    public class CopperTests
    {
        /// <summary>
        /// Two 4 x 3 boards on the outline layer: board 1 half covered by a 2 x 3 pad (put there twice),
        /// board 2 crossed by a trace 1 wide. The mask layer covers the lower left 2 x 1.5 of board 1.
        /// </summary>
        const string Job = @"<Job Units='0' BedXMax='10' BedYMax='4'>
  <Phys Num='1' Name='TOP' Side='0' Type='2' />
  <Layer Id='1' Name='copper.gbr' Kind='0' Phys='1' ToolList='1' EditStatus='2'>
    <Pad X='1' Y='1.5' Aper='10' /><Pad X='1' Y='1.5' Aper='10' />
    <Trace X1='5' Y1='1.5' X2='9' Y2='1.5' Aper='11' />
  </Layer>
  <Layer Id='2' Name='mask.gbr' Kind='2' ToolList='1'><Pad X='1' Y='0.75' Aper='12' /></Layer>
  <Layer Id='3' Name='outline.gbr' Kind='2' ToolList='1'>
    <Trace X1='0' Y1='0' X2='4' Y2='0' Aper='13' /><Trace X1='0' Y1='3' X2='4' Y2='3' Aper='13' />
    <Trace X1='4' Y1='0' X2='4' Y2='3' Aper='13' /><Trace X1='0' Y1='0' X2='0' Y2='3' Aper='13' />
    <Trace X1='5' Y1='0' X2='9' Y2='0' Aper='13' /><Trace X1='9' Y1='0' X2='9' Y2='3' Aper='13' />
    <Trace X1='9' Y1='3' X2='5' Y2='3' Aper='13' /><Trace X1='5' Y1='3' X2='5' Y2='0' Aper='13' />
  </Layer>
  <AList Num='1'>
    <Aper Num='10' Type='4' Dim1='2' Dim2='3' /><Aper Num='11' Type='1' Dim1='1' />
    <Aper Num='12' Type='4' Dim1='2' Dim2='1.5' /><Aper Num='13' Type='1' Dim1='0.01' />
  </AList>
</Job>";

        static void LoadJob()
        {
            string path = Path.Combine(Path.GetTempPath(), "copper_test_job.xml");
            File.WriteAllText(path, Job);
            Board.Load(path);
        }

        [Fact]
        public void CopperBalancingShowsEachBoardsCopperPercentage()
        {
            LoadJob();
            string[] rows = null;
            string boards = null;
            Assert.True(Ui.Run(() => new CuBalance().Run(null), Ui.On<CuForm>(f =>
            {
                Ui.Click(f, "btCalc");
                rows = Ui.Get<ListView>(f, "lvResult").Items.Cast<ListViewItem>()
                    .Select(i => i.SubItems[0].Text + " " + i.SubItems[3].Text).ToArray();
                boards = Ui.Get<Label>(f, "lbBoards").Text;
                Ui.Click(f, "btClose");
            })));

            Assert.Equal("Board(s): 2", boards);
            Assert.Equal(2, rows.Length);
            Assert.StartsWith("z1 ", rows[0]);
            Assert.InRange(Percent(rows[0]), 49, 51);      // the doubled pad counts once
            Assert.InRange(Percent(rows[1]), 32.3, 34.3);  // the trace's round ends lie outside the board
        }

        [Fact]
        public void MaskIsLeftOutOfTheZoneAndOnePanelMakesOneZone()
        {
            LoadJob();
            var zones = CuForm.Calculate("1", "2", "3", false);
            Assert.InRange(zones[0].Area, 8.9, 9.1);
            Assert.InRange(zones[0].Percent, 32.3, 34.3);  // (6 - 3) / (12 - 3)

            var panel = CuForm.Calculate("1", "", "3", true).Single();
            Assert.InRange(panel.Area, 26.8, 27.2);
            Assert.InRange(panel.Percent, 37.5, 39.5);      // (6 + 4 + the trace's end in the gap, pi / 8) / 27
        }

        [Fact]
        public void RoutTabValuesReachTheHostInTheUnitShownAndComeBackInTheJobUnit()
        {
            LoadJob();
            Gf.JobUnit = GCB_UNITS.INCH;
            string log = RoutTab(f =>
            {
                Find<TextBox>(f, "tbPathGap").Text = "0.1";
                Find<RadioButton>(f, "rdEdge").Checked = true;
                Find<Button>(f, "btOk").PerformClick();
            });
            Assert.Contains("pattern 0, path gap 0.1,", log);
            Assert.Contains("gap type 1, unit 0", log);   // edge goes to the host as 1

            Gf.JobUnit = GCB_UNITS.MM;
            string shown = null;
            log = RoutTab(f =>
            {
                shown = Find<TextBox>(f, "tbPathGap").Text;
                Find<RadioButton>(f, "rdCenter").Checked = true;
                Find<Button>(f, "btOk").PerformClick();
            });
            Assert.Equal(2.54, double.Parse(shown, CultureInfo.InvariantCulture), 6);
            Assert.Contains("gap type 0, unit 1", log);
            Assert.Contains("path gap 2.54,", log);
        }

        /// <summary>
        /// Opens the rout-tab control in the host's extension dialog, runs act on it, then the
        /// answers (steps on the forms act opens), then presses Cancel (which closes the dialog);
        /// returns what the host wrote to its log.
        /// </summary>
        internal static string RoutTab(Action<Form> act, params Ui.Step[] answers)
        {
            var log = new StringWriter();
            TextWriter stdout = Console.Out;
            Console.SetOut(log);
            try
            {
                Assert.True(Ui.Run(() =>
                {
                    Gf.ShowFloatDialog(typeof(CuBalance).Assembly.Location, "CopperBalance.InsertTab.uInsertTab", "Insert Rout Tab", "", 0);
                    Application.Run(Application.OpenForms.Cast<Form>().Last());
                }, new[] { Ui.On<Form>(act) }.Concat(answers)
                     .Append(Ui.On<Form>(f => Find<Button>(f, "btCancel").PerformClick(), f => f.GetType().Name != "MessageBoxForm")).ToArray()));
            }
            finally
            {
                Console.SetOut(stdout);
            }
            return log.ToString();
        }

        static double Percent(string row) => double.Parse(row.Split(' ')[1], CultureInfo.InvariantCulture);

        /// <summary>The control of that name inside the dialog (the rout-tab control's own controls).</summary>
        internal static T Find<T>(Control form, string name) where T : Control
        {
            return (T)form.Controls.Find(name, true).Single();
        }
    }
}
