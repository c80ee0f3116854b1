using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using HostStandIn;
using Xunit;
using static CopperBalance.Tests.PanelUi;

namespace CopperBalance.Tests
{
    /// <summary>Flex PCB import (FlexPcbOptim, NorleVik.PanelMain) in an inch job and in an mm job.</summary>
    public class FlexImportTests : IDisposable
    {
        readonly string _home = Path.Combine(Path.GetTempPath(), "Flex Import Tests-" + Guid.NewGuid().ToString("N"));
        readonly string _dataHome = Environment.GetEnvironmentVariable("XDG_DATA_HOME");
        readonly string _configHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");

        /// <summary>The form's settings and the nester's files go to a fresh folder (its name with spaces), so the form starts as on a first run (in mm).</summary>
        public FlexImportTests()
        {
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Directory.CreateDirectory(Path.Combine(_home, "data")).FullName);
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Directory.CreateDirectory(Path.Combine(_home, "config")).FullName);
        }

        public void Dispose()
        {
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", _dataHome);
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _configHome);
            try { Directory.Delete(_home, true); } catch (IOException) { }
        }

        /// <summary>
        /// A 2.5 x 1 in board (63.5 x 25.4 mm) nested on a 10 x 8 in sheet given in mm, with 0.1 in
        /// clearance and spacing: the imported boards and the sheet's box are in the job's units,
        /// also where the user's culture writes a decimal comma.
        /// </summary>
        [Theory]
        [InlineData(0, 1.0, "en-US")]
        [InlineData(1, 25.4, "de-DE")]
        public void FlexImportPutsTheBoardsOnTheSheetInTheJobsUnits(int units, double k, string culture)
        {
            CultureInfo before = CultureInfo.CurrentCulture;
            CultureInfo.CurrentCulture = new CultureInfo(culture);
            try { FlexImport(units, k); }
            finally { CultureInfo.CurrentCulture = before; }
        }

        void FlexImport(int units, double k)
        {
            string job = string.Format(CultureInfo.InvariantCulture, @"<Job Units='{0}' BedXMax='{1}' BedYMax='{1}'>
  <Layer Id='1' Name='outline.gbr' Kind='2' ToolList='1'>
    <Trace X1='0' Y1='0' X2='{2}' Y2='0' Aper='13' /><Trace X1='{2}' Y1='0' X2='{2}' Y2='{3}' Aper='13' />
    <Trace X1='{2}' Y1='{3}' X2='0' Y2='{3}' Aper='13' /><Trace X1='0' Y1='{3}' X2='0' Y2='0' Aper='13' />
  </Layer>
  <AList Num='1'><Aper Num='13' Type='0' Dim1='{4}' /></AList>
</Job>", units, 12 * k, 2.5 * k, k, 0.005 * k);
            string path = Path.Combine(_home, "job.xml");
            File.WriteAllText(path, job);
            Board.Load(path);

            Run(() => { new FlexPcbOptim().Optimize(0, 0, 0, 0); Loop("FlexPCB Optimization"); },
                () => OnForm("Job Board", f => Get<Button>(f, "btOK").PerformClick()),
                () => OnForm("FlexPCB Optimization", f =>
                {
                    Assert.Equal("mm", Field<ToolStripComboBox>(f, "toolStripComboBox1").Text);
                    Get<TextBox>(f, "numericTextBox4").Text = "254";     // sheet 10 x 8 in
                    Get<TextBox>(f, "numericTextBox3").Text = "203.2";
                    Get<TextBox>(f, "numericTextBox1").Text = "2.54";    // sheet clearance
                    Get<TextBox>(f, "numericTextBox9").Text = "2.54";    // spacing
                    Get<CheckBox>(f, "ckDeg").Checked = false;           // 2 rotations
                    Get<Button>(f, "btRun").PerformClick();
                    Get<Button>(f, "btImport").PerformClick();
                    f.Close();
                }));

            // 21 boards (3 x 7 cells of 2.6 x 1.1 in the 9.9 x 7.9 the clearance leaves), then the sheet
            var boxes = PanelTests.Boxes(PanelTests.Traces("Panel Import"), 4);
            Assert.Equal(22, boxes.Count);
            Assert.Equal(new[] { 0, 0, 10 * k, 8 * k }, boxes[21].Select(v => Math.Round(v, 3)));
            var boards = boxes.Take(21).ToList();
            Assert.Equal(0.1 * k, boards.Min(b => b[0]), 3);
            Assert.Equal(0.1 * k, boards.Min(b => b[1]), 3);
            foreach (var b in boards)
            {
                Assert.Equal(2.5 * k, b[2] - b[0], 3);
                Assert.True(b[2] <= 9.9 * k + 1e-3 && b[3] <= 7.9 * k + 1e-3, "a board lies in the sheet's clearance");
            }
        }
    }
}
