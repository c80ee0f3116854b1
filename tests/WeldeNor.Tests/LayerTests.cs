/*
 * Checks how group texts select layers and how layers are copied and moved between the physical,
 * hole/rout and unassigned areas of the sample job. A group text lists items separated by commas,
 * such as all, a layer number, a range, a file name, or an area letter with a position or *. Layer
 * properties written through EDatalayer land on the job's layer record.
 */
using System.Linq;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>Layers, layer groups and the layer areas (physical, hole/rout, unassigned), on the sample job.</summary>
    [Collection("Board")]
    public class LayerTests
    {
        // Sample: 1 top.gbr on physical layer 1 (TOP), 2 bottom.gbr on 2 (BOTTOM), 3 drill.drl hole/rout,
        // 4 outline.gbr unassigned.
        static string[] Ids(ILayerGroup g) => Enumerable.Range(1, g.Count).Select(i => ((EDatalayer)g[i]).LayerID.ToString()).ToArray();

        static EDatalayer Layer(string groupText) => new EDatalayer { LayerGroupText = groupText };

        [Fact]
        public void GroupTextSelectsLayersOnceInJobOrder()
        {
            TestJob.Load();
            Assert.Equal(new[] { "1", "2", "3", "4" }, Ids(new ELayerGroup("all")));
            // Layer 1 is named twice, as P1 and as 1, but listed once. Results follow job order,
            // not the order of the text.
            Assert.Equal(new[] { "1", "4" }, Ids(new ELayerGroup("U.*,P1,1")));
            Assert.Equal(new[] { "2", "3" }, Ids(new ELayerGroup("H.1, bottom.gbr")));
            // The range 2-3 already gives both layers, and P1.2 adds none.
            Assert.Equal(new[] { "2", "3" }, Ids(new ELayerGroup("2-3,P1.2")));
        }

        [Fact]
        public void LayersAreFoundByNameAndBadGroupTextIsRefused()
        {
            var board = TestJob.Load();
            EDatalayer drill = Layer("drill.drl");
            Assert.Equal("H.1", drill.LayerGroupText);
            Assert.True(drill.IsDrillRout);
            // After the rename, drill.drl no longer names any layer. Assigning it to g.Text is
            // refused, as is the malformed P2., so the group keeps P2.
            drill.Name = "holes.drl";
            Assert.Equal("holes.drl", board.Layer(3).Name);

            var g = new ELayerGroup { Text = "P2" };
            g.Text = "drill.drl";
            g.Text = "P2.";
            Assert.Equal("P2", g.Text);
            Assert.Equal("bottom.gbr", g[1].Name);
        }

        [Fact]
        public void EmptinessAndDataFollowTheLayersFeatures()
        {
            TestJob.Load();
            // A scratch layer added at position 0 becomes U.1: it has no features, an empty pad
            // list and no part list.
            Assert.Equal(PI_ERR.OK, new EUnassignedLayers().AddNewUnassignedScratchLayer(0));
            EDatalayer fresh = Layer("U.1");
            Assert.True(fresh.IsEmpty);
            Assert.False(fresh.HasData);
            Assert.False(fresh.CreatePadList().Next());
            Assert.Null(fresh.CreatePartList());

            EDatalayer top = Layer("1"), bottom = Layer("2");
            Assert.False(top.IsEmpty);
            Assert.True(top.HasData);
            Assert.True(top.HasMarkedData);
            Assert.False(bottom.HasMarkedData);
        }

        [Fact]
        public void EditStatusAndLockAreKeptOnTheLayer()
        {
            var board = TestJob.Load();
            EDatalayer top = Layer("1");
            Assert.Equal(GCB_LAYER_EDIT_STATUS.EDIT, top.EditStatus);
            // INVISIBLE is stored on the job layer as 0.
            top.EditStatus = GCB_LAYER_EDIT_STATUS.INVISIBLE;
            Assert.Equal(0, board.Layer(1).EditStatus);
            top.EditStatus = GCB_LAYER_EDIT_STATUS.VIEW;
            Assert.Equal(GCB_LAYER_EDIT_STATUS.VIEW, top.EditStatus);

            top.Locked = true;
            Assert.True(board.Layer(1).Locked);
            Assert.True(top.Locked);
            Assert.False(Layer("2").Locked);
        }

        [Fact]
        public void LayersAreCopiedAndMovedBetweenAreas()
        {
            var board = TestJob.Load();
            var p1 = new EPhysicalLayer(1);
            var p2 = new EPhysicalLayer(2);
            var unassigned = new EUnassignedLayers();

            // The copy, new layer 5 with its three pads, goes first in the unassigned area ahead
            // of layer 4, and physical 1 keeps its single data layer.
            Assert.Equal(PI_ERR.OK, p1.CopyDataLayerToUnassigned(1, 0));
            Assert.Equal(new[] { "5", "4" }, Ids(new ELayerGroup("U.*")));
            Assert.Equal(3, board.Layer(5).Pads.Count);
            Assert.Equal(1, p1.Count);

            // Unassigned layer 2, outline.gbr, moves in after P2's first data layer, leaving one
            // unassigned layer.
            Assert.Equal(PI_ERR.OK, p2.MoveDataLayerFromUnassigned(2, 1));
            Assert.Equal("outline.gbr", p2.GetNthDataLayer(2).Name);
            Assert.Equal(1, unassigned.Count);

            // After 0 means first, so outline.gbr now comes before bottom.gbr.
            Assert.Equal(PI_ERR.OK, p2.MoveMthDataLayerAfterNth(2, 0));
            Assert.Equal(new[] { "4", "2" }, Ids(new ELayerGroup("P2")));

            Assert.Equal(PI_ERR.OK, p1.CopyDataLayerFromHoleRout(1, 1));
            Assert.Equal("drill.drl", p1.GetNthDataLayer(2).Name);
            Assert.Equal(1, new EHoleRoutLayers().Count);

            // Only one unassigned layer is left, so position 2 is out of range; there are two
            // physical layers, so 3 is out of range too.
            Assert.Equal(PI_ERR.LAYER_RANGE, unassigned.MoveMthUnassignedLayerAfterNth(2, 0));
            Assert.Equal(PI_ERR.PHYSICAL_LAYER_RANGE, new EPhysicalLayer(3).AddNewDataLayerAfterNth(0));
        }

        [Fact]
        public void MovingAPhysicalLayerTakesItsDataLayersAlong()
        {
            var board = TestJob.Load();
            var phys = new EPhysicalLayers();
            // Moving physical 1 after 2 swaps top and bottom, and top.gbr's layer record now
            // points at physical 2.
            Assert.Equal(PI_ERR.OK, phys.MoveMthPhysicalLayerAfterNth(1, 2));
            Assert.Equal("BOTTOM", phys[1].Name);
            Assert.Equal("top.gbr", phys[2].GetNthDataLayer(1).Name);
            Assert.Equal(2, board.Layer(1).Phys);

            // Copying physical 2, now TOP, to the front makes three physical layers. The copy
            // holds new layer 5 named top.gbr, ahead of layers 2 and 1.
            Assert.Equal(PI_ERR.OK, phys.CopyMthPhysicalLayerAfterNth(2, 0));
            Assert.Equal(3, phys.Count);
            Assert.Equal("TOP", phys[1].Name);
            Assert.Equal(new[] { "5", "2", "1" }, Ids(new ELayerGroup("P1,P2,P3")));
            Assert.Equal("top.gbr", board.Layer(5).Name);
        }
    }
}
