using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using WeldeNor;

namespace CopperBalance.DFMReport2
{
    /// <summary>
    /// Start of the DFM report: the options (kept in the DFMReport settings), then on OK the host's
    /// DFM results (after running the check when asked) are written to the data file, one record a
    /// row in the form Form1 reads, and Form1 shows them.
    /// </summary>
    public partial class frmStart : Form
    {
        string _sFolder;

        /// <summary>sFolder: where a relative data file goes; empty for the temporary folder.</summary>
        public frmStart(string sFolder)
        {
            InitializeComponent();
            _sFolder = sFolder;
        }

        private void frmStart_Load(object sender, EventArgs e)
        {
            var set = DFMReport.Default;
            rbSelected.Checked = set.nOutput == 1;
            rbAll.Checked = set.nOutput != 1;
            cbLayout.SelectedIndex = Math.Max(0, Math.Min(set.nLayoutOpt, cbLayout.Items.Count - 1));
            ckParam.Checked = set.nParam != 0;
            ckLocation.Checked = set.nlocation != 0;
            ckSeverity.Checked = set.nSeverity != 0;
            ckCoverPage.Checked = set.bCoverPage;
            tbLine1.Text = set.sLine1;
            tbLine2.Text = set.sLine2;
            tbLine3.Text = set.sLine3;
            tbLine4.Text = set.sLine4;
            tbLine5.Text = set.sLine5;
            tbImagePath.Text = set.ImagePath;
            tbDatFile.Text = set.sDatFile;
        }

        private void SaveSettings()
        {
            var set = DFMReport.Default;
            set.nOutput = rbSelected.Checked ? 1 : 0;
            set.nLayoutOpt = cbLayout.SelectedIndex;
            set.nParam = ckParam.Checked ? 1 : 0;
            set.nlocation = ckLocation.Checked ? 1 : 0;
            set.nSeverity = ckSeverity.Checked ? 1 : 0;
            set.bCoverPage = ckCoverPage.Checked;
            set.sLine1 = tbLine1.Text;
            set.sLine2 = tbLine2.Text;
            set.sLine3 = tbLine3.Text;
            set.sLine4 = tbLine4.Text;
            set.sLine5 = tbLine5.Text;
            set.ImagePath = tbImagePath.Text;
            set.sDatFile = tbDatFile.Text;
            set.Save();
        }

        private void btOK_Click(object sender, EventArgs e)
        {
            SaveSettings();
            Cursor.Current = Cursors.WaitCursor;

            EDFMChecker checker = new EDFMChecker();
            if (ckRun.Checked)
            {
                checker.Execute(rbSelected.Checked, GCB_DFM_CATEGORY.ALL_CHECKS, false);
            }
            EDFMErrList errs = new EDFMErrList();
            if (rbSelected.Checked)
            {
                errs.GetErrFromGrid(true);
            }
            else
            {
                errs.AcquireAllErrs();
            }

            string sUnit = Gf.GetUnitString(Gf.JobUnit);
            var records = new List<string[]>();
            for (int i = 1; i <= errs.NErrs; i++)
            {
                EDFMErr err = errs.GetNthErr(i);
                GCB_DFM_CHECK check = err.CheckID;
                // A layer group text of a bare number names the layer with that id.
                EDatalayer lyr = new ELayerGroup(err.LayerID.ToString())[1];
                bool outer = true;
                GCB_LAYER_TYPE type = GCB_LAYER_TYPE.UNLOADED;
                int phys = lyr == null ? 0 : lyr.GetPhysicalLayerNum(ref type);
                if (type == GCB_LAYER_TYPE.PHYSICAL)
                {
                    outer = ((EPhysicalLayer)new EPhysicalLayers()[phys]).Side != GCB_PHYSLAYER_SIDE.INNER;
                }

                string s = check + "\n" + err.Type + "\nUnit: " + sUnit;
                if (ckParam.Checked)
                {
                    s += "\nParam1: " + Num(checker.Get1stParam(check, outer).Value)
                       + "\nParam2: " + Num(checker.Get2ndParam(check, outer).Value)
                       + "\nParam3: " + Num(checker.Get3rdParam(check, outer).Value)
                       + "\nLayer(s): " + lyr?.LayerGroupText + "\\" + lyr?.Name;
                }
                // The host gives the magnitude in inches; lengths of the report are in job units.
                s += "\nMagnitude: " + Num(Gf.ConvertUnits(err.Magnitude, GCB_UNITS.INCH, Gf.JobUnit));
                if (ckLocation.Checked)
                {
                    EPoint p = err.PointXY;
                    s += "\nLocation: (" + Num(p.X.Value) + "," + Num(p.Y.Value) + ")";
                }
                if (ckSeverity.Checked)
                {
                    GCB_DFM_SEVERITY sev = err.Severity;
                    s += "\nSeverity: " + (sev == GCB_DFM_SEVERITY.YELLOW ? "Yellow" : (sev == GCB_DFM_SEVERITY.RED ? "Red" : "Green"));
                }
                string[] img = ImagePair(tbImagePath.Text, i);
                records.Add(new[] { i.ToString(), s, img[0], img[1], lyr?.Name ?? "" });
            }

            string sData = DataFile(_sFolder, tbDatFile.Text);
            WriteRecords(sData, records);
            Cursor.Current = Cursors.Default;

            Form1 frm = new Form1(Path.GetDirectoryName(sData));
            frm._nForNetCompare = 0;
            frm._nOutput = rbSelected.Checked ? 1 : 0;
            frm._nDisplay = cbLayout.SelectedIndex;
            frm._nParam = ckParam.Checked ? 1 : 0;
            frm._nLocation = ckLocation.Checked ? 1 : 0;
            frm._nSeverity = ckSeverity.Checked ? 1 : 0;
            frm._sALL = CoverText(ckCoverPage.Checked, tbLine1, tbLine2, tbLine3, tbLine4, tbLine5);
            frm._simgloc = tbImagePath.Text;
            frm._sDataSource = sData;
            frm.ShowDialog(this);

            DialogResult = DialogResult.OK;
            Close();
        }

        internal static string Num(double d)
        {
            return d.ToString("0.######");
        }

        /// <summary>The data file: a relative name goes into sFolder, or the temporary folder when that is empty.</summary>
        internal static string DataFile(string sFolder, string sName)
        {
            if (string.IsNullOrWhiteSpace(sName)) sName = "default.dat";
            string folder = string.IsNullOrEmpty(sFolder) ? Path.GetTempPath() : sFolder;
            return Path.GetFullPath(Path.Combine(folder, sName));
        }

        /// <summary>
        /// The row's two pictures in the image folder, "n.jpg" and its pair "nN.jpg"; "" for each
        /// one that is not there.
        /// </summary>
        internal static string[] ImagePair(string sFolder, int n)
        {
            string[] img = { "", "" };
            if (!string.IsNullOrEmpty(sFolder))
            {
                string f1 = Path.Combine(sFolder, n + ".jpg");
                string f2 = Path.Combine(sFolder, n + "N.jpg");
                if (File.Exists(f1)) img[0] = f1;
                if (File.Exists(f2)) img[1] = f2;
            }
            return img;
        }

        /// <summary>
        /// Writes one record per row: the fields joined by '|', each record ended by a tab and "&&&"
        /// and a line break, as Form1 splits them. A '|' inside a field would split it, so it becomes '/'.
        /// </summary>
        internal static void WriteRecords(string sPath, IEnumerable<string[]> records)
        {
            using (StreamWriter sw = new StreamWriter(sPath))
            {
                foreach (string[] r in records)
                {
                    sw.Write(string.Join("|", r.Select(f => (f ?? "").Replace('|', '/'))) + "\t&&&" + Environment.NewLine);
                }
            }
        }

        /// <summary>The cover page lines as one text (the report's JobNameV parameter); empty without a cover page.</summary>
        internal static string CoverText(bool bCover, params TextBox[] lines)
        {
            return bCover ? string.Join("\n", lines.Select(t => t.Text).Where(t => t.Length > 0)) : "";
        }
    }
}
