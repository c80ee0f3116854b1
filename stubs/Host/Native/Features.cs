// Stand-in for the host editor's native side: the feature iterators (pads and texts, parts, traces, step & repeat).
//
// An iterator walks the items of one layer picked when it is made (optionally only marked ones, and
// only those in a rectangle): the pad iterator the layer's pads, then its texts (placed like pads);
// the part iterator the job's parts on that layer; the line iterator the layer's traces; the
// step-and-repeat iterator the layer's Step entries. Its cursor starts before the first item.
// Attributes (Pad.Attr, Trace.Attr, Text.Attr) are "name=value;name=value"; boolean attribute n is
// kept as ".Bn=1" and the res-val attribute as ".RESVAL=n", every other name is a user attribute.
// Package pins (job file): <Package ...><Pin X= Y= /> ...</Package>, pin 1 first, each pin's offset
// from the part's point for the part unturned on the top side. A part on the bottom side (Side 1)
// mirrors the offsets (x negated), then every part turns them counter-clockwise by its Rot.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using HostStandIn;

namespace HostStandIn
{
    public partial class Pad
    {
        [XmlAttribute] public int RefNet, NetEnd;
        [XmlAttribute] public bool TestPoint, Covered;
    }

    public partial class Text
    {
        [XmlAttribute] public string Attr = "";
    }

    public partial class Trace
    {
        [XmlAttribute] public int ToolComp;
    }

    public partial class Part
    {
        [XmlAttribute] public int Net, FidGroup;
        [XmlAttribute] public uint Feeder;
        /// <summary>The part's own type (GCB_PART_TYPE); -1: its component's.</summary>
        [XmlAttribute] public int Type = -1;
    }

    public partial class Package
    {
        [XmlAttribute] public string Alias = "";
        [XmlAttribute] public double SizeX, SizeY;
        [XmlElement("Pin")] public List<Pin> Pins = new List<Pin>();
    }

    /// <summary>A package pin's offset from the part's point.</summary>
    public class Pin
    {
        [XmlAttribute] public double X, Y;
    }

    public partial class Step
    {
        [XmlAttribute] public double X, Y;
        [XmlAttribute] public int Cond;
        [XmlAttribute] public bool Marked;
    }
}

partial class Module1
{
    /// <summary>A feature iterator: the layer it walks, the items picked and a cursor (-1 before the first).</summary>
    sealed class Iter
    {
        public Board Board;
        public Layer Layer;
        public IList Items;
        public int Cur = -1;
    }

    static unsafe Iter It(void* p) => Handles.Get<Iter>(p);

    static unsafe object Cur(void* p)
    {
        Iter it = It(p);
        return it.Items[it.Cur];
    }

    static unsafe void* NewIter(void* p, CGC2000Doc* doc, int lyr, IList items)
        => Handles.Bind(p, new Iter { Board = Doc(doc), Layer = Doc(doc).Layer(lyr), Items = items });

    static unsafe void* CopyIter(void* p, void* src)
    {
        Iter s = It(src);
        return Handles.Bind(p, new Iter { Board = s.Board, Layer = s.Layer, Items = s.Items, Cur = s.Cur });
    }

    static unsafe int Next(void* p)
    {
        Iter it = It(p);
        if (it.Cur < it.Items.Count) it.Cur++;
        return it.Cur < it.Items.Count ? 1 : 0;
    }

    static unsafe int Prev(void* p)
    {
        Iter it = It(p);
        if (it.Cur >= 0) it.Cur--;
        return it.Cur >= 0 ? 1 : 0;
    }

    static unsafe int First(void* p)
    {
        Iter it = It(p);
        it.Cur = 0;
        return it.Items.Count > 0 ? 1 : 0;
    }

    static unsafe int Last(void* p)
    {
        Iter it = It(p);
        it.Cur = it.Items.Count - 1;
        return it.Items.Count > 0 ? 1 : 0;
    }

    static unsafe int IsFirst(void* p) => It(p).Items.Count > 0 && It(p).Cur == 0 ? 1 : 0;

    static unsafe int IsLast(void* p) => It(p).Items.Count > 0 && It(p).Cur == It(p).Items.Count - 1 ? 1 : 0;

    /// <summary>The editor whose open document the iterators walk.</summary>
    internal static unsafe CGC2000Doc* eyk() => Getgeager();

    // Shared by the pad and part iterators (their block view).
    internal static unsafe int eys(NativeBlockAlpha* p) => Next(p);

    internal static unsafe int eyt(NativeBlockAlpha* p) => Prev(p);

    internal static unsafe int eyu(NativeBlockAlpha* p) => First(p);

    internal static unsafe int eyv(NativeBlockAlpha* p) => Last(p);

    internal static unsafe int ezb(NativeBlockAlpha* p) => IsFirst(p);

    internal static unsafe int ezc(NativeBlockAlpha* p) => IsLast(p);

    /// <summary>Sets the 0-based tool (pads, texts) or component (parts) index of the current item.</summary>
    internal static unsafe void eza(NativeBlockAlpha* p, int index)
    {
        switch (Cur(p))
        {
            case Pad pad: pad.Aper = index + 1; break;
            case Text text: text.Aper = index + 1; break;
            case Part part: part.Comp = index + 1; break;
        }
    }

    /// <summary>The net number of the current pad or part (a text has none).</summary>
    internal static unsafe int ezg(NativeBlockAlpha* p) => Cur(p) switch { Pad pad => pad.Net, Part part => part.Net, _ => 0 };

    internal static unsafe void ezh(NativeBlockAlpha* p, int net)
    {
        switch (Cur(p))
        {
            case Pad pad: pad.Net = net; break;
            case Part part: part.Net = net; break;
        }
    }

    /// <summary>The 0-based tool (pads, texts) or component (parts) index of the current item.</summary>
    internal static unsafe int BlockGetIndex(NativeBlockAlpha* p) => Cur(p) switch { Pad x => x.Aper, Text x => x.Aper, Part x => x.Comp, _ => 0 } - 1;

    internal static unsafe int BlockIsMarked(NativeBlockAlpha* p) => MarkedOf(p) ? 1 : 0;

    internal static unsafe void BlockSetMarked(NativeBlockAlpha* p, byte yes) => SetMarkedOf(p, yes != 0);

    internal static unsafe void BlockGoBeforeFirst(NativeBlockAlpha* p) => It(p).Cur = -1;

    // Shared by the pad and part iterators (their point view): the position of the current item.
    internal static unsafe double gso(PointIterator* p) => Cur(p) switch { Pad pad => pad.X, Text text => text.X, Part part => part.X, _ => 0 };

    internal static unsafe void gsn(PointIterator* p, double x)
    {
        switch (Cur(p))
        {
            case Pad pad: pad.X = x; break;
            case Text text: text.X = x; break;
            case Part part: part.X = x; break;
        }
    }

    internal static unsafe double gsm(PointIterator* p) => Cur(p) switch { Pad pad => pad.Y, Text text => text.Y, Part part => part.Y, _ => 0 };

    internal static unsafe void gsl(PointIterator* p, double y)
    {
        switch (Cur(p))
        {
            case Pad pad: pad.Y = y; break;
            case Text text: text.Y = y; break;
            case Part part: part.Y = y; break;
        }
    }

    // Attributes of the current pad, text or trace.
    static unsafe string AttrOf(void* p) => Cur(p) switch { Pad pad => pad.Attr, Trace trace => trace.Attr, Text text => text.Attr, _ => "" };

    static unsafe void SetAttrOf(void* p, string attr)
    {
        switch (Cur(p))
        {
            case Pad pad: pad.Attr = attr; break;
            case Trace trace: trace.Attr = attr; break;
            case Text text: text.Attr = attr; break;
        }
    }

    static unsafe List<string> AttrEntries(void* p) => AttrOf(p).Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries).ToList();

    static unsafe string GetAttr(void* p, string name)
        => AttrEntries(p).Where(e => e.StartsWith(name + "=")).Select(e => e.Substring(name.Length + 1)).FirstOrDefault();

    /// <summary>Sets attribute name to value in place (a new one goes last); a null value removes it.</summary>
    static unsafe void SetAttr(void* p, string name, string value)
    {
        List<string> l = AttrEntries(p);
        int i = l.FindIndex(e => e.StartsWith(name + "="));
        if (value == null) { if (i >= 0) l.RemoveAt(i); }
        else if (i >= 0) l[i] = name + "=" + value;
        else l.Add(name + "=" + value);
        SetAttrOf(p, string.Join(";", l));
    }

    static unsafe List<string> UserAttrs(void* p) => AttrEntries(p).Where(e => !e.StartsWith(".")).ToList();

    /// <summary>Removes the nth (1-based) user attribute; 1 when there was one.</summary>
    static unsafe int RemoveUserAttr(void* p, int nth)
    {
        List<string> user = UserAttrs(p);
        if (nth < 1 || nth > user.Count) return 0;
        List<string> l = AttrEntries(p);
        l.Remove(user[nth - 1]);
        SetAttrOf(p, string.Join(";", l));
        return 1;
    }

    /// <summary>The value of the nth (1-based) user attribute when it is called name; else null.</summary>
    static unsafe string NthUserAttr(void* p, int nth, string name)
    {
        List<string> user = UserAttrs(p);
        return nth >= 1 && nth <= user.Count && user[nth - 1].StartsWith(name + "=") ? user[nth - 1].Substring(name.Length + 1) : null;
    }

    // Marks and extents of the current item. Text sizes: Height the characters' height, Width one character's width.
    static unsafe bool MarkedOf(void* p) => Cur(p) switch { Pad x => x.Marked, Text x => x.Marked, Trace x => x.Marked, Part x => x.Marked, _ => false };

    static unsafe void SetMarkedOf(void* p, bool yes)
    {
        switch (Cur(p))
        {
            case Pad x: x.Marked = yes; break;
            case Text x: x.Marked = yes; break;
            case Trace x: x.Marked = yes; break;
            case Part x: x.Marked = yes; break;
        }
    }

    /// <summary>
    /// Width and height of tool num of the layer's list: a drill's diameter on a hole/rout layer, else
    /// the aperture's Dim1, its height Dim2 for a rectangle, oblong or custom one (0 when there is no such tool).
    /// </summary>
    static (double W, double H) ToolSize(Board b, Layer l, int num)
    {
        if (l.Kind == 1)
        {
            double d = b.Rack(l.ToolList)?.Drills.Find(x => x.Num == num)?.Diam ?? 0;
            return (d, d);
        }
        Aper a = b.AList(l.ToolList)?.Apers.Find(x => x.Num == num);
        return a == null ? (0, 0) : (a.Dim1, a.Type == 4 || a.Type == 5 || a.Type == 9 ? a.Dim2 : a.Dim1);
    }

    /// <summary>The bounds of the box x0..x1, y0..y1 (about an item's point) turned by rot degrees and placed at x,y.</summary>
    static Rect Turned(double x, double y, double rot, double x0, double y0, double x1, double y1)
    {
        List<(double X, double Y)> pts = Corners(x, y, rot, x0, y0, x1, y1);
        return new Rect { XMin = pts.Min(q => q.X), YMin = pts.Min(q => q.Y), XMax = pts.Max(q => q.X), YMax = pts.Max(q => q.Y) };
    }

    /// <summary>The corners of the box x0..x1, y0..y1 (about an item's point) turned by rot degrees and placed at x,y.</summary>
    static List<(double X, double Y)> Corners(double x, double y, double rot, double x0, double y0, double x1, double y1)
    {
        double c = Math.Cos(rot * Math.PI / 180), s = Math.Sin(rot * Math.PI / 180);
        double[] xs = { x0, x1, x1, x0 }, ys = { y0, y0, y1, y1 };
        return xs.Select((u, i) => (x + u * c - ys[i] * s, y + u * s + ys[i] * c)).ToList();
    }

    /// <summary>The type (GCB_APER_TYPE) of the pad's aperture; a drill, or a tool the list lacks, is round.</summary>
    static int AperType(Board b, Layer l, Pad p) => l.Kind == 1 ? 1 : b.AList(l.ToolList)?.Apers.Find(a => a.Num == p.Aper)?.Type ?? 1;

    /// <summary>Writes xMin, yMin, xMax, yMax to ext.</summary>
    static unsafe void PutRect(double* ext, Rect r)
    {
        ext[0] = r.XMin;
        ext[1] = r.YMin;
        ext[2] = r.XMax;
        ext[3] = r.YMax;
    }

    // Pad iterator: the layer's pads, then its texts.
    static unsafe PadIterator* NewPadIter(PadIterator* p, CGC2000Doc* doc, int lyr, Rect r, bool bMarked)
    {
        Layer l = Doc(doc).Layer(lyr);
        var items = new List<object>();
        items.AddRange(l.Pads.Where(x => (!bMarked || x.Marked) && (r == null || r.Contains(x.X, x.Y))));
        items.AddRange(l.Texts.Where(x => (!bMarked || x.Marked) && (r == null || r.Contains(x.X, x.Y))));
        return (PadIterator*)NewIter(p, doc, lyr, items);
    }

    internal static unsafe PadIterator* gss(PadIterator* p, CGC2000Doc* doc, int lyr, CGCRect* rct, bool bMarked)
        => NewPadIter(p, doc, lyr, Rect(rct), bMarked);

    internal static unsafe PadIterator* gss(PadIterator* p, CGC2000Doc* doc, int lyr, bool bMarked)
        => NewPadIter(p, doc, lyr, null, bMarked);

    internal static unsafe PadIterator* gss(PadIterator* p, PadIterator* src) => (PadIterator*)CopyIter(p, src);

    internal static unsafe int gsr(PadIterator* p) => Cur(p) is Pad pad ? pad.RefNet : 0;

    internal static unsafe int gsp(PadIterator* p) => AttrOf(p) != "" ? 1 : 0;

    internal static unsafe int gsk(PadIterator* p) => Cur(p) is Pad pad ? pad.NetEnd : 0;

    internal static unsafe void gsj(PadIterator* p, int type)
    {
        if (Cur(p) is Pad pad) pad.NetEnd = type;
    }

    internal static unsafe int gsi(PadIterator* p) => Cur(p) is Pad pad && pad.TestPoint ? 1 : 0;

    internal static unsafe void gsh(PadIterator* p, byte yes)
    {
        if (Cur(p) is Pad pad) pad.TestPoint = yes != 0;
    }

    internal static unsafe int gsg(PadIterator* p) => Cur(p) is Pad pad && pad.Covered ? 1 : 0;

    internal static unsafe void gsf(PadIterator* p, byte yes)
    {
        if (Cur(p) is Pad pad) pad.Covered = yes != 0;
    }

    internal static unsafe void gse(PadIterator* p, int n, byte value) => SetAttr(p, ".B" + n, value != 0 ? "1" : null);

    internal static unsafe int gry(PadIterator* p, int n) => GetAttr(p, ".B" + n) == "1" ? 1 : 0;

    internal static unsafe void gsb(PadIterator* p, int resVal) => SetAttr(p, ".RESVAL", resVal.ToString());

    internal static unsafe int grr(PadIterator* p) => int.TryParse(GetAttr(p, ".RESVAL"), out int v) ? v : 0;

    /// <summary>Opens the item's attribute record: the record is its Attr text, so there is nothing to make.</summary>
    internal static unsafe void gsa(PadIterator* p) { }

    internal static unsafe void grz(PadIterator* p) => SetAttrOf(p, "");

    internal static unsafe uint gru(PadIterator* p) => (uint)UserAttrs(p).Count;

    internal static unsafe int grs(PadIterator* p, int nth) => RemoveUserAttr(p, nth);

    /// <summary>The value of user attribute name of the current item; null when it has none.</summary>
    internal static unsafe string PadGetUserAttr(PadIterator* p, string name) => GetAttr(p, name);

    internal static unsafe void PadSetUserAttr(PadIterator* p, string name, string value) => SetAttr(p, name, value);

    internal static unsafe string PadGetNthUserAttr(PadIterator* p, int nth, string name) => NthUserAttr(p, nth, name);

    /// <summary>The string of the current item when it is a text; null for a pad.</summary>
    internal static unsafe string PadGetText(PadIterator* p) => (Cur(p) as Text)?.Str;

    /// <summary>Deletes the current pad or text from its layer; the cursor steps back, so Next reaches the item after it.</summary>
    internal static unsafe void PadDelete(PadIterator* p)
    {
        Iter it = It(p);
        if (Cur(p) is Pad pad) it.Layer.Pads.Remove(pad);
        else it.Layer.Texts.Remove((Text)Cur(p));
        it.Items.RemoveAt(it.Cur--);
    }

    /// <summary>A pad is its tool's size turned by its rotation about its centre; a text runs from its point along its characters.</summary>
    internal static unsafe void PadGetExtents(PadIterator* p, double* ext)
    {
        Iter it = It(p);
        if (Cur(p) is Pad pad)
        {
            var (w, h) = ToolSize(it.Board, it.Layer, pad.Aper);
            PutRect(ext, Turned(pad.X, pad.Y, pad.Rot, -w / 2, -h / 2, w / 2, h / 2));
        }
        else
        {
            Text t = (Text)Cur(p);
            PutRect(ext, Turned(t.X, t.Y, t.Rot, 0, 0, t.Str.Length * t.Width, t.Height));
        }
    }

    /// <summary>
    /// The item's shape as a line through points (closed: the polygon they bound) grown by r: a round
    /// pad (drill, round, draw, octagon, donut...) its point grown by half its size; a square,
    /// rectangle or custom pad its turned corners; an oblong pad its long axis grown by half its
    /// short side; a text the box it runs in; a trace its segment (an arc: chords along its sweep)
    /// grown by half its tool's width.
    /// </summary>
    static List<(double X, double Y)> Shape(Board b, Layer l, object o, out double r, out bool closed)
    {
        r = 0;
        closed = true;
        if (o is Trace t)
        {
            closed = false;
            r = ToolSize(b, l, t.Aper).W / 2;
            if (!t.Arc) return new List<(double X, double Y)> { (t.X1, t.Y1), (t.X2, t.Y2) };
            double rad = Math.Sqrt((t.X1 - t.Cx) * (t.X1 - t.Cx) + (t.Y1 - t.Cy) * (t.Y1 - t.Cy));
            double a1 = Math.Atan2(t.Y1 - t.Cy, t.X1 - t.Cx), sweep = ArcSweep(t) * Math.PI / 180 * (t.Cw ? -1 : 1);
            return Enumerable.Range(0, 65).Select(i => (t.Cx + rad * Math.Cos(a1 + sweep * i / 64), t.Cy + rad * Math.Sin(a1 + sweep * i / 64))).ToList();
        }
        double x, y, rot, x0, y0, x1, y1;
        if (o is Text tx)
            (x, y, rot, x0, y0, x1, y1) = (tx.X, tx.Y, tx.Rot, 0, 0, tx.Str.Length * tx.Width, tx.Height);
        else
        {
            Pad p = (Pad)o;
            var (w, h) = ToolSize(b, l, p.Aper);
            int type = AperType(b, l, p);
            (x, y, rot, x0, y0, x1, y1) = (p.X, p.Y, p.Rot, -w / 2, -h / 2, w / 2, h / 2);
            if (type == 5)
            {
                r = Math.Min(w, h) / 2;
                closed = false;
                double half = Math.Abs(w - h) / 2, ang = (p.Rot + (w >= h ? 0 : 90)) * Math.PI / 180;
                return new List<(double X, double Y)> { (p.X - half * Math.Cos(ang), p.Y - half * Math.Sin(ang)), (p.X + half * Math.Cos(ang), p.Y + half * Math.Sin(ang)) };
            }
            else if (type != 3 && type != 4 && type != 9)
            {
                r = w / 2;
                return new List<(double X, double Y)> { (p.X, p.Y) };
            }
        }
        return Corners(x, y, rot, x0, y0, x1, y1);
    }

    static double SegDist((double X, double Y) p, (double X, double Y) a, (double X, double Y) b)
    {
        double dx = b.X - a.X, dy = b.Y - a.Y, l = dx * dx + dy * dy;
        double f = l == 0 ? 0 : Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / l));
        return Math.Sqrt(Math.Pow(a.X + f * dx - p.X, 2) + Math.Pow(a.Y + f * dy - p.Y, 2));
    }

    static double Cross((double X, double Y) o, (double X, double Y) a, (double X, double Y) b) => (a.X - o.X) * (b.Y - o.Y) - (a.Y - o.Y) * (b.X - o.X);

    /// <summary>The edges of a shape's line (a closed one back to its first point; a point is one edge of no length).</summary>
    static IEnumerable<((double X, double Y) A, (double X, double Y) B)> Edges(List<(double X, double Y)> pts, bool closed)
        => pts.Count == 1 ? new[] { (pts[0], pts[0]) } : pts.Take(closed ? pts.Count : pts.Count - 1).Select((q, i) => (q, pts[(i + 1) % pts.Count]));

    /// <summary>Whether point q lies in the convex polygon pts.</summary>
    static bool Inside((double X, double Y) q, List<(double X, double Y)> pts)
    {
        var sides = Edges(pts, true).Select(e => Math.Sign(Cross(e.A, e.B, q))).Where(v => v != 0).Distinct().Count();
        return sides <= 1;
    }

    /// <summary>The gap between two items' shapes (0 when they meet or overlap).</summary>
    static double Gap(Board b, Layer la, object a, Layer lb, object o)
    {
        var pa = Shape(b, la, a, out double ra, out bool ca);
        var pb = Shape(b, lb, o, out double rb, out bool cb);
        if ((ca && pa.Count > 2 && Inside(pb[0], pa)) || (cb && pb.Count > 2 && Inside(pa[0], pb))) return 0;
        double d = double.MaxValue;
        foreach (var e in Edges(pa, ca))
            foreach (var f in Edges(pb, cb))
            {
                bool cross = Math.Sign(Cross(e.A, e.B, f.A)) * Math.Sign(Cross(e.A, e.B, f.B)) < 0 && Math.Sign(Cross(f.A, f.B, e.A)) * Math.Sign(Cross(f.A, f.B, e.B)) < 0;
                d = Math.Min(d, cross ? 0 : new[] { SegDist(e.A, f.A, f.B), SegDist(e.B, f.A, f.B), SegDist(f.A, e.A, e.B), SegDist(f.B, e.A, e.B) }.Min());
            }
        return Math.Max(0, d - ra - rb);
    }

    /// <summary>The gap between the current pad's (or text's) shape and the current item of other, a pad or line iterator.</summary>
    internal static unsafe double PadShapeGap(PadIterator* p, void* other) => Gap(It(p).Board, It(p).Layer, Cur(p), It(other).Layer, Cur(other));

    // Line iterator: the layer's traces.
    static unsafe LineIterator* NewLineIter(LineIterator* p, CGC2000Doc* doc, int lyr, Rect r, bool bMarked)
    {
        List<Trace> items = Doc(doc).Layer(lyr).Traces
            .Where(t => (!bMarked || t.Marked) && (r == null || Crosses(r, t.X1, t.Y1, t.X2, t.Y2))).ToList();
        return (LineIterator*)NewIter(p, doc, lyr, items);
    }

    /// <summary>Whether the segment (an arc: its chord) passes through the rectangle (Liang-Barsky clipping).</summary>
    static bool Crosses(Rect r, double x1, double y1, double x2, double y2)
    {
        double t0 = 0, t1 = 1, dx = x2 - x1, dy = y2 - y1;
        double[] d = { -dx, dx, -dy, dy }, q = { x1 - r.XMin, r.XMax - x1, y1 - r.YMin, r.YMax - y1 };
        for (int i = 0; i < 4; i++)
        {
            if (d[i] == 0) { if (q[i] < 0) return false; }
            else if (d[i] < 0) t0 = Math.Max(t0, q[i] / d[i]);
            else t1 = Math.Min(t1, q[i] / d[i]);
        }
        return t0 <= t1;
    }

    internal static unsafe LineIterator* gtx(LineIterator* p, CGC2000Doc* doc, int lyr, CGCRect* rct, bool bMarked)
        => NewLineIter(p, doc, lyr, Rect(rct), bMarked);

    internal static unsafe LineIterator* gtx(LineIterator* p, CGC2000Doc* doc, int lyr, bool bMarked)
        => NewLineIter(p, doc, lyr, null, bMarked);

    internal static unsafe LineIterator* gtx(LineIterator* p, LineIterator* src) => (LineIterator*)CopyIter(p, src);

    /// <summary>Readies the layer's lines for a whole-layer walk: the stand-in's lists need nothing.</summary>
    internal static unsafe void gfp(CGC2000Doc* doc, uint lyr) { }

    static unsafe Trace Tr(void* p) => (Trace)Cur(p);

    internal static unsafe int ezt(NativeBlockBeta* p) => Next(p);

    internal static unsafe int ezu(NativeBlockBeta* p) => Prev(p);

    internal static unsafe int ezv(NativeBlockBeta* p) => First(p);

    internal static unsafe int ezw(NativeBlockBeta* p) => Last(p);

    internal static unsafe int fac(NativeBlockBeta* p) => IsFirst(p);

    internal static unsafe int fad(NativeBlockBeta* p) => IsLast(p);

    internal static unsafe void fab(NativeBlockBeta* p, int index) => Tr(p).Aper = index + 1;

    internal static unsafe int fah(NativeBlockBeta* p) => Tr(p).Net;

    internal static unsafe void fai(NativeBlockBeta* p, int net) => Tr(p).Net = net;

    internal static unsafe int gtw(LineIterator* p) => AttrOf(p) != "" ? 1 : 0;

    internal static unsafe double gtv(LineIterator* p) => Tr(p).Cx;

    internal static unsafe double gtu(LineIterator* p) => Tr(p).Cy;

    internal static unsafe double gtt(LineIterator* p) => ArcSweep(Tr(p));

    /// <summary>The angle an arc sweeps from start to end in its direction (360 when they meet); 0 for a line.</summary>
    static double ArcSweep(Trace t)
    {
        if (!t.Arc) return 0;
        double a1 = Math.Atan2(t.Y1 - t.Cy, t.X1 - t.Cx), a2 = Math.Atan2(t.Y2 - t.Cy, t.X2 - t.Cx);
        double d = (t.Cw ? a1 - a2 : a2 - a1) * 180 / Math.PI;
        return d <= 0 ? d + 360 : d;
    }

    internal static unsafe string LineGetNthUserAttr(LineIterator* p, int nth, string name) => NthUserAttr(p, nth, name);

    internal static unsafe int LineIsMarked(NativeBlockBeta* p) => MarkedOf(p) ? 1 : 0;

    internal static unsafe void LineSetMarked(NativeBlockBeta* p, byte yes) => SetMarkedOf(p, yes != 0);

    internal static unsafe void LineGetExtents(LineIterator* p, double* ext)
    {
        Iter it = It(p);
        Trace t = Tr(p);
        var pts = TracePoints(t);
        double g = ToolSize(it.Board, it.Layer, t.Aper).W / 2;
        PutRect(ext, new Rect { XMin = pts.Min(q => q.X) - g, YMin = pts.Min(q => q.Y) - g, XMax = pts.Max(q => q.X) + g, YMax = pts.Max(q => q.Y) + g });
    }

    internal static unsafe int gts(LineIterator* p) => Tr(p).Arc ? 1 : 0;

    internal static unsafe double gtr(LineIterator* p) => Tr(p).X1;

    internal static unsafe void gtq(LineIterator* p, double v) => Tr(p).X1 = v;

    internal static unsafe double gtp(LineIterator* p) => Tr(p).Y1;

    internal static unsafe void gto(LineIterator* p, double v) => Tr(p).Y1 = v;

    internal static unsafe double gtn(LineIterator* p) => Tr(p).X2;

    internal static unsafe void gtm(LineIterator* p, double v) => Tr(p).X2 = v;

    internal static unsafe double gtl(LineIterator* p) => Tr(p).Y2;

    internal static unsafe void gtk(LineIterator* p, double v) => Tr(p).Y2 = v;

    internal static unsafe int gtj(LineIterator* p) => Tr(p).Cw ? 1 : 0;

    internal static unsafe void gti(LineIterator* p, byte cw) => Tr(p).Cw = cw != 0;

    internal static unsafe int gth(LineIterator* p) => Tr(p).ToolComp;

    internal static unsafe void gtg(LineIterator* p, int code) => Tr(p).ToolComp = code;

    internal static unsafe void gtf(LineIterator* p, int n, byte value) => SetAttr(p, ".B" + n, value != 0 ? "1" : null);

    internal static unsafe int gsz(LineIterator* p, int n) => GetAttr(p, ".B" + n) == "1" ? 1 : 0;

    /// <summary>Opens the trace's attribute record: the record is its Attr text, so there is nothing to make.</summary>
    internal static unsafe void gtd(LineIterator* p) { }

    internal static unsafe void gtc(LineIterator* p) => SetAttrOf(p, "");

    internal static unsafe uint gsv(LineIterator* p) => (uint)UserAttrs(p).Count;

    internal static unsafe int gst(LineIterator* p, int nth) => RemoveUserAttr(p, nth);

    /// <summary>Makes the current trace an arc with these ends, centre and direction.</summary>
    internal static unsafe void gtb(LineIterator* p, double x1, double y1, double x2, double y2, double cx, double cy, byte cw)
    {
        Trace t = Tr(p);
        t.X1 = x1; t.Y1 = y1; t.X2 = x2; t.Y2 = y2; t.Cx = cx; t.Cy = cy;
        t.Cw = cw != 0;
        t.Arc = true;
    }

    // Part iterator: the job's parts on the layer; values come from the part's component and package.
    static unsafe PartIterator* NewPartIter(PartIterator* p, CGC2000Doc* doc, int lyr, Rect r, bool bMarked)
    {
        List<Part> items = Doc(doc).Parts
            .Where(x => x.Layer == lyr && (!bMarked || x.Marked) && (r == null || r.Contains(x.X, x.Y))).ToList();
        return (PartIterator*)NewIter(p, doc, lyr, items);
    }

    internal static unsafe PartIterator* grq(PartIterator* p, CGC2000Doc* doc, int lyr, CGCRect* rct, bool bMarked)
        => NewPartIter(p, doc, lyr, Rect(rct), bMarked);

    internal static unsafe PartIterator* grq(PartIterator* p, CGC2000Doc* doc, int lyr, bool bMarked)
        => NewPartIter(p, doc, lyr, null, bMarked);

    internal static unsafe PartIterator* grq(PartIterator* p, PartIterator* src) => (PartIterator*)CopyIter(p, src);

    static unsafe Part Pt(PartIterator* p) => (Part)Cur(p);

    static unsafe Package Pkg(PartIterator* p) => It(p).Board.Packages[Pt(p).Package - 1];

    static unsafe Component Comp(PartIterator* p) => It(p).Board.Components[Pt(p).Comp - 1];

    internal static unsafe int grn(PartIterator* p) => Pkg(p).Type;

    internal static unsafe int grm(PartIterator* p) => Pt(p).Package;

    internal static unsafe void gps(PartIterator* p, int num) => Pt(p).Package = num;

    internal static unsafe int grl(PartIterator* p) => Pkg(p).PinCount;

    internal static unsafe double gri(PartIterator* p) => Pkg(p).Height;

    internal static unsafe double grh(PartIterator* p) => Pkg(p).LeadPitch;

    internal static unsafe double grg(PartIterator* p) => Pkg(p).LeadHeight;

    internal static unsafe double grf(PartIterator* p) => Pkg(p).DrillDiam;

    internal static unsafe int gre(PartIterator* p) => Pkg(p).PinSides;

    internal static unsafe double gqt(PartIterator* p) => Pt(p).Rot;

    internal static unsafe void gqs(PartIterator* p, double rot) => Pt(p).Rot = rot;

    internal static unsafe int gqr(PartIterator* p) => Pt(p).FidGroup;

    internal static unsafe void gqq(PartIterator* p, int group) => Pt(p).FidGroup = group;

    internal static unsafe uint gpw(PartIterator* p) => Pt(p).Feeder;

    internal static unsafe void gpv(PartIterator* p, uint feeder) => Pt(p).Feeder = feeder;

    internal static unsafe int gqp(PartIterator* p) => Pt(p).Type >= 0 ? Pt(p).Type : Comp(p).Type;

    internal static unsafe void gqo(PartIterator* p, short type) => Pt(p).Type = type;

    internal static unsafe int gqn(PartIterator* p) => Comp(p).Polarized ? 1 : 0;

    internal static unsafe void gqm(PartIterator* p, byte yes) => Comp(p).Polarized = yes != 0;

    internal static unsafe double gql(PartIterator* p) => Comp(p).Value1;

    internal static unsafe void gqk(PartIterator* p, double v) => Comp(p).Value1 = v;

    internal static unsafe double gqj(PartIterator* p) => Comp(p).Value2;

    internal static unsafe void gqi(PartIterator* p, double v) => Comp(p).Value2 = v;

    internal static unsafe double gqh(PartIterator* p) => Comp(p).PosTol1;

    internal static unsafe void gqg(PartIterator* p, double v) => Comp(p).PosTol1 = v;

    internal static unsafe double gqf(PartIterator* p) => Comp(p).PosTol2;

    internal static unsafe void gqe(PartIterator* p, double v) => Comp(p).PosTol2 = v;

    internal static unsafe double gqd(PartIterator* p) => Comp(p).NegTol1;

    internal static unsafe void gqc(PartIterator* p, double v) => Comp(p).NegTol1 = v;

    internal static unsafe double gqb(PartIterator* p) => Comp(p).NegTol2;

    internal static unsafe void gqa(PartIterator* p, double v) => Comp(p).NegTol2 = v;

    internal static unsafe int gpz(PartIterator* p) => Comp(p).Units1;

    internal static unsafe void gpy(PartIterator* p, short units) => Comp(p).Units1 = units;

    internal static unsafe int gpx(PartIterator* p) => Comp(p).Units2;

    internal static unsafe void PartSetValUnits2(PartIterator* p, short units) => Comp(p).Units2 = units;

    /// <summary>The aperture type of pin nPinNum (1-based) of the part's component.</summary>
    internal static unsafe int gpo(PartIterator* p, int nPinNum) => GetPinShapeHelper((CGCComponent*)Handles.Of(Comp(p)), nPinNum);

    internal static unsafe string PartGetRefDes(PartIterator* p) => Pt(p).Ref;

    /// <summary>The part number is the name of the part's component (its BOM entry).</summary>
    internal static unsafe string PartGetPartNumber(PartIterator* p) => Comp(p).Name;

    /// <summary>
    /// Gives the current part the component called name (1); with create, a job without one gets a
    /// copy of the part's component under that name; else 0.
    /// </summary>
    internal static unsafe int PartSetPartNumber(PartIterator* p, string name, int create)
    {
        Board b = It(p).Board;
        int i = b.Components.FindIndex(c => c.Name == name);
        if (i < 0)
        {
            if (create == 0 || string.IsNullOrEmpty(name)) return 0;
            Component c = Pt(p).Comp >= 1 && Pt(p).Comp <= b.Components.Count ? CopyOf(Comp(p)) : new Component();
            c.Name = name;
            b.Components.Add(c);
            i = b.Components.Count - 1;
        }
        Pt(p).Comp = i + 1;
        return 1;
    }

    internal static unsafe string PartGetPackageName(PartIterator* p) => Pkg(p).Name;

    internal static unsafe string PartGetPackageAlias(PartIterator* p) => Pkg(p).Alias;

    /// <summary>A part's extents are its package body (SizeX by SizeY) about its point, turned by its rotation.</summary>
    internal static unsafe void PartGetExtents(PartIterator* p, double* ext)
    {
        Part t = Pt(p);
        Package k = Pkg(p);
        PutRect(ext, Turned(t.X, t.Y, t.Rot, -k.SizeX / 2, -k.SizeY / 2, k.SizeX / 2, k.SizeY / 2));
    }

    /// <summary>Where pin (from 1) of the part is (see the top of this file); the part's point for a pin its package does not give.</summary>
    internal static (double X, double Y) PinXY(Board b, Part t, int pin)
    {
        Package k = t.Package >= 1 && t.Package <= b.Packages.Count ? b.Packages[t.Package - 1] : null;
        if (k == null || pin < 1 || pin > k.Pins.Count) return (t.X, t.Y);
        var (dx, dy) = Turn(t.Side == 1 ? -k.Pins[pin - 1].X : k.Pins[pin - 1].X, k.Pins[pin - 1].Y, t.Rot);
        return (t.X + dx, t.Y + dy);
    }

    /// <summary>x, y turned counter-clockwise by deg degrees about the origin (quarter turns exactly).</summary>
    internal static (double X, double Y) Turn(double x, double y, double deg)
    {
        double c = Math.Cos(deg * Math.PI / 180), s = Math.Sin(deg * Math.PI / 180);
        if (deg % 90 == 0) (c, s) = (Math.Round(c), Math.Round(s));
        return (x * c - y * s, x * s + y * c);
    }

    /// <summary>Writes x, y of pin (from 1) of the current part to xy.</summary>
    internal static unsafe void PartGetPinXY(PartIterator* p, int pin, double* xy)
        => (xy[0], xy[1]) = PinXY(It(p).Board, Pt(p), pin);

    // Step-and-repeat iterator: the layer's Step entries, each a copy of its data at offset X,Y.
    internal static unsafe StepRepeatIterator* eyh(StepRepeatIterator* p, CGC2000Doc* doc, int lyr)
        => (StepRepeatIterator*)NewIter(p, doc, lyr, Doc(doc).Layer(lyr)?.Steps ?? new List<Step>());

    static unsafe Step St(StepRepeatIterator* p) => (Step)Cur(p);

    /// <summary>1 while the iterator's layer is in the job.</summary>
    internal static unsafe int gpn(StepRepeatIterator* p) => It(p).Board.Layers.Contains(It(p).Layer) ? 1 : 0;

    internal static unsafe int gpj(StepRepeatIterator* p) => It(p).Items.Count == 0 ? 1 : 0;

    internal static unsafe void gpk(StepRepeatIterator* p) => It(p).Cur = -1;

    internal static unsafe int gpm(StepRepeatIterator* p) => First(p);

    internal static unsafe int StepRepeatNext(StepRepeatIterator* p) => Next(p);

    /// <summary>Moves to the entry that is the original data (offset 0,0, no rotation or mirror); 1 when there is one.</summary>
    internal static unsafe int gpl(StepRepeatIterator* p)
    {
        Iter it = It(p);
        it.Cur = it.Items.Cast<Step>().ToList().FindIndex(s => s.X == 0 && s.Y == 0 && s.Cond == 0);
        return it.Cur >= 0 ? 1 : 0;
    }

    internal static unsafe int gpi(StepRepeatIterator* p) => St(p).Cond;

    internal static unsafe void gph(StepRepeatIterator* p, short cond) => St(p).Cond = cond;

    /// <summary>The offset from the job's relative origin.</summary>
    internal static unsafe double gpg(StepRepeatIterator* p) => St(p).X - It(p).Board.RelX;

    internal static unsafe double gpf(StepRepeatIterator* p) => St(p).Y - It(p).Board.RelY;

    internal static unsafe double gpe(StepRepeatIterator* p) => St(p).X;

    internal static unsafe void gpd(StepRepeatIterator* p, double x) => St(p).X = x;

    internal static unsafe double gpc(StepRepeatIterator* p) => St(p).Y;

    internal static unsafe void StepRepeatSetYOffset(StepRepeatIterator* p, double y) => St(p).Y = y;

    internal static unsafe int gpb(StepRepeatIterator* p) => St(p).Marked ? 1 : 0;

    internal static unsafe void gpa(StepRepeatIterator* p, byte yes) => St(p).Marked = yes != 0;
}
