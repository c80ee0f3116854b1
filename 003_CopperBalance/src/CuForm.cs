using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using WeldeNor;

namespace CopperBalance
{
    /// <summary>
    /// Copper balancing: the copper percentage of the target layer, zone by zone (z1, z2, ... as in
    /// the perc usage text). A zone is one board outline of the outline layer, or with "1 panel"
    /// the whole outline; without an outline layer, the target layer's extents. The data of the
    /// mask layer is left out of every zone.
    /// </summary>
    public partial class CuForm : Form
    {
        /// <summary>One zone's result: its area and copper area in job units squared.</summary>
        public class Zone
        {
            public string Name;
            public double Area;
            public double Copper;
            public double Percent => Area > 0 ? Copper * 100 / Area : 0;
        }

        public CuForm()
        {
            InitializeComponent();
        }

        private void CuForm_Load(object sender, EventArgs e)
        {
            btTarget.Text = Cubal.sPickTargetlyr;
            btMask.Text = Cubal.sPickMasklyr;
            btOutline.Text = Cubal.sPickOutlinelyr;
            ck1Panel.Text = Cubal.sw1P;
            ckHidden.Text = Cubal.swHidlyr;
            ckUassign.Text = Cubal.swUassign;
            lbBoards.Text = Cubal.sBoards;
            lbUnit.Text = Gf.GetUnitString(Gf.JobUnit);
            FillLayers();
        }

        /// <summary>
        /// Lists the job's layers as "group text "name"" in the three boxes: hidden layers only with
        /// "Hidden layers", unassigned ones only with "User Assigned". The target box starts on the
        /// first listed layer, the outline box on the first whose name holds "OUTLINE".
        /// </summary>
        void FillLayers()
        {
            var lyrs = new ELayerGroup("ALL").GetLayers().Where(l =>
            {
                var type = GCB_LAYER_TYPE.UNLOADED;
                l.GetPhysicalLayerNum(ref type);
                return (ckHidden.Checked || l.EditStatus != GCB_LAYER_EDIT_STATUS.HIDE)
                    && (ckUassign.Checked || type != GCB_LAYER_TYPE.UNASSIGNED);
            }).Select(l => l.LayerGroupText + " \"" + l.Name + "\"").ToArray();

            foreach (var cb in new[] { cbTarget, cbMask, cbOutline })
            {
                cb.Items.Clear();
                cb.Items.AddRange(lyrs);
            }
            if (cbTarget.Text == "" && lyrs.Length > 0)
                cbTarget.Text = lyrs[0];
            if (cbOutline.Text == "")
                cbOutline.Text = lyrs.FirstOrDefault(s => s.ToUpper().Contains("OUTLINE")) ?? "";
        }

        private void ckList_CheckedChanged(object sender, EventArgs e)
        {
            FillLayers();
        }

        /// <summary>The layer group of a box: its text up to the quoted layer name.</summary>
        static string GroupOf(ComboBox cb)
        {
            string s = cb.Text.Trim();
            int q = s.IndexOf('"');
            return (q >= 0 ? s.Substring(0, q) : s).Trim();
        }

        void PickLayer(ComboBox cb, string sTitle)
        {
            var lg = new ELayerGroup(GroupOf(cb));
            if (lg.SetFromUserLayerPickDialog(sTitle))
                cb.Text = lg.Text;
        }

        private void btTarget_Click(object sender, EventArgs e)
        {
            PickLayer(cbTarget, Cubal.sPickTargetlyr);
        }

        private void btMask_Click(object sender, EventArgs e)
        {
            PickLayer(cbMask, Cubal.sPickMasklyr);
        }

        private void btOutline_Click(object sender, EventArgs e)
        {
            PickLayer(cbOutline, Cubal.sPickOutlinelyr);
        }

        private void btUsage_Click(object sender, EventArgs e)
        {
            MessageBox.Show(this, Cubal.sUsage, Text);
        }

        private void btCalc_Click(object sender, EventArgs e)
        {
            lvResult.Items.Clear();
            var target = new ELayerGroup(GroupOf(cbTarget));
            if (GroupOf(cbTarget) == "" || target.Count == 0)
            {
                MessageBox.Show(this, Cubal.sPickTargetlyr, Text);
                return;
            }
            List<Zone> zones = Calculate(GroupOf(cbTarget), GroupOf(cbMask), GroupOf(cbOutline), ck1Panel.Checked);
            lbBoards.Text = Cubal.sBoards + zones.Count;
            foreach (var z in zones)
            {
                lvResult.Items.Add(new ListViewItem(new[] { z.Name, z.Area.ToString("0.####"), z.Copper.ToString("0.####"),
                                                            z.Percent.ToString("0.00") + " %" }));
            }
        }

        #region calculation

        /// <summary>Pixels along the longer side of the zones' extents.</summary>
        const int Resolution = 2000;

        /// <summary>
        /// The zones and their copper: every zone is drawn at Resolution, the mask layers' data
        /// cleared from it, and the target layers' pads and traces counted inside, so overlapping
        /// copper counts once.
        /// </summary>
        public static List<Zone> Calculate(string sTarget, string sMask, string sOutline, bool bOnePanel)
        {
            var targets = new ELayerGroup(sTarget).GetLayers();
            var masks = string.IsNullOrWhiteSpace(sMask) ? new EDatalayer[0] : new ELayerGroup(sMask).GetLayers();

            List<PointF[]> outlines = new List<PointF[]>();
            if (!string.IsNullOrWhiteSpace(sOutline))
            {
                foreach (var lyr in new ELayerGroup(sOutline).GetLayers())
                    outlines.AddRange(Outlines(lyr));
            }
            if (outlines.Count == 0 || bOnePanel)
            {
                ERect rt = outlines.Count == 0 ? new ELayerGroup(sTarget).GetLayerExtents() : Bounds(outlines.SelectMany(p => p));
                outlines = new List<PointF[]> { new[] {
                    new PointF((float)rt.xMin, (float)rt.yMin), new PointF((float)rt.xMax, (float)rt.yMin),
                    new PointF((float)rt.xMax, (float)rt.yMax), new PointF((float)rt.xMin, (float)rt.yMax) } };
            }

            ERect ext = Bounds(outlines.SelectMany(p => p));
            double size = Math.Max(ext.xMax - ext.xMin, ext.yMax - ext.yMin);
            var zones = new List<Zone>();
            if (size <= 0)
                return zones;
            double scale = Resolution / size;
            int w = (int)Math.Ceiling((ext.xMax - ext.xMin) * scale) + 1, h = (int)Math.Ceiling((ext.yMax - ext.yMin) * scale) + 1;
            var toPixels = new Matrix((float)scale, 0, 0, (float)scale, (float)(-ext.xMin * scale), (float)(-ext.yMin * scale));

            using (var copper = new Bitmap(w, h, PixelFormat.Format32bppArgb))
            using (var zone = new Bitmap(w, h, PixelFormat.Format32bppArgb))
            {
                Draw(copper, toPixels, targets, Brushes.White);
                int[] cu = Pixels(copper);
                for (int i = 0; i < outlines.Count; i++)
                {
                    using (var g = Graphics.FromImage(zone))
                    {
                        g.Clear(Color.Black);
                        g.Transform = toPixels;
                        g.FillPolygon(Brushes.White, outlines[i]);
                    }
                    Draw(zone, toPixels, masks, Brushes.Black);
                    int[] zn = Pixels(zone);
                    long nArea = 0, nCopper = 0;
                    for (int k = 0; k < zn.Length; k++)
                    {
                        if ((zn[k] & 0xFF) < 128) continue;
                        nArea++;
                        if ((cu[k] & 0xFF) >= 128) nCopper++;
                    }
                    zones.Add(new Zone { Name = "z" + (i + 1), Area = nArea / scale / scale, Copper = nCopper / scale / scale });
                }
            }
            return zones;
        }

        static ERect Bounds(IEnumerable<PointF> pts)
        {
            var rt = new ERect();
            rt.xMin = pts.Min(p => p.X);
            rt.xMax = pts.Max(p => p.X);
            rt.yMin = pts.Min(p => p.Y);
            rt.yMax = pts.Max(p => p.Y);
            return rt;
        }

        /// <summary>The blue channel of every pixel (the drawings are black and white).</summary>
        static int[] Pixels(Bitmap bmp)
        {
            var data = bmp.LockBits(new Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
            var px = new int[bmp.Width * bmp.Height];
            for (int y = 0; y < bmp.Height; y++)
                Marshal.Copy(data.Scan0 + y * data.Stride, px, y * bmp.Width, bmp.Width);
            bmp.UnlockBits(data);
            return px;
        }

        /// <summary>
        /// Draws the layers' pads (round apertures as ellipses, others as their extents) and traces
        /// (as wide as their tool, round ends) in brush's colour.
        /// </summary>
        static void Draw(Bitmap bmp, Matrix toPixels, EDatalayer[] lyrs, Brush brush)
        {
            using (var g = Graphics.FromImage(bmp))
            {
                g.Transform = toPixels;
                foreach (EDatalayer lyr in lyrs)
                {
                    var alist = new EAList(lyr.ToolListNum);
                    EPadList pl = lyr.CreatePadList();
                    while (pl.Next())
                    {
                        ERect rt = pl.GetPadExtents();
                        var r = new RectangleF((float)rt.xMin, (float)rt.yMin, (float)(rt.xMax - rt.xMin), (float)(rt.yMax - rt.yMin));
                        GCB_APER_TYPE type = lyr.IsDrillRout ? GCB_APER_TYPE.ROUND : alist[pl.PadToolNum].Type;
                        if (type <= GCB_APER_TYPE.OCTAGON || type == GCB_APER_TYPE.DONUT || type == GCB_APER_TYPE.THERMAL || type == GCB_APER_TYPE.TARGET)
                            g.FillEllipse(brush, r);
                        else
                            g.FillRectangle(brush, r);
                    }
                    ETraceList tl = lyr.CreateTraceList();
                    while (tl.Next())
                    {
                        // The trace's tool has no getter: its width is what the trace's extents
                        // add to its centre line.
                        var pts = TracePoints(tl);
                        ERect rt = tl.GetTraceExtents(), cl = Bounds(pts);
                        float width = (float)Math.Max(0, Math.Min(rt.xMax - rt.xMin - (cl.xMax - cl.xMin), rt.yMax - rt.yMin - (cl.yMax - cl.yMin)));
                        using (var pen = new Pen(brush, width) { StartCap = LineCap.Round, EndCap = LineCap.Round, LineJoin = LineJoin.Round })
                            g.DrawLines(pen, pts.ToArray());
                    }
                }
            }
        }

        /// <summary>The points of the current trace: its two ends, or an arc in steps of at most 5 degrees.</summary>
        static List<PointF> TracePoints(ETraceList tl)
        {
            var pts = new List<PointF> { new PointF((float)tl.xStart, (float)tl.yStart) };
            if (tl.IsArc)
            {
                double cx = tl.ArcCenterX, cy = tl.ArcCenterY;
                double r = Math.Sqrt((tl.xStart - cx) * (tl.xStart - cx) + (tl.yStart - cy) * (tl.yStart - cy));
                double a0 = Math.Atan2(tl.yStart - cy, tl.xStart - cx);
                double sweep = Math.Abs(tl.ArcDegrees) * Math.PI / 180 * (tl.ArcIsClockwise ? -1 : 1);
                int n = Math.Max(2, (int)Math.Ceiling(Math.Abs(tl.ArcDegrees) / 5));
                for (int i = 1; i < n; i++)
                {
                    double a = a0 + sweep * i / n;
                    pts.Add(new PointF((float)(cx + r * Math.Cos(a)), (float)(cy + r * Math.Sin(a))));
                }
            }
            pts.Add(new PointF((float)tl.xEnd, (float)tl.yEnd));
            return pts;
        }

        /// <summary>
        /// The closed outlines of a layer: its traces joined end to end into chains, one chain per
        /// board; ends within a thousandth of the layer's size meet.
        /// </summary>
        static List<PointF[]> Outlines(EDatalayer lyr)
        {
            var segs = new List<List<PointF>>();
            ETraceList tl = lyr.CreateTraceList();
            while (tl.Next())
                segs.Add(TracePoints(tl));
            var outlines = new List<PointF[]>();
            if (segs.Count == 0)
                return outlines;
            ERect ext = Bounds(segs.SelectMany(s => s));
            double tol = Math.Max(ext.xMax - ext.xMin, ext.yMax - ext.yMin) / 1000;
            Func<PointF, PointF, bool> near = (a, b) => Math.Abs(a.X - b.X) <= tol && Math.Abs(a.Y - b.Y) <= tol;

            while (segs.Count > 0)
            {
                var chain = segs[0];
                segs.RemoveAt(0);
                // Grows the chain at its end, then (reversed) at its other end.
                for (int pass = 0; pass < 2; pass++)
                {
                    for (bool found = true; found;)
                    {
                        found = false;
                        for (int i = 0; i < segs.Count && !found; i++)
                        {
                            var s = segs[i];
                            if (near(s[s.Count - 1], chain[chain.Count - 1]))
                                s.Reverse();
                            if (!near(s[0], chain[chain.Count - 1]))
                                continue;
                            chain.AddRange(s.Skip(1));
                            segs.RemoveAt(i);
                            found = true;
                        }
                    }
                    chain.Reverse();
                }
                if (chain.Count > 2)
                    outlines.Add(chain.ToArray());
            }
            return outlines;
        }

        #endregion
    }
}
