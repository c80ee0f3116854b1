// Stand-in for the host editor's native side: the DFM checker, DFM error lists and net-compare error lists.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using HostStandIn;

namespace HostStandIn
{
    public partial class Board
    {
        [XmlElement("DfmParam")] public List<DfmParam> DfmParams = new List<DfmParam>();
    }

    /// <summary>The editor's DFM parameters of one check, in job units: 1st, 2nd and 3rd, each outer-layer then inner-layer value.</summary>
    public class DfmParam
    {
        [XmlAttribute] public int Check;
        [XmlAttribute] public double[] Values = new double[6];
    }

    public partial class DfmErr
    {
        public DfmErr Copy() => (DfmErr)MemberwiseClone();
    }

    public partial class NetErr
    {
        /// <summary>True when the signal net is the one matching the reference net.</summary>
        [XmlAttribute] public bool Matching;

        public NetErr Copy() => (NetErr)MemberwiseClone();
    }

    /// <summary>A DFM checker on a job: which checks are on, their parameters and the run settings.</summary>
    public class DfmChecker
    {
        public Board Doc;
        public double MaxViaSize, MinPlaneSize;
        public int DFMRun;
        public double[] Defaults = new double[3];
        /// <summary>Per check: 1st, 2nd, 3rd parameter, each as outer-layer then inner-layer value.</summary>
        public Dictionary<uint, double[]> Params = new Dictionary<uint, double[]>();
        public HashSet<uint> Disabled = new HashSet<uint>();
    }

    /// <summary>A list of DFM errors (the job's own error objects) taken from the job's results.</summary>
    public class DfmErrList
    {
        public List<DfmErr> Errs = new List<DfmErr>();
        public int DFMRun;
    }

    /// <summary>A list of net-compare errors taken from the job, with the colours the nets are shown in.</summary>
    public class NetErrList
    {
        public List<NetErr> Errs = new List<NetErr>();
        public int RefColor, SignalColor;
    }
}

partial class Module1
{
    /// <summary>Host units (the job's integer length form) to inches.</summary>
    internal static unsafe double U_to_inch(CGC2000Doc* doc, long u) => u / UIntPerInch;

    static long ToHostUnits(Board b, double d) => (long)Math.Round(d * JobUnitInches(b) * UIntPerInch);

    // ---- DFM checks: every GCB_DFM_CHECK; its category is told by its name's prefix.

    static readonly string[] DfmCategoryPrefix = { "SL_", "PG_", "DL_", "SS_", "SM_", "SP_", "PF_" };

    const int AllDfmCategories = 7;
    const uint PadToPadCheck = 33655;
    const int OuterPadToPad = 10041, InnerPadToPad = 10042;

    static int DfmCategory(uint check)
    {
        string name = Enum.GetName(typeof(WeldeNor.GCB_DFM_CHECK), (int)check);
        return name == null || check == 0 ? -1 : Array.FindIndex(DfmCategoryPrefix, name.StartsWith);
    }

    static List<uint> DfmChecks(int category)
    {
        var checks = new List<uint>();
        foreach (int c in Enum.GetValues(typeof(WeldeNor.GCB_DFM_CHECK)))
            if (c != 0 && (category == AllDfmCategories || DfmCategory((uint)c) == category)) checks.Add((uint)c);
        return checks;
    }

    // ---- DFM checker

    static unsafe DfmChecker Checker(GCBDFMChecker* c) => Handles.Get<DfmChecker>(c);

    /// <summary>A checker on the job, with the editor's DFM parameters the job holds.</summary>
    internal static unsafe GCBDFMChecker* new_DFMChecker(GCBDFMChecker* p, CGC2000Doc* doc)
        => (GCBDFMChecker*)Handles.Bind(p, new DfmChecker { Doc = Doc(doc), Params = Doc(doc).DfmParams.ToDictionary(d => (uint)d.Check, d => (double[])d.Values.Clone()) });

    internal static unsafe double get_MaxViaSize(GCBDFMChecker* c) => Checker(c).MaxViaSize;

    internal static unsafe void put_MaxViaSize(GCBDFMChecker* c, double d) => Checker(c).MaxViaSize = d;

    internal static unsafe int get_DFMRun(GCBDFMChecker* c) => Checker(c).DFMRun;

    internal static unsafe void put_DFMRun(GCBDFMChecker* c, int n) => Checker(c).DFMRun = n;

    internal static unsafe double get_MinPlaneSizeInSquareInch(GCBDFMChecker* c) => Checker(c).MinPlaneSize;

    internal static unsafe void put_MinPlaneSizeInSquareInch(GCBDFMChecker* c, double d) => Checker(c).MinPlaneSize = d;

    /// <summary>Every check's parameters go back to these three values (outer and inner alike).</summary>
    internal static unsafe void SetDefaultParams_DFMChecker(GCBDFMChecker* c, double d1, double d2, double d3)
    {
        Checker(c).Defaults = new[] { d1, d2, d3 };
        Checker(c).Params.Clear();
    }

    internal static unsafe uint GetCheckID_DFMChecker(GCBDFMChecker* c, int category, int nth)
    {
        List<uint> checks = DfmChecks(category);
        return nth >= 0 && nth < checks.Count ? checks[nth] : 0;
    }

    internal static unsafe int CheckCount_DFMChecker(GCBDFMChecker* c, int category) => DfmChecks(category).Count;

    internal static unsafe void EnableAllChecks_DFMChecker(GCBDFMChecker* c, int category)
        => Checker(c).Disabled.ExceptWith(DfmChecks(category));

    internal static unsafe void DisableAllChecks_DFMChecker(GCBDFMChecker* c, int category)
        => Checker(c).Disabled.UnionWith(DfmChecks(category));

    internal static unsafe int EnableCheck_DFMChecker(GCBDFMChecker* c, uint check)
    {
        if (DfmCategory(check) < 0) return 0;
        Checker(c).Disabled.Remove(check);
        return 1;
    }

    internal static unsafe int DisableCheck_DFMChecker(GCBDFMChecker* c, uint check)
    {
        if (DfmCategory(check) < 0) return 0;
        Checker(c).Disabled.Add(check);
        return 1;
    }

    internal static unsafe int IsCheckEnabled_DFMChecker(GCBDFMChecker* c, uint check)
        => DfmCategory(check) >= 0 && !Checker(c).Disabled.Contains(check) ? 1 : 0;

    internal static unsafe int GetParamCount_DFMChecker(GCBDFMChecker* c, uint check) => DfmCategory(check) < 0 ? 0 : 3;

    static double DfmParam(DfmChecker c, uint check, int n, bool outer)
        => c.Params.TryGetValue(check, out double[] v) ? v[2 * n + (outer ? 0 : 1)] : c.Defaults[n];

    static int SetDfmParam(DfmChecker c, uint check, int n, double d, bool outer)
    {
        if (DfmCategory(check) < 0) return 0;
        if (!c.Params.TryGetValue(check, out double[] v))
        {
            c.Params[check] = v = new double[6];
            for (int i = 0; i < 6; i++) v[i] = c.Defaults[i / 2];
        }
        v[2 * n + (outer ? 0 : 1)] = d;
        return 1;
    }

    internal static unsafe double get_1stParam_DFMChecker(GCBDFMChecker* c, uint check, int outer) => DfmParam(Checker(c), check, 0, outer != 0);

    internal static unsafe double get_2ndParam_DFMChecker(GCBDFMChecker* c, uint check, int outer) => DfmParam(Checker(c), check, 1, outer != 0);

    internal static unsafe double get_3rdParam_DFMChecker(GCBDFMChecker* c, uint check, int outer) => DfmParam(Checker(c), check, 2, outer != 0);

    internal static unsafe int set_1stParam_DFMChecker(GCBDFMChecker* c, uint check, double d, int outer) => SetDfmParam(Checker(c), check, 0, d, outer != 0);

    internal static unsafe int set_2ndParam_DFMChecker(GCBDFMChecker* c, uint check, double d, int outer) => SetDfmParam(Checker(c), check, 1, d, outer != 0);

    internal static unsafe int set_3rdParam_DFMChecker(GCBDFMChecker* c, uint check, double d, int outer) => SetDfmParam(Checker(c), check, 2, d, outer != 0);

    /// <summary>
    /// Runs the enabled checks of the category on the job; returns 1, or 0 without a job. The one
    /// check the stand-in carries out is pad to pad spacing on the signal layers (SL_PAD2PAD): two
    /// pads of a data layer closer, edge to edge, than the check's 1st parameter (outer or inner by
    /// the layer's side) are an error, found again from scratch on each run. With bSelected only
    /// pairs with a marked pad are checked; with bUseNet pairs on one net are skipped.
    /// </summary>
    internal static unsafe int Execute_DFMChecker(GCBDFMChecker* c, int bSelected, int category, int bUseNet)
    {
        DfmChecker k = Checker(c);
        Board b = k.Doc;
        if (b == null) return 0;
        if (!DfmChecks(category).Contains(PadToPadCheck) || k.Disabled.Contains(PadToPadCheck)) return 1;

        b.DfmErrors.RemoveAll(e => e.Check == PadToPadCheck);
        foreach (Layer l in b.Layers.FindAll(x => x.Kind == 0))
        {
            bool outer = b.Phys(l.Phys)?.Side != 2;
            double min = DfmParam(k, PadToPadCheck, 0, outer);
            for (int i = 0; i < l.Pads.Count; i++)
                for (int j = i + 1; j < l.Pads.Count; j++)
                {
                    Pad p = l.Pads[i], q = l.Pads[j];
                    if (bSelected != 0 && !p.Marked && !q.Marked || bUseNet != 0 && p.Net != 0 && p.Net == q.Net) continue;
                    double gap = Math.Sqrt((p.X - q.X) * (p.X - q.X) + (p.Y - q.Y) * (p.Y - q.Y)) - PadRadius(b, l, p) - PadRadius(b, l, q);
                    if (gap < min)
                        b.DfmErrors.Add(new DfmErr
                        {
                            Check = (int)PadToPadCheck, Type = outer ? OuterPadToPad : InnerPadToPad, Severity = 1, Layer = l.Id,
                            X = (p.X + q.X) / 2, Y = (p.Y + q.Y) / 2, Feature1 = i + 1, Feature2 = j + 1, Magnitude = gap
                        });
                }
        }
        return 1;
    }

    /// <summary>Half the larger size of the pad's aperture (0 when the layer's list lacks it).</summary>
    static double PadRadius(Board b, Layer l, Pad p)
    {
        Aper a = b.AList(l.ToolList)?.Apers.Find(x => x.Num == p.Aper);
        return a == null ? 0 : Math.Max(a.Dim1, a.Dim2) / 2;
    }

    // ---- DFM errors: a PlugInDFMError* and its result stand for one DfmErr of the job (or a new one).

    static unsafe DfmErr DfmError(CGCDFMResult* r) => Handles.Get<DfmErr>(r);

    internal static unsafe PlugInDFMError* PlugInDFMError_new(PlugInDFMError* p) => (PlugInDFMError*)Handles.Bind(p, new DfmErr());

    internal static unsafe PlugInDFMError* PlugInDFMError_assigopt(PlugInDFMError* p, PlugInDFMError* src)
        => (PlugInDFMError*)Handles.Bind(p, Handles.Get<DfmErr>(src).Copy());

    internal static unsafe CGCDFMResult* pluginDFMErrorGetResult(PlugInDFMError* e) => (CGCDFMResult*)e;

    internal static unsafe int get_Severity(CGCDFMResult* r) => DfmError(r).Severity;

    internal static unsafe CGCDFMResult.DFMResultType get_Type(CGCDFMResult* r) => (CGCDFMResult.DFMResultType)DfmError(r).Type;

    internal static unsafe int get_CheckID(CGCDFMResult* r) => DfmError(r).Check;

    /// <summary>In host units, except the percentage and ratio results (types 10156, 10161, 10162), kept as they are.</summary>
    internal static unsafe double get_getErrorMagnitude(CGCDFMResult* r)
    {
        DfmErr e = DfmError(r);
        return e.Type == 10156 || e.Type == 10161 || e.Type == 10162 ? e.Magnitude : ToHostUnits(Board.Current, e.Magnitude);
    }

    internal static unsafe int get_Fixed(CGCDFMResult* r) => DfmError(r).Fixed ? 1 : 0;

    internal static unsafe int get_LayerID(CGCDFMResult* r) => DfmError(r).Layer;

    /// <summary>The error's place, in job units.</summary>
    internal static unsafe double get_ErrX(CGCDFMResult* r) => DfmError(r).X;

    internal static unsafe double get_ErrY(CGCDFMResult* r) => DfmError(r).Y;

    internal static unsafe void put_Fixed(CGCDFMResult* r, int b) => DfmError(r).Fixed = b != 0;

    internal static unsafe uint get_FeatureID1(CGCDFMResult* r) => (uint)DfmError(r).Feature1;

    internal static unsafe void put_FeatureID1(CGCDFMResult* r, uint id) => DfmError(r).Feature1 = (int)id;

    internal static unsafe uint get_FeatureID2(CGCDFMResult* r) => (uint)DfmError(r).Feature2;

    internal static unsafe void put_FeatureID2(CGCDFMResult* r, uint id) => DfmError(r).Feature2 = (int)id;

    internal static unsafe int get_Selected(CGCDFMResult* r) => DfmError(r).Selected ? 1 : 0;

    internal static unsafe void put_Selected(CGCDFMResult* r, int b) => DfmError(r).Selected = b != 0;

    // ---- DFM error lists. Errors are numbered from 1, except by nthErr (from 0). A feature id
    // numbers the features of the error's layer from 1: its pads, then its traces.

    static readonly DfmErrList DefaultDfmList = new DfmErrList();

    static unsafe DfmErrList DfmList(PlugInDFMErrorList* l) => Handles.Get<DfmErrList>(l);

    internal static unsafe PlugInDFMErrorList* PlugInDFMErrorList_default() => (PlugInDFMErrorList*)Handles.Of(DefaultDfmList);

    internal static unsafe PlugInDFMErrorList* PlugInDFMErrorList_assigopt(PlugInDFMErrorList* p, PlugInDFMErrorList* src)
    {
        DfmErrList s = DfmList(src);
        return (PlugInDFMErrorList*)Handles.Bind(p, new DfmErrList { Errs = new List<DfmErr>(s.Errs), DFMRun = s.DFMRun });
    }

    internal static unsafe int PlugInDFMErrorList_nErrs(PlugInDFMErrorList* l) => DfmList(l).Errs.Count;

    internal static unsafe int PlugInDFMErrorList_nDFMRun_get(PlugInDFMErrorList* l) => DfmList(l).DFMRun;

    internal static unsafe void PlugInDFMErrorList_nDFMRun_set(PlugInDFMErrorList* l, int n) => DfmList(l).DFMRun = n;

    internal static unsafe NativeErrNode* PlugInDFMErrorList_errList_get(PlugInDFMErrorList* l) => (NativeErrNode*)Handles.Of(DfmList(l).Errs);

    internal static unsafe void LinkedList_PlugInError_append(NativeErrNode* to, NativeErrNode* from)
        => Handles.Get<List<DfmErr>>(to).AddRange(Handles.Get<List<DfmErr>>(from));

    /// <summary>Removes the nodes from first up to last (-1: the end).</summary>
    internal static unsafe void LinkedList_PlugInError_remove(NativeErrNode* list, long first, long last)
    {
        List<DfmErr> errs = Handles.Get<List<DfmErr>>(list);
        errs.RemoveRange((int)first, (last < 0 ? errs.Count : (int)last) - (int)first);
    }

    /// <summary>A new handle on the list's nth error (from 0), so that each wrapper frees its own.</summary>
    internal static unsafe PlugInDFMError* PlugInDFMErrorList_nthErr(PlugInDFMErrorList* l, int n)
        => (PlugInDFMError*)Handles.Bind(@new(312), DfmList(l).Errs[n]);

    internal static unsafe void PlugInDFMErrorList_removeErr(PlugInDFMErrorList* l, int nth) => DfmList(l).Errs.RemoveAt(nth - 1);

    static void MarkDfmErr(DfmErr e, bool on)
    {
        Layer l = Board.Current.Layer(e.Layer);
        if (l == null) return;
        foreach (int id in new[] { e.Feature1, e.Feature2 })
            if (id >= 1 && id <= l.Pads.Count) l.Pads[id - 1].Marked = on;
            else if (id > l.Pads.Count && id <= l.Pads.Count + l.Traces.Count) l.Traces[id - l.Pads.Count - 1].Marked = on;
    }

    /// <summary>Marks the error's features on the board.</summary>
    internal static unsafe void PlugInDFMErrorList_markErr(PlugInDFMErrorList* l, int nth) => MarkDfmErr(DfmList(l).Errs[nth - 1], true);

    internal static unsafe void PlugInDFMErrorList_unmarkErr(PlugInDFMErrorList* l, int nth) => MarkDfmErr(DfmList(l).Errs[nth - 1], false);

    internal static unsafe void PlugInDFMErrorList_markAllErrs(PlugInDFMErrorList* l) => DfmList(l).Errs.ForEach(e => MarkDfmErr(e, true));

    internal static unsafe void PlugInDFMErrorList_unmarkAllErrs(PlugInDFMErrorList* l) => DfmList(l).Errs.ForEach(e => MarkDfmErr(e, false));

    /// <summary>The list becomes the job's DFM results; returns 1 (OK).</summary>
    internal static unsafe int PlugInDFMErrorList_updateToGWK(PlugInDFMErrorList* l)
    {
        Board.Current.DfmErrors = new List<DfmErr>(DfmList(l).Errs);
        return 1;
    }

    /// <summary>The list takes the job's results that pass the filter; returns 1 (OK).</summary>
    static unsafe int AcquireDfmErrs(PlugInDFMErrorList* l, Predicate<DfmErr> take)
    {
        DfmList(l).Errs = Board.Current.DfmErrors.FindAll(take);
        return 1;
    }

    internal static unsafe int PlugInDFMErrorList_acquireAllErrs(PlugInDFMErrorList* l) => AcquireDfmErrs(l, e => true);

    internal static unsafe int PlugInDFMErrorList_acquireCheckers(PlugInDFMErrorList* l, uint check) => AcquireDfmErrs(l, e => e.Check == check);

    internal static unsafe int PlugInDFMErrorList_acquireCatErrs(PlugInDFMErrorList* l, int category)
        => AcquireDfmErrs(l, e => category == AllDfmCategories || DfmCategory((uint)e.Check) == category);

    /// <summary>The list takes the rows of the results grid: the selected ones only, or all.</summary>
    internal static unsafe void PlugInDFMErrorList_getErrFromGrid(PlugInDFMErrorList* l, bool bSelect) => AcquireDfmErrs(l, e => !bSelect || e.Selected);

    /// <summary>
    /// An error of the check whose features are no longer all on its layer is fixed; true when
    /// this found one.
    /// </summary>
    internal static unsafe bool PlugInDFMErrorList_updateFixedErrs(PlugInDFMErrorList* l, uint check)
    {
        bool found = false;
        foreach (DfmErr e in DfmList(l).Errs)
        {
            Layer y = Board.Current.Layer(e.Layer);
            int n = y == null ? 0 : y.Pads.Count + y.Traces.Count;
            if (e.Check != check || e.Fixed || e.Feature1 <= n && e.Feature2 <= n) continue;
            e.Fixed = found = true;
        }
        return found;
    }

    /// <summary>Renumbers the features the errors name; returns 1 (OK).</summary>
    internal static unsafe int PlugInDFMErrorList_updateNewID(PlugInDFMErrorList* l, int old1, int new1, int old2, int new2)
    {
        foreach (DfmErr e in DfmList(l).Errs)
        {
            if (e.Feature1 == old1) e.Feature1 = new1;
            if (e.Feature2 == old2) e.Feature2 = new2;
        }
        return 1;
    }

    /// <summary>The stand-in's layer ids never change, so no error needs its layer id updated.</summary>
    internal static unsafe int PlugInDFMErrorList_AutoUpdateLayerIDs(PlugInDFMErrorList* l) => 0;

    // ---- Net-compare errors: Net1 is the reference net, Net2 the signal net, Layer2 the signal layer.

    static unsafe NetErr NetError(void* e) => Handles.Get<NetErr>(e);

    internal static unsafe PlugInNetCompareError* fop(PlugInNetCompareError* p) => (PlugInNetCompareError*)Handles.Bind(p, new NetErr { Type = -1 });

    internal static unsafe PlugInNetCompareError* PlugInNetCompareError_assigopt(PlugInNetCompareError* p, PlugInNetCompareError* src)
        => (PlugInNetCompareError*)Handles.Bind(p, NetError(src).Copy());

    /// <summary>The error record the wrapper holds.</summary>
    internal static unsafe void* hgv(PlugInNetCompareError* e) => e;

    internal static unsafe int hgk(void* e) => NetError(e).Type;

    internal static unsafe int hgl(void* e) => NetError(e).Net1;

    internal static unsafe int hgm(void* e) => NetError(e).Net2;

    internal static unsafe int hgn(void* e) => NetError(e).Matching ? 1 : 0;

    /// <summary>The side of the signal layer: 0 top, 1 bottom, -1 unknown.</summary>
    internal static unsafe int hgo(void* e)
    {
        Board b = Board.Current;
        int side = b.Phys(b.Layer(NetError(e).Layer2)?.Phys ?? 0)?.Side ?? -1;
        return side == 0 || side == 1 ? side : -1;
    }

    internal static unsafe long hgp(void* e) => ToHostUnits(Board.Current, NetError(e).X);

    internal static unsafe long hgq(void* e) => ToHostUnits(Board.Current, NetError(e).Y);

    internal static unsafe CGC2000Doc* fox() => Getgeager();

    internal static unsafe double gfq(CGC2000Doc* doc, long x) => ConvertUIntToDistance(doc, x);

    internal static unsafe double gfr(CGC2000Doc* doc, long y) => ConvertUIntToDistance(doc, y);

    // ---- Net-compare error lists (errors numbered from 1).

    static readonly NetErrList DefaultNetList = new NetErrList();

    static unsafe NetErrList NetList(PlugInNetCompareErrorList* l) => Handles.Get<NetErrList>(l);

    internal static unsafe PlugInNetCompareErrorList* PlugInNetCompareErrorList_default() => (PlugInNetCompareErrorList*)Handles.Of(DefaultNetList);

    internal static unsafe PlugInNetCompareErrorList* fou(PlugInNetCompareErrorList* p, PlugInNetCompareErrorList* src)
    {
        NetErrList s = NetList(src);
        return (PlugInNetCompareErrorList*)Handles.Bind(p, new NetErrList { Errs = new List<NetErr>(s.Errs), RefColor = s.RefColor, SignalColor = s.SignalColor });
    }

    internal static unsafe int hhc(PlugInNetCompareErrorList* l) => NetList(l).Errs.Count;

    internal static unsafe int hhd(PlugInNetCompareErrorList* l) => NetList(l).Errs.FindAll(e => e.Type == 0).Count;

    internal static unsafe int hhe(PlugInNetCompareErrorList* l) => NetList(l).Errs.FindAll(e => e.Type == 1).Count;

    internal static unsafe int hhf(PlugInNetCompareErrorList* l) => NetList(l).Errs.FindAll(e => e.Type == 2).Count;

    internal static unsafe int hhg(PlugInNetCompareErrorList* l) => NetList(l).Errs.FindAll(e => e.Type == 3).Count;

    internal static unsafe int hhk(PlugInNetCompareErrorList* l) => NetList(l).RefColor;

    internal static unsafe int hhl(PlugInNetCompareErrorList* l) => NetList(l).SignalColor;

    internal static unsafe void hhm(PlugInNetCompareErrorList* l, int color) => NetList(l).RefColor = color;

    internal static unsafe void hhn(PlugInNetCompareErrorList* l, int color) => NetList(l).SignalColor = color;

    internal static unsafe avy* hhi(PlugInNetCompareErrorList* l) => (avy*)Handles.Of(NetList(l).Errs);

    internal static unsafe void foz(avy* to, avy* from) => Handles.Get<List<NetErr>>(to).AddRange(Handles.Get<List<NetErr>>(from));

    /// <summary>A new handle on the list's nth error (from 0), so that each wrapper frees its own.</summary>
    internal static unsafe PlugInNetCompareError* PlugInNetCompareErrorList_nthErr(PlugInNetCompareErrorList* l, int n)
        => (PlugInNetCompareError*)Handles.Bind(@new(80), NetList(l).Errs[n]);

    internal static unsafe void hhh(PlugInNetCompareErrorList* l, int nth) => NetList(l).Errs.RemoveAt(nth - 1);

    /// <summary>The list becomes the job's net-compare results.</summary>
    internal static unsafe void hhb(PlugInNetCompareErrorList* l) => Board.Current.NetErrors = new List<NetErr>(NetList(l).Errs);

    /// <summary>The list takes the job's results of one type (-1: all).</summary>
    static unsafe void AcquireNetErrs(PlugInNetCompareErrorList* l, int type) => NetList(l).Errs = Board.Current.NetErrors.FindAll(e => type < 0 || e.Type == type);

    internal static unsafe void hgw(PlugInNetCompareErrorList* l) => AcquireNetErrs(l, -1);

    internal static unsafe void hgx(PlugInNetCompareErrorList* l) => AcquireNetErrs(l, 0);

    internal static unsafe void hgy(PlugInNetCompareErrorList* l) => AcquireNetErrs(l, 1);

    internal static unsafe void hgz(PlugInNetCompareErrorList* l) => AcquireNetErrs(l, 2);

    internal static unsafe void hha(PlugInNetCompareErrorList* l) => AcquireNetErrs(l, 3);

    // ---- Net list results of the open job: its nets are the net numbers on its features.

    internal static unsafe void* frc() => Getgeager();

    static unsafe Dictionary<int, int> NetPads(void* doc, Predicate<Layer> on)
    {
        var pads = new Dictionary<int, int>();
        foreach (Layer l in Doc(doc).Layers.FindAll(on))
        {
            foreach (Pad p in l.Pads) if (p.Net != 0) pads[p.Net] = (pads.TryGetValue(p.Net, out int n) ? n : 0) + 1;
            foreach (Trace t in l.Traces) if (t.Net != 0 && !pads.ContainsKey(t.Net)) pads[t.Net] = 0;
        }
        return pads;
    }

    internal static unsafe int hhu(void* r) => NetPads(r, l => true).Count;

    /// <summary>Nets with features on a negative (plane) layer.</summary>
    internal static unsafe int hhw(void* r) => NetPads(r, l => l.Polarity == 1).Count;

    /// <summary>Nets with more than one pad: a net of one point has nothing to test.</summary>
    internal static unsafe int hhv(void* r)
    {
        int n = 0;
        foreach (int pads in NetPads(r, l => true).Values) if (pads > 1) n++;
        return n;
    }

    /// <summary>The job keeps net numbers only, no net names: nothing to clear.</summary>
    internal static unsafe void hhq(void* r) { }
}
