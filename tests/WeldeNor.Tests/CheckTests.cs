/*
 * Exercises the DFM error list, the DFM checker and the net-compare lists against the errors
 * stored in the sample job. A list is filled by one of its Acquire calls, read by one-based index,
 * edited, and written back with UpdateToGWK. The assertions on the job after each using block show
 * what reached it.
 */
using HostStandIn;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>DFM checks and net compare on the sample job (two DFM and two net-compare errors).</summary>
    [Collection("Board")]
    public class CheckTests
    {
        [Fact]
        public void DfmErrListAcquiresByCheckOrCategoryAndWritesBackToTheJob()
        {
            Board b = TestJob.Load();
            using (var list = new EDFMErrList())
            {
                // Only the drill category is taken, so the one drill-to-drill error is the whole
                // list. The counts that follow show that each Acquire call replaces what the list
                // held.
                Assert.Equal(PI_ERR.OK, list.AcquireCatErrs(GCB_DFM_CATEGORY.DRL));
                Assert.Equal(1, list.NErrs);
                Assert.Equal(GCB_DFM_CHECK.DL_DRL2DRL, list.GetNthErr(1).CheckID);

                list.AcquireCheckers(GCB_DFM_CHECK.SL_PAD2PAD);
                Assert.Equal(1, list.NErrs);
                Assert.Equal(PI_DFM_ERR.SL_OUTER_PAD_TO_PAD, list.GetNthErr(1).Type);

                list.GetErrFromGrid(true);
                Assert.Equal(GCB_DFM_CHECK.DL_DRL2DRL, list.GetNthErr(1).CheckID);

                list.AcquireAllErrs();
                Assert.Equal(2, list.NErrs);
                // After AcquireAllErrs the pad-to-pad error comes first, so removing entry 1 and
                // writing back leaves the job with only the drill error.
                list.RemoveErr(1);
                Assert.Equal(PI_ERR.OK, list.UpdateToGWK());
            }
            Assert.Single(b.DfmErrors);
            Assert.Equal((int)GCB_DFM_CHECK.DL_DRL2DRL, b.DfmErrors[0].Check);
        }

        [Fact]
        public void DfmErrMarksItsFeaturesAndIsFixedWhenOneIsDeleted()
        {
            Board b = TestJob.Load();
            Layer top = b.Layer(1);
            using (var list = new EDFMErrList())
            {
                list.AcquireCheckers(GCB_DFM_CHECK.SL_PAD2PAD);
                // Error 1 involves pads 1 and 2. Marking it marks the third pad, and unmarking
                // clears both, including the pad the sample had marked.
                list.MarkErr(1);
                Assert.True(top.Pads[2].Marked);
                list.UnmarkAllErrs();
                Assert.False(top.Pads[1].Marked);
                Assert.False(top.Pads[2].Marked);

                // The error still stands while both pads and the traces remain. Once pad 2 and the
                // traces are gone, the recheck returns true and sets Fixed on the job's record.
                Assert.False(list.UpdateFixedErrs(GCB_DFM_CHECK.SL_PAD2PAD));
                top.Pads.RemoveAt(2);
                top.Traces.Clear();
                Assert.True(list.UpdateFixedErrs(GCB_DFM_CHECK.SL_PAD2PAD));
            }
            Assert.True(b.DfmErrors[0].Fixed);
        }

        [Fact]
        public void DfmCheckerFindsPadsCloserThanTheParameterSkippingSameNetPairs()
        {
            Board b = TestJob.Load();
            using (var dfm = new EDFMChecker())
            using (var list = new EDFMErrList())
            {
                dfm.SetDefaultParams(new EDistance(0.0), new EDistance(0.0), null);
                // Pad 2 at (2,1) and pad 3 at (3,2) are √2 ≈ 1.414 apart centre to centre. The
                // reported 1.344 is less than that and falls under the 1.5 limit.
                Assert.True(dfm.Set1stParam(GCB_DFM_CHECK.SL_PAD2PAD, new EDistance(1.5), true));

                dfm.Execute(false, GCB_DFM_CATEGORY.SGL, true);
                list.AcquireCheckers(GCB_DFM_CHECK.SL_PAD2PAD);
                Assert.Equal(1, list.NErrs);
                EDFMErr e = list.GetNthErr(1);
                Assert.Equal(2, e.FeatureID1);
                Assert.Equal(3, e.FeatureID2);
                Assert.Equal(1.344214, e.Magnitude, 6);

                // With the last argument false, the same check yields a second error.
                dfm.Execute(false, GCB_DFM_CATEGORY.SGL, false);
                list.AcquireCheckers(GCB_DFM_CHECK.SL_PAD2PAD);
                Assert.Equal(2, list.NErrs);

                // After the check is disabled, a larger parameter and a full run still leave
                // exactly two pad-to-pad errors in the job.
                dfm.DisableCheck(GCB_DFM_CHECK.SL_PAD2PAD);
                dfm.Set1stParam(GCB_DFM_CHECK.SL_PAD2PAD, new EDistance(5.0), true);
                dfm.Execute(false, GCB_DFM_CATEGORY.ALL_CHECKS, false);
            }
            Assert.Equal(2, b.DfmErrors.FindAll(e => e.Check == (int)GCB_DFM_CHECK.SL_PAD2PAD).Count);
        }

        [Fact]
        public void DfmMagnitudeIsInInchesExceptForRatios()
        {
            Board b = TestJob.Load();
            b.Units = 1;
            b.DfmErrors.Add(new DfmErr { Check = (int)GCB_DFM_CHECK.SP_AREA_RATIO, Type = (int)PI_DFM_ERR.SP_AREA_RATIO, Magnitude = 0.6 });
            using (var list = new EDFMErrList())
            {
                list.AcquireAllErrs();
                // At units 1 the first magnitude reads 0.004 / 25.4. The area ratio, added as
                // entry 3 after the two sample errors, stays 0.6.
                Assert.Equal(0.004 / 25.4, list.GetNthErr(1).Magnitude, 6);
                Assert.Equal(0.6, list.GetNthErr(3).Magnitude, 6);
            }
        }

        [Fact]
        public void NetCompareErrListCountsByTypeAppendsAndWritesBack()
        {
            Board b = TestJob.Load();
            using (var list = new ENetCompareErrList())
            using (var open = new ENetCompareErrList())
            {
                list.AcquireAllNetCompareErrs();
                Assert.Equal(2, list.NAllErrs);
                Assert.Equal(1, list.NOpenErrs);
                Assert.Equal(1, list.NShortErrs);
                Assert.Equal(0, list.NMissingErrs);

                // list now holds only the short error and open only the open error. Append returns
                // a list with both, counted by type.
                list.AcquireShortErrs();
                open.AcquireOpenErrs();
                ENetCompareErrList both = list.Append(open);
                Assert.Equal(2, both.NAllErrs);
                Assert.Equal(1, both.NOpenErrs);

                // Removing the short and writing back leaves the open error as the job's only net
                // error.
                list.RemoveErr(1);
                list.UpdateToGWK();
            }
            Assert.Single(b.NetErrors);
            Assert.Equal((int)GCB_NETCOMPARE_RESULT_TYPE.OPEN_ERR, b.NetErrors[0].Type);
        }

        [Fact]
        public void NetListResultsCountNetsTestableNetsAndPlaneNets()
        {
            Board b = TestJob.Load();
            var nets = new ENetListResults();
            Assert.Equal(2, nets.NNets);
            Assert.Equal(1, nets.NActiveNets);
            Assert.Equal(0, nets.NPlaneNets);
            // The same results object reports a plane net once layer 2 turns negative, so the
            // count follows the job after construction.
            b.Layer(2).Polarity = (int)GCB_LAYER_POLARITY.NEG;
            Assert.Equal(1, nets.NPlaneNets);
        }
    }
}
