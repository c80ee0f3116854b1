/*
 * Checks ComponentOutline against layer 6, whose pads are rectangles sized by apertures 20 (2 by
 * 1) and 21 (1 by 1), and checks its gap between two rectangles.
 */
using System.Linq;
using System.Text;
using WeldeNor;
using WeldeNorHelper.Utilities;
using Xunit;

namespace WeldeNorHelper.Tests
{
    /// <summary>The two rules of ComponentOutline on the outline layer (6) and the parts layer (3).</summary>
    public class ComponentOutlineTests
    {
        [Fact]
        public void RefdesCommentComesFromTheNearestPartInsideTheOutline()
        {
            TestJob.Load();
            // U7 at (1.8,2.1) and U8 at (2.6,2.4) both fall inside the 2 by 1 outline at (2,2),
            // and U7 is nearer its centre. C1 at (5,4) lies outside the outline at (5,2), so only
            // one pad is written.
            int written = ComponentOutline.CreateRefdesCommentonPadOutlineLayer(new ELayerGroup("6"), new ELayerGroup("3"));
            Assert.Equal(1, written);
            Assert.Equal(new[] { "COMMENT=U7", "", "" }, TestJob.Layer(6).Pads.Select(p => p.Attr));
        }

        [Fact]
        public void GapReportListsEachOutlineWithItsNearestNeighbourSmallestFirst()
        {
            TestJob.Load();
            TestJob.Layer(6).Pads[1].Attr = "REFDES=C1";
            var report = new StringBuilder();
            ComponentOutline.GeneratePadGAPReport(new ELayerGroup("6"), report);
            string[] lines = report.ToString().Split(new[] { '\r', '\n' }, System.StringSplitOptions.RemoveEmptyEntries);
            Assert.Equal("Pads: 3", lines[1]);
            // The outlines at (2,2) and (5,2) span x 1..3 and 4..6, a gap of 1. The outline at
            // (2.9,5) sits 2 above the first and about 2.09 diagonally from the second, so its
            // nearest gap is 2.
            Assert.Equal("-\t2.00000\t2.00000\tC1\t1.00000", lines[3]);
            Assert.Equal("C1\t5.00000\t2.00000\t-\t1.00000", lines[4]);
            Assert.Equal("-\t2.90000\t5.00000\t-\t2.00000", lines[5]);
        }

        [Fact]
        public void GapIsZeroForTouchingOutlinesAndDiagonalOtherwise()
        {
            var a = new ERect(); a.Set(0, 0, 1, 1);
            var b = new ERect(); b.Set(1, 0.5, 2, 2);
            var c = new ERect(); c.Set(4, 5, 5, 6);
            Assert.Equal(0, ComponentOutline.Gap(a, b));
            // a and b share the edge x=1. From a to c is 3 across and 4 up, so the corner gap is
            // 5.
            Assert.Equal(5, ComponentOutline.Gap(a, c), 6);
        }
    }
}
