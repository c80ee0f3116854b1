using System.Linq;
using System.Text;
using WeldeNor;
using WeldeNorHelper.Viewmodel;
using Xunit;

namespace WeldeNorHelper.Tests
{
    /// <summary>Set Reference: the datum part of the editable parts layer, as its window sets and checks it.</summary>
    public class SetReferenceTests
    {
        [Fact]
        public void DatumSetOnOneOfTwoPartsOfOnePartNumberStaysOnThatPart()
        {
            TestJob.Load();                                   // U7 and U8 are both LM358
            TestJob.Layer(3).Marked = false;
            HostStandIn.Board.Current.Parts.Single(p => p.Ref == "U7").Marked = true;
            ELayerGroup parts = LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.TokSide1, LayerGroupToken.TokEditableBOM);
            foreach (GCPart p in GCExtensions.GetParts(GCExtensions.GetBOMLayersOnly(parts).GetFirstLayer(), pt => pt.IsMarked).AsGCPartLIst())
                p.IsDatum = true;

            var vm = new ViewModelSetReference(parts);
            Assert.Equal(new[] { "U7" }, vm.GetDatums().Select(p => p.Refdes));
            var err = new StringBuilder();
            Assert.False(vm.CanRun(err));
            Assert.Contains("1 Datums found", err.ToString());
        }
    }
}
