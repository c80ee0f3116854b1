// Stand-in for the host editor's native side: aperture lists and apertures (with custom-aperture
// primitives), drill racks and drills, and the BOM's components and packages.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Serialization;
using HostStandIn;

partial class Module1
{
    /// <summary>The job's internal integer length form ("UInt form"): millionths of an inch.</summary>
    const double UIntPerInch = 1e6;

    static double JobUnitInches(Board b) => Board.Inches(b.Units);

    static uint ToUIntForm(double d) => (uint)Math.Round(d * JobUnitInches(Board.Current) * UIntPerInch);

    /// <summary>A length in the job's internal integer form, as a distance in the job's units.</summary>
    internal static unsafe double ConvertUIntToDistance(CGC2000Doc* doc, long uIntForm)
        => uIntForm / UIntPerInch / JobUnitInches(Doc(doc));

    // Look-ups behind the wrappers' Get*Ref/GetAperList/GetRack helpers (1-based numbers).
    // Every one of the 128 tool-list slots exists in the host, so an absent list is made empty.
    internal static unsafe CGCToolList* DocGetAList(CGC2000Doc* doc, int num)
    {
        Board b = Doc(doc);
        AList l = b.AList(num);
        if (l == null) b.ALists.Add(l = new AList { Num = num });
        return (CGCToolList*)Handles.Of(l);
    }

    internal static unsafe CGCToolList* DocGetRack(CGC2000Doc* doc, int num)
    {
        Board b = Doc(doc);
        Rack r = b.Rack(num);
        if (r == null) b.Racks.Add(r = new Rack { Num = num });
        return (CGCToolList*)Handles.Of(r);
    }

    internal static unsafe CGCAperture* DocGetAper(CGC2000Doc* doc, int listNum, int aperNum)
        => (CGCAperture*)Handles.Of(Doc(doc).AList(listNum)?.Apers.Find(a => a.Num == aperNum));

    internal static unsafe CGCDrill* DocGetDrill(CGC2000Doc* doc, int rackNum, int drillNum)
        => (CGCDrill*)Handles.Of(Doc(doc).Rack(rackNum)?.Drills.Find(d => d.Num == drillNum));

    internal static unsafe CGCComponent* DocGetComp(CGC2000Doc* doc, int num)
    {
        List<Component> l = Doc(doc).Components;
        return (CGCComponent*)Handles.Of(num >= 1 && num <= l.Count ? l[num - 1] : null);
    }

    internal static unsafe int DocPackageCount(CGC2000Doc* doc) => Doc(doc).Packages.Count;

    internal static unsafe string PackageGetName(CGCPackage* pkg) => Handles.Get<Package>(pkg).Name;

    internal static unsafe CGCPackage* DocGetPackage(CGC2000Doc* doc, int num)
    {
        List<Package> l = Doc(doc).Packages;
        return (CGCPackage*)Handles.Of(num >= 1 && num <= l.Count ? l[num - 1] : null);
    }

    // Tool lists (an aperture list or a rack): display units and unloading.
    internal static unsafe uint hih(CGCToolList* list)
        => (uint)(Handles.Get<object>(list) is AList a ? a.Units : Handles.Get<Rack>(list).Units);

    internal static unsafe void hin(CGCToolList* list, uint units, void* unused)
    {
        if (Handles.Get<object>(list) is AList a) a.Units = (int)units;
        else Handles.Get<Rack>(list).Units = (int)units;
    }

    /// <summary>Unloads an aperture list: it is left empty.</summary>
    internal static unsafe void hiy(ags* list, int unused) => Handles.Get<AList>(list).Apers.Clear();

    /// <summary>Unloads a rack: it is left empty.</summary>
    internal static unsafe void hiq(agq* rack, int unused) => Handles.Get<Rack>(rack).Drills.Clear();

    // A tool list's tools are numbered 1..N (its size is the highest number; a number may be empty).
    // Inserting, removing or sorting tools renumbers them, and the features of the layers using the
    // list (data layers an aperture list, hole/rout layers a rack) keep pointing at the same tools.
    static IList ToolsOf(object list) => list is AList a ? (IList)a.Apers : ((Rack)list).Drills;

    static List<ITool> Tools(object list) => ToolsOf(list).Cast<ITool>().ToList();

    static IEnumerable<Layer> UsersOf(object list)
        => Board.Current.Layers.Where(l => l.ToolList == (list is AList a ? a.Num : ((Rack)list).Num) && (l.Kind == 1) == list is Rack);

    /// <summary>Gives every tool of the list, and every feature using one, the number to(old number).</summary>
    static void Renumber(object list, Func<int, int> to)
    {
        foreach (ITool t in ToolsOf(list)) t.Number = to(t.Number);
        foreach (Layer l in UsersOf(list))
        {
            l.Pads.ForEach(f => f.Aper = to(f.Aper));
            l.Traces.ForEach(f => f.Aper = to(f.Aper));
            l.Texts.ForEach(f => f.Aper = to(f.Aper));
        }
    }

    internal static unsafe int ToolListCount(CGCToolList* list) => Tools(Handles.Get<object>(list)).Select(t => t.Number).DefaultIfEmpty().Max();

    /// <summary>Inserts an empty tool after number nAfter (its code is its number); later tools move up one.</summary>
    internal static unsafe void ToolListInsert(CGCToolList* list, int nAfter)
    {
        object l = Handles.Get<object>(list);
        Renumber(l, n => n > nAfter ? n + 1 : n);
        ITool t = l is AList ? new Aper() : (ITool)new Drill();
        t.Number = t.Code = nAfter + 1;
        ToolsOf(l).Insert(Tools(l).Count(x => x.Number <= nAfter), t);
    }

    /// <summary>Removes the tools no feature uses; the rest close up to 1..N in their order.</summary>
    internal static unsafe void ToolListRemoveUnused(CGCToolList* list)
    {
        object l = Handles.Get<object>(list);
        var used = new HashSet<int>(UsersOf(l).SelectMany(y => y.Pads.Select(f => f.Aper).Concat(y.Traces.Select(f => f.Aper)).Concat(y.Texts.Select(f => f.Aper))));
        foreach (ITool t in Tools(l).Where(t => !used.Contains(t.Number))) ToolsOf(l).Remove(t);
        List<int> kept = Tools(l).Select(t => t.Number).OrderBy(n => n).ToList();
        Renumber(l, n => kept.Contains(n) ? kept.IndexOf(n) + 1 : n);
    }

    /// <summary>Orders the rack's drills by tool code (equal codes keep their order) and numbers them 1..N.</summary>
    internal static unsafe void RackSort(CGCToolList* rack)
    {
        Rack r = Handles.Get<Rack>(rack);
        List<Drill> sorted = r.Drills.OrderBy(d => d.TCode).ThenBy(d => d.Num).ToList();
        Dictionary<int, int> to = sorted.Select((d, i) => (d.Num, i + 1)).ToDictionary(x => x.Num, x => x.Item2);
        Renumber(r, n => to.TryGetValue(n, out int m) ? m : n);
        r.Drills.Clear();
        r.Drills.AddRange(sorted);
    }

    /// <summary>A list is empty when it holds no tools and has no name.</summary>
    internal static unsafe int ToolListIsEmpty(CGCToolList* list)
        => ToolsOf(Handles.Get<object>(list)).Count == 0 && ToolListGetName(list) == "" ? 1 : 0;

    internal static unsafe string ToolListGetName(CGCToolList* list)
        => Handles.Get<object>(list) is AList a ? a.Name : Handles.Get<Rack>(list).Name;

    internal static unsafe void ToolListSetName(CGCToolList* list, string name)
    {
        if (Handles.Get<object>(list) is AList a) a.Name = name;
        else Handles.Get<Rack>(list).Name = name;
    }

    // Tools (an aperture or a drill).
    internal static unsafe uint ToolGetCode(CGCApertureOrDrillTool* tool)
        => (uint)(Handles.Get<object>(tool) is Aper a ? a.TCode : Handles.Get<Drill>(tool).TCode);

    internal static unsafe void ToolSetCode(CGCApertureOrDrillTool* tool, uint code) => Handles.Get<ITool>(tool).Code = (int)code;

    internal static unsafe int ToolIsHidden(CGCTool* tool)
        => (Handles.Get<object>(tool) is Aper a ? a.Hidden : Handles.Get<Drill>(tool).Hidden) ? 1 : 0;

    internal static unsafe void ToolSetHidden(CGCTool* tool, int hidden)
    {
        if (Handles.Get<object>(tool) is Aper a) a.Hidden = hidden != 0;
        else Handles.Get<Drill>(tool).Hidden = hidden != 0;
    }

    internal static unsafe int ToolGetTransCode(CGCApertureOrDrillTool* tool) => Handles.Get<Aper>(tool).Trans;

    internal static unsafe void ToolSetTransCode(CGCApertureOrDrillTool* tool, int code, long unused)
        => Handles.Get<Aper>(tool).Trans = code;

    /// <summary>Mirrors the aperture about X (flipX nonzero) or about Y; mirroring twice undoes it.</summary>
    internal static unsafe void ToolMirror(CGCApertureOrDrillTool* tool, int flipX)
    {
        Aper a = Handles.Get<Aper>(tool);
        if (flipX != 0) a.Mirror = !a.Mirror;
        else a.MirrorY = !a.MirrorY;
    }

    internal static unsafe int AperGetDrillNum(CGCAperture* aper) => Handles.Get<Aper>(aper).Drill;

    // Apertures: sizes in the job's units.
    internal static unsafe int AperGetType(CGCAperture* aper) => Handles.Get<Aper>(aper).Type;

    internal static unsafe double AperGetDim1(CGCAperture* aper) => Handles.Get<Aper>(aper).Dim1;

    internal static unsafe double AperGetDim2(CGCAperture* aper) => Handles.Get<Aper>(aper).Dim2;

    internal static unsafe string AperGetCustomName(CGCAperture* aper) => Handles.Get<Aper>(aper).Custom;

    /// <summary>Makes the aperture a standard one of this type and size (no primitives, no custom name).</summary>
    internal static unsafe void AperSetNonCustom(CGCAperture* aper, int type, double dim1, double dim2)
    {
        Aper a = Handles.Get<Aper>(aper);
        a.Type = type;
        a.Dim1 = dim1;
        a.Dim2 = dim2;
        a.Prims.Clear();
        a.Custom = "";
    }

    /// <summary>
    /// Makes the aperture a custom one of this type from the custom-aperture file at path: its
    /// primitives and size, named after the file. 0 (and the aperture unchanged) when there is no such file.
    /// </summary>
    internal static unsafe int AperSetCustom(CGCAperture* aper, int type, string path)
    {
        if (!File.Exists(path)) return 0;
        Aper a = Handles.Get<Aper>(aper), cap = LoadCap(path);
        a.Type = type;
        a.Dim1 = cap.Dim1;
        a.Dim2 = cap.Dim2;
        a.Prims = cap.Prims;
        a.Custom = Path.GetFileNameWithoutExtension(path);
        return 1;
    }

    static readonly XmlSerializer CapSerializer = new XmlSerializer(typeof(Aper), new XmlRootAttribute("Cap"));

    /// <summary>
    /// A custom-aperture file (.cap): the XML form of an aperture under the root &lt;Cap&gt;, its
    /// &lt;Prim/&gt; primitives, and Dim1/Dim2 its width and height in the job's units.
    /// </summary>
    internal static Aper LoadCap(string path)
    {
        using (var s = File.OpenRead(path)) return (Aper)CapSerializer.Deserialize(s);
    }

    internal static void SaveCap(string path, Aper cap)
    {
        using (var s = File.Create(path)) CapSerializer.Serialize(s, cap);
    }

    /// <summary>
    /// Teaches the items (pads, traces, texts of their layers) as a custom aperture written to path:
    /// about the centre of their extents, each trace LINEWEIGHT (V1 its width), MOVE (V1,V2 its start)
    /// and DRAW (V1,V2 its end) or, for an arc, ARC_CW / ARC_CCW (V1,V2 its end, V3,V4 its centre);
    /// a round pad ROUND (V1,V2 its centre, V3 its size); any other pad, and a text (the stand-in
    /// draws no characters), RECT (V1..V4 the corners of its box). Dim1 / Dim2 are the extents' width
    /// and height. The taught aperture, named after the file, is also added last to the aperture list
    /// of the (first) taught layer. Nothing to teach: no file.
    /// </summary>
    internal static void TeachCap(Board b, List<(Layer L, object Item)> items, string path)
    {
        if (items.Count == 0) return;
        var only = items.GroupBy(m => m.L).Select(g => new Layer { Kind = g.Key.Kind, ToolList = g.Key.ToolList, Pads = g.Select(m => m.Item).OfType<Pad>().ToList(),
            Traces = g.Select(m => m.Item).OfType<Trace>().ToList(), Texts = g.Select(m => m.Item).OfType<Text>().ToList() }).ToList();
        Rect r = Extents(b, only, false);
        double cx = (r.XMin + r.XMax) / 2, cy = (r.YMin + r.YMax) / 2;
        var cap = new Aper { Type = 9, Dim1 = r.XMax - r.XMin, Dim2 = r.YMax - r.YMin };
        void Add(int type, double v1, double v2, double v3 = 0, double v4 = 0) => cap.Prims.Add(new Prim { Type = type, V1 = v1, V2 = v2, V3 = v3, V4 = v4 });
        void Box(Rect q) => Add(4, q.XMin - cx, q.YMin - cy, q.XMax - cx, q.YMax - cy);
        foreach (Layer l in only)
        {
            foreach (Trace t in l.Traces)
            {
                Add(1, ToolSize(b, l, t.Aper).W, 0);
                Add(2, t.X1 - cx, t.Y1 - cy);
                if (t.Arc) Add(t.Cw ? 6 : 7, t.X2 - cx, t.Y2 - cy, t.Cx - cx, t.Cy - cy);
                else Add(3, t.X2 - cx, t.Y2 - cy);
            }
            foreach (Pad p in l.Pads)
            {
                var (w, h) = ToolSize(b, l, p.Aper);
                int type = AperType(b, l, p);
                if (type == 3 || type == 4 || type == 5 || type == 9) Box(Turned(p.X, p.Y, p.Rot, -w / 2, -h / 2, w / 2, h / 2));
                else Add(5, p.X - cx, p.Y - cy, w);
            }
            foreach (Text t in l.Texts)
                Box(Turned(t.X, t.Y, t.Rot, t.Mirror ? -t.Str.Length * t.Width : 0, 0, t.Mirror ? 0 : t.Str.Length * t.Width, t.Height));
        }
        SaveCap(path, cap);
        AList list = b.AList(items[0].L.ToolList);
        if (items[0].L.Kind == 1 || list == null) return;
        cap.Num = cap.TCode = list.Apers.Select(a => a.Num).DefaultIfEmpty().Max() + 1;
        cap.Custom = Path.GetFileNameWithoutExtension(path);
        list.Apers.Add(cap);
    }

    /// <summary>
    /// The number in to's aperture list of the aperture num of from's list: an aperture alike in
    /// type, size and custom shape, else a copy added under num (or, when num is taken, the next free number).
    /// </summary>
    internal static int CarryAper(Board b, Layer from, Layer to, int num)
    {
        Aper a = b.AList(from.ToolList)?.Apers.Find(x => x.Num == num);
        AList list = b.AList(to.ToolList);
        if (a == null || list == null || from.Kind == 1 || to.Kind == 1 || from.ToolList == to.ToolList) return num;
        Aper same = list.Apers.Find(x => x.Type == a.Type && x.Dim1 == a.Dim1 && x.Dim2 == a.Dim2 && x.Dim3 == a.Dim3 && x.Dim4 == a.Dim4 && x.Custom == a.Custom);
        if (same != null) return same.Num;
        Aper c = CopyOf(a);
        if (list.Apers.Exists(x => x.Num == num)) c.Num = list.Apers.Max(x => x.Num) + 1;
        list.Apers.Add(c);
        return c.Num;
    }

    // Drills.
    internal static unsafe uint DrillGetFeed(CGCDrill* drill) => ToUIntForm(Handles.Get<Drill>(drill).Feed);

    internal static unsafe int DrillGetSpindle(CGCDrill* drill) => Handles.Get<Drill>(drill).Spindle;

    internal static unsafe void DrillSetFeed(CGCDrill* drill, double feed) => Handles.Get<Drill>(drill).Feed = feed;

    internal static unsafe void DrillSetSpindle(CGCDrill* drill, int spindle) => Handles.Get<Drill>(drill).Spindle = spindle;

    internal static unsafe double DrillGetDiam(CGCDrill* drill) => Handles.Get<Drill>(drill).Diam;

    internal static unsafe void DrillSetDiam(CGCDrill* drill, double diam) => Handles.Get<Drill>(drill).Diam = diam;

    internal static unsafe int DrillIsPlated(CGCDrill* drill) => Handles.Get<Drill>(drill).Plated ? 1 : 0;

    internal static unsafe void DrillSetPlated(CGCDrill* drill, int plated) => Handles.Get<Drill>(drill).Plated = plated != 0;

    // Custom-aperture primitives: an iterator over the primitives of an aperture (mode 0: list
    // and aperture, 0-based) or of a component (mode 3: component, 0-based).
    sealed class CapIter
    {
        public List<Prim> Prims;
        public int Cursor = -1;
        public Prim Cur => Prims[Cursor];
    }

    static List<Prim> CapPrims(Board b, int listIndex, int num, int mode)
    {
        if (mode == 3) return num >= 0 && num < b.Components.Count ? b.Components[num].Prims : new List<Prim>();
        return b.AList(listIndex + 1)?.Apers.Find(a => a.Num == num + 1)?.Prims ?? new List<Prim>();
    }

    internal static unsafe CAPIterator* CapIteratorCreate(CAPIterator* buf, CGC2000Doc* doc, int listIndex, int num, int mode)
        => (CAPIterator*)Handles.Bind(buf, new CapIter { Prims = CapPrims(Doc(doc), listIndex, num, mode) });

    internal static unsafe void CapSet(CAPIterator* cap, int listIndex, int num, int mode)
    {
        CapIter it = Handles.Get<CapIter>(cap);
        it.Prims = CapPrims(Board.Current, listIndex, num, mode);
        it.Cursor = -1;
    }

    internal static unsafe void CapGoBeforeFirst(CAPIterator* cap) => Handles.Get<CapIter>(cap).Cursor = -1;

    internal static unsafe int CapFirst(CAPIterator* cap)
    {
        CapIter it = Handles.Get<CapIter>(cap);
        it.Cursor = 0;
        return it.Prims.Count > 0 ? 1 : 0;
    }

    internal static unsafe int CapIsValid(CAPIterator* cap)
    {
        CapIter it = Handles.Get<CapIter>(cap);
        return it.Cursor >= 0 && it.Cursor < it.Prims.Count ? 1 : 0;
    }

    internal static unsafe int CapGetType(CAPIterator* cap) => Handles.Get<CapIter>(cap).Cur.Type;

    internal static unsafe double CapGetVal1(CAPIterator* cap) => Handles.Get<CapIter>(cap).Cur.V1;

    internal static unsafe double CapGetVal2(CAPIterator* cap) => Handles.Get<CapIter>(cap).Cur.V2;

    internal static unsafe double CapGetVal3(CAPIterator* cap) => Handles.Get<CapIter>(cap).Cur.V3;

    internal static unsafe double CapGetVal4(CAPIterator* cap) => Handles.Get<CapIter>(cap).Cur.V4;

    // Components (BOM entries).
    internal static unsafe uint CompGetPinCount(CGCComponent* comp) => (uint)Handles.Get<Component>(comp).Pins;

    /// <summary>The 0-based index of the component's package (the model keeps the 1-based number).</summary>
    internal static unsafe uint CompGetPackageIndex(CGCComponent* comp) => (uint)(Handles.Get<Component>(comp).Package - 1);

    /// <summary>Takes the 0-based index of the package, as CompGetPackageIndex gives it.</summary>
    internal static unsafe void CompSetPackageIndex(CGCComponent* comp, uint num) => Handles.Get<Component>(comp).Package = (int)num + 1;

    internal static unsafe int CompGetType(CGCComponent* comp) => Handles.Get<Component>(comp).Type;

    internal static unsafe void CompSetType(CGCComponent* comp, int type) => Handles.Get<Component>(comp).Type = type;

    internal static unsafe double CompGetValue1(CGCComponent* comp) => Handles.Get<Component>(comp).Value1;

    internal static unsafe void CompSetValue1(CGCComponent* comp, double v) => Handles.Get<Component>(comp).Value1 = v;

    internal static unsafe double CompGetValue2(CGCComponent* comp) => Handles.Get<Component>(comp).Value2;

    internal static unsafe void CompSetValue2(CGCComponent* comp, double v) => Handles.Get<Component>(comp).Value2 = v;

    internal static unsafe double CompGetPosTol1(CGCComponent* comp) => Handles.Get<Component>(comp).PosTol1;

    internal static unsafe void CompSetPosTol1(CGCComponent* comp, double v) => Handles.Get<Component>(comp).PosTol1 = v;

    internal static unsafe double CompGetPosTol2(CGCComponent* comp) => Handles.Get<Component>(comp).PosTol2;

    internal static unsafe void CompSetPosTol2(CGCComponent* comp, double v) => Handles.Get<Component>(comp).PosTol2 = v;

    internal static unsafe double CompGetNegTol1(CGCComponent* comp) => Handles.Get<Component>(comp).NegTol1;

    internal static unsafe void CompSetNegTol1(CGCComponent* comp, double v) => Handles.Get<Component>(comp).NegTol1 = v;

    internal static unsafe double CompGetNegTol2(CGCComponent* comp) => Handles.Get<Component>(comp).NegTol2;

    internal static unsafe void CompSetNegTol2(CGCComponent* comp, double v) => Handles.Get<Component>(comp).NegTol2 = v;

    internal static unsafe uint CompGetUnits1(CGCComponent* comp) => (uint)Handles.Get<Component>(comp).Units1;

    internal static unsafe void CompSetUnits1(CGCComponent* comp, uint units) => Handles.Get<Component>(comp).Units1 = (int)units;

    internal static unsafe uint CompGetUnits2(CGCComponent* comp) => (uint)Handles.Get<Component>(comp).Units2;

    internal static unsafe void CompSetUnits2(CGCComponent* comp, uint units) => Handles.Get<Component>(comp).Units2 = (int)units;

    internal static unsafe int CompGetPolarized(CGCComponent* comp) => Handles.Get<Component>(comp).Polarized ? 1 : 0;

    internal static unsafe void CompSetPolarized(CGCComponent* comp, int polarized) => Handles.Get<Component>(comp).Polarized = polarized != 0;

    /// <summary>The aperture type of pin nPinNum (1-based); a pin with no shape listed reads END (14).</summary>
    internal static unsafe int GetPinShapeHelper(CGCComponent* comp, int nPinNum)
    {
        string[] shapes = Handles.Get<Component>(comp).PinShapes.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
        return nPinNum <= shapes.Length ? int.Parse(shapes[nPinNum - 1]) : 14;
    }

    // Packages.
    internal static unsafe uint PackageGetPinCount(CGCPackage* pkg) => (uint)Handles.Get<Package>(pkg).PinCount;

    internal static unsafe int PackageGetType(CGCPackage* pkg) => Handles.Get<Package>(pkg).Type;

    internal static unsafe void PackageSetType(CGCPackage* pkg, ushort type) => Handles.Get<Package>(pkg).Type = type;

    internal static unsafe ushort PackageGetPinSides(CGCPackage* pkg) => (ushort)Handles.Get<Package>(pkg).PinSides;

    internal static unsafe void PackageSetPinSides(CGCPackage* pkg, ushort sides) => Handles.Get<Package>(pkg).PinSides = sides;

    internal static unsafe uint PackageGetHeight(CGCPackage* pkg) => ToUIntForm(Handles.Get<Package>(pkg).Height);

    internal static unsafe uint PackageGetLeadHeight(CGCPackage* pkg) => ToUIntForm(Handles.Get<Package>(pkg).LeadHeight);

    internal static unsafe uint PackageGetLeadPitch(CGCPackage* pkg) => ToUIntForm(Handles.Get<Package>(pkg).LeadPitch);

    internal static unsafe uint PackageGetDrillDiameter(CGCPackage* pkg) => ToUIntForm(Handles.Get<Package>(pkg).DrillDiam);
}

namespace HostStandIn
{
    public partial class AList
    {
        [XmlAttribute] public int Units;
        [XmlAttribute] public string Name = "";
    }

    public partial class Rack
    {
        [XmlAttribute] public int Units;
        [XmlAttribute] public string Name = "";
    }

    /// <summary>A tool of a tool list (an aperture or a drill): its number in the list and its code.</summary>
    public interface ITool
    {
        int Number { get; set; }
        int Code { get; set; }
    }

    public partial class Aper : ITool
    {
        [XmlAttribute] public int Trans, Drill;
        [XmlAttribute] public string Custom = "";
        int ITool.Number { get => Num; set => Num = value; }
        int ITool.Code { get => TCode; set => TCode = value; }
        [XmlAttribute] public bool MirrorY;
        [XmlElement("Prim")] public List<Prim> Prims = new List<Prim>();
    }

    public partial class Drill : ITool
    {
        int ITool.Number { get => Num; set => Num = value; }
        int ITool.Code { get => TCode; set => TCode = value; }
    }

    /// <summary>One primitive of a custom aperture or of a component's shape.</summary>
    public partial class Prim
    {
        [XmlAttribute] public int Type;
        [XmlAttribute] public double V1, V2, V3, V4;
    }

    public partial class Component
    {
        [XmlAttribute] public string PinShapes = "";
        [XmlElement("Prim")] public List<Prim> Prims = new List<Prim>();
    }

    public partial class Package
    {
        [XmlAttribute] public double LeadHeight;
    }
}
