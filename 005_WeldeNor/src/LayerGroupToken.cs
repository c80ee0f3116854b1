using System;
using System.Collections.Generic;
using System.Linq;

namespace WeldeNor
{
    /// <summary>
    /// What a layer is, for picking layer groups by their kind rather than by name. Several names
    /// mean the same thing (the callers use both spellings).
    /// </summary>
    public enum LayerGroupToken
    {
        /// <summary>Data layers of a top physical layer.</summary>
        TOP, Top,
        /// <summary>Data layers of a bottom physical layer.</summary>
        BOT, Bottom,
        /// <summary>Data layers of an inner physical layer.</summary>
        INNER,
        /// <summary>Copper: data layers of a signal physical layer.</summary>
        CIRCUIT, Metal,
        SOLDER_MASK, Solder,
        /// <summary>Parts (BOM): data layers of a parts physical layer, and any layer holding parts.</summary>
        DEVICE, Parts,
        PASTE,
        SILK_SCREEN,
        /// <summary>Hole/rout layers, and unassigned layers with a drill rack.</summary>
        DRILL_DATA, LG_DRILL,
        /// <summary>Layers whose edit status is EDIT.</summary>
        EDITABLE,
        FIXTURE,
        BOARD_ASSEMBLY,
        BOARD_FABRICATION,
        BOARD_MISC,
        BOARD_OUTLINE,
        /// <summary>Every layer of the job.</summary>
        BOARD_SELECT,
        /// <summary>Data layers of a physical layer of unknown kind.</summary>
        BOARD_UNKNOWN,
        /// <summary>Side 1 of the board: the top.</summary>
        TokSide1,
        /// <summary>Editable parts layers.</summary>
        TokEditableBOM,
        /// <summary>The board's layers: the data layers of the physical layers.</summary>
        lgBOARD,
        /// <summary>Leaves no layer out (tagged items are left out of the data, not layers).</summary>
        lgREMOVE_TAGGED_ITEMS,
        lgTOPPART,
        lgBOTPART,
        /// <summary>Layers that hold lines and pads: every layer of the job.</summary>
        lgLINEPAD,
        /// <summary>Marking (silkscreen) layers.</summary>
        lgSH_MARK,
    }

    /// <summary>
    /// Builds a layer group from tokens: ToStringAND gives the group text of the layers every token
    /// names (their ids, comma-separated; "" when none). The text is worked out when it is asked
    /// for, on the layers of the job at that time.
    /// </summary>
    public class LayerGroupTokenBuilder
    {
        private readonly List<LayerGroupToken> m_tokens = new List<LayerGroupToken>();

        public LayerGroupTokenBuilder()
        {
        }

        public LayerGroupTokenBuilder(LayerGroupToken token)
        {
            m_tokens.Add(token);
        }

        public void Clear()
        {
            m_tokens.Clear();
        }

        public LayerGroupTokenBuilder Add(LayerGroupToken token)
        {
            m_tokens.Add(token);
            return this;
        }

        public LayerGroupTokenBuilder AddRange(LayerGroupToken[] tokens)
        {
            m_tokens.AddRange(tokens);
            return this;
        }

        /// <summary>The layers every token names (no token: every layer).</summary>
        public string ToStringAND()
        {
            return GroupText(AllLayers().Where(l => m_tokens.All(t => Is(l, t))));
        }

        /// <summary>The layers any token names.</summary>
        public string ToStringOR()
        {
            return GroupText(AllLayers().Where(l => m_tokens.Any(t => Is(l, t))));
        }

        public static ELayerGroup NewLayerGroupAND(params LayerGroupToken[] tokens)
        {
            return new ELayerGroup(new LayerGroupTokenBuilder().AddRange(tokens).ToStringAND());
        }

        public static ELayerGroup NewLayerGroupOR(params LayerGroupToken[] tokens)
        {
            return new ELayerGroup(new LayerGroupTokenBuilder().AddRange(tokens).ToStringOR());
        }

        public static ELayerGroup NewLayerGroup(LayerGroupToken token)
        {
            return NewLayerGroupAND(token);
        }

        public static ELayerGroup NewLayerGroupEditable()
        {
            return NewLayerGroupAND(LayerGroupToken.EDITABLE);
        }

        /// <summary>The layers that are not hidden (view or edit).</summary>
        public static ELayerGroup NewLayerGroupVisible()
        {
            return new ELayerGroup(GroupText(AllLayers().Where(l => !l.IsHidden())));
        }

        public static ELayerGroup AllLayersGroup()
        {
            return new ELayerGroup(GroupText(AllLayers()));
        }

        /// <summary>The layers whose name holds sText (any case).</summary>
        public static ELayerGroup LayersWithNameCopyOf(string sText)
        {
            return new ELayerGroup(GroupText(AllLayers().Where(l => (l.Name ?? "").IndexOf(sText, StringComparison.OrdinalIgnoreCase) >= 0)));
        }

        /// <summary>The unassigned layers that are not drill/rout layers.</summary>
        public static ELayerGroup GetUnassignedLayerOther()
        {
            return new ELayerGroup(GroupText(new ELayerGroup("U.*").GetLayerGroupEnumerator().Where(l => !l.IsHoleRoutLayer())));
        }

        public static ELayerGroup GetHoleRoutLayers()
        {
            return new ELayerGroup("H.*");
        }

        internal static IEnumerable<EDatalayer> AllLayers()
        {
            return new ELayerGroup("all").GetLayerGroupEnumerator();
        }

        internal static string GroupText(IEnumerable<EDatalayer> layers)
        {
            return string.Join(",", layers.Select(l => l.LayerID));
        }

        private static bool Is(EDatalayer l, LayerGroupToken token)
        {
            EPhysicalLayer phys = GCExtensions.GetPhysicalLayer(l);
            GCB_PHYSLAYER_SIDE side = phys != null ? phys.Side : GCB_PHYSLAYER_SIDE.NONE;
            GCB_PHYSLAYER_TYPE type = phys != null ? phys.LayerType : (GCB_PHYSLAYER_TYPE)(-1);
            switch (token)
            {
                case LayerGroupToken.TOP:
                case LayerGroupToken.Top:
                case LayerGroupToken.TokSide1:
                    return side == GCB_PHYSLAYER_SIDE.TOP;
                case LayerGroupToken.BOT:
                case LayerGroupToken.Bottom:
                    return side == GCB_PHYSLAYER_SIDE.BOTTOM;
                case LayerGroupToken.INNER:
                    return side == GCB_PHYSLAYER_SIDE.INNER;
                case LayerGroupToken.CIRCUIT:
                case LayerGroupToken.Metal:
                    return type == GCB_PHYSLAYER_TYPE.SIGNAL;
                case LayerGroupToken.SOLDER_MASK:
                case LayerGroupToken.Solder:
                    return type == GCB_PHYSLAYER_TYPE.SOLDERMASK;
                case LayerGroupToken.DEVICE:
                case LayerGroupToken.Parts:
                    return type == GCB_PHYSLAYER_TYPE.PARTS || l.IsPartLayer();
                case LayerGroupToken.PASTE:
                    return type == GCB_PHYSLAYER_TYPE.SOLDERPASTE;
                case LayerGroupToken.SILK_SCREEN:
                case LayerGroupToken.lgSH_MARK:
                    return type == GCB_PHYSLAYER_TYPE.SILKSCREEN;
                case LayerGroupToken.DRILL_DATA:
                case LayerGroupToken.LG_DRILL:
                    return l.IsHoleRoutLayer();
                case LayerGroupToken.EDITABLE:
                    return l.EditStatus == GCB_LAYER_EDIT_STATUS.EDIT;
                case LayerGroupToken.FIXTURE:
                    return type == GCB_PHYSLAYER_TYPE.FIXTURE;
                case LayerGroupToken.BOARD_ASSEMBLY:
                    return type == GCB_PHYSLAYER_TYPE.ASSMDRAWING || type == GCB_PHYSLAYER_TYPE.ASSY_DOC;
                case LayerGroupToken.BOARD_FABRICATION:
                    return type == GCB_PHYSLAYER_TYPE.FABDRAWING;
                case LayerGroupToken.BOARD_MISC:
                    return type == GCB_PHYSLAYER_TYPE.MISC_DRAWING || type == GCB_PHYSLAYER_TYPE.OTHER;
                case LayerGroupToken.BOARD_OUTLINE:
                    return type == GCB_PHYSLAYER_TYPE.OUTLINE;
                case LayerGroupToken.BOARD_UNKNOWN:
                    return type == GCB_PHYSLAYER_TYPE.UNKNOWN;
                case LayerGroupToken.TokEditableBOM:
                    return Is(l, LayerGroupToken.EDITABLE) && Is(l, LayerGroupToken.Parts);
                case LayerGroupToken.lgBOARD:
                    return phys != null;
                case LayerGroupToken.lgTOPPART:
                    return Is(l, LayerGroupToken.Parts) && Is(l, LayerGroupToken.TOP);
                case LayerGroupToken.lgBOTPART:
                    return Is(l, LayerGroupToken.Parts) && Is(l, LayerGroupToken.BOT);
                default: // BOARD_SELECT, lgREMOVE_TAGGED_ITEMS, lgLINEPAD
                    return true;
            }
        }
    }
}
