/*
 * Collects the host's net-compare errors of the ticked kinds and turns each into a nine-field
 * record. It writes the records to a data file and shows them in Form1 in net-compare mode. The
 * Load handler fills the controls from the shared DFMReport settings, and the OK handler saves
 * them back before reading any results. Records are formatted and written with frmStart's static
 * helpers, so both report starts share one file format.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using WeldeNor;

namespace CopperBalance.DFMReport2
{
    /// <summary>
    /// Start of the net-compare report: the host's net-compare results of the chosen kinds are
    /// written to the data file in the record form Form1 reads in net-compare mode (nine fields:
    /// text, kind, row, location, reference net, signal net, two pictures, note), then Form1 shows them.
    /// </summary>
    public partial class NetCompareReport : Form
    {
        /// <summary>
        /// Folder for a relative data file name; empty means the temporary folder.
        /// </summary>
        string _sFolder;

        public NetCompareReport(string sFolder)
        {
            InitializeComponent();
            _sFolder = sFolder;
        }

        private void NetCompareReport_Load(object sender, EventArgs e)
        {
            var set = DFMReport.Default;
            ckCoverPage.Checked = set.bCoverPage;
            tbLine1.Text = set.sLine1;
            tbLine2.Text = set.sLine2;
            tbLine3.Text = set.sLine3;
            tbLine4.Text = set.sLine4;
            tbLine5.Text = set.sLine5;
            tbImagePath.Text = set.imagePathNet;
            // Unlike the cover lines and image folder, the data file name is not taken from the
            // settings; it starts as "netcompare.dat" each time the dialog loads.
            tbDatFile.Text = "netcompare.dat";
        }

        private void btOK_Click(object sender, EventArgs e)
        {
            var set = DFMReport.Default;
            set.bCoverPage = ckCoverPage.Checked;
            set.sLine1 = tbLine1.Text;
            set.sLine2 = tbLine2.Text;
            set.sLine3 = tbLine3.Text;
            set.sLine4 = tbLine4.Text;
            set.sLine5 = tbLine5.Text;
            set.imagePathNet = tbImagePath.Text;
            // Saving comes first, so the options are kept even if reading or writing the results
            // fails afterwards.
            set.Save();

            // The list of each chosen kind, in the order opens, shorts, missing, extra.
            ENetCompareErrList errs = new ENetCompareErrList();
            // Each kind is acquired into its own list and appended. With no box ticked the list
            // stays empty, an empty data file is written and Form1 still opens.
            if (ckOpen.Checked) { ENetCompareErrList l = new ENetCompareErrList(); l.AcquireOpenErrs(); errs.Append(l); }
            if (ckShort.Checked) { ENetCompareErrList l = new ENetCompareErrList(); l.AcquireShortErrs(); errs.Append(l); }
            if (ckMissing.Checked) { ENetCompareErrList l = new ENetCompareErrList(); l.AcquireMissingErrs(); errs.Append(l); }
            if (ckExtra.Checked) { ENetCompareErrList l = new ENetCompareErrList(); l.AcquireExtraErrs(); errs.Append(l); }

            string sUnit = Gf.GetUnitString(Gf.JobUnit);
            var records = new List<string[]>();
            // The index runs from 1 to NAllErrs. The same i is the record's row field and picks
            // the pictures "i.jpg" and "iN.jpg" in the image folder.
            for (int i = 1; i <= errs.NAllErrs; i++)
            {
                ENetCompareErr err = errs.GetNthErr(i);
                string kind = Kind(err.ErrType);
                EPoint p = err.PointXY;
                // Num keeps up to six decimals and drops trailing zeros, so a point at 1.5, 2.0
                // gives "(1.5,2)".
                string at = "(" + frmStart.Num(p.X.Value) + "," + frmStart.Num(p.Y.Value) + ")";
                // A side other than top or bottom gives an empty text, and the Side line is then
                // left out of the record text.
                string side = err.SignalSide == GCB_NETCOMPARE_SIDE.TOP ? "Top" : (err.SignalSide == GCB_NETCOMPARE_SIDE.BOTTOM ? "Bottom" : "");
                string s = kind + "\nReference net: " + err.ReferenceNetNum + "\nSignal net: " + err.SignalNetNum
                    + "\nLocation: " + at + " " + sUnit + (side.Length > 0 ? "\nSide: " + side : "");
                string[] img = frmStart.ImagePair(tbImagePath.Text, i);
                records.Add(new[] { s, kind, i.ToString(), at, "Reference net " + err.ReferenceNetNum, "Signal net " + err.SignalNetNum,
                    img[0], img[1], err.IsMatchingNet ? "Matching net" : "" });
            }

            // An empty name becomes "default.dat"; a relative one goes into _sFolder, or into the
            // temporary folder when that is empty.
            string sData = frmStart.DataFile(_sFolder, tbDatFile.Text);
            frmStart.WriteRecords(sData, records);

            Form1 frm = new Form1(Path.GetDirectoryName(sData));
            // frmStart sets 0 here for its five-field DFM rows; 1 marks these nine-field
            // net-compare records.
            frm._nForNetCompare = 1;
            // Empty when the cover page is unticked, otherwise the non-empty lines joined by '\n'.
            frm._sALL = frmStart.CoverText(ckCoverPage.Checked, tbLine1, tbLine2, tbLine3, tbLine4, tbLine5);
            frm._simgloc = tbImagePath.Text;
            frm._sDataSource = sData;
            frm.ShowDialog(this);

            DialogResult = DialogResult.OK;
            Close();
        }

        static string Kind(GCB_NETCOMPARE_RESULT_TYPE t)
        {
            switch (t)
            {
                case GCB_NETCOMPARE_RESULT_TYPE.OPEN_ERR: return "Open";
                case GCB_NETCOMPARE_RESULT_TYPE.SHORT_ERR: return "Short";
                case GCB_NETCOMPARE_RESULT_TYPE.MISSING_ERR: return "Missing";
                case GCB_NETCOMPARE_RESULT_TYPE.EXTRA_ERR: return "Extra";
            }
            // A type outside the four kinds gives an empty kind, which still starts the record
            // text and fills its kind field.
            return "";
        }
    }
}
