using System.Linq;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>Group texts that name a layer kind, with a side where given, as 006's wizard sets them.</summary>
    [Collection("Board")]
    public class LayerGroupKindTests
    {
        [Fact]
        public void KindTextSelectsJustThoseLayers()
        {
            var board = TestJob.Load();   // 1 top signal, 2 bottom signal, 3 hole/rout, 4 unassigned
            var lg = new ELayerGroup { Text = "all" };
            lg.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_NONE);
            lg.Text = "Top Signal";
            lg.SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_LAYER_EDIT_ALL);
            Assert.Equal(new[] { 1 }, board.Layers.Where(l => l.EditStatus == 2).Select(l => l.Id));
            lg.Text = "drills";
            Assert.Equal(new[] { 3 }, Enumerable.Range(1, lg.Count).Select(i => lg[i].LayerID));
        }
    }
}
