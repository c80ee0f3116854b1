using System;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace WeldeNor
{
    public abstract partial class Gf
    {
        #region [--Global Function--]

        internal static void DisplayPIErrMsg(string sMsg)
        {
            MessageBox.Show(sMsg, "Error Message");
        }
        /// <summary>
        /// This converts the raw code through PlugInErrVal first, so an unknown code is shown as
        /// "UNDEFINE" rather than as its number.
        /// </summary>
        internal static void DisplayPIErrMsg(int nErrVal)
        {
            MessageBox.Show(Gf.RetrieveErrString(Gf.PlugInErrVal(nErrVal)), "Error Message");
        }


        /// <summary>
        /// The layer ID is derived by assigning the group text to a fresh EDatalayer and reading
        /// LayerID back. The text should name a single layer for the result to be one ID.
        /// </summary>
        internal static int GetLyrNumFromSingleLyrGroup(string sLyrGrpSingleLyr)
        {
            EDatalayer eLyr = new EDatalayer();
            eLyr.LayerGroupText = sLyrGrpSingleLyr;

            return (eLyr.LayerID);
        }

        /// <summary>
        /// This maps the editor's raw integer codes onto PI_ERR. Gaps in the numbering are
        /// intentional, and any code not listed, such as 6 or 259, falls through to UNDEFINE. That
        /// makes an unknown code indistinguishable from code 0.
        /// </summary>
        internal static PI_ERR PlugInErrVal(int nErrVal)
        {
            switch (nErrVal)
            {
                // -1 is the only negative code mapped here.
                case -1: return PI_ERR.BAD_COLOR_INDEX;
                case 0: return PI_ERR.UNDEFINE;
                case 1: return PI_ERR.OK;
                case 2: return PI_ERR.MEM;
                case 3: return PI_ERR.USER_CANCEL;
                case 4:  return PI_ERR.FEATURE_NOT_ENABLED;
                case 5:  return PI_ERR.UNITS_RANGE;

                case 12: return PI_ERR.LAYER_RANGE;
                case 25: return PI_ERR.LAYER_USES_ALIST;
                case 28: return PI_ERR.LAYER_BAD_EDIT_STATUS;
                case 31: return PI_ERR.RACK_RANGE;
                case 32: return PI_ERR.RACK_NO_EXIST;
                case 38: return PI_ERR.RACK_SAVE;
                case 43: return PI_ERR.APER_BAD_TYPE;
                case 44: return PI_ERR.ALIST_RANGE;
                case 45: return PI_ERR.ALIST_NO_EXIST;
                case 46: return PI_ERR.APER_NUM_RANGE;
                case 51: return PI_ERR.TOOL_IN_USE;
                case 62: return PI_ERR.UNDO_LAST_EDIT;
                case 63: return PI_ERR.NOTHING_MARKED;
                case 65: return PI_ERR.INSERT_BUFFER_EMPTY;
                case 66: return PI_ERR.INSERT_BUFFER_MEM;
                case 70: return PI_ERR.ACSP_TEMPLATE_RANGE;
                case 71: return PI_ERR.NO_PASTE_LAYER;
                case 72: return PI_ERR.NO_MASK_LAYER;
                case 74: return PI_ERR.DRAW_STYLE_RANGE;
                case 84: return PI_ERR.NO_LYRDATA;
                case 85: return PI_ERR.NO_NETLIST;
                case 86: return PI_ERR.BAD_LAYER_GROUP;
                case 91: return PI_ERR.FILE_OPEN_WRITE_FAILED;
                case 92: return PI_ERR.FILE_OPEN_FAILED;
                case 94: return PI_ERR.LAYER_LIST_FULL;
                case 96: return PI_ERR.ONLY_VALID_FOR_EDIT_LAYERS_MODE;
                case 97: return PI_ERR.INVALID_FOR_EDIT_LAYERS_MODE;
                case 100: return PI_ERR.NON_ORTHOGONAL_ROTATION;
                case 101: return PI_ERR.CANNOT_REMOVE_ONLY_TOOL;
                case 102: return PI_ERR.TOOL_LIST_FULL;
                case 104: return PI_ERR.FILE_WRITE_FAILED;
                case 107: return PI_ERR.APER_NOT_WRITABLE_CUSTOM;
                case 108: return PI_ERR.NEG_ARG;
                case 109: return PI_ERR.TRANS_TOO_LARGE;
                case 110: return PI_ERR.DIST_RANGE;
                case 113: return PI_ERR.FILE_NAME_LEN;
                case 117: return PI_ERR.NETLIST_LINEARIZE_RANGE;
                case 121: return PI_ERR.LAYER_LOADED;
                case 122: return PI_ERR.FILE_EXISTS;
                case 123: return PI_ERR.ACTION_RANGE;
                case 124: return PI_ERR.PART_NOT_FOUND;
                case 126: return PI_ERR.DATA_NOT_SAVED;
                case 127: return PI_ERR.MERGE_TECHNIQUE_RANGE;
                case 128: return PI_ERR.INVALID_ARG;
                case 131: return PI_ERR.TOO_FEW_TOOLS;
                case 133: return PI_ERR.APER_NOT_IN_LIST;
                case 145: return PI_ERR.LIST_BEFORE_FIRST;
                case 146: return PI_ERR.LIST_PAST_LAST;
                case 150: return PI_ERR.ROTATE_RANGE;
                case 155: return PI_ERR.OVERLAP_PERCENT_RANGE;
                case 157: return PI_ERR.INVALID_FOR_EDIT_TRACES_MODE;
                case 160: return PI_ERR.LOAD_DATA_EXISTS;
                case 161: return PI_ERR.SYNTAX;
                case 164: return PI_ERR.ZSUPP_RANGE;
                case 165: return PI_ERR.CHARSET_RANGE;
                case 166: return PI_ERR.USER_STOP;
                case 168: return PI_ERR.NETLIST_PTH_OPTIONS_RANGE;
                case 170: return PI_ERR.NETLIST_RANGE;
                case 172: return PI_ERR.NO_PDF;
                case 174: return PI_ERR.BAD_OBJECT;
                case 179: return PI_ERR.FIRE_ADDRESS_RANGE;
                case 180: return PI_ERR.POLARITY_RANGE;
                case 181: return PI_ERR.FIRE_SCAN_RANGE;
                case 182: return PI_ERR.FILM_SIZE_RANGE;
                case 183: return PI_ERR.NET_ID_RANGE;
                case 184: return PI_ERR.ADJ_NET_ID_RANGE;
                case 186: return PI_ERR.PART_PIN_RANGE;
                case 187: return PI_ERR.PHYSICAL_LAYER_RANGE;
                case 188: return PI_ERR.NETLIST_TEST_POINT_STRAT_RANGE;
                case 189: return PI_ERR.NETLIST_LOOP_TEST_POINT_STRAT_RANGE;
                case 191: return PI_ERR.FILL_TYPE_RANGE;
                case 192: return PI_ERR.FILL_OUTLINES_RANGE;
                case 194: return PI_ERR.PERCENT_RANGE;
                case 196: return PI_ERR.INVALID_LIST;
                case 200: return PI_ERR.MULTIPLE_APERTURE_LISTS;
                case 202: return PI_ERR.CAPLIST_NO_VALUE;
                case 204: return PI_ERR.SORT_ARG;
                case 205: return PI_ERR.SORT_TYPE_RANGE;
                case 206: return PI_ERR.SORT_DIR_RANGE;
                case 207: return PI_ERR.NO_PHYSICAL_LAYERS;
                case 209: return PI_ERR.BAD_PRTOPT;
                case 210: return PI_ERR.BAD_PRTFORMAT;
                case 211: return PI_ERR.BAD_PRTHDR;
                case 214: return PI_ERR.DCODE_NUM_RANGE;
                case 217: return PI_ERR.LAYER_GROUP_SYNTAX;
                case 223: return PI_ERR.ARG_MUST_BE_POSITIVE;
                case 224: return PI_ERR.FONT_RANGE;
                case 225: return PI_ERR.CANNOT_USE_PART_DATA;
                case 226: return PI_ERR.CANNOT_USE_PROBE_DATA;
                case 235: return PI_ERR.MARKED_PADS_NOT_IDENTICAL;
                case 236: return PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_HOMEPLATE;
                case 238: return PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_C_PADS;
                case 239: return PI_ERR.C_PAD_PATTERN_NOT_DEFINED;
                case 242: return PI_ERR.SERP_AXIS_RANGE;
                case 247: return PI_ERR.HEEL_TOE_EDITS_PATTERN_NOT_DEFINED;
                case 248: return PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_HEEL_TOE_EDITS;
                case 249: return PI_ERR.DUPE_DCODE;
                case 251: return PI_ERR.INVALID_SHAPE;
                case 252: return PI_ERR.CAP_FILE_NOT_FOUND;
                case 253: return PI_ERR.MARK_DATA_ON_MULTI_LAYERS;
                case 255: return PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_ROUNDIE_APER;
                case 256: return PI_ERR.ROUNDIE_APER_NOT_DEFINED;
                case 257: return PI_ERR.HOMEPLATE_PATTERN_NOT_DEFINED;
                case 258: return PI_ERR.MORE_THAN_ONE_PAD_MARKED;
            }
            // Every unlisted value, including any code the editor adds later, ends up here. A new
            // code needs its own case and a matching entry in RetrieveErrString.
            return PI_ERR.UNDEFINE;
        }
        /// <summary>
        /// This returns the enum member's name as text. Each string must stay identical to its case
        /// label, because messages shown by DisplayPIErrMsg are built from it. Values without a
        /// case give "UNDEFINE".
        /// </summary>
        public static string RetrieveErrString(PI_ERR nErrVal)
        {
            switch (nErrVal)
            {
                case PI_ERR.BAD_COLOR_INDEX: return "BAD_COLOR_INDEX";
                case PI_ERR.UNDEFINE: return "UNDEFINE";
                case PI_ERR.OK: return "OK";
                case PI_ERR.MEM: return "MEM";
                case PI_ERR.USER_CANCEL: return "USER_CANCEL";
                case PI_ERR.FEATURE_NOT_ENABLED: return "FEATURE_NOT_ENABLED";
                case PI_ERR.UNITS_RANGE: return "UNITS_RANGE";

                case PI_ERR.LAYER_RANGE: return "LAYER_RANGE";
                case PI_ERR.LAYER_USES_ALIST: return "LAYER_USES_ALIST";
                case PI_ERR.LAYER_BAD_EDIT_STATUS: return "LAYER_BAD_EDIT_STATUS";
                case PI_ERR.RACK_RANGE: return "RACK_RANGE";
                case PI_ERR.RACK_NO_EXIST: return "RACK_NO_EXIST";
                case PI_ERR.RACK_SAVE: return "RACK_SAVE";
                case PI_ERR.APER_BAD_TYPE: return "APER_BAD_TYPE";
                case PI_ERR.ALIST_RANGE: return "ALIST_RANGE";
                case PI_ERR.ALIST_NO_EXIST: return "ALIST_NO_EXIST";
                case PI_ERR.APER_NUM_RANGE: return "APER_NUM_RANGE";
                case PI_ERR.TOOL_IN_USE: return "TOOL_IN_USE";
                case PI_ERR.UNDO_LAST_EDIT: return "UNDO_LAST_EDIT";
                case PI_ERR.NOTHING_MARKED: return "NOTHING_MARKED";
                case PI_ERR.INSERT_BUFFER_EMPTY: return "INSERT_BUFFER_EMPTY";
                case PI_ERR.INSERT_BUFFER_MEM: return "INSERT_BUFFER_MEM";
                case PI_ERR.ACSP_TEMPLATE_RANGE: return "ACSP_TEMPLATE_RANGE";
                case PI_ERR.NO_PASTE_LAYER: return "NO_PASTE_LAYER";
                case PI_ERR.NO_MASK_LAYER: return "NO_MASK_LAYER";
                case PI_ERR.DRAW_STYLE_RANGE: return "DRAW_STYLE_RANGE";
                case PI_ERR.NO_LYRDATA: return "NO_LYRDATA";
                case PI_ERR.NO_NETLIST: return "NO_NETLIST";
                case PI_ERR.BAD_LAYER_GROUP: return "BAD_LAYER_GROUP";
                case PI_ERR.FILE_OPEN_WRITE_FAILED: return "FILE_OPEN_WRITE_FAILED";
                case PI_ERR.FILE_OPEN_FAILED: return "FILE_OPEN_FAILED";
                case PI_ERR.LAYER_LIST_FULL: return "LAYER_LIST_FULL";
                case PI_ERR.ONLY_VALID_FOR_EDIT_LAYERS_MODE: return "ONLY_VALID_FOR_EDIT_LAYERS_MODE";
                case PI_ERR.INVALID_FOR_EDIT_LAYERS_MODE: return "INVALID_FOR_EDIT_LAYERS_MODE";
                case PI_ERR.NON_ORTHOGONAL_ROTATION: return "NON_ORTHOGONAL_ROTATION";
                case PI_ERR.CANNOT_REMOVE_ONLY_TOOL: return "CANNOT_REMOVE_ONLY_TOOL";
                case PI_ERR.TOOL_LIST_FULL: return "TOOL_LIST_FULL";
                case PI_ERR.FILE_WRITE_FAILED: return "FILE_WRITE_FAILED";
                case PI_ERR.APER_NOT_WRITABLE_CUSTOM: return "APER_NOT_WRITABLE_CUSTOM";
                case PI_ERR.NEG_ARG: return "NEG_ARG";
                case PI_ERR.TRANS_TOO_LARGE: return "TRANS_TOO_LARGE";
                case PI_ERR.DIST_RANGE: return "DIST_RANGE";
                case PI_ERR.FILE_NAME_LEN: return "FILE_NAME_LEN";
                case PI_ERR.NETLIST_LINEARIZE_RANGE: return "NETLIST_LINEARIZE_RANGE";
                case PI_ERR.LAYER_LOADED: return "LAYER_LOADED";
                case PI_ERR.FILE_EXISTS: return "FILE_EXISTS";
                case PI_ERR.ACTION_RANGE: return "ACTION_RANGE";
                case PI_ERR.PART_NOT_FOUND: return "PART_NOT_FOUND";
                case PI_ERR.DATA_NOT_SAVED: return "DATA_NOT_SAVED";
                case PI_ERR.MERGE_TECHNIQUE_RANGE: return "MERGE_TECHNIQUE_RANGE";
                case PI_ERR.INVALID_ARG: return "INVALID_ARG";
                case PI_ERR.TOO_FEW_TOOLS: return "TOO_FEW_TOOLS";
                case PI_ERR.APER_NOT_IN_LIST: return "APER_NOT_IN_LIST";
                case PI_ERR.LIST_BEFORE_FIRST: return "LIST_BEFORE_FIRST";
                case PI_ERR.LIST_PAST_LAST: return "LIST_PAST_LAST";
                case PI_ERR.ROTATE_RANGE: return "ROTATE_RANGE";
                case PI_ERR.OVERLAP_PERCENT_RANGE: return "OVERLAP_PERCENT_RANGE";
                case PI_ERR.INVALID_FOR_EDIT_TRACES_MODE: return "INVALID_FOR_EDIT_TRACES_MODE";
                case PI_ERR.LOAD_DATA_EXISTS: return "LOAD_DATA_EXISTS";
                case PI_ERR.SYNTAX: return "SYNTAX";
                case PI_ERR.ZSUPP_RANGE: return "ZSUPP_RANGE";
                case PI_ERR.CHARSET_RANGE: return "CHARSET_RANGE";
                case PI_ERR.USER_STOP: return "USER_STOP";
                case PI_ERR.NETLIST_PTH_OPTIONS_RANGE: return "NETLIST_PTH_OPTIONS_RANGE";
                case PI_ERR.NETLIST_RANGE: return "NETLIST_RANGE";
                case PI_ERR.NO_PDF: return "NO_PDF";
                case PI_ERR.BAD_OBJECT: return "BAD_OBJECT";
                case PI_ERR.FIRE_ADDRESS_RANGE: return "FIRE_ADDRESS_RANGE";
                case PI_ERR.POLARITY_RANGE: return "POLARITY_RANGE";
                case PI_ERR.FIRE_SCAN_RANGE: return "FIRE_SCAN_RANGE";
                case PI_ERR.FILM_SIZE_RANGE: return "FILM_SIZE_RANGE";
                case PI_ERR.NET_ID_RANGE: return "NET_ID_RANGE";
                case PI_ERR.ADJ_NET_ID_RANGE: return "ADJ_NET_ID_RANGE";
                case PI_ERR.PART_PIN_RANGE: return "PART_PIN_RANGE";
                case PI_ERR.PHYSICAL_LAYER_RANGE: return "PHYSICAL_LAYER_RANGE";
                case PI_ERR.NETLIST_TEST_POINT_STRAT_RANGE: return "NETLIST_TEST_POINT_STRAT_RANGE";
                case PI_ERR.NETLIST_LOOP_TEST_POINT_STRAT_RANGE: return "NETLIST_LOOP_TEST_POINT_STRAT_RANGE";
                case PI_ERR.FILL_TYPE_RANGE: return "FILL_TYPE_RANGE";
                case PI_ERR.FILL_OUTLINES_RANGE: return "FILL_OUTLINES_RANGE";
                case PI_ERR.PERCENT_RANGE: return "PERCENT_RANGE";
                case PI_ERR.INVALID_LIST: return "INVALID_LIST";
                case PI_ERR.MULTIPLE_APERTURE_LISTS: return "MULTIPLE_APERTURE_LISTS";
                case PI_ERR.CAPLIST_NO_VALUE: return "CAPLIST_NO_VALUE";
                case PI_ERR.SORT_ARG: return "SORT_ARG";
                case PI_ERR.SORT_TYPE_RANGE: return "SORT_TYPE_RANGE";
                case PI_ERR.SORT_DIR_RANGE: return "SORT_DIR_RANGE";
                case PI_ERR.NO_PHYSICAL_LAYERS: return "NO_PHYSICAL_LAYERS";
                case PI_ERR.BAD_PRTOPT: return "BAD_PRTOPT";
                case PI_ERR.BAD_PRTFORMAT: return "BAD_PRTFORMAT";
                case PI_ERR.BAD_PRTHDR: return "BAD_PRTHDR";
                case PI_ERR.DCODE_NUM_RANGE: return "DCODE_NUM_RANGE";
                case PI_ERR.LAYER_GROUP_SYNTAX: return "LAYER_GROUP_SYNTAX";
                case PI_ERR.ARG_MUST_BE_POSITIVE: return "ARG_MUST_BE_POSITIVE";
                case PI_ERR.FONT_RANGE: return "FONT_RANGE";
                case PI_ERR.CANNOT_USE_PART_DATA: return "CANNOT_USE_PART_DATA";
                case PI_ERR.CANNOT_USE_PROBE_DATA: return "CANNOT_USE_PROBE_DATA";
                case PI_ERR.MARKED_PADS_NOT_IDENTICAL: return "MARKED_PADS_NOT_IDENTICAL";
                case PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_HOMEPLATE: return "MARKED_DATA_NOT_SUITABLE_FOR_HOMEPLATE";
                case PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_C_PADS: return "MARKED_DATA_NOT_SUITABLE_FOR_C_PADS";
                case PI_ERR.C_PAD_PATTERN_NOT_DEFINED: return "C_PAD_PATTERN_NOT_DEFINED";
                case PI_ERR.SERP_AXIS_RANGE: return "SERP_AXIS_RANGE";
                case PI_ERR.HEEL_TOE_EDITS_PATTERN_NOT_DEFINED: return "HEEL_TOE_EDITS_PATTERN_NOT_DEFINED";
                case PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_HEEL_TOE_EDITS: return "MARKED_DATA_NOT_SUITABLE_FOR_HEEL_TOE_EDITS";
                case PI_ERR.DUPE_DCODE: return "DUPE_DCODE";
                case PI_ERR.INVALID_SHAPE: return "INVALID_SHAPE";
                case PI_ERR.CAP_FILE_NOT_FOUND: return "CAP_FILE_NOT_FOUND";
                case PI_ERR.MARK_DATA_ON_MULTI_LAYERS: return "MARK_DATA_ON_MULTI_LAYERS";
                case PI_ERR.MARKED_DATA_NOT_SUITABLE_FOR_ROUNDIE_APER: return "MARKED_DATA_NOT_SUITABLE_FOR_ROUNDIE_APER";
                case PI_ERR.ROUNDIE_APER_NOT_DEFINED: return "ROUNDIE_APER_NOT_DEFINED";
                case PI_ERR.HOMEPLATE_PATTERN_NOT_DEFINED: return "HOMEPLATE_PATTERN_NOT_DEFINED";
                case PI_ERR.MORE_THAN_ONE_PAD_MARKED: return "MORE_THAN_ONE_PAD_MARKED";
            }
            return "UNDEFINE";
        }
        #endregion

        #region [--Global Variable--]
        /// <summary>
        /// Only a native value of exactly 1 reads as true. Any other value, including 2, reads as
        /// false. Writing stores 1 or 0.
        /// </summary>
        public static bool GCBCursorToGrid { 
            get { return gutl_gcb_gcb_cursor_to_grid_get_val(gutl_gcb_get_my_gcb()) == 1; }
            set { gutl_gcb_gcb_cursor_to_grid_set_val(gutl_gcb_get_my_gcb(), value == true ? 1 : 0); }
        }
        public static GCB_EDIT_MODE GCBEditMode
        {
            // The native value is unsigned. It is cast to int before the enum so the GCB_EDIT_MODE
            // members line up with the numeric modes 0 to 3 tested by the counters below.
            get { return (GCB_EDIT_MODE)(int)gutl_gcb_gcb_edit_mode_get_val(gutl_gcb_get_my_gcb()); }
            // A negative enum value would wrap when cast to uint, so only non-negative
            // GCB_EDIT_MODE values round-trip.
            set { gutl_gcb_gcb_edit_mode_set_val(gutl_gcb_get_my_gcb(), (uint)value); }
        }
        public static int GCBNumMarked
        {
            get
            {
                // Edit mode 3 counts layers instead of traces, parts and pads. Every other mode
                // returns traces plus parts and pads, whatever each of those counts happens to be.
                if (gutl_gcb_gcb_edit_mode_get_val(gutl_gcb_get_my_gcb()) != 3)
                    return (gutl_gcb_GCBNumMarkedTraces(gutl_gcb_get_my_gcb()) + gutl_gcb_GCBNumMarkedPartsAndPads(gutl_gcb_get_my_gcb()));
                else
                    return gutl_gcb_GCBNumMarkedLayers(gutl_gcb_get_my_gcb());
            }
        }
        public static int GCBNumMarkedLayers
        {
            get
            {
                // Layer marks are only reported in edit mode 3. Any other mode reports 0, even if
                // the editor still holds a layer count.
                if (gutl_gcb_gcb_edit_mode_get_val(gutl_gcb_get_my_gcb()) != 3)
                    return 0;
                else
                    return gutl_gcb_GCBNumMarkedLayers(gutl_gcb_get_my_gcb());
            }
        }
        public static int GCBNumMarkedPartsAndPads
        {
            get
            {
                // Parts and pads are only counted in edit modes 0 and 2. Every other mode reports
                // 0.
                switch (gutl_gcb_gcb_edit_mode_get_val(gutl_gcb_get_my_gcb()))
                {
                    case 0:
                    case 2:
                        return gutl_gcb_GCBNumMarkedPartsAndPads(gutl_gcb_get_my_gcb());
                    default:
                        return 0;
                }                    
            }
        }
        public static int GCBNumMarkedTraces
        {
            get
            {
                // Traces are only counted in edit modes 1 and 2. Mode 2 therefore contributes to
                // both the trace and the part and pad figures.
                switch (gutl_gcb_gcb_edit_mode_get_val(gutl_gcb_get_my_gcb()))
                {
                    case 1:
                    case 2:
                        return gutl_gcb_GCBNumMarkedTraces(gutl_gcb_get_my_gcb());
                    default:
                        return 0;
                }
            }
        }
        public static GCB_UNITS JobUnit
        {
            // The job unit goes through the same unsigned-to-int-to-enum conversion as the edit
            // mode. Setting it casts back to uint.
            get { return (GCB_UNITS)(int)gutl_gcb_get_job_unit(gutl_gcb_get_my_gcb()); }
            set { gutl_gcb_set_job_unit(gutl_gcb_get_my_gcb(), (uint)value); }
        }
        public static GCB_DRAW_STYLE GCBDrawStyle
        {
            get { return (GCB_DRAW_STYLE)gutl_gcb_draw_style_get_val(gutl_gcb_get_my_gcb()); }
            set { gutl_gcb_draw_style_set_val(gutl_gcb_get_my_gcb(), (int)value); }
        }
        /// <summary>
        /// Whether negative layers are drawn black. Only a native value of exactly 1 reads as true.
        /// </summary>
        public static bool GCBNegLayersBlack
        {
            get { return gutl_gcb_neg_layers_black_get_val(gutl_gcb_get_my_gcb()) == 1; }
            set { gutl_gcb_neg_layers_black_set_val(gutl_gcb_get_my_gcb(), value ? 1 : 0); }
        }
        #endregion

        #region [--Global Method--]
        public static PI_ERR NewJob(GCB_SAVE_FILE_OPTION eSaveOption)
        {
            // The save option is narrowed to short for the native call, so option values must fit
            // in 16 bits.
            return PlugInErrVal(gutl_gcb_new_job(gutl_gcb_get_my_gcb(), (short)eSaveOption));
        }

        /// <summary>
        /// Returns a single layer from the unused layer pool
        /// </summary>
        public static EDatalayer RetrieveAnEmptyLayer()
        {
            // The scan is capped at 1536 layer slots. If no slot stops the loop before that cap,
            // the search counts as having found nothing.
            int nReturnLyrID, nUnUsedLyrCnt=0;
            nReturnLyrID = -1;

            //Search through all available layer to find out the 1st unused layer
            while (nUnUsedLyrCnt < 1536)
            {
                // The loop stops at the first slot where gutl_gcb_layer_list_lyr_in_use returns
                // zero. The index of that slot becomes the layer ID.
                if (gutl_gcb_layer_list_lyr_in_use(gutl_gcb_get_gfx_layer(gutl_gcb_get_my_gcb(), (uint)nUnUsedLyrCnt)) == 0)
                    break;

                nUnUsedLyrCnt++;
            }
            // If the counter reached 1536, nReturnLyrID stays -1. The layer returned below then
            // keeps whatever ID a new EDatalayer starts with, so callers get an object either way
            // and only the message box signals the failure.
            if (nUnUsedLyrCnt < 1536)
                nReturnLyrID = nUnUsedLyrCnt;

            // The layer object is always created and returned, even when the search fails, so this
            // method never returns null.
            EDatalayer eLyr = new EDatalayer();
            if (nReturnLyrID >= 0)
                eLyr.LayerID = nReturnLyrID;
            else
                MessageBox.Show("Error: no more emptylayer available");

            return (eLyr);
        }

        public static PI_ERR SetEditWindow(EDistance eXMin, EDistance eYMin, EDistance eXMax, EDistance eYMax)
        {
            double dXMin, dYMin, dXMax, dYMax;
            // This starts at 1, the code that maps to PI_ERR.OK. It is only overwritten when a
            // distance check fails.
            int nResult = 1;//PI_ERR.OK;
            dXMin = eXMin.Value;
            dYMin = eYMin.Value;
            dXMax = eXMax.Value;
            dYMax = eYMax.Value;

            // gutl_gcb_valid_dist_arg returns 0 for an accepted distance. All four corners must
            // pass before the edit window is changed. If any one fails, nothing is set and
            // DIST_RANGE (110) is returned.
            if ((gutl_gcb_valid_dist_arg(gutl_gcb_get_my_gcb(), dXMin) == 0) && (gutl_gcb_valid_dist_arg(gutl_gcb_get_my_gcb(), dYMin) == 0)
                                        && (gutl_gcb_valid_dist_arg(gutl_gcb_get_my_gcb(), dXMax) == 0) && (gutl_gcb_valid_dist_arg(gutl_gcb_get_my_gcb(), dYMax) == 0))
            {
                EEditWindow.Set(dXMin, dYMin, dXMax, dYMax);
            }
            else
                nResult = 110;//PI_ERR.DIST_RANGE;

            return PlugInErrVal(nResult);
        }

        /// <summary>
        /// Undo last edit carried out
        /// </summary>
        public static PI_ERR UndoLastEdit()
        {
            // This stays 1 (OK) when an undo is available and carried out.
            int nErr = 1;
            // Undo is only attempted when the editor reports one available. Otherwise
            // UNDO_LAST_EDIT (62) is returned and nothing is called.
            if (gutl_gcb_undo_available(gutl_gcb_get_my_gcb()) == 0)
                nErr = 62;//PI_ERR.UNDO_LAST_EDIT;
            else
                gutl_gcb_undo_last_edit(gutl_gcb_get_my_gcb());
            return PlugInErrVal(nErr);
        }

        /// <summary>
        /// Unzooms the current GCB graphics window to its original size.
        /// </summary>
        public static void UnZoom()
        {
            // This issues the same native call as ZoomExtents.
            gutl_gcb_zoom_extents();
        }

        /// <summary>
        /// Set the current view to view the bottom side of the art (a second call turns it back to
        /// the top, as 004's toggle button expects; IsBottomSideView tells which side is shown)
        /// </summary>
        public static void ViewBottomSide()
        {
            gutl_gcb_show_back();
        }

        /// <summary>
        /// The current crosshair cursor location will now be the current relative origin for the 
        /// cursor.
        /// </summary>
        public static void ZeroRelative()
        {
            // The new relative origin is taken from the crosshair position in English units, read
            // just before it is set.
            gutl_gcb_new_rel_origin(gutl_gcb_get_my_gcb(), gutl_gcb_crosshair_xy_in_english(gutl_gcb_get_my_gcb()));
        }

        /// <summary>
        /// Zooms the current GCB graph window so all layers will be displayed.
        /// </summary>
        public static void ZoomExtents()
        {
            gutl_gcb_zoom_extents();
        }

        /// <summary>
        /// Zooms the current GCB graph window so all marked data will be displayed.
        /// </summary>
        public static void ZoomSelected()
        {
            gutl_gcb_zoom_selected();
        }

        /// <summary>
        /// Zooms the current GCB graphic window out one level.
        /// </summary>
        public static void ZoomOut()
        {
            gutl_gcb_zoom_out();
        }
        /// <summary>
        /// Controls whether or not the Graphical editor window will be updated when a change is made. If TRUE is passed in, the window will
        /// not be updated. If FALSE is passed in, the window will be updated.
        /// </summary>
        public static void SetDoNotUpdateView(bool bYes)
        {
            // Without an active job the request is silently ignored, and the view setting is left
            // unchanged.
            if (HasActiveJob())
                gutl_gcb_do_not_update_view(gutl_gcb_get_my_gcb(), bYes ? 1 : 0);
        }
        /// <summary>
        /// Returns boolean telling whether or not the Graphical editor window is being updated when a change is made.
        /// </summary>
        public static bool GetIsDoNotUpdateView()
        {
            // With no active job this reports true, the same answer as when updating is
            // suppressed.
            bool bReturn;
            bReturn = true; // initialize as though a job is not active.
            if (HasActiveJob())
                bReturn = gutl_gcb_do_not_update_view_get_val(gutl_gcb_get_my_gcb()) == 1;
            return bReturn;
        }

        /// <summary>
        /// Refreshes all the windows that are active.
        /// </summary>
        public static void RedisplayAllDataWindows()
        {
            // Drop codes, the attribute list and the pad window are redrawn in this order. The
            // graphics window itself is not touched here; RedisplayGraphicsWindow covers it.
            gutl_gcb_redisplay_dropcodes(gutl_gcb_get_my_gcb());
            gutl_gcb_redisplay_attr_list_window(gutl_gcb_get_my_gcb());
            gutl_gcb_redisplay_pad_window(gutl_gcb_get_my_gcb());
        }
        public static void RedisplayGraphicsWindow()
        {
            gutl_gcb_redisplayWindow();
        }

        public static void UpdateGraphicsWindow()
        {
            // Both extra arguments are passed as zero.
            gutl_gcb_upd_editor_wind(gutl_gcb_get_my_gcb(), 0L, 0L);
        }

        /// <summary>
        /// Takes a snapshot of the Graphical Editor Window and copies it over to the clipboard.
        /// This can then be pasted into any paintbrush type program.
        /// </summary>
        public static void CopyGraphicalWindowToClipboard()
        {
            gutl_gcb_copy_graphical_wind_to_clipboard();
        }
        public static void CloseExtensionDlg()
        {
            // The native close call is always passed true.
            gutl_gcb_closeExtensionDlg(true);
        }
        public static PI_ERR PerformInsertRoutTab(int nPattern, double dPathGap, int nBites, double dBitGap, double dOffset, double dBitsize, int bOneside, int nignoreCap, int nUnit)
        {
            gutl_gcb_RunInsertTab(gutl_gcb_get_my_gcb(), nPattern, dPathGap, nBites, dBitGap, dOffset, dBitsize, bOneside, nignoreCap, nUnit);
            // The native call's outcome is not read, so this method always reports PI_ERR.OK (code
            // 1).
            return PlugInErrVal(1);//no error is generated at the moment
        }
        public static void GarbageColletion()
        {
            // This only posts an interrupt request with argument 1 to the editor and returns at
            // once. Any work it triggers runs on the editor's side.
            gutl_gcb_PutInterruptRequest(gutl_gcb_get_my_gcb(), 1);
        }

        /// <summary>
        /// Vents (thieves) a layer with a pattern of pads of aperture nAperNum (a number of the
        /// layer's aperture list), dSpacing apart, inside the bed less dEdge, keeping dMargin clear
        /// of the data of the keep-out layer group. The last argument is accepted and not used.
        /// </summary>
        public static PI_ERR DoVent(GCB_VENT_TYPE eType, EDatalayer eLayer, string sKeepOutGroup, double dMargin, double dEdge,
                                    int nAperNum, GCB_VENT_ANGLE eAngle, double dSpacing, bool bOption = false)
        {
            return PlugInErrVal(gutl_gcb_vent(gutl_gcb_get_my_gcb(), eLayer.LayerID, sKeepOutGroup, dMargin, dEdge, nAperNum, dSpacing));
        }

        /// <summary>
        /// Teaches the marked data as a custom aperture written to file sPath; the other arguments
        /// are accepted and not used. Returns OK.
        /// </summary>
        public static PI_ERR TeachCustomAperture(string sPath, bool b1, int nTeachType, GCB_DATUM_DATATYPE eDatum, double d1, double d2,
                                                 double d3, bool b2, bool b3, string s1, bool b4)
        {
            gutl_gcb_teach_custom_aperture(sPath);
            return PlugInErrVal(1);
        }
        #endregion

        #region [--Units and strings--]
        /// <summary>
        /// Millimetres in one INCH, MM, MIL and MCRN, in GCB_UNITS order.
        /// </summary>
        static readonly double[] MmPerUnit = { 25.4, 1.0, 0.0254, 0.001 };

        /// <summary>
        /// Converts a length between units. An out-of-range unit shows UNITS_RANGE and returns the
        /// value unchanged.
        /// </summary>
        public static double ConvertUnits(double dValue, GCB_UNITS eFrom, GCB_UNITS eTo)
        {
            if (eFrom < GCB_UNITS.INCH || eFrom > GCB_UNITS.MCRN || eTo < GCB_UNITS.INCH || eTo > GCB_UNITS.MCRN)
            {
                DisplayPIErrMsg(5);
                return dValue;
            }
            return dValue * MmPerUnit[(int)eFrom] / MmPerUnit[(int)eTo];
        }

        /// <summary>
        /// The unit's name as shown next to a value: "inch", "mm", "mil" or "micron"; "" for any
        /// other value.
        /// </summary>
        public static string GetUnitString(GCB_UNITS eUnit)
        {
            switch (eUnit)
            {
                case GCB_UNITS.INCH: return "inch";
                case GCB_UNITS.MM: return "mm";
                case GCB_UNITS.MIL: return "mil";
                case GCB_UNITS.MCRN: return "micron";
            }
            return "";
        }

        /// <summary>
        /// Formats like the editor's message strings: the first string is the format, and each
        /// "%n" or "%n!fmt!" in it is replaced by string n that follows ("%1!s!" by the second
        /// string). A number with no string left stays as written.
        /// </summary>
        public static string PrintfString(params string[] args)
        {
            return Regex.Replace(args[0], @"%(\d+)(![^!]*!)?", m =>
            {
                int n = int.Parse(m.Groups[1].Value);
                return n < args.Length ? args[n] : m.Value;
            });
        }

        /// <summary>
        /// The editor's string resource nID.
        /// </summary>
        public static string GetStringFromID(int nID)
        {
            return gutl_gcb_load_string(nID);
        }

        /// <summary>
        /// The unit dialog of the editor, nUnit chosen: the unit chosen on OK, nUnit on Cancel.
        /// </summary>
        public static int ChooseUnits(int nUnit, ref string sMsg)
        {
            return gutl_gcb_choose_units(nUnit);
        }
        #endregion

        #region [--Cursor--]
        public static double CursorAbsX()
        {
            return gutl_gcb_crosshair_xy_in_english(gutl_gcb_get_my_gcb()).X;
        }
        public static double CursorAbsY()
        {
            return gutl_gcb_crosshair_xy_in_english(gutl_gcb_get_my_gcb()).Y;
        }
        /// <summary>
        /// The crosshair measured from the user origin set by ZeroUser.
        /// </summary>
        public static double CursorUserX()
        {
            return CursorAbsX() - gutl_gcb_user_origin(gutl_gcb_get_my_gcb()).X;
        }
        public static double CursorUserY()
        {
            return CursorAbsY() - gutl_gcb_user_origin(gutl_gcb_get_my_gcb()).Y;
        }
        /// <summary>
        /// The crosshair measured from the relative origin set by ZeroRelative.
        /// </summary>
        public static double RelativeX()
        {
            return CursorAbsX() - gutl_gcb_rel_origin(gutl_gcb_get_my_gcb()).X;
        }
        public static double RelativeY()
        {
            return CursorAbsY() - gutl_gcb_rel_origin(gutl_gcb_get_my_gcb()).Y;
        }
        /// <summary>
        /// Moves the crosshair to the absolute point (x, y).
        /// </summary>
        public static void JumpXY(EDistance eX, EDistance eY)
        {
            gutl_gcb_jump_xy(gutl_gcb_get_my_gcb(), eX.Value, eY.Value);
        }
        /// <summary>
        /// Moves the crosshair to the part with reference designator sRefdes. PART_NOT_FOUND when
        /// there is none.
        /// </summary>
        public static PI_ERR JumpPart(string sRefdes, int nPin)
        {
            return PlugInErrVal(gutl_gcb_jump_part(gutl_gcb_get_my_gcb(), sRefdes, nPin));
        }
        /// <summary>
        /// The absolute point (x, y) becomes the user origin. ZeroUser(0, 0) releases it.
        /// </summary>
        public static void ZeroUser(EDistance eX, EDistance eY)
        {
            gutl_gcb_new_user_origin(gutl_gcb_get_my_gcb(), (eX.Value, eY.Value));
        }
        public static void CarryCrosshair(bool bYes)
        {
            gutl_gcb_carry_crosshair(bYes);
        }
        public static void DisplayThisLocation(double dX, double dY)
        {
            gutl_gcb_display_location(dX, dY);
        }
        #endregion

        #region [--Marked data and the buffer--]
        /// <summary>
        /// Marks the item of the editable layers nearest the crosshair.
        /// </summary>
        public static PI_ERR Mark()
        {
            return PlugInErrVal(gutl_gcb_mark_at_crosshair(gutl_gcb_get_my_gcb()));
        }
        /// <summary>
        /// Marks all the data of the layers of the group text, whatever their edit status; with
        /// no text, all the data of the editable layers.
        /// </summary>
        public static PI_ERR MarkAll(string sLayerGroup = "")
        {
            return PlugInErrVal(gutl_gcb_mark_all(gutl_gcb_get_my_gcb(), string.IsNullOrEmpty(sLayerGroup) ? null : sLayerGroup));
        }
        /// <summary>
        /// Unmarks the data of the layers of the group text; with no text or "ALL", of every layer.
        /// </summary>
        public static PI_ERR Unmark(string sLayerGroup = "")
        {
            bool bAll = string.IsNullOrEmpty(sLayerGroup) || string.Equals(sLayerGroup, "all", StringComparison.OrdinalIgnoreCase);
            return PlugInErrVal(gutl_gcb_unmark(gutl_gcb_get_my_gcb(), bAll ? null : sLayerGroup));
        }
        public static PI_ERR OffsetMarked(EDistance eDx, EDistance eDy)
        {
            return PlugInErrVal(gutl_gcb_offset_marked(gutl_gcb_get_my_gcb(), eDx.Value, eDy.Value));
        }
        /// <summary>
        /// Turns the marked data counter-clockwise by dAngle degrees about (dX, dY), flashes and
        /// texts with it. The flag is accepted and not used.
        /// </summary>
        public static PI_ERR Rotate(double dX, double dY, double dAngle, bool bOption = true)
        {
            return PlugInErrVal(gutl_gcb_rotate_marked(gutl_gcb_get_my_gcb(), dX, dY, dAngle));
        }
        /// <summary>
        /// Mirrors the marked data across the vertical line through eX (flashes and texts turned
        /// over). The flag is accepted and not used.
        /// </summary>
        public static PI_ERR MirrorXMarked(EDistance eX, bool bOption)
        {
            return PlugInErrVal(gutl_gcb_mirror_marked(gutl_gcb_get_my_gcb(), 0, eX.Value));
        }
        /// <summary>
        /// Mirrors the marked data across the horizontal line through eY.
        /// </summary>
        public static PI_ERR MirrorYMarked(EDistance eY, bool bOption)
        {
            return PlugInErrVal(gutl_gcb_mirror_marked(gutl_gcb_get_my_gcb(), 1, eY.Value));
        }
        /// <summary>
        /// Copies the marked data to the buffer; the crosshair is the buffer's reference point.
        /// </summary>
        public static PI_ERR CopyToBuffer()
        {
            return PlugInErrVal(gutl_gcb_to_buffer(gutl_gcb_get_my_gcb(), 0));
        }
        /// <summary>
        /// Moves the marked data to the buffer (deleting it from the job).
        /// </summary>
        public static PI_ERR DeleteToBuffer()
        {
            return PlugInErrVal(gutl_gcb_to_buffer(gutl_gcb_get_my_gcb(), 1));
        }
        /// <summary>
        /// Inserts the buffer on the layers it came from, its reference point put at (eX, eY). The
        /// inserted data is marked in place of the earlier marks.
        /// </summary>
        public static PI_ERR InsertBuffer(EDistance eX, EDistance eY)
        {
            return PlugInErrVal(gutl_gcb_insert_buffer(gutl_gcb_get_my_gcb(), null, eX.Value, eY.Value, 0));
        }
        /// <summary>
        /// Inserts the buffer on every layer of the group text: shifted by (eX, eY) when bRelative,
        /// else with its reference point put at (eX, eY). The inserted data is marked in place of the
        /// earlier marks. The last three flags are accepted and not used.
        /// </summary>
        public static PI_ERR InsertBufferTo(string sLayerGroup, bool bRelative, EDistance eX, EDistance eY,
                                            bool bOption1 = false, bool bOption2 = false, bool bOption3 = false)
        {
            return PlugInErrVal(gutl_gcb_insert_buffer(gutl_gcb_get_my_gcb(), sLayerGroup, eX.Value, eY.Value, bRelative ? 1 : 0));
        }
        #endregion

        #region [--Job, bed and host--]
        /// <summary>
        /// The job's bed extents as a new rectangle (the same values as EBedExtents).
        /// </summary>
        public static ERect GetBedExtents()
        {
            ERect eRect = new ERect();
            eRect.Set(EBedExtents.xMin, EBedExtents.yMin, EBedExtents.xMax, EBedExtents.yMax);
            return eRect;
        }
        public static void SetBedSize(EDistance eXMin, EDistance eYMin, EDistance eXMax, EDistance eYMax)
        {
            gutl_gcb_set_bed_size(gutl_gcb_get_my_gcb(), eXMin.Value, eYMin.Value, eXMax.Value, eYMax.Value);
        }
        /// <summary>
        /// The path of the open job's file ("" when it has none).
        /// </summary>
        public static string GetCurrentGWKFilePath()
        {
            return gutl_gcb_get_job_file(gutl_gcb_get_my_gcb());
        }
        /// <summary>
        /// The editor's default folder for files of that type. The second argument is left as it is.
        /// </summary>
        public static string GetDefaultFilePath(EGCDefaultFilePathTYPE eType, ref string sSubFolder)
        {
            return gutl_gcb_get_default_path(gutl_gcb_get_my_gcb(), (int)eType);
        }
        public static void GetGCProductInfo(ref string sAppName, ref string sProductName)
        {
            (sAppName, sProductName) = gutl_gcb_product_info();
        }
        /// <summary>
        /// The window handle of the editor's main window.
        /// </summary>
        public static IntPtr GetAppMainWinHwnd()
        {
            return gutl_gcb_get_main_wnd();
        }
        /// <summary>
        /// Whether the licence permits feature nFeature.
        /// </summary>
        public static bool LicewnPermited(int nFeature)
        {
            return gutl_gcb_feature_permitted(nFeature) == 1;
        }
        public static bool IsBottomSideView()
        {
            return gutl_gcb_bottom_view_get_val(gutl_gcb_get_my_gcb()) == 1;
        }
        public static void ZoomIn()
        {
            gutl_gcb_zoom_in();
        }
        /// <summary>
        /// Redraws the data windows and the graphics window.
        /// </summary>
        public static void RedisplayAllWindows()
        {
            RedisplayAllDataWindows();
            RedisplayGraphicsWindow();
        }
        public static void SetMainFrameActive()
        {
            gutl_gcb_set_main_frame_active();
        }
        /// <summary>
        /// Shows the form class sClassName of assembly sAssemblyFile in a floating window of the
        /// editor.
        /// </summary>
        public static void ShowFloatDialog(string sAssemblyFile, string sClassName, string sTitle, string s1, int n1)
        {
            gutl_gcb_show_float_dialog(sAssemblyFile, sClassName, sTitle, s1, n1);
        }
        #endregion
    }
}
