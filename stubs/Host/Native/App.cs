// Stand-in for the host editor's native side: editor-wide state (units, edit mode, marks, edit window, view, cursor,
// bed), the operations on marked data and the insert buffer, venting, and rectangles.
//
// Marked data: the marked pads, traces, texts, step-and-repeat entries and parts of every layer (a part
// lies on its Layer). Marking reaches what is named: MarkAll(group) the features of the group's layers
// whatever their edit status, MarkAll() the features of the editable layers (EditStatus 2), Mark() the
// one of them nearest the crosshair; step entries are marked only one by one (EStepAndRepeatList). The operations (offset, rotate, mirror, copy or cut to the
// buffer) act on every marked item. The buffer keeps copies with their layers and the crosshair at
// the time of copying as its reference point; inserting adds fresh copies, marked in place of the
// current marks.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Serialization;
using HostStandIn;

namespace HostStandIn
{
    public partial class Board
    {
        [XmlAttribute] public bool CursorToGrid;
        [XmlAttribute] public double EditXMin, EditYMin, EditXMax, EditYMax;
        [XmlAttribute] public double CursorX, CursorY, RelX, RelY, UserX, UserY;
        [XmlIgnore] public bool DoNotUpdateView, BottomView, NegLayersBlack;
        [XmlIgnore] public int DrawStyle;
        /// <summary>The job file the document was loaded from or saved to (null: none).</summary>
        [XmlIgnore] public string FilePath;
        [XmlIgnore] public List<(int Layer, object Item)> Buffer = new List<(int Layer, object Item)>();
        [XmlIgnore] public double BufferX, BufferY;
        /// <summary>Takes back the last edit that can be undone (null: none).</summary>
        [XmlIgnore] public Action Undo;
    }

    public partial class Layer
    {
        [XmlAttribute] public bool Marked;
    }

    public partial class Board
    {
        /// <summary>
        /// Changes the job's units. Lengths are kept in the job's units, so every stored length is
        /// converted: the board keeps its size, only the numbers change. A converted length is rounded
        /// to the stand-in's resolution, 0.1 nm (a grid that holds 1e-6 inch, 1e-7 mm, 1e-3 mil and
        /// 1e-4 micron steps alike), so lengths come back exactly when the units are changed back.
        /// </summary>
        public void ChangeUnits(int units)
        {
            double from = Angstroms(Units), to = Angstroms(units);
            Units = units;
            if (from == to) return;
            double f(double v) => Math.Round(v * from) / to;
            (BedXMin, BedYMin, BedXMax, BedYMax) = (f(BedXMin), f(BedYMin), f(BedXMax), f(BedYMax));
            (EditXMin, EditYMin, EditXMax, EditYMax) = (f(EditXMin), f(EditYMin), f(EditXMax), f(EditYMax));
            (CursorX, CursorY, RelX, RelY, UserX, UserY, BufferX, BufferY) = (f(CursorX), f(CursorY), f(RelX), f(RelY), f(UserX), f(UserY), f(BufferX), f(BufferY));
            foreach (Layer l in Layers)
            {
                (l.OffX, l.OffY) = (f(l.OffX), f(l.OffY));
                l.Pads.ForEach(p => Scale(p, f)); l.Traces.ForEach(t => Scale(t, f));
                l.Texts.ForEach(t => Scale(t, f)); l.Steps.ForEach(st => Scale(st, f));
            }
            foreach (AList a in ALists)
                foreach (Aper ap in a.Apers) (ap.Dim1, ap.Dim2, ap.Dim3, ap.Dim4) = (f(ap.Dim1), f(ap.Dim2), f(ap.Dim3), f(ap.Dim4));
            foreach (Rack r in Racks)
                foreach (Drill d in r.Drills) d.Diam = f(d.Diam);
            Parts.ForEach(p => Scale(p, f));
            foreach (Package p in Packages) (p.Height, p.LeadPitch, p.DrillDiam, p.LeadHeight, p.SizeX, p.SizeY) = (f(p.Height), f(p.LeadPitch), f(p.DrillDiam), f(p.LeadHeight), f(p.SizeX), f(p.SizeY));
            foreach (Package p in Packages) p.Pins.ForEach(q => (q.X, q.Y) = (f(q.X), f(q.Y)));
            foreach (DfmErr e in DfmErrors) (e.X, e.Y) = (f(e.X), f(e.Y));
            DfmParams.ForEach(d => d.Values = d.Values.Select(f).ToArray());
            foreach (NetErr e in NetErrors) (e.X, e.Y) = (f(e.X), f(e.Y));
            Buffer.ForEach(b => Scale(b.Item, f));
        }

        /// <summary>Tenths of a nanometre in one unit (0 inch, 1 mm, 2 mil, 3 micron).</summary>
        static double Angstroms(int units) => units == 1 ? 1e7 : units == 2 ? 254e3 : units == 3 ? 1e4 : 254e6;

        internal static double Inches(int units) => units == 1 ? 1 / 25.4 : units == 2 ? 0.001 : units == 3 ? 1 / 25400.0 : 1;

        static void Scale(object o, Func<double, double> f)
        {
            switch (o)
            {
                case Pad p: (p.X, p.Y) = (f(p.X), f(p.Y)); break;
                case Trace t: (t.X1, t.Y1, t.X2, t.Y2, t.Cx, t.Cy) = (f(t.X1), f(t.Y1), f(t.X2), f(t.Y2), f(t.Cx), f(t.Cy)); break;
                case Text t: (t.X, t.Y, t.Height, t.Width) = (f(t.X), f(t.Y), f(t.Height), f(t.Width)); break;
                case Step st: (st.X, st.Y, st.Dx, st.Dy) = (f(st.X), f(st.Y), f(st.Dx), f(st.Dy)); break;
                case Part p: (p.X, p.Y) = (f(p.X), f(p.Y)); break;
            }
        }
    }

    /// <summary>A rectangle handed to the host (PlugInRect, CGCRect): Module1.Rect(p) gives it back.</summary>
    public class Rect
    {
        public double XMin, YMin, XMax, YMax;

        public bool Contains(double x, double y) => x >= XMin && x <= XMax && y >= YMin && y <= YMax;
    }
}

namespace WeldeNor
{
    public abstract partial class Gf
    {
        public static bool HasActiveJob() => Board.Current != null;

        static Board gutl_gcb_get_my_gcb() => Board.Current;

        static int gutl_gcb_gcb_cursor_to_grid_get_val(Board gcb) => gcb.CursorToGrid ? 1 : 0;

        static void gutl_gcb_gcb_cursor_to_grid_set_val(Board gcb, int val) => gcb.CursorToGrid = val != 0;

        static uint gutl_gcb_gcb_edit_mode_get_val(Board gcb) => (uint)gcb.EditMode;

        static void gutl_gcb_gcb_edit_mode_set_val(Board gcb, uint val) => gcb.EditMode = (int)val;

        static int gutl_gcb_GCBNumMarkedLayers(Board gcb) => gcb.Layers.FindAll(l => l.Marked).Count;

        static int gutl_gcb_GCBNumMarkedPartsAndPads(Board gcb)
        {
            int n = gcb.Parts.FindAll(p => p.Marked).Count;
            foreach (var l in gcb.Layers) n += l.Pads.FindAll(p => p.Marked).Count;
            return n;
        }

        /// <summary>Marked traces and texts (the drawn features, as in Layers.cs).</summary>
        static int gutl_gcb_GCBNumMarkedTraces(Board gcb)
        {
            int n = 0;
            foreach (var l in gcb.Layers) n += l.Traces.FindAll(t => t.Marked).Count + l.Texts.FindAll(t => t.Marked).Count;
            return n;
        }

        static uint gutl_gcb_get_job_unit(Board gcb) => (uint)gcb.Units;

        static void gutl_gcb_set_job_unit(Board gcb, uint units) => gcb.ChangeUnits((int)units);

        /// <summary>Starts an empty job in place of the open one; returns 1 (OK).</summary>
        static int gutl_gcb_new_job(Board gcb, short saveOption)
        {
            Board.Current = new Board();
            return 1;
        }

        /// <summary>Slot n of the layer list and the layer in it (null when the slot holds none).</summary>
        static (uint Slot, Layer Layer) gutl_gcb_get_gfx_layer(Board gcb, uint n) => (n, gcb.Layer((int)n));

        /// <summary>Slot 0 holds no layer (ids run 1..1536, Layers.cs), so it is never free.</summary>
        static int gutl_gcb_layer_list_lyr_in_use((uint Slot, Layer Layer) s) => s.Slot == 0 || s.Layer != null ? 1 : 0;

        /// <summary>0 when d is a usable distance (a finite number).</summary>
        static int gutl_gcb_valid_dist_arg(Board gcb, double d) => double.IsNaN(d) || double.IsInfinity(d) ? 1 : 0;

        /// <summary>Only venting is kept for undo, one level deep.</summary>
        static int gutl_gcb_undo_available(Board gcb) => gcb.Undo != null ? 1 : 0;

        static void gutl_gcb_undo_last_edit(Board gcb)
        {
            gcb.Undo();
            gcb.Undo = null;
        }

        static (double X, double Y) gutl_gcb_crosshair_xy_in_english(Board gcb) => (gcb.CursorX, gcb.CursorY);

        static void gutl_gcb_new_rel_origin(Board gcb, (double X, double Y) xy)
        {
            gcb.RelX = xy.X;
            gcb.RelY = xy.Y;
        }

        static void gutl_gcb_do_not_update_view(Board gcb, int yes) => gcb.DoNotUpdateView = yes != 0;

        static int gutl_gcb_do_not_update_view_get_val(Board gcb) => gcb.DoNotUpdateView ? 1 : 0;

        static void gutl_gcb_jump_xy(Board gcb, double x, double y)
        {
            gcb.CursorX = x;
            gcb.CursorY = y;
        }

        static (double X, double Y) gutl_gcb_rel_origin(Board gcb) => (gcb.RelX, gcb.RelY);

        static (double X, double Y) gutl_gcb_user_origin(Board gcb) => (gcb.UserX, gcb.UserY);

        static void gutl_gcb_new_user_origin(Board gcb, (double X, double Y) xy)
        {
            gcb.UserX = xy.X;
            gcb.UserY = xy.Y;
        }

        /// <summary>Puts the crosshair on pin pin of the part (0: on the part's point); 1 (OK) or 124 (no such part).</summary>
        static int gutl_gcb_jump_part(Board gcb, string refdes, int pin)
        {
            HostStandIn.Part p = gcb.Parts.Find(x => x.Ref == refdes);
            if (p == null) return 124;
            var (x, y) = global::Module1.PinXY(gcb, p, pin);
            gutl_gcb_jump_xy(gcb, x, y);
            return 1;
        }

        static void gutl_gcb_set_bed_size(Board gcb, double xMin, double yMin, double xMax, double yMax)
        {
            gcb.BedXMin = xMin;
            gcb.BedYMin = yMin;
            gcb.BedXMax = xMax;
            gcb.BedYMax = yMax;
        }

        static string gutl_gcb_get_job_file(Board gcb) => gcb.FilePath ?? "";

        /// <summary>The folder of the open job file (the working folder when it has none), for every path type.</summary>
        static string gutl_gcb_get_default_path(Board gcb, int type)
            => gcb?.FilePath != null ? Path.GetDirectoryName(Path.GetFullPath(gcb.FilePath)) : Environment.CurrentDirectory;

        /// <summary>The string resource id from the stand-in's table (Strings.cs); "" for an id it lacks.</summary>
        static string gutl_gcb_load_string(int id) => HostStrings.TryGetValue(id, out string s) ? s : "";

        static (string App, string Product) gutl_gcb_product_info() => (Application.ProductName, Application.ProductName + " " + Application.ProductVersion);

        static IntPtr gutl_gcb_get_main_wnd() => Editor.MainWindow;

        /// <summary>Licence / permission: every feature is refused.</summary>
        static int gutl_gcb_feature_permitted(int feature) => 0;

        static int gutl_gcb_draw_style_get_val(Board gcb) => gcb.DrawStyle;

        static void gutl_gcb_draw_style_set_val(Board gcb, int style) => gcb.DrawStyle = style;

        static int gutl_gcb_neg_layers_black_get_val(Board gcb) => gcb.NegLayersBlack ? 1 : 0;

        static void gutl_gcb_neg_layers_black_set_val(Board gcb, int yes) => gcb.NegLayersBlack = yes != 0;

        static int gutl_gcb_bottom_view_get_val(Board gcb) => gcb.BottomView ? 1 : 0;

        /// <summary>Turns the view over, between the top and the bottom side.</summary>
        static void gutl_gcb_show_back() => Board.Current.BottomView = !Board.Current.BottomView;

        // ---- Marked data and the buffer (the rules are at the top of this file).

        static bool IsMarked(object o) => o switch { HostStandIn.Pad p => p.Marked, Trace t => t.Marked, Text t => t.Marked, Step s => s.Marked, HostStandIn.Part p => p.Marked, _ => false };

        static void SetMarked(object o, bool yes)
        {
            switch (o)
            {
                case HostStandIn.Pad p: p.Marked = yes; break;
                case Trace t: t.Marked = yes; break;
                case Text t: t.Marked = yes; break;
                case Step s: s.Marked = yes; break;
                case HostStandIn.Part p: p.Marked = yes; break;
            }
        }

        /// <summary>The list of the job that holds an item of layer l.</summary>
        static IList ListOf(Board gcb, Layer l, object o) => o switch { HostStandIn.Pad _ => l.Pads, Trace _ => l.Traces, Text _ => l.Texts, Step _ => l.Steps, _ => gcb.Parts };

        /// <summary>The features (pads, traces, texts, parts) of the layers, with their step entries when steps is true.</summary>
        static IEnumerable<(Layer L, object Item)> Items(Board gcb, IEnumerable<Layer> layers, bool steps)
            => layers.SelectMany(l => l.Pads.Cast<object>().Concat(l.Traces).Concat(l.Texts)
                .Concat(steps ? (IEnumerable<object>)l.Steps : new object[0]).Concat(gcb.Parts.Where(p => p.Layer == l.Id)).Select(o => (l, o)));

        static List<(Layer L, object Item)> MarkedData(Board gcb) => Items(gcb, gcb.Layers, true).Where(m => IsMarked(m.Item)).ToList();

        /// <summary>The layers of group text lg; null when the text is not a valid group.</summary>
        static List<Layer> GroupLayers(Board gcb, string lg)
        {
            List<Layer> l = global::Module1.GroupLayers(gcb, lg, out bool valid);
            return valid ? l : null;
        }

        /// <summary>The item's extent (xMin, yMin, xMax, yMax); a point for all but a trace.</summary>
        static (double X1, double Y1, double X2, double Y2) Span(object o) => o switch
        {
            HostStandIn.Pad p => (p.X, p.Y, p.X, p.Y),
            Text t => (t.X, t.Y, t.X, t.Y),
            HostStandIn.Part p => (p.X, p.Y, p.X, p.Y),
            Step s => (s.X, s.Y, s.X, s.Y),
            Trace t => (Math.Min(t.X1, t.X2), Math.Min(t.Y1, t.Y2), Math.Max(t.X1, t.X2), Math.Max(t.Y1, t.Y2)),
            _ => (0, 0, 0, 0)
        };

        /// <summary>Distance from (x, y) to the item (for a trace, to its segment).</summary>
        static double DistanceTo(object o, double x, double y)
        {
            double x1, y1, x2, y2;
            if (o is Trace t) (x1, y1, x2, y2) = (t.X1, t.Y1, t.X2, t.Y2);
            else (x1, y1, x2, y2) = Span(o);
            double dx = x2 - x1, dy = y2 - y1, l = dx * dx + dy * dy;
            double f = l == 0 ? 0 : Math.Max(0, Math.Min(1, ((x - x1) * dx + (y - y1) * dy) / l));
            return Math.Sqrt(Math.Pow(x1 + f * dx - x, 2) + Math.Pow(y1 + f * dy - y, 2));
        }

        static double Deg(double d) => (d % 360 + 360) % 360;

        /// <summary>
        /// Moves an item: its points by f, its rotation by r; mirror turns flashes and texts over and
        /// reverses arcs. A step entry's rotation condition follows quarter turns (not mirrors).
        /// </summary>
        static void Move(object o, Func<double, double, (double, double)> f, Func<double, double> r, bool mirror)
        {
            switch (o)
            {
                case HostStandIn.Pad p: (p.X, p.Y) = f(p.X, p.Y); p.Rot = Deg(r(p.Rot)); p.Mirror ^= mirror; break;
                case Text t: (t.X, t.Y) = f(t.X, t.Y); t.Rot = Deg(r(t.Rot)); t.Mirror ^= mirror; break;
                case HostStandIn.Part p: (p.X, p.Y) = f(p.X, p.Y); p.Rot = Deg(r(p.Rot)); break;
                case Trace t:
                    (t.X1, t.Y1) = f(t.X1, t.Y1);
                    (t.X2, t.Y2) = f(t.X2, t.Y2);
                    (t.Cx, t.Cy) = f(t.Cx, t.Cy);
                    t.Cw ^= mirror;
                    break;
                case Step s:
                    (s.X, s.Y) = f(s.X, s.Y);
                    if (!mirror && s.Cond < 4) s.Cond = (int)Math.Round(Deg(r(s.Cond * 90)) / 90) % 4;
                    break;
            }
        }

        /// <summary>Moves every marked item (see Move); 1 (OK) or 63 (nothing marked).</summary>
        static int gutl_gcb_move_marked(Board gcb, Func<double, double, (double, double)> f, Func<double, double> r, bool mirror)
        {
            List<(Layer L, object Item)> marked = MarkedData(gcb);
            foreach (var m in marked) Move(m.Item, f, r, mirror);
            return marked.Count > 0 ? 1 : 63;
        }

        static int gutl_gcb_offset_marked(Board gcb, double dx, double dy) => gutl_gcb_move_marked(gcb, (x, y) => (x + dx, y + dy), a => a, false);

        /// <summary>Turns the marked data counter-clockwise by deg degrees about (cx, cy) (quarter turns exactly).</summary>
        static int gutl_gcb_rotate_marked(Board gcb, double cx, double cy, double deg)
        {
            return gutl_gcb_move_marked(gcb, (x, y) => { var (tx, ty) = global::Module1.Turn(x - cx, y - cy, deg); return (cx + tx, cy + ty); }, a => a + deg, false);
        }

        /// <summary>Mirrors the marked data across the vertical line x = at (axis 0) or the horizontal line y = at (axis 1).</summary>
        static int gutl_gcb_mirror_marked(Board gcb, int axis, double at)
            => axis == 0 ? gutl_gcb_move_marked(gcb, (x, y) => (2 * at - x, y), a => -a, true)
                         : gutl_gcb_move_marked(gcb, (x, y) => (x, 2 * at - y), a => 180 - a, true);

        /// <summary>Marks the features of group lg's layers (null: of the editable layers); 1 (OK) or 86 (bad group).</summary>
        static int gutl_gcb_mark_all(Board gcb, string lg)
        {
            List<Layer> layers = lg == null ? gcb.Layers.FindAll(l => l.EditStatus == 2) : GroupLayers(gcb, lg);
            if (layers == null) return 86;
            foreach (var m in Items(gcb, layers, false)) SetMarked(m.Item, true);
            return 1;
        }

        /// <summary>Unmarks the items and layer marks of group lg's layers (null: of all layers); 1 (OK) or 86 (bad group).</summary>
        static int gutl_gcb_unmark(Board gcb, string lg)
        {
            List<Layer> layers = lg == null ? gcb.Layers : GroupLayers(gcb, lg);
            if (layers == null) return 86;
            foreach (var m in Items(gcb, layers, true)) SetMarked(m.Item, false);
            layers.ForEach(l => l.Marked = false);
            return 1;
        }

        /// <summary>Marks the feature of the editable layers nearest the crosshair; 1 (OK) or 63 (nothing to mark).</summary>
        static int gutl_gcb_mark_at_crosshair(Board gcb)
        {
            object near = Items(gcb, gcb.Layers.FindAll(l => l.EditStatus == 2), false)
                .OrderBy(m => DistanceTo(m.Item, gcb.CursorX, gcb.CursorY)).FirstOrDefault().Item;
            if (near == null) return 63;
            SetMarked(near, true);
            return 1;
        }

        static object Clone(object o)
        {
            var x = new XmlSerializer(o.GetType());
            var s = new StringWriter();
            x.Serialize(s, o);
            return x.Deserialize(new StringReader(s.ToString()));
        }

        /// <summary>Copies (cut nonzero: moves) the marked data to the buffer; 1 (OK) or 63 (nothing marked).</summary>
        static int gutl_gcb_to_buffer(Board gcb, int cut)
        {
            List<(Layer L, object Item)> marked = MarkedData(gcb);
            if (marked.Count == 0) return 63;
            gcb.Buffer = marked.Select(m => (m.L.Id, Clone(m.Item))).ToList();
            (gcb.BufferX, gcb.BufferY) = (gcb.CursorX, gcb.CursorY);
            if (cut != 0) marked.ForEach(m => ListOf(gcb, m.L, m.Item).Remove(m.Item));
            return 1;
        }

        /// <summary>
        /// Inserts the buffer on the layers it came from (lg null) or on every layer of group lg,
        /// shifted by (x, y) when relative is nonzero, else with its reference point put at (x, y);
        /// a feature keeps its aperture, brought into the target layer's list (Module1.CarryAper).
        /// 1 (OK), 65 (buffer empty) or 86 (bad group).
        /// </summary>
        static int gutl_gcb_insert_buffer(Board gcb, string lg, double x, double y, int relative)
        {
            List<Layer> to = lg != null ? GroupLayers(gcb, lg) : null;
            if (lg != null && to == null) return 86;
            if (gcb.Buffer.Count == 0) return 65;
            double dx = relative != 0 ? x : x - gcb.BufferX, dy = relative != 0 ? y : y - gcb.BufferY;
            gutl_gcb_unmark(gcb, null);
            foreach (var (id, item) in gcb.Buffer)
                foreach (Layer l in to ?? gcb.Layers.FindAll(x => x.Id == id))
                {
                    object c = Clone(item);
                    if (c is HostStandIn.Part p) p.Layer = l.Id;
                    Layer from = gcb.Layer(id);
                    if (from != null && c is HostStandIn.Pad pd) pd.Aper = global::Module1.CarryAper(gcb, from, l, pd.Aper);
                    if (from != null && c is Trace tr) tr.Aper = global::Module1.CarryAper(gcb, from, l, tr.Aper);
                    if (from != null && c is Text tx) tx.Aper = global::Module1.CarryAper(gcb, from, l, tx.Aper);
                    Move(c, (px, py) => (px + dx, py + dy), a => a, false);
                    SetMarked(c, true);
                    ListOf(gcb, l, c).Add(c);
                }
            return 1;
        }

        /// <summary>
        /// Vents layer lyr: a grid of pads of aperture aper (a number of the layer's aperture list),
        /// neighbours spacing apart, over the bed extents less edge, leaving margin free around every
        /// feature of the keep-out group. The stand-in lays this one pattern whatever the vent type and
        /// angle. The venting can be undone. 1 (OK), 133 (no such aperture), 86 (bad group) or 128 (no
        /// room between the pads).
        /// </summary>
        static int gutl_gcb_vent(Board gcb, int lyr, string keepOut, double margin, double edge, int aper, double spacing)
        {
            Layer l = gcb.Layer(lyr);
            Aper a = gcb.AList(l.ToolList)?.Apers.Find(x => x.Num == aper);
            List<Layer> keep = string.IsNullOrEmpty(keepOut) ? new List<Layer>() : GroupLayers(gcb, keepOut);
            if (a == null) return 133;
            if (keep == null) return 86;
            double pitch = a.Dim1 + spacing, r = a.Dim1 / 2;
            if (pitch <= 0) return 128;
            // The keep-out is the area the keep-out group's data spans (e.g. the board inside its outline).
            var spans = Items(gcb, keep, false).Select(m => Span(m.Item)).ToList();
            var boxes = spans.Count == 0 ? spans : new[] { (X1: spans.Min(b => b.X1), Y1: spans.Min(b => b.Y1), X2: spans.Max(b => b.X2), Y2: spans.Max(b => b.Y2)) }.ToList();
            var vents = new List<HostStandIn.Pad>();
            for (double x = gcb.BedXMin + edge + r; x <= gcb.BedXMax - edge - r; x += pitch)
                for (double y = gcb.BedYMin + edge + r; y <= gcb.BedYMax - edge - r; y += pitch)
                    if (!boxes.Any(b => x >= b.X1 - margin - r && x <= b.X2 + margin + r && y >= b.Y1 - margin - r && y <= b.Y2 + margin + r))
                        vents.Add(new HostStandIn.Pad { X = x, Y = y, Aper = aper });
            l.Pads.AddRange(vents);
            gcb.Undo = () => l.Pads.RemoveAll(vents.Contains);
            return 1;
        }

        // View, window and dialog services: nothing to model.
        static void gutl_gcb_zoom_extents() { }

        static void gutl_gcb_zoom_out() { }

        static void gutl_gcb_zoom_in() { }

        static void gutl_gcb_zoom_selected() { }

        static void gutl_gcb_carry_crosshair(bool yes) { }

        static void gutl_gcb_display_location(double x, double y) { }

        static void gutl_gcb_set_main_frame_active() { }

        /// <summary>Shows form class className of assemblyFile (loaded from its path) as a floating window titled title, owned by the editor window.
        /// A user control (such as 003's rout-tab control) gets a window of its size; the window is the extension dialog closeExtensionDlg closes.</summary>
        static void gutl_gcb_show_float_dialog(string assemblyFile, string className, string title, string s, int n)
        {
            object o = System.Reflection.Assembly.LoadFrom(assemblyFile).CreateInstance(className);
            if (o is Control c && !(o is Form))
            {
                var window = new Form { ClientSize = c.Size, FormBorderStyle = FormBorderStyle.FixedToolWindow, StartPosition = FormStartPosition.CenterScreen };
                window.Controls.Add(c);
                o = window;
            }
            if (o is Form form)
            {
                form.Text = title;
                extensionDlg = form;
                form.Show(Control.FromHandle(Editor.MainWindow));
            }
        }

        static Form extensionDlg;

        /// <summary>Teaches the marked pads, traces and texts as the custom aperture written to path (Module1.TeachCap).</summary>
        static void gutl_gcb_teach_custom_aperture(string path)
            => global::Module1.TeachCap(Board.Current, MarkedData(Board.Current).Where(m => m.Item is HostStandIn.Pad || m.Item is Trace || m.Item is Text).ToList(), path);

        static void gutl_gcb_redisplay_dropcodes(Board gcb) { }

        static void gutl_gcb_redisplay_attr_list_window(Board gcb) { }

        static void gutl_gcb_redisplay_pad_window(Board gcb) { }

        static void gutl_gcb_redisplayWindow() { }

        static void gutl_gcb_upd_editor_wind(Board gcb, long a, long b) { }

        static void gutl_gcb_copy_graphical_wind_to_clipboard() { }

        static void gutl_gcb_closeExtensionDlg(bool close)
        {
            if (close && extensionDlg != null && !extensionDlg.IsDisposed) extensionDlg.Close();
        }

        /// <summary>
        /// Request 1, the attribute clean-up: drops from every pad, trace and text of the job the
        /// attributes it does not use: those without a value, boolean ones not set, and a name given
        /// again after its first entry (which is the one read).
        /// </summary>
        static void gutl_gcb_PutInterruptRequest(Board gcb, int request)
        {
            if (request != 1) return;
            foreach (Layer l in gcb.Layers)
            {
                l.Pads.ForEach(p => p.Attr = UsedAttributes(p.Attr));
                l.Traces.ForEach(t => t.Attr = UsedAttributes(t.Attr));
                l.Texts.ForEach(t => t.Attr = UsedAttributes(t.Attr));
            }
        }

        static string UsedAttributes(string attr)
            => string.Join(";", attr.Split(';').Select(e => e.Split(new[] { '=' }, 2)).Where(a => a.Length == 2)
                .GroupBy(a => a[0]).Select(g => g.First()).Where(a => a[1] != "" && (!a[0].StartsWith(".B") || a[1] == "1"))
                .Select(a => a[0] + "=" + a[1]));

        static void gutl_gcb_RunInsertTab(Board gcb, int nPattern, double dPathGap, int nBites, double dBitGap, double dOffset,
                                          double dBitsize, int bOneside, int nignoreCap, int nUnit)
        {
            // Cutting the tabs into the rout path is the editor's own work, not modelled: the
            // host's log shows what it was given.
            Console.WriteLine(FormattableString.Invariant($"Insert rout tab: pattern {nPattern}, path gap {dPathGap}, bites {nBites}, bite gap {dBitGap}, offset {dOffset}, bite size {dBitsize}, side {bOneside}, gap type {nignoreCap}, unit {nUnit}"));
        }
    }
}

partial class Module1
{
    // Globals: the editor object, its edit mode and its units.
    internal static unsafe CGC2000Doc* fsu() => Getgeager();

    internal static unsafe uint gkb(CGC2000Doc* gcb) => (uint)Doc(gcb).EditMode;

    internal static unsafe void hew(CGC2000Doc* gcb, uint mode) => Doc(gcb).EditMode = (int)mode;

    internal static unsafe uint haf(CGC2000Doc* gcb) => (uint)Doc(gcb).Units;

    internal static unsafe void hev(CGC2000Doc* gcb, uint units) => Doc(gcb).ChangeUnits((int)units);

    /// <summary>The editor's global object that distances are read through (the open job).</summary>
    internal static unsafe void* CreateGLObj() => Handles.Of(Board.Current);

    /// <summary>The job units a distance set now is given in.</summary>
    internal static unsafe int GdistanceUnits(void* gl) => Doc(gl)?.Units ?? 0;

    /// <summary>A distance given in units, read in the job's current units.</summary>
    internal static unsafe double GdistanceDValue(void* gl, double value, int units)
    {
        Board b = Doc(gl);
        return b == null || b.Units == units ? value : value * Board.Inches(units) / Board.Inches(b.Units);
    }

    /// <summary>A line drawn in the document's view: nothing to model.</summary>
    internal static unsafe void DocDrawLine(CGC2000Doc* doc, System.ValueType p1, System.ValueType p2, Color c) { }

    /// <summary>The layers of a group text (see Layers.cs), for the editor-wide functions.</summary>
    internal static List<Layer> GroupLayers(Board b, string text, out bool valid) => LayerGroup(b, text, out valid);

    // EBedExtents: the job's bed extents.
    internal static unsafe double BedXMin(CGC2000Doc* doc) => Doc(doc).BedXMin;

    internal static unsafe double BedYMin(CGC2000Doc* doc) => Doc(doc).BedYMin;

    internal static unsafe double BedXMax(CGC2000Doc* doc) => Doc(doc).BedXMax;

    internal static unsafe double BedYMax(CGC2000Doc* doc) => Doc(doc).BedYMax;

    // EEditWindow: the editor's edit window, all 0 when none is set.
    internal static unsafe void SetEditWindow(CGC2000Doc* doc, double xMin, double yMin, double xMax, double yMax)
    {
        Board b = Doc(doc);
        b.EditXMin = xMin;
        b.EditYMin = yMin;
        b.EditXMax = xMax;
        b.EditYMax = yMax;
    }

    // ERect: a rectangle kept against its native storage.
    internal static unsafe Rect Rect(void* p) => Handles.Get<Rect>(p);

    internal static unsafe PlugInRect* GLABSRECTSInit(PlugInRect* p) => (PlugInRect*)Handles.Bind(p, new Rect());

    internal static unsafe double GLABSRECTSxMin(PlugInRect* p) => Rect(p).XMin;

    internal static unsafe void GLABSRECTSxMin(PlugInRect* p, double v) => Rect(p).XMin = v;

    internal static unsafe double GLABSRECTSyMin(PlugInRect* p) => Rect(p).YMin;

    internal static unsafe void GLABSRECTSyMin(PlugInRect* p, double v) => Rect(p).YMin = v;

    internal static unsafe double GLABSRECTSxMax(PlugInRect* p) => Rect(p).XMax;

    internal static unsafe void GLABSRECTSxMax(PlugInRect* p, double v) => Rect(p).XMax = v;

    internal static unsafe double GLABSRECTSyMax(PlugInRect* p) => Rect(p).YMax;

    internal static unsafe void GLABSRECTSyMax(PlugInRect* p, double v) => Rect(p).YMax = v;

    /// <summary>1 when the rectangle has no area.</summary>
    internal static unsafe int GLABSRECTSIsEmpty(PlugInRect* p)
    {
        Rect r = Rect(p);
        return r.XMax <= r.XMin || r.YMax <= r.YMin ? 1 : 0;
    }

    /// <summary>1 when the minimum corner does not lie beyond the maximum one.</summary>
    internal static unsafe int GLABSRECTSIsValid(PlugInRect* p)
    {
        Rect r = Rect(p);
        return r.XMin <= r.XMax && r.YMin <= r.YMax ? 1 : 0;
    }

    /// <summary>Copies the bounds into the host rectangle at a (read back with Rect(a)).</summary>
    internal static unsafe void GLABSRECTSLoadRect(PlugInRect* p, CGCRect* a)
    {
        Rect r = Rect(p);
        Handles.Bind(a, new Rect { XMin = r.XMin, YMin = r.YMin, XMax = r.XMax, YMax = r.YMax });
    }
}
