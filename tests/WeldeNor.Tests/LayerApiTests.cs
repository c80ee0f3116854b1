/*
 * Creates features, a box, text and parts through EDatalayer and ELayerGroup, then checks the
 * job's feature lists and the reported extents and areas. It also adds, deletes and unloads
 * physical and hole/rout layers and checks how positions and layer types come out. Extents are
 * compared with Near, which allows a difference of 1e-9.
 */
using System;
using HostStandIn;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>The layer API the plug-ins expect: making features, extents, groups and the layer areas.</summary>
    [Collection("Board")]
    public class LayerApiTests
    {
        // Sample: layer 1 on physical layer 1 (TOP), 2 on 2 (BOTTOM), 3 hole/rout, 4 unassigned;
        // apertures 10 round 0.06, 12 round 0.01.
        static EDatalayer NewUnassignedLayer(Board board)
        {
            // The new layer is placed first in the unassigned area, where U.1 selects it; the
            // tests find it as job layer 5.
            new EUnassignedLayers().AddNewUnassignedLayer();
            return new EDatalayer { LayerGroupText = "U.1" };
        }

        static double[] Bounds(ERect r) => new[] { r.xMin, r.yMin, r.xMax, r.yMax };

        [Fact]
        public void NewFeaturesTakeTheLayersCurrentToolsAndComeMarked()
        {
            var board = TestJob.Load();
            EDatalayer dl = NewUnassignedLayer(board);
            dl.PadAperNum = 10;
            dl.TraceAperNum = 12;
            // Pads and traces take the layer's current PadAperNum and TraceAperNum, and each new
            // feature comes marked.
            dl.CreatePad(new EDistance(1), new EDistance(2), 0);
            dl.CreatePad(3.0, 4.0);
            dl.CreateTrace(new EDistance(1), new EDistance(2), new EDistance(3), new EDistance(2));

            Layer l = board.Layer(5);
            Assert.Equal(new[] { 10, 10 }, l.Pads.ConvertAll(p => p.Aper));
            Assert.Equal(3.0, l.Pads[1].X);
            Assert.True(l.Pads.TrueForAll(p => p.Marked) && l.Traces[0].Marked);
            Assert.Equal(12, l.Traces[0].Aper);
            Assert.Equal(10, dl.PadAperNum);

            // The centre lines run between the pads at (1,2) and (3,4). The full extents widen
            // them by the 0.03 radius of aperture 10, and the trace's 0.005 half-width stays
            // inside that.
            Assert.Equal(new[] { 1.0, 2.0, 3.0, 4.0 }, Bounds(dl.CenterLineExtents()));
            Assert.Equal(new[] { 0.97, 1.97, 3.03, 4.03 }, Bounds(dl.GetLayerExtents()), new Near());
        }

        [Fact]
        public void BoxIsAClosedOutlineInItsDirectionAndTextSpansItsCharacters()
        {
            var board = TestJob.Load();
            EDatalayer dl = NewUnassignedLayer(board);
            // The corners (2,3) and (0,1) give four traces. Going CW, the first runs up the left
            // side from (0,1) to (0,3), and the loop checks that each end meets the next start,
            // with the last wrapping to the first.
            dl.CreateBox(new EDistance(2), new EDistance(3), new EDistance(0), new EDistance(1), GCB_DIRECTION.CW, GCB_BOX_TYPE.SIMPLE, new EDistance(0));
            var t = board.Layer(5).Traces;
            Assert.Equal(4, t.Count);
            Assert.Equal((0.0, 1.0, 0.0, 3.0), (t[0].X1, t[0].Y1, t[0].X2, t[0].Y2));
            for (int i = 0; i < 4; i++)
                Assert.Equal((t[i].X2, t[i].Y2), (t[(i + 1) % 4].X1, t[(i + 1) % 4].Y1));

            dl.Unload(true);
            dl = NewUnassignedLayer(board);
            // Turned 90 degrees at (1,1), the 0.5-high text lies to the left, from x 0.5 to 1.0,
            // and its 0.8 run goes up from y 1 to 1.8.
            dl.CreateText("AB", new EDistance(1), new EDistance(1), new EDistance(0.5), 90, false, GCB_FONT.NORMAL, false, new EDistance(0.01), 0.8, 1);
            Assert.Equal(new[] { 0.5, 1.0, 1.0, 1.8 }, Bounds(dl.GetLayerExtents()), new Near());
        }

        [Fact]
        public void GroupActsOnEveryLayerItSelects()
        {
            var board = TestJob.Load();
            var all = new ELayerGroup("ALL");
            Assert.Equal(4, all.GetLayers().Length);
            all.SetEditStatus(GCB_LAYER_EDIT_STATUS.VIEW);
            // VIEW is stored as 1 on every selected layer. The group's indexer is one-based, so
            // hiding P2 shows on all[2].
            Assert.True(board.Layers.TrueForAll(l => l.EditStatus == 1));
            new ELayerGroup("P2").Hide();
            Assert.Equal(GCB_LAYER_EDIT_STATUS.HIDE, all[2].EditStatus);

            var sides = new ELayerGroup("P1,P2");
            Assert.Equal(new[] { 0.5, 1.0, 3.0, 3.1 }, Bounds(sides.CenterLineExtents()), new Near());
            Assert.Equal(new[] { 0.5, 0.97, 3.04, 3.1 }, Bounds(sides.GetLayerExtents()), new Near());
            // The expected ALL area includes a 0.06 round pad, π × 0.06² / 4. Nothing on P2 is
            // marked, so the MARKED area is 0.
            Assert.Equal(Math.PI * 0.06 * 0.06 / 4 + 0.01, new ELayerGroup("P2").Area(new EDistance(0.001), GCB_LAYER_AREA.ALL), 9);
            Assert.Equal(0.0, new ELayerGroup("P2").Area(new EDistance(0.001), GCB_LAYER_AREA.MARKED));
        }

        [Fact]
        public void AreasAreNumberedAgainWhenLayersComeAndGo()
        {
            var board = TestJob.Load();
            var phys = new EPhysicalLayers();
            string guid = new EDatalayer { LayerGroupText = "2" }.GUID;
            // Inserting a physical layer at position 0 shifts bottom from 2 to 3, and its data
            // layer keeps the same GUID.
            Assert.Equal(PI_ERR.OK, phys.AddNewPhysicalLayer(0));
            Assert.Equal(3, phys.NLayers);
            var type = GCB_LAYER_TYPE.UNLOADED;
            Assert.Equal(3, new EDatalayer { LayerGroupText = "2" }.GetPhysicalLayerNum(ref type));
            Assert.Equal(GCB_LAYER_TYPE.PHYSICAL, type);
            Assert.Equal(guid, phys[3].GetNthDataLayer(1).GUID);

            // Deleting physical 2, which is now top, removes job layer 1 with it and leaves bottom
            // at position 2.
            Assert.Equal(PI_ERR.OK, phys.PhysicalLayer(2).Delete());
            Assert.Null(board.Layer(1));
            Assert.Equal("bottom.gbr", phys[2].GetNthDataLayer(1).Name);
            Assert.Equal(GCB_PHYSLAYER_SIDE.BOTTOM, phys[2].Side);

            var holes = new EHoleRoutLayers();
            // The new hole/rout layer goes first and is empty, and unloading it puts drill.drl
            // back at position 1.
            Assert.Equal(PI_ERR.OK, holes.AddNewHoleRoutLayer(0));
            Assert.Equal(2, holes.NLayers);
            Assert.True(holes[1].IsEmpty);
            holes[1].Unload(true);
            Assert.Equal("drill.drl", holes.NthLayer(1).Name);
            Assert.Equal(1, new EDatalayer { LayerGroupText = "outline.gbr" }.GetPhysicalLayerNum(ref type));
            Assert.Equal(GCB_LAYER_TYPE.UNASSIGNED, type);
        }

        [Fact]
        public void CreatePartsUsesTheNamedComponentAndPackage()
        {
            var board = TestJob.Load();
            var top = new ELayerGroup("1");
            // LM358 and SO8 already exist, so U9 uses component 1 and package 1. BC847 and SOT23
            // are new, and Comp and Package are one-based indexes into the job lists.
            top.CreateParts(new EDistance(5), new EDistance(6), 90, "U9", "LM358", "SO8", 2, "", GCB_PART_TYPE.IC);
            top.CreateParts(new EDistance(7), new EDistance(6), 0, "Q1", "BC847", "SOT23", 0, "", GCB_PART_TYPE.TRANSISTOR);
            HostStandIn.Part u9 = board.Parts[2], q1 = board.Parts[3];
            Assert.Equal((1, 1, 1, 5.0, 2), (u9.Layer, u9.Comp, u9.Package, u9.X, u9.FidGroup));
            Assert.Equal("BC847", board.Components[q1.Comp - 1].Name);
            Assert.Equal("SOT23", board.Packages[q1.Package - 1].Name);
            Assert.True(new EDatalayer { LayerGroupText = "1" }.IsPartLayer());
            Assert.False(new EDatalayer { LayerGroupText = "2" }.IsPartLayer());
        }

        /// <summary>
        /// Compares doubles within 1e-9. GetHashCode returns a constant, so values that compare
        /// equal always hash alike.
        /// </summary>
        sealed class Near : System.Collections.Generic.IEqualityComparer<double>
        {
            public bool Equals(double a, double b) => Math.Abs(a - b) < 1e-9;

            public int GetHashCode(double d) => 0;
        }
    }
}
