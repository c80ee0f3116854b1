/*
 * Merges the CAD-XY data into the cadxy job with CADXYM.Merge(1), using the frCadXY dialog set to
 * the top or bottom side with a 0.005 tolerance. It then checks where the merged parts land. They
 * go on layer 6, the first id after the job's layers 1 to 5, and a part merged onto the bottom
 * physical layer gets side 1.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using CopperBalance.CadXY;
using HostStandIn;
using Xunit;

namespace CopperBalance.Tests
{
    /// <summary>The layer a CAD-XY merge makes (a plug-in's new layer) and the side of the parts on it.</summary>
    public class CadXYMergeLayerTests : IDisposable
    {
        public void Dispose()
        {
            // Closes any forms that a failed step left open, so the next test does not find them.
            foreach (Form f in Application.OpenForms.Cast<Form>().ToList()) f.Close();
        }

        static Board Merge(bool bottom)
        {
            Board b = Board.Load(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "jobs/cadxy.xml"));   // layers 1..5
            Assert.True(Ui.Run(() => new CADXYM().Merge(1), Ui.On<frCadXY>(f =>
            {
                Ui.Check(f, bottom ? "rbBot" : "rbTop", true);
                Ui.SetText(f, "tbTol", "0.005");
                Ui.Click(f, "btOK");
            })));
            return b;
        }

        [Fact]
        public void NewLayerTakesTheFirstFreeLayerId()
        {
            Board b = Merge(false);
            Assert.Equal(new[] { "R1", "U1", "U2" }, b.Parts.Where(p => p.Layer == 6).Select(p => p.Ref).OrderBy(r => r));
            Assert.DoesNotContain(b.Layers, l => l.Id == 0);
        }

        [Fact]
        public void PartMergedOntoABottomLayerIsOnTheBottomSide()
        {
            Board b = Merge(true);
            Part u5 = b.Parts.Single(p => p.Layer == 6);
            // The new layer sits on physical layer 2, and its part takes side 1 from it.
            Assert.Equal(2, b.Layer(6).Phys);
            Assert.Equal(1, u5.Side);
        }
    }
}
