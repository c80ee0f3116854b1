using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace WeldeNor
{
    public enum BoardSide
    {
        Top,
        Bottom,
        Inner,
        None,
    }

    /// <summary>
    /// Helpers over the layer, layer-group, pad, trace and part wrappers: enumerating, testing
    /// groups, marking and naming.
    /// </summary>
    public static class GCExtensions
    {
        // ---- Enumerating.

        public static IEnumerable<EDatalayer> GetLayerGroupEnumerator(this ELayerGroup lg)
        {
            int n = lg == null ? 0 : lg.Count;
            for (int i = 1; i <= n; i++)
                yield return lg[i];
        }

        /// <summary>The first layer of the group; null when it has none.</summary>
        public static EDatalayer GetFirstLayer(this ELayerGroup lg)
        {
            return lg.GetLayerGroupEnumerator().FirstOrDefault();
        }

        /// <summary>The pads (and texts placed like pads) of the layer; only the marked ones when bMarkedOnly.</summary>
        public static IEnumerable<Pad> GetPads(this EDatalayer dl, bool bMarkedOnly = false)
        {
            EPadList pl = new EPadList(dl.LayerID, null, bMarkedOnly);
            while (pl.Next())
                yield return new Pad(dl, pl);
        }

        /// <summary>The pads of every layer of the group, as PadInfo; only the marked ones when bMarkedOnly.</summary>
        public static List<PadInfo> GetPads(this ELayerGroup lg, bool bMarkedOnly)
        {
            return lg.GetLayerGroupEnumerator().SelectMany(l => l.GetPads(bMarkedOnly)).Select(p => p.AsPadInfo()).ToList();
        }

        public static IEnumerable<TraceLine> GetTraces(this EDatalayer dl, bool bMarkedOnly = false)
        {
            ETraceList tl = new ETraceList(dl.LayerID, null, bMarkedOnly);
            while (tl.Next())
                yield return new TraceLine(tl);
        }

        /// <summary>The parts on the layer that pass filter (all when it is null).</summary>
        public static IEnumerable<Part> GetParts(this EDatalayer dl, Func<Part, bool> filter = null)
        {
            EPartList pl = new EPartList(dl.LayerID, null, false);
            while (pl.Next())
            {
                Part p = new Part(pl);
                if (filter == null || filter(p))
                    yield return p;
            }
        }

        // ---- Layer facts.

        public static bool IsHidden(this EDatalayer dl)
        {
            return dl.EditStatus == GCB_LAYER_EDIT_STATUS.HIDE;
        }

        /// <summary>A hole/rout layer, or a layer whose tools are a drill rack.</summary>
        public static bool IsHoleRoutLayer(this EDatalayer dl)
        {
            return dl.IsDrillRout || dl.ToolListType == GCB_TOOL_LIST_TYPE.RACK;
        }

        /// <summary>A layer drawn with apertures (not drills).</summary>
        public static bool IsAperLayer(this EDatalayer dl)
        {
            return dl != null && !dl.IsHoleRoutLayer() && dl.ToolListType == GCB_TOOL_LIST_TYPE.ALIST;
        }

        public static void Edit(this EDatalayer dl)
        {
            dl.ToELayerGroup().SetEditStatus(GCB_LAYER_EDIT_STATUS.EDIT);
        }

        public static void View(this EDatalayer dl)
        {
            dl.ToELayerGroup().SetEditStatus(GCB_LAYER_EDIT_STATUS.VIEW);
        }

        public static bool HasOnlyEditableLayers(this ELayerGroup lg)
        {
            return lg.Count > 0 && lg.GetLayerGroupEnumerator().All(l => l.EditStatus == GCB_LAYER_EDIT_STATUS.EDIT);
        }

        public static bool HasBOMLayer(this ELayerGroup lg)
        {
            return lg.GetLayerGroupEnumerator().Any(IsBOMLayer);
        }

        public static bool HasDrillRoutLayer(this ELayerGroup lg)
        {
            return lg.GetLayerGroupEnumerator().Any(l => l.IsHoleRoutLayer());
        }

        public static bool HasAperLayer(this ELayerGroup lg)
        {
            return lg.GetLayerGroupEnumerator().Any(l => l.IsAperLayer());
        }

        /// <summary>The part (BOM) layers of the group.</summary>
        public static ELayerGroup GetBOMLayersOnly(this ELayerGroup lg)
        {
            return lg.GetLayerGroupEnumerator().Where(IsBOMLayer).ToElayerGroup(false);
        }

        private static bool IsBOMLayer(EDatalayer l)
        {
            EPhysicalLayer phys = GetPhysicalLayer(l);
            return l.IsPartLayer() || (phys != null && phys.LayerType == GCB_PHYSLAYER_TYPE.PARTS);
        }

        // ---- Physical layers.

        /// <summary>The physical layer the data layer is on; null for a hole/rout or unassigned layer.</summary>
        public static EPhysicalLayer GetPhysicalLayer(this EDatalayer dl)
        {
            GCB_LAYER_TYPE type = GCB_LAYER_TYPE.UNLOADED;
            int num = dl.GetPhysicalLayerNum(ref type);
            return type == GCB_LAYER_TYPE.PHYSICAL && num > 0 ? new EPhysicalLayer(num) : null;
        }

        public static BoardSide GetBoardSide(EPhysicalLayer phys)
        {
            switch (phys == null ? GCB_PHYSLAYER_SIDE.NONE : phys.Side)
            {
                case GCB_PHYSLAYER_SIDE.TOP: return BoardSide.Top;
                case GCB_PHYSLAYER_SIDE.BOTTOM: return BoardSide.Bottom;
                case GCB_PHYSLAYER_SIDE.INNER: return BoardSide.Inner;
                default: return BoardSide.None;
            }
        }

        public static List<EPhysicalLayer> GetPhysicalLayersByGUID(string sGUID)
        {
            EPhysicalLayers all = new EPhysicalLayers();
            var found = new List<EPhysicalLayer>();
            for (int i = 1; i <= all.Count; i++)
                if (all[i].GUID == sGUID)
                    found.Add(all[i]);
            return found;
        }

        /// <summary>The physical layers the group's layers are on, each once, in job order.</summary>
        public static List<EPhysicalLayer> GetPhyLayers(ELayerGroup lg)
        {
            return lg.GetLayerGroupEnumerator().Select(GetPhysicalLayer).Where(p => p != null)
                     .GroupBy(p => p.Value).Select(g => g.First()).ToList();
        }

        public static IEnumerable<EDatalayer> GetDataLayerEnumerator(EPhysicalLayer phys)
        {
            for (int i = 1; i <= phys.Count; i++)
                yield return phys.GetNthDataLayer(i);
        }

        // ---- Groups from layers.

        /// <summary>The group of the layers (their ids joined by sSeparator, so "," makes a group text).</summary>
        public static ELayerGroup ToELayerGroup(List<EDatalayer> layers, string sSeparator)
        {
            return new ELayerGroup(string.Join(sSeparator, layers.Select(l => l.LayerID)));
        }

        /// <summary>The group of the layers: by their places ("P1.1,U.2") when bByPlace, else by their ids.</summary>
        public static ELayerGroup ToElayerGroup(this IEnumerable<EDatalayer> layers, bool bByPlace)
        {
            return new ELayerGroup(bByPlace ? string.Join(",", layers.Select(l => l.LayerGroupText)) : LayerGroupTokenBuilder.GroupText(layers));
        }

        internal static ELayerGroup ToELayerGroup(this EDatalayer dl)
        {
            return new ELayerGroup(dl.LayerID.ToString());
        }

        public static void SetEditStatus(this List<EDatalayer> layers, GCB_LAYER_EDIT_STATUS eStatus)
        {
            if (layers.Count > 0)
                ToELayerGroup(layers, ",").SetEditStatus(eStatus);
        }

        // ---- Names.

        /// <summary>Replaces each of replaceThis in the names of the group's layers by withThis (ignoring case when bIgnoreCase).</summary>
        public static void ReplaceLGLayerName(ELayerGroup lg, string[] replaceThis, string withThis, bool bIgnoreCase)
        {
            foreach (EDatalayer l in lg.GetLayerGroupEnumerator().ToList())
            {
                string name = l.Name ?? "";
                foreach (string s in replaceThis.Where(s => !string.IsNullOrEmpty(s)))
                    name = Regex.Replace(name, Regex.Escape(s), (withThis ?? "").Replace("$", "$$"), bIgnoreCase ? RegexOptions.IgnoreCase : RegexOptions.None);
                if (name != l.Name)
                    l.Name = name;
            }
        }

        /// <summary>
        /// The name of net nNet: the X2 net attribute (.N) of a pad of that net, else "N" and the
        /// number; "" for no net (0).
        /// </summary>
        public static string GetNetName(int nNet)
        {
            if (nNet <= 0)
                return "";
            foreach (EDatalayer l in LayerGroupTokenBuilder.AllLayers())
                foreach (Pad p in l.GetPads())
                    if (p.NetNum == nNet && p.GetUserAttribute(".N") != "")
                        return p.GetUserAttribute(".N");
            return "N" + nNet;
        }

        // ---- Marks.

        public static void UnmarkTraces(this ELayerGroup lg)
        {
            foreach (EDatalayer l in lg.GetLayerGroupEnumerator())
                foreach (TraceLine t in l.GetTraces(true))
                    t.IsMarked = false;
        }

        public static void ReverseMarkedPad(this ELayerGroup lg)
        {
            foreach (EDatalayer l in lg.GetLayerGroupEnumerator())
                foreach (Pad p in l.GetPads())
                    p.IsMarked = !p.IsMarked;
        }

        public static void UnmarkAll(this EDatalayer dl)
        {
            Gf.Unmark(dl.LayerID.ToString());
        }

        /// <summary>
        /// Marks the pads and traces of the group on net sNetName (equal names, or a match of the
        /// pattern when bRegEx), after unmarking everything when bUnmarkFirst. True when any was marked.
        /// </summary>
        public static bool SelectNetName(this ELayerGroup lg, string sNetName, bool bUnmarkFirst, bool bRegEx)
        {
            if (bUnmarkFirst)
                Gf.Unmark();
            var names = new Dictionary<int, string>();
            Func<int, bool> isNet = n =>
            {
                if (n <= 0) return false;
                if (!names.TryGetValue(n, out string name)) names[n] = name = GetNetName(n);
                return bRegEx ? Regex.IsMatch(name, sNetName) : string.Equals(name, sNetName, StringComparison.OrdinalIgnoreCase);
            };
            bool found = false;
            foreach (EDatalayer l in lg.GetLayerGroupEnumerator())
            {
                foreach (Pad p in l.GetPads())
                    if (isNet(p.NetNum)) { p.Mark(); found = true; }
                foreach (TraceLine t in l.GetTraces())
                    if (isNet(t.NetNum)) { t.Mark(); found = true; }
            }
            return found;
        }

        /// <summary>Shows rct, or with null the marked data, in the graphics window.</summary>
        public static void ZoomSelectedPads(this ELayerGroup lg, ERect rct)
        {
            if (rct == null)
                Gf.ZoomSelected();
            else
                Gf.DisplayThisLocation((rct.xMin + rct.xMax) / 2, (rct.yMin + rct.yMax) / 2);
        }

        public static EDistance ToEDistance(this double d)
        {
            return new EDistance(d);
        }
    }
}
