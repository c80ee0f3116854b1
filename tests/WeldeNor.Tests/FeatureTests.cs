/*
 * Walks the sample's top layer through the pad, trace, part and step-and-repeat lists. It checks
 * which features each list visits and how a bounding rectangle and the marked-only flag filter
 * them. It also checks that setting a property on the current entry changes the job's feature. The
 * lists work as cursors: Next, First, Last and GoBeforeFirst move them, and properties act on the
 * entry they stand on. Layer 1 gives no part list, so the part tests first add a scratch
 * unassigned layer and move the parts onto it.
 */
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using HostStandIn;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>The feature iterators (pads and texts, traces, parts, step and repeat) on the sample job.</summary>
    [Collection("Board")]
    public class FeatureTests
    {
        // Sample layer 1 (top.gbr): pads (1,1) (2,1, marked, REFDES=U1) (3,2); traces (1,1)-(2,1) and
        // (2,1)-(3,2, marked); a text at (0.5,3). Parts U1 (2,1) and R1 (3,2, marked), package SO8 (type 1).
        static EDatalayer Layer(string groupText) => new EDatalayer { LayerGroupText = groupText };

        /// <summary>
        /// Builds a rectangle in the xMin, yMin, xMax, yMax order that ERect.Set takes.
        /// </summary>
        static ERect Rect(double xMin, double yMin, double xMax, double yMax)
        {
            var r = new ERect();
            r.Set(xMin, yMin, xMax, yMax);
            return r;
        }

        /// <summary>
        /// Drains a list with Next, which returns false past the end. Each position is formatted
        /// with the invariant culture, so 0.5 never turns into 0,5 and the comma only separates x
        /// from y.
        /// </summary>
        static List<string> Points(IPadList l)
        {
            var found = new List<string>();
            while (l.Next()) found.Add(string.Format(CultureInfo.InvariantCulture, "{0},{1}", l.x, l.y));
            return found;
        }

        [Fact]
        public void PadListWalksPadsThenTextsFilteredByRectangleAndMark()
        {
            var board = TestJob.Load();
            EDatalayer top = Layer("1");
            // Texts follow the pads, so the text at (0.5,3) comes last. The bounded list drops
            // (1,1) and the text, and the marked flag keeps only the marked pad.
            Assert.Equal(new[] { "1,1", "2,1", "3,2", "0.5,3" }, Points(top.CreatePadList()));
            Assert.Equal(new[] { "2,1", "3,2" }, Points(top.CreateBoundedPadList(Rect(1.5, 0.5, 3.5, 2.5), false)));
            Assert.Equal(new[] { "2,1" }, Points(top.CreateBoundedPadList(Rect(0, 0, 10, 10), true)));

            EPadList pads = top.CreatePadList();
            // Last stands on the text, so x and PadToolNum write to Texts[0] rather than to a pad.
            Assert.True(pads.Last());
            pads.x = 0.75;
            pads.PadToolNum = 13;
            Assert.Equal(0.75, board.Layer(1).Texts[0].X);
            Assert.Equal(13, board.Layer(1).Texts[0].Aper);
        }

        [Fact]
        public void PadAttributesKeepUserBooleanAndResValApart()
        {
            var board = TestJob.Load();
            EPadList pads = Layer("1").CreateBoundedPadList(Rect(0, 0, 10, 10), true);
            Assert.True(pads.Next());
            Assert.True(pads.PadHasAttributes);
            pads.SetPointBooleanAttribute(3, true);
            pads.SetPointResValAttribute(7);
            // The boolean and resistance values are stored as dotted entries after the existing
            // REFDES, and only REFDES counts as a user attribute.
            Assert.Equal("REFDES=U1;.B3=1;.RESVAL=7", board.Layer(1).Pads[1].Attr);
            Assert.Equal(1, pads.GetPointUserAttributeCount());
            Assert.True(pads.GetPointBooleanAttribute(3));
            Assert.False(pads.GetPointBooleanAttribute(2));
            Assert.Equal(7, pads.GetPointResValAttribute());

            // Removing user attribute 1 takes REFDES. A second call fails because the dotted
            // entries are not user attributes.
            Assert.True(pads.RemoveNthUserAttr(1));
            Assert.False(pads.RemoveNthUserAttr(1));
            Assert.Equal(".B3=1;.RESVAL=7", board.Layer(1).Pads[1].Attr);
            pads.DelPointAttributes();
            Assert.False(pads.PadHasAttributes);
        }

        [Fact]
        public void TraceListTakesTracesCrossingTheRectangleAndArcsSweepByDirection()
        {
            var board = TestJob.Load();
            EDatalayer top = Layer("1");
            // Only the middle of the diagonal (2,1)-(3,2) lies in this rectangle.
            ETraceList crossing = top.CreateBoundedTraceList(Rect(2.4, 1.4, 2.6, 1.6), false);
            Assert.True(crossing.Next());
            // The diagonal's ends lie outside the rectangle, yet it is listed because it crosses
            // it; the horizontal trace is not.
            Assert.Equal(3, crossing.xEnd);
            Assert.False(crossing.Next());
            ETraceList marked = top.CreateBoundedTraceList(Rect(0, 0, 10, 10), true);
            Assert.True(marked.Next());
            Assert.True(marked.IsLast());
            Assert.Equal(2, marked.xStart);

            ETraceList traces = top.CreateTraceList();
            Assert.True(traces.First());
            // The arc set here sweeps 90 degrees counter-clockwise. Setting ArcIsClockwise makes
            // it go the other way round, 360 - 90 = 270.
            traces.SetArcPosition(1, 0, 0, 1, 0, 0, false);
            Assert.True(board.Layer(1).Traces[0].Arc);
            Assert.Equal(90, traces.ArcDegrees, 9);
            traces.ArcIsClockwise = true;
            Assert.Equal(270, traces.ArcDegrees, 9);
            traces.TraceToolNum = 13;
            Assert.Equal(13, board.Layer(1).Traces[0].Aper);
        }

        [Fact]
        public void PartListReadsAndWritesThePartsComponentAndPackage()
        {
            var board = TestJob.Load();
            // Layer 1 holds the parts' pads but gives no part list. The parts become listable once
            // their Layer is set to the scratch layer U.1.
            Assert.Null(Layer("1").CreatePartList());
            new EUnassignedLayers().AddNewUnassignedScratchLayer(0);
            EDatalayer partLayer = Layer("U.1");
            board.Parts.ForEach(p => p.Layer = partLayer.LayerID);

            Assert.Equal(new[] { "2,1", "3,2" }, Points(partLayer.CreatePartList()));
            EPartList marked = partLayer.CreateBoundedPartList(Rect(0, 0, 10, 10), true);
            Assert.True(marked.Next());
            Assert.Equal(90, marked.Rotation);
            Assert.Equal((int)GCB_PACKAGE_TYPE.SMT, marked.PackageType);
            Assert.Equal(8, marked.PackageNumPins);
            marked.PartValUnits1 = 1;
            marked.PartValUnits2 = 2;
            Assert.Equal(1, board.Components[0].Units1);
            Assert.Equal(2, board.Components[0].Units2);
            // ComponentIndex is zero-based while the part stores a one-based Comp, so 0 sets Comp
            // to 1.
            marked.ComponentIndex = 0;
            Assert.Equal(1, board.Parts[1].Comp);
        }

        [Fact]
        public void PadExtentsFollowToolAndRotationAndDeletingInALoopEmptiesTheLayer()
        {
            var board = TestJob.Load();
            // A 0.08 × 0.05 rectangle turned 90 degrees at (3,2) spans 0.05 in x and 0.08 in y,
            // that is 3 ± 0.025 and 2 ± 0.04.
            board.AList(1).Apers.Find(a => a.Num == 11).Type = (int)GCB_APER_TYPE.RECTANGLE;   // 0.08 x 0.05
            board.Layer(1).Pads[2].Rot = 90;
            EPadList pads = Layer("1").CreatePadList();
            pads.Next();
            pads.Next();
            pads.Next();
            Assert.Equal(11, pads.PadToolNum);
            ERect r = pads.GetPadExtents();
            Assert.Equal(new[] { 2.975, 1.96, 3.025, 2.04 }, new[] { r.xMin, r.yMin, r.xMax, r.yMax }.Select(v => System.Math.Round(v, 9)));
            pads.Next();   // the text "TOP" at (0.5,3): three characters 0.08 wide, 0.1 high
            r = pads.GetPadExtents();
            // The text box starts at its anchor: 3 × 0.08 = 0.24 wide takes x to 0.74, and 0.1
            // high takes y to 3.1.
            Assert.Equal(new[] { 0.5, 3, 0.74, 3.1 }, new[] { r.xMin, r.yMin, r.xMax, r.yMax }.Select(v => System.Math.Round(v, 9)));

            pads = Layer("1").CreatePadList();
            while (pads.Next()) pads.DeleteThisPad();
            Assert.Empty(board.Layer(1).Pads);
            Assert.Empty(board.Layer(1).Texts);
        }

        [Fact]
        public void UserAttributesAreFoundByNameAndByNthUserAttribute()
        {
            var board = TestJob.Load();
            EPadList pads = Layer("1").CreateBoundedPadList(Rect(0, 0, 10, 10), true);
            Assert.True(pads.Next() && pads.IsMarked);
            pads.SetPointBooleanAttribute(3, true);
            pads.SetPointUserAttribute("AUTOPANEL", "TG1");
            // A second value for the same name replaces the first instead of adding an entry.
            pads.SetPointUserAttribute("AUTOPANEL", "TG2");
            Assert.Equal("REFDES=U1;.B3=1;AUTOPANEL=TG2", board.Layer(1).Pads[1].Attr);

            // The index counts user attributes only, REFDES 1 and AUTOPANEL 2, and the name must
            // match too. The dotted .B3 is not found by the name B3.
            Assert.True(pads.GetPointUserNthAttribute(2, "AUTOPANEL", out string v) && v == "TG2");
            Assert.False(pads.GetPointUserNthAttribute(1, "AUTOPANEL", out _));
            Assert.True(pads.GetPointUserAttribute("REFDES", out v) && v == "U1");
            Assert.False(pads.GetPointUserAttribute("B3", out _));

            board.Layer(1).Traces[0].Attr = ".B1=1;AUTOPANEL=L1";
            ETraceList traces = Layer("1").CreateTraceList();
            traces.Next();
            // On the trace the dotted .B1 is skipped, so AUTOPANEL is user attribute 1.
            Assert.True(traces.GetLineUserNthAttribute(1, "AUTOPANEL", out v) && v == "L1");
        }

        [Fact]
        public void TraceExtentsTakeInTheCircleAnArcSweepsOver()
        {
            TestJob.Load();
            ETraceList traces = Layer("1").CreateTraceList();
            traces.Next();   // aperture 12: round 0.01
            // The counter-clockwise quarter arc spans 0 to 1 on both axes, widened by half the
            // 0.01 tool on every side. The clockwise 270-degree sweep also passes (-1,0) and
            // (0,-1), so both minimums drop to -1.005.
            traces.SetArcPosition(1, 0, 0, 1, 0, 0, false);
            ERect r = traces.GetTraceExtents();
            Assert.Equal(new[] { -0.005, -0.005, 1.005, 1.005 }, new[] { r.xMin, r.yMin, r.xMax, r.yMax }.Select(v => System.Math.Round(v, 9)));
            traces.ArcIsClockwise = true;
            r = traces.GetTraceExtents();
            Assert.Equal(new[] { -1.005, -1.005, 1.005, 1.005 }, new[] { r.xMin, r.yMin, r.xMax, r.yMax }.Select(v => System.Math.Round(v, 9)));
        }

        [Fact]
        public void PartNamesComeFromComponentAndPackageAndExtentsFromTheTurnedBody()
        {
            var board = TestJob.Load();
            board.Packages[0].SizeX = 0.2;
            board.Packages[0].SizeY = 0.1;
            board.Packages[0].Alias = "SOIC8";
            new EUnassignedLayers().AddNewUnassignedScratchLayer(0);
            EDatalayer partLayer = Layer("U.1");
            board.Parts.ForEach(p => p.Layer = partLayer.LayerID);

            EPartList parts = partLayer.CreatePartList();
            // The list is run to its end and then rewound with GoBeforeFirst, so the next Next
            // lands on U1 again.
            while (parts.Next()) { }
            parts.GoBeforeFirst();
            Assert.True(parts.Next());
            Assert.Equal("U1", parts.RefDes);
            Assert.True(parts.Next() && parts.IsMarked);   // R1, turned 90 degrees
            Assert.Equal(new[] { "R1", "LM358", "SO8", "SOIC8" }, new[] { parts.RefDes, parts.PartNumber, parts.PackageName, parts.PackageAliasName });
            // The 0.2 × 0.1 body turned 90 degrees at (3,2) spans 0.1 in x and 0.2 in y, that is
            // 2.95 to 3.05 and 1.9 to 2.1.
            ERect r = parts.GetPartExtents();
            Assert.Equal(new[] { 2.95, 1.9, 3.05, 2.1 }, new[] { r.xMin, r.yMin, r.xMax, r.yMax }.Select(v => System.Math.Round(v, 9)));
            parts.IsMarked = false;
            Assert.False(board.Parts[1].Marked);
        }

        [Fact]
        public void StepAndRepeatEntriesAreFoundAndSetOnTheLayer()
        {
            var board = TestJob.Load();
            List<Step> steps = board.Layer(1).Steps;
            steps.Add(new Step { X = 5, Y = 1, Cond = 1 });
            steps.Add(new Step());

            EStepAndRepeatList sr = Layer("1").CreateStepAndRepeatList();
            Assert.False(sr.IsEmpty);
            Assert.True(sr.First());
            // Condition code 1 reads as R90, and YOffset writes the first entry's Y while X stays
            // 5.
            Assert.Equal(GCB_STEP_AND_REPEAT_CONDITION.R90, sr.Condition);
            sr.YOffset = 2;
            Assert.Equal(5, steps[0].X);
            Assert.Equal(2, steps[0].Y);
            // After Original returns true the list stands on the second, all-default entry, as the
            // marking of steps[1] shows.
            Assert.True(sr.Original());
            sr.IsMarked = true;
            Assert.True(steps[1].Marked);
            Assert.False(steps[0].Marked);
        }
    }
}
