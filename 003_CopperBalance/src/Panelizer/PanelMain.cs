/*
 * Drives the panel optimisation form from its saved settings to an imported layer. On load, the
 * model is read from an XML file in the local application data folder, or rebuilt with defaults.
 * Its board and sub-panel lengths are held in one current unit, and a job board overrides the
 * board size. Run copies the text boxes into the model, then RunAll converts each active panel
 * into the current unit, fits it with FitPanel, scores it with Score and sorts with Compare. The
 * list, preview and Import read the chosen result through Selected. Doimport converts the result's
 * lengths into the job's unit as it draws them.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using System.Xml.Serialization;

namespace CopperBalance.Panelizer
{
    /// <summary>
    /// Rigid panel optimisation: the board (from the job's outline layer, or typed) is set in
    /// sub-panels of rows x columns, and the sub-panels on each active panel of the list, inside the
    /// panel's borders with the sub-panel clearance between them, turned 90 degrees where that fits
    /// more. The panels are ranked (cost per board when both have a cost, else yield), the chosen
    /// layout is drawn, and Import puts it into the job on a new layer.
    /// </summary>
    public partial class PanelMain : Form
    {
        /// <summary>
        /// Read once in PanelMain_Load: when set, the board's width and height come from its extent
        /// and their boxes become read-only. Doimport uses its lower corner to shift copied
        /// outlines.
        /// </summary>
        public WeldeNor.ERect _rtJobBoard;
        /// <summary>
        /// Used only by Doimport, and only together with _rtJobBoard, as the outline copied into
        /// each board cell.
        /// </summary>
        public WeldeNor.EDatalayer _OutlineLayer;

        /// <summary>
        /// Replaced in PanelMain_Load, either by a fresh model or by the one read from the settings
        /// file. Written back to that file after every run.
        /// </summary>
        public GCDBPanelModel _dbPanelModel;

        /// <summary>
        /// The unit of the board and sub-panel lengths in the model and in the text boxes, and the
        /// unit panels are converted into for fitting. It is also used directly as the index of
        /// cbUnit, so the combo's item order and this enum's numbering must match.
        /// </summary>
        private WeldeNor.GCB_UNITS _CUnit;
        /// <summary>
        /// Set by Doimport and read by GetJobV: the job's unit, into which result lengths are
        /// converted.
        /// </summary>
        private WeldeNor.GCB_UNITS _JobU;
        /// <summary>
        /// Set by Doimport from the result's stored board unit; GetJobV converts from this unit.
        /// </summary>
        private WeldeNor.GCB_UNITS _ResultU;

        private string _siniPath;
        /// <summary>
        /// Results of the last run, best first. Emptied by ClearResults whenever the inputs change.
        /// </summary>
        private List<PanelScore> _scores = new List<PanelScore>();

        public PanelMain()
        {
            InitializeComponent();
        }

        /// <summary>A panel's layout and its numbers, in the model's unit.</summary>
        public class PanelScore
        {
            /// <summary>
            /// The panel whose _Result holds the layout. Nothing is copied, so a later run that
            /// replaces _Result changes what this score draws.
            /// </summary>
            public GCDBPanel _Panel;
            /// <summary>
            /// Panel width, height and borders, in _CUnit as it was at run time; the preview and
            /// Import use these rather than the panel's own unit.
            /// </summary>
            public double _dPX, _dPY, _dPBX, _dPBY;
            public int _nBoards;
            /// <summary>
            /// Fraction from 0 to 1, measured against the whole panel area including its borders.
            /// </summary>
            public double _dYield;
            /// <summary>
            /// Zero when the panel has no cost or holds no board. Compare and the list treat zero
            /// as no cost.
            /// </summary>
            public double _dCostPerBoard;
        }

        #region fitting and ranking

        /// <summary>The width and height of a sub-panel of the board: its rows and columns, spacing and border.</summary>
        public static void SubPanelSize(GCDBBoard bd, GCDBSubPanel sp, out double sw, out double sh)
        {
            // Example: board 4 x 3, one row, two columns, column spacing 0.2, borders 0.5: sw = 1
            // + 8 + 0.2 = 9.2 and sh = 1 + 3 + 0 = 4. Row spacing is only added between rows, so
            // one row adds none.
            sw = 2 * sp._dBX + sp._nCol * bd._dW + (sp._nCol - 1) * sp._dX;
            sh = 2 * sp._dBY + sp._nRow * bd._dH + (sp._nRow - 1) * sp._dy;
        }

        /// <summary>How many pieces of size a fit in length d with clearance c between them.</summary>
        private static int Fit(double d, double a, double c)
        {
            // Nothing fits when the piece has no size or is longer than the length. The 1e-9 lets
            // a piece that fits exactly pass despite rounding.
            if (a <= 0 || d < a - 1e-9)
                return 0;
            // n pieces need n*a + (n-1)*c <= d, so n <= (d + c)/(a + c). Example: d 17, a 4, c 0.1
            // gives floor(17.1/4.1) = 4, which uses 16.3.
            return (int)Math.Floor((d + c) / (a + c) + 1e-9);
        }

        /// <summary>
        /// Lays sub-panels on a panel dPX x dPY with borders dPBX, dPBY: a grid in one direction, then
        /// (when turning is allowed) the strips left to the right and above filled in the other.
        /// Both starting directions are tried and the one giving more sub-panels kept; on a tie the
        /// unturned one. Null when no sub-panel fits.
        /// </summary>
        public static GCBPanelResult FitPanel(GCDBBoard bd, GCDBSubPanel sp, double dPX, double dPY, double dPBX, double dPBY, bool bRotate)
        {
            double sw, sh;
            SubPanelSize(bd, sp, out sw, out sh);
            // Sub-panels are placed only inside the panel's borders, so the usable area is the
            // panel less a border on each side.
            double uw = dPX - 2 * dPBX;
            double uh = dPY - 2 * dPBY;
            double c = sp._dClr;
            // A board or usable area with no size gives no layout. FitPanel returns null before
            // any grid is built.
            if (bd._dW <= 0 || bd._dH <= 0 || uw <= 0 || uh <= 0)
                return null;

            List<WeldeNor.DPoint> best = null;
            // Direction 0 lays sub-panels with their width along x; direction 90 lays them turned,
            // with their height along x.
            foreach (int dir in bRotate ? new[] { 0, 90 } : new[] { 0 })
            {
                List<WeldeNor.DPoint> dps = new List<WeldeNor.DPoint>();
                // a and b are the placed sizes along x and y for this pass.
                double a = dir == 0 ? sw : sh, b = dir == 0 ? sh : sw;
                int nx = Fit(uw, a, c), ny = Fit(uh, b, c);
                Grid(dps, dPBX, dPBY, nx, ny, a, b, c, sw, sh, dir);
                // The main grid leaves an L-shaped remainder, which is filled with sub-panels in
                // the other direction. Example: usable 17 x 11, sub-panel 9.2 x 4, clearance 0.1.
                // Direction 0 gives a 1 x 2 grid. The right strip (17 - 9.3 = 7.7 wide) takes one
                // turned sub-panel, and the strip above (2.8 high) takes none, for 3 in all.
                if (bRotate && nx > 0 && ny > 0)
                {
                    int other = 90 - dir;
                    double a2 = other == 0 ? sw : sh, b2 = other == 0 ? sh : sw;
                    // x1 and y1 span the grid plus one trailing clearance, so strips starting
                    // there already keep the clearance from the grid.
                    double x1 = nx * (a + c), y1 = ny * (b + c);
                    // right of the grid, the panel's full height; then above it, the grid's width
                    Grid(dps, dPBX + x1, dPBY, Fit(uw - x1, a2, c), Fit(uh, b2, c), a2, b2, c, sw, sh, other);
                    // The strip above is only x1 - c wide, the grid's real width, so its cells
                    // stay clear of the right strip, which already covers the full height.
                    Grid(dps, dPBX, dPBY + y1, Fit(x1 - c, a2, c), Fit(uh - y1, b2, c), a2, b2, c, sw, sh, other);
                }
                // Strictly more is needed to replace the kept layout, so on equal counts the
                // direction tried first (0) stays.
                if (best == null || dps.Count > best.Count)
                    best = dps;
            }
            // best is never null here because the loop runs at least once; an empty list means
            // nothing fitted in either direction.
            if (best.Count == 0)
                return null;

            GCBPanelResult res = new GCBPanelResult();
            // The result keeps its own copies of the board and sub-panel. Later edits or unit
            // changes to the model therefore do not alter how a finished layout is drawn or
            // imported.
            res._dbBoard = (GCDBBoard)Copy(bd);
            res._dbSubPanel = (GCDBSubPanel)Copy(sp);
            res._dps = best.ToArray();
            return res;
        }

        /// <summary>Adds nx x ny sub-panels (a x b as placed) from x0, y0: centre, unturned size and direction.</summary>
        private static void Grid(List<WeldeNor.DPoint> dps, double x0, double y0, int nx, int ny, double a, double b, double c,
            double sw, double sh, int dir)
        {
            // Cells go column by column from x0, y0, each a + c apart. A count of zero adds
            // nothing.
            for (int i = 0; i < nx; i++)
                for (int j = 0; j < ny; j++)
                {
                    // The stored point is the cell's centre in panel coordinates.
                    WeldeNor.DPoint pt = new WeldeNor.DPoint(x0 + i * (a + c) + a / 2, y0 + j * (b + c) + b / 2);
                    // dx and dy hold the unturned sub-panel size, not the placed a x b; direction
                    // tells the preview and Doimport whether to swap them.
                    pt.dx = sw;
                    pt.dy = sh;
                    pt.direction = dir;
                    dps.Add(pt);
                }
        }

        private static object Copy(object o)
        {
            // Deep copy by an XML round trip, so only what XmlSerializer writes for the type is
            // carried into the copy.
            XmlSerializer x = new XmlSerializer(o.GetType());
            StringWriter sw = new StringWriter();
            x.Serialize(sw, o);
            return x.Deserialize(new StringReader(sw.ToString()));
        }

        /// <summary>
        /// The panel's numbers for its result: boards, yield (board area over panel area) and cost
        /// per board (0 when the panel has no cost).
        /// </summary>
        public static PanelScore Score(GCDBPanel pl, double dPX, double dPY, double dPBX, double dPBY)
        {
            PanelScore s = new PanelScore { _Panel = pl, _dPX = dPX, _dPY = dPY, _dPBX = dPBX, _dPBY = dPBY };
            GCBPanelResult res = pl._Result;
            if (res == null || res._dps == null)
                return s;
            // Each placed sub-panel holds rows x columns boards.
            s._nBoards = res._dps.Length * res._dbSubPanel._nRow * res._dbSubPanel._nCol;
            // Example: 3 sub-panels of 1 x 2 boards of 4 x 3 on a 12 x 18 panel: 6 * 12 / 216 =
            // 0.333.
            s._dYield = s._nBoards * res._dbBoard._dW * res._dbBoard._dH / (dPX * dPY);
            // Without a layout, the score keeps zero boards, yield and cost, and Compare puts it
            // last.
            s._dCostPerBoard = pl._dCost > 0 && s._nBoards > 0 ? pl._dCost / s._nBoards : 0;
            return s;
        }

        /// <summary>
        /// Best first: panels with a layout before those without; between two panels that both
        /// have a cost, the lower cost per board; otherwise the higher yield, then more boards.
        /// </summary>
        public static int Compare(PanelScore a, PanelScore b)
        {
            // A panel holding boards always comes before one holding none, whatever their cost or
            // yield.
            if ((a._nBoards > 0) != (b._nBoards > 0))
                return a._nBoards > 0 ? -1 : 1;
            // Cost per board decides only when both panels have one; a panel with a cost against
            // one without falls through to yield.
            if (a._dCostPerBoard > 0 && b._dCostPerBoard > 0 && a._dCostPerBoard != b._dCostPerBoard)
                return a._dCostPerBoard.CompareTo(b._dCostPerBoard);
            // Arguments are swapped so that the higher yield sorts first.
            if (a._dYield != b._dYield)
                return b._dYield.CompareTo(a._dYield);
            // Equal on all counts returns 0. List.Sort is not stable, so such panels may come in
            // any order.
            return b._nBoards.CompareTo(a._nBoards);
        }

        /// <summary>Fits every active panel of the model and ranks them; returns them best first.</summary>
        public List<PanelScore> RunAll()
        {
            // The text boxes are read into the model first, so the fit uses what is shown and in
            // _CUnit.
            UItoModel();
            List<PanelScore> scores = new List<PanelScore>();
            foreach (GCDBPanel pl in _dbPanelModel.dbPanels)
            {
                // Every panel's old layout is dropped, including inactive ones, so none keeps a
                // stale result.
                pl._Result = null;
                if (!pl._bActive)
                    continue;
                double dPX = 0, dPY = 0, dPBX = 0, dPBY = 0;
                // Panel lengths come in the panel's own unit and are converted into _CUnit to
                // match the board.
                GetPanelDim(pl, ref dPX, ref dPY, ref dPBX, ref dPBY);
                pl._Result = FitPanel(_dbPanelModel.dbBorad, _dbPanelModel.dbSubPanel, dPX, dPY, dPBX, dPBY, ckRotate.Checked);
                // Inactive panels get no score and so never appear in the list.
                scores.Add(Score(pl, dPX, dPY, dPBX, dPBY));
            }
            scores.Sort(Compare);
            return scores;
        }

        #endregion

        #region units and the model

        private void GetPanelDim(GCDBPanel pl, ref double dPX, ref double dPY, ref double dPBX, ref double dPBY)
        {
            // The unit string is matched without regard to case. A null or unrecognised string
            // leaves nUnit at the enum's zero value.
            string sUnit = pl._nUnit ?? "";
            sUnit = sUnit.ToUpper();
            WeldeNor.GCB_UNITS nUnit = 0;
            if (sUnit == "INCHES")
                nUnit = WeldeNor.GCB_UNITS.GCB_INCHES;
            else if (sUnit == "MIL")
                nUnit = WeldeNor.GCB_UNITS.GCB_MIL;
            else if (sUnit == "MM")
                nUnit = WeldeNor.GCB_UNITS.GCB_MM;
            else if (sUnit == "MICRONS")
                nUnit = WeldeNor.GCB_UNITS.GCB_MICRONS;

            dPX = WeldeNor.Gf.ConvertUnits(pl._dWidth, nUnit, _CUnit);
            dPY = WeldeNor.Gf.ConvertUnits(pl._dHeight, nUnit, _CUnit);
            dPBX = WeldeNor.Gf.ConvertUnits(pl._dBorderX, nUnit, _CUnit);
            dPBY = WeldeNor.Gf.ConvertUnits(pl._dBorderY, nUnit, _CUnit);
        }

        /// <summary>Converts the board and sub-panel lengths from OU to NU; NU becomes the current unit.</summary>
        private void ChangeUnit(WeldeNor.GCB_UNITS OU, WeldeNor.GCB_UNITS NU)
        {
            // Only lengths are converted; row and column counts have no unit. Panels are
            // untouched, since GetPanelDim converts them per run.
            if (OU != NU)
            {
                GCDBBoard bd = _dbPanelModel.dbBorad;
                GCDBSubPanel sp = _dbPanelModel.dbSubPanel;
                bd._nUnit = (int)NU;
                bd._dW = WeldeNor.Gf.ConvertUnits(bd._dW, OU, NU);
                bd._dH = WeldeNor.Gf.ConvertUnits(bd._dH, OU, NU);
                sp._nUnit = (int)NU;
                sp._dX = WeldeNor.Gf.ConvertUnits(sp._dX, OU, NU);
                sp._dy = WeldeNor.Gf.ConvertUnits(sp._dy, OU, NU);
                sp._dBX = WeldeNor.Gf.ConvertUnits(sp._dBX, OU, NU);
                sp._dBY = WeldeNor.Gf.ConvertUnits(sp._dBY, OU, NU);
                sp._dClr = WeldeNor.Gf.ConvertUnits(sp._dClr, OU, NU);
            }
            // _CUnit is set even when nothing was converted. Callers must have read the text boxes
            // into the model first, or the boxes' values are lost.
            _CUnit = NU;
        }

        private static double ParseDoublestr(string sval)
        {
            double dval;
            // A comma is read as a decimal point, so either separator works. TryParse leaves 0
            // when the text does not parse.
            double.TryParse(sval.Replace(',', '.'), NumberStyles.Any, CultureInfo.InvariantCulture, out dval);
            return dval;
        }

        private static string Str(double d)
        {
            // Rounds to the text boxes' four decimals and writes with a dot, which ParseDoublestr
            // reads back.
            return Math.Round(d, 4).ToString(CultureInfo.InvariantCulture);
        }

        private void UItoModel()
        {
            GCDBBoard bd = _dbPanelModel.dbBorad;
            GCDBSubPanel sp = _dbPanelModel.dbSubPanel;
            bd._nShape = 0; // 0: Rect
            bd._nUnit = (int)_CUnit;
            bd._dW = ParseDoublestr(tbBoardW.Text);
            bd._dH = ParseDoublestr(tbBoardH.Text);
            sp._nUnit = (int)_CUnit;
            sp._nRow = (int)nudRows.Value;
            sp._nCol = (int)nudCols.Value;
            sp._dX = ParseDoublestr(tbColSpace.Text);
            sp._dy = ParseDoublestr(tbRowSpace.Text);
            sp._dBX = ParseDoublestr(tbSubBorderX.Text);
            sp._dBY = ParseDoublestr(tbSubBorderY.Text);
            sp._dClr = ParseDoublestr(tbSubClr.Text);
            // Stored as 2 when turning is allowed, else 1. ModelToUI treats any value other than 1
            // as turning allowed.
            _dbPanelModel.dbSetting._nRotations = (short)(ckRotate.Checked ? 2 : 1);
        }

        private void ModelToUI()
        {
            GCDBBoard bd = _dbPanelModel.dbBorad;
            GCDBSubPanel sp = _dbPanelModel.dbSubPanel;
            tbBoardW.Text = Str(bd._dW);
            tbBoardH.Text = Str(bd._dH);
            // NumericUpDown throws when Value is set outside Minimum..Maximum, so the stored count
            // is clamped to 1..Maximum.
            nudRows.Value = Math.Max(1, Math.Min(nudRows.Maximum, sp._nRow));
            nudCols.Value = Math.Max(1, Math.Min(nudCols.Maximum, sp._nCol));
            tbColSpace.Text = Str(sp._dX);
            tbRowSpace.Text = Str(sp._dy);
            tbSubBorderX.Text = Str(sp._dBX);
            tbSubBorderY.Text = Str(sp._dBY);
            tbSubClr.Text = Str(sp._dClr);
            ckRotate.Checked = _dbPanelModel.dbSetting._nRotations != 1;
        }

        #endregion

        private void PanelMain_Load(object sender, EventArgs e)
        {
            _dbPanelModel = new GCDBPanelModel();
            // The settings file, read here and rewritten after every run.
            _siniPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\\PanelOptimization.xml";
            if (File.Exists(_siniPath))
                LoadIniXML(_siniPath);
            // Defaults are filled in only when no panel was loaded: on the first run, or after
            // LoadIniXML fell back to an empty model.
            if (_dbPanelModel.dbPanels.Count == 0)
            {
                // the default panel list, as the flex form has it
                string[] names = { "Panel1", "Panel2", "Panel3" };
                double[,] sizes = { { 12, 18 }, { 20, 24 }, { 18, 24 } };
                for (int i = 0; i < 3; i++)
                    _dbPanelModel.dbPanels.Add(new GCDBPanel { _bActive = true, _sName = names[i], _dWidth = sizes[i, 0], _dHeight = sizes[i, 1],
                        _dBorderX = .5, _dBorderY = .5, _nUnit = "inches", _sComments = "" });
                _dbPanelModel.dbBorad._dW = 4;
                _dbPanelModel.dbBorad._dH = 3;
                _dbPanelModel.dbBorad._nUnit = (int)WeldeNor.GCB_UNITS.GCB_INCHES;
                _dbPanelModel.dbSubPanel._dClr = .1;
            }
            // The current unit starts as the board's stored unit.
            _CUnit = (WeldeNor.GCB_UNITS)_dbPanelModel.dbBorad._nUnit;

            // With a job board the board is the outline's extent, in the job's unit.
            if (_rtJobBoard != null)
            {
                // The stored lengths are converted into the job's unit first, so the sub-panel
                // spacings agree with the job board's extent set next.
                ChangeUnit(_CUnit, WeldeNor.Gf.JobUnit);
                _dbPanelModel.dbBorad._dW = _rtJobBoard.xMax - _rtJobBoard.xMin;
                _dbPanelModel.dbBorad._dH = _rtJobBoard.yMax - _rtJobBoard.yMin;
                tbBoardW.ReadOnly = tbBoardH.ReadOnly = true;
            }
            // Setting the index raises SelectedIndexChanged, but the handler returns at once
            // because the index already equals _CUnit.
            cbUnit.SelectedIndex = (int)_CUnit;
            ModelToUI();
            // Nothing can be imported until a run has produced a layout.
            btImport.Enabled = false;
        }

        private void LoadIniXML(string sFile)
        {
            // Any failure to open or deserialize the file is swallowed; the empty model then gets
            // the defaults in PanelMain_Load.
            try
            {
                using (TextReader tr = new StreamReader(sFile))
                    _dbPanelModel = (GCDBPanelModel)new XmlSerializer(typeof(GCDBPanelModel)).Deserialize(tr);
            }
            catch (Exception)
            {
                _dbPanelModel = new GCDBPanelModel();
            }
        }

        private void Save(string sFile)
        {
            // The model is refreshed from the text boxes before writing, and the file is
            // overwritten. Write errors are not caught here.
            UItoModel();
            using (TextWriter tw = new StreamWriter(sFile))
                new XmlSerializer(typeof(GCDBPanelModel)).Serialize(tw, _dbPanelModel);
        }

        private void cbUnit_SelectedIndexChanged(object sender, EventArgs e)
        {
            WeldeNor.GCB_UNITS nNewUnit = (WeldeNor.GCB_UNITS)cbUnit.SelectedIndex;
            // _dbPanelModel is null until PanelMain_Load, so a selection change before then is
            // ignored.
            if (_dbPanelModel == null || nNewUnit == _CUnit)
                return;
            // Order matters: read the boxes in the old unit, convert, then show them in the new
            // one. Results are cleared because they are in the old unit.
            UItoModel();
            ChangeUnit(_CUnit, nNewUnit);
            ModelToUI();
            ClearResults();
        }

        private void btPanels_Click(object sender, EventArgs e)
        {
            PanelEdit dlg = new PanelEdit(_dbPanelModel.dbPanels);
            // Results are cleared only when the dialog returns OK.
            if (dlg.ShowDialog(this) == DialogResult.OK)
                ClearResults();
        }

        /// <summary>
        /// Keeps the list, the import button and the preview in step with _scores after any input
        /// change.
        /// </summary>
        private void ClearResults()
        {
            _scores.Clear();
            lvResults.Items.Clear();
            btImport.Enabled = false;
            pnPreview.Invalidate();
        }

        private void btRun_Click(object sender, EventArgs e)
        {
            _scores = RunAll();
            lvResults.Items.Clear();
            string sU = WeldeNor.Gf.GetUnitString(_CUnit);
            foreach (PanelScore s in _scores)
            {
                ListViewItem it = new ListViewItem(s._Panel._sName);
                it.SubItems.Add(Str(s._dPX) + " x " + Str(s._dPY) + " " + sU);
                // The number of sub-panels placed on the panel.
                it.SubItems.Add(s._Panel._Result == null ? "0" : s._Panel._Result._dps.Length.ToString());
                it.SubItems.Add(s._nBoards.ToString());
                it.SubItems.Add((s._dYield * 100).ToString("0.0", CultureInfo.InvariantCulture));
                // Left blank when the panel has no cost.
                it.SubItems.Add(s._dCostPerBoard > 0 ? s._dCostPerBoard.ToString("0.00", CultureInfo.InvariantCulture) : "");
                // The score rides in the item's Tag; Selected reads it back from there.
                it.Tag = s;
                lvResults.Items.Add(it);
            }
            // Selecting the first row raises lvResults_SelectedIndexChanged, which repaints the
            // preview and sets Import.
            if (lvResults.Items.Count > 0)
                lvResults.Items[0].Selected = true;
            // Import is allowed only when the best panel holds a board.
            btImport.Enabled = _scores.Count > 0 && _scores[0]._nBoards > 0;
            toolStripStatusLabel.Text = _scores.Count == 0 ? "No active panel." :
                _scores[0]._nBoards > 0 ? "Best: " + _scores[0]._Panel._sName + ", " + _scores[0]._nBoards + " boards" : "The board fits no panel.";
            pnPreview.Invalidate();
            // Each run saves the model, including the text box values, for the next session.
            Save(_siniPath);
        }

        /// <summary>The result chosen in the list (the best when none is chosen).</summary>
        public PanelScore Selected
        {
            get
            {
                // The chosen row wins; with none chosen, the best result is used, or null when
                // there are none.
                if (lvResults.SelectedItems.Count > 0)
                    return (PanelScore)lvResults.SelectedItems[0].Tag;
                return _scores.Count > 0 ? _scores[0] : null;
            }
        }

        private void lvResults_SelectedIndexChanged(object sender, EventArgs e)
        {
            PanelScore s = Selected;
            // Import follows the chosen row: enabled only when that panel holds a board.
            btImport.Enabled = s != null && s._nBoards > 0;
            pnPreview.Invalidate();
        }

        #region Drawing

        private void pnPreview_Paint(object sender, PaintEventArgs e)
        {
            PanelScore s = Selected;
            if (s == null || s._Panel._Result == null)
                return;
            Graphics g = e.Graphics;
            float m = 10;
            // The smaller of the two axis scales fits the whole panel inside a 10-pixel margin
            // without distortion.
            float scale = (float)Math.Min((pnPreview.ClientSize.Width - 2 * m) / s._dPX, (pnPreview.ClientSize.Height - 2 * m) / s._dPY);
            // A view 20 pixels or less across leaves no room, so nothing is drawn.
            if (scale <= 0)
                return;
            // panel coordinates, y up, the panel's corner at the lower left of the view
            g.TranslateTransform(m, pnPreview.ClientSize.Height - m);
            // The negative y scale flips the axis so panel y grows upward.
            g.ScaleTransform(scale, -scale);
            // A zero-width pen draws one pixel wide whatever the scale.
            using (Pen pen = new Pen(Color.Black, 0))
            {
                g.DrawRectangle(pen, 0, 0, (float)s._dPX, (float)s._dPY);
                pen.DashStyle = DashStyle.Dash;
                // The dashed rectangle marks the usable area inside the panel's borders.
                g.DrawRectangle(pen, (float)s._dPBX, (float)s._dPBY, (float)(s._dPX - 2 * s._dPBX), (float)(s._dPY - 2 * s._dPBY));
            }
            foreach (WeldeNor.DPoint pt in s._Panel._Result._dps)
                DrawThisSubPanel(g, pt, s._Panel);
        }

        private void pnPreview_Resize(object sender, EventArgs e)
        {
            pnPreview.Invalidate();
        }

        private void DrawThisSubPanel(Graphics g, WeldeNor.DPoint pt, GCDBPanel thisPanel)
        {
            Matrix oldMx = g.Transform;
            Pen markpen = new Pen(Color.Blue, 0.01f);
            GCBPanelResult res = thisPanel._Result;
            double dClr = res._dbSubPanel._dClr;
            // cx and cy hold the sub-panel's unturned width and height, not a centre.
            double cx = pt.dx;
            double cy = pt.dy;
            double bw = res._dbBoard._dW;
            double bh = res._dbBoard._dH;
            double dColX = res._dbSubPanel._dX;
            double dRowY = res._dbSubPanel._dy;
            Matrix m = new Matrix();
            // A turned sub-panel is rotated about its own centre, so that centre stays put; the
            // translation then moves the centre onto pt.
            if (pt.direction == 90)
                m.RotateAt(90, new PointF((float)cx / 2, (float)cy / 2));
            m.Translate((float)pt.x - (float)cx / 2, (float)pt.y - (float)cy / 2, MatrixOrder.Append);
            // The cell's matrix goes before the view's, set as a whole (libgdiplus mishandles MultiplyTransform).
            m.Multiply(oldMx, MatrixOrder.Append);
            g.Transform = m;
            HatchBrush br = new HatchBrush(HatchStyle.DiagonalCross,
            Color.DarkSlateGray, Color.FromArgb(255, 128, 255, 255));
            GraphicsPath gp = new GraphicsPath();
            RectangleF rt = new RectangleF(0, 0, (float)cx, (float)cy);
            gp.AddRectangle(rt);
            RectangleF rt1 = new RectangleF(rt.Location, rt.Size);
            // The inner rectangle is the outer one shrunk by the sub-panel borders on each side.
            rt1.Inflate((float)-res._dbSubPanel._dBX, (float)-res._dbSubPanel._dBY);
            gp.AddRectangle(rt1);
            // With the path's default alternate fill, the inner rectangle becomes a hole, so only
            // the border frame is hatched.
            g.FillPath(br, gp);
            g.DrawPath(markpen, gp);
            float x = (float)res._dbSubPanel._dBX;
            float y = (float)res._dbSubPanel._dBY;

            // Boards start at the border corner and step by board size plus spacing. x goes back
            // to the left border at each new row.
            for (int i = 1; i <= res._dbSubPanel._nRow; i++)
            {
                if (i != 1)
                {
                    y += (float)(bh + dRowY);
                    x = (float)res._dbSubPanel._dBX;
                }
                for (int j = 1; j <= res._dbSubPanel._nCol; j++)
                {
                    if (j != 1)
                    {
                        x += (float)(bw + dColX);
                    }
                    g.DrawRectangle(markpen, x, y, (float)bw, (float)bh);
                }
            }
            // The view's transform is restored so the next sub-panel starts from the panel
            // coordinates again.
            g.Transform = oldMx;
        }

        #endregion

        #region Import

        private double GetJobV(double dv)
        {
            double dval = dv;

            // Lengths pass through unchanged when the result is already in the job's unit.
            if (_ResultU != _JobU)
                dval = WeldeNor.Gf.ConvertUnits(dv, _ResultU, _JobU);

            return dval;
        }

        private void btClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btImport_Click(object sender, EventArgs e)
        {
            PanelScore s = Selected;
            // Nothing is imported without a chosen layout holding at least one board.
            if (s == null || s._nBoards == 0)
                return;
            WeldeNor.EDatalayer lyr = Doimport(s);
            toolStripStatusLabel.Text = s._nBoards + " boards imported on layer " + lyr.LayerGroupText + ".";
        }

        /// <summary>
        /// Puts the layout into the job on a new layer named Panel Import, in the job's unit: the
        /// panel outline, each sub-panel's outline, and each board as a copy of the job's outline
        /// layer moved (and turned) into its cell, or as its rectangle when there is no job board.
        /// </summary>
        public WeldeNor.EDatalayer Doimport(PanelScore s)
        {
            GCBPanelResult res = s._Panel._Result;
            // The copied board's unit is the one every result length was computed in, including
            // the panel's own sizes in the score.
            _ResultU = (WeldeNor.GCB_UNITS)res._dbBoard._nUnit;
            _JobU = WeldeNor.Gf.JobUnit;

            // Marks are cleared before and after the import.
            WeldeNor.Gf.Unmark("ALL");
            WeldeNor.EDatalayer lyr = WeldeNor.Gf.RetrieveAnEmptyLayer();
            lyr.Name = "Panel Import";
            lyr.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_ON;

            // A round aperture of size 0.001 is added to the layer's tool list, and its number is
            // made the layer's trace aperture, so the boxes and traces below use it.
            WeldeNor.EAList aList = WeldeNor.EALists.get_ThisList(lyr.ToolListNum);
            aList.AddAper(aList.Count);
            aList[aList.Count].SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_ROUND, 0.001, 0.001);
            lyr.TraceAperNum = aList.Count;
            WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GERBER_BORDER;

            // The panel outline, from the origin to the panel's full size.
            Box(lyr, 0, 0, GetJobV(s._dPX), GetJobV(s._dPY));

            double bw = GetJobV(res._dbBoard._dW), bh = GetJobV(res._dbBoard._dH);
            GCDBSubPanel sp = res._dbSubPanel;
            progressBar1.Maximum = res._dps.Length;
            foreach (WeldeNor.DPoint pt in res._dps)
            {
                double cx = GetJobV(pt.x), cy = GetJobV(pt.y), sw = GetJobV(pt.dx), sh = GetJobV(pt.dy);
                // A turned sub-panel's placed width and height are its unturned height and width.
                double w = pt.direction == 90 ? sh : sw, h = pt.direction == 90 ? sw : sh;
                Box(lyr, cx - w / 2, cy - h / 2, cx + w / 2, cy + h / 2);
                for (int i = 0; i < sp._nRow; i++)
                    for (int j = 0; j < sp._nCol; j++)
                    {
                        // the board's corner in the unturned sub-panel, from its centre
                        double lx = GetJobV(sp._dBX + j * (res._dbBoard._dW + sp._dX)) - sw / 2;
                        // Example: unturned sub-panel 9.2 wide, border 0.5, board 4, column
                        // spacing 0.2: the second column's board starts at 0.5 + 4.2 - 4.6 = 0.1
                        // from the centre.
                        double ly = GetJobV(sp._dBY + i * (res._dbBoard._dH + sp._dy)) - sh / 2;
                        Matrix m = new Matrix();
                        m.Translate((float)cx, (float)cy);
                        // Matrix calls prepend by default, so a point is moved by the last call
                        // first: into place within the unturned sub-panel, then turned by the
                        // sub-panel's direction, then moved to its centre.
                        m.Rotate(pt.direction);
                        m.Translate((float)lx, (float)ly);
                        if (_OutlineLayer != null && _rtJobBoard != null)
                        {
                            // The outline is in absolute job coordinates, so its lower corner is
                            // moved to the board's origin before the cell's placement.
                            m.Translate((float)-_rtJobBoard.xMin, (float)-_rtJobBoard.yMin);
                            CopyOutline(lyr, m);
                        }
                        else
                        {
                            // Without a job board, each board is drawn as a rectangle whose two
                            // corners are moved the same way. Box sorts the corners, so turning
                            // does not matter.
                            PointF[] p = { new PointF(0, 0), new PointF((float)bw, (float)bh) };
                            m.TransformPoints(p);
                            Box(lyr, p[0].X, p[0].Y, p[1].X, p[1].Y);
                        }
                    }
                // The progress bar advances by one sub-panel and is kept at or below its maximum.
                progressBar1.Value = Math.Min(progressBar1.Maximum, progressBar1.Value + 1);
            }
            progressBar1.Value = 0;
            WeldeNor.Gf.Unmark("ALL");
            return lyr;
        }

        private static void Box(WeldeNor.EDatalayer lyr, double x1, double y1, double x2, double y2)
        {
            // Corners may arrive in any order; taking minima and maxima always gives a well-formed
            // box.
            lyr.CreateBox(new WeldeNor.EDistance(Math.Min(x1, x2)), new WeldeNor.EDistance(Math.Min(y1, y2)), new WeldeNor.EDistance(Math.Max(x1, x2)),
                new WeldeNor.EDistance(Math.Max(y1, y2)), WeldeNor.GCB_DIRECTION.GCB_CW, WeldeNor.GCB_BOX_TYPE.GCB_STANDARD, new WeldeNor.EDistance(0));
        }

        /// <summary>Copies every segment of the outline layer into lyr, moved by nm (arcs keep their direction).</summary>
        private void CopyOutline(WeldeNor.EDatalayer lyr, Matrix nm)
        {
            WeldeNor.ETraceList poutline = _OutlineLayer.CreateTraceList();
            // Next moves to each segment in turn and returns false after the last.
            while (poutline.Next())
            {
                bool bArc = poutline.IsArc;
                // The third point is the arc centre and is filled only for arcs; for a line it is
                // transformed but never used.
                PointF[] p1 = { new PointF((float)poutline.xStart, (float)poutline.yStart), new PointF((float)poutline.xEnd, (float)poutline.yEnd),
                                bArc ? new PointF((float)poutline.ArcCenterX, (float)poutline.ArcCenterY) : PointF.Empty };
                nm.TransformPoints(p1);
                // The matrix holds only translations and rotations, with no mirror, so an arc's
                // clockwise or counter-clockwise sense stays correct.
                if (bArc)
                    lyr.CreateArc(new WeldeNor.EDistance(p1[2].X), new WeldeNor.EDistance(p1[2].Y), new WeldeNor.EDistance(p1[0].X), new WeldeNor.EDistance(p1[0].Y),
                                  new WeldeNor.EDistance(p1[1].X), new WeldeNor.EDistance(p1[1].Y),
                                  poutline.ArcIsClockwise ? WeldeNor.GCB_DIRECTION.GCB_CW : WeldeNor.GCB_DIRECTION.GCB_CCW);
                else
                    lyr.CreateTrace(new WeldeNor.EDistance(p1[0].X), new WeldeNor.EDistance(p1[0].Y), new WeldeNor.EDistance(p1[1].X), new WeldeNor.EDistance(p1[1].Y));
            }
        }

        #endregion
    }
}
