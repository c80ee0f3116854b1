/*
 * Checks the editor-wide Gf API against the test job: unit conversion and message formatting,
 * attribute clean-up, and cursor origins. It also covers marking by layer group, moving and
 * mirroring marked data, the copy buffer, and venting with undo. Tests in the Board collection run
 * one at a time, since each one reloads TestJob and works on Gf's shared cursor, marks and buffer.
 */
using System.Linq;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>The editor-wide API the plug-ins call (Gf): units, cursor, marked data, buffer, venting.</summary>
    [Collection("Board")]
    public class AppApiTests
    {
        [Fact]
        public void UnitsConvertAndMessagesFormat()
        {
            // 1 inch is 25.4 mm; 254 microns are 0.254 mm, which is 10 mil at 0.0254 mm per mil.
            Assert.Equal(25.4, Gf.ConvertUnits(1, GCB_UNITS.INCH, GCB_UNITS.MM), 9);
            Assert.Equal(10, Gf.ConvertUnits(254, GCB_UNITS.MCRN, GCB_UNITS.MIL), 9);
            Assert.Equal("mil", Gf.GetUnitString(GCB_UNITS.MIL));
            // A placeholder with no matching argument, here %3, stays as written.
            Assert.Equal("Missing GC data.  U1 is missing %3.",
                         Gf.PrintfString("Missing %1!s! data.  %2!s! is missing %3.", "GC", "U1"));
        }

        [Fact]
        public void AttributeCleanUpKeepsTheFirstEntryOfANameThenDropsTheUnusedOnes()
        {
            var board = TestJob.Load();
            // Of this list only COMMENT=R5 survives the clean-up: the empty entries and the
            // repeated REFDES and .B3 names all go.
            board.Layer(1).Pads[0].Attr = "REFDES=;REFDES=U1;X=;.B3=0;.B3=1;COMMENT=R5";
            Gf.GarbageColletion();
            Assert.Equal("COMMENT=R5", board.Layer(1).Pads[0].Attr);
        }

        [Fact]
        public void CursorIsMeasuredFromEachOrigin()
        {
            TestJob.Load();
            Gf.JumpXY(new EDistance(3), new EDistance(4));
            // The relative origin is set at (3,4), so after the jump to (5,7) the relative reading
            // is (2,3).
            Gf.ZeroRelative();
            Gf.JumpXY(new EDistance(5), new EDistance(7));
            // With the user origin at (1,1), the cursor at (5,7) reads (4,6) in user coordinates.
            Gf.ZeroUser(new EDistance(1), new EDistance(1));
            Assert.Equal(new[] { 5.0, 7, 2, 3, 4, 6 },
                         new[] { Gf.CursorAbsX(), Gf.CursorAbsY(), Gf.RelativeX(), Gf.RelativeY(), Gf.CursorUserX(), Gf.CursorUserY() });
        }

        [Fact]
        public void MarkingReachesTheGroupOrTheEditableLayersAndMovesTheMarkedData()
        {
            var board = TestJob.Load();   // layer 1 editable, layer 2 view only
            Gf.Unmark("ALL");
            // Marking group "2" reaches the view-only layer 2 and leaves layer 1 unmarked.
            Gf.MarkAll("2");
            Assert.True(board.Layer(2).Pads[0].Marked && board.Layer(2).Traces[0].Marked);
            Assert.False(board.Layer(1).Pads.Any(p => p.Marked));

            Gf.Unmark();
            Gf.MarkAll();
            Assert.Equal(3 + 2 + 1 + 2, Gf.GCBNumMarked);   // layer 1's pads, traces and text, its parts
            Assert.False(board.Layer(2).Pads[0].Marked);

            Gf.OffsetMarked(new EDistance(1), new EDistance(2));
            // The offset (1,2) moves the pad from (1,1) to (2,3), and a 90° turn about the origin
            // maps (x,y) to (−y,x): (−3,2) with rotation 90.
            Gf.Rotate(0, 0, 90, true);
            var pad = board.Layer(1).Pads[0];   // was (1,1)
            Assert.Equal(new[] { -3.0, 2, 90 }, new[] { pad.X, pad.Y, pad.Rot });
            Assert.Equal(new[] { -3.0, 3 }, new[] { board.Parts[0].X, board.Parts[0].Y });   // U1 was (2,1)

            // Mirroring about x=0 turns −3 into 3 and rotation 90 into 270, while the unmarked
            // layer-2 pad keeps x=1.
            Gf.MirrorXMarked(new EDistance(0), true);
            Assert.Equal(new[] { 3.0, 2, 270 }, new[] { pad.X, pad.Y, pad.Rot });
            Assert.True(pad.Mirror);
            Assert.Equal(1, board.Layer(2).Pads[0].X);
        }

        [Fact]
        public void BufferInsertsMarkedCopiesShiftedOrAtTheReferencePoint()
        {
            var board = TestJob.Load();
            Gf.Unmark();
            Gf.JumpXY(new EDistance(1), new EDistance(1));
            Gf.Mark();   // the layer 1 pad at (1,1)
            Gf.CopyToBuffer();
            // The copy lands on layer 2 shifted by (0.5,0) and becomes the marked item; the
            // layer-1 original is unmarked and remains one of three pads.
            Assert.Equal(PI_ERR.OK, Gf.InsertBufferTo("2", true, new EDistance(0.5), new EDistance(0)));
            var copy = board.Layer(2).Pads[1];
            Assert.Equal(new[] { 1.5, 1 }, new[] { copy.X, copy.Y });
            Assert.True(copy.Marked);
            Assert.False(board.Layer(1).Pads[0].Marked);
            Assert.Equal(3, board.Layer(1).Pads.Count);

            Gf.DeleteToBuffer();   // the copy; the crosshair (1,1) is the reference point
            Assert.Single(board.Layer(2).Pads);
            // Inserting at (10,10) places the reference point (1,1) there, so the pad from (1.5,1)
            // lands at (10.5,10).
            Gf.InsertBuffer(new EDistance(10), new EDistance(10));
            Assert.Equal(new[] { 10.5, 10 }, new[] { board.Layer(2).Pads[1].X, board.Layer(2).Pads[1].Y });
        }

        [Fact]
        public void VentingKeepsClearOfTheKeepOutAndCanBeUndone()
        {
            var board = TestJob.Load();
            Gf.SetBedSize(new EDistance(-1), new EDistance(-1), new EDistance(5), new EDistance(4));
            var layer = new EDatalayer { LayerGroupText = "P2.1" };   // aperture 10: round 0.06
            // The keep-out is the board the outline U.1 spans (0,0 to 4,3), grown by the 0.1 margin.
            Assert.Equal(PI_ERR.OK, Gf.DoVent(GCB_VENT_TYPE.DOT, layer, "U.1", 0.1, 0, 10, GCB_VENT_ANGLE.ZERO, 0.04));
            // Layer 2 held one pad before venting, so Skip(1) leaves only the vents.
            var vents = board.Layer(2).Pads.Skip(1).ToList();
            Assert.NotEmpty(vents);
            // Every vent must lie outside the keep-out box from (−0.1,−0.1) to (4.1,3.1).
            Assert.All(vents, p => Assert.True(p.X < -0.1 || p.X > 4.1 || p.Y < -0.1 || p.Y > 3.1));

            // A single undo removes all the vents, leaving layer 2's original pad.
            Assert.Equal(PI_ERR.OK, Gf.UndoLastEdit());
            Assert.Single(board.Layer(2).Pads);
        }
    }
}
