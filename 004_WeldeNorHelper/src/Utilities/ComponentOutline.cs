using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using WeldeNor;
using WeldeNorHelper.Helper;

namespace WeldeNorHelper.Utilities
{
    /// <summary>
    /// Component outline layers: one pad (flash) per component, drawn as the component's outline.
    /// </summary>
    public static class ComponentOutline
    {
        /// <summary>
        /// Writes, as the comment attribute of each pad of the component outline layer, the reference
        /// designator found inside that pad's extents on the refdes layer: a part's refdes, a text's
        /// string or a pad's refdes attribute, the one nearest the pad's centre when there are several.
        /// A pad with none inside is left as it is. Returns the number of pads written.
        /// </summary>
        public static int CreateRefdesCommentonPadOutlineLayer(ELayerGroup compOutline, ELayerGroup refdesLayer)
        {
            var refs = new List<(string RefDes, double X, double Y)>();
            foreach (EDatalayer l in refdesLayer.GetLayerGroupEnumerator())
            {
                if (l.IsPartLayer())
                    refs.AddRange(l.GetParts().Select(p => (p.RefDes.Trim(), p.X, p.Y)));
                foreach (Pad p in l.GetPads())
                {
                    string r = p.IsText ? p.GetTextProperties().Text.Trim() : p.GetRefDesAttribute().Trim();
                    if (r != "")
                        refs.Add((r, p.X, p.Y));
                }
            }

            int written = 0;
            foreach (Pad pad in compOutline.GetFirstLayer().GetPads().Where(p => !p.IsText))
            {
                ERect r = pad.GetPadExtents();
                var inside = refs.Where(x => x.RefDes != "" && x.X >= r.xMin && x.X <= r.xMax && x.Y >= r.yMin && x.Y <= r.yMax)
                                 .OrderBy(x => Math.Pow(x.X - pad.X, 2) + Math.Pow(x.Y - pad.Y, 2)).ToList();
                if (inside.Count > 0)
                {
                    pad.SetUserAttribute("COMMENT", inside[0].RefDes);
                    written++;
                }
            }
            Gf.RedisplayAllWindows();
            return written;
        }

        /// <summary>
        /// Appends to report the gaps between the component outlines of the (aperture) layer: for
        /// each pad its name (first comment entry, else refdes attribute), place, the nearest other
        /// pad and the gap between their extents (0 when they touch or overlap), smallest gap first.
        /// </summary>
        public static void GeneratePadGAPReport(ELayerGroup aperLayer, StringBuilder report)
        {
            EDatalayer layer = aperLayer.GetFirstLayer();
            var pads = layer.GetPads().Where(p => !p.IsText).Select(p => (Name: PadName(p), p.X, p.Y, Ext: p.GetPadExtents())).ToList();
            var rows = new List<(string Name, double X, double Y, string Nearest, double Gap)>();
            for (int i = 0; i < pads.Count; i++)
            {
                string nearest = "-";
                double gap = double.MaxValue;
                for (int j = 0; j < pads.Count; j++)
                {
                    if (i == j)
                        continue;
                    double g = Gap(pads[i].Ext, pads[j].Ext);
                    if (g < gap)
                    {
                        gap = g;
                        nearest = pads[j].Name;
                    }
                }
                rows.Add((pads[i].Name, pads[i].X, pads[i].Y, nearest, gap));
            }

            CultureInfo ci = CultureInfo.InvariantCulture;
            report.AppendLine("Component Outline Pad Gap Report: " + layer.Name);
            report.AppendLine("Pads: " + pads.Count);
            report.AppendLine("RefDes\tX\tY\tNearest\tGap");
            foreach (var row in rows.OrderBy(r => r.Gap))
                report.AppendLine(string.Join("\t", row.Name, row.X.ToString("0.00000", ci), row.Y.ToString("0.00000", ci), row.Nearest,
                                              row.Gap == double.MaxValue ? "" : row.Gap.ToString("0.00000", ci)));
        }

        /// <summary>The distance between two rectangles (0 when they touch or overlap).</summary>
        public static double Gap(ERect a, ERect b)
        {
            double dx = Math.Max(0, Math.Max(a.xMin - b.xMax, b.xMin - a.xMax));
            double dy = Math.Max(0, Math.Max(a.yMin - b.yMax, b.yMin - a.yMax));
            return Math.Sqrt(dx * dx + dy * dy);
        }

        private static string PadName(Pad p)
        {
            string name = new CommentAttrib(p.GetPointCommentAttribute()).FirstOrDefault();
            if (string.IsNullOrEmpty(name))
                name = p.GetRefDesAttribute();
            return string.IsNullOrEmpty(name) ? "-" : name;
        }
    }
}
