/*
 * Defines the integer codes, as enums, for apertures, layers, colours, design-rule checks, fonts,
 * units and other options, along with many alias members that give one value under another
 * spelling. An alias is only a second name for the same int, so any two spellings with one value
 * compare equal and are interchangeable in calls. They cannot both be case labels in one switch,
 * though, and turning such a value back into text may yield any of its names. The small enums near
 * the end take their members straight from the main enums (or from GCB_UNITS, GCB_TOOL_LIST_TYPE
 * and GCB_TOO_FEW_TOOLS_ACTION), so their numbers follow those enums.
 */
namespace WeldeNor
{
    /// <summary>
    /// The four directions run 0 to 3 counterclockwise from RIGHT, so adding 1 modulo 4 steps to
    /// the next one (RIGHT 0 to UP 1, DOWN 3 back to RIGHT 0); UNKNOWN 4 lies outside that cycle.
    /// </summary>
    public enum GCB_ACE_DIR : int
    {
        RIGHT = 0,
        UP = 1,
        LEFT = 2,
        DOWN = 3,
        UNKNOWN = 4,
    }

    /// <summary>
    /// Numbering starts at 1, so the 0 that a new field or default(GCB_ACSP_TEMPLATE) holds is
    /// neither PASTE nor MASK.
    /// </summary>
    public enum GCB_ACSP_TEMPLATE : int
    {
        PASTE = 1,
        MASK = 2,
    }

    /// <summary>
    /// The base shapes run 0 to 13, with END 14 just past them, and the aliases below only add
    /// names; a loop from DRAW up to END meets each shape once, while ToString on a value such as 1
    /// may return any of its names, for example GCB_ROUND or gTYPE_DRILL as well as ROUND.
    /// </summary>
    public enum GCB_APER_TYPE : int
    {
        DRAW = 0,
        ROUND = 1,
        OCTAGON = 2,
        SQUARE = 3,
        RECTANGLE = 4,
        OBLONG = 5,
        DONUT = 6,
        THERMAL = 7,
        TARGET = 8,
        CUSTOM = 9,
        SLIT = 10,
        CUSTOM_THERMAL = 11,
        POEX = 12,
        POIN = 13,
        END = 14,
        // The consumers' spellings (003/006), by name and use; gcbAPR_* take the values of the same calls in ClsAct_CreatePinNew.vb,
        // gTYPE_SQUARE the octagon of the same calls there (ClsAct_CreatePHS.vb), and the square spellings passed a width and a height are rectangles.
        GCB_ROUND = ROUND, GCB_APER_ROUND = ROUND, GCB_APER_TYPE_ROUND = ROUND, GCB_APT_ROUND = ROUND, GCB_AT_ROUND = ROUND, GCBAT_ROUND = ROUND,
        GCBD_APER_ROUND = ROUND, GCBD_AT_ROUND = ROUND, NONSTD_CIRCLE = ROUND, RoundAper = ROUND, gcbApertureTypeRound = ROUND, gTYPE_DRILL = ROUND,
        /// <summary>
        /// GCBAT_SQUARE and GCBD_APER_SQUARE keep SQUARE 3, whereas GCB_AT_SQUARE and GCB_NC_Square
        /// further down are RECTANGLE 4, so near-identical square spellings send different codes.
        /// </summary>
        GCB_OCTAGON = OCTAGON, GCBAT_SQUARE = SQUARE, GCBD_APER_SQUARE = SQUARE, gTYPE_OVAL = OBLONG,
        GCB_RECT = RECTANGLE, GCB_APER_RECT = RECTANGLE, GCB_APER_TYPE_RECTANGLE = RECTANGLE, GCBD_APER_RECTANGLE = RECTANGLE, Rectangular = RECTANGLE,
        gcbApertureTypeRectangular = RECTANGLE, gTYPE_RECTANGLE = RECTANGLE, NONSTD_BOX = RECTANGLE, GCB_APER_FLASH_AUTO_CROSSHAIR = RECTANGLE,
        GCB_AT_SQUARE = RECTANGLE, GCB_NC_Square = RECTANGLE,
        GCB_AT_DONUT = DONUT, GCBAT_DONUT = DONUT, ROUND_DONUT = DONUT, gcbApertureTypeDonut = DONUT,
        CUSTOM_APER = CUSTOM, CustomApertype = CUSTOM, GCAT_CUSTOM = CUSTOM, GCBD_CUSTOM = CUSTOM, GCB_APER_CUSTOM = CUSTOM, GCB_AT_CUSTOM_FILE = CUSTOM,
        GCB_APER_FLASH_USHAPE_BYUSER = CUSTOM, GCB_CU_FontList = CUSTOM, gcbApertureTypeCustomSymbol = CUSTOM,
        gcbAPR_SQUARE = ROUND, gcbAPR_DONUT = OCTAGON, gcbAPR_RECTANGLE = SQUARE, gTYPE_SQUARE = OCTAGON,
    }

    /// <summary>
    /// These codes run 0 to 8 with no gaps or aliases and are numbered apart from GCB_APER_TYPE
    /// (ROUND is 2 here but 1 there), so a shape value from one enum cannot be cast to the other
    /// and keep its meaning.
    /// </summary>
    public enum GCB_ASR_TYPE : int
    {
        RECT = 0,
        DIAMOND = 1,
        ROUND = 2,
        OBLONG = 3,
        ANNULUS = 4,
        CHAMFER_RECT = 5,
        ROUND_RECT = 6,
        USER_CUSTOM = 7,
        CUSTOM = 8,
    }

    public enum GCB_AXIS : int
    {
        X = 0,
        Y = 1,
    }

    public enum GCB_BOX_TYPE : int
    {
        SIMPLE = 0,
        CHAMFER = 1,
        ROUND = 2,
        // The consumers' spellings (003/006); every caller draws a plain box with corner size 0.
        GCB_STANDARD = SIMPLE, GCB_LINE = SIMPLE, GCBD_BOX_OUTLINE = SIMPLE, BOX_TYPE_OUTLINE = SIMPLE, GCB_BOX_CORNER = SIMPLE,
    }

    /// <summary>
    /// Declared out of numeric order; by value they run END 0, LINEWEIGHT 1, MOVE 2, DRAW 3, RECT
    /// 4, ROUND 5, ARC_CW 6, ARC_CCW 7, LINETYPE_SLIT 8, LINETYPE_ROUND 9, then LINETYPE_SQUARE 11
    /// to LINETYPE_INPOLY 13, so 10 has no name and a cast of 10 yields an unnamed value.
    /// </summary>
    public enum GCB_CAP_TYPE : int
    {
        ARC_CW = 6,
        ARC_CCW = 7,
        DRAW = 3,
        LINETYPE_EXPOLY = 12,
        LINETYPE_INPOLY = 13,
        LINETYPE_ROUND = 9,
        LINETYPE_SLIT = 8,
        LINETYPE_SQUARE = 11,
        LINEWEIGHT = 1,
        MOVE = 2,
        RECT = 4,
        ROUND = 5,
        END = 0,
    }

    /// <summary>
    /// ERR_SET 165 lies far outside the three character sets 0 to 2, so a range test on 0 to 2
    /// excludes it.
    /// </summary>
    public enum GCB_CHAR_SET : int
    {
        ASCII = 0,
        EBCDIC = 1,
        EIA = 2,
        ERR_SET = 165,
    }

    public enum GCB_COLOR : int
    {
        BLACK = 0,
        BLUE = 1,
        GREEN = 2,
        CYAN = 3,
        RED = 4,
        MAGENTA = 5,
        BROWN = 6,
        LT_GRAY = 7,
        GRAY = 8,
        LT_BLUE = 9,
        LT_GREEN = 10,
        LT_CYAN = 11,
        PINK = 12,
        LT_MAGENTA = 13,
        YELLOW = 14,
        WHITE = 15,
        /// <summary>
        /// MAX_COLOR_CODE 255 matches GCB_MAX.COLOR_CODE and sits well above the sixteen named
        /// colours 0 to 15, while BAD_COLOR_INDEX -1 falls below 0, so a test for 0 to 255 excludes
        /// it.
        /// </summary>
        MAX_COLOR_CODE = 255,
        BAD_COLOR_INDEX = -1,
        // The consumers' spellings (006); navy is taken as BLUE and olive as BROWN (dark yellow).
        CGC_COLOR_BLUE = BLUE, COLOR_BLUE = BLUE, GCBLUE = BLUE, GCB_BLUE = BLUE, GCB_CLR_BLUE = BLUE, GCB_COLOR_BLUE = BLUE, GCB_COLOR_NAVY = BLUE,
        GCB_CLR_GREEN = GREEN, GCB_COLOR_GREEN = GREEN, DARK_GREEN = GREEN, GCB_COLOR_CYAN = CYAN,
        COLOR_RED = RED, GCB_CLR_RED = RED, GCB_COLOR_RED = RED, GCRED = RED,
        CGC_COLOR_BROWN = BROWN, GCB_BROWN = BROWN, GCB_COLOR_OLIVE = BROWN,
        CGC_COLOR_YELLOW = YELLOW, COLOR_YELLOW = YELLOW, GCB_COLOR_YELLOW = YELLOW, gcyellow = YELLOW, COLOR_WHITE = WHITE,
    }

    /// <summary>
    /// The values read as two bits: bit 0 set means OUTWARD and bit 1 set means FLAT, so
    /// FLAT_BOTTOM_OUTWARD is 2 + 1 = 3 and POINTED_BOTTOM_INWARD is 0; GCB_HOMEPLATE_PATTERN uses
    /// the same layout.
    /// </summary>
    public enum GCB_CPAD_PATTERN : int
    {
        POINTED_BOTTOM_INWARD = 0,
        POINTED_BOTTOM_OUTWARD = 1,
        FLAT_BOTTOM_INWARD = 2,
        FLAT_BOTTOM_OUTWARD = 3,
    }

    public enum GCB_DATUM_DATATYPE : int
    {
        PADS = 0,
        TRACES = 1,
        BOTH_PADS_AND_TRACES = 2,
        // The consumers' spelling (006): the custom aperture is taught from the whole layer, pads and the box traces.
        GCB_DATUM_DATATYPE_MM = BOTH_PADS_AND_TRACES,
    }

    /// <summary>
    /// START shares 0 with SGL and PROFILE shares 6 with PFL, so there are seven categories, 0 to
    /// 6, and ALL_CHECKS 7 is one past the last; a loop from START while below ALL_CHECKS visits
    /// each category once.
    /// </summary>
    public enum GCB_DFM_CATEGORY : int
    {
        START = 0,
        SGL = 0,
        PGL = 1,
        DRL = 2,
        SSL = 3,
        SML = 4,
        SPL = 5,
        PFL = 6,
        PROFILE = 6,
        ALL_CHECKS = 7,
    }

    /// <summary>
    /// The codes are sparse and not grouped by prefix alone: most SL_ checks lie in 33655 to 33677,
    /// but SL_RT_REG 33891, SL_RT_AR 33894 and SL_RT2CU 33902 sit among later SM_ and SP_ codes, so
    /// no single range test finds a check's category; UNDEFINED 0 is the only small value.
    /// </summary>
    public enum GCB_DFM_CHECK : int
    {
        UNDEFINED = 0,
        DL_DRL2DRL = 33703,
        DL_SECOND_DRL_HLS = 33704,
        DL_DUP_HLS = 33705,
        DL_TOUCH_HLS = 33706,
        DL_MISS_HLS = 33707,
        DL_MISS_PADS = 33708,
        PF_CU_EDGE = 33771,
        PF_SILK_EDGE = 33772,
        PF_DRL_EDGE = 33773,
        PF_CUT_CU = 33774,
        PG_NPTH2CU = 33688,
        PG_PAD2CU = 33687,
        PG_MIN_NEG_FEATURE = 33690,
        PG_PTH2CU = 33689,
        PG_VOID_CHECK = 33691,
        PG_PLANE2PLANE = 33692,
        PG_PAD_REG = 33693,
        PG_TM_CONNECTIONS = 33920,
        PG_TM_SPOKE_WIDTH = 33921,
        PG_TM_MULTI_LYRS = 33922,
        PG_NO_CU_ON_VIA = 33923,
        PG_PTH_AR = 33919,
        SL_ACID_TRAP = 33677,
        SL_SAME_NET_SPACE = 33676,
        SL_PAD2PAD = 33655,
        SL_CIRCUIT2CIRCUIT = 33656,
        SL_PAD2CIRCUIT = 33657,
        SL_FIX_VOIDS = 33658,
        SL_MIN_VOIDS = 33659,
        SL_UNTERM_TRACE = 33660,
        SL_MIN_FEATURE = 33672,
        SL_SLIVER = 33674,
        SL_NPTH_PAD = 33661,
        SL_NPTH2CIRCUIT = 33662,
        SL_PTH2CU = 33663,
        SL_PTH_AR = 33664,
        SL_PTH_REG = 33665,
        SL_RT_REG = 33891,
        SL_RT_AR = 33894,
        SL_RT2CU = 33902,
        SL_NPTH_AR = 33666,
        SL_VIA_AR = 33667,
        SL_VIA_CU = 33668,
        SL_VIA_MISS_PAD = 33669,
        SL_PTH_MISS_PAD = 33670,
        SL_VIA_MISS_CU = 33671,
        SM_MASK2MASK = 33732,
        SM_CU2MASK = 33733,
        SM_PTH2MASK = 33734,
        SM_NPTH2MASK = 33735,
        SM_VIA2MASK = 33761,
        SM_CDRILL2MASK = 33901,
        SM_FID2MASK = 33762,
        SM_SMDPAD2MASK = 33739,
        SM_PTHPAD2MASK = 33736,
        SM_NPTHPAD2MASK = 33737,
        SM_VIAPAD2MASK = 33738,
        SM_PTH_MISS_MASK = 33740,
        SM_NPTH_MISS_MASK = 33741,
        SM_VIA_MISS_MASK = 33742,
        SM_SMD_MISS_MASK = 33743,
        SM_CU_EXPOSURE = 33878,
        SM_SOLDER_BRIDGING = 33887,
        SM_EXPOSED_CU = 33899,
        SM_PAD_GASKET = 33888,
        SM_EXPOSED_CU_PCT = 34062,
        SP_PAD2PAD = 33765,
        SP_CIRCUIT2CIRCUIT = 33766,
        SP_PAD2CIRCUIT = 33767,
        SP_AREA_RATIO = 33768,
        SP_ASPECT_RATIO = 33769,
        SP_TH2PAD = 33884,
        SP_VIA2PAD = 33885,
        SS_MIN_WIDTH = 33719,
        SS_SILK2PAD = 33720,
        SS_SILK2DRL = 33722,
        SS_SILK2MASK = 33721,
    }

    public enum GCB_DFM_SEVERITY : int
    {
        NONE = 0,
        RED = 1,
        YELLOW = 2,
        GREEN = 3,
    }

    public enum GCB_DIRECTION : int
    {
        CCW = 0,
        CW = 1,
        // The consumers' spellings (003/006); positive is counterclockwise, right-turning clockwise.
        GCB_CW = CW, GCB_DIR_CW = CW, GCB_RIGHT = CW, GCB_CCW = CCW, DIR_CCW = CCW, GCBD_DIR_POSITIVE = CCW,
    }

    public enum GCB_DRAW_STYLE : int
    {
        NORMAL = 0,
        TRANSPARENTGC = 1,
        BALL_STICK = 2,
        MIX_COLORS = 3,
        DIRECTIONAL_DISPLAY = 4,
        PANEL = 5,
        // The consumers' spellings (004); all-filled is the normal display, the silhouette and outline styles have no
        // counterpart and take new values (004 switches on all six, so they must differ).
        GCBDS_ALLFILLED = NORMAL, GCBDS_FILLSILHOUETTE = 6, GCBDS_FILLSELECTEDSILHOUETTE = 7, GCBDS_OUTLINEALL = 8, GCBDS_OUTLINESELECTED = 9,
        GCBDS_OUTLINESILHOUETTE = 10,
        // 006 ("default draw style: outline").
        GCB_DRAW_STYLE_WIREFRAME = GCBDS_OUTLINEALL,
    }

    public enum GCB_EDIT_MODE : int
    {
        PADS = 0,
        /// <summary>
        /// POINTS shares 0 with PADS, so the two are one mode in every call and cannot both be case
        /// labels in a switch.
        /// </summary>
        POINTS = 0,
        TRACES = 1,
        BOTH = 2,
        LAYERS = 3,
        // The consumers' spellings (003): border traces are drawn in TRACES mode, step-and-repeat copies are moved in LAYERS mode.
        GCB_EM_EDIT_MODE_GERBER_BORDER = TRACES, GCB_EM_EDIT_MODE_GENERIC = LAYERS,
        // 006 ("default editing mode: visual"): pads and traces alike.
        GCB_EDIT_MODE_VISUALS = BOTH,
    }

    /// <summary>
    /// OVERWRITE and REPLACE are both 1. The action enums below keep the same numbering, with 1 to
    /// replace, 1001 to terminate the script, 1002 to ask the user and 1003 for the default, so
    /// equal names carry equal values across them.
    /// </summary>
    public enum GCB_FILE_EXISTS_ACTION : int
    {
        OVERWRITE = 1,
        APPEND = 2,
        TERMINATE_SCRIPT = 1001,
        REPLACE = 1,
    }

    public enum GCB_FILL_OUTLINES : int
    {
        NO = 0,
        YES = 1,
        REPLACE = 2,
    }

    /// <summary>
    /// X 0 and Y 1 match GCB_AXIS, so an axis value cast to this enum picks the fill along the same
    /// axis.
    /// </summary>
    public enum GCB_FILL_TYPE : int
    {
        X = 0,
        Y = 1,
        HATCH = 2,
        CROSS_HATCH = 3,
        DOTS = 4,
    }

    /// <summary>
    /// Each step halves the resolution's size: HALF_MIL 0 is 0.5 mil, QUARTER_MIL 1 is 0.5 / 2 =
    /// 0.25 mil and EIGHTH_MIL 2 is 0.5 / 4 = 0.125 mil.
    /// </summary>
    public enum GCB_FIRE_RESOLUTION : int
    {
        HALF_MIL = 0,
        QUARTER_MIL = 1,
        EIGHTH_MIL = 2,
    }

    public enum GCB_FIX_POLYS_CONNECT_METHOD : int
    {
        END_END = 0,
        TRIM_EXTEND = 1,
        CHAMFER = 2,
    }

    /// <summary>
    /// CW 1 and CCW 0 agree with GCB_DIRECTION, so casting between the two keeps the turn;
    /// OUTER_DIR_NONE 2 has no counterpart there.
    /// </summary>
    public enum GCB_FIX_POLYS_DIRECTION : int
    {
        CW = 1,
        CCW = 0,
        OUTER_DIR_NONE = 2,
    }

    public enum GCB_FIX_POLYS_UNCLOSED_ACTION : int
    {
        DELETE_UNCLOSED = 0,
        CLOSE_UNCLOSED = 1,
        LEAVE_UNCLOSED = 2,
    }

    public enum GCB_FONT : int
    {
        NORMAL = 0,
        FONT2 = 1,
        FONT3 = 2,
        TTF_ARIAL = 3,
        TTF_ARLBLK = 4,
        TTF_COMIC = 5,
        TTF_COUR = 6,
        TTF_GARMND = 7,
        TTF_GRGIA = 8,
        TTF_HTTENSCHR = 9,
        TTF_IMP = 10,
        TTF_LUCIDA = 11,
        TTF_PALATNO = 12,
        TTF_TAHOMA = 13,
        TTF_TIMES = 14,
        TTF_TRBCKT = 15,
        TTF_VRDNA = 16,
        TTF_DXF_TXT = 17,
        TTF_DXF_CMPLX = 18,
        TTF_DXF_SPLX = 19,
        TTF_DXF_GOTH = 20,
        TTF_DXF_ITAL = 21,
        TTF_DXF_ITALC = 22,
        TTF_DXF_ITALT = 23,
        TTF_DXF_ROMN = 24,
        TTF_DXF_ROMNT = 25,
        TTF_DXF_ROMND = 26,
        TTF_DXF_MONO = 27,
        TTF_DXF_STYLU = 28,
        TTF_DXF_ISOCP = 29,
        TTF_STEN1 = 30,
        TTF_STEN2 = 31,
        TTF_STEN3 = 32,
        GCF_FONT_CODE128 = 33,
        STEN = 34,
        DBLLN_STEN = 35,
        TTF_MINGLIU = 36,
        TTF_PMINGLIU = 37,
        TTF_ARIALNARROW = 38,
        /// <summary>
        /// TTF_TOT is 40, not 39, so 39 has no name and TTF_TOT is not the count of the fonts 0 to
        /// 38.
        /// </summary>
        TTF_TOT = 40,
        // The consumers' spellings (006); a three-way font choice (dialog index 0, 1, 2) maps to NORMAL, FONT2, FONT3.
        GCB_F_Default = NORMAL, GCB_FONT_NORMAL = NORMAL, GCB_FONT_GCB = NORMAL, GCBF_STROKE = NORMAL, GCB_FT_STANDARD = NORMAL,
        GCB_FONT_CURRENT = NORMAL, ADVANCED_PCB = NORMAL, GCB_FT_UPPER_CASE = FONT2, GCB_FONT_GOLD = FONT2, GCB_FT_UPPER_VARIABLE = FONT3,
        Arial = TTF_ARIAL, GCFT_ARIAL = TTF_ARIAL, gFont_ARIAL = TTF_ARIAL, ArialBold = TTF_ARLBLK, gFont_SIMPLEX_B = TTF_DXF_SPLX,
    }

    /// <summary>
    /// Same two-bit layout as GCB_CPAD_PATTERN: bit 0 marks OUTWARD and bit 1 marks FLAT, so
    /// FLAT_END_INWARD is 2.
    /// </summary>
    public enum GCB_HOMEPLATE_PATTERN : int
    {
        POINTED_END_INWARD = 0,
        POINTED_END_OUTWARD = 1,
        FLAT_END_INWARD = 2,
        FLAT_END_OUTWARD = 3,
    }

    public enum GCB_HTE_PATTERN : int
    {
        HEEL_N_TOE_EDITS = 0,
        LENGTH_N_WIDTH_EDITS = 1,
    }

    /// <summary>
    /// POS 0 and NEG 1 match GCB_LAYER_POLARITY, which adds COMPOSITE 2.
    /// </summary>
    public enum GCB_IMAGE_POLARITY : int
    {
        POS = 0,
        NEG = 1,
    }

    public enum GCB_LAYER_AREA : int
    {
        ALL = 0,
        MARKED = 1,
        MARKED_PANELIZED = 2,
        // The consumers' spelling (006).
        gcbAREA_DEFAULT = ALL,
    }

    /// <summary>
    /// The three states rise from HIDE 0 through VIEW 1 to EDIT 2, and all the aliases collapse
    /// onto these three values, so a status turned back into text may print as INVISIBLE or
    /// gcbMakeOff rather than HIDE.
    /// </summary>
    public enum GCB_LAYER_EDIT_STATUS : int
    {
        HIDE = 0,
        VIEW = 1,
        EDIT = 2,
        INVISIBLE = HIDE,
        // The consumers' spellings (003/004/006): off/none/hidden hide the layer; read-only, display, locked, static and
        // unmarked leave it visible; work, on, editable, active and marked make it editable.
        EditOff = HIDE, GCB_EDIT_OFF = HIDE, GCB_LAYER_EDIT_OFF = HIDE, GCB_LAYER_EDIT_STATUS_OFF = HIDE, gEDIT_OFF = HIDE, gcbMakeOff = HIDE,
        GCB_LAYER_EDIT_NONE = HIDE, GCB_LES_NONE = HIDE, GCB_LES_NONE_LAYER = HIDE, GCBD_LES_NONE = HIDE, GCLE_INVISIBLE = HIDE, HIDDEN = HIDE,
        gcbLAYER_EDIT_STATUS_NOT_VISIBLE = HIDE,
        GCBD_LAYER_READONLY = VIEW, GCBD_LES_READ_ONLY = VIEW, CGC_LAYER_EDIT_STATUS_READONLY = VIEW, GCB_LAYER_EDIT_READONLY = VIEW,
        GCB_EDIT_VIEWONLY = VIEW, gcbLAYER_EDIT_STATUS_VIEW_ONLY = VIEW, GCB_LAYER_EDIT_STATUS_VIEW = VIEW, GCB_LAYER_EDIT_STATUS_VIEW_ONLY = VIEW,
        GCB_LAYER_EDIT_STATUS_DISPLAY_ONLY = VIEW, GCB_LAYER_EDIT_STATUS_MARK_VIEW = VIEW, GCB_LAYER_EDIT_SHOW = VIEW, gcbVISIBLE = VIEW,
        GCB_LYR_AVAILABLE = VIEW, GCB_LES_LOCKED = VIEW, GCB_LAYER_EDIT_STATIC = VIEW, ELS_PERM = VIEW, GCBFINISHEDITLAYER = VIEW, GCB_DONTCARE = VIEW,
        GCB_EDIT_STATUS_AMBIGUOUS = VIEW, GCB_EDITSTATUS_UNMARKED = VIEW, EDIT_UNMARKED = VIEW, LAYER_EDIT_NOTEDIT = VIEW,
        EditNew = EDIT, EDIT_MARKED = EDIT, GCBD_LAYER_WRITEENABLED = EDIT, GCB_LAYER_EDIT_WITHIN_RANGE = EDIT, GCB_LAYER_EDIT_ALL = EDIT,
        GCB_EDITSTATUS_EDITABLE = EDIT, GCB_EDIT_ON = EDIT, GCB_EDIT_ON_USE_NEW_LAYERS = EDIT, GCB_LAY_WORK = EDIT, GCB_LAY_WORK_NO_DISP = EDIT,
        GCB_LES_UNLOCKED = EDIT, GCB_WORKANDDONTCARE = EDIT, LAYER_EDIT_NOW = EDIT, gcbLAYER_EDIT_STATUS_FULLY_EDITABLE = EDIT, GCBD_LES_EDITABLE = EDIT,
        GCB_EDIT_STATUS_EDITABLE = EDIT, GCB_LES_CURRENT_LAYER = EDIT, gEDIT_ON = EDIT, gcbMakeWork = EDIT, GCB_EDIT_EDITABLE = EDIT,
        GCB_LAYER_EDIT_CHANGE = EDIT, GCB_LES_EDITABLE = EDIT, GCB_LES_ON = EDIT, GCBLES_ACTIVE = EDIT, GCBLES_EDITABLE = EDIT, GCB_LAYER_EDITING = EDIT,
        GCB_LAYER_EDIT_STATUS_BOARD = EDIT, GCB_LAYER_EDIT_STATUS_WORK = EDIT, GCB_LAYER_EDIT_WRITABLE = EDIT, GCB_LES_ETCH = EDIT,
        GCB_LYR_EDITABLE = EDIT, GCLE_SELECTABLE = EDIT, SIGNAL_LAYER = EDIT, UNLOCKED = EDIT, gcbEDITABLE = EDIT, gcbLAYER_EDIT_SINGLE = EDIT,
        gsSET_WORK_LAYERS = EDIT, GCB_LAYER_STATUS_NEW = EDIT,
    }

    public enum GCB_LAYER_PLATING : int
    {
        PLATED = 0,
        UNPLATED = 1,
        MIXED_PLATED = 2,
        /// <summary>
        /// PLATED_TOP is an alias of PLATED 0, while PLATED_BOTTOM takes the new value 3 rather
        /// than 1, which is UNPLATED.
        /// </summary>
        PLATED_TOP = PLATED,
        PLATED_BOTTOM = 3,
        /// <summary>
        /// The error value 23 is well outside the valid 0 to 3, so a range check rejects it.
        /// </summary>
        ERR_BAD_PLATING = 23,
    }

    public enum GCB_LAYER_POLARITY : int
    {
        POS = 0,
        NEG = 1,
        COMPOSITE = 2,
        /// <summary>
        /// ERR_BAD_POLARITY 22 sits well above the valid 0 to 2, one below ERR_BAD_PLATING 23.
        /// </summary>
        ERR_BAD_POLARITY = 22,
        // The consumers' spellings (006); power/ground planes are negative. gcbPOS_POLARITY stands where ClsAct_CreatePinNew.vb has
        // NEGATIVE (and ClsAct_CreatePHS.vb gPOLARITY_NEGATIVE) in the same calls, so it is NEG despite its name.
        GCB_LAYER_POSITIVE = POS, GCBD_LP_POSITIVE = POS, GCB_LP_POSITIVE = POS, GCB_POS = POS, GCB_POS_POLARITY = POS, gcbPositivePolarity = POS,
        GCB_LAYER_NEGATIVE = NEG, NEGATIVE = NEG, GCBD_LP_NEGATIVE = NEG, GCBLP_NEGATIVE = NEG, GCB_LP_NEGATIVE = NEG, GCLP_NEGATIVE = NEG,
        NegativeLayer = NEG, gPOLARITY_NEGATIVE = NEG, GCB_PWRGND = NEG, gcbPOS_POLARITY = NEG,
    }

    /// <summary>
    /// ROUT holds 0, so a field that is never assigned reads as ROUT rather than UNLOADED -1.
    /// </summary>
    public enum GCB_LAYER_TYPE : int
    {
        PHYSICAL = 1,
        UNASSIGNED = 2,
        ROUT = 0,
        UNLOADED = -1,
        // The consumers' spellings (003/004): data/geometry layers are PHYSICAL, drill data ROUT, other and fabrication layers
        // UNASSIGNED, unknown or invalid UNLOADED.
        GCB_LAYER_TYPE_PHYSICAL = PHYSICAL, gcbDataLayer = PHYSICAL, GCBLT_GEOM = PHYSICAL, GCBLT_CMPS = PHYSICAL, PHL_LAYER_TYPE_CAD_XY = PHYSICAL,
        GCB_LAYER_TYPE_UNASSIGNED = UNASSIGNED, gcbLayerTypeOther = UNASSIGNED, GCBLT_OTHER = UNASSIGNED, PHL_LAYER_TYPE_FAB = UNASSIGNED,
        gcbDrillRoutLayer = ROUT, GCBLT_ATTR = ROUT, gcbLayerEnumsInvalid = UNLOADED, PHL_LAYER_TYPE_UNKNOWN = UNLOADED,
    }

    public enum GCB_LOADED_DATA_ACTION : int
    {
        OVERWRITE = 1,
        APPEND = 2,
        TERMINATE_SCRIPT = 1001,
    }

    /// <summary>
    /// These limits are enum members, so they need an int cast before arithmetic or array sizing,
    /// as in new int[(int)GCB_MAX.LAYERS]; COLOR_CODE 255 equals GCB_COLOR.MAX_COLOR_CODE.
    /// </summary>
    public enum GCB_MAX : int
    {
        ALISTS = 128,
        APER_GROUP_STR_LEN = 50,
        COLOR_CODE = 255,
        FID_GROUP = 4096,
        FILE_NAME_LEN = 32000,
        FILM_SIZE_RANGE = 84,
        LAYER_GROUP_STR_LEN = 50,
        LAYERS = 1536,
        PART_ID_LEN = 32000,
        PART_DESC_LEN = 32000,
        PART_TYPES = 255,
        PART_VAL_UNIT_TYPES = 8,
        PHYSLAYERS = 256,
        RACKS = 128,
        REF_DES_LEN = 32000,
        SORT_ARG_PAIRS = 7,
        SORT_TYPES = 14,
        TOOLS = 16384,
        TRANS_CODE = 16384,
    }

    /// <summary>
    /// REPLACE 1, NEW_LAYER 2 and MERGE 4 are distinct bits, but the enum has no Flags attribute,
    /// so a combined value such as 3 prints as a number rather than as names.
    /// </summary>
    public enum GCB_MERGE_FILE_OPTION : int
    {
        NEW_LAYER = 2,
        REPLACE = 1,
        MERGE = 4,
    }

    public enum GCB_MIXED_APER_ACTION : int
    {
        DEFAULT = 1003,
        TERMINATE_SCRIPT = 1001,
        REPLACE = 1,
    }

    /// <summary>
    /// ASK_USER 1002 appears only here; DEFAULT 1003 and REPLACE 1 match GCB_MIXED_APER_ACTION.
    /// </summary>
    public enum GCB_NETCOMPARE_ACTION : int
    {
        DEFAULT = 1003,
        ASK_USER = 1002,
        REPLACE = 1,
    }

    public enum GCB_NETCOMPARE_RESULT_TYPE : int
    {
        NONE = -1,
        OPEN_ERR = 0,
        SHORT_ERR = 1,
        MISSING_ERR = 2,
        EXTRA_ERR = 3,
    }

    /// <summary>
    /// UNKNOWN -1 lies below TOP 0 and BOTTOM 1, which match GCB_PHYSLAYER_SIDE.
    /// </summary>
    public enum GCB_NETCOMPARE_SIDE : int
    {
        UNKNOWN = -1,
        TOP = 0,
        BOTTOM = 1,
    }

    public enum GCB_NETLIST_LOOPPOINT : int
    {
        TEST_ONE_POINT_PER_LOOP = 0,
        TEST_TWO_POINTS_PER_LOOP = 1,
        TEST_ALL_LOOP_POINTS = 2,
    }

    public enum GCB_NETLIST_SIDES : int
    {
        TOP = 1,
        BOTTOM = 2,
        NONE = 0,
        /// <summary>
        /// BOTH shares 0 with NONE, so a value of 0 cannot show which one was meant, and the two
        /// cannot both be case labels; TOP 1 plus BOTTOM 2 gives 3, which has no name.
        /// </summary>
        BOTH = 0,
    }

    public enum GCB_NETLIST_TESTPOINT : int
    {
        CLAMSHELL = 0,
        SINGLE = 1,
        ALL_POINTS = 2,
        NO_POINTS = 3,
    }

    /// <summary>
    /// TH 1, SMT 2, AXIAL 4 and RADIAL 8 are separate bits, but the enum has no Flags attribute and
    /// UNKNOWN 999 is not one of them, so a combination prints as a number.
    /// </summary>
    public enum GCB_PACKAGE_TYPE : int
    {
        SMT = 2,
        TH = 1,
        RADIAL = 8,
        AXIAL = 4,
        UNKNOWN = 999,
    }

    public enum GCB_PADSPLIT_CRITERIA : int
    {
        GAP_WIDTH = 0,
        AREA_REDUCTION_PERCENT = 1,
    }

    public enum GCB_PADSPLIT_PATTERN : int
    {
        HORIZONTAL = 0,
        VERTICAL = 1,
        PLUS = 2,
        CROSS = 3,
    }

    public enum GCB_PAD_ATTRIBUTE_TYPE : int
    {
        FIXED_DIM = 1,
        TEXT = 2,
        TEAR_DROP = 3,
        SMD = 4,
        PTH = 5,
        NPTH = 6,
        VIA = 7,
        GOLD = 8,
        FILL = 9,
        NO_TEST = 10,
        VOID_FILL = 11,
        PLANE_TP = 12,
        PILOT = 13,
        SECOND_STAGE = 14,
        SLOT_ROUT = 15,
        SLOT_DRILL = 16,
        CANNED_DRILL = 17,
        ROUT_HOLE = 18,
        DRILL_TEXT = 19,
        FIDUCIAL = 20,
        REF_PT = 21,
        BARCODE = 22,
        PART_FIDUCIAL = 23,
        /// <summary>
        /// MAX_N_BOOL_ATTRIBUTES equals PART_FIDUCIAL 23, the last attribute; the attributes fill 1
        /// to 23, so an array indexed directly by value needs 24 slots, with index 0 unused.
        /// </summary>
        MAX_N_BOOL_ATTRIBUTES = 23,
    }

    public enum GCB_PANEL_OPTIONS : int
    {
        QUICK = 0,
        FULL = 1,
        NONE = 2,
    }

    public enum GCB_PART_TYPE : int
    {
        UNKNOWN = 0,
        BATTERY = 30,
        BRD_FID = 21,
        CADXY = 33,
        CAP = 1,
        CAP_NET = 2,
        CAP_VAR = 3,
        CONNECTOR = 4,
        CRYSTAL = 5,
        DIODE = 6,
        EDGE_CONNECTOR = 31,
        FET = 7,
        FET_ENHANCEMENT = 32,
        FID = 22,
        FUSE = 8,
        IC = 9,
        INDUCTOR = 10,
        INDUCTOR_VAR = 11,
        JUMPER = 12,
        LED = 26,
        MECH = 23,
        POTENTIOMETER = 13,
        RECTIFIER = 25,
        RES = 14,
        RES_NET = 15,
        RES_VAR = 16,
        SWITCH = 17,
        TESTPOINT = 24,
        THYRISTOR = 28,
        TRANSFORMER = 29,
        TRANSISTOR = 18,
        VARISTOR = 27,
        VR = 19,
        ZENER = 20,
        /// <summary>
        /// Declared by name, not by value, yet the types fill 0 to 33 without gaps, so END_LIST 34
        /// equals their count; GCB_MAX.PART_TYPES 255 sits far above it.
        /// </summary>
        END_LIST = 34,
    }

    public enum GCB_PHYSLAYER_SIDE : int
    {
        TOP = 0,
        BOTTOM = 1,
        INNER = 2,
        NONE = 3,
        // The consumers' spellings (003/004/006); component side is TOP, solder side BOTTOM. Per the same calls elsewhere,
        // GCB_PHYSLAYER_SIDE_BOTH marks inner layers, and the pair NON_/ELECTRICAL_LAYER of ClsAct_CreatePinNew.vb stands for TOP/BOTTOM.
        GCB_PHYSLAYER_SIDE_TOP = TOP, GCB_SIDE_TOP = TOP, GCB_PHYSLAYER_SIDE_FRONT = TOP, GCPHYSSIDE_TOP = TOP, GCB_PLS_TOP = TOP,
        GCB_PHYSLAYER_COMPONENT = TOP, GCB_PHYSLAYER_TOP = TOP, gcbPHYSLAYER_SIDE_TOP = TOP, GCBD_PLS_TOP = TOP, GCB_PS_TOP = TOP, GCB_TOP = TOP,
        PHL_SIDE_TOP = TOP, TopOrIn1Side = TOP, NON_ELECTRICAL_LAYER = TOP,
        GCB_PHYSLAYER_SIDE_BOT = BOTTOM, GCB_PHYSLAYER_SIDE_BACK = BOTTOM, GCB_PHYSLAYER_SOLDER = BOTTOM, GCB_SIDE_BOTTOM = BOTTOM,
        GCPHYSSIDE_BOTTOM = BOTTOM, SolderSide = BOTTOM, BOT = BOTTOM, GCB_PS_BOTTOM = BOTTOM, gcbPHYSLAYER_SIDE_BOTTOM = BOTTOM,
        GCBD_PLS_BOTTOM = BOTTOM, GCB_BOTTOM = BOTTOM, GCB_PHYSLAYER_BOTTOM = BOTTOM, GCB_PLS_BOT = BOTTOM, GCB_PLS_BOTTOM = BOTTOM,
        PHL_SIDE_BOTTOM = BOTTOM, ELECTRICAL_LAYER = BOTTOM,
        GCBD_PLS_INNER = INNER, GCB_PS_INNER = INNER, InnerSide = INNER, GCB_PHYSLAYER_SIDE_INNER = INNER, B_A_INS_LAYER = INNER, GCB_PLS_INNER = INNER,
        gcbPHYSLAYER_SIDE_INNER = INNER, GCB_PHYSLAYER_INTERNAL = INNER, GCPHYSSIDE_INNER = INNER, GCB_PHYSLAYER_SIDE_BOTH = INNER,
        /// <summary>
        /// The two both spellings differ: gcbTOP_AND_BOT_PHYSLAYER_SIDE and GCB_PHYSLAYER_BOTH are
        /// NONE 3, while GCB_PHYSLAYER_SIDE_BOTH, above, is INNER 2.
        /// </summary>
        GCB_PHYSLAYER_SIDE_NONE = NONE, gcbTOP_AND_BOT_PHYSLAYER_SIDE = NONE, GCB_PHYSLAYER_BOTH = NONE,
    }

    /// <summary>
    /// Constants that 006 ClsAct_CreateJobNo.vb imports; it takes GCB_POL_OPTION from here for the third argument of
    /// EDatalayer.CreatePad.
    /// </summary>
    public static class GCConst
    {
        /// <summary>
        /// Nested in GCConst, so callers must write GCConst.GCB_POL_OPTION; 0 is also what a
        /// default value of this type holds.
        /// </summary>
        public enum GCB_POL_OPTION : int
        {
            /// <summary>
            /// Dark, the pad's own polarity: the 0 that every other CreatePad call in 006 passes.
            /// </summary>
            GCB_POL_OPTION_DARK = 0,
        }
    }

    // Enum types that 006 names and no enum here holds; each member is the value of the enum that means it
    // (the callers pass them where that enum is taken, Option Strict Off).

    /// <summary>EDatalayer.CreateTrace's mode (CLSMain_BelbeRix.vb): the one mode, 0.</summary>
    public enum GCB_CREATE_TRACE_MODE : int { FROM_MARKED_SET = 0 }

    /// <summary>EDatalayer.CreatePad's shape (CLSMain_BelbeRix.vb): the aperture's own, 0.</summary>
    public enum GCB_CREATE_PAD_SHAPE : int { USE_APER_DEF = 0 }

    /// <summary>ELayerGroup.SetEditStatus (Frm_SetCheckBreakHole.vb, Frm_SetCuArea.vb).</summary>
    public enum GCBLayerEditStatus : int
    {
        /// <summary>
        /// Each member copies its GCB_LAYER_EDIT_STATUS value, so a cast between the two types
        /// keeps the state: ReadOnly 1 becomes VIEW.
        /// </summary>
        Off = GCB_LAYER_EDIT_STATUS.HIDE, ReadOnly = GCB_LAYER_EDIT_STATUS.VIEW, Edit = GCB_LAYER_EDIT_STATUS.EDIT,
    }

    /// <summary>ELayerGroup.SetEditStatus (Frm_SetJobNo.vb).</summary>
    public enum GCE_LAYER_EDIT_STATUS : int
    {
        /// <summary>
        /// No member holds 0, so a default value of this type or a cast of HIDE gives an unnamed
        /// value.
        /// </summary>
        GCD_LAYER_READ_ONLY = GCB_LAYER_EDIT_STATUS.VIEW, GCD_LAYER_EDITABLE = GCB_LAYER_EDIT_STATUS.EDIT,
    }

    /// <summary>Layer colours (Frm_SetJobNo.vb).</summary>
    public enum GCE_COLOR : int { GCD_BLUE = GCB_COLOR.BLUE, GCD_RED = GCB_COLOR.RED, GCD_YELLOW = GCB_COLOR.YELLOW }

    /// <summary>
    /// Layer colours by use (Frm_SetCheckBreakHole.vb): the keep-out layer red as Frm_SetBar_Out.vb colours its "keepout",
    /// the second layer red pads and yellow traces as the other preview forms colour theirs.
    /// </summary>
    public enum gcbColors : int
    {
        /// <summary>
        /// Both KEEPOUT and Component_Legend are RED 4, and Drill_Symbol is YELLOW 14, so the first
        /// two cannot both be case labels.
        /// </summary>
        gcbKEEPOUT_Color = GCB_COLOR.RED, gcbComponent_Legend_Color = GCB_COLOR.RED, gcbDrill_Symbol_Color = GCB_COLOR.YELLOW,
    }

    /// <summary>EDatalayer.SetToolList's list type and too-few action (Frm_SetJobNo.vb): an aperture list, tools added.</summary>
    public enum GCE_TOOL_LIST_TYPE : int { GCD_TOOL_LIST_STANDARD = GCB_TOOL_LIST_TYPE.ALIST }

    /// <summary>
    /// The one member takes GCB_TOO_FEW_TOOLS_ACTION.ADD_TOOLS, so its number follows that enum.
    /// </summary>
    public enum GCE_TOO_FEW_TOOLS_ACTION : int { GCD_TOO_FEW_TOOLS_ADJUST = GCB_TOO_FEW_TOOLS_ACTION.ADD_TOOLS }

    /// <summary>Units as Globals.GCBUNITS takes them (Frm_SetCheckLine.vb, CLSMain_BelbeRix.vb, FrmEditPanel.vb).</summary>
    public enum GCB_UNIT : int { GCBDU_MILLS = GCB_UNITS.MIL }

    /// <summary>Numbered as ClsAct_CreateLC.Unit ('1:mil 2:mm'), whose setter hands it to GCBUNITS as it is: 1 is mm there, the unit FrmMain_BelbeRix measures the panel in.</summary>
    public enum GCB_GLOBAL_DISTANCE_UNITS : int { MILS = 1 }

    /// <summary>
    /// Each unit takes its GCB_UNITS value, so a cast between EUnits and GCB_UNITS keeps the unit;
    /// GCB_GLOBAL_DISTANCE_UNITS.MILS is the literal 1 instead, so the two mil spellings need not
    /// carry the same number.
    /// </summary>
    public enum EUnits : int
    {
        GCBUNIT_INCHES = GCB_UNITS.INCH, GCBUNIT_MM = GCB_UNITS.MM, GCBUNIT_MILS = GCB_UNITS.MIL, GCBUNIT_MICRONS = GCB_UNITS.MCRN,
    }
}
