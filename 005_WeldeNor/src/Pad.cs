using System;
using System.Collections.Generic;
using System.Linq;

namespace WeldeNor
{
    /// <summary>
    /// One pad (or text placed like a pad) of a layer: a pad list held at that pad. Its attributes
    /// are the pad's user attributes: COMMENT (comment entries, comma-separated), REFDES, and the
    /// Gerber X2 ones .C (component), .P ("refdes,pin[,function]") and .N (net name).
    /// </summary>
    public class Pad
    {
        private readonly EPadList m_pl;

        internal Pad(EDatalayer layer, EPadList at)
        {
            Layer = layer;
            m_pl = new EPadList(at);
        }

        public EDatalayer Layer { get; }

        public double X => m_pl.x;

        public double Y => m_pl.y;

        public int NetNum => m_pl.GetNetNum();

        public bool PadHasAttributes => m_pl.PadHasAttributes;

        public bool IsMarked
        {
            get { return m_pl.IsMarked; }
            set { m_pl.IsMarked = value; }
        }

        public void Mark()
        {
            IsMarked = true;
        }

        public bool IsText => m_pl.Text != null;

        public PadTextProperties GetTextProperties()
        {
            return new PadTextProperties { Text = m_pl.Text ?? "" };
        }

        public void DelPointAttributes()
        {
            m_pl.DelPointAttributes();
        }

        public ERect GetPadExtents()
        {
            return m_pl.GetPadExtents();
        }

        /// <summary>The value of user attribute sName; "" when the pad has none.</summary>
        public string GetUserAttribute(string sName)
        {
            return m_pl.GetPointUserAttribute(sName, out string v) ? v : "";
        }

        public void SetUserAttribute(string sName, string sValue)
        {
            m_pl.SetPointUserAttribute(sName, sValue);
        }

        public string GetPointCommentAttribute() => GetUserAttribute("COMMENT");

        public string GetRefDesAttribute() => GetUserAttribute("REFDES");

        public string GetX2AttributeComponent() => GetUserAttribute(".C");

        /// <summary>The part and pin of the X2 pin attribute (.P); false when the pad has none.</summary>
        public bool GetX2AttributePartPinName(out string sPart, out string sPin)
        {
            string[] p = GetUserAttribute(".P").Split(',');
            sPart = p[0].Trim();
            sPin = p.Length > 1 ? p[1].Trim() : "";
            return sPart != "" && sPin != "";
        }

        public PadInfo AsPadInfo()
        {
            return new PadInfo(this);
        }

        /// <summary>
        /// The pads and traces of the layers of lg whose shapes come within dTolerance of this pad's
        /// shape (only marked ones when bMarkedOnly), as their extents: a trace is its segment or arc
        /// swept by its width.
        /// </summary>
        public List<ERect> GetPadCoveredByThisTouching(ELayerGroup lg, double dTolerance, bool bMarkedOnly)
        {
            var found = new List<ERect>();
            foreach (EDatalayer l in lg.GetLayerGroupEnumerator())
            {
                found.AddRange(l.GetPads(bMarkedOnly).Where(p => m_pl.GetShapeGap(p.m_pl) <= dTolerance).Select(p => p.GetPadExtents()));
                found.AddRange(l.GetTraces(bMarkedOnly).Where(t => m_pl.GetShapeGap(t.m_tl) <= dTolerance).Select(t => t.GetTraceExtents()));
            }
            return found;
        }
    }

    public class PadTextProperties
    {
        public string Text { get; set; } = "";
    }

    /// <summary>What a search found: a pad with its place, size and attributes at that time.</summary>
    public class PadInfo
    {
        private readonly Pad m_pad;

        public PadInfo(Pad pad)
        {
            m_pad = pad;
            X = pad.X;
            Y = pad.Y;
            ERect r = pad.GetPadExtents();
            RoundSize = Math.Round(Math.Min(r.xMax - r.xMin, r.yMax - r.yMin), 5);
            CommentAttribute = pad.GetPointCommentAttribute();
            AttributeRefDes = pad.GetRefDesAttribute() != "" ? pad.GetRefDesAttribute() : pad.GetX2AttributeComponent();
            AttributePartPin = pad.GetX2AttributePartPinName(out string part, out string pin) ? part + "." + pin : "";
        }

        public double X { get; }
        public double Y { get; }
        /// <summary>The pad's size: the smaller side of its extents.</summary>
        public double RoundSize { get; }
        public string CommentAttribute { get; }
        public string AttributeRefDes { get; }
        public string AttributePartPin { get; }

        public Pad GetPad() => m_pad;

        /// <summary>Moves the crosshair to the pad and shows it; zooms in once when bZoomIn.</summary>
        public void JumpToXY(bool bZoomIn)
        {
            Gf.JumpXY(new EDistance(X), new EDistance(Y));
            Gf.DisplayThisLocation(X, Y);
            if (bZoomIn)
                Gf.ZoomIn();
        }
    }

    /// <summary>One trace (line or arc) of a layer: a trace list held at that trace.</summary>
    public class TraceLine
    {
        internal readonly ETraceList m_tl;

        internal TraceLine(ETraceList at)
        {
            m_tl = new ETraceList(at);
        }

        public int NetNum => m_tl.GetNetNum();

        public bool IsMarked
        {
            get { return m_tl.IsMarked; }
            set { m_tl.IsMarked = value; }
        }

        public void Mark()
        {
            IsMarked = true;
        }

        public ERect GetTraceExtents()
        {
            return m_tl.GetTraceExtents();
        }

        /// <summary>True, with its value in sValue, when the trace has user attribute sName.</summary>
        public bool GetLineUserAttribute(string sName, ref string sValue)
        {
            int n = m_tl.GetLineUserAttributeCount();
            for (int i = 1; i <= n; i++)
            {
                if (m_tl.GetLineUserNthAttribute(i, sName, out string v))
                {
                    sValue = v;
                    return true;
                }
            }
            return false;
        }
    }

    /// <summary>One part of a layer: a part list held at that part.</summary>
    public class Part
    {
        internal readonly EPartList m_pl;

        internal Part(EPartList at)
        {
            m_pl = new EPartList(at);
        }

        public string RefDes => m_pl.RefDes ?? "";

        public string PartNumber => m_pl.PartNumber;

        public GCB_PART_TYPE PartType
        {
            get { return m_pl.PartType; }
            set { m_pl.PartType = value; }
        }

        /// <summary>The feeder (machine placement information); 0 when it has none.</summary>
        public int Feeder => m_pl.PartFeeder;

        public int PackageNumPins => m_pl.PackageNumPins;

        public double X => m_pl.x;

        public double Y => m_pl.y;

        public bool IsMarked
        {
            get { return m_pl.IsMarked; }
            set { m_pl.IsMarked = value; }
        }

        public void Mark()
        {
            IsMarked = true;
        }

        /// <summary>Where pin nPin (from 1) is, as the host places it from the part's package.</summary>
        public DPoint GetPartPinLocation(int nPin)
        {
            return m_pl.GetPinLocation(nPin);
        }
    }

    /// <summary>A part as the parts lists show it.</summary>
    public class GCPart
    {
        private readonly Part m_part;

        public GCPart(Part part)
        {
            m_part = part;
        }

        public string Refdes => m_part.RefDes;

        public string PartNumber => m_part.PartNumber;

        /// <summary>A datum (reference) part: a board fiducial. Setting it gives this part that type.</summary>
        public bool IsDatum
        {
            get { return m_part.PartType == GCB_PART_TYPE.BRD_FID; }
            set { m_part.PartType = value ? GCB_PART_TYPE.BRD_FID : GCB_PART_TYPE.UNKNOWN; }
        }

        public bool IsMarked => m_part.IsMarked;

        public int Feeder => m_part.Feeder;

        public void MarkPart(bool bMark)
        {
            m_part.IsMarked = bMark;
        }

        public void GotoPartrefDesLocation()
        {
            Gf.JumpPart(Refdes, 0);
            Gf.DisplayThisLocation(m_part.X, m_part.Y);
        }

        /// <summary>Gives the part the component called sPartNumber, making it when bCreate and the job has none; false when it was not changed.</summary>
        public bool UpdatePartNumber(string sPartNumber, bool bCreate)
        {
            return m_part.m_pl.SetPartNumber(sPartNumber, bCreate);
        }
    }

    public static class GCPartsExtensionFunction
    {
        public static GCPart GetGCPart(this Part part)
        {
            return new GCPart(part);
        }

        public static List<GCPart> AsGCPartLIst(this IEnumerable<Part> parts)
        {
            return parts.Select(p => p.GetGCPart()).ToList();
        }
    }
}
