using System;
using System.Collections;
using Gerber.FilterEng;
using Gerber.CustomCmd;
using GCApp;
using WeldeNor;
using System.Windows.Forms;
using System.IO;
using System.Diagnostics;

namespace CopperBalance.CadXY
{
    public class CadXYLib
    {
        public const int IDS_GCB_CA_STR1 = 23784;//# Ignoring secondary traces,...ncrosses, when comparing these layers
        public const int IDS_GCB_CA_STR2 = 23785;//# Note: crosses and secondary traces are ignored when comparing layers

        ///*****************-------------CAD to XY------------------------******************
        public const int IDS_GCB_CAD_TITLE = 23836; // "Compare and merge cad and x-y data..."
        public const int IDS_GCB_CAD_STR1 = 23837; // "G&&&&&&&&&ive cad file name"
        public const int IDS_GCB_CAD_STR2 = 23838; // "G&&&&&&&&&kive x-y file name
        public const int IDS_GCB_CAD_STR3 = 23839; // "File &&&&&&&&&&&&&&&Options
        public const int IDS_GCB_CAD_STR4 = 23840; // "Compare c&&&&&&&&&&&&&&&&&&agings
        public const int IDS_GCB_CAD_STR5 = 23841; // "Merge c&&&&&&&&&&&&&&agings
        public const int IDS_GCB_CAD_STR6 = 23842; // "Units          
        public const int IDS_GCB_CAD_STR7 = 23843; // "Centr&&&&&&&&&&oid tolerance
        public const int IDS_GCB_CAD_STR8 = 23844; // "Angle t&&&&&&&&&&&&olerance
        public const int IDS_GCB_CAD_STR9 = 23845; // "CAD/X-&&&&&&&&&&&Y 1X Mirror
        public const int IDS_GCB_CAD_STR10 = 23846; // "Button for Units
        public const int IDS_GCB_CAD_STR11 = 23847; // "Button for Ref Des
        public const int IDS_GCB_CAD_STR12 = 23848; // "Button for X
        public const int IDS_GCB_CAD_STR13 = 23849; // "Button for Y
        public const int IDS_GCB_CAD_STR14 = 23850; // "Button for Part #
        public const int IDS_GCB_CAD_STR15 = 23851; // "Button for Package
        public const int IDS_GCB_CAD_STR16 = 23852; // "Button for Rotation
        public const int IDS_GCB_CAD_STR17 = 23853; // "Button for Fiducial
        public const int IDS_GCB_CAD_STR18 = 23854; // "Button for Side
        public const int IDS_GCB_CAD_STR19 = 23855; // "Ref Des Width Button
        public const int IDS_GCB_CAD_STR20 = 23856; // "X Width Button
        public const int IDS_GCB_CAD_STR21 = 23857; // "Y Width Button
        public const int IDS_GCB_CAD_STR22 = 23858; // "PN Width Button
        public const int IDS_GCB_CAD_STR23 = 23859; // "Pkg Width Button
        public const int IDS_GCB_CAD_STR24 = 23860; // "Rot Width Button
        public const int IDS_GCB_CAD_STR25 = 23861; // "Fid Width Button
        public const int IDS_GCB_CAD_STR26 = 23862; // "Side Width Button
        public const int IDS_GCB_CAD_STR27 = 23863; // "Centroids
        public const int IDS_GCB_CAD_STR28 = 23864; // "Angles
        public const int IDS_GCB_CAD_STR29 = 23865; // "Part numbers
        public const int IDS_GCB_CAD_STR30 = 23866; // "Packages
        public const int IDS_GCB_CAD_STR31 = 23867; // "&&&&&&&&&&&Merge
        public const int IDS_GCB_CAD_STR32 = 23868; // "Merge error. Could not set parameters
        public const int IDS_GCB_CAD_STR33 = 23869; // "Precision
        public const int IDS_GCB_CAD_STR34 = 23870; // "Ref des
        public const int IDS_GCB_CAD_STR35 = 23871; // "Merge Parameters
        public const int IDS_GCB_CAD_STR36 = 23872; // "Rotation calculation assumes counterclockwise
        public const int IDS_GCB_CAD_STR37 = 23873; // "rotation
        public const int IDS_GCB_CAD_STR38 = 23874; // "Fiducials
        public const int IDS_GCB_CAD_STR39 = 23875; // "Sides
        public const int IDS_GCB_CAD_STR40 = 23876; // "Check off items to control merge behavior for data from:
        public const int IDS_GCB_CAD_STR41 = 23877; // "Input x-y data delimited file
        public const int IDS_GCB_CAD_STR42 = 23878; // "File
        public const int IDS_GCB_CAD_STR43 = 23879; // "Open x-y file
        public const int IDS_GCB_CAD_STR44 = 23880; // "Open cad file
        public const int IDS_GCB_CAD_STR45 = 23881; // "Could not create merge parts.. (error c386)
        public const int IDS_GCB_CAD_STR46 = 23882; // "Number of header lines
        public const int IDS_GCB_CAD_STR47 = 23883; // "OK (don't save ...)
        public const int IDS_GCB_CAD_STR48 = 23884; // "Select field
        public const int IDS_GCB_CAD_STR49 = 23885; // "Save data to file ...
        public const int IDS_GCB_CAD_STR50 = 23886; // "Converter setup file
        public const int IDS_GCB_CAD_STR51 = 23887; // "File ...
        public const int IDS_GCB_CAD_STR52 = 23888; // "Help on using converter
        public const int IDS_GCB_CAD_STR53 = 23889; // "X-Y fields
        public const int IDS_GCB_CAD_STR54 = 23890; // "RefDes fields
        public const int IDS_GCB_CAD_STR55 = 23891; // "CAD fields
        public const int IDS_GCB_CAD_STR56 = 23892; // "Convert
        public const int IDS_GCB_CAD_STR57 = 23893; // "Layer group name: 
        public const int IDS_GCB_CAD_STR58 = 23894; // "Don't convert
        public const int IDS_GCB_CAD_STR59 = 23895; // "Enter a valid layer group name to hold the converted CAD data.
        public const int IDS_GCB_CAD_STR60 = 23896; // "Click an 'X' or 'Y' column heading, L, to select column delimited by commas.^^
        public const int IDS_GCB_CAD_STR61 = 23897; // "Click an 'X' or 'Y' column heading, L, to select column.^^
        public const int IDS_GCB_CAD_STR62 = 23898; // "Click the 'Refdes' column heading, L, to select column delimited by commas.
        public const int IDS_GCB_CAD_STR63 = 23899; // "Click the 'Refdes' column heading, L, to select column.^^
        public const int IDS_GCB_CAD_STR64 = 23900; // "Default
        public const int IDS_GCB_CAD_STR65 = 23901; // "Help
        public const int IDS_GCB_CAD_STR66 = 23902; // "X
        public const int IDS_GCB_CAD_STR67 = 23903; // "Y
        public const int IDS_GCB_CAD_STR68 = 23904; // "PN
        public const int IDS_GCB_CAD_STR69 = 23905; // "Pkg
        public const int IDS_GCB_CAD_STR70 = 23906; // "Rot
        public const int IDS_GCB_CAD_STR71 = 23907; // "Fid
        public const int IDS_GCB_CAD_STR72 = 23908; // "Side
        public const int IDS_GCB_CAD_STR73 = 23909; // "Cancel
        public const int IDS_GCB_CAD_STR74 = 23910; // "Select the CAD data rotation value.  Should be counterclockwise if x1 mirroring and correct if not mirrored.
        public const int IDS_GCB_CAD_STR75 = 23911; // "'1X' (CCW) has same effect as '180 degrees' (CW)
        public const int IDS_GCB_CAD_STR76 = 23995; // "Centroid should lie within part extents
        public const int IDS_GCB_CAD_STR77 = 23996; // "Centroid must be within,...mm of 
        public const int IDS_GCB_CAD_STR78 = 23997; // "Are you sure you want to cancel
        public const int IDS_GCB_CAD_STR79 = 23998; // "Cancel merge comparison
        public const int IDS_GCB_CAD_STR80 = 23999; // "Compare and/or merge summary:
        public const int IDS_GCB_CAD_STR81 = 27002; // " (comparison only - edit was discarded)
        public const int IDS_GCB_CAD_STR82 = 27003; // "Cancel pressed. Start over and "
        public const int IDS_GCB_CAD_STR83 = 27004; // "Save and import data after click Compare button..)
        public const int IDS_GCB_CAD_STR84 = 27005; // "Missing %1!s! data.  %2!s! is missing.
        public const int IDS_GCB_CAD_STR85 = 27006; // "Compare cancelled. Try again...
        public const int IDS_GCB_CAD_STR86 = 27007; // " Edit aborted.
        public const int IDS_GCB_CAD_STR87 = 27008; // "Merge and/or edit summary:         Layer is now named 
        public const int IDS_GCB_CAD_STR88 = 27009; // "centroids are off by %1!s! %2!s!
        public const int IDS_GCB_CAD_STR89 = 27010; // ", centroids are off by %1!s! %2!s! at %3!s! %4!s!
        public const int IDS_GCB_CAD_STR90 = 27011; // "There are %1!d! %2!s! shapes matched to %3!s! part "
        public const int IDS_GCB_CAD_STR91 = 27012; // "There are %1!d! %2!s! shapes matched to part "
        public const int IDS_GCB_CAD_STR92 = 27013; // "There are %1!d! %2!s! parts matched to %3!s! shape "
        public const int IDS_GCB_CAD_STR93 = 27014; // "There are %1!d! %2!s! shapes matched to %3!s! part "
        public const int IDS_GCB_CAD_STR94 = 27015; // "There are no %1!s! parts near "
        public const int IDS_GCB_CAD_STR95 = 27016; // "Number of parts, not in CAD file, found in %1!s! data = %2!s!     "
        public const int IDS_GCB_CAD_STR96 = 27017; // "Number of parts, not matched in CAD file, found in %1!s! data = %2!s!     "
        public const int IDS_GCB_CAD_STR97 = 27018; // "All %1!s! parts have matching CAD parts "
        public const int IDS_GCB_CAD_STR98 = 27019; // "Number of parts, not in %1!s! data, found in CAD file = %2!s!          "
        public const int IDS_GCB_CAD_STR99 = 27020; // "Number of CAD parts not matched with %1!s! parts = %2!s!          "
        public const int IDS_GCB_CAD_STR100 = 27021; // "All CAD parts have corresponding %1!s! parts  "
        public const int IDS_GCB_CAD_STR101 = 27022; // "Number of parts with multiple CAD parts (extra %1!s! parts) = %2!s!     "
        public const int IDS_GCB_CAD_STR102 = 27023; // "All parts have unique matching CAD parts of %1!s! data  "
        public const int IDS_GCB_CAD_STR103 = 27024; // "Number of parts whose centroids are off by more than %1!s! %2!s! = %3!s!     "
        public const int IDS_GCB_CAD_STR104 = 27025; // "(Use Edit, Undo to get previous data)     "
        public const int IDS_GCB_CAD_STR105 = 27189; // "Rotation value differs by "
        public const int IDS_GCB_CAD_STR106 = 27190; // "Parts whose rotations differ by more than 0.1 degree = %1!s!     ";

        private const string strCnvKeyIsFieldDelimited = "IS_FIELD_DELIMITED";
        private const string strCnvKeyUnits = "UNITS";
        private const string strCnvKeyRotType = "ROTATION_TYPE";
        private const string strCnvKeyScale = "SCALE_FACTOR";
        private const string strCnvKeyDelimiter = "FIELD_DELIMITER";
        private const string strCnvKeyNumHeaderLines = "NUM_HEADER_LINES";
        private const string strCnvKeyRefDesFieldOrCol = "REF_DES_FIELD_OR_COLUMN";
        private const string strCnvKeyXFieldOrCol = "X_FIELD_OR_COLUMN";
        private const string strCnvKeyYFieldOrCol = "Y_FIELD_OR_COLUMN";
        private const string strCnvKeyPNFieldOrCol = "PART_NUMBER_FIELD_OR_COLUMN";
        private const string strCnvKeyPkgFieldOrCol = "PACKAGE_FIELD_OR_COLUMN";
        private const string strCnvKeyRotFieldOrCol = "ROTATION_FIELD_OR_COLUMN";
        private const string strCnvKeyFidFieldOrCol = "FIDUCIAL_FIELD_OR_COLUMN";
        private const string strCnvKeySideFieldOrCol = "SIDE_FIELD_OR_COLUMN";

        // Widths are only used for fixed-column widths.
        private const string strCnvKeyRefDesWidth = "REF_DES_COLUMN_WIDTH";
        private const string strCnvKeyXWidth = "X_COLUMN_WIDTH";
        private const string strCnvKeyYWidth = "Y_COLUMN_WIDTH";
        private const string strCnvKeyPNWidth = "PART_NUMBER_COLUMN_WIDTH";
        private const string strCnvKeyPkgWidth = "PACKAGE_COLUMN_WIDTH";
        private const string strCnvKeyRotWidth = "ROTATION_COLUMN_WIDTH";
        private const string strCnvKeyFidWidth = "FIDUCIAL_COLUMN_WIDTH";
        private const string strCnvKeySideWidth = "SIDE_COLUMN_WIDTH";


        /// <summary>
        /// These lists are cleared at the start of each compare, so they only hold lines from the
        /// latest run.
        /// </summary>
        private ArrayList unmatched_gc_err_strs = new ArrayList();
        private ArrayList unmatched_cad_err_strs = new ArrayList();
        private ArrayList centroids_off_err_strs = new ArrayList();
        private ArrayList angles_off_err_strs = new ArrayList();
        private ArrayList extra_cad_err_strs = new ArrayList();
        private ArrayList unmatched_Refdes_err_strs = new ArrayList();

        private string unmatched_gc_err_summary_str;
        private string unmatched_cad_err_summary_str;
        private string centroids_off_err_summary_str;
        private string angles_off_err_summary_str;
        private string extra_cad_err_summary_str;
        private string merge_or_comapare_summary_str;
        private string unmatched_refdesg_summary_str;


        private Merge_settings_class merge_settings;
        public string app_name = "";
        public bool bMerge = true;


        //	This routine is the main one for comparing and merging CAD XY data
        //	to XY data.  For comparing, it performs the following tasks:
        //		- Create a part list for the CAD data.
        //		- Create a part list for the X-Y data.
        //		- For each X-Y part, find the closest unmarked CAD part whose
        //		  centroid lies within the extents of the X-Y part, and mark it.
        //		- Compare centroids, OK if they are within the tolerance.
        //		- Report which parts are rotated differently.
        //		- Report which parts have inconsistent refdes.
        //		- Report unmatched parts of both sets and X-Y parts that have
        //		  several CAD parts within their extents.
        //
        //	When it is doing a Merge, the routine adds the following tasks.
        //		- Matched parts are used to create a part in the destination layer.
        // 			+ Use either the X-Y centroid, or else compute the centroid based
        //			  on the part extents.
        //



        public class Merge_settings_class
        {
            public bool is_use_gc_centroid;
            public bool is_use_gc_ref_des;
            public bool is_use_gc_pn;
            public bool is_use_gc_fid;
            public bool is_use_gc_rot;
            public bool is_use_gc_pkg;

            public EDatalayer dest_lyr;
            public EDatalayer gc_lyr;
            public EDatalayer cad_lyr;
            public double centroid_tolerance;

            public Merge_settings_class()
            {
                is_use_gc_centroid = true;
                is_use_gc_ref_des = false;
                is_use_gc_pn = false;
                is_use_gc_rot = true;
                is_use_gc_pkg = true;
                is_use_gc_fid = false;
                centroid_tolerance = 0;
                gc_lyr = null;
                cad_lyr = null;
                dest_lyr = null;
            }
        }

        /// <summary>
        /// bmerge is only stored in bMerge. do_lyr_compare_merge takes its own is_merge argument
        /// instead.
        /// </summary>
        public CadXYLib(bool bmerge)
        {
            app_name = "";
            merge_settings = new Merge_settings_class();
            bMerge = bmerge;
        }

        //get merge settings
        public Merge_settings_class GetMergeSetting()
        {
            return merge_settings;
        }

        //
        //	This routine determines whether a point is within the bounds of
        //	a rectangle.  Returns TRUE if so.
        //
        public bool pt_in_rect(double x, double y, ERect r)
        {
            bool bpt;

            // All bounds are inclusive, so a point lying exactly on an edge counts as inside.
            if ((x < r.xMin) || (x > r.xMax))
            {
                bpt = false;
            }
            else if ((y < r.yMin) || (y > r.yMax))
            {
                bpt = false;
            }
            else
            {
                bpt = true;
            }
            return bpt;
        }

        //	This routine returns the distance between two points.
        //
        private double get_dist(double x1, double y1,double x2,double y2)
        {
            double x_diff,y_diff;
            double parallel_axes_dist = 0;

            x_diff = x1 - x2;
            y_diff = y1 - y2;
            // Identical points return 0 directly. Any other pair gives the Euclidean distance, for
            // example (0,0) to (3,4) gives 5.
            if ( x_diff == 0 && y_diff == 0)
            {
                parallel_axes_dist = 0;
            }
            else
            {
                x_diff *= x_diff;
                y_diff *= y_diff;
                parallel_axes_dist = Math.Sqrt(x_diff + y_diff);
            }
            return parallel_axes_dist;
        }



        //	This routine builds a string to report the refdes if it has
        //	one or to identify the part by x-y location if there is no refdes.
        //
        private string get_which_part(WeldeNor.EPartList iter, bool bAppendXY)
        {
            string s;

            s = iter.RefDes.Trim();
            if (String.IsNullOrEmpty(s))
            {
                // With no refdes, the part is identified by its centroid alone. With a refdes and
                // bAppendXY set, the coordinates are appended with no space between.
                s = "(" + iter.x.ToString() + "," + iter.y.ToString() + ")";
            }
            else if (bAppendXY)
            {
                s += "(" + iter.x.ToString() + "," + iter.y.ToString() + ")";
            }
            return s;
        }

        //	This routine quits with an error message.
        //
        private void quit_err(string err_str)
        {
            MessageBox.Show(err_str, app_name);
            // The compare/merge stops here; the host program goes on (CADXYM.Merge catches this).
            throw new OperationCanceledException(err_str);
        }


        /*------------------
        Perform comparison between gc layer and cad layer
        return: destination phy layer name
        --------------------*/
        public string do_lyr_compare_merge(bool is_merge,EDatalayer gc_lyr,EDatalayer cadxy_lyr,EDatalayer dest_lyr, double centroid_tolerance)
        {
            int gc_part_num, cad_part_num;
            int unused_cad_part_cnt = 0;
            int unused_gc_part_cnt = 0;
            int multiple_matched_part_cnt = 0;
            int center_off_part_cnt = 0;
            int angle_off_part_cnt = 0;
            int merged_part_cnt = 0;
            int multi_refdes_cnt = 0;
            double percent_complete, prev_percent_complete, dist;
            string dest_layer_str = "";

            //Get part list of gc layer and cad layer.
            EPartList gc_iter = new EPartList();
            EPartList cad_iter = new EPartList();
            EPartList merge_iter = new EPartList(); ;

            merge_settings.gc_lyr = gc_lyr;
            merge_settings.cad_lyr = cadxy_lyr;
            merge_settings.dest_lyr = dest_lyr;

            int cad_matched_cnt;
            ERect r = new ERect();
            int minloc;
            double minDist = 0;
            double err_amt = 0;

            int cur_cad_cnt = 0;
            int ret;
            int part_cnt = 0;
            string unit_str = WeldeNor.Gf.GetUnitString(WeldeNor.Gf.JobUnit);
            string productName = "";

            WeldeNor.Gf.GetGCProductInfo(ref app_name, ref productName);
            gc_iter = gc_lyr.CreatePartList();
            cad_iter = cadxy_lyr.CreatePartList();
            merged_part_cnt = 0;
            gc_part_num = 0;
            // This first pass only counts GC parts for the progress value. The list is then
            // rewound so the matching loop starts again from the first part.
            while (gc_iter.Next())
            {
                gc_part_num += 1;
            }
            gc_iter.GoBeforeFirst();

            prev_percent_complete = 0;
            percent_complete = 0;
            unused_gc_part_cnt = 0;
            unused_cad_part_cnt = 0;
            multiple_matched_part_cnt = 0;
            center_off_part_cnt = 0;
            angle_off_part_cnt = 0;

            multi_refdes_cnt = 0;

            unmatched_gc_err_strs.Clear();
            unmatched_cad_err_strs.Clear();
            centroids_off_err_strs.Clear();
            angles_off_err_strs.Clear();
            extra_cad_err_strs.Clear();
            unmatched_Refdes_err_strs.Clear();

            string gc_1p0s, sep;

            // In merge mode, every unmatched-part line gets the edit-aborted note, and centroid,
            // angle and refdes lines end with a period. In compare mode, both suffixes are empty.
            if (is_merge == true)
            {
                sep = ".";
                gc_1p0s = WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR86);
            }
            else
            {
                sep = "";
                gc_1p0s = "";
            }

            // Marks left from earlier work are cleared so that IsMarked only reflects matches made
            // in this run.
            Gf.Unmark();

            // Editing is switched off for every layer group before matching. Only the destination
            // layer is switched back on, one part at a time, in merge_parts.
            new WeldeNor.ELayerGroup("ALL").SetEditStatus(GCB_LAYER_EDIT_STATUS.GCB_EDIT_OFF);

            // For each GC part, find the closest CAD part.
            // For that match, calculate differences in centroid, angle and refdes.

            while (gc_iter.Next())
            {
                // Progress is the share of GC parts handled before this one. For example, 3 of 12
                // handled gives 25. The value is kept only in these locals.
                percent_complete = ((double)cur_cad_cnt / gc_part_num) * 100;
                if (prev_percent_complete != percent_complete)
                {
                    prev_percent_complete = (int)percent_complete;
                }
                cur_cad_cnt++;

                cad_matched_cnt = 0;
                WeldeNor.Gf.JumpXY(new WeldeNor.EDistance(gc_iter.x), new WeldeNor.EDistance(gc_iter.y));
                r = gc_iter.GetPartExtents();
                cad_iter = cadxy_lyr.CreateBoundedPartList(r, false);

                ret = 0; ;

                minloc = 0;

                part_cnt = 0;
                cad_part_num = 0;

                while (cad_iter.Next())
                {
                    cad_part_num += 1;//increment total cad part cnt
                    // The bounded list is filtered again by centroid, so only CAD parts whose
                    // centroid lies inside the GC part's extents are counted. The rectangle edges
                    // count as inside.
                    if (pt_in_rect(cad_iter.x, cad_iter.y, r) == true)
                    {
                        // This counts every CAD centroid inside the extents, including parts
                        // already marked by an earlier GC part. So cad_matched_cnt can exceed
                        // part_cnt.
                        cad_matched_cnt += 1; //initialize close part cnt
                        if (cad_iter.IsMarked == false)
                        {
                            part_cnt += 1;
                            dist = get_dist(gc_iter.x, gc_iter.y, cad_iter.x, cad_iter.y);
                            // The check on part_cnt == 1 makes the first unmarked candidate seed
                            // minDist. Without it, the smallest distance left over from the
                            // previous GC part could stop every candidate here from being chosen.
                            if ((dist < minDist) || (part_cnt == 1))
                            {
                                minDist = dist;
                                // minloc is the 1-based position of the nearest candidate among
                                // all parts in the bounded list, marked or not. The walk below
                                // counts Next() calls the same way, so both counts must stay in
                                // step.
                                minloc = cad_part_num;
                            }
                        }
                    }
                }
                if (part_cnt == 0)
                {
                    // Found no matching CAD parts.
                    string s = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR84), 
                            app_name, get_which_part(gc_iter, true) }) + gc_1p0s;
                    unmatched_gc_err_strs.Add(s);
                    ++unused_gc_part_cnt;
                }
                else
                {
                    // The bounded list is rewound and stepped forward again to land the iterator
                    // on the chosen part, because the scan above left it past the end.
                    cad_iter.GoBeforeFirst();
                    ret = 0;

                    //get the last minLoc cad part that is not marked.
                    while (ret < minloc)
                    {
                        if (cad_iter.Next()) // selecting part with min distance from gc data.
                        {
                            ret += 1;
                        }
                    }
                    if (ret != minloc)
                    {
                        quit_err(WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR32));
                    }

                    // Marking stops one CAD part from being matched to two GC parts. GC parts
                    // visited later only see the CAD parts that remain unmarked. All marks are
                    // cleared again after the unused-part scan below.
                    cad_iter.IsMarked = true;

                    if (is_merge == true)
                    {
                        merge_parts(gc_iter, cad_iter);			
                    }

                    merged_part_cnt += 1;


                    // Calculate parallel axes distance between matched parts

                    // centroid difference of matching parts in mil / mm
                    if (minDist > centroid_tolerance)
                    {
                        string s = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR88),
                                        minDist.ToString("##,###,##0.0#####"), unit_str }) + 
                            WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR89), 
                                        get_which_part(cad_iter, false), app_name, get_which_part(gc_iter, true) }) + sep;
                        centroids_off_err_strs.Add(s);
                        ++center_off_part_cnt;
                    }

                    // angular difference when connected rotation is different

                    err_amt = gc_iter.Rotation - cad_iter.Rotation;
                    if (err_amt != 0)
                    {
                        string s = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR105), 
                                err_amt.ToString("##0.0#") }) + 
                            WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR89), 
                                get_which_part(cad_iter, false), app_name, get_which_part(gc_iter, true) }) + sep;
                        angles_off_err_strs.Add(s);
                        ++angle_off_part_cnt;
                    }

                    // Inconsistent refdes
                    string refdes1 = gc_iter.RefDes.Trim();
                    string refdes2 = cad_iter.RefDes.Trim();
                    // Reference designators are compared only when both trimmed values are
                    // non-empty, so a part with no refdes never counts as inconsistent.
                    // string.Compare here is case-sensitive.
                    if (refdes1.Length != 0 && refdes2.Length != 0)
                    {
                        if (string.Compare(refdes1, refdes2) != 0)
                        {
                            string s = "Inconsistent reference designator: " +
                                WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR89), 
                                    get_which_part(cad_iter, false), app_name, get_which_part(gc_iter, true) }) + sep;
                            unmatched_Refdes_err_strs.Add(s);
                            ++multi_refdes_cnt;
                        }
                    }
                }
                if (cad_matched_cnt > 1)
                {
                    string s = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR90), 
                            cad_matched_cnt.ToString(), app_name, get_which_part(gc_iter, true) });
                    extra_cad_err_strs.Add(s);
                    // When part_cnt is 0, every CAD part inside the extents was already taken by
                    // earlier GC parts. Only the count is reported then, with no chosen part.
                    if (part_cnt > 0) //if parts are matched, report extra cad data.
                    {
                        if (is_merge == true)
                        {
                            // Each pass through this block adds exactly one entry and then
                            // increments multiple_matched_part_cnt. The list is cleared at the
                            // start of each compare, so the index points at the entry just added.
                            extra_cad_err_strs[multiple_matched_part_cnt] = 
                                extra_cad_err_strs[multiple_matched_part_cnt]?.ToString() + 
                                WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR91), 
                                    get_which_part(cad_iter, true) });
                        }
                        else
                        {
                            extra_cad_err_strs[multiple_matched_part_cnt] = 
                                extra_cad_err_strs[multiple_matched_part_cnt]?.ToString() + 
                                WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR92), 
                                    get_which_part(cad_iter, true) });
                        }
                    }
                    else  // if not matched, report extra cad data.
                    {
                        extra_cad_err_strs[multiple_matched_part_cnt] = 
                            extra_cad_err_strs[multiple_matched_part_cnt]?.ToString() + 
                            WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR93), 
                                app_name });
                    }
                    ++multiple_matched_part_cnt;
                }
            }

            // A fresh full part list is needed here, because cad_iter still points at the last
            // bounded list.
            cad_iter = cadxy_lyr.CreatePartList();

            while (cad_iter.Next()) // look for unused CAD data
            {
                if (cad_iter.IsMarked == false)
                {
                    string s =
                        WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR94), 
                                app_name, get_which_part(cad_iter, true) }) + gc_1p0s;
                    unmatched_cad_err_strs.Add(s);
                    ++unused_cad_part_cnt;
                }
            }

            cad_iter = cadxy_lyr.CreatePartList();
            while (cad_iter.Next())  // unmark the cad data
            {
                if (cad_iter.IsMarked == true)
                {
                    cad_iter.IsMarked = false;
                }
            }

            // cad_part_num is reused here as the total of reported problems. It no longer holds a
            // part count.
            cad_part_num = unused_cad_part_cnt + unused_gc_part_cnt + multiple_matched_part_cnt + center_off_part_cnt +
                multi_refdes_cnt;

            if (unused_gc_part_cnt > 0)
            {
                if (is_merge == true)
                {
                    unmatched_gc_err_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR95), 
                                        unused_gc_part_cnt.ToString(), app_name });
                }
                else
                {
                    unmatched_gc_err_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR96), 
                            unused_gc_part_cnt.ToString(), app_name });
                }
            }
            else
            {
                unmatched_gc_err_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR97), 
                        app_name });

            }

            if (unused_cad_part_cnt > 0)
            {
                if (is_merge == true)
                {
                    unmatched_cad_err_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR98), 
                            unused_cad_part_cnt.ToString() });

                }
                else
                {
                    unmatched_cad_err_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR99), 
                            unused_cad_part_cnt.ToString() });
                }
            }
            else
            {
                unmatched_cad_err_summary_str = WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR100);
            }

            if (multiple_matched_part_cnt > 0)
            {

                extra_cad_err_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR101), 
                            multiple_matched_part_cnt.ToString(), app_name });

            }
            else
            {
                extra_cad_err_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR102), 
                        app_name });
            }

            centroids_off_err_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR103), 
                            center_off_part_cnt.ToString(), centroid_tolerance.ToString("##,###,##0.0#####"), unit_str });
            if (center_off_part_cnt > 0)
            {
                centroids_off_err_summary_str += WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR104);
            }
            angles_off_err_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR106), 
                    angle_off_part_cnt.ToString() });
            if (angle_off_part_cnt > 0)
            {
                angles_off_err_summary_str += WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR104);
            }
            if (multi_refdes_cnt > 0)
            {
                // When no refdes is inconsistent, this summary keeps its earlier value from a
                // previous call, or stays null.
                unmatched_refdesg_summary_str = multi_refdes_cnt.ToString() + " inconsistent reference designator(s)";
            }

            merge_or_comapare_summary_str = WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR80), 
                    cadxy_lyr.LayerGroupText, app_name, gc_lyr.LayerGroupText }) + Environment.NewLine + Environment.NewLine + "                                       " 
                + merged_part_cnt.ToString();

            if (is_merge == false)
            {
                merge_or_comapare_summary_str += WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR81);
            }

            if (is_merge == true)
            {
                // The destination layer is moved only after all parts are merged. The move also
                // replaces the GC and CAD layer references held in merge_settings.
                MovetoRelatedPhyLayer(gc_lyr, dest_lyr);   // let merged layer in the same physical layer as sourc gc layer.
                merge_or_comapare_summary_str += WeldeNor.Gf.PrintfString(new string[] { WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR87), 
                    dest_lyr.LayerGroupText });
            }

            WeldeNor.Gf.RedisplayAllWindows();

            // dest_layer_str is never assigned in this method, so the return value is always an
            // empty string.
            return dest_layer_str;
        }

        #region Create merged part
        private void merge_parts(WeldeNor.EPartList gc_iter, WeldeNor.EPartList cad_iter)
        {
            part_info_struct part_info = new part_info_struct();

            WeldeNor.ERect cad_r = new ERect();

            WeldeNor.EPartList merge_iter = new EPartList();

            WeldeNor.EDatalayer dest_lyr = merge_settings.dest_lyr;

            populate_merge_part_info(gc_iter, cad_iter, ref part_info);

            // The destination layer is put into part-creation mode for every merged part, because
            // all layers had editing switched off before the matching loop.
            dest_lyr.EditStatus = GCB_LAYER_EDIT_STATUS.GCB_EDIT_ON_USE_NEW_LAYERS;	//put on create parts mode
            new WeldeNor.ELayerGroup(dest_lyr.LayerGroupText).CreateParts(new WeldeNor.EDistance(part_info.x), 
                new WeldeNor.EDistance(part_info.y), 
                gc_iter.Rotation,
                part_info.ref_des,
                part_info.partnum, 
                part_info.aper_name, 
                part_info.fid, 
                part_info.pkg_alias_name, 
                gc_iter.PartType);
            merge_iter = dest_lyr.CreatePartList();

            merge_iter.GoBeforeFirst();
            // This relies on the part just created by CreateParts being the last one in the
            // destination list. The fiducial group and the later centroid and rotation overrides
            // are applied to that part.
            if (merge_iter.Last()) //move to the last created part.
            {
                merge_iter.PartFidGroup = part_info.fid;
            }
            else
            {
                 quit_err(WeldeNor.Gf.GetStringFromID(IDS_GCB_CAD_STR45));
            }

            if (merge_settings.is_use_gc_centroid == true)
            {
                merge_iter.x = gc_iter.x;	//use gc centroid
                merge_iter.y = gc_iter.y;
            }
            else
            {
                GCB_UNITS save_units;
                save_units = WeldeNor.Gf.JobUnit;
                // The job unit is switched to inches around reading the extents, so the rectangle
                // is read in inches. It is restored right after, so later calls see the caller's
                // unit again.
                WeldeNor.Gf.JobUnit = GCB_UNITS.GCB_UNITS_INCHES;
                cad_r = gc_iter.GetPartExtents(); //get centroid for gc data.  gc data should usually use x1 mirror, so use gc data for centroid.
                // The CAD offset from the GC extents centre is added to the GC centroid. The
                // centre is (xMin + xMax) / 2. For example, GC x 10, extents 8 to 14 (centre 11)
                // and CAD x 10.5 give 10 + 10.5 - 11 = 9.5.
                merge_iter.x = gc_iter.x + cad_iter.x - cad_r.xMin / 2 - cad_r.xMax / 2;
                merge_iter.y = gc_iter.y + cad_iter.y - cad_r.yMin / 2 - cad_r.yMax / 2;
                WeldeNor.Gf.JobUnit = save_units;
            }

            if (merge_settings.is_use_gc_rot == false)
            {
                merge_iter.Rotation = cad_iter.Rotation;//use cad rotation
            }
        }


        private void populate_merge_part_info(WeldeNor.EPartList gc_iter, WeldeNor.EPartList cad_iter, 
            ref part_info_struct part_info)
        {
            EBOM bom = new EBOM();

            if (merge_settings.is_use_gc_centroid == true)
            {
                part_info.x = gc_iter.x;
                part_info.y = gc_iter.y;
            }
            else
            {
                part_info.x = cad_iter.x;
                part_info.y = cad_iter.y;
            }

            part_info.ref_des = (merge_settings.is_use_gc_ref_des == true) ? gc_iter.RefDes : cad_iter.RefDes;
			part_info.partnum =	(merge_settings.is_use_gc_pn == true) ? gc_iter.PartNumber : cad_iter.PartNumber;
            // rot is filled in but never read. CreateParts always gets the GC rotation, which
            // merge_parts overrides afterwards when is_use_gc_rot is false.
            part_info.rot = (merge_settings.is_use_gc_rot == true) ? gc_iter.Rotation : cad_iter.Rotation;
            part_info.fid = (merge_settings.is_use_gc_fid) ? gc_iter.PartFidGroup : cad_iter.PartFidGroup;
            // The aperture name always comes from the GC part, and is_top_part is always true,
            // whatever the settings say.
            part_info.aper_name = gc_iter.PackageName;
            part_info.pkg_alias_name = (merge_settings.is_use_gc_pkg == true) ? gc_iter.PackageAliasName : cad_iter.PackageAliasName;
            part_info.is_top_part = true;
            return;
        }
        #endregion

        #region Merge dest layer to the same physical layer of gc layer
        //merge dest layer to the same physical layer of gc layer
        private void MovetoRelatedPhyLayer(EDatalayer gc_layer, EDatalayer merged_lyr)
        {
            GCB_LAYER_TYPE phy_lyr_type = GCB_LAYER_TYPE.GCB_LAYER_TYPE_UNASSIGNED;
            int phy_lyr_no = gc_layer.GetPhysicalLayerNum(ref phy_lyr_type);

            // The text after the last '.' of the GC layer group name must parse as an integer, or
            // int.Parse throws. With no '.', the whole name is parsed.
            int idx = gc_layer.LayerGroupText.LastIndexOf('.');
            int num = int.Parse(gc_layer.LayerGroupText.Substring(idx + 1));

            GCB_LAYER_TYPE lyr_type = GCB_LAYER_TYPE.GCB_LAYER_TYPE_UNASSIGNED;
            int dest_phy_layer_num = merged_lyr.GetPhysicalLayerNum(ref lyr_type);

            string cad_lyr_txt = this.GetMergeSetting().cad_lyr.LayerGroupText;


            // Nothing is moved unless the GC layer is assigned to a physical layer. In that case
            // the destination and the stored layer references stay as they were.
            if (phy_lyr_type == GCB_LAYER_TYPE.GCB_LAYER_TYPE_PHYSICAL)
            {
                EPhysicalLayers phylyrs = new EPhysicalLayers();
                EPhysicalLayer phylyr = (EPhysicalLayer)phylyrs[phy_lyr_no];
                // The destination layer is moved out of the unassigned set into the GC layer's
                // physical layer. Afterwards the destination is renamed to the group text of the
                // physical layer's first data layer.
                phylyr.MoveDataLayerFromUnassigned(dest_phy_layer_num, 0);
                merged_lyr.LayerGroupText = phylyr.GetNthDataLayer(1).LayerGroupText;

                // The GC layer is looked up again at position num + 1, using the number parsed
                // from its name, because the move can shift data-layer positions.
                this.GetMergeSetting().gc_lyr = (EDatalayer)phylyr.GetNthDataLayer(num + 1);

                ELayerGroup lg1 = new ELayerGroup(cad_lyr_txt);
                this.GetMergeSetting().cad_lyr = (EDatalayer)lg1[1];
            }
        }
        #endregion

        public void show_merge_errs(string stext)
        {
            frResults fr = new frResults(this);
            fr.SetText(unmatched_gc_err_strs, unmatched_cad_err_strs, extra_cad_err_strs, 
                centroids_off_err_strs, angles_off_err_strs, unmatched_Refdes_err_strs);

            fr.setCaptions(merge_or_comapare_summary_str, unmatched_gc_err_summary_str, unmatched_cad_err_summary_str,
                extra_cad_err_summary_str, centroids_off_err_summary_str, 
                angles_off_err_summary_str, unmatched_refdesg_summary_str);

            // The results window is shown modeless and owned by the host application's main
            // window.
            IntPtr parenthWnd = WeldeNor.Gf.GetAppMainWinHwnd();

            fr.Show(NativeWindow.FromHandle(parenthWnd));
        }


        //print out
        public bool WritePrint(bool bsave, string spath)
        {
            bool bsuccess = true;
            // Any existing file at spath is overwritten. In print mode the file is only temporary
            // and is deleted afterwards.
            StreamWriter sw = new StreamWriter(spath);
            string sapp = app_name;

            sw.WriteLine(sapp); //append app name
            sw.WriteLine(merge_or_comapare_summary_str);
            sw.WriteLine("");

            sw.WriteLine(unmatched_gc_err_summary_str); // 1 line
            for (int i = 0; i < unmatched_gc_err_strs.Count; i++)
            {
                sw.WriteLine(unmatched_gc_err_strs[i]);
            }
            sw.WriteLine("");
            sw.WriteLine(unmatched_cad_err_summary_str); // 1 line
            for (int i = 0; i < unmatched_cad_err_strs.Count; i++)
            {
                sw.WriteLine(unmatched_cad_err_strs[i]);
            }
            sw.WriteLine("");
            sw.WriteLine(extra_cad_err_summary_str); // 1 line
            for (int i = 0; i < extra_cad_err_strs.Count; i++)
            {
                sw.WriteLine(extra_cad_err_strs[i]);
            }
            sw.WriteLine("");
            sw.WriteLine(centroids_off_err_summary_str); // 1 line
            for (int i = 0; i < centroids_off_err_strs.Count; i++)
            {
                sw.WriteLine(centroids_off_err_strs[i]);
            }
            sw.WriteLine(""); // 1 line
            sw.WriteLine(angles_off_err_summary_str); // 1 line
            for (int i = 0; i < angles_off_err_strs.Count; i++)
            {
                // Angle and refdes lines are indented by one space, unlike the other sections.
                sw.WriteLine(" " + angles_off_err_strs[i]?.ToString());
            }
            sw.WriteLine("");
            sw.WriteLine(unmatched_refdesg_summary_str); // 1 line
            for (int i = 0; i < unmatched_Refdes_err_strs.Count; i++)
            {
                sw.WriteLine(" " + unmatched_Refdes_err_strs[i]?.ToString());
            }
            sw.WriteLine("");

            sw.Close();

            if (bsave == false)
            {
                try
                {
                    ProcessStartInfo proc_infor = new ProcessStartInfo();
                    proc_infor.Verb = "print";
                    proc_infor.FileName = spath;
                    proc_infor.CreateNoWindow = true;
                    proc_infor.WindowStyle = ProcessWindowStyle.Hidden;

                    Process proc = new Process();
                    proc.StartInfo = proc_infor;
                    proc.Start();

                    // Check if it is done so we don't delete the file away from the print job.
                    // The actual print job itself is a process under another name.

                    long last_time = -1; //ticks

                    // This spins until the print process's CPU time stops changing between two
                    // reads. The code then waits for the print handler process to exit.
                    while (last_time != proc.TotalProcessorTime.Ticks)
                    {
                        last_time = proc.TotalProcessorTime.Ticks;
                    }
                    proc.WaitForExit();

                    // If the process has no window that accepts a close request, it is killed
                    // instead.
                    if (!proc.HasExited && proc.CloseMainWindow() == false)
                    {
                        proc.Kill();
                    }

                }
                catch (Exception err_msg)
                {
                    string x = err_msg.Message;
                    if (File.Exists(spath))
                    {
                        File.Delete(spath);
                    }
                    return false;
                }

                // After printing, the report file is deleted, so print mode leaves no file behind.
                if (File.Exists(spath))
                {
                    File.Delete(spath);
                }
            }
            return bsuccess;
        }


        // --------------------------------------------------------- // 
        // -								- //
        // - Type Declarations ----------------------------------- //
        // -								- //
        // --------------------------------------------------------- // 

        // This structure stores the information used to create a merged part.
        public struct part_info_struct
        {
            public double x;
            public double y;
            public string ref_des;
            public string partnum;
            public string aper_name;
            public string pkg_alias_name;
            public int rot_flag;
            public double rot;
            public int fid;
            public bool is_top_part;
            public int alist_num;
            public int tool_num;
        }
    }
}
