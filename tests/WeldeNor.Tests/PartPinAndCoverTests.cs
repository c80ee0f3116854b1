/*
 * Loads a small two-part job from an inline XML string into the host's Board, then checks where
 * package pins land once a part is turned or placed on the bottom, and which trace covers which
 * pad. Each test reloads first because Board holds one shared document, and the Board collection
 * keeps these tests from running alongside others that load it.
 */
using System.IO;
using System.Linq;
using HostStandIn;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>Pin places of turned parts, and what covers a pad, as the SDK's Part and Pad ask the host.</summary>
    [Collection("Board")]
    public class PartPinAndCoverTests
    {
        const string Job = @"<Job Units='0'>
  <Phys Num='1' Name='TOP' Side='0' Type='2' />
  <Phys Num='2' Name='BOT' Side='1' Type='2' />
  <Layer Id='1' Name='pads' Kind='0' Phys='1' EditStatus='2'>
    <Pad X='1.5' Y='0.5' Aper='10' /><Pad X='1.05' Y='0.95' Aper='10' /><Pad X='1.03' Y='0.97' Aper='10' />
  </Layer>
  <Layer Id='2' Name='trace' Kind='0' Phys='1' EditStatus='2'><Trace X1='0' Y1='0' X2='2' Y2='2' Aper='11' /></Layer>
  <Layer Id='3' Name='parts top' Kind='0' Phys='1' />
  <Layer Id='4' Name='parts bot' Kind='0' Phys='2' />
  <AList Num='1'><Aper Num='10' Type='1' Dim1='0.1' /><Aper Num='11' Type='1' Dim1='0.02' /></AList>
  <Package Name='SOT' PinCount='2'><Pin X='0.1' Y='0' /><Pin X='-0.1' Y='0.05' /></Package>
  <Comp Name='Q' Package='1' />
  <Part Ref='Q1' X='1' Y='2' Rot='90' Side='0' Layer='3' Package='1' Comp='1' />
  <Part Ref='Q2' X='3' Y='2' Rot='90' Side='1' Layer='4' Package='1' Comp='1' />
</Job>";

        static void Load()
        {
            // Single quotes keep the XML readable in a verbatim string. They become double quotes
            // before writing, and every load overwrites the same temp file.
            string path = Path.Combine(Path.GetTempPath(), "weldenor-pin-cover.xml");
            File.WriteAllText(path, Job.Replace('\'', '"'));
            Board.Load(path);
        }

        static EDatalayer Layer(string lg) => new ELayerGroup(lg)[1];

        /// <summary>
        /// Rounds to at most three decimals, so rotation noise such as 2.0999999 still compares as
        /// "2.1".
        /// </summary>
        static string At(DPoint p) => $"{p.x:0.###},{p.y:0.###}";

        [Fact]
        public void PinsTurnWithThePartAndMirrorOnTheBottom()
        {
            Load();
            Part top = Layer("3").GetParts().Single(), bot = Layer("4").GetParts().Single();
            // Pin 1's offset (0.1,0) turned 90 degrees becomes (0,0.1), and pin 2's (-0.1,0.05)
            // becomes (-0.05,-0.1), which gives (0.95,1.9). On the bottom, pin 1's offset comes
            // out as (0,-0.1) instead.
            Assert.Equal("1,2.1", At(top.GetPartPinLocation(1)));
            Assert.Equal("0.95,1.9", At(top.GetPartPinLocation(2)));
            Assert.Equal("3,1.9", At(bot.GetPartPinLocation(1)));
        }

        [Fact]
        public void TracePassingNearButNotOverAPadDoesNotCoverIt()
        {
            Load();
            // Pad radius 0.05 plus half the trace width 0.01: covered within 0.06 of the diagonal.
            int[] covering = Layer("1").GetPads().Select(p => p.GetPadCoveredByThisTouching(new ELayerGroup("2"), 0, false).Count).ToArray();
            // The distance to the diagonal is |x-y|/√2. That is about 0.707 for pad 1 and 0.071
            // for pad 2, both beyond 0.06, and about 0.042 for pad 3. Passing 0.02 as the second
            // argument lets pad 2 count, which fits a reach of 0.08.
            Assert.Equal(new[] { 0, 0, 1 }, covering);
            Assert.Single(Layer("1").GetPads().Skip(1).First().GetPadCoveredByThisTouching(new ELayerGroup("2"), 0.02, false));
        }
    }
}
