/*
 * Exercises the SDK's tool wrappers on sample.xml: aperture lists, drill racks, primitive lists of
 * custom apertures, BOM components and packages. Each test drives a wrapper, then reads the
 * Board's own lists to confirm the change reached the right numbered entry. Wrapper indexers take
 * tool numbers or 1-based positions while the Board lists are 0-based, so rack drill 2 is
 * Drills[1].
 */
using HostStandIn;
using Xunit;

namespace WeldeNor.Tests
{
    /// <summary>Aperture lists and racks, their tools and custom-aperture primitives, and the BOM's
    /// component and package fields, on the sample job.</summary>
    [Collection("Board")]
    public class ToolTests
    {
        /// <summary>
        /// Looks up by the aperture's number, not its list position, because positions and numbers
        /// drift apart once apertures are added.
        /// </summary>
        static Aper AperNum(Board b, int num) => b.AList(1).Apers.Find(a => a.Num == num);

        [Fact]
        public void ToolListCallsActOnTheNumberedListOrRackOnly()
        {
            Board b = TestJob.Load();
            new EAList(2).DisplayUnits = GCB_UNITS.MM;   // list 2 is not in the job: its slot is made
            new ERacks()[1].DisplayUnits = GCB_UNITS.MIL;
            // Unload empties list 1's apertures. The asserts show it keeps the list's units and
            // leaves rack 1's drills alone.
            EALists.get_ThisList(1).Unload();

            Assert.Equal((int)GCB_UNITS.MM, b.AList(2).Units);
            Assert.Equal((int)GCB_UNITS.INCH, b.AList(1).Units);
            Assert.Equal(GCB_UNITS.MIL, new ERack(1).DisplayUnits);
            Assert.Empty(b.AList(1).Apers);
            Assert.Equal(2, b.Rack(1).Drills.Count);
        }

        [Fact]
        public void ToolsAreFoundByNumberAndHideWhenMadeInvisible()
        {
            Board b = TestJob.Load();
            EAper aper = new EAList(1)[11];
            aper.IsVisible = false;
            aper.Mirror(true);
            EDrill drill = new ERack(1)[2];
            drill.IsVisible = false;
            drill.IsPlated = true;

            Assert.True(AperNum(b, 11).Hidden);
            Assert.False(AperNum(b, 10).Hidden);
            Assert.True(AperNum(b, 11).Mirror);
            // Mirror(true) sets Mirror and leaves MirrorY false.
            Assert.False(AperNum(b, 11).MirrorY);
            Assert.True(b.Rack(1).Drills[1].Hidden && b.Rack(1).Drills[1].Plated);
            Assert.False(b.Rack(1).Drills[0].Hidden);
            Assert.True(aper.IsVisible == false && new ERack(1)[1].IsVisible);
        }

        [Fact]
        public void CapListWalksThePrimitivesOfTheChosenApertureOrComponent()
        {
            Board b = TestJob.Load();
            AperNum(b, 11).Prims.Add(new Prim { Type = 2, V1 = 0.01 });
            AperNum(b, 12).Prims.Add(new Prim { Type = 5, V1 = 0.03 });
            b.Components[0].Prims.Add(new Prim { Type = 7, V1 = 0.2 });

            // A new primitive list is not valid until First moves onto aperture 11's first
            // primitive.
            ECAPList cap = new EAList(1)[11].CreateCAPList();
            Assert.False(cap.IsValid());
            Assert.True(cap.First());
            Assert.Equal(2, cap.Type);
            Assert.Equal(0.01, cap.Val1.Value, 6);
            // Set with 12 as its second argument points the same list at aperture 12, and First
            // restarts there. Aperture 10 has no primitives, so First then reports false.
            cap.Set(1, 12);
            Assert.True(cap.First());
            Assert.Equal(5, cap.Type);
            cap.Set(1, 10);
            Assert.False(cap.First());

            // BOM entry 1 is Components[0], so this list walks the primitive added to it above.
            ECAPList comp = new EBOM()[1].CreateCAPList();
            Assert.True(comp.First());
            Assert.Equal(0.2, comp.Val1.Value, 6);
        }

        [Fact]
        public void LengthsReadBackInTheJobsUnitsAndLeadHeightIsItsOwn()
        {
            Board b = TestJob.Load();
            b.Units = (int)GCB_UNITS.MM;
            b.Rack(1).Drills[0].Feed = 3;
            b.Packages[0].Height = 1.6;
            b.Packages[0].LeadHeight = 0.5;

            EPackage pkg = new EPackageList()[1];
            // With the job switched to millimetres, a raw 3 still reads back as 3: lengths come
            // back in the job's own units.
            Assert.Equal(3, new ERack(1)[1].Feed.Value, 4);
            Assert.Equal(1.6, pkg.Height.Value, 4);
            // LeadHeight reads its own field, not Height.
            Assert.Equal(0.5, pkg.LeadHeight.Value, 4);
        }

        [Fact]
        public void AddingAndCompressingAperturesRenumbersThemAndTheFeaturesFollow()
        {
            Board b = TestJob.Load();
            EAList al = new EAList(1);
            Assert.Equal(13, al.NApers);
            // AddAper(10) inserts a new aperture 11, and every later aperture, plus each feature
            // using one, moves up by one. That takes the list from 13 apertures to 14.
            al.AddAper(10);
            al.Aper(11).SetNonCustom(GCB_APER_TYPE.RECTANGLE, 0.1, 0.05);

            Assert.Equal(14, al.NApers);
            Assert.Equal(GCB_APER_TYPE.RECTANGLE, al[11].Type);
            Assert.Equal(0.06, al[10].Dim1);
            Assert.Equal(12, b.Layer(1).Pads[2].Aper);     // was 11
            Assert.Equal(14, b.Layer(4).Traces[0].Aper);   // was 13
            Assert.Equal(2, b.Layer(3).Pads[1].Aper);      // the drill layer uses the rack

            al.Compress();   // the new aperture is unused, and 1..9 hold none
            Assert.Equal(4, al.NApers);
            // Used apertures are renumbered from 1 in order: 10 becomes 1, 12 becomes 2 and 14
            // becomes 4, and the pads follow.
            Assert.Equal(new[] { 1, 1, 2 }, b.Layer(1).Pads.ConvertAll(p => p.Aper));
            Assert.Equal(3, b.Layer(1).Texts[0].Aper);
            Assert.Equal(4, b.Layer(4).Traces[0].Aper);
            // al[2] is what was aperture 12 before compressing, and its size moves with it.
            Assert.Equal(0.08, al[2].Dim1);
        }

        [Fact]
        public void DrillsInsertSortByToolCodeAndCloseUpWithTheirHoles()
        {
            Board b = TestJob.Load();
            ERack rk = new ERacks().Rack(1);
            // As a plug-in puts a new drill first: the others get codes 2.., the new one code 1.
            for (int m = 1; m <= rk.NDrills; m++) rk[m].TCode = m + 1;
            // AddDrill(NDrills) adds the new drill after the last one, so Drill(NDrills) is then
            // the new drill.
            rk.AddDrill(rk.NDrills);
            rk.Drill(rk.NDrills).TCode = 1;
            rk.Drill(rk.NDrills).Diam = new EDistance(0.125);
            rk.Drill(rk.NDrills).Feed = new EDistance(0.125);
            // Sort orders by TCode, which moves the code-1 drill to position 1 and pushes the
            // rest, along with their holes, up one. Layer 3's pads go from drills 1,2 to 2,3.
            rk.Sort();

            Assert.Equal(0.125, rk[1].Diam.Value);
            Assert.Equal(0.125, rk[1].Feed.Value, 6);
            Assert.Equal(new[] { 2, 3 }, b.Layer(3).Pads.ConvertAll(p => p.Aper));
            Assert.Equal(0.03, rk[2].Diam.Value);

            Assert.False(rk.IsEmpty);
            // No hole uses the new drill, so RemoveUnused drops it and the pads close back to 1,2.
            rk.RemoveUnused();
            Assert.Equal(2, rk.NDrills);
            Assert.Equal(new[] { 1, 2 }, b.Layer(3).Pads.ConvertAll(p => p.Aper));
            Assert.Equal(0.04, rk[2].Diam.Value);
            // A rack number the job lacks reads as empty instead of failing.
            Assert.True(new ERack(5).IsEmpty);
        }

        [Fact]
        public void CustomApertureTakesItsShapeAndSizeFromTheCapFile()
        {
            TestJob.Load();
            // CustomName is taken from this file's name without its folder or .cap extension.
            string cap = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "=TX_weldenor_test.cap");
            System.IO.File.WriteAllText(cap, "<Cap Dim1=\"0.3\" Dim2=\"0.2\"><Prim Type=\"4\" V1=\"0.3\" V2=\"0.2\" /></Cap>");
            EAList al = EALists.get_ThisList(1);
            al.AddAper(al.NApers);

            Assert.True(al[al.NApers].SetCustom(GCB_APER_TYPE.CUSTOM, cap));
            // A missing file makes SetCustom return false. The asserts below show the custom shape
            // set earlier stays in place.
            Assert.False(al[al.NApers].SetCustom(GCB_APER_TYPE.ROUND, cap + ".missing"));
            EAper aper = al[al.NApers];
            Assert.Equal(GCB_APER_TYPE.CUSTOM, aper.Type);
            Assert.Equal("=TX_weldenor_test", aper.CustomName);
            // Dim2 comes from the cap file's Dim2 attribute.
            Assert.Equal(0.2, aper.Dim2);
            ECAPList prims = aper.CreateCAPList();
            Assert.True(prims.First());
            Assert.Equal(4, prims.Type);
            System.IO.File.Delete(cap);
        }

        [Fact]
        public void ComponentFieldsKeepTheirNumberingAndRanges()
        {
            Board b = TestJob.Load();
            EComponent comp = new EBOM()[1];
            // PackageIndex is 1-based and mirrors Components[0].Package directly.
            Assert.Equal(1, comp.PackageIndex);
            comp.PackageIndex = 2;
            comp.PackageIndex = 0;   // ignored
            Assert.Equal(2, b.Components[0].Package);
            Assert.Equal(2, comp.PackageIndex);

            b.Components[0].PinShapes = "1,3";
            // Pin n reads the nth comma-separated entry of PinShapes, so pin 2 reads 3. Pin 3 has
            // no entry and gives END.
            Assert.Equal(GCB_APER_TYPE.SQUARE, comp.GetPinShape(2));
            Assert.Equal(GCB_APER_TYPE.END, comp.GetPinShape(3));

            b.Components[0].Type = 40;
            b.Packages[0].Type = 0;
            // Type codes outside the enum's known values read back as UNKNOWN instead of being
            // cast through.
            Assert.Equal(GCB_PART_TYPE.UNKNOWN, comp.Type);
            Assert.Equal(GCB_PACKAGE_TYPE.UNKNOWN, new EPackageList()[1].PackageType);
        }
    }
}
