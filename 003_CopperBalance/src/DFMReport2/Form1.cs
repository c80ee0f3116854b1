/*
 * Fills a DataSetDFM table from a text file, or from a folder of images, and shows it in the
 * ReportViewer using an RDLC report file from the Reports folder next to the executable. The
 * caller builds the form with a folder, then sets the public fields before the form loads, because
 * the Load handler reads them. Form1_Load sends the net-compare case to Form1_LoadNetCompare and
 * otherwise parses records of '|' fields separated by "\t&&&". Every loader then replaces the
 * report's data sources with this table as "DataSet1", passes _sALL as the JobNameV parameter and
 * zooms to page width.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;

namespace CopperBalance.DFMReport2
{
    public partial class Form1 : Form
    {
        /// <summary>
        /// Any value other than 4 makes Form1_LoadBK parse dfmout.txt; 4 makes it list .jpg images
        /// from _simgloc instead.
        /// </summary>
        public int _nOutput;
        /// <summary>
        /// Picks the RDLC file: 0 gives DFMReport3, 2 gives DFMReport6, and any other value gives
        /// DFMReport2.
        /// </summary>
        public int _nDisplay;
        /// <summary>
        /// Nonzero adds the Param1 to Param3 and Layer(s) lines to each description in
        /// Form1_LoadBK.
        /// </summary>
        public int _nParam;
        /// <summary>
        /// Nonzero adds a Severity line to each description in Form1_LoadBK.
        /// </summary>
        public int _nSeverity;
        /// <summary>
        /// Nonzero adds a Location line with the two coordinate fields to each description in
        /// Form1_LoadBK.
        /// </summary>
        public int _nLocation;
        /// <summary>
        /// Only the value 1 sends Form1_Load to Form1_LoadNetCompare.
        /// </summary>
        public int _nForNetCompare;

        /// <summary>
        /// Folder from the constructor; Form1_LoadBK reads dfmout.txt from it.
        /// </summary>
        string _WFolder = "";
        public string _sALL = "";
        /// <summary>
        /// Folder scanned for images when _nOutput is 4.
        /// </summary>
        public string _simgloc = "";

        /// <summary>
        /// Record file read by Form1_Load and Form1_LoadNetCompare; it must be set before the form
        /// is shown.
        /// </summary>
        public string _sDataSource = "";
        public Form1(string sFolder)
        {
            InitializeComponent();
            _WFolder = sFolder;
        }

        /// <summary>
        /// Fills the table either from dfmout.txt or from image files, then sets up the report the
        /// same way Form1_Load does.
        /// </summary>
        private void Form1_LoadBK(object sender, EventArgs e)
        {
            string sUnit;
            sUnit = WeldeNor.Gf.GetUnitString(WeldeNor.Gf.JobUnit);
            string sFilename;
            sFilename = _WFolder + "\\" + "dfmout.txt";



            DataSetDFM DS1 = new DataSetDFM();
            DataTable DT1 = DS1.Tables[0];

            int mCnt = 0;


            if (_nOutput != 4)
            {
                #region "Defect list - original dfm report creation"

                System.IO.StreamReader Reader = new System.IO.StreamReader(sFilename);
                string sSource = Reader.ReadToEnd();
                string[] delimit = { "\t&&&" };
                // RemoveEmptyEntries drops empty pieces, such as the one after a trailing "\t&&&".
                string[] sLine = sSource.Split(delimit, StringSplitOptions.RemoveEmptyEntries);
                // Trimming with these characters removes carriage returns and line feeds left at
                // either end of a record by line breaks around the delimiter.
                char[] delim2 = Environment.NewLine.ToCharArray();
                foreach (string s3 in sLine)
                {

                    string[] s2 = s3.Trim(delim2).Split('|');
                    string sScaleVariation = "";
                    if (s2.Length > 12)
                    {
                        mCnt++;
                        DataRow row = DT1.NewRow();
                        // Running number that counts only accepted records, so a skipped record
                        // leaves no gap: accepted records are numbered 1, 2, 3 in order.
                        row[4] = mCnt.ToString();
                        sScaleVariation = s2[1];
                        sScaleVariation = sScaleVariation + "\n" + s2[2] + "\nUnit: " + sUnit;
                        // s2[3] says how many parameters are filled: with nx = 2, Param1 shows
                        // s2[4], Param2 shows s2[5] and Param3 stays blank. int.Parse throws if
                        // the field is not a number.
                        int nx = int.Parse(s2[3]);
                        if (_nParam != 0)
                        {
                            sScaleVariation = sScaleVariation + "\nParam1: " + (nx > 0 ? s2[4] : "");
                            sScaleVariation = sScaleVariation + "\nParam2: " + (nx > 1 ? s2[5] : "");
                            sScaleVariation = sScaleVariation + "\nParam3: " + (nx > 2 ? s2[6] : "");
                            sScaleVariation = sScaleVariation + "\nLayer(s): " + s2[7] + "\\" + s2[8];
                        }
                        // Severity code: 2 shows Yellow, 1 shows Red, and any other number shows
                        // Green.
                        int ny = int.Parse(s2[9]);
                        sScaleVariation = sScaleVariation + "\nMagnitude: " + s2[10];
                        if (_nLocation != 0)
                        {
                            sScaleVariation = sScaleVariation + "\nLocation: (" + s2[11].Trim() + "," + s2[12] + ")";
                        }
                        if (_nSeverity != 0)
                        {
                            string sTemp = "Severity: ";
                            sTemp = sTemp + (ny == 2 ? "Yellow" : (ny == 1 ? "Red" : "Green"));
                            sScaleVariation = sScaleVariation + "\n" + sTemp;
                        }
                        row[0] = sScaleVariation;
                        // Columns 1 and 2 get "file:" paths so the report can load them as
                        // external images; column 3 takes s2[13] unchanged.
                        row[1] = "file:" + s2[14];
                        row[2] = "file:" + s2[15];
                        row[3] = s2[13];
                        DT1.Rows.Add(row);
                    }
                }


                #endregion
            }
            else
            {
                System.IO.DirectoryInfo dicInfo = new System.IO.DirectoryInfo(_simgloc);
                // Orders the images by creation time, so numbering follows the order in which the
                // files were created.
                foreach (var file in dicInfo.GetFileSystemInfos().Where(f => f.Extension.StartsWith(".jpg")).OrderBy(f => f.CreationTime).ToList())
                {
                    string sImgFn = file.FullName;
                    string sfn1 = System.IO.Path.GetFileNameWithoutExtension(sImgFn);
                    int nLast = sfn1.Length - 1;
                    // Only names ending in a digit count as main images. For img3.jpg the
                    // companion is img3N.jpg, and if that file is missing, column 2 gets "file:"
                    // with no path.
                    if (char.IsNumber(sfn1[nLast]))
                    {
                        mCnt++;
                        string sn = sfn1 + "N" + ".jpg";
                        string sFn2 = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(sImgFn), sn);
                        if (!System.IO.File.Exists(sFn2))
                        {
                            sFn2 = "";
                        }
                        DataRow row = DT1.NewRow();
                        row[4] = mCnt.ToString();
                        row[0] = "";
                        row[1] = "file:" + sImgFn;
                        row[2] = "file:" + sFn2;
                        row[3] = "";
                        row[5] = "";
                        DT1.Rows.Add(row);
                    }
                }
            }


            string sLocalPath;
            // Report files are looked up in the Reports subfolder of the executable's folder.
            sLocalPath = System.Windows.Forms.Application.StartupPath;
            string sFn;
            sFn = "";
            if (_nDisplay == 0)
            {
                sFn = System.IO.Path.Combine(sLocalPath, "Reports\\DFMReport3.rdlc");
            }
            else if (_nDisplay == 2)
            {
                sFn = System.IO.Path.Combine(sLocalPath, "Reports\\DFMReport6.rdlc");
            }
            else
            {
                sFn = System.IO.Path.Combine(sLocalPath, "Reports\\DFMReport2.rdlc");
            }

            reportViewer1.LocalReport.ReportPath = sFn;
            // Clearing removes the designer's DataSet1 source bound to DataTable1BindingSource, so
            // only the table built here feeds the report.
            reportViewer1.LocalReport.DataSources.Clear();
            // Needed for the report to show the "file:" images set in columns 1 and 2.
            reportViewer1.LocalReport.EnableExternalImages = true;
            Microsoft.Reporting.WinForms.ReportDataSource rds1 = new Microsoft.Reporting.WinForms.ReportDataSource("DataSet1", DS1.Tables[0]);
            reportViewer1.LocalReport.DataSources.Add(rds1);
            Microsoft.Reporting.WinForms.ReportParameter[] rptP1 = new Microsoft.Reporting.WinForms.ReportParameter[1];
            string sJob1 = _sALL;
            rptP1[0] = new Microsoft.Reporting.WinForms.ReportParameter("JobNameV", sJob1);
            reportViewer1.LocalReport.SetParameters(rptP1);
            reportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth;
            reportViewer1.RefreshReport();

        }

        private void reportViewer1_Load(object sender, EventArgs e)
        {

        }

        private void Form1_Load(object sender, EventArgs e)
        {
            // Returns after the net-compare load so the default report is not built over it.
            if(_nForNetCompare==1)
            {
                Form1_LoadNetCompare( sender,  e);
                return;
            }
            #region "From new dfm report data gethering"
            DataSetDFM DS1 = new DataSetDFM();
            DataTable DT1 = DS1.Tables[0];

            System.IO.StreamReader Reader = new System.IO.StreamReader(_sDataSource);
            string sSource = Reader.ReadToEnd();
            string[] delimit = { "\t&&&" };
            string[] sLine = sSource.Split(delimit, StringSplitOptions.RemoveEmptyEntries);
            char[] delim2 = Environment.NewLine.ToCharArray();
            foreach (string s3 in sLine)
            {

                // Needs at least five fields: s2[0] goes to column 4, s2[1] to column 0, s2[2] and
                // s2[3] become "file:" images, and s2[4] goes to column 3.
                string[] s2 = s3.Trim(delim2).Split('|');

                if (s2.Length > 4)
                {
                    DataRow row = DT1.NewRow();
                    row[4] = s2[0];
                    row[0] = s2[1];
                    row[1] = "file:" + s2[2];
                    row[2] = "file:" + s2[3];
                    row[3] = s2[4];
                    DT1.Rows.Add(row);
                }
            }
            #endregion
            string sLocalPath;
            sLocalPath = System.Windows.Forms.Application.StartupPath;
            string sFn;
            sFn = "";
            if (_nDisplay == 0)
            {
                sFn = System.IO.Path.Combine(sLocalPath, "Reports\\DFMReport3.rdlc");
            }
            else if (_nDisplay == 2)
            {
                sFn = System.IO.Path.Combine(sLocalPath, "Reports\\DFMReport6.rdlc");
            }
            else
            {
                sFn = System.IO.Path.Combine(sLocalPath, "Reports\\DFMReport2.rdlc");
            }

            reportViewer1.LocalReport.ReportPath = sFn;
            reportViewer1.LocalReport.DataSources.Clear();
            reportViewer1.LocalReport.EnableExternalImages = true;
            Microsoft.Reporting.WinForms.ReportDataSource rds1 = new Microsoft.Reporting.WinForms.ReportDataSource("DataSet1", DS1.Tables[0]);
            reportViewer1.LocalReport.DataSources.Add(rds1);
            Microsoft.Reporting.WinForms.ReportParameter[] rptP1 = new Microsoft.Reporting.WinForms.ReportParameter[1];
            string sJob1 = _sALL;
            rptP1[0] = new Microsoft.Reporting.WinForms.ReportParameter("JobNameV", sJob1);
            reportViewer1.LocalReport.SetParameters(rptP1);
            reportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth;
            reportViewer1.RefreshReport();
        }

        private void Form1_LoadNetCompare(object sender, EventArgs e)
        {
            #region "From new dfm report data gethering"
            DataSetDFM DS1 = new DataSetDFM();
            DataTable DT1 = DS1.Tables[0];

            System.IO.StreamReader Reader = new System.IO.StreamReader(_sDataSource);
            string sSource = Reader.ReadToEnd();
            string[] delimit = { "\t&&&" };
            string[] sLine = sSource.Split(delimit, StringSplitOptions.RemoveEmptyEntries);
            char[] delim2 = Environment.NewLine.ToCharArray();
            foreach (string s3 in sLine)
            {

                // Trim() with no arguments removes all whitespace at both ends, not just the
                // line-break characters trimmed in the other loaders.
                string[] s2 = s3.Trim().Split('|');

                // Five fields pass this check; fields at index 5 and index 8 are optional and are
                // left empty when the record is shorter.
                if (s2.Length > 4)
                {
                    // s2[1] and s2[3] are not read. For example, "L1|x|3|y|A" gives column 0 = L1,
                    // column 4 = 3, column 5 = A and an empty column 6.
                    string sLayer = s2[0];
                    string sLayerNo = s2[2];
                    string sLayerInNetList = s2[4];
                    string sNetListLayer = s2.Length > 5 ? s2[5] : "";

                    DataRow row = DT1.NewRow();
                    row[4] = sLayerNo;
                    row[0] = sLayer;
                    // Both images are set only when there are at least eight fields; with six or
                    // seven fields, columns 1 and 2 keep their default values.
                    if (s2.Length >= 8)
                    {
                        row[1] = "file:" + s2[6];
                        row[2] = "file:" + s2[7];
                    }

                    row[3] = s2.Length > 8 ? s2[8] : "";
                    row[5] = sLayerInNetList;
                    row[6] = sNetListLayer;
                    DT1.Rows.Add(row);
                }
            }
            #endregion
            string sLocalPath;
            sLocalPath = System.Windows.Forms.Application.StartupPath;
            string sFn;
            sFn = "";
            // Net-compare output always uses NetCompReport1, whatever the value of _nDisplay.
            sFn = System.IO.Path.Combine(sLocalPath, "Reports\\NetCompReport1.rdlc");
            reportViewer1.LocalReport.ReportPath = sFn;
            reportViewer1.LocalReport.DataSources.Clear();
            reportViewer1.LocalReport.EnableExternalImages = true;
            Microsoft.Reporting.WinForms.ReportDataSource rds1 = new Microsoft.Reporting.WinForms.ReportDataSource("DataSet1", DS1.Tables[0]);
            reportViewer1.LocalReport.DataSources.Add(rds1);
            Microsoft.Reporting.WinForms.ReportParameter[] rptP1 = new Microsoft.Reporting.WinForms.ReportParameter[1];
            string sJob1 = _sALL;
            rptP1[0] = new Microsoft.Reporting.WinForms.ReportParameter("JobNameV", sJob1);
            reportViewer1.LocalReport.SetParameters(rptP1);
            reportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth;
            reportViewer1.RefreshReport();
        }


    }
}
