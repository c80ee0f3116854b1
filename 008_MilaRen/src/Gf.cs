/*
 * Exposes Module1 calls as static members that read and write application settings, count marked
 * items, find an empty layer, set the edit window and drive view commands. Raw integer status
 * codes are turned into PI_ERR values, and PI_ERR values into their names, for message boxes.
 * Almost every member first gets a handle from Module1.flu() and passes it to another Module1
 * function, so the class keeps no state of its own. Status integers go through PlugInErrVal, and
 * RetrieveErrString uses the same shifted table to give text. The marked-count properties all
 * branch on the gkw value that GCBEditMode exposes.
 */
using GCApp;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace MilaRen
{
    /// <summary>
    /// The class is abstract and has only static members, so it is never instantiated and is used
    /// only through its type name.
    /// </summary>
    public abstract class Gf
    {
        /// <summary>
        /// Shows the given text unchanged in a message box with the fixed caption "Error Message".
        /// </summary>
        internal static unsafe void DisplayPIErrMsg(string sMsg)
        {
            MessageBox.Show(sMsg, "Error Message");
        }

        /// <summary>
        /// Takes a raw integer status code, maps it to PI_ERR with PlugInErrVal, and shows the name
        /// from RetrieveErrString. For example, 12 becomes LAYER_RANGE and that text is displayed.
        /// </summary>
        internal static void DisplayPIErrMsg(int nErrVal)
        {
             MessageBox.Show(RetrieveErrString(PlugInErrVal(nErrVal)), "Error Message");
        }

        /// <summary>
        /// Builds a fresh EDatalayer, assigns the group text and returns whatever LayerID reads
        /// afterwards. The method does no parsing or validation of its own, so empty or malformed
        /// text is handled only by EDatalayer.
        /// </summary>
        internal static unsafe int GetLyrNumFromSingleLyrGroup(string sLyrGrpSingleLyr)
        {
            EDatalayer layer = new EDatalayer();
            layer.LayerGroupText = sLyrGrpSingleLyr;
            return layer.LayerID;
        }


        /// <summary>
        /// Raw status codes are offset by one from the case labels, so the switch matches on
        /// nErrVal + 1. For example, raw -1 matches case 0 and gives BAD_COLOR_INDEX, raw 0 gives
        /// UNDEFINE, and raw 1 gives OK.
        /// </summary>
        internal static unsafe PI_ERR PlugInErrVal(int nErrVal)
        {
          // Adding one to int.MaxValue wraps to int.MinValue in an unchecked context, which falls
          // to the default case.
          switch (nErrVal + 1)
          {
            // Case 0 is reachable only from raw code -1, the one negative code that has its own
            // meaning.
            case 0:
              return PI_ERR.BAD_COLOR_INDEX;
            case 1:
              return PI_ERR.UNDEFINE;
            case 2:
              return PI_ERR.OK;
            case 3:
              return PI_ERR.MEM;
            case 4:
              return PI_ERR.USER_CANCEL;
            case 5:
              return PI_ERR.FEATURE_NOT_ENABLED;
            case 6:
              return PI_ERR.UNITS_RANGE;
            case 13:
              return PI_ERR.LAYER_RANGE;
            case 26:
              return PI_ERR.LAYER_USES_ALIST;
            case 29:
              return PI_ERR.LAYER_BAD_EDIT_STATUS;
            case 32:
              return PI_ERR.RACK_RANGE;
            case 33:
              return PI_ERR.RACK_NO_EXIST;
            case 39:
              return PI_ERR.RACK_SAVE;
            case 44:
              return PI_ERR.APER_BAD_TYPE;
            case 45:
              return PI_ERR.ALIST_RANGE;
            case 46:
              return PI_ERR.ALIST_NO_EXIST;
            case 47:
              return PI_ERR.APER_NUM_RANGE;
            case 52:
              return PI_ERR.TOOL_IN_USE;
            case 63:
              return PI_ERR.UNDO_LAST_EDIT;
            case 64:
              return PI_ERR.NOTHING_MARKED;
            case 66:
              return PI_ERR.INSERT_BUFFER_EMPTY;
            case 67:
              return PI_ERR.INSERT_BUFFER_MEM;
            case 71:
              return PI_ERR.ACSP_TEMPLATE_RANGE;
            case 72:
              return PI_ERR.NO_PASTE_LAYER;
            case 73:
              return PI_ERR.NO_MASK_LAYER;
            case 75:
              return PI_ERR.DRAW_STYLE_RANGE;
            case 85:
              return PI_ERR.NO_LYRDATA;
            case 86:
              return PI_ERR.NO_NETLIST;
            case 87:
              return PI_ERR.BAD_LAYER_GROUP;
            case 92:
              return PI_ERR.FILE_OPEN_WRITE_FAILED;
            case 93:
              return PI_ERR.FILE_OPEN_FAILED;
            case 95:
              return PI_ERR.LAYER_LIST_FULL;
            case 97:
              return PI_ERR.ONLY_VALID_FOR_EDIT_LAYERS_MODE;
            case 98:
              return PI_ERR.INVALID_FOR_EDIT_LAYERS_MODE;
            case 101:
              return PI_ERR.NON_ORTHOGONAL_ROTATION;
            case 102:
              return PI_ERR.CANNOT_REMOVE_ONLY_TOOL;
            case 103:
              return PI_ERR.TOOL_LIST_FULL;
            case 105:
              return PI_ERR.FILE_WRITE_FAILED;
            case 108:
              return PI_ERR.APER_NOT_WRITABLE_CUSTOM;
            case 109:
              return PI_ERR.NEG_ARG;
            case 110:
              return PI_ERR.TRANS_TOO_LARGE;
            case 111:
              return PI_ERR.DIST_RANGE;
            case 114:
              return PI_ERR.FILE_NAME_LEN;
            case 118:
              return PI_ERR.NETLIST_LINEARIZE_RANGE;
            case 122:
              return PI_ERR.LAYER_LOADED;
            case 123:
              return PI_ERR.FILE_EXISTS;
            case 124:
              return PI_ERR.ACTION_RANGE;
            case 125:
              return PI_ERR.PART_NOT_FOUND;
            case 127:
              return PI_ERR.DATA_NOT_SAVED;
            case 128:
              return PI_ERR.MERGE_TECHNIQUE_RANGE;
            case 129:
              return PI_ERR.INVALID_ARG;
            case 132:
              return PI_ERR.TOO_FEW_TOOLS;
            case 134:
              return PI_ERR.APER_NOT_IN_LIST;
            case 146:
              return PI_ERR.LIST_BEFORE_FIRST;
            case 147:
              return PI_ERR.LIST_PAST_LAST;
            case 151:
              return PI_ERR.ROTATE_RANGE;
            case 156:
              return PI_ERR.OVERLAP_PERCENT_RANGE;
            case 158:
              return PI_ERR.INVALID_FOR_EDIT_TRACES_MODE;
            case 161:
              return PI_ERR.LOAD_DATA_EXISTS;
            case 162:
              return PI_ERR.SYNTAX;
            case 165:
              return PI_ERR.ZSUPP_RANGE;
            case 166:
              return PI_ERR.CHARSET_RANGE;
            case 167:
              return PI_ERR.USER_STOP;
            case 169:
              return PI_ERR.NETLIST_PTH_OPTIONS_RANGE;
            case 171:
              return PI_ERR.NETLIST_RANGE;
            case 173:
              return PI_ERR.NO_PDF;
            case 175:
              return PI_ERR.BAD_OBJECT;
            case 180:
              return PI_ERR.FIRE_ADDRESS_RANGE;
            case 181:
              return PI_ERR.POLARITY_RANGE;
            case 182:
              return PI_ERR.FIRE_SCAN_RANGE;
            case 183:
              return PI_ERR.FILM_SIZE_RANGE;
            case 184:
              return PI_ERR.NET_ID_RANGE;
            case 185:
              return PI_ERR.ADJ_NET_ID_RANGE;
            case 187:
              return PI_ERR.PART_PIN_RANGE;
            case 188:
              return PI_ERR.PHYSICAL_LAYER_RANGE;
            case 189:
              return PI_ERR.NETLIST_TEST_POINT_STRAT_RANGE;
            case 190:
              return PI_ERR.NETLIST_LOOP_TEST_POINT_STRAT_RANGE;
            case 192:
              return PI_ERR.FILL_TYPE_RANGE;
            case 193:
              return PI_ERR.FILL_OUTLINES_RANGE;
            case 195:
              return PI_ERR.PERCENT_RANGE;
            case 197:
              return PI_ERR.INVALID_LIST;
            case 201:
              return PI_ERR.MULTIPLE_APERTURE_LISTS;
            case 203:
              return PI_ERR.CAPLIST_NO_VALUE;
            case 205:
              return PI_ERR.SORT_ARG;
            case 206:
              return PI_ERR.SORT_TYPE_RANGE;
            case 207:
              return PI_ERR.SORT_DIR_RANGE;
            case 208:
              return PI_ERR.NO_PHYSICAL_LAYERS;
            case 210:
              return PI_ERR.BAD_PRTOPT;
            case 211:
              return PI_ERR.BAD_PRTFORMAT;
            case 212:
              return PI_ERR.BAD_PRTHDR;
            case 215:
              return PI_ERR.DCODE_NUM_RANGE;
            case 218:
              return PI_ERR.LAYER_GROUP_SYNTAX;
            case 224:
              return PI_ERR.ARG_MUST_BE_POSITIVE;
            case 225:
              return PI_ERR.FONT_RANGE;
            case 226:
              return PI_ERR.CANNOT_USE_PART_DATA;
            case 227:
              return PI_ERR.CANNOT_USE_PROBE_DATA;
            case 236:
              return PI_ERR.MARKED_PADS_NOT_IDENTICAL;
            case 237:
              return PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_HOMEPLATE;
            case 239:
              return PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_C_PADS;
            case 240:
              return PI_ERR.C_PAD_PATTERN_NOT_DEFINED;
            case 243:
              return PI_ERR.SERP_AXIS_RANGE;
            case 248:
              return PI_ERR.HEEL_TOE_EDITS_PATTERN_NOT_DEFINED;
            case 249:
              return PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_HEEL_TOE_EDITS;
            case 250:
              return PI_ERR.DUPE_DCODE;
            case 252:
              return PI_ERR.INVALID_SHAPE;
            case 253:
              return PI_ERR.CAP_FILE_NOT_FOUND;
            case 254:
              return PI_ERR.MARK_DATA_ON_MULTI_LAYERS;
            case 256:
              return PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_ROUNDIE_APER;
            case 257:
              return PI_ERR.ROUNDIE_APER_NOT_DEFINED;
            case 258:
              return PI_ERR.HOMEPLATE_PATTERN_NOT_DEFINED;
            case 259:
              return PI_ERR.MORE_THAN_ONE_PAD_MARKED;
            // Any code that is not listed, including gaps such as raw 6 through 11, is reported as
            // UNDEFINE rather than throwing.
            default:
              return PI_ERR.UNDEFINE;
          }
        }
        /// <summary>
        /// Returns the member name as a literal string rather than calling ToString on the enum.
        /// For DisplayPIErrMsg to show the name that PlugInErrVal picked, each PI_ERR member's
        /// numeric value must equal the raw code it was mapped from.
        /// </summary>
        public static unsafe string RetrieveErrString(PI_ERR nErrVal)
        {
          // The cast to int plus one mirrors the offset in PlugInErrVal, so both switches share
          // the same case labels. An enum value outside the listed labels yields "UNDEFINE".
          switch ((int) nErrVal + 1)
          {
            case 0:
              return "BAD_COLOR_INDEX";
            case 1:
              return "UNDEFINE";
            case 2:
              return "OK";
            case 3:
              return "MEM";
            case 4:
              return "USER_CANCEL";
            case 5:
              return "FEATURE_NOT_ENABLED";
            case 6:
              return "UNITS_RANGE";
            case 13:
              return "LAYER_RANGE";
            case 26:
              return "LAYER_USES_ALIST";
            case 29:
              return "LAYER_BAD_EDIT_STATUS";
            case 32:
              return "RACK_RANGE";
            case 33:
              return "RACK_NO_EXIST";
            case 39:
              return "RACK_SAVE";
            case 44:
              return "APER_BAD_TYPE";
            case 45:
              return "ALIST_RANGE";
            case 46:
              return "ALIST_NO_EXIST";
            case 47:
              return "APER_NUM_RANGE";
            case 52:
              return "TOOL_IN_USE";
            case 63:
              return "UNDO_LAST_EDIT";
            case 64:
              return "NOTHING_MARKED";
            case 66:
              return "INSERT_BUFFER_EMPTY";
            case 67:
              return "INSERT_BUFFER_MEM";
            case 71:
              return "ACSP_TEMPLATE_RANGE";
            case 72:
              return "NO_PASTE_LAYER";
            case 73:
              return "NO_MASK_LAYER";
            case 75:
              return "DRAW_STYLE_RANGE";
            case 85:
              return "NO_LYRDATA";
            case 86:
              return "NO_NETLIST";
            case 87:
              return "BAD_LAYER_GROUP";
            case 92:
              return "FILE_OPEN_WRITE_FAILED";
            case 93:
              return "FILE_OPEN_FAILED";
            case 95:
              return "LAYER_LIST_FULL";
            case 97:
              return "ONLY_VALID_FOR_EDIT_LAYERS_MODE";
            case 98:
              return "INVALID_FOR_EDIT_LAYERS_MODE";
            case 101:
              return "NON_ORTHOGONAL_ROTATION";
            case 102:
              return "CANNOT_REMOVE_ONLY_TOOL";
            case 103:
              return "TOOL_LIST_FULL";
            case 105:
              return "FILE_WRITE_FAILED";
            case 108:
              return "APER_NOT_WRITABLE_CUSTOM";
            case 109:
              return "NEG_ARG";
            case 110:
              return "TRANS_TOO_LARGE";
            case 111:
              return "DIST_RANGE";
            case 114:
              return "FILE_NAME_LEN";
            case 118:
              return "NETLIST_LINEARIZE_RANGE";
            case 122:
              return "LAYER_LOADED";
            case 123:
              return "FILE_EXISTS";
            case 124:
              return "ACTION_RANGE";
            case 125:
              return "PART_NOT_FOUND";
            case 127:
              return "DATA_NOT_SAVED";
            case 128:
              return "MERGE_TECHNIQUE_RANGE";
            case 129:
              return "INVALID_ARG";
            case 132:
              return "TOO_FEW_TOOLS";
            case 134:
              return "APER_NOT_IN_LIST";
            case 146:
              return "LIST_BEFORE_FIRST";
            case 147:
              return "LIST_PAST_LAST";
            case 151:
              return "ROTATE_RANGE";
            case 156:
              return "OVERLAP_PERCENT_RANGE";
            case 158:
              return "INVALID_FOR_EDIT_TRACES_MODE";
            case 161:
              return "LOAD_DATA_EXISTS";
            case 162:
              return "SYNTAX";
            case 165:
              return "ZSUPP_RANGE";
            case 166:
              return "CHARSET_RANGE";
            case 167:
              return "USER_STOP";
            case 169:
              return "NETLIST_PTH_OPTIONS_RANGE";
            case 171:
              return "NETLIST_RANGE";
            case 173:
              return "NO_PDF";
            case 175:
              return "BAD_OBJECT";
            case 180:
              return "FIRE_ADDRESS_RANGE";
            case 181:
              return "POLARITY_RANGE";
            case 182:
              return "FIRE_SCAN_RANGE";
            case 183:
              return "FILM_SIZE_RANGE";
            case 184:
              return "NET_ID_RANGE";
            case 185:
              return "ADJ_NET_ID_RANGE";
            case 187:
              return "PART_PIN_RANGE";
            case 188:
              return "PHYSICAL_LAYER_RANGE";
            case 189:
              return "NETLIST_TEST_POINT_STRAT_RANGE";
            case 190:
              return "NETLIST_LOOP_TEST_POINT_STRAT_RANGE";
            case 192:
              return "FILL_TYPE_RANGE";
            case 193:
              return "FILL_OUTLINES_RANGE";
            case 195:
              return "PERCENT_RANGE";
            case 197:
              return "INVALID_LIST";
            case 201:
              return "MULTIPLE_APERTURE_LISTS";
            case 203:
              return "CAPLIST_NO_VALUE";
            case 205:
              return "SORT_ARG";
            case 206:
              return "SORT_TYPE_RANGE";
            case 207:
              return "SORT_DIR_RANGE";
            case 208:
              return "NO_PHYSICAL_LAYERS";
            case 210:
              return "BAD_PRTOPT";
            case 211:
              return "BAD_PRTFORMAT";
            case 212:
              return "BAD_PRTHDR";
            case 215:
              return "DCODE_NUM_RANGE";
            case 218:
              return "LAYER_GROUP_SYNTAX";
            case 224:
              return "ARG_MUST_BE_POSITIVE";
            case 225:
              return "FONT_RANGE";
            case 226:
              return "CANNOT_USE_PART_DATA";
            case 227:
              return "CANNOT_USE_PROBE_DATA";
            case 236:
              return "MARKED_PADS_NOT_IDENTICAL";
            case 237:
              return "MARKED_DATA_NOT_SUITABLE_FOR_HOMEPLATE";
            case 239:
              return "MARKED_DATA_NOT_SUITABLE_FOR_C_PADS";
            case 240:
              return "C_PAD_PATTERN_NOT_DEFINED";
            case 243:
              return "SERP_AXIS_RANGE";
            case 248:
              return "HEEL_TOE_EDITS_PATTERN_NOT_DEFINED";
            case 249:
              return "MARKED_DATA_NOT_SUITABLE_FOR_HEEL_TOE_EDITS";
            case 250:
              return "DUPE_DCODE";
            case 252:
              return "INVALID_SHAPE";
            case 253:
              return "CAP_FILE_NOT_FOUND";
            case 254:
              return "MARK_DATA_ON_MULTI_LAYERS";
            case 256:
              return "MARKED_DATA_NOT_SUITABLE_FOR_ROUNDIE_APER";
            case 257:
              return "ROUNDIE_APER_NOT_DEFINED";
            case 258:
              return "HOMEPLATE_PATTERN_NOT_DEFINED";
            case 259:
              return "MORE_THAN_ONE_PAD_MARKED";
            default:
              return "UNDEFINE";
          }
        }

        /// <summary>
        /// Reads through her and writes through hes, both on the flu() handle. True is written as 1
        /// and false as 0.
        /// </summary>
        public static unsafe bool GCBCursorToGrid
        {
            // Only a result of exactly 1 reads as true; any other nonzero value reads as false.
            get => Module1.her(Module1.flu()) == 1;
            set => Module1.hes(Module1.flu(), value ? 1 : 0);
        }



        /// <summary>
        /// The getter casts the gkw result straight to GCB_EDIT_MODE, and the setter passes the
        /// enum to heo as uint. The marked-count properties below branch on this same gkw value.
        /// </summary>
        public static unsafe GCB_EDIT_MODE GCBEditMode
        {
            get => (GCB_EDIT_MODE) Module1.gkw(Module1.flu());
            set => Module1.heo(Module1.flu(), (uint) value);
        }


        /// <summary>
        /// The total depends on the mode reported by gkw. In mode 3 it is hba alone; in any other
        /// mode it is hbb plus haz.
        /// </summary>
        public static unsafe int GCBNumMarked
        {
            get
            {
                // In mode 2 the sum equals GCBNumMarkedTraces plus GCBNumMarkedPartsAndPads. In
                // modes 0 and 1 it still adds both counters, even though one of those properties
                // reports 0 in that mode.
                return Module1.gkw(Module1.flu()) != 3 ? Module1.hbb(Module1.flu()) + Module1.haz(Module1.flu()) : Module1.hba(Module1.flu());
            }
        }

        /// <summary>
        /// Returns hba only when gkw reports mode 3, and 0 in every other mode.
        /// </summary>
        public static unsafe int GCBNumMarkedLayers
        {
            get
            {
                return Module1.gkw(Module1.flu()) != 3 ? 0 : Module1.hba(Module1.flu());
            }
        }

        /// <summary>
        /// Returns haz only in modes 0 and 2, and 0 for every other gkw value.
        /// </summary>
        public static unsafe int GCBNumMarkedPartsAndPads
        {
            get
            {
                switch (Module1.gkw(Module1.flu()))
                {
                    case 0:
                    case 2:
                        return Module1.haz(Module1.flu());
                    default:
                        return 0;
                }
            }
        }

        /// <summary>
        /// Returns hbb only in modes 1 and 2, and 0 for every other gkw value.
        /// </summary>
        public static unsafe int GCBNumMarkedTraces
        {
            get
            {
                switch (Module1.gkw(Module1.flu()))
                {
                    case 1:
                    case 2:
                        return Module1.hbb(Module1.flu());
                    default:
                        return 0;
                }
            }
        }


        /// <summary>
        /// A plain round trip of the unit value: haq reads it and hen writes it, with the enum cast
        /// to uint on the way in.
        /// </summary>
        public static unsafe GCB_UNITS JobUnit
        {
            get => (GCB_UNITS) Module1.haq(Module1.flu());
            set => Module1.hen(Module1.flu(), (uint) value);
        }

        /// <summary>
        /// Passes the save option to gcb_new_job as a short and translates the raw result through
        /// PlugInErrVal, so raw 1 comes back as PI_ERR.OK.
        /// </summary>
        public static unsafe PI_ERR NewJob(GCB_SAVE_FILE_OPTION eSaveOption)
        {
            return PlugInErrVal(Module1.gcb_new_job(Module1.flu(), (short) eSaveOption));
        }

        /// <summary>
        /// Scans layer slots 0 through 1535 in order and returns an EDatalayer whose LayerID is the
        /// first slot accepted by the check. If no slot is found it shows a message box and returns
        /// the layer without setting LayerID.
        /// </summary>
        public static unsafe EDatalayer RetrieveAnEmptyLayer()
        {
            int nEmptyLayer = -1;
            // The scan stops at the first match, so the lowest qualifying index is always the one
            // chosen.
            for (int i = 0; i < 1536; i++)
            {
                // For index i, the check calls ggx with the handle and i, then passes that result
                // to gkq; any nonzero result accepts the slot.
                if (Module1.gkq(Module1.ggx(Module1.flu(), (uint) i)) != 0)
                {
                    nEmptyLayer = i;
                    break;
                }
            }
            EDatalayer layer = new EDatalayer();
            // nEmptyLayer stays -1 only when all 1536 checks returned 0.
            if (nEmptyLayer >= 0)
            {
                layer.LayerID = nEmptyLayer;
            }
            else
            {
                MessageBox.Show("Error: no more emptylayer available");
            }
            // The caller gets an object even on failure, so the error is visible only through the
            // message box, not through a null or an exception.
            return layer;
        }

        /// <summary>
        /// Takes the Value of each of the four distances and validates each one with haw.
        /// EEditWindow.Set is called only when all four checks return 0; otherwise nothing is set.
        /// </summary>
        public static unsafe PI_ERR SetEditWindow(EDistance eXMin, EDistance eYMin, EDistance eXMax, EDistance eYMax)
        {
            double xMin = eXMin.Value;
            double yMin = eYMin.Value;
            double xMax = eXMax.Value;
            double yMax = eYMax.Value;
            // Raw 1 maps to PI_ERR.OK through PlugInErrVal, which is the result when all four
            // values pass.
            int nErr = 1;
            // The && chain short-circuits, so after the first nonzero haw result the remaining
            // coordinates are not checked. Raw 110 becomes case 111 in PlugInErrVal, which gives
            // DIST_RANGE.
            if (Module1.haw(Module1.flu(), xMin) == 0 && Module1.haw(Module1.flu(), yMin) == 0 && (Module1.haw(Module1.flu(), xMax) == 0 && Module1.haw(Module1.flu(), yMax) == 0))
                EEditWindow.Set(xMin, yMin, xMax, yMax);
            else
                nErr = 110;
            // This method does not compare minimum against maximum; only the per-value haw checks
            // decide the result.
            return PlugInErrVal(nErr);
        }

        /// <summary>
        /// Native 1 maps to OK, returned when the edit is undone; native 62 maps to UNDO_LAST_EDIT,
        /// which is returned when the availability check reports 0 and nothing is undone.
        /// </summary>
        public static unsafe PI_ERR UndoLastEdit()
        {
            int nErr = 1;
            if (Module1.hav(Module1.flu()) == 0)
                nErr = 62;
            else
                Module1.heq(Module1.flu());
            return PlugInErrVal(nErr);
        }

        /// <summary>
        /// Calls the same hfk entry point as ZoomExtents, so the two methods have identical effect.
        /// </summary>
        public static void UnZoom()
        {
            Module1.hfk();
        }

        public static void ViewBottomSide()
        {
            Module1.hfn();
        }

        /// <summary>
        /// Reads a value with hau and feeds it straight back to hep on the same handle, so the
        /// value set is whatever hau reports at that moment.
        /// </summary>
        public static unsafe void ZeroRelative()
        {
            // The handle is requested twice here, once for each call.
            Module1.hep(Module1.flu(), Module1.hau(Module1.flu()));
        }

        public static void ZoomExtents()
        {
            Module1.hfk();
        }

        public static void ZoomOut()
        {
            Module1.hfm();
        }

        /// <summary>
        /// Converts the flag to 1 or 0 for ham. The U1 marshaling attribute matters only for
        /// interop callers that pass the bool as a single byte.
        /// </summary>
        public static unsafe void SetDoNotUpdateView([MarshalAs(UnmanagedType.U1)] bool bYes)
        {
            Module1.ham(Module1.flu(), bYes ? 1 : 0);
        }

        public static unsafe bool GetIsDoNotUpdateView()
        {
            // Any nonzero han result reads as true, unlike GCBCursorToGrid, which needs exactly 1.
            return Module1.han(Module1.flu()) != 0;
        }

        /// <summary>
        /// Issues three redisplay calls in a fixed order, hev, then heu, then het, each with the
        /// flu() handle.
        /// </summary>
        public static unsafe void RedisplayAllDataWindows()
        {
            Module1.hev(Module1.flu());
            Module1.heu(Module1.flu());
            Module1.het(Module1.flu());
        }

        public static void RedisplayGraphicsWindow()
        {
            Module1.hfj();
        }

        /// <summary>
        /// Calls hfo with no handle argument, like the zoom and view methods above.
        /// </summary>
        public static void CopyGraphicalWindowToClipboard()
        {
            Module1.hfo();
        }
    }
}
