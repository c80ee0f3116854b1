/*
 * Builds layer groups from tokens and edit rules on the test job and compares the names of the
 * layers each group holds. It then checks GCExtensions helpers that rename layers, mark a net and
 * read pad attributes. Every test reloads the job, because renames and marks change the shared
 * Board.
 */
using System.Linq;
using WeldeNor;
using Xunit;

namespace WeldeNorHelper.Tests
{
    /// <summary>LayerGroupTokenBuilder and GCExtensions on the test job.</summary>
    public class LayerGroupTests
    {
        /// <summary>
        /// Joins the group's layer names in group order for a one-string comparison.
        /// </summary>
        static string Ids(ELayerGroup lg) => string.Join(",", lg.GetLayerGroupEnumerator().Select(l => l.Name));

        [Fact]
        public void TokensPickLayersByKindSideAndStatus()
        {
            TestJob.Load();
            // Layer 1 sits on the TOP physical layer and layer 4 on BOTTOM. OR below joins
            // silk.gbr with the bottom layer.
            Assert.Equal("Copy of top.gbr", Ids(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.CIRCUIT, LayerGroupToken.TOP)));
            Assert.Equal("Pasted from bottom.gbr", Ids(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.Metal, LayerGroupToken.Bottom)));
            Assert.Equal("silk.gbr,Pasted from bottom.gbr", Ids(LayerGroupTokenBuilder.NewLayerGroupOR(LayerGroupToken.SILK_SCREEN, LayerGroupToken.BOT)));
            Assert.Equal("drill.drl", Ids(LayerGroupTokenBuilder.NewLayerGroup(LayerGroupToken.LG_DRILL)));
            // The editable group holds exactly the layers whose EditStatus is 2.
            Assert.Equal("Copy of top.gbr,parts,outline.gbr", Ids(LayerGroupTokenBuilder.NewLayerGroupEditable()));
            Assert.Equal("parts", Ids(new ELayerGroup(new LayerGroupTokenBuilder(LayerGroupToken.lgTOPPART).ToStringAND())));
            // outline.gbr is the kind-2 layer with no physical layer.
            Assert.Equal("outline.gbr", Ids(LayerGroupTokenBuilder.GetUnassignedLayerOther()));
            Assert.Equal(0, LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.FIXTURE).Count);
            // Layer 4's EditStatus 0 keeps it out of the visible group.
            Assert.DoesNotContain("Pasted from bottom.gbr", Ids(LayerGroupTokenBuilder.NewLayerGroupVisible()));
        }

        [Fact]
        public void AnEmptyPickIsAGroupOfNoLayersBesideAnUnnamedLayer()
        {
            TestJob.Load();
            TestJob.Layer(2).Name = "";
            var lg = new ELayerGroup();                          // as Select Pads Only Covered By opens it: nothing ticked
            // PickOk clicks OK with nothing ticked. The call still returns true and adds no layer,
            // not even the unnamed layer 2.
            TestJob.PickOk(() => Assert.True(lg.SetFromUserLayerPickDialog("Select Layer Covering")));
            Assert.Equal(0, lg.Count);
        }

        [Fact]
        public void CleanLayerNamesRuleRemovesThePrefixesCaseSensitively()
        {
            TestJob.Load();
            TestJob.Layer(2).Name = "copy of silk.gbr";
            // With false as the last argument the prefixes match case-sensitively, so layer 2's
            // lower-case prefix survives.
            GCExtensions.ReplaceLGLayerName(LayerGroupTokenBuilder.AllLayersGroup(), new[] { "Copy of ", "Pasted from " }, "", false);
            Assert.Equal(new[] { "top.gbr", "copy of silk.gbr", "parts", "bottom.gbr" }, Enumerable.Range(1, 4).Select(i => TestJob.Layer(i).Name));
            // Once layer 1's prefix is gone, only layer 2's lower-case one remains to be found.
            Assert.Equal(1, LayerGroupTokenBuilder.LayersWithNameCopyOf("Copy of").Count);   // any case
        }

        [Fact]
        public void SelectNetNameMarksPadsAndTracesOfTheNamedNet()
        {
            TestJob.Load();
            TestJob.Layer(1).Pads[2].Attr = ".N=GND";
            var lg = new ELayerGroup("1");
            Assert.True(lg.SelectNetName("GND", true, false));
            // The first call leaves only the GND pad marked, clearing the mark the job put on pad
            // 2.
            Assert.Equal(new[] { false, false, true }, TestJob.Layer(1).Pads.Select(p => p.Marked));
            Assert.True(lg.SelectNetName("^N1$", false, true));                             // no .N: named N and its number
            // The second call adds net 1's two pads and its trace while keeping the GND mark.
            Assert.Equal(new[] { true, true, true }, TestJob.Layer(1).Pads.Select(p => p.Marked));
            Assert.True(TestJob.Layer(1).Traces[0].Marked);
        }

        [Fact]
        public void PadInfoCarriesTheAttributesASearchShows()
        {
            TestJob.Load();
            TestJob.Layer(1).Pads[0].Attr = "COMMENT=R1, R2;.P=U3,7";
            PadInfo info = new ELayerGroup("1").GetPads(false).First();
            // .P=U3,7 reads back as U3.7, the comment keeps its text, and RoundSize is aperture
            // 10's 0.06.
            Assert.Equal(("U3.7", "R1, R2", 0.06), (info.AttributePartPin, info.CommentAttribute, info.RoundSize));
            Assert.Equal(new[] { "R1", "R2" }, new Helper.CommentAttrib(info.CommentAttribute));
            // With true, only the one pad the job marks on layer 1 comes back.
            Assert.Single(new ELayerGroup("1").GetPads(true));
        }
    }
}
