// Stand-in for gcnest.exe, the outside nester (a Windows program, absent) that the flex PCB
// optimiser (CopperBalance.NorleVik.PanelMain) starts as
//   gcnest <in.svg> <out.svg> rotations|population|mutation|spacing|arcTol|mode|clearance|array|pairOnly
// (lengths in mm). The input holds the sheet as <rect width height> and the board outline as one
// <path d> (M, L, A, Z). The output is the form PanelMain reads: under the root's first child, one
// <g transform="translate(x y) rotate(a)"><path d/></g> per board, the transform taking the outline
// as given onto the sheet. The placement is plain: boards as their bounding boxes (arcs flattened to
// arcTol) grown by the spacing, a grid of the best of the allowed rotations inside the sheet less
// its clearance, then (unless array mode) the strips left over filled with the best rotation for
// each; interlace turns every other column by 180 degrees when 2 or 4 rotations are allowed. The
// genetic population, mutation and pair-only values are read and not used.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;

namespace GcNest
{
    public struct Placement
    {
        public double X, Y, Rot;
        public Placement(double x, double y, double rot) { X = x; Y = y; Rot = rot; }
    }

    public static class Nester
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        public static int Main(string[] args)
        {
            if (args.Length < 3)
            {
                Console.Error.WriteLine("usage: gcnest <in.svg> <out.svg> rot|pop|mut|spacing|arcTol|mode|clr|array|pairOnly");
                return 2;
            }
            try
            {
                string[] p = args[2].Split('|');
                double D(int i, double def) => i < p.Length && double.TryParse(p[i], NumberStyles.Float, Inv, out double v) ? v : def;
                int rotations = (int)D(0, 4), mode = (int)D(5, 1), array = (int)D(7, 0);
                double spacing = D(3, 0), arcTol = D(4, 0.1), clearance = D(6, 0);

                XmlDocument doc = new XmlDocument { XmlResolver = null };
                doc.Load(Local(args[0]));
                XmlElement rect = doc.GetElementsByTagName("rect").OfType<XmlElement>().First();
                XmlElement path = doc.GetElementsByTagName("path").OfType<XmlElement>().First();
                double w = double.Parse(rect.GetAttribute("width"), Inv), h = double.Parse(rect.GetAttribute("height"), Inv);
                string d = path.GetAttribute("d");

                List<Placement> placed = Nest(Outline(d, arcTol), w, h, spacing, clearance, rotations, mode == 1, array != 0);
                File.WriteAllText(Local(args[1]), Output(placed, d, w, h));
                Console.WriteLine("gcnest: " + placed.Count + " placements");
                return 0;
            }
            catch (Exception e)
            {
                Console.Error.WriteLine("gcnest: " + e.Message);
                return 1;
            }
        }

        /// <summary>
        /// The file meant by f, written for Windows: as given when it is there, else with its
        /// backslashes as slashes. Mono's argument splitter drops a lone backslash ("dir\\name"
        /// arrives as "dirname"), so a name starting with the name of a folder beside it is taken
        /// as that folder and the rest (the input's file there first).
        /// </summary>
        static string Local(string f)
        {
            string g = f.Replace('\\', '/');
            if (File.Exists(f) || File.Exists(g))
                return File.Exists(f) ? f : g;
            if (Directory.Exists(Path.GetDirectoryName(g)) && g != f)
                return g;
            string dir = Path.GetDirectoryName(g), name = Path.GetFileName(g);
            if (!Directory.Exists(dir))
                return f;
            string[] split = Directory.GetDirectories(dir).Select(Path.GetFileName)
                .Where(d => name.Length > d.Length && name.StartsWith(d, StringComparison.Ordinal))
                .Select(d => Path.Combine(dir, d, name.Substring(d.Length)))
                .OrderByDescending(File.Exists).ThenByDescending(x => x.Length).ToArray();
            return split.Length > 0 ? split[0] : f;
        }

        /// <summary>The allowed rotations: 1 gives 0; 2 gives 0 and 180; n gives n steps of 360/n.</summary>
        public static double[] Rotations(int n) => Enumerable.Range(0, Math.Max(1, n)).Select(i => i * 360.0 / Math.Max(1, n)).ToArray();

        /// <summary>
        /// Places the outline's bounding box, grown by spacing, as often as it fits in the sheet w by h
        /// less clearance on each side. Placements translate the outline as given after turning it
        /// about the origin; the nester's frame starts half a spacing inside the clearance.
        /// </summary>
        public static List<Placement> Nest(List<double[]> pts, double w, double h, double spacing, double clearance,
                                           int rotations, bool interlace, bool arrayOnly)
        {
            double bw = w - 2 * clearance + spacing, bh = h - 2 * clearance + spacing;
            double[] rots = Rotations(rotations);
            List<Placement> best = new List<Placement>();
            if (pts.Count == 0 || bw <= 0 || bh <= 0)
                return best;
            foreach (double a in rots)
            {
                List<Placement> list = new List<Placement>();
                double[] box = Box(pts, a);
                double cw = box[2] - box[0] + spacing, ch = box[3] - box[1] + spacing;
                int nx = (int)Math.Floor(bw / cw + 1e-9), ny = (int)Math.Floor(bh / ch + 1e-9);
                if (nx < 1 || ny < 1)
                    continue;
                bool flip = interlace && rots.Contains((a + 180) % 360);
                for (int i = 0; i < nx; i++)
                    for (int j = 0; j < ny; j++)
                        list.Add(Place(pts, flip && i % 2 == 1 ? (a + 180) % 360 : a, i * cw, j * ch, spacing));
                if (!arrayOnly)
                {
                    Fill(list, pts, rots, nx * cw, 0, bw - nx * cw, bh, spacing);   // right of the grid
                    Fill(list, pts, rots, 0, ny * ch, nx * cw, bh - ny * ch, spacing); // above it
                }
                if (list.Count > best.Count)
                    best = list;
            }
            return best;
        }

        /// <summary>Fills the strip x, y, sw by sh with a grid of the rotation that fits most.</summary>
        static void Fill(List<Placement> list, List<double[]> pts, double[] rots, double x, double y, double sw, double sh, double spacing)
        {
            int bestN = 0;
            double bestA = 0, bcw = 0, bch = 0;
            foreach (double a in rots)
            {
                double[] box = Box(pts, a);
                double cw = box[2] - box[0] + spacing, ch = box[3] - box[1] + spacing;
                int n = (int)Math.Floor(sw / cw + 1e-9) * (int)Math.Floor(sh / ch + 1e-9);
                if (n > bestN) { bestN = n; bestA = a; bcw = cw; bch = ch; }
            }
            if (bestN == 0)
                return;
            for (int i = 0; i < (int)Math.Floor(sw / bcw + 1e-9); i++)
                for (int j = 0; j < (int)Math.Floor(sh / bch + 1e-9); j++)
                    list.Add(Place(pts, bestA, x + i * bcw, y + j * bch, spacing));
        }

        /// <summary>The translation that puts the outline turned by a with its grown box's corner at x, y.</summary>
        static Placement Place(List<double[]> pts, double a, double x, double y, double spacing)
        {
            double[] box = Box(pts, a);
            return new Placement(x + spacing / 2 - box[0], y + spacing / 2 - box[1], a);
        }

        /// <summary>The bounding box (xMin, yMin, xMax, yMax) of the points turned by a degrees about the origin.</summary>
        public static double[] Box(List<double[]> pts, double a)
        {
            double c = Math.Cos(a * Math.PI / 180), s = Math.Sin(a * Math.PI / 180);
            if (a % 90 == 0) { c = Math.Round(c); s = Math.Round(s); }
            double[] b = { double.MaxValue, double.MaxValue, double.MinValue, double.MinValue };
            foreach (double[] p in pts)
            {
                double x = p[0] * c - p[1] * s, y = p[0] * s + p[1] * c;
                b[0] = Math.Min(b[0], x); b[1] = Math.Min(b[1], y); b[2] = Math.Max(b[2], x); b[3] = Math.Max(b[3], y);
            }
            return b;
        }

        /// <summary>The points of an SVG path (M, L, A with circular arcs, Z), arcs flattened so no chord strays more than tol.</summary>
        public static List<double[]> Outline(string d, double tol)
        {
            List<double[]> pts = new List<double[]>();
            List<string> tok = Regex.Matches(d, @"[MLAZmlaz]|[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?").Cast<Match>().Select(m => m.Value).ToList();
            double cx = 0, cy = 0;
            char cmd = 'M';
            int k = 0;
            double N() => double.Parse(tok[k++], Inv);
            while (k < tok.Count)
            {
                if (char.IsLetter(tok[k][0])) { cmd = char.ToUpper(tok[k][0]); k++; if (cmd == 'Z') continue; }
                if (cmd == 'M' || cmd == 'L')
                {
                    cx = N(); cy = N();
                    pts.Add(new[] { cx, cy });
                }
                else if (cmd == 'A')
                {
                    double r = N(); N(); N();
                    bool large = N() != 0, sweep = N() != 0;
                    double ex = N(), ey = N();
                    pts.AddRange(Arc(cx, cy, ex, ey, r, large, sweep, tol));
                    cx = ex; cy = ey;
                }
                else
                    k++;
            }
            return pts;
        }

        /// <summary>Points along a circular SVG arc from (x1, y1) to (x2, y2), the end included (SVG endpoint-to-centre rule).</summary>
        static IEnumerable<double[]> Arc(double x1, double y1, double x2, double y2, double r, bool large, bool sweep, double tol)
        {
            double hx = (x1 - x2) / 2, hy = (y1 - y2) / 2, d2 = hx * hx + hy * hy;
            if (d2 == 0 || r <= 0)
            {
                yield return new[] { x2, y2 };
                yield break;
            }
            r = Math.Max(r, Math.Sqrt(d2));
            double f = (large != sweep ? 1 : -1) * Math.Sqrt(Math.Max(0, (r * r - d2) / d2));
            double ccx = f * hy + (x1 + x2) / 2, ccy = -f * hx + (y1 + y2) / 2;
            double a1 = Math.Atan2(y1 - ccy, x1 - ccx), a2 = Math.Atan2(y2 - ccy, x2 - ccx), da = a2 - a1;
            if (sweep && da < 0) da += 2 * Math.PI;
            if (!sweep && da > 0) da -= 2 * Math.PI;
            double step = tol > 0 && tol < r ? 2 * Math.Acos(1 - tol / r) : Math.PI / 8;
            int n = Math.Max(1, (int)Math.Ceiling(Math.Abs(da) / step));
            for (int i = 1; i <= n; i++)
                yield return new[] { ccx + r * Math.Cos(a1 + da * i / n), ccy + r * Math.Sin(a1 + da * i / n) };
        }

        static string F(double v) => v.ToString("0.######", Inv);

        static string Output(List<Placement> placed, string d, double w, double h)
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("<svg xmlns=\"http://www.w3.org/2000/svg\" version=\"1.1\" width=\"" + F(w) + "\" height=\"" + F(h) + "\">\n<g id=\"nest\">\n");
            foreach (Placement p in placed)
                sb.Append("<g transform=\"translate(" + F(p.X) + " " + F(p.Y) + ") rotate(" + F(p.Rot) + ")\"><path d=\"" + d.Replace("\n", " ") + "\"/></g>\n");
            sb.Append("</g>\n</svg>\n");
            return sb.ToString();
        }
    }
}
