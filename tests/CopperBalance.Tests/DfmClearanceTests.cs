/*
 * Builds a three-pad job whose DFM parameters set a pad clearance, loads it, runs the DFM report
 * through its start dialog and checks that the report's table holds exactly one pad-to-pad
 * violation. Each test gets its own temporary folder, made in the constructor and deleted in
 * Dispose once any forms still open are closed.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using CopperBalance.DFMReport2;
using HostStandIn;
using Xunit;

namespace CopperBalance.Tests
{
    /// <summary>The DFM report run with its check on a job whose DFM parameters set a pad clearance.</summary>
    public class DfmClearanceTests : IDisposable
    {
        readonly string tmp = Path.Combine(Path.GetTempPath(), "CopperBalance.Tests", Guid.NewGuid().ToString("N"));

        public DfmClearanceTests()
        {
            Directory.CreateDirectory(tmp);
        }

        public void Dispose()
        {
            // The open forms are copied to a list first, because closing a form removes it from
            // Application.OpenForms while that collection is being enumerated.
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList()) f.Close();
            Directory.Delete(tmp, true);
        }

        [Fact]
        public void CheckReportsAPadPairCloserThanItsClearance()
        {
            // Two 0.06 round pads 0.01 apart edge to edge (not touching), a third well clear; pad clearance 0.012.
            string job = Path.Combine(tmp, "job.xml");
            // Pad centres at x = 1 and 1.07 are 0.07 apart; less two radii of 0.03 that leaves
            // 0.01 < 0.012. The pad at x = 2 leaves 0.93 - 0.06 = 0.87.
            File.WriteAllText(job, @"<Job Units=""0""><Phys Num=""1"" Name=""TOP"" Side=""0"" Type=""2"" />
  <Layer Id=""1"" Name=""top"" Kind=""0"" Phys=""1""><Pad X=""1"" Y=""1"" Aper=""10"" /><Pad X=""1.07"" Y=""1"" Aper=""10"" /><Pad X=""2"" Y=""1"" Aper=""10"" /></Layer>
  <AList Num=""1""><Aper Num=""10"" Type=""0"" Dim1=""0.06"" /></AList>
  <DfmParam Check=""33655"" Values=""0.012 0.012 0 0 0 0"" /></Job>");
            Board.Load(job);
            DataTable rows = null;
            Assert.True(Ui.Run(() => new DFMReport().RunReport(),
                Ui.On<frmStart>(f =>
                {
                    Ui.Check(f, "ckRun", true);
                    Ui.Check(f, "rbAll", true);
                    Ui.SetText(f, "tbDatFile", Path.Combine(tmp, "dfm.dat"));
                    Ui.Click(f, "btOK");
                }),
                Ui.On<Form1>(f => { rows = Ui.Get<Microsoft.Reporting.WinForms.ReportViewer>(f, "reportViewer1").ShownTable; f.Close(); })));
            string row = (string)Assert.Single(rows.Rows.Cast<DataRow>())[0];
            Assert.StartsWith("SL_PAD2PAD", row);
            Assert.Contains("Magnitude: 0.01", row);
        }
    }
}
