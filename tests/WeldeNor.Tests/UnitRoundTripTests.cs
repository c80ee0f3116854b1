using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>Changing the job's units and back, as 006's wizard does, leaves the data where it was.</summary>
    [Collection("Board")]
    public class UnitRoundTripTests
    {
        [Fact]
        public void UnitRoundTripLeavesAPadAndAnApertureExact()
        {
            var board = TestJob.Load();   // inch: a pad at (1,1), aperture 10 a 0.06 round
            Globals.GCBUNITS = 1;
            Globals.GCBUNITS = 0;
            Assert.Equal(new[] { 1.0, 1.0 }, new[] { board.Layers[0].Pads[0].X, board.Layers[0].Pads[0].Y });
            Assert.Equal(0.06, board.ALists[0].Apers[0].Dim1);
        }
    }
}
