// Stand-in for the host editor's native side: data layers, layer groups and the layer areas of the job (physical layers, hole/rout, unassigned).
//
// Layers of the job: Layer.Id (1..1536). Physical layers are numbered 1..N by position (PhysLayer.Num
// is kept equal to it). Layer.Kind 0 is a data layer on physical layer Layer.Phys, 1 a hole/rout
// layer, 2 an unassigned layer; within an area layers are ordered as listed. Job order: the data
// layers of physical layers 1..N, then the hole/rout layers, then the unassigned ones.
//
// Layer-group text (ELayerGroup.Text, EDatalayer.LayerGroupText): a comma-separated union of tokens
//   all          every layer of the job (any case: ALL)
//   7   3-5      the layers with that id / ids in that range (1..1536)
//   P2  P2.1     the data layers of physical layer 2 / its 1st one
//   U.* U.3 U.3-4   unassigned layers by position (all, the 3rd, the 3rd to 4th)
//   H.* H.3 H.3-4   hole/rout layers by position
//   signal  silkscreen  soldermask   the data layers of the physical layers of that type (any case),
//      with a side first ("Top signal", "Bottom soldermask", "Inner signal") those of that side only
//   drills          the hole/rout layers
//   anything else   the layers with that name
// e.g. "all", "U.*", "P3,U.1", "Top silkscreen". The layers come in job order, each once. A text is valid when every
// token has one of these forms and a name token names a layer of the job. An empty text is a valid group of no layers.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Serialization;
using HostStandIn;

namespace HostStandIn
{
    public partial class Layer
    {
        [XmlAttribute] public bool Scratch;
        [XmlAttribute] public string File = "", Guid;
        [XmlAttribute] public int PadAper, TraceAper;
    }

    public partial class PhysLayer
    {
        [XmlAttribute] public string Guid;
    }

    public partial class Text
    {
        /// <summary>The text's font (GCB_FONT), 0 the host's normal one.</summary>
        [XmlAttribute] public int Font;
    }
}

partial class Module1
{
    static unsafe Layer DataLayerOf(CGCDataLayer* layer) => Handles.Get<Layer>(layer);

    /// <summary>
    /// Every one of the 1536 layer slots exists in the host, so a slot not yet in the job joins it as
    /// an empty unassigned layer.
    /// </summary>
    internal static unsafe CGCDataLayer* Getlayer(CGC2000Doc* doc, uint id)
    {
        Board b = Doc(doc);
        Layer l = b.Layer((int)id);
        if (l == null) b.Layers.Add(l = new Layer { Id = (int)id, Kind = 2 });
        return (CGCDataLayer*)Handles.Of(l);
    }

    internal static unsafe string GetLayerName(CGCDataLayer* layer) => DataLayerOf(layer).Name;

    internal static unsafe void SetLayerName(CGCDataLayer* layer, string name) => DataLayerOf(layer).Name = name;

    /// <summary>The group text that names the layer by its place: "P2.1", "U.3" or "H.1".</summary>
    internal static unsafe string GetLayerGroupText(CGCDataLayer* layer)
    {
        Layer l = DataLayerOf(layer);
        int pos = LayerArea(Board.Current, l.Kind, l.Phys).IndexOf(l) + 1;
        return (l.Kind == 0 ? "P" + l.Phys : l.Kind == 1 ? "H" : "U") + "." + pos;
    }

    /// <summary>The layer's tool list, 0-based (-1 none).</summary>
    internal static unsafe int ToolListNum(CGCDataLayer* layer) => DataLayerOf(layer).ToolList - 1;

    /// <summary>0 an aperture list, 1 a rack (hole/rout layers), 3 the BOM of a CAD-XY (part) layer.</summary>
    internal static unsafe int ToolListType(CGCDataLayer* layer) => DataLayerOf(layer).Kind == 1 ? 1 : LyrHasParts(layer) != 0 ? 3 : 0;

    // Features: "poly" are the drawn ones (traces, text), "area" the flashed ones (pads). Filter 16
    // counts only marked ones; the other two arguments select nothing here.
    static int NumPoly(Layer l, int filter)
        => filter == 16 ? l.Traces.Count(t => t.Marked) + l.Texts.Count(t => t.Marked) : l.Traces.Count + l.Texts.Count;

    static int NumArea(Layer l, int filter) => filter == 16 ? l.Pads.Count(p => p.Marked) : l.Pads.Count;

    internal static unsafe int GetNumberOfPoly(CGCDataLayer* layer, int filter, int unused1, int unused2) => NumPoly(DataLayerOf(layer), filter);

    /// <summary>The layer's pads and the parts on it.</summary>
    internal static unsafe int GetNumberOfArea(CGCDataLayer* layer, int filter, int unused1, int unused2)
        => NumArea(DataLayerOf(layer), filter) + Board.Current.Parts.Count(p => p.Layer == DataLayerOf(layer).Id && (filter != 16 || p.Marked));

    internal static unsafe int IsThereAnyData(CGCDataLayer* layer, int filter, int unused1, int unused2)
        => NumPoly(DataLayerOf(layer), filter) + NumArea(DataLayerOf(layer), filter) > 0 ? 1 : 0;

    /// <summary>1 when the layer holds any feature or part, 0 when its list is empty.</summary>
    internal static unsafe int EmptyEtList(CGCDataLayer* layer) => IsThereAnyData(layer, 0, 3, 0) != 0 || LyrHasParts(layer) != 0 ? 1 : 0;

    internal static unsafe int AnyFeaturesOnThisLayer(CGCDataLayer* layer) => IsThereAnyData(layer, 0, 3, 0);

    /// <summary>1 for a part layer: parts lie on it and no features; an empty layer is a feature layer.</summary>
    internal static unsafe int NoFeaturesOnThisLayer(CGCDataLayer* layer) => IsThereAnyData(layer, 0, 3, 0) == 0 && LyrHasParts(layer) != 0 ? 1 : 0;

    /// <summary>The layer's flashed features (the holes of a drill layer).</summary>
    internal static unsafe void* GetHolesTop(CGCDataLayer* layer) => Handles.Of(DataLayerOf(layer).Pads);

    /// <summary>The layer's drawn features.</summary>
    internal static unsafe void* GetDataTop(CGCDataLayer* layer) => Handles.Of(DataLayerOf(layer).Traces);

    internal static unsafe bool IsEmptyPhyLayer(ATL.hp* list) => Handles.Get<System.Collections.ICollection>(list).Count == 0;

    /// <summary>0 for a layer on a top or inner physical layer (or none), 1 on a bottom one.</summary>
    internal static unsafe int GetPlatedSurfaceType(CGCDataLayer* layer, int filter, int unused1, int unused2)
    {
        Layer l = DataLayerOf(layer);
        PhysLayer p = l.Kind == 0 ? PhysAt(Board.Current, l.Phys) : null;
        return p != null && p.Side == 1 ? 1 : 0;
    }

    internal static unsafe int GetLayerIsHole(CGCDataLayer* layer) => DataLayerOf(layer).Kind == 1 ? 1 : 0;

    internal static unsafe int IsHoleLayer(CGCDataLayer* layer) => DataLayerOf(layer).Kind == 1 ? 1 : 0;

    internal static unsafe int IsDrillRoutLayer(CGCDataLayer* layer) => DataLayerOf(layer).Kind == 1 ? 1 : 0;

    /// <summary>1 when the layer lies on physical layer n: a data layer on its own, a hole/rout layer on every one.</summary>
    internal static unsafe int IsOnThisPhysicalLayer(CGCDataLayer* layer, int n)
    {
        Layer l = DataLayerOf(layer);
        if (l.Kind == 1) return n >= 1 && n <= Board.Current.PhysLayers.Count ? 1 : 0;
        return l.Kind == 0 && l.Phys == n ? 1 : 0;
    }

    internal static unsafe int GetTrLyrClr(CGCDataLayer* layer) => DataLayerOf(layer).TraceColor;

    internal static unsafe int GetPadLyrClr(CGCDataLayer* layer) => DataLayerOf(layer).PadColor;

    internal static unsafe int GetLayerPolarity(CGCDataLayer* layer) => DataLayerOf(layer).Polarity;

    internal static unsafe void SetTrLyrClr(CGCDataLayer* layer, int color) => DataLayerOf(layer).TraceColor = color;

    internal static unsafe void SetPadLyrClr(CGCDataLayer* layer, int color) => DataLayerOf(layer).PadColor = color;

    internal static unsafe void SetLayerPolarity(CGCDataLayer* layer, int polarity) => DataLayerOf(layer).Polarity = polarity;

    // Edit status: 0 hidden, 1 view, 2 edit.
    internal static unsafe int IsEditLayer(CGCDataLayer* layer) => DataLayerOf(layer).EditStatus == 2 ? 1 : 0;

    internal static unsafe int IsInvisibleLayer(CGCDataLayer* layer) => DataLayerOf(layer).EditStatus == 0 ? 1 : 0;

    internal static unsafe void SetEditLayer(CGCDataLayer* layer) => DataLayerOf(layer).EditStatus = 2;

    internal static unsafe void SetViewLayer(CGCDataLayer* layer) => DataLayerOf(layer).EditStatus = 1;

    internal static unsafe void SetInvisibleLayer(CGCDataLayer* layer) => DataLayerOf(layer).EditStatus = 0;

    internal static unsafe int LckLyrQ(CGCDataLayer* layer) => DataLayerOf(layer).Locked ? 1 : 0;

    internal static unsafe void LckLyr(CGCDataLayer* layer, int locked) => DataLayerOf(layer).Locked = locked != 0;

    /// <summary>The layer's current pad tool (the one new pads get), 0-based (-1 none).</summary>
    internal static unsafe int GetLyrPadAperNum(CGCDataLayer* layer) => DataLayerOf(layer).PadAper - 1;

    internal static unsafe void SetLyrPadAperNum(CGCDataLayer* layer, int n) => DataLayerOf(layer).PadAper = n + 1;

    /// <summary>The layer's current trace tool (the one new traces and texts get), 0-based (-1 none).</summary>
    internal static unsafe int GetLyrTrAperNum(CGCDataLayer* layer) => DataLayerOf(layer).TraceAper - 1;

    internal static unsafe void SetLyrTrAperNum(CGCDataLayer* layer, int n) => DataLayerOf(layer).TraceAper = n + 1;

    internal static unsafe long GetLyrsOffX(CGCDataLayer* layer) => ToHostUnits(Board.Current, DataLayerOf(layer).OffX);

    internal static unsafe long GetLyrsOffY(CGCDataLayer* layer) => ToHostUnits(Board.Current, DataLayerOf(layer).OffY);

    internal static unsafe void ClearStepRepeat(CGCDataLayer* layer) => DataLayerOf(layer).Steps.Clear();

    // ---- Layer areas: kind 0 with a physical layer, 1 hole/rout, 2 unassigned.

    static PhysLayer PhysAt(Board b, int n) => n >= 1 && n <= b.PhysLayers.Count ? b.PhysLayers[n - 1] : null;

    static List<Layer> LayerArea(Board b, int kind, int phys) => b.Layers.FindAll(l => l.Kind == kind && (kind != 0 || l.Phys == phys));

    static IEnumerable<Layer> LayersInJobOrder(Board b) => b.Layers.OrderBy(l => l.Kind == 0 ? l.Phys : 1000 + l.Kind);

    static int NthLayerId(List<Layer> l, int nth) => nth >= 1 && nth <= l.Count ? l[nth - 1].Id : -1;

    internal static unsafe int LayerKindCount(CGC2000Doc* doc, int kind) => LayerArea(Doc(doc), kind, 0).Count;

    internal static unsafe int LayerKindNthId(CGC2000Doc* doc, int kind, int nth) => NthLayerId(LayerArea(Doc(doc), kind, 0), nth);

    internal static unsafe int PhysLayerCount(CGC2000Doc* doc) => Doc(doc).PhysLayers.Count;

    internal static unsafe string PhysLayerGetName(CGC2000Doc* doc, int n) => PhysAt(Doc(doc), n)?.Name;

    internal static unsafe void PhysLayerSetName(CGC2000Doc* doc, int n, string name)
    {
        PhysLayer p = PhysAt(Doc(doc), n);
        if (p != null) p.Name = name;
    }

    internal static unsafe int PhysLayerDataLayerCount(CGC2000Doc* doc, int n) => LayerArea(Doc(doc), 0, n).Count;

    internal static unsafe int PhysLayerNthDataLayerId(CGC2000Doc* doc, int n, int nth) => NthLayerId(LayerArea(Doc(doc), 0, n), nth);

    static T CopyOf<T>(T o)
    {
        var x = new XmlSerializer(typeof(T));
        var s = new StringWriter();
        x.Serialize(s, o);
        return (T)x.Deserialize(new StringReader(s.ToString()));
    }

    static int FreeLayerId(Board b)
    {
        for (int id = 1; id <= 1536; id++)
            if (b.Layer(id) == null) return id;
        return -1;
    }

    /// <summary>Puts l into area (kind, phys) after anchor, a layer of that area (null: first).</summary>
    static void PlaceLayer(Board b, Layer l, int kind, int phys, Layer anchor)
    {
        l.Kind = kind;
        l.Phys = kind == 0 ? phys : 0;
        List<Layer> area = LayerArea(b, kind, phys);
        b.Layers.Insert(anchor != null ? b.Layers.IndexOf(anchor) + 1 : area.Count > 0 ? b.Layers.IndexOf(area[0]) : b.Layers.Count, l);
    }

    /// <summary>
    /// Copies (copy nonzero: as a new layer) or moves the m-th layer of one area after the n-th layer
    /// (0: before the first) of another or the same area. Returns 1 (OK), 12 (layer out of range),
    /// 187 (physical layer out of range) or 94 (no free layer).
    /// </summary>
    internal static unsafe int LayerCopyMove(CGC2000Doc* doc, int fromKind, int fromPhys, int m, int toKind, int toPhys, int n, int copy)
    {
        Board b = Doc(doc);
        if ((fromKind == 0 && PhysAt(b, fromPhys) == null) || (toKind == 0 && PhysAt(b, toPhys) == null)) return 187;
        List<Layer> from = LayerArea(b, fromKind, fromPhys), to = LayerArea(b, toKind, toPhys);
        if (m < 1 || m > from.Count || n < 0 || n > to.Count) return 12;
        Layer l = from[m - 1], anchor = n > 0 ? to[n - 1] : null;
        if (copy != 0)
        {
            int id = FreeLayerId(b);
            if (id < 0) return 94;
            l = CopyOf(l);
            l.Id = id;
            l.Guid = null;
        }
        else if (l == anchor)
            return 1;
        else
            b.Layers.Remove(l);
        PlaceLayer(b, l, toKind, toPhys, anchor);
        return 1;
    }

    /// <summary>Adds a new empty (scratch nonzero: scratch) layer after the n-th layer of an area.</summary>
    internal static unsafe int LayerAddNew(CGC2000Doc* doc, int kind, int phys, int n, int scratch)
    {
        Board b = Doc(doc);
        if (kind == 0 && PhysAt(b, phys) == null) return 187;
        List<Layer> area = LayerArea(b, kind, phys);
        if (n < 0 || n > area.Count) return 12;
        int id = FreeLayerId(b);
        if (id < 0) return 94;
        PlaceLayer(b, new Layer { Id = id, Scratch = scratch != 0 }, kind, phys, n > 0 ? area[n - 1] : null);
        return 1;
    }

    /// <summary>
    /// Copies (with copies of its data layers) or moves physical layer m after physical layer n
    /// (0: before the first); the physical layers are numbered again by position.
    /// </summary>
    internal static unsafe int PhysLayerCopyMove(CGC2000Doc* doc, int m, int n, int copy)
    {
        Board b = Doc(doc);
        PhysLayer p = PhysAt(b, m), anchor = PhysAt(b, n);
        if (p == null || (n != 0 && anchor == null)) return 187;
        var owner = b.Layers.FindAll(l => l.Kind == 0).ToDictionary(l => l, l => PhysAt(b, l.Phys));
        if (copy != 0)
        {
            List<Layer> data = LayerArea(b, 0, m);
            if (b.Layers.Count + data.Count > 1536) return 94;
            PhysLayer q = CopyOf(p);
            q.Guid = null;
            foreach (Layer l in data)
            {
                Layer c = CopyOf(l);
                c.Id = FreeLayerId(b);
                c.Guid = null;
                b.Layers.Add(c);
                owner[c] = q;
            }
            p = q;
        }
        else if (p == anchor)
            return 1;
        else
            b.PhysLayers.Remove(p);
        b.PhysLayers.Insert(anchor != null ? b.PhysLayers.IndexOf(anchor) + 1 : 0, p);
        for (int i = 0; i < b.PhysLayers.Count; i++)
            b.PhysLayers[i].Num = i + 1;
        foreach (var o in owner)
            if (o.Value != null) o.Key.Phys = o.Value.Num;
        return 1;
    }

    // ---- Layer groups (the text language is described at the top of this file).

    static readonly Regex IdToken = new Regex(@"^(\d+)(?:-(\d+))?$");
    static readonly Regex PhysToken = new Regex(@"^P(\d+)(?:\.(\d+))?$");
    static readonly Regex AreaToken = new Regex(@"^([UH])\.(?:\*|(\d+)(?:-(\d+))?)$");
    static readonly Regex KindToken = new Regex(@"^(?:(?:(top|bottom|inner)\s+)?(signal|silkscreen|soldermask)|drills)$", RegexOptions.IgnoreCase);

    /// <summary>The layers a group text selects, in job order; valid tells whether every token was understood.</summary>
    static List<Layer> LayerGroup(Board b, string text, out bool valid)
    {
        var sel = new HashSet<Layer>();
        valid = text != null;
        foreach (string tok in (text ?? "").Trim() == "" ? new string[0] : text.Split(',').Select(t => t.Trim()))
        {
            Match m;
            if (tok.Equals("all", StringComparison.OrdinalIgnoreCase))
                sel.UnionWith(b.Layers);
            else if ((m = IdToken.Match(tok)).Success)
            {
                int lo = int.Parse(m.Groups[1].Value), hi = m.Groups[2].Success ? int.Parse(m.Groups[2].Value) : lo;
                valid &= lo >= 1 && lo <= hi && hi <= 1536;
                sel.UnionWith(b.Layers.Where(l => l.Id >= lo && l.Id <= hi));
            }
            else if ((m = PhysToken.Match(tok)).Success)
            {
                int n = int.Parse(m.Groups[1].Value), nth = m.Groups[2].Success ? int.Parse(m.Groups[2].Value) : 0;
                valid &= n >= 1 && (nth >= 1 || !m.Groups[2].Success);
                List<Layer> area = LayerArea(b, 0, n);
                sel.UnionWith(nth == 0 ? area : area.Where((l, i) => i == nth - 1));
            }
            else if ((m = AreaToken.Match(tok)).Success)
            {
                List<Layer> area = LayerArea(b, m.Groups[1].Value == "U" ? 2 : 1, 0);
                int lo = m.Groups[2].Success ? int.Parse(m.Groups[2].Value) : 1;
                int hi = m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : m.Groups[2].Success ? lo : area.Count;
                valid &= !m.Groups[2].Success || (lo >= 1 && lo <= hi);
                sel.UnionWith(area.Where((l, i) => i + 1 >= lo && i + 1 <= hi));
            }
            else if ((m = KindToken.Match(tok)).Success)
            {
                // physical layer types 2, 3, 4 and sides 0, 1, 2 (GCB_PHYSLAYER_TYPE, GCB_PHYSLAYER_SIDE)
                int type = Array.IndexOf(new[] { "signal", "silkscreen", "soldermask" }, m.Groups[2].Value.ToLower()) + 2;
                int side = Array.IndexOf(new[] { "top", "bottom", "inner" }, m.Groups[1].Value.ToLower());
                sel.UnionWith(m.Groups[2].Success ? b.Layers.Where(l => l.Kind == 0 && PhysAt(b, l.Phys) is PhysLayer p && p.Type == type && (side < 0 || p.Side == side)) : LayerArea(b, 1, 0));
            }
            else
            {
                List<Layer> named = b.Layers.FindAll(l => l.Name == tok);
                valid &= named.Count > 0;
                sel.UnionWith(named);
            }
        }
        return LayersInJobOrder(b).Where(sel.Contains).ToList();
    }

    internal static unsafe int LayerGroupIsValid(CGC2000Doc* doc, string text)
    {
        LayerGroup(Doc(doc), text, out bool valid);
        return valid ? 1 : 0;
    }

    internal static unsafe int LayerGroupCount(CGC2000Doc* doc, string text) => LayerGroup(Doc(doc), text, out _).Count;

    /// <summary>Id of the nth (from 1) layer the group text selects; -1 past the end.</summary>
    internal static unsafe int LayerGroupNthId(CGC2000Doc* doc, string text, int nth) => NthLayerId(LayerGroup(Doc(doc), text, out _), nth);

    // ---- Layer facts.

    internal static unsafe string GetLyrFileName(CGCDataLayer* layer) => DataLayerOf(layer).File;

    /// <summary>The layer's lasting identifier, made the first time it is asked for (a copy gets its own).</summary>
    internal static unsafe string GetLyrGuid(CGCDataLayer* layer) => DataLayerOf(layer).Guid ??= System.Guid.NewGuid().ToString("B");

    /// <summary>
    /// The layer's number in its area: a data layer's physical layer, else its position among the
    /// hole/rout or unassigned layers; type gets its GCB_LAYER_TYPE (1 physical, 0 hole/rout, 2 unassigned).
    /// </summary>
    internal static unsafe int GetLyrPhysNum(CGCDataLayer* layer, int* type)
    {
        Layer l = DataLayerOf(layer);
        *type = l.Kind == 0 ? 1 : l.Kind == 1 ? 0 : 2;
        return l.Kind == 0 ? l.Phys : LayerArea(Board.Current, l.Kind, 0).IndexOf(l) + 1;
    }

    /// <summary>1 when parts of the job lie on the layer.</summary>
    internal static unsafe int LyrHasParts(CGCDataLayer* layer) => Board.Current.Parts.Exists(p => p.Layer == DataLayerOf(layer).Id) ? 1 : 0;

    /// <summary>Gives the layer tool list num (from 1); whether it is an aperture list or a rack follows the layer's area.</summary>
    internal static unsafe int SetLyrToolList(CGCDataLayer* layer, int num)
    {
        DataLayerOf(layer).ToolList = num;
        return 1;
    }

    /// <summary>Takes the layer and its data (its parts too) out of the job; its slot is free again.</summary>
    internal static unsafe int UnloadLayer(CGCDataLayer* layer)
    {
        Board.Current.Parts.RemoveAll(p => p.Layer == DataLayerOf(layer).Id);
        Board.Current.Layers.Remove(DataLayerOf(layer));
        return 1;
    }

    // ---- New features. Like the editor, which leaves what it has just made selected, they come
    // marked; pads get the layer's pad tool, traces, arcs, boxes and texts its trace tool.

    static unsafe Trace AddTrace(CGCDataLayer* layer, double x1, double y1, double x2, double y2)
    {
        Layer l = DataLayerOf(layer);
        var t = new Trace { X1 = x1, Y1 = y1, X2 = x2, Y2 = y2, Aper = l.TraceAper, Marked = true };
        l.Traces.Add(t);
        return t;
    }

    /// <summary>A pad at x,y; the option (pad shape or polarity) is the tool's own here.</summary>
    internal static unsafe int LayerCreatePad(CGCDataLayer* layer, double x, double y, int option)
    {
        Layer l = DataLayerOf(layer);
        l.Pads.Add(new Pad { X = x, Y = y, Aper = l.PadAper, Marked = true });
        return 1;
    }

    /// <summary>A trace from x1,y1 to x2,y2; the mode has nothing to choose here.</summary>
    internal static unsafe int LayerCreateTrace(CGCDataLayer* layer, double x1, double y1, double x2, double y2, int mode)
    {
        AddTrace(layer, x1, y1, x2, y2);
        return 1;
    }

    /// <summary>An arc about cx,cy from x1,y1 to x2,y2, clockwise when cw is nonzero.</summary>
    internal static unsafe int LayerCreateArc(CGCDataLayer* layer, double cx, double cy, double x1, double y1, double x2, double y2, int cw)
    {
        Trace t = AddTrace(layer, x1, y1, x2, y2);
        t.Arc = true;
        t.Cx = cx;
        t.Cy = cy;
        t.Cw = cw != 0;
        return 1;
    }

    /// <summary>
    /// The outline of the box with corners x1,y1 and x2,y2 as four traces from its lower left corner,
    /// clockwise when cw is nonzero; corners are square whatever the box type (chamfered, rounded) and size.
    /// </summary>
    internal static unsafe int LayerCreateBox(CGCDataLayer* layer, double x1, double y1, double x2, double y2, int cw, int type, double size)
    {
        double xl = Math.Min(x1, x2), yl = Math.Min(y1, y2), xh = Math.Max(x1, x2), yh = Math.Max(y1, y2);
        var pts = new List<(double X, double Y)> { (xl, yl), (xh, yl), (xh, yh), (xl, yh) };
        if (cw != 0) pts.Reverse(1, 3);
        for (int i = 0; i < 4; i++)
            AddTrace(layer, pts[i].X, pts[i].Y, pts[(i + 1) % 4].X, pts[(i + 1) % 4].Y);
        return 1;
    }

    /// <summary>A text from x,y turned by rot degrees, its characters height high and height * widthRatio wide.</summary>
    internal static unsafe int LayerCreateText(CGCDataLayer* layer, string text, double x, double y, double height, double rot, int mirror, double widthRatio, int font = 0)
    {
        Layer l = DataLayerOf(layer);
        l.Texts.Add(new Text { Str = text, X = x, Y = y, Height = height, Width = height * widthRatio, Rot = rot, Mirror = mirror != 0, Aper = l.TraceAper, Marked = true, Font = font });
        return 1;
    }

    /// <summary>Adds a copy of the layer's data offset by x,y under condition cond.</summary>
    internal static unsafe int LayerAddStepRepeat(CGCDataLayer* layer, int cond, double x, double y, int marked)
    {
        DataLayerOf(layer).Steps.Add(new Step { Cond = cond, X = x, Y = y, Marked = marked != 0 });
        return 1;
    }

    // ---- Extents and area of the features of layers.

    /// <summary>A trace's ends and, for an arc, the points of its circle at 0, 90, 180 and 270 degrees it sweeps over.</summary>
    static List<(double X, double Y)> TracePoints(Trace t)
    {
        var pts = new List<(double X, double Y)> { (t.X1, t.Y1), (t.X2, t.Y2) };
        double r = Math.Sqrt((t.X1 - t.Cx) * (t.X1 - t.Cx) + (t.Y1 - t.Cy) * (t.Y1 - t.Cy));
        double a1 = Math.Atan2(t.Y1 - t.Cy, t.X1 - t.Cx) * 180 / Math.PI;
        for (int k = 0; t.Arc && k < 360; k += 90)
            if (((t.Cw ? a1 - k : k - a1) % 360 + 360) % 360 <= ArcSweep(t))
                pts.Add((t.Cx + r * Math.Cos(k * Math.PI / 180), t.Cy + r * Math.Sin(k * Math.PI / 180)));
        return pts;
    }

    /// <summary>
    /// The bounds of the layers' pads, texts and traces (all 0 when there are none), with their
    /// tools' sizes or, for centre-line extents, without them.
    /// </summary>
    static Rect Extents(Board b, IEnumerable<Layer> layers, bool centerLine)
    {
        var rs = new List<Rect>();
        foreach (Layer l in layers)
        {
            foreach (Pad p in l.Pads)
            {
                var (w, h) = centerLine ? (0, 0) : ToolSize(b, l, p.Aper);
                rs.Add(Turned(p.X, p.Y, p.Rot, -w / 2, -h / 2, w / 2, h / 2));
            }
            foreach (Text t in l.Texts)
            {
                double len = t.Str.Length * t.Width;
                rs.Add(Turned(t.X, t.Y, t.Rot, t.Mirror ? -len : 0, 0, t.Mirror ? 0 : len, t.Height));
            }
            foreach (Trace t in l.Traces)
            {
                double g = centerLine ? 0 : ToolSize(b, l, t.Aper).W / 2;
                var pts = TracePoints(t);
                rs.Add(new Rect { XMin = pts.Min(q => q.X) - g, YMin = pts.Min(q => q.Y) - g, XMax = pts.Max(q => q.X) + g, YMax = pts.Max(q => q.Y) + g });
            }
        }
        return rs.Count == 0 ? new Rect()
            : new Rect { XMin = rs.Min(r => r.XMin), YMin = rs.Min(r => r.YMin), XMax = rs.Max(r => r.XMax), YMax = rs.Max(r => r.YMax) };
    }

    /// <summary>
    /// The area the layers' pads and traces (only marked ones when marked) cover, overlaps counted
    /// again: a pad its tool's rectangle, or circle for a drill or a round or draw aperture; a trace
    /// its length times its tool's width.
    /// </summary>
    static double Area(Board b, IEnumerable<Layer> layers, bool marked)
    {
        double area = 0;
        foreach (Layer l in layers)
        {
            foreach (Pad p in l.Pads.Where(x => !marked || x.Marked))
            {
                var (w, h) = ToolSize(b, l, p.Aper);
                bool round = AperType(b, l, p) <= 1;
                area += round ? Math.PI * w * h / 4 : w * h;
            }
            foreach (Trace t in l.Traces.Where(x => !marked || x.Marked))
            {
                double r = Math.Sqrt((t.X1 - t.Cx) * (t.X1 - t.Cx) + (t.Y1 - t.Cy) * (t.Y1 - t.Cy));
                double len = t.Arc ? r * ArcSweep(t) * Math.PI / 180 : Math.Sqrt((t.X2 - t.X1) * (t.X2 - t.X1) + (t.Y2 - t.Y1) * (t.Y2 - t.Y1));
                area += len * ToolSize(b, l, t.Aper).W;
            }
        }
        return area;
    }

    /// <summary>Writes xMin, yMin, xMax, yMax of the layer's features (centre lines when centerLine is nonzero) to ext.</summary>
    internal static unsafe void GetLyrExtents(CGCDataLayer* layer, int centerLine, double* ext)
        => PutRect(ext, Extents(Board.Current, new[] { DataLayerOf(layer) }, centerLine != 0));

    internal static unsafe void LayerGroupExtents(CGC2000Doc* doc, string text, int centerLine, double* ext)
        => PutRect(ext, Extents(Doc(doc), LayerGroup(Doc(doc), text, out _), centerLine != 0));

    internal static unsafe double LayerGroupArea(CGC2000Doc* doc, string text, int marked) => Area(Doc(doc), LayerGroup(Doc(doc), text, out _), marked != 0);

    // ---- Layer groups acting on their layers.

    /// <summary>Sets every layer the group text selects to edit (2), view (1) or, for anything else, hidden.</summary>
    internal static unsafe void LayerGroupSetEditStatus(CGC2000Doc* doc, string text, int status)
    {
        foreach (Layer l in LayerGroup(Doc(doc), text, out _))
            l.EditStatus = status == 1 || status == 2 ? status : 0;
    }

    /// <summary>
    /// Puts a part, marked, on every layer the group text selects, on its physical layer's side, with
    /// the component named partNum and the package named package (each added to the job when missing).
    /// </summary>
    internal static unsafe int LayerGroupCreatePart(CGC2000Doc* doc, string text, double x, double y, double rot, string refDes, string partNum, string package, int fidGroup, int type)
    {
        Board b = Doc(doc);
        if (!b.Packages.Exists(k => k.Name == package)) b.Packages.Add(new Package { Name = package });
        int pkg = b.Packages.FindIndex(k => k.Name == package) + 1;
        if (!b.Components.Exists(c => c.Name == partNum)) b.Components.Add(new Component { Name = partNum, Type = type, Package = pkg });
        int comp = b.Components.FindIndex(c => c.Name == partNum) + 1;
        foreach (Layer l in LayerGroup(b, text, out _))
            b.Parts.Add(new Part { Ref = refDes, X = x, Y = y, Rot = rot, Layer = l.Id, Side = PhysAt(b, l.Phys)?.Side == 1 ? 1 : 0, Package = pkg, Comp = comp, Type = type, FidGroup = fidGroup, Marked = true });
        return 1;
    }

    // ---- Physical layers: facts, adding and deleting.

    internal static unsafe int PhysLayerGetSide(CGC2000Doc* doc, int n) => PhysAt(Doc(doc), n)?.Side ?? 3;

    internal static unsafe int PhysLayerGetType(CGC2000Doc* doc, int n) => PhysAt(Doc(doc), n)?.Type ?? 0;

    internal static unsafe string PhysLayerGetGuid(CGC2000Doc* doc, int n) => PhysAt(Doc(doc), n) is PhysLayer p ? p.Guid ??= System.Guid.NewGuid().ToString("B") : null;

    /// <summary>Changes the list of physical layers, then numbers them again by position; each data layer stays on its own.</summary>
    static void ChangePhysLayers(Board b, Action change)
    {
        var owner = b.Layers.FindAll(l => l.Kind == 0).ToDictionary(l => l, l => PhysAt(b, l.Phys));
        change();
        for (int i = 0; i < b.PhysLayers.Count; i++)
            b.PhysLayers[i].Num = i + 1;
        foreach (var o in owner)
            if (o.Value != null) o.Key.Phys = o.Value.Num;
    }

    /// <summary>Adds a new physical layer (side none, no data layers) after physical layer n (0: before the first).</summary>
    internal static unsafe int PhysLayerAddNew(CGC2000Doc* doc, int n)
    {
        Board b = Doc(doc);
        if (n < 0 || n > b.PhysLayers.Count) return 187;
        ChangePhysLayers(b, () => b.PhysLayers.Insert(n, new PhysLayer { Side = 3 }));
        return 1;
    }

    /// <summary>Deletes physical layer n with its data layers and their parts.</summary>
    internal static unsafe int PhysLayerDelete(CGC2000Doc* doc, int n)
    {
        Board b = Doc(doc);
        PhysLayer p = PhysAt(b, n);
        if (p == null) return 187;
        b.Parts.RemoveAll(x => b.Layer(x.Layer) is Layer l && l.Kind == 0 && l.Phys == n);
        b.Layers.RemoveAll(l => l.Kind == 0 && l.Phys == n);
        ChangePhysLayers(b, () => b.PhysLayers.Remove(p));
        return 1;
    }
}
