/*
 * Checks against the loaded sample job that unit and edit-mode settings read the same through Gf
 * and Globals, and that stored coordinates come back in the current unit. It also checks that
 * marked counts, the edit window and the free-layer search follow the job's present state. Each
 * test calls TestJob.Load first and reads the job it returns.
 */
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>Editor-wide functions (Gf, Globals) and the value types, on the sample job.</summary>
    [Collection("Board")]
    public class AppTests
    {
        [Fact]
        public void UnitsAreOneSettingForGlobalsAndGf()
        {
            var board = TestJob.Load();
            // Units 2 reads back as MIL and MM writes back as 1, so both sides use one numeric
            // code per unit.
            Globals.GCBUNITS = 2;
            Assert.Equal(2, board.Units);
            Assert.Equal(GCB_UNITS.MIL, Gf.JobUnit);
            Gf.JobUnit = GCB_UNITS.MM;
            Assert.Equal(1, Globals.GCBUNITS);
        }

        [Fact]
        public void ChangingUnitsKeepsTheBoardsSize()
        {
            var board = TestJob.Load();
            // The job is in inches when this distance is made, so at units 1 the 81 reads 81 ×
            // 25.4 = 2057.4. Likewise the pad at x 2 reads 50.8 and the 0.06 aperture reads 1.524,
            // and switching to INCH gives the stored 2 back.
            var bound = new EDistance(81);
            Globals.GCBUNITS = 1;
            Assert.Equal(2057.4, bound.Value, 9);
            Assert.Equal(50.8, board.Layers[0].Pads[1].X, 9);
            Assert.Equal(1.524, board.ALists[0].Apers[0].Dim1, 9);
            Gf.JobUnit = GCB_UNITS.INCH;
            Assert.Equal(2, board.Layers[0].Pads[1].X, 9);
        }

        [Fact]
        public void MarkedCountsFollowTheEditMode()
        {
            var board = TestJob.Load();   // marked: one pad, one part, one trace
            // In BOTH mode the marked trace and the marked part and pad all count, 1 + 2 = 3. PADS
            // mode drops the trace, and TRACES mode drops the part and pad.
            Gf.GCBEditMode = GCB_EDIT_MODE.BOTH;
            Assert.Equal(GCB_EDIT_MODE.BOTH, Globals.GCBEDITMODE);
            Assert.Equal(1, Gf.GCBNumMarkedTraces);
            Assert.Equal(2, Gf.GCBNumMarkedPartsAndPads);
            Assert.Equal(3, Gf.GCBNumMarked);

            Globals.GCBEDITMODE = GCB_EDIT_MODE.PADS;
            Assert.Equal(GCB_EDIT_MODE.PADS, Gf.GCBEditMode);
            Assert.Equal(0, Gf.GCBNumMarkedTraces);
            Assert.Equal(2, Gf.GCBNumMarkedPartsAndPads);

            Globals.GCBEDITMODE = GCB_EDIT_MODE.TRACES;
            Assert.Equal(1, Gf.GCBNumMarkedTraces);
            Assert.Equal(0, Gf.GCBNumMarkedPartsAndPads);
            Assert.Equal(0, Gf.GCBNumMarkedLayers);

            // The marked layer counts only in LAYERS mode, and then it makes up the whole marked
            // total.
            board.Layers[1].Marked = true;
            Globals.GCBEDITMODE = GCB_EDIT_MODE.LAYERS;
            Assert.Equal(1, Gf.GCBNumMarkedLayers);
            Assert.Equal(1, Gf.GCBNumMarked);
        }

        [Fact]
        public void ValuesAreHeldAndCopiesAreIndependent()
        {
            var d = new EDistance(1.5);
            var p = new EPoint(d, new EDistance(2));
            // The test expects p.X to stay 1.5 after d changes, so the point must not share d.
            d.Value = 7;
            Assert.Equal(1.5, p.X.Value);
            p.SetCoordinates(3, 4);
            Assert.Equal(4, p.Y.Value);

            var r = new ERect();
            // Set takes xMin, yMin, xMax, yMax in that order, and moving xMax below xMin makes the
            // rectangle invalid.
            r.Set(1, 2, 5, 3);
            Assert.Equal(new[] { 1.0, 2, 5, 3 }, new[] { r.xMin, r.yMin, r.xMax, r.yMax });
            Assert.True(r.IsValid());
            Assert.False(r.IsEmpty());
            r.xMax = 0;
            Assert.False(r.IsValid());
            r.SetEmpty();
            Assert.True(r.IsEmpty());
        }

        [Fact]
        public void EditWindowIsSetOnlyWhenEveryCornerIsADistance()
        {
            var board = TestJob.Load();
            Assert.Equal(PI_ERR.OK, Gf.SetEditWindow(new EDistance(-1), new EDistance(-2), new EDistance(25), new EDistance(19)));
            Assert.Equal(new[] { -1.0, -2, 25, 19 }, new[] { board.EditXMin, board.EditYMin, board.EditXMax, board.EditYMax });

            // A NaN corner is refused with DIST_RANGE and the window keeps its earlier corners, so
            // EditXMax is still 25.
            Assert.Equal(PI_ERR.DIST_RANGE, Gf.SetEditWindow(new EDistance(0), new EDistance(0), new EDistance(double.NaN), new EDistance(1)));
            Assert.Equal(25, board.EditXMax);

            EEditWindow.SetEmpty();
            Assert.Equal(new[] { 0.0, 0, 0, 0 }, new[] { board.EditXMin, board.EditYMin, board.EditXMax, board.EditYMax });
        }

        [Fact]
        public void RetrieveAnEmptyLayerTakesTheFirstFreeSlot()
        {
            var board = TestJob.Load();   // layers 1..4
            // Ids 1 to 4 are taken, so the first free id is 5; once a layer with id 5 exists the
            // search moves on to 6.
            Assert.Equal("5", Gf.RetrieveAnEmptyLayer().LayerID.ToString());
            board.Layers.Add(new HostStandIn.Layer { Id = 5 });
            Assert.Equal("6", Gf.RetrieveAnEmptyLayer().LayerID.ToString());
        }

        [Fact]
        public void DoNotUpdateViewReadsBackWhatWasSet()
        {
            TestJob.Load();
            Gf.SetDoNotUpdateView(true);
            Assert.True(Gf.GetIsDoNotUpdateView());
            Gf.SetDoNotUpdateView(false);
            Assert.False(Gf.GetIsDoNotUpdateView());
        }
    }
}
