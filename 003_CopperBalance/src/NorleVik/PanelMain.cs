/*
 * Nests copies of a board outline on a panel. The form gathers the nesting settings, writes the
 * outline layer as a millimetre SVG, and runs an external nesting executable found beside the
 * assembly, with the settings packed into one pipe-separated argument. It then reads the
 * placements from the output SVG back into a new layer of the job. Settings move between the
 * controls and _dbPanelModel through UItoModel and ModelToUI, and are stored as XML with
 * XmlSerializer. _CUnit records the unit the model's lengths are in, and ChangeUnit converts them;
 * callers set _CUnit before they change the unit combo, so its handler does not convert twice.
 * Import runs DoimportRC, which copies the outline once per placement through Process and
 * CreateData, or DoimportSP2, which draws one reference outline and adds step-and-repeat copies
 * for the others.
 */
using System;
using System.IO;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;
using System.Collections.Generic;
using CopperBalance.Properties;
using System.Runtime.InteropServices;
using System.Diagnostics;
using System.Globalization;
using System.Reflection;

namespace CopperBalance.NorleVik
{
    public partial class PanelMain : Form
    {
        /// <summary>
        /// Counter for the titles of MDI children made by ShowNewForm; it is post-incremented
        /// there, so the first child is titled "Window 0", the next "Window 1".
        /// </summary>
        private int childFormNumber = 0;

        [DllImport("user32.dll", CharSet = CharSet.Auto, ExactSpelling = true)]
        internal static extern IntPtr GetFocus();

        /// <summary>
        /// Returns null when the form has no active control. The walk stops at the first control
        /// that is not a ContainerControl or has no active child of its own, so the result is the
        /// innermost focused control the form knows about.
        /// </summary>
        private Control GetFocusedControl()
        {
            // The focused control is found by walking the active controls down from the form (the
            // user32 GetFocus call is Windows only).
            Control focusedControl = ActiveControl;
            // SplitContainer derives from ContainerControl, so the loop steps into splitContainer1
            // and down to the control that holds focus inside it.
            while (focusedControl is ContainerControl cc && cc.ActiveControl != null)
                focusedControl = cc.ActiveControl;
            return focusedControl;
        }

        public PanelMain()
        {
            // The designer code runs here, before Load. The check boxes and radio buttons bound to
            // Settings.Default take their saved values at this point, and Load can then override
            // some of them.
            InitializeComponent();
        }

 
        /// <summary>
        /// Copies the four job sizes into the fields of the same names, in argument order.
        /// </summary>
        private void SetJobSize(int nJobPx, int nJobPy, int nJobBx, int nJobBy)
        {
            _nJobPx = nJobPx;
            _nJobPy = nJobPy;
            _nJobBx = nJobBx;
            _nJobBy = nJobBy;
        }

        /// <summary>
        /// The form is an MDI container (IsMdiContainer is set in the designer), so the new empty
        /// child opens inside it.
        /// </summary>
        private void ShowNewForm(object sender, EventArgs e)
        {
            Form childForm = new Form();
            childForm.MdiParent = this;
            childForm.Text = "Window " + childFormNumber++;
            childForm.Show();
        }

        private int _Row;
        private int _Col;

        /// <summary>
        /// The whole settings model. Load creates it, and LoadIniXML replaces the object outright
        /// on a successful load, so a reference to the old instance kept elsewhere no longer sees
        /// later edits.
        /// </summary>
        public GCDBPanelModel _dbPanelModel;

        /// <summary>
        /// Fills the four ref values with the panel's width, height and X/Y borders expressed in
        /// _CUnit. The import methods set _CUnit to the job unit just before calling, so for them
        /// the results come out in job units.
        /// </summary>
        private void GetPanelDim(GCDBPanel pl, ref double dPX, ref double dPY, ref double dPBX, ref double dPBY)
        {
            string sUnit = pl._nUnit;
            // ToUpper makes the match case-insensitive: the default panels store "inches", which
            // matches "INCHES".
            sUnit = sUnit.ToUpper();
            // A unit string that matches none of the four names leaves nUnit at enum value 0, and
            // the dimensions are then treated as being in that unit.
            WeldeNor.GCB_UNITS nUnit = 0;
            if (sUnit == "INCHES")
                nUnit = WeldeNor.GCB_UNITS.GCB_INCHES;
            else if (sUnit == "MIL")
                nUnit = WeldeNor.GCB_UNITS.GCB_MIL;
            else if (sUnit == "MM")
                nUnit = WeldeNor.GCB_UNITS.GCB_MM;
            else if (sUnit == "MICRONS")
                nUnit = WeldeNor.GCB_UNITS.GCB_MICRONS;

            // When the panel is already in _CUnit, the values are copied unchanged instead of
            // going through ConvertUnits.
            if (nUnit != _CUnit)
            {
                dPX = WeldeNor.Gf.ConvertUnits(pl._dWidth, nUnit, _CUnit);
                dPY = WeldeNor.Gf.ConvertUnits(pl._dHeight, nUnit, _CUnit);
                dPBX = WeldeNor.Gf.ConvertUnits(pl._dBorderX, nUnit, _CUnit);
                dPBY = WeldeNor.Gf.ConvertUnits(pl._dBorderY, nUnit, _CUnit);
            }
            else
            {
                dPX = pl._dWidth;
                dPY = pl._dHeight;
                dPBX = pl._dBorderX;
                dPBY = pl._dBorderY;
            }
        }

        private int _nJobPx;
        private int _nJobPy;
        private int _nJobBx;
        private int _nJobBy;

        /// <summary>
        /// Advanced by btRotate_Click_1 in steps of 90 and kept within 0..270. getLShapeRects and
        /// DrawThisLShapePair copy it into the board's _LRot.
        /// </summary>
        private int _RotateAngle = 0;

        private bool _bRunSubPanel;
        private double _dBlockX;
        private double _dBlockY;

        private int _bChartdisplayopt = 0;

        public WeldeNor.ERect _rtJobBoard;

        /// <summary>
        /// Unit of the lengths held in the model and shown in the text boxes. It changes with the
        /// unit combo and after a load, and the import methods briefly swap it for the job unit.
        /// </summary>
        private WeldeNor.GCB_UNITS _CUnit;
        /// <summary>
        /// _JobU and _ResultU are set at the start of each import and drive GetJobV. They are
        /// meaningful only after one of the import methods has set them.
        /// </summary>
        private WeldeNor.GCB_UNITS _JobU;
        private WeldeNor.GCB_UNITS _ResultU;
        private WeldeNor.GCB_UNITS _PrevUnit;

        /// <summary>
        /// Outline whose traces are nested. btRun refuses to run without it, WriteSBoardSVG exports
        /// it, and every import copies its traces per placement. Load also enables
        /// ckApplyOutlineLayer only when it is set.
        /// </summary>
        public WeldeNor.EDatalayer _OutlineLayer;
        public string _sOutlineLayer;

        /// <summary>
        /// Target layer for CreateData. DoimportRC sets it before calling Process, because
        /// CreateData writes here instead of taking the layer as a parameter.
        /// </summary>
        private WeldeNor.EDatalayer _Tolyr;

        /// <summary>
        /// When true and _rtJobBoard is set, Load replaces the board width and height with the span
        /// of the bed extents.
        /// </summary>
        public bool _bUseJobBedExtentforPanel;

        /// <summary>
        /// Placement matrices that Process collects when radioButton2 is checked. DoimportSP2
        /// clears the list before walking the output SVG, so it holds only the current import.
        /// </summary>
        private List<Matrix> _MX = new List<Matrix>();

        #region change unit

        /// <summary>
        /// Converts every stored length of the board, the settings and the sub-panel from OU to NU
        /// and writes NU into their unit fields. The unit is stored as (int)NU, the same number the
        /// unit combo uses as its index. Lengths are left alone when OU equals NU, but _CUnit is
        /// still set to NU.
        /// </summary>
        private void ChangeUnit(WeldeNor.GCB_UNITS OU, WeldeNor.GCB_UNITS NU)
        {
            if (OU != NU)
            {
                _dbPanelModel.dbBorad._nUnit = (int)NU;
                _dbPanelModel.dbBorad._dW = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbBorad._dW, OU, NU);
                _dbPanelModel.dbBorad._dH = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbBorad._dH, OU, NU);
                _dbPanelModel.dbBorad._dW1 = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbBorad._dW1, OU, NU);
                _dbPanelModel.dbBorad._dH1 = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbBorad._dH1, OU, NU);
                _dbPanelModel.dbBorad._dClr = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbBorad._dClr, OU, NU);

                _dbPanelModel.dbSetting._ArcTol = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbSetting._ArcTol, OU, NU);
                _dbPanelModel.dbSetting._dClr = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbSetting._dClr, OU, NU);

                _dbPanelModel.dbSubPanel._nUnit = (int)NU;
                _dbPanelModel.dbSubPanel._dX = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbSubPanel._dX, OU, NU);
                _dbPanelModel.dbSubPanel._dy = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbSubPanel._dy, OU, NU);
                _dbPanelModel.dbSubPanel._dBX = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbSubPanel._dBX, OU, NU);
                _dbPanelModel.dbSubPanel._dBY = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbSubPanel._dBY, OU, NU);
                _dbPanelModel.dbSubPanel._dClr = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbSubPanel._dClr, OU, NU);
            }

            _CUnit = NU;
        }

        #endregion

        #region UI & Initialization

        /// <summary>
        /// Accepts either a comma or a point as the decimal mark by turning commas into points
        /// before an invariant parse. For example, "2,5" becomes 2.5, while "1,000.5" becomes
        /// "1.000.5", fails to parse and gives 0.
        /// </summary>
        private double ParseDoublestr(string sval)
        {
            double dval = 0.0;
            // On failure TryParse sets dval to 0, so bad or empty text reads as zero rather than
            // throwing.
            double.TryParse(sval.Replace(',', '.'), System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, out dval);
            return dval;
        }

        /// <summary>
        /// Copies every control into the model, with lengths taken as typed in the current unit. It
        /// must run before serialising and before ChangeUnit, or values typed since the last
        /// refresh would be lost or converted from stale numbers.
        /// </summary>
        private void UItoModel()
        {
            _dbPanelModel.dbBorad._nShape = 0; // 0: Rect; 1: L; 2: Round

            // The combo index is stored as the unit, and toolStripComboBox1_SelectedIndexChanged
            // casts the same index to GCB_UNITS.
            _dbPanelModel.dbBorad._nUnit = this.toolStripComboBox1.SelectedIndex;
            _dbPanelModel.dbBorad._dW = ParseDoublestr(this.numericTextBox4.Text);
            _dbPanelModel.dbBorad._dH = ParseDoublestr(this.numericTextBox3.Text);

            _dbPanelModel.dbBorad._dClr = ParseDoublestr(this.numericTextBox1.Text);

            // NumericUpDown values are decimals; the cast to short drops any fraction.
            // numericUpDown2 allows up to 5000, which fits a short.
            _dbPanelModel.dbSetting._nRotations = (short)numericUpDown1.Value;
            _dbPanelModel.dbSetting._GAPoupaltion = (short)numericUpDown2.Value;
            _dbPanelModel.dbSetting._GAMutate = (short)numericUpDown3.Value;
            _dbPanelModel.dbSetting._dClr = ParseDoublestr(this.numericTextBox9.Text);
            _dbPanelModel.dbSetting._ArcTol = ParseDoublestr(this.numericTextBox8.Text);

            _dbPanelModel.dbSubPanel._nUnit = this.toolStripComboBox1.SelectedIndex;

            // radioButton1 selects the per-outline import (DoimportRC) and is stored as 0;
            // anything else is stored as 1.
            if (this.radioButton1.Checked)
                _dbPanelModel.dbSetting._importOpt = 0;
            else
                _dbPanelModel.dbSetting._importOpt = 1;

            // Window choice after import: 0 keep state, 1 close, 2 minimise. ModelToUI maps any
            // other stored value to rdMini.
            if (this.rdSameState.Checked)
                _dbPanelModel.dbSetting._windowOpt = 0;
            else if (this.rdClose.Checked)
                _dbPanelModel.dbSetting._windowOpt = 1;
            else
                _dbPanelModel.dbSetting._windowOpt = 2;

            // The check boxes are stored as 1 or 0; ModelToUI treats any nonzero value as checked.
            if (ckInterlace.Checked)
                _dbPanelModel.dbSetting._interlace = 1;
            else
                _dbPanelModel.dbSetting._interlace = 0;

            if (ckGreedy.Checked)
                _dbPanelModel.dbSetting._greedy = 1;
            else
                _dbPanelModel.dbSetting._greedy = 0;

            if (ckGreedyGA.Checked)
                _dbPanelModel.dbSetting._greedyGA = 1;
            else
                _dbPanelModel.dbSetting._greedyGA = 0;

            if (ckPairOnly.Checked)
                _dbPanelModel.dbSetting._paironly = 1;
            else
                _dbPanelModel.dbSetting._paironly = 0;

            if (ckArray.Checked)
                _dbPanelModel.dbSetting._doarray = 1;
            else
                _dbPanelModel.dbSetting._doarray = 0;

        }

        /// <summary>
        /// Reverse of UItoModel. Callers set _CUnit to the model's unit first, so setting the
        /// combo's SelectedIndex either raises no event or raises one that finds no unit change,
        /// and nothing is converted twice.
        /// </summary>
        private void ModelToUI()
        {
            this.toolStripComboBox1.SelectedIndex = _dbPanelModel.dbBorad._nUnit;
            // ToString uses the current culture, which may write a comma. ParseDoublestr turns
            // that comma back into a point, so the value survives a later UItoModel.
            this.numericTextBox4.Text = _dbPanelModel.dbBorad._dW.ToString();
            this.numericTextBox3.Text = _dbPanelModel.dbBorad._dH.ToString();
            this.numericTextBox1.Text = _dbPanelModel.dbBorad._dClr.ToString();

            this.numericTextBox9.Text = _dbPanelModel.dbSetting._dClr.ToString();
            // NumericUpDown.Value throws ArgumentOutOfRangeException when the stored count lies
            // outside the control's Minimum and Maximum, so a settings file with such a count
            // stops the refresh here.
            numericUpDown1.Value = _dbPanelModel.dbSetting._nRotations;
            numericUpDown2.Value = _dbPanelModel.dbSetting._GAPoupaltion;
            numericUpDown3.Value = _dbPanelModel.dbSetting._GAMutate;
            this.numericTextBox8.Text = _dbPanelModel.dbSetting._ArcTol.ToString();

            if (_dbPanelModel.dbSetting._importOpt == 0)
                this.radioButton1.Checked = true;
            else
                this.radioButton2.Checked = true;

            if (_dbPanelModel.dbSetting._windowOpt == 0)
                this.rdSameState.Checked = true;
            else if (_dbPanelModel.dbSetting._windowOpt == 1)
                this.rdClose.Checked = true;
            else
                this.rdMini.Checked = true;

            this.ckInterlace.Checked = _dbPanelModel.dbSetting._interlace != 0;
            this.ckGreedy.Checked = _dbPanelModel.dbSetting._greedy != 0;
            this.ckGreedyGA.Checked = _dbPanelModel.dbSetting._greedyGA != 0;
            this.ckPairOnly.Checked = _dbPanelModel.dbSetting._paironly != 0;
            this.ckArray.Checked = _dbPanelModel.dbSetting._doarray != 0;
            // ckDeg shows exactly 4 rotations as checked and anything else as unchecked; btRun
            // later writes 4 or 2 back from it.
            this.ckDeg.Checked = _dbPanelModel.dbSetting._nRotations == 4;
        }

        /// <summary>
        /// A default settings file that fails to deserialize is deleted, so a corrupt default file
        /// is replaced on the next save instead of failing on every start. A file the user opened
        /// is kept and the error shown; false tells that nothing was loaded.
        /// </summary>
        private bool LoadIniXML(string FileName)
        {
            // The reader is opened before the try, so an exception while opening reaches the
            // caller. Both callers pass a path that File.Exists or the open dialog has just found.
            TextReader txtWriter = new StreamReader(FileName);
            try
            {
                XmlSerializer deserializer = new XmlSerializer(_dbPanelModel.GetType());
                // On success the model object is replaced, and _CUnit follows the loaded board
                // unit so that the ModelToUI below raises no unit conversion.
                _dbPanelModel = (GCDBPanelModel)deserializer.Deserialize(txtWriter);
                _CUnit = (WeldeNor.GCB_UNITS)_dbPanelModel.dbBorad._nUnit;
                ModelToUI();
            }
            catch (Exception e)
            {
                txtWriter.Close();
                // The default path is built here the same way as in Load and btRun; only that
                // exact string leads to deletion.
                if (FileName != System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) + "\\FlexPCBOptimization.xml")
                {
                    MessageBox.Show(this, e.Message, "Panel Optimization", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return false;
                }
                File.Delete(FileName);
                return false;
            }
            txtWriter.Close();
            return true;
        }

        #endregion

        #region Menu handlers

        /// <summary>
        /// _siniPath changes only when the load succeeded, so after a failed load Save keeps
        /// writing to the previously used file.
        /// </summary>
        private void OpenFile(object sender, EventArgs e)
        {
            OpenFileDialog ofdlg = new OpenFileDialog();
            ofdlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            ofdlg.Filter = "Xml Files (*.xml)|*.xml|All Files (*.*)|*.*";
            if (ofdlg.ShowDialog(this) == DialogResult.OK)
            {
                string sFile = ofdlg.FileName;
                if (LoadIniXML(sFile))
                    _siniPath = sFile;
            }
        }

        private String _siniPath;

        /// <summary>
        /// Takes the current controls into the model, serialises it to the chosen file, then calls
        /// SaveDatefile on the model with the same path. Unlike Save, it leaves _siniPath
        /// unchanged.
        /// </summary>
        private void SaveAsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SaveFileDialog savedlg = new SaveFileDialog();
            savedlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            savedlg.Filter = "Xml Files (*.xml)|*.xml|All Files (*.*)|*.*";
            if (savedlg.ShowDialog(this) == DialogResult.OK)
            {
                UItoModel();
                string sFile = savedlg.FileName;

                // StreamWriter creates the file or overwrites an existing one.
                TextWriter txtWriter = new StreamWriter(sFile);
                XmlSerializer serializer = new XmlSerializer(_dbPanelModel.GetType());
                serializer.Serialize(txtWriter, _dbPanelModel);
                txtWriter.Close();
                _dbPanelModel.SaveDatefile(sFile);
            }
        }

        private void ExitToolsStripMenuItem_Click(object sender, EventArgs e)
        {
            Close();
        }


        private void CutToolStripMenuItem_Click(object sender, EventArgs e)
        {

        }

        private void CopyToolStripMenuItem_Click(object sender, EventArgs e)
        {

        }

        private void PasteToolStripMenuItem_Click(object sender, EventArgs e)
        {

        }

        private void ToolBarToolStripMenuItem_Click(object sender, EventArgs e)
        {

        }

        private void StatusBarToolStripMenuItem_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// These four handlers pass the chosen arrangement straight to LayoutMdi for the MDI
        /// children.
        /// </summary>
        private void CascadeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            LayoutMdi(MdiLayout.Cascade);
        }

        private void TileVerticalToolStripMenuItem_Click(object sender, EventArgs e)
        {
            LayoutMdi(MdiLayout.TileVertical);
        }

        private void TileHorizontalToolStripMenuItem_Click(object sender, EventArgs e)
        {
            LayoutMdi(MdiLayout.TileHorizontal);
        }

        private void ArrangeIconsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            LayoutMdi(MdiLayout.ArrangeIcons);
        }

        /// <summary>
        /// MdiChildren returns an array, so closing children inside the loop does not disturb the
        /// iteration.
        /// </summary>
        private void CloseAllToolStripMenuItem_Click(object sender, EventArgs e)
        {
            foreach (Form childForm in MdiChildren)
            {
                childForm.Close();
            }
        }

        #endregion

        private void radioRect_CheckedChanged(object sender, EventArgs e)
        {
        }

        private void radioLShape_CheckedChanged(object sender, EventArgs e)
        {
        }

        private void radioRound_CheckedChanged(object sender, EventArgs e)
        {
        }

        #region Drawing

        /// <summary>
        /// Draws one pair of L-shaped boards inside a pair box of pt.dx by pt.dy centred on (pt.x,
        /// pt.y). With _LRot at 0 or 180 it draws one L, plus a second copy turned 180° about the
        /// box's far corner when _LPairMode is 1 to 6. With _LRot at 90 or 270 it draws two copies
        /// turned 90° and 270°. The transform of the Graphics is restored at the end.
        /// </summary>
        private void DrawThisLShapePair(Graphics g, WeldeNor.DPoint pt, GCDBPanel thisPanel)
        {
            // Saved so that drawing after this call is not offset by the transforms multiplied in
            // below.
            Matrix oldMx = g.Transform;
            Pen markpen = new Pen(Color.Blue, 0.01f);
            GCBPanelResult res = thisPanel._Result;
            float bw = (float)res._dbBoard._dW;
            float bh = (float)res._dbBoard._dH;
            float bw1 = (float)res._dbBoard._dW1;
            float bh1 = (float)res._dbBoard._dH1;
            float dClr = (float)res._dbBoard._dClr;

            // Writes _RotateAngle into the live model, while the branches below test _LRot of the
            // result's board copy.
            _dbPanelModel.dbBorad._LRot = _RotateAngle;

            double cx = pt.dx;
            double cy = pt.dy;
            Matrix m = new Matrix();
            if (pt.direction == 90)
                m.RotateAt(90, new PointF((float)cx / 2, (float)cy / 2));
            // The translation is appended after the rotation about the box's half-size point, so
            // the box is turned in place and then moved so that its centre lands on (pt.x, pt.y).
            // Example: pt (50, 40) with a 20 by 10 box gives a translation of (40, 35).
            m.Translate((float)pt.x - (float)cx / 2, (float)pt.y - (float)cy / 2, MatrixOrder.Append);
            // Prepend makes the L's local coordinates go through m first and then through the
            // transform already on the Graphics.
            g.MultiplyTransform(m, MatrixOrder.Prepend);
            PointF[] pts = new PointF[7];

            // Outline of the L, closed back at the origin. Example: bw 30, bh 20, bw1 10, bh1 8
            // gives (0,0) (30,0) (30,8) (10,8) (10,20) (0,20) (0,0): a foot the full width and bh1
            // high, and an upright bw1 wide.
            pts[0].X = 0; pts[0].Y = 0;
            pts[1].X = bw; pts[1].Y = 0;
            pts[2].X = bw; pts[2].Y = bh1;
            pts[3].X = bw1; pts[3].Y = bh1;
            pts[4].X = bw1; pts[4].Y = bh;
            pts[5].X = 0; pts[5].Y = bh;
            pts[6].X = 0; pts[6].Y = 0;
            if (res._dbBoard._LRot == 0 || res._dbBoard._LRot == 180)
            {
                g.DrawLines(markpen, pts);

                int LPairMode = _dbPanelModel.dbBorad._LPairMode;
                if (LPairMode >= 1 && LPairMode <= 6)
                {
                    Matrix m1 = new Matrix();
                    // A 180° turn about the origin followed by a shift of (cx, cy) maps (0,0) to
                    // (cx, cy) and (bw, 0) to (cx−bw, cy), so the second L points the other way
                    // from the opposite corner of the box.
                    m1.RotateAt(180, new PointF(0, 0));
                    m1.Translate((float)cx, (float)cy, MatrixOrder.Append);
                    g.MultiplyTransform(m1, MatrixOrder.Prepend);
                    g.DrawLines(markpen, pts);
                }
            }

            if (res._dbBoard._LRot == 90 || res._dbBoard._LRot == 270)
            {
                Matrix m1 = new Matrix();
                // The transform is saved so that the 270° copy starts from the same base instead
                // of stacking onto the 90° copy.
                Matrix oldMx1 = g.Transform;
                // Turning 90° maps (x, y) to (−y, x), and the shift of cx brings it back into the
                // box. Example: (0, bh) becomes (−bh, 0) and then (cx−bh, 0).
                m1.RotateAt(90, new PointF(0, 0));
                m1.Translate((float)cx, 0, MatrixOrder.Append);
                g.MultiplyTransform(m1, MatrixOrder.Prepend);
                g.DrawLines(markpen, pts);
                g.Transform = oldMx1;

                Matrix m2 = new Matrix();
                // Turning 270° maps (x, y) to (y, −x), and the shift of cy lifts it back up.
                // Example: (bw, 0) becomes (0, −bw) and then (0, cy−bw).
                m2.RotateAt(270, new PointF(0, 0));
                m2.Translate(0, (float)cy, MatrixOrder.Append);
                g.MultiplyTransform(m2, MatrixOrder.Prepend);
                g.DrawLines(markpen, pts);
            }

            g.Transform = oldMx;
        }

        #endregion

        /// <summary>
        /// Creates the model, loads the per-user default settings when they exist (or seeds
        /// defaults when they do not), and then sets the enabled states that no CheckedChanged
        /// event would set at startup.
        /// </summary>
        private void PanelMain_Load(object sender, EventArgs e)
        {
            _dbPanelModel = new GCDBPanelModel();

            // Setting index 0 raises SelectedIndexChanged. _CUnit still holds its default enum
            // value 0, so the handler finds no change and converts nothing.
            this.toolStripComboBox1.SelectedIndex = 0;

            this.btImport.Enabled = true;

            // The output path sits in the roaming application data folder; btRun rebuilds the same
            // path before each run.
            _svgPathOut = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\gcSVGOut.svg";

            string sPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) + "\\FlexPCBOptimization.xml";
            _siniPath = sPath;
            if (File.Exists(sPath))
            {
                // The result is not checked. On failure the default file is deleted and the model
                // stays the freshly created, empty one.
                LoadIniXML(sPath);
                // The job-related adjustments run only when a job board rectangle was supplied;
                // otherwise the loaded values are shown as saved.
                if (_rtJobBoard != null)
                {
                    if (_bUseJobBedExtentforPanel)
                    {
                        // The bed span (xMax − xMin, and below yMax − yMin) is converted from the
                        // job unit into the board's stored unit, so it matches the other model
                        // lengths before ChangeUnit moves all of them together.
                        double dx = WeldeNor.Gf.ConvertUnits(WeldeNor.Gf.GetBedExtents().xMax - WeldeNor.Gf.GetBedExtents().xMin,
                                    WeldeNor.Gf.JobUnit, (WeldeNor.GCB_UNITS)_dbPanelModel.dbBorad._nUnit);
                        double dy = WeldeNor.Gf.ConvertUnits(WeldeNor.Gf.GetBedExtents().yMax - WeldeNor.Gf.GetBedExtents().yMin,
                       WeldeNor.Gf.JobUnit, (WeldeNor.GCB_UNITS)_dbPanelModel.dbBorad._nUnit);
                        _dbPanelModel.dbBorad._dW = dx;
                        _dbPanelModel.dbBorad._dH = dy;

                    }

                    WeldeNor.GCB_UNITS nJob = WeldeNor.Gf.JobUnit;

                    // Moves every model length into the job unit and makes it _CUnit, so the
                    // fields show job units.
                    ChangeUnit(_CUnit, nJob);

                    // Runs after _CUnit has become the job unit, so setting the combo inside
                    // ModelToUI triggers no second conversion.
                    ModelToUI();
                }
            }
            else
            {
                // fill up with new default values
                GCDBPanel pl = new GCDBPanel();
                // Three default panels are seeded in inches: 12×18, 20×24 and 18×24, each with 0.5
                // borders.
                pl._bActive = true;
                pl._sName = "Panel1";
                pl._dWidth = 12;
                pl._dHeight = 18;
                pl._dBorderX = .5;
                pl._dBorderY = .5;
                pl._nUnit = "inches";
                _dbPanelModel.dbPanels.Add(pl);

                GCDBPanel pl1 = new GCDBPanel();
                pl1._bActive = true;
                pl1._sName = "Panel2";
                pl1._dWidth = 20;
                pl1._dHeight = 24;
                pl1._dBorderX = .5;
                pl1._dBorderY = .5;
                pl1._nUnit = "inches";
                _dbPanelModel.dbPanels.Add(pl1);

                GCDBPanel pl2 = new GCDBPanel();
                pl2._bActive = true;
                pl2._sName = "Panel3";
                pl2._dWidth = 18;
                pl2._dHeight = 24;
                pl2._dBorderX = .5;
                pl2._dBorderY = .5;
                pl2._nUnit = "inches";
                _dbPanelModel.dbPanels.Add(pl2);

                // The board defaults to 200 wide and 100 high in unit index 1. ModelToUI is not
                // called on this branch, so the text boxes keep their designer values, and the
                // next UItoModel replaces these numbers with those.
                _dbPanelModel.dbBorad._dH = 100;
                _dbPanelModel.dbBorad._dW = 200;
                _dbPanelModel.dbBorad._nUnit = 1;

                // _CUnit is set to the seeded unit so that the combo change below finds no
                // difference and converts nothing.
                _CUnit = (WeldeNor.GCB_UNITS)_dbPanelModel.dbBorad._nUnit;
            }
            // Runs on both branches, so the combo shows the model's unit whichever way the model
            // was filled.
            this.toolStripComboBox1.SelectedIndex = _dbPanelModel.dbBorad._nUnit;

            this.radPageView1.SelectedPage = radPageViewPage3;

            // The outline-layer option is usable only when an outline layer was supplied. When it
            // is, it is forced on, and through its binding this value is written to the saved
            // settings.
            ckApplyOutlineLayer.Enabled = _OutlineLayer != null;

            if (ckApplyOutlineLayer.Enabled)
                ckApplyOutlineLayer.Checked = true;

            // This repeats the rule of ckGreedy_CheckedChanged, because that handler does not run
            // when the bound value is unchanged at startup.
            if (ckGreedy.Checked)
                ckGreedyGA.Enabled = true;
            else
                ckGreedyGA.Enabled = false;
        }

        /// <summary>
        /// Same as SaveAsToolStripMenuItem_Click: the controls are copied to the model, it is
        /// serialised, then SaveDatefile runs; _siniPath is left unchanged.
        /// </summary>
        private void saveToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SaveFileDialog savedlg = new SaveFileDialog();
            savedlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            savedlg.Filter = "Xml Files (*.xml)|*.xml|All Files (*.*)|*.*";
            if (savedlg.ShowDialog(this) == DialogResult.OK)
            {
                UItoModel();
                String sFile = savedlg.FileName;

                TextWriter txtWriter = new StreamWriter(sFile);
                XmlSerializer serializer = new XmlSerializer(_dbPanelModel.GetType());
                serializer.Serialize(txtWriter, _dbPanelModel);
                txtWriter.Close();

                _dbPanelModel.SaveDatefile(sFile);

            }
        }

        private double _dX0;
        private double _dY0;
        private double _dPX;
        private double _dPY;

        /// <summary>
        /// Computes the two bounding boxes a pair of Ls can take with clearance dClr and records
        /// which pairing was chosen in _LPairMode (1, 3 or 5). Example: bw 100, bh 60, w1 30, h1
        /// 20, dClr 5. Since 2×30+5 = 65 &lt; 100, mode 1 gives box 1 as 100 by 85 and box 2 as 135
        /// by max(60, 45) = 60.
        /// </summary>
        private void getLShapeRects(ref double dx1, ref double dy1, ref double dx2, ref double dy2)
        {
            double bw = _dbPanelModel.dbBorad._dW;
            double bh = _dbPanelModel.dbBorad._dH;
            double w1 = _dbPanelModel.dbBorad._dW1;
            double h1 = _dbPanelModel.dbBorad._dH1;
            double dClr = _dbPanelModel.dbBorad._dClr;
            _dbPanelModel.dbBorad._LRot = _RotateAngle;
            if ((w1 * 2 + dClr) < bw)
            {
                dx1 = bw;
                dy1 = bh + h1 + dClr;
                dx2 = bw + w1 + dClr;
                dy2 = Math.Max(bh, 2 * h1 + dClr);
                _dbPanelModel.dbBorad._LPairMode = 1;
            }
            else if ((h1 * 2 + dClr) < bh)
            {
                dx1 = bw + w1 + dClr;
                dy1 = bh;
                dx2 = Math.Max(bw, w1 * 2 + dClr);
                dy2 = bh + h1 + dClr;
                _dbPanelModel.dbBorad._LPairMode = 3;
            }
            else
            {
                dx1 = bw + bw + dClr;
                dy1 = bh;
                dx2 = bw;
                dy2 = bh + bh + dClr;
                _dbPanelModel.dbBorad._LPairMode = 5;
            }
            // At 90 or 270 degrees each box's width and height are swapped; the chosen mode stays
            // the same.
            if (_RotateAngle == 90 || _RotateAngle == 270)
            {
                double m = dx1;
                dx1 = dy1;
                dy1 = m;
                m = dx2;
                dx2 = dy2;
                dy2 = m;
            }
        }

        /// <summary>
        /// Starts the executable with no shell and no window, then polls once a second and calls
        /// DoEvents so the form keeps repainting and handling input until the process exits. Any
        /// exception, such as a missing executable, is written to the console and gives false;
        /// btRun disables both buttons beforehand so they cannot be pressed again during the wait.
        /// </summary>
        public bool ExecuteCommand(string exeDir, string args)
        {
            try
            {
                ProcessStartInfo pro = new ProcessStartInfo();
                pro.FileName = exeDir;
                pro.Arguments = args;

                pro.RedirectStandardOutput = false;
                pro.UseShellExecute = false;
                pro.CreateNoWindow = true;
                using (Process process = new Process())
                {
                    process.StartInfo = pro;
                    process.Start();
                    while (!process.HasExited)
                    {
                        // WaitForExit(1000) returns as soon as the process ends, so the wait never
                        // exceeds about a second past exit.
                        process.WaitForExit(1000);
                        Application.DoEvents();
                    }
                    // Import is re-enabled only when a file exists at the output path after the
                    // run.
                    if (File.Exists(_svgPathOut))
                        btImport.Enabled = true;

                }
                return true;
            }
            catch (Exception e)
            {
                Console.WriteLine("*** Error occured executing the following commands.");
                Console.WriteLine(exeDir);
                Console.WriteLine(args);
                Console.WriteLine(e.Message);
                return false;
            }
        }

        /// <summary>
        /// _svgPath is the SVG written by WriteSBoardSVG and passed as the first argument;
        /// _svgPathOut is the second argument, which the import methods read back.
        /// </summary>
        String _svgPath = "";
        String _svgPathOut = "";

        double _SWidth;
        double _Sheight;

        /// <summary>
        /// Writes the board rectangle and the outline as one SVG file in millimetres. The rect uses
        /// the board size converted from _CUnit to MM; the outline traces become one path of M, L
        /// and A commands. JobUnit is switched to millimetres while the traces are read and
        /// restored at the end.
        /// </summary>
        private void WriteSBoardSVG()
        {
            String prefix = "<svg version=\"1.1\" id=\"svg2\" xmlns=\"http://www.w3.org/2000/svg\" xmlns:xlink=\"http://www.w3.org/1999/xlink\">\n";
            String txt = "";

            double w = WeldeNor.Gf.ConvertUnits(this._dbPanelModel.dbBorad._dW, _CUnit, WeldeNor.GCB_UNITS.GCB_MM);
            double h = WeldeNor.Gf.ConvertUnits(this._dbPanelModel.dbBorad._dH, _CUnit, WeldeNor.GCB_UNITS.GCB_MM);

            String y = h.ToString(CultureInfo.InvariantCulture);
            String x = w.ToString(CultureInfo.InvariantCulture);
            String rect = "<rect x=\"0\" y=\"0\" width=\"" + x + "\" height=\"" + y + "\"\r\n                  style=\"stroke:pink;stroke-width:1;fill-opacity:0.1\"/>\n";

            txt = prefix + rect;
            String oline = txt + "<path d=\"";

            WeldeNor.ETraceList tt = _OutlineLayer.CreateTraceList();

            // bNewPath makes the next segment open a subpath with M at its start point. It is set
            // again once a segment ends back on that start, so each closed loop of the outline
            // becomes its own subpath.
            bool bNewPath = true;
            bool bBreakAferThis = false;

            double sStartX = 0;
            double sStartY = 0;

            WeldeNor.GCB_UNITS nu = WeldeNor.Gf.JobUnit;
            WeldeNor.Gf.JobUnit = WeldeNor.GCB_UNITS.GCB_MM;
            while (tt.Next())
            {
                double sx = tt.xStart;
                double sy = tt.yStart;

                double ex = tt.xEnd;
                double ey = tt.yEnd;

                // Numbers are written with a decimal point, whatever the current culture.
                String sxe = ex.ToString(CultureInfo.InvariantCulture);
                String sye = ey.ToString(CultureInfo.InvariantCulture);

                // Example: the square traces (0,0)→(10,0)→(10,10)→(0,10)→(0,0) give M0 0, then L10
                // 0, L10 10, L0 10 and L0 0. The last end equals the start, so the next trace
                // opens a new M.
                if (bNewPath)
                {
                    oline = oline + " M" + sx.ToString(CultureInfo.InvariantCulture) + " " + sy.ToString(CultureInfo.InvariantCulture) + "\n";
                    sStartX = sx;
                    sStartY = sy;
                    bNewPath = false;
                }

                if (bBreakAferThis)
                {
                    oline = oline + " L" + sx.ToString(CultureInfo.InvariantCulture) + " " + sy.ToString(CultureInfo.InvariantCulture) + "\n";
                    sStartX = sx;
                    sStartY = sy;
                    bBreakAferThis = false;
                }
                else
                {
                    if (tt.IsArc)
                    {
                        double cx = tt.ArcCenterX;
                        double cy = tt.ArcCenterY;

                        double dd = tt.ArcDegrees;

                        // SVG's large-arc flag: 1 for sweeps over 180°, so a 270° arc gives 1 and
                        // a 90° arc gives 0.
                        String sflag = Math.Abs(dd) > 180 ? "1" : "0";

                        // Clockwise trace arcs get sweep flag 0, counter-clockwise ones 1.
                        String sweep = tt.ArcIsClockwise ? " 0 " : " 1 ";

                        // The radius is the distance from the centre to the end point, used for
                        // both rx and ry, so arcs are written as circular. Example: centre (0,0)
                        // and end (3,4) give 5.
                        double dist = Math.Sqrt((ex - cx) * (ex - cx) + (ey - cy) * (ey - cy));
                        oline = oline + "A " + dist.ToString(CultureInfo.InvariantCulture) + " " + dist.ToString(CultureInfo.InvariantCulture) + " 0 " + sflag + sweep + sxe + " " + sye + "\n";
                    }

                    else
                        oline = oline + " L" + sxe + " " + sye + "\n";

                    // An end point within 0.000001 in x and 0.00001 in y of the subpath's start
                    // counts as closing the loop.
                    if (Math.Abs(sStartX - ex) < .000001 && Math.Abs(sStartY - ey) < .00001)
                        bNewPath = true;
                }
            }

            // The single Z closes the last subpath; earlier loops already end on their own start
            // points.
            oline = oline + "Z\"" + " stroke=\"green\"" + " stroke-width=\"1\" fill=\"none\" />\n";
            txt = oline + "</svg>";

            // The input file has a fixed name in the roaming application data folder and is
            // overwritten on every run.
            this._svgPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\gcSVG.svg";
            System.IO.File.WriteAllText(_svgPath, txt);
            WeldeNor.Gf.JobUnit = nu;

        }

        #region byrect
        private void btRun_Click(object sender, EventArgs e)
        {
            // Copies the controls first, so the clearances and tolerance converted below are the
            // values currently typed, in _CUnit.
            UItoModel();

            // Without a board outline layer (started without the job board dialog) there is
            // nothing to nest.
            if (_OutlineLayer == null)
            {
                toolStripStatusLabel.Text = "No board outline layer: start from the job to pick one.";
                return;
            }

            // Both buttons stay disabled while the nesting process runs. ExecuteCommand turns
            // import back on only if output appeared, and run is turned back on afterwards.
            this.btImport.Enabled = false;
            this.btRun.Enabled = false;

            WriteSBoardSVG();

            // The executable is looked up in a subfolder of the folder holding this assembly;
            // ProcessStartInfo.FileName takes the full path even when it contains spaces.
            String sExe = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
            sExe = sExe + "\\gcnest\\gcnest.exe";

            _svgPathOut = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\gcSVGOut.svg";

            // Mode code for the nester: interlace gives "1", neither gives "0", greedy overrides
            // with "5", and greedy with GA gives "3". Example: greedy and GA both checked send "3"
            // whatever interlace shows.
            string ip = ckInterlace.Checked ? "1" : "0";
            string carray = ckArray.Checked ? "1" : "0";

            String ponly = ckPairOnly.Checked ? "1" : "0";

            if (ckGreedy.Checked)
            {
                ip = "5";

                if (ckGreedyGA.Checked)
                    ip = "3";
            }

            double p = WeldeNor.Gf.ConvertUnits(this._dbPanelModel.dbSetting._dClr, _CUnit, WeldeNor.GCB_UNITS.GCB_MM);
            // The board clearance in millimetres; it is sent as the seventh field of the packed
            // argument.
            double q = WeldeNor.Gf.ConvertUnits(this._dbPanelModel.dbBorad._dClr, _CUnit, WeldeNor.GCB_UNITS.GCB_MM);

            // ckDeg decides the rotation count and overrides what numericUpDown1 held when
            // UItoModel read it just above.
            if (ckDeg.Checked)
                _dbPanelModel.dbSetting._nRotations = 4;
            else
                _dbPanelModel.dbSetting._nRotations = 2;
            // The field shows the count run, so the saved settings and the import check use it.
            numericUpDown1.Value = _dbPanelModel.dbSetting._nRotations;

            String fixdeg = _dbPanelModel.dbSetting._nRotations.ToString();


            String fixpop = _dbPanelModel.dbSetting._GAPoupaltion.ToString();
            String fixmut = _dbPanelModel.dbSetting._GAMutate.ToString();
            double dparam1 = WeldeNor.Gf.ConvertUnits(this._dbPanelModel.dbSetting._dClr, _CUnit, WeldeNor.GCB_UNITS.GCB_MM);
            double dparam2 = WeldeNor.Gf.ConvertUnits(this._dbPanelModel.dbSetting._ArcTol, _CUnit, WeldeNor.GCB_UNITS.GCB_MM);

            // Nine fields in fixed order: rotations, population, mutation, spacing mm, arc
            // tolerance mm, mode, clearance mm, array, pair-only. Example with mm as the unit and
            // the designer defaults: "4|20|38|2|0.5|1|2|1|0". Lengths are written with the
            // invariant culture, so the decimal mark is always a point.
            String args1 = fixdeg + "|" + fixpop + "|" + fixmut + "|" + dparam1.ToString(CultureInfo.InvariantCulture) + "|" + dparam2.ToString(CultureInfo.InvariantCulture) + "|" + ip + "|" + q.ToString(CultureInfo.InvariantCulture) + "|" + carray + "|" + ponly;

            // The paths are quoted, so a path containing a space stays one argument.
            String args = "\"" + _svgPath + "\" \"" + _svgPathOut + "\" " + args1;
            // Blocks this handler until the process exits, while DoEvents inside keeps the window
            // responsive.
            ExecuteCommand(sExe, args);

            this.btRun.Enabled = true;

            // The settings are saved both to the last-used file and to the per-user default file,
            // which is reloaded on the next start. The last-used file stays the one Save writes.
            Save(_siniPath);
            // Save sets _siniPath to whatever path it is given, so the last-used path is copied
            // here and put back after the default file is written.
            string sLastPath = _siniPath;

            string sPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) + "\\FlexPCBOptimization.xml";

            Save(sPath);
            _siniPath = sLastPath;

        }

        #endregion

        private void BoardPanel_MouseDoubleClick(object sender, MouseEventArgs e)
        {

        }

        private void BoardPanel_MouseClick(object sender, MouseEventArgs e)
        {

        }

        /// <summary>
        /// Converts a length from _ResultU to _JobU, or returns it unchanged when they match. Both
        /// fields must already be set, as the import methods do at their start.
        /// </summary>
        private double GetJobV(double dv)
        {
            double dval = dv;

            if (_ResultU != _JobU)
                dval = WeldeNor.Gf.ConvertUnits(dv, _ResultU, _JobU);

            return dval;
        }

        /// <summary>
        /// Reads the nesting output and draws one outline copy per placement into a new "Panel
        /// Import" layer, followed by a board-size box at the origin. Each g element under the
        /// second level of the document supplies a placement in millimetres, which is converted to
        /// the job unit. The window then stays, minimises or closes as chosen in the options.
        /// </summary>
        private void Doimport()
        {
            bool bKeepBoardOri = ckKeepOri.Checked;

            double dPX = 0;
            double dPY = 0;
            double dPBX = 0;
            double dPBY = 0;

            GCDBPanel pl = _dbPanelModel.dbPanels[0];
            GCBPanelResult res = pl._Result;

            WeldeNor.GCB_UNITS nCurUnit = _CUnit;
            // _CUnit is swapped for the job unit so that GetPanelDim returns job units, and it is
            // restored straight after.
            _ResultU = (WeldeNor.GCB_UNITS)res._dbBoard._nUnit;
            _JobU = WeldeNor.Gf.JobUnit;
            _CUnit = _JobU;
            GetPanelDim(pl, ref dPX, ref dPY, ref dPBX, ref dPBY);
            _CUnit = nCurUnit;

            GetJobV(res._dbBoard._dW);
            GetJobV(res._dbBoard._dH);

            // should we apply this origin shift?
            if (ckApplyOutlineLayer.Enabled && ckApplyOutlineLayer.Checked)
            {
                var xOffset = (_rtJobBoard.xMin + _rtJobBoard.xMax) / 2;
                var yOffset = (_rtJobBoard.yMin + _rtJobBoard.yMax) / 2;
            }

            // Every layer is unmarked and taken out of editing before the new layer is made
            // editable.
            WeldeNor.ELayerGroup lg = new WeldeNor.ELayerGroup("ALL");
            WeldeNor.Gf.Unmark("ALL");
            lg.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_OFF);

            WeldeNor.DPoint[] PanelSets = res._dps;

            WeldeNor.EDatalayer lyr = WeldeNor.Gf.RetrieveAnEmptyLayer();

            lyr.Name = "Panel Import";
            lyr.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_ON;

            // A round 0.001 by 0.001 aperture is appended to the new layer's tool list and made
            // its trace aperture. After AddAper, Count is used as the index of the new entry.
            WeldeNor.EAList aList = WeldeNor.EALists.get_ThisList(lyr.ToolListNum);
            aList.AddAper(aList.Count);
            aList[aList.Count].SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_ROUND, 0.001, 0.001);
            lyr.TraceAperNum = aList.Count;

            double jx = WeldeNor.Gf.CursorAbsX();
            double jy = WeldeNor.Gf.CursorUserX();
            double jy1 = WeldeNor.Gf.CursorAbsY();
            double jy2 = WeldeNor.Gf.CursorUserY();

            XmlDocument doc = new XmlDocument();
            // With no resolver set, loading fetches no external DTDs or entities named in the
            // output file.
            doc.XmlResolver = null;
            doc.Load(_svgPathOut);

            foreach (XmlNode item in doc.FirstChild.FirstChild.ChildNodes)
            {
                if (item.Name != "g")
                    continue;
                // The placement is taken from the element's first attribute. Splitting
                // "translate(12.5 30) rotate(90)" on parentheses gives "translate", "12.5 30", "
                // rotate", "90", "". Index 1 split on a single space then yields x and y, and
                // index 3 yields the angle.
                string gt = item.Attributes[0].Value;
                string[] gtt = gt.Split(new char[] { '(', ')' });
                string[] gttt = gtt[1].Split(new char[] { ' ' });
                float gx = float.Parse(gttt[0], CultureInfo.InvariantCulture);
                float gy = float.Parse(gttt[1], CultureInfo.InvariantCulture);
                gx = (float)(WeldeNor.Gf.ConvertUnits(gx, WeldeNor.GCB_UNITS.GCB_MM, _JobU));
                gy = (float)(WeldeNor.Gf.ConvertUnits(gy, WeldeNor.GCB_UNITS.GCB_MM, _JobU));
                float rot = float.Parse(gtt[3], CultureInfo.InvariantCulture);
                // With the default Prepend order the points are rotated first and then translated.
                // Example: rotation 90 and translation (10, 0) take (1, 0) to (0, 1) and then to
                // (10, 1).
                Matrix m = new Matrix();
                m.Translate(gx, gy);
                m.Rotate(rot);

                WeldeNor.ETraceList poutline = _OutlineLayer.CreateTraceList();
                while (poutline.Next())
                {
                    double sx = poutline.xStart;
                    double sy = poutline.yStart;

                    double ex = poutline.xEnd;
                    double ey = poutline.yEnd;

                    if (poutline.IsArc)
                    {
                        double cx = poutline.ArcCenterX;
                        double cy = poutline.ArcCenterY;

                        PointF ps = new PointF((float)sx, (float)sy);
                        PointF pe = new PointF((float)ex, (float)ey);
                        PointF pc = new PointF((float)cx, (float)cy);
                        PointF[] p1 = new PointF[3];
                        p1[0] = ps;
                        p1[1] = pe;
                        p1[2] = pc;

                        // TransformPoints updates the array in place; the centre is transformed
                        // with the ends so the arc keeps its shape. Its direction flag is copied
                        // unchanged.
                        m.TransformPoints(p1);

                        lyr.CreateArc(new WeldeNor.EDistance(p1[2].X), new WeldeNor.EDistance(p1[2].Y), new WeldeNor.EDistance(p1[0].X), new WeldeNor.EDistance(p1[0].Y),
                                      new WeldeNor.EDistance(p1[1].X), new WeldeNor.EDistance(p1[1].Y),
                                      poutline.ArcIsClockwise ? WeldeNor.GCB_DIRECTION.GCB_CW : WeldeNor.GCB_DIRECTION.GCB_CCW);
                    }
                    else
                    {
                        PointF ps = new PointF((float)sx, (float)sy);
                        PointF pe = new PointF((float)ex, (float)ey);
                        PointF[] p1 = new PointF[2];
                        p1[0] = ps;
                        p1[1] = pe;
                        m.TransformPoints(p1);

                        lyr.CreateTrace(new WeldeNor.EDistance(p1[0].X), new WeldeNor.EDistance(p1[0].Y), new WeldeNor.EDistance(p1[1].X), new WeldeNor.EDistance(p1[1].Y));
                    }
                }
            }

            // The board box uses the model's width and height as they stand, in _CUnit, with no
            // conversion to the job unit.
            lyr.CreateBox(new WeldeNor.EDistance(0), new WeldeNor.EDistance(0), new WeldeNor.EDistance(_dbPanelModel.dbBorad._dW),
                        new WeldeNor.EDistance(_dbPanelModel.dbBorad._dH), WeldeNor.GCB_DIRECTION.GCB_CW, WeldeNor.GCB_BOX_TYPE.GCB_STANDARD, new WeldeNor.EDistance(0));

            int k = 0;
            progressBar1.Minimum = 0;

            progressBar1.Maximum = k;

            toolStripStatusLabel.Text = "Importing to Job...";
            toolStripStatusLabel.Invalidate();
            Application.DoEvents();

            WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GERBER_BORDER;

            toolStripStatusLabel.Text = "Ready";
            progressBar1.Value = 0;
            // Window choice after import: rdClose closes the form, rdMini minimises it, and
            // rdSameState leaves it as is.
            if (rdClose.Checked)
                Close();
            else if (rdMini.Checked)
                this.WindowState = FormWindowState.Minimized;

        }

        /// <summary>
        /// Copies every trace of _OutlineLayer through nm into _Tolyr, so _Tolyr must be set first.
        /// Lines map both ends; arcs map start, end and centre and keep their clockwise flag. It
        /// returns 1 in every case.
        /// </summary>
        private int CreateData(Matrix nm) 
        {
            WeldeNor.ETraceList poutline = _OutlineLayer.CreateTraceList();
            WeldeNor.EDatalayer lyr = _Tolyr;
            while (poutline.Next())
            {
                double sx = poutline.xStart;
                double sy = poutline.yStart;

                double ex = poutline.xEnd;
                double ey = poutline.yEnd;

                if (poutline.IsArc)
                {
                    double cx = poutline.ArcCenterX;
                    double cy = poutline.ArcCenterY;
                    Double dd = poutline.ArcDegrees;
                    bool dir = poutline.ArcIsClockwise;

                    PointF ps = new PointF((float)sx, (float)sy);
                    PointF pe = new PointF((float)ex, (float)ey);
                    PointF pc = new PointF((float)cx, (float)cy);
                    PointF[] p1 = new PointF[3];
                    p1[0] = ps;
                    p1[1] = pe;
                    p1[2] = pc; 
  
                    nm.TransformPoints(p1);

                    lyr.CreateArc(new WeldeNor.EDistance(p1[2].X), new WeldeNor.EDistance(p1[2].Y), new WeldeNor.EDistance(p1[0].X), new WeldeNor.EDistance(p1[0].Y),
                                  new WeldeNor.EDistance(p1[1].X), new WeldeNor.EDistance(p1[1].Y),
                                  poutline.ArcIsClockwise ? WeldeNor.GCB_DIRECTION.GCB_CW : WeldeNor.GCB_DIRECTION.GCB_CCW);
                }
                else
                {
                    PointF ps = new PointF((float)sx, (float)sy);
                    PointF pe = new PointF((float)ex, (float)ey);
                    PointF[] p1 = new PointF[2];
                    p1[0] = ps;
                    p1[1] = pe;
                    nm.TransformPoints(p1);

                    lyr.CreateTrace(new WeldeNor.EDistance(p1[0].X), new WeldeNor.EDistance(p1[0].Y), new WeldeNor.EDistance(p1[1].X), new WeldeNor.EDistance(p1[1].Y));
                }
            }
            return 1;
        }

        /// <summary>
        /// Walks the output SVG recursively, carrying the transform built from the enclosing g
        /// elements. Each path then gets the margin shift and is either drawn at once through
        /// CreateData (radioButton1) or stored in _MX for step-and-repeat (radioButton2). The node
        /// passed at level 0 is not interpreted itself; only its descendants are.
        /// </summary>
        private void Process(XmlNode node, int level, Matrix nm)
        {
            // Margin shift in job units, the placements' unit: board clearance minus half the nesting
            // spacing. Example: clearance 5 mm and spacing 2 mm give 5 - 1 = 4 mm on both axes.
            double mw = WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbBorad._dClr, _CUnit, _JobU) - 0.5 * WeldeNor.Gf.ConvertUnits(_dbPanelModel.dbSetting._dClr, _CUnit, _JobU);

            Matrix m = new Matrix();
            // Each node works on its own clone, so a g element's translate and rotate reach its
            // descendants but not its siblings, which share the parent's nm.
            m = nm.Clone();
            if (level > 0)
            {
                if (node.Name == "g")
                {
                    string gt = node.Attributes[0].Value;
                    string[] gtt = gt.Split(new char[] { '(', ')' });
                    string[] gttt = gtt[1].Split(new char[] { ' ' });
                    float gx = float.Parse(gttt[0], CultureInfo.InvariantCulture);
                    float gy = float.Parse(gttt[1], CultureInfo.InvariantCulture);
                    gx = (float)(WeldeNor.Gf.ConvertUnits(gx, WeldeNor.GCB_UNITS.GCB_MM, _JobU));
                    gy = (float)(WeldeNor.Gf.ConvertUnits(gy, WeldeNor.GCB_UNITS.GCB_MM, _JobU));
                    float rot = float.Parse(gtt[3], CultureInfo.InvariantCulture);
                    // Prepended onto the inherited transform, so a local point is rotated, then
                    // translated by this group, then moved by the outer groups. Example: under an
                    // identity parent, translate(10 0) rotate(90) takes (1, 0) to (10, 1).
                    m.Translate(gx, gy);
                    m.Rotate(rot);
                }

                if (node.Name == "path")
                {
                    if (this.radioButton1.Checked)
                    {
                        Matrix mt = new Matrix();
                        mt.Translate((float)mw, (float)mw);
                        // The margin shift is appended after all group transforms, so it moves
                        // along the job's x and y whatever the placement's rotation.
                        m.Multiply(mt, MatrixOrder.Append);
                        CreateData(m);
                    }
                    else
                    {
                        Matrix mt = new Matrix();
                        mt.Translate((float)mw, (float)mw);
                        m.Multiply(mt, MatrixOrder.Append);
                        // The stored matrix is this node's own clone, so later siblings do not
                        // change it. Any children of the path inherit the shifted matrix.
                        _MX.Add(m);
                    }
                }
            }
            foreach (XmlNode xx in node.ChildNodes)
            {
                Process(xx, level + 1, m);
            }
        }

        /// <summary>
        /// Per-outline import. It prepares an empty "Panel Import" layer, makes it _Tolyr, and lets
        /// Process and CreateData copy the outline once per placement in the output SVG. A board
        /// box of the board size, converted to the job unit, is drawn at the origin afterwards.
        /// </summary>
        private void DoimportRC()  // Import By Roatation
        {
            bool bKeepBoardOri = ckKeepOri.Checked;

            double dPX = 0;
            double dPY = 0;
            double dPBX = 0;
            double dPBY = 0;

            GCDBPanel pl = _dbPanelModel.dbPanels[0];
            GCDBBoard bd = _dbPanelModel.dbBorad;

            WeldeNor.GCB_UNITS nCurUnit = _CUnit;
            // Here _ResultU comes from the board's stored unit, so GetJobV below turns the board
            // width and height into job units for the final box.
            _ResultU = (WeldeNor.GCB_UNITS)bd._nUnit;
            _JobU = WeldeNor.Gf.JobUnit;
            _CUnit = _JobU;
            GetPanelDim(pl, ref dPX, ref dPY, ref dPBX, ref dPBY);
            _CUnit = nCurUnit;

            double xsdim = GetJobV(bd._dW);
            double ysdim = GetJobV(bd._dH);

            // should we apply this origin shift?
            if (ckApplyOutlineLayer.Enabled && ckApplyOutlineLayer.Checked)
            {
                var xOffset = (_rtJobBoard.xMin + _rtJobBoard.xMax) / 2;
                var yOffset = (_rtJobBoard.yMin + _rtJobBoard.yMax) / 2;
            }

            WeldeNor.ELayerGroup lg = new WeldeNor.ELayerGroup("ALL");
            WeldeNor.Gf.Unmark("ALL");
            lg.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_OFF);

            WeldeNor.EDatalayer lyr = WeldeNor.Gf.RetrieveAnEmptyLayer();

            lyr.Name = "Panel Import";
            lyr.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_ON;

            WeldeNor.EAList aList = WeldeNor.EALists.get_ThisList(lyr.ToolListNum);
            aList.AddAper(aList.Count);
            aList[aList.Count].SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_ROUND, 0.001, 0.001);
            lyr.TraceAperNum = aList.Count;
            // Must be set before Process runs, because CreateData writes into _Tolyr.
            _Tolyr = lyr;

            double jx = WeldeNor.Gf.CursorAbsX();
            double jy = WeldeNor.Gf.CursorUserX();
            double jy1 = WeldeNor.Gf.CursorAbsY();
            double jy2 = WeldeNor.Gf.CursorUserY();
            WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GERBER_BORDER;

            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.Load(_svgPathOut);

            // The walk starts from the first child of the document's first node; Process
            // interprets only that node's descendants.
            XmlNode node = doc.FirstChild.FirstChild; 

            Matrix nm = new Matrix();
            Process(node, 0, nm); 

            // Outline layer
            lyr.CreateBox(new WeldeNor.EDistance(0), new WeldeNor.EDistance(0), new WeldeNor.EDistance(xsdim), 
                         new WeldeNor.EDistance(ysdim), WeldeNor.GCB_DIRECTION.GCB_CW, WeldeNor.GCB_BOX_TYPE.GCB_STANDARD, new WeldeNor.EDistance(0));

            int k = 0;
            progressBar1.Minimum = 0;

            progressBar1.Maximum = k;

            toolStripStatusLabel.Text = "Importing to Job...";
            toolStripStatusLabel.Invalidate();
            Application.DoEvents();

            WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GERBER_BORDER;

            toolStripStatusLabel.Text = "Ready";
            progressBar1.Value = 0;
            if (rdClose.Checked)
                Close();
            else if (rdMini.Checked)
                this.WindowState = FormWindowState.Minimized;

        }


        /// <summary>
        /// Copies one outline through translate (tx, ty) and rotate rot into lyr, and returns in xc
        /// and yc the transformed start point of the first trace. That point is the anchor the
        /// step-and-repeat imports measure every other placement against. It also sets
        /// _OutlineLayer to entry 1 of the layer group named by _sOutlineLayer, and later loops
        /// read that layer.
        /// </summary>
        private void CreateTransformedOutline(float tx, float ty, float rot, WeldeNor.EDatalayer lyr, ref float xc, ref float yc)
        {
            Matrix m = new Matrix();
            m.Translate(tx, ty);
            m.Rotate(rot);
            string sLayer = _sOutlineLayer;
            WeldeNor.ELayerGroup lg = new WeldeNor.ELayerGroup(sLayer);

            _OutlineLayer = (WeldeNor.EDatalayer)lg[1];
            WeldeNor.ETraceList pp = _OutlineLayer.CreateTraceList();

            // Extreme starting values, so the first transformed point replaces them in the running
            // min and max.
            int INF = 1000000000;
            double xmin = INF;
            double ymin = INF;
            double xmax = -INF;
            double ymax = -INF;

            // Stays true until the first trace, so the anchor is the start of the first trace
            // only, whether that trace is a line or an arc.
            bool bStartSet = true;

            while (pp.Next())
            {
                double sx = pp.xStart;
                double sy = pp.yStart;
                double ex = pp.xEnd;
                double ey = pp.yEnd;

                if (pp.IsArc)
                {
                    double cx = pp.ArcCenterX;
                    double cy = pp.ArcCenterY;
                    Double dd = pp.ArcDegrees;
                    bool dir = pp.ArcIsClockwise;

                    PointF ps = new PointF((float)sx, (float)sy);
                    PointF pe = new PointF((float)ex, (float)ey);
                    PointF pc = new PointF((float)cx, (float)cy);
                    PointF[] p1 = new PointF[3];
                    p1[0] = ps;
                    p1[1] = pe;
                    p1[2] = pc;

                    m.TransformPoints(p1);

                    if (bStartSet)
                    {
                        xc = p1[0].X;
                        yc = p1[0].Y;
                        bStartSet = false;
                    }

                    // For arcs the bounds take the start, end and centre points, not the arc's
                    // actual extremes.
                    xmin = Math.Min(Math.Min(xmin, p1[0].X), Math.Min(p1[1].X, p1[2].X));
                    ymin = Math.Min(Math.Min(ymin, p1[0].Y), Math.Min(p1[1].Y, p1[2].Y));
                    xmax = Math.Max(Math.Max(xmax, p1[0].X), Math.Max(p1[1].X, p1[2].X));
                    ymax = Math.Max(Math.Max(ymax, p1[0].Y), Math.Max(p1[1].Y, p1[2].Y));

                    lyr.CreateArc(new WeldeNor.EDistance(p1[2].X), new WeldeNor.EDistance(p1[2].Y), new WeldeNor.EDistance(p1[0].X), new WeldeNor.EDistance(p1[0].Y),
                                  new WeldeNor.EDistance(p1[1].X), new WeldeNor.EDistance(p1[1].Y),
                                  pp.ArcIsClockwise ? WeldeNor.GCB_DIRECTION.GCB_CW : WeldeNor.GCB_DIRECTION.GCB_CCW);
                }
                else
                {
                    PointF ps = new PointF((float)sx, (float)sy);
                    PointF pe = new PointF((float)ex, (float)ey);

                    PointF[] p1 = new PointF[2];
                    p1[0] = ps;
                    p1[1] = pe;
                    m.TransformPoints(p1);

                    if (bStartSet)
                    {
                        xc = p1[0].X;
                        yc = p1[0].Y;
                        bStartSet = false;
                    }

                    xmin = Math.Min(Math.Min(xmin, p1[0].X), p1[1].X);
                    ymin = Math.Min(Math.Min(ymin, p1[0].Y), p1[1].Y);
                    xmax = Math.Max(Math.Max(xmax, p1[0].X), p1[1].X);
                    ymax = Math.Max(Math.Max(ymax, p1[0].Y), p1[1].Y);
                    lyr.CreateTrace(new WeldeNor.EDistance(p1[0].X), new WeldeNor.EDistance(p1[0].Y), new WeldeNor.EDistance(p1[1].X), new WeldeNor.EDistance(p1[1].Y));
                }
            }
        }

        /// <summary>
        /// Step-and-repeat import. Process collects one matrix per placement; each is reduced to a
        /// Loc of offset and whole-degree angle. The first placement with angle 0 (or else the
        /// first one) is drawn in full as the reference. Every other placement is then added by
        /// rotating by the angle difference about the reference's anchor and offsetting by where
        /// that placement's first trace start lands.
        /// </summary>
        private void DoimportSP2()
        {
            bool bKeepBoardOri = ckKeepOri.Checked;

            double dPX = 0;
            double dPY = 0;
            double dPBX = 0;
            double dPBY = 0;

            GCDBPanel pl = _dbPanelModel.dbPanels[0];
            GCDBBoard bd = _dbPanelModel.dbBorad;

            WeldeNor.GCB_UNITS nCurUnit = _CUnit;
            _ResultU = (WeldeNor.GCB_UNITS)bd._nUnit;
            _JobU = WeldeNor.Gf.JobUnit;
            _CUnit = _JobU;
            GetPanelDim(pl, ref dPX, ref dPY, ref dPBX, ref dPBY);
            _CUnit = nCurUnit;

            double xsdim = GetJobV(bd._dW);
            double ysdim = GetJobV(bd._dH);

            // should we apply this origin shift?
            if (ckApplyOutlineLayer.Enabled && ckApplyOutlineLayer.Checked)
            {
                var xOffset = (_rtJobBoard.xMin + _rtJobBoard.xMax) / 2;
                var yOffset = (_rtJobBoard.yMin + _rtJobBoard.yMax) / 2;
            }

            WeldeNor.ELayerGroup lg = new WeldeNor.ELayerGroup("ALL");
            WeldeNor.Gf.Unmark("ALL");
            lg.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_OFF);

            WeldeNor.EDatalayer lyr = WeldeNor.Gf.RetrieveAnEmptyLayer();

            lyr.Name = "Panel Import";
            lyr.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_ON;

            WeldeNor.EAList aList = WeldeNor.EALists.get_ThisList(lyr.ToolListNum);
            aList.AddAper(aList.Count);
            aList[aList.Count].SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_ROUND, 0.001, 0.001);
            lyr.TraceAperNum = aList.Count;

            double jx = WeldeNor.Gf.CursorAbsX();
            double jy = WeldeNor.Gf.CursorUserX();
            double jy1 = WeldeNor.Gf.CursorAbsY();
            double jy2 = WeldeNor.Gf.CursorUserY();

            #region Processing all the Matrix

            bool bvPair = false;
            int k = 0;
            int it = 0;

            // Cleared so that only this file's placements are used, since Process appends to it.
            _MX.Clear();

            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;

            _svgPathOut = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\gcSVGOut.svg";

            doc.Load(_svgPathOut);

            XmlNode node = doc.FirstChild.FirstChild;

            Matrix nm = new Matrix();
            // radioButton2 is checked on this path, so Process only fills _MX and draws nothing.
            Process(node, 0, nm);

            int t0 = -1;

            List<Loc> LList = new List<Loc>();
            for (int j = 0; j < _MX.Count; j++)
            {
                Matrix m = _MX[j];
                // Elements are m11, m12, m21, m22, dx, dy, and for a rotation θ, m21 is −sin θ.
                // atan2(m21, m11) therefore gives −θ. Example: a 90° placement has m11 = 0 and m21
                // = −1, giving −90, then 270 after the wrap below, which the swap turns back into
                // 90.
                double rot = Math.Atan2(m.Elements[2] , m.Elements[0]);
                rot *= 180 / Math.PI;
                if(rot < 0)
                    rot = 360+rot;
                // Rounding to whole degrees makes values like 89.9999 compare equal to 90 in the
                // swap below.
                rot = Math.Round(rot);

                // Swapping 90 and 270 undoes the sign flip of the atan2 above; 0 and 180 are their
                // own negatives and are left alone.
                if(rot == 270)
                    rot = 90;
                else if(rot == 90)
                    rot = 270;

                // The t0 < 0 test keeps the first placement with angle 0 as the reference.
                if (Math.Abs(rot) < 0.1 && t0 < 0)
                    t0 = it;
                // OffsetX and OffsetY are the placement's translation in job units, margin shift
                // included.
                LList.Add(new Loc(m.OffsetX, m.OffsetY, (float)rot)); 
                it++;
            }
            #endregion

            // begin loop
            k = 0;
            progressBar1.Minimum = 0;
            progressBar1.Maximum = it;
            toolStripStatusLabel.Text = "Importing to Job...";
            toolStripStatusLabel.Invalidate();
            Application.DoEvents();

            float xc = 0;
            float yc = 0;

            // With no 0° placement, index 0 becomes the reference whatever its angle; the loop
            // below skips that index.
            it = t0 >= 0 ? t0 : 0;
            WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GERBER_BORDER;
            // The reference outline is drawn in full, and xc and yc receive the position of its
            // first trace start.
            CreateTransformedOutline(LList[it].x, LList[it].y, LList[it].rot, lyr, ref xc, ref yc);

            WeldeNor.ERect rct = lyr.CenterLineExtents();

            var cx = (rct.xMax + rct.xMin) / 2;
            var cy = (rct.yMax + rct.yMin) / 2;

            for (int j = 0; j < LList.Count; j++)
            {
                progressBar1.Value = k;
                if (j == it)
                    continue;

                // Rebuilds this placement's transform from its Loc, rotating first and then
                // translating as Process did.
                Matrix m = new Matrix();
                m.Translate(LList[j].x, LList[j].y);
                m.Rotate(LList[j].rot);


                WeldeNor.ETraceList pp = _OutlineLayer.CreateTraceList();
                // Only the first trace is read, since the loop breaks after one pass: its start,
                // placed by m, is compared with the reference anchor to get the offset (dx, dy).
                while(pp.Next())
                {
                    double sx = pp.xStart;
                    double sy = pp.yStart;

                    PointF ps = new PointF((float)sx, (float)sy);
                    PointF[] p1 = new PointF[1];
                    p1[0] = ps;
                    m.TransformPoints(p1);
                    double dx = p1[0].X - xc;
                    double dy = p1[0].Y - yc;

                    WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GENERIC;
                    WeldeNor.Gf.Unmark();
                    // Per placement: unmark, add a step-and-repeat entry on lyr, rotate about the
                    // anchor (xc, yc) when the angle differs by more than 1°, then offset by (dx,
                    // dy).
                    lyr.AddStepAndRepeat(WeldeNor.GCB_STEP_AND_REPEAT_CONDITION.GCB_OFF, 0, 0, true);

                    if (!bvPair)
                    {
                        // The angle difference is kept in 0..360. Example: reference 0 and
                        // placement 270 give 270; reference 90 and placement 0 give −90, wrapped
                        // to 270.
                        double rr = LList[j].rot-LList[it].rot ;

                        if (rr < 0) 
                            rr = 360 + rr;
                        
                        // Rotating about the anchor keeps the reference's first-trace start fixed,
                        // so the offset then moves that point onto this placement's first-trace
                        // start. Example: anchor (10, 10), target (50, 20), 90° difference →
                        // rotate about (10, 10), then offset (40, 10).
                        if (Math.Abs(rr) > 1)
                            WeldeNor.Gf.Rotate(xc, yc, rr, true);
                        WeldeNor.Gf.OffsetMarked(new WeldeNor.EDistance(dx), new WeldeNor.EDistance(dy));
                    }
                    
                    break;
                }
               
            }
            toolStripStatusLabel.Text = "Ready";
            progressBar1.Value = 0;
            if (rdClose.Checked)
                Close();
            else if (rdMini.Checked)
                this.WindowState = FormWindowState.Minimized;

        }

        /// <summary>
        /// Step-and-repeat import that reads placements straight from the top-level g elements, as
        /// Doimport does, instead of through Process. It has no margin shift and keeps the parsed
        /// angle without the matrix round trip. Copies are added only when the reference's angle is
        /// exactly 0.
        /// </summary>
        private void DoimportSP()   // Step and Repeat
        {
            bool bKeepBoardOri = ckKeepOri.Checked;

            double dPX = 0;
            double dPY = 0;
            double dPBX = 0;
            double dPBY = 0;

            GCDBPanel pl = _dbPanelModel.dbPanels[0];
            GCBPanelResult res = pl._Result;

            WeldeNor.GCB_UNITS nCurUnit = _CUnit;
            _ResultU = (WeldeNor.GCB_UNITS)res._dbBoard._nUnit;
            _JobU = WeldeNor.Gf.JobUnit;
            _CUnit = _JobU;
            GetPanelDim(pl, ref dPX, ref dPY, ref dPBX, ref dPBY);
            _CUnit = nCurUnit;

            GetJobV(res._dbBoard._dW);
            GetJobV(res._dbBoard._dH);

            bool bVOffset = ckApplyOutlineLayer.Enabled ? ckApplyOutlineLayer.Checked : false;
            double di = 0;
            double dj = 0;

            // should we apply this origin shift?
            if (bVOffset)
            {
                var xOffset = (_rtJobBoard.xMin + _rtJobBoard.xMax) / 2;
                var yOffset = (_rtJobBoard.yMin + _rtJobBoard.yMax) / 2;
            }

            WeldeNor.ELayerGroup lg = new WeldeNor.ELayerGroup("ALL");
            WeldeNor.Gf.Unmark("ALL");
            lg.SetEditStatus(WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_OFF);

            WeldeNor.DPoint[] PanelSets = res._dps;

            WeldeNor.EDatalayer lyr = WeldeNor.Gf.RetrieveAnEmptyLayer();

            lyr.Name = "Panel Import";
            lyr.EditStatus = WeldeNor.GCB_LAYER_EDIT_STATUS.GCB_EDIT_ON;

            WeldeNor.EAList aList = WeldeNor.EALists.get_ThisList(lyr.ToolListNum);
            aList.AddAper(aList.Count);
            aList[aList.Count].SetNonCustom(WeldeNor.GCB_APER_TYPE.GCB_ROUND, 0.001, 0.001);
            lyr.TraceAperNum = aList.Count;

            double jx = WeldeNor.Gf.CursorAbsX();
            double jy = WeldeNor.Gf.CursorUserX();
            double jy1 = WeldeNor.Gf.CursorAbsY();
            double jy2 = WeldeNor.Gf.CursorUserY();

            #region Processing all the Matrix

            bool bvPair = false;
            int k = 0;
            int it = 0;

            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;

            _svgPathOut = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\\gcSVGOut.svg";

            doc.Load(_svgPathOut);

            XmlNodeList nodes = doc.FirstChild.FirstChild.ChildNodes;

            List<Loc> LList = new List<Loc>();

            int t0 = -1;
            foreach (XmlNode item in nodes)
            {
                if (item.Name != "g")
                    continue;
                string gt = item.Attributes[0].Value;
                string[] gtt = gt.Split(new char[] { '(', ')' });
                string[] gttt = gtt[1].Split(new char[] { ' ' });
                float gx = float.Parse(gttt[0], CultureInfo.InvariantCulture);
                float gy = float.Parse(gttt[1], CultureInfo.InvariantCulture);
                gx = (float)(WeldeNor.Gf.ConvertUnits(gx, WeldeNor.GCB_UNITS.GCB_MM, _JobU));
                gy = (float)(WeldeNor.Gf.ConvertUnits(gy, WeldeNor.GCB_UNITS.GCB_MM, _JobU));
                float rot = float.Parse(gtt[3], CultureInfo.InvariantCulture);
                // Without a t0 < 0 test, the last group with an angle within 0.1 of 0 becomes the
                // reference.
                if (Math.Abs(rot) < 0.1)
                    t0 = it;
                LList.Add(new Loc(gx, gy, rot));
                it++;
            }

            #endregion

            k = 0;
            progressBar1.Minimum = 0;
            progressBar1.Maximum = it;
            toolStripStatusLabel.Text = "Importing to Job...";
            toolStripStatusLabel.Invalidate();
            Application.DoEvents();

            float xc = 0;
            float yc = 0;
            it = t0 >= 0 ? t0 : 0;
            CreateTransformedOutline(LList[it].x, LList[it].y, LList[it].rot, lyr, ref xc, ref yc);

            WeldeNor.ERect rct = lyr.CenterLineExtents();
            var cx = (rct.xMax + rct.xMin) / 2;
            var cy = (rct.yMax + rct.yMin) / 2;

            for (int j = 0; j < LList.Count; j++)
            {
                progressBar1.Value = k;
                if (j == it)
                    continue;

                // A reference with any nonzero angle skips every other placement, leaving only the
                // reference outline. This includes an angle within 0.1 of 0 that is still nonzero.
                if (Math.Abs(LList[it].rot) > 0) // Only support 0 rotation
                    continue;
                Matrix m = new Matrix();
                m.Translate(LList[j].x, LList[j].y);
                m.Rotate(LList[j].rot);

                WeldeNor.ETraceList poutline = _OutlineLayer.CreateTraceList();
                while (poutline.Next())
                {
                    double sx = poutline.xStart;
                    double sy = poutline.yStart;

                    PointF ps = new PointF((float)sx, (float)sy);
                    PointF[] p1 = new PointF[1];
                    p1[0] = ps;
                    m.TransformPoints(p1);
                    // Offset from the reference anchor to where this placement puts the first
                    // trace's start, used below to move the copy.
                    double dx = p1[0].X - xc;
                    double dy = p1[0].Y - yc;

                    WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GENERIC;
                    WeldeNor.Gf.Unmark();
                    lyr.AddStepAndRepeat(WeldeNor.GCB_STEP_AND_REPEAT_CONDITION.GCB_OFF, 0, 0, true);

                    if (!bvPair)
                    {
                        double rr = LList[j].rot - LList[it].rot;

                        if (rr < 0)
                            rr = 360 - rr;

                        if (Math.Abs(rr) > 1)
                            WeldeNor.Gf.Rotate(xc, yc, rr, true);
                        WeldeNor.Gf.OffsetMarked(new WeldeNor.EDistance(dx), new WeldeNor.EDistance(dy));
                    }
                    else if (bvPair == true)
                    {
                        if (PanelSets[j].direction == 0)
                            WeldeNor.Gf.Rotate(0, 0, 90, true);
                        WeldeNor.Gf.OffsetMarked(new WeldeNor.EDistance(GetJobV(PanelSets[j].y) + di),
                            new WeldeNor.EDistance(GetJobV(PanelSets[j].x) + dj));
                    }
                    break;
                }

            }
            toolStripStatusLabel.Text = "Ready";
            progressBar1.Value = 0;
            if (rdClose.Checked)
                Close();
            else if (rdMini.Checked)
                this.WindowState = FormWindowState.Minimized;

        }

        /// <summary>
        /// Draws the L as six traces joining consecutive points. pts needs at least seven entries,
        /// and the last is expected to equal the first so that the outline closes.
        /// </summary>
        private void CreateLShape(WeldeNor.EDatalayer lyr, PointF[] pts)
        {
                lyr.CreateTrace(new WeldeNor.EDistance(pts[0].X), new WeldeNor.EDistance(pts[0].Y),
                                new WeldeNor.EDistance(pts[1].X), new WeldeNor.EDistance(pts[1].Y));
                lyr.CreateTrace(new WeldeNor.EDistance(pts[1].X), new WeldeNor.EDistance(pts[1].Y),
                                new WeldeNor.EDistance(pts[2].X), new WeldeNor.EDistance(pts[2].Y));
                lyr.CreateTrace(new WeldeNor.EDistance(pts[2].X), new WeldeNor.EDistance(pts[2].Y),
                                new WeldeNor.EDistance(pts[3].X), new WeldeNor.EDistance(pts[3].Y));
                lyr.CreateTrace(new WeldeNor.EDistance(pts[3].X), new WeldeNor.EDistance(pts[3].Y),
                                new WeldeNor.EDistance(pts[4].X), new WeldeNor.EDistance(pts[4].Y));
                lyr.CreateTrace(new WeldeNor.EDistance(pts[4].X), new WeldeNor.EDistance(pts[4].Y),
                                new WeldeNor.EDistance(pts[5].X), new WeldeNor.EDistance(pts[5].Y));
                lyr.CreateTrace(new WeldeNor.EDistance(pts[5].X), new WeldeNor.EDistance(pts[5].Y),
                                new WeldeNor.EDistance(pts[6].X), new WeldeNor.EDistance(pts[6].Y));
        }

        /// <summary>
        /// Places one pair of L-shaped boards. The ref parameters carry state between calls:
        /// bRotPanel, nBaseRot, the anchor dx0/dy0, the displacement and the layer shift lyrx/lyry.
        /// With bFirst false it draws one L outline, sets that state, and adds the pair's 180°
        /// copy. With bFirst true it reuses the state and adds two copies at 0° and 180° (or 90°
        /// and 270° when vertical) around the pair centre.
        /// </summary>
        private void ImportThisLPair(WeldeNor.EDatalayer lyr, WeldeNor.DPoint pt, GCDBPanel thisPanel, bool bFirst, ref bool bRotPanel,
            ref double dx0, ref double dy0, ref double dDisplaceX, ref double dDisplaceY, ref int nBaseRot, double xoff, double yoff,
            double djbx, double djby, ref double lyrx, ref double lyry)
        {
            GCBPanelResult res = thisPanel._Result;
            bool bKeepBoardOri = ckKeepOri.Checked;


            double clr = GetJobV(res._dbBoard._dClr);

            double x1 = GetJobV(res._dbBoard._dW);
            double y1 = GetJobV(res._dbBoard._dH);
            double w1 = GetJobV(res._dbBoard._dW1);
            double h1 = GetJobV(res._dbBoard._dH1);

            double cx = GetJobV(pt.dx);
            double cy = GetJobV(pt.dy);

            double xt = GetJobV(pt.x);
            double yt = GetJobV(pt.y);

            if (!bFirst)
            {
                WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GERBER_BORDER;
                PointF[] pts = new PointF[7];

                pts[0].X = 0; pts[0].Y = 0;
                pts[1].X = (float)x1; pts[1].Y = 0;
                pts[2].X = (float)x1; pts[2].Y = (float)h1;
                pts[3].X = (float)w1; pts[3].Y = (float)h1;
                pts[4].X = (float)w1; pts[4].Y = (float)y1;
                pts[5].X = 0; pts[5].Y = (float)y1;
                pts[6].X = 0; pts[6].Y = 0;

                nBaseRot = 0;
          
                // A vertical pair with "keep board orientation" turns the whole panel instead:
                // bRotPanel is set and x and y are swapped. Without that option the pair's base
                // rotation becomes 90.
                if (pt.direction == 90 && bKeepBoardOri)
                {
                    bRotPanel = true;
                    double dt = xt;
                    xt = yt;
                    yt = dt;
                }

                if (pt.direction == 90 && !bKeepBoardOri)
                    nBaseRot = 90;

                double lx = res._dbBoard._LRot;

                Matrix m = new Matrix();
                // The L is turned by −_LRot about the origin, and the matching branch moves it so
                // it sits inside the pair box centred on (xt, yt). dDisplace is then the offset
                // from the box centre to the centre of the L's own bounds. Example: cx 135, cy 60,
                // x1 100, y1 60 at 0° give dDisplace (−17.5, 0).
                m.RotateAt((float)(-res._dbBoard._LRot), new PointF(0, 0));

                if (res._dbBoard._LRot == 0)  // Final rotate angle = input - base rot angle
                {
                    m.Translate((float)xt - (float)cx / 2, (float)yt - (float)cy / 2, MatrixOrder.Append);
                    dDisplaceX = -cx / 2 + x1 / 2;
                    dDisplaceY = -cy / 2 + y1 / 2;
                }
                else if (res._dbBoard._LRot == 90)
                {
                    m.Translate((float)xt - (float)cx / 2, (float)yt + (float)cy / 2, MatrixOrder.Append);
                    dDisplaceX = -cx / 2 + y1 / 2;
                    dDisplaceY = cy / 2 - x1 / 2;
                }
                else if (res._dbBoard._LRot == 180)
                {
                    m.Translate((float)xt + (float)cx / 2, (float)yt + (float)cy / 2, MatrixOrder.Append);
                    dDisplaceX = cx / 2 - x1 / 2;
                    dDisplaceY = cy / 2 - y1 / 2;
                }
                else if (res._dbBoard._LRot == 270)
                {
                    m.Translate((float)xt + (float)cx / 2, (float)yt - (float)cy / 2, MatrixOrder.Append);
                    dDisplaceX = cx / 2 - y1 / 2;
                    dDisplaceY = -cy / 2 + x1 / 2;
                }
                // Applied last, so the whole placed L turns about the pair centre when the base
                // rotation is 90.
                m.RotateAt(-nBaseRot, new PointF((float)xt, (float)yt), MatrixOrder.Append);


                if (bKeepBoardOri == false)
                {
                    // The anchor is the pair centre plus the displacement, i.e. the centre of the
                    // drawn L. Example: xt 200 with dDisplaceX −17.5 gives dx0 182.5.
                    dx0 = xt + (nBaseRot == 0 ? dDisplaceX : dDisplaceY);
                    dy0 = yt + (nBaseRot == 0 ? dDisplaceY : dDisplaceX);
                }
                else
                {
                    dx0 = xt + (nBaseRot == 0 ? dDisplaceX : dDisplaceY);
                    dy0 = yt + (nBaseRot == 0 ? dDisplaceY : dDisplaceX);
                }

                // A nonzero job point moves the anchor onto it, and the needed shift is kept in
                // lyrx/lyry for every later copy. Example: djbx 150 and dx0 182.5 give lyrx −32.5
                // and dx0 150. With both at zero, the incoming shift is kept.
                if (djbx != 0 || djby != 0)
                {
                    lyrx = djbx - dx0;
                    lyry = djby - dy0;
                    dx0 = djbx;
                    dy0 = djby;
                }

                m.Translate((float)lyrx, (float)lyry,MatrixOrder.Append);
                m.TransformPoints(pts);
                CreateLShape(lyr, pts);

                WeldeNor.Gf.Unmark();
                WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GENERIC;
                // The second L is placed by turning its displacement 180° about the pair centre:
                // (dx, dy) maps to (xt − dx, yt − dy). Example: xt 200 with dDisplaceX −17.5 gives
                // x 217.5.
                int s2rot = 180;
                Matrix m2 = new Matrix();

                m2.Translate((float)xt, (float)yt, MatrixOrder.Prepend);
                m2.RotateAt(s2rot, new PointF((float)xt, (float)yt), MatrixOrder.Append);
                PointF[] p = new PointF[1];
                p[0] = new PointF((float)dDisplaceX, (float)dDisplaceY);
                m2.TransformPoints(p);

                // Sequence for the copy: jump to the anchor and mark, copy to the buffer, insert
                // at (xoff, yoff), rotate 180° about the origin, offset by the mirrored point plus
                // the layer shift, then unmark.
                WeldeNor.Gf.JumpXY(new WeldeNor.EDistance(dx0), new WeldeNor.EDistance(dy0));

                WeldeNor.Gf.Mark();
                WeldeNor.EStepAndRepeatList rpLst = lyr.CreateStepAndRepeatList();

                if (rpLst.Original())
                    rpLst.IsMarked = true;

                WeldeNor.Gf.CopyToBuffer();


                WeldeNor.Gf.InsertBuffer(new WeldeNor.EDistance(xoff), new WeldeNor.EDistance(yoff));

                if (s2rot != 0)
                    WeldeNor.Gf.Rotate(0, 0, s2rot, true);

                WeldeNor.Gf.OffsetMarked(new WeldeNor.EDistance(p[0].X + lyrx), new WeldeNor.EDistance(p[0].Y + lyry));

                WeldeNor.Gf.Unmark();
            }
            else
            {
                // Once the panel is turned, placement x and y are swapped again, so later pairs
                // are read in the same turned frame as the first.
                if (bRotPanel)
                {//rotate whole panel 90 degree, then scale 
                    double dt;
                    dt = xt;
                    xt = yt;
                    yt = dt;
                }

                // k 0 gives the first L and k 1 the opposite one, at 180° further. Example: a
                // vertical pair gives 90 for k 0 and 270 for k 1.
                for (int k = 0; k < 2; k++)         // The right L + the left L
                {
                    //1) rot = 90 and direction 0
                    //   rot = 0  and direction 90
                    //2) rot = 90 and direction 90
                    //2) rot = 0  and direction 0

                    bool bv = false;
                    // Without a turned panel, a pair is vertical when base rotation and direction
                    // disagree (0 with 90, or 90 with 0). With a turned panel, it is vertical when
                    // its direction is 0.
                    if (((bRotPanel == false) && (nBaseRot == 0 && pt.direction == 90 || nBaseRot == 90 && pt.direction == 0)) ||
                        ((bRotPanel == true) && (pt.direction == 0)))
                        bv = true;
                    int xRot = (k == 0 ? 0 : 180) + (bv == true ? 90 : 0);
                    xRot %= 360;

                    Matrix m = new Matrix();
                    m.Translate((float)xt, (float)yt,MatrixOrder.Prepend);
                    m.RotateAt(xRot, new PointF((float)xt, (float)yt),MatrixOrder.Append);
                    PointF[] p = new PointF[1];
                    p[0] = new PointF((float)dDisplaceX, (float)dDisplaceY);
                    m.TransformPoints(p);

                    WeldeNor.Gf.Unmark();
                    WeldeNor.Gf.JumpXY(new WeldeNor.EDistance(dx0), new WeldeNor.EDistance(dy0));

                    WeldeNor.Gf.Mark();
                    WeldeNor.EStepAndRepeatList rpLst = lyr.CreateStepAndRepeatList();
                    if (rpLst.Next())
                    {
                        bool b1 = rpLst.IsMarked;
                        rpLst.IsMarked = false;
                        bool b2 = rpLst.IsMarked;
                    }
                    WeldeNor.Gf.CopyToBuffer();


                    WeldeNor.Gf.InsertBuffer(new WeldeNor.EDistance(xoff), new WeldeNor.EDistance(yoff));

                    if (xRot != 0)
                        WeldeNor.Gf.Rotate(0, 0, xRot, true);

                    WeldeNor.Gf.OffsetMarked(new WeldeNor.EDistance(p[0].X + lyrx), new WeldeNor.EDistance(p[0].Y + lyry));
                    WeldeNor.Gf.Unmark();
                }
            }
        }

        /// <summary>
        /// Places an array of boards for one sub-panel. With bFirst false it draws the first board
        /// as a box, sets the anchor dx0/dy0 to its centre and the layer shift, and then copies the
        /// remaining cells. With bFirst true every cell is copied from the anchor. With base
        /// rotation 90 the row and column counts and gaps trade roles.
        /// </summary>
        private void ImportThisSubPanel(WeldeNor.EDatalayer lyr, WeldeNor.DPoint pt, GCDBPanel thisPanel, bool bFirst,
            ref bool bRotPanel, ref int nBaseRot, ref double dx0, ref double dy0, double xoff, double yoff,
           double djbx, double djby, ref double lyrx, ref double lyry)
        {
            GCBPanelResult res = thisPanel._Result;
            bool bKeepBoardOri = ckKeepOri.Checked;
            double clr = GetJobV(res._dbSubPanel._dClr);

            double cx = GetJobV(pt.dx);
            double cy = GetJobV(pt.dy);
            double bw = GetJobV(res._dbBoard._dW);
            double bh = GetJobV(res._dbBoard._dH);

            double dColX = GetJobV(res._dbSubPanel._dX);
            double dRowY = GetJobV(res._dbSubPanel._dy);

            double xt = GetJobV(pt.x);
            double yt = GetJobV(pt.y);

            double dOffsetX = GetJobV(res._dbSubPanel._dBX);
            double dOffsetY = GetJobV(res._dbSubPanel._dBY);

            if (!bFirst)
            {
                WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GERBER_BORDER;
                nBaseRot = 0;

                if (pt.direction == 90 && bKeepBoardOri)
                {
                    bRotPanel = true;
                }

                if (pt.direction == 90 && !bKeepBoardOri)
                    nBaseRot = 90;

                // Lower-left corner of the first board: placement centre, minus half the placement
                // box, plus the border offset. Example: xt 200, cx 150, dOffsetX 10 give 135.
                double dx1 = (bRotPanel == false ? xt : yt) + (nBaseRot == 0 ? dOffsetX - cx / 2 : dOffsetY - cy / 2);
                double dy1 = (bRotPanel == false ? yt : xt) + (nBaseRot == 0 ? dOffsetY - cy / 2 : dOffsetX - cx / 2);

                if (djbx != 0 || djby != 0)
                {
                    // The shift moves the centre of the first board onto the job point (djbx,
                    // djby).
                    lyrx = djbx - (dx1 + (nBaseRot == 0 ? bw / 2 : bh / 2));
                    lyry = djby - (dy1 + (nBaseRot == 0 ? bh / 2 : bw / 2));
                 }

                lyr.CreateBox(new WeldeNor.EDistance(dx1 + lyrx), new WeldeNor.EDistance(dy1 + lyry), new WeldeNor.EDistance(dx1 + lyrx + (nBaseRot == 0 ? bw : bh)),
                    new WeldeNor.EDistance(dy1 + lyry + (nBaseRot == 0 ? bh : bw)), WeldeNor.GCB_DIRECTION.GCB_CW, WeldeNor.GCB_BOX_TYPE.GCB_STANDARD, new WeldeNor.EDistance(0));

                dx0 = dx1 + lyrx + (nBaseRot == 0 ? bw / 2 : bh / 2);
                dy0 = dy1 + lyry + (nBaseRot == 0 ? bh / 2 : bw / 2);

                WeldeNor.Gf.Unmark();
                WeldeNor.Gf.GCBEditMode = WeldeNor.GCB_EDIT_MODE.GCB_EM_EDIT_MODE_GENERIC;
            }
            // Same vertical test as in ImportThisLPair: base rotation and direction disagree, or
            // the panel is turned and the direction is 0.
            bool bv = !bRotPanel && (nBaseRot == 0 && pt.direction == 90 || nBaseRot == 90 && pt.direction == 0) ||
                bRotPanel && pt.direction == 0;



            double cur_x;
            double cur_y;
            double dx, dy;
            dx = 0; dy = 0;
            // Centre of the first cell relative to the placement centre. Example: dOffsetX 10, cx
            // 150, bw 40 give 10 − 75 + 20 = −45.
            cur_x = nBaseRot == 0 ? dOffsetX - cx / 2 + bw / 2 : dOffsetY - cy / 2 + (bh / 2);
            cur_y = nBaseRot == 0 ? dOffsetY - cy / 2 + bh / 2 : dOffsetX - cx / 2 + (bw / 2);
            for (int i = 1; i <= (nBaseRot == 0 ? res._dbSubPanel._nRow : res._dbSubPanel._nCol); i++)
            {
                if (i != 1)
                {
                    // Each new row moves y by one board height plus the row gap and resets x to
                    // the first column.
                    cur_y += nBaseRot == 0 ? bh + dRowY : bw + dColX;
                    cur_x = nBaseRot == 0 ? dOffsetX - cx / 2 + bw / 2 : dOffsetY - cy / 2 + bh / 2;
                }

                for (int j = 1; j <= (nBaseRot == 0 ? res._dbSubPanel._nCol : res._dbSubPanel._nRow); j++)
                {
                    if (j != 1)
                    {
                        // Each further column adds a board width plus the column gap. Example: bw
                        // 40 and dColX 5 put columns at −45, 0 and 45.
                        cur_x += (nBaseRot == 0 ? bw + dColX : bh + dRowY);
                    }
                    dx = cur_x;
                    dy = cur_y;

                    // A vertical placement maps the cell offset (x, y) to (y, −x). Example: (−45,
                    // 10) becomes (10, 45).
                    if (bv == true)
                    {
                        dy = -cur_x;
                        dx = cur_y;
                    }

                    // When bFirst is false, cell (1, 1) is skipped because the box drawn above is
                    // that board.
                    if (i != 1 || j != 1 || bFirst == true)
                    {
                        double dz1;
                        double dz2;

                        // Target for this copy: placement centre (x and y swapped when the panel
                        // is turned), plus the cell offset, plus the layer shift.
                        dz1 = (bRotPanel == false ? xt : yt) + dx + lyrx;
                        dz2 = (bRotPanel == false ? yt : xt) + dy + lyry;
                        WeldeNor.Gf.Unmark();
                        WeldeNor.Gf.JumpXY(new WeldeNor.EDistance(dx0), new WeldeNor.EDistance(dy0));

                        WeldeNor.Gf.Mark();
                        WeldeNor.Gf.CopyToBuffer();
                        WeldeNor.Gf.InsertBuffer(new WeldeNor.EDistance(xoff), new WeldeNor.EDistance(yoff));
                        if (bv == true)
                        {
                            WeldeNor.Gf.Rotate(0, 0, 90, true);
                        }
                        WeldeNor.Gf.OffsetMarked(new WeldeNor.EDistance(dz1), new WeldeNor.EDistance(dz2));
                        WeldeNor.Gf.Unmark();
                    }
                }
            }
        }

        #region Events for Chart's display changes
        private void chart1_MouseHover(object sender, EventArgs e)
        {
            toolStripStatusLabel.Text = "Double Click here to change display";
        }

        private void PanelMain_FormClosed(object sender, FormClosedEventArgs e)
        {

        }

        private void btRotate_Click_1(object sender, EventArgs e)
        {
            // Cycles 0 → 90 → 180 → 270 → 0.
            _RotateAngle += 90;
            _RotateAngle %= 360;
        }

        private void ckKeepOri_CheckedChanged(object sender, EventArgs e)
        {

        }

        private void chart1_MouseLeave(object sender, EventArgs e)
        {
            this.toolStripStatusLabel.Text = "";
        }
        #endregion

        /// <summary>
        /// KeyPreview is set, so the form sees keys before its children. Tab with exactly Shift
        /// held moves focus backward; any other modifier mix moves it forward.
        /// </summary>
        private void PanelMain_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Tab)
            {
                if (e.Modifiers == Keys.Shift)
                {
                    this.ProcessTabKey(false);
                }
                else
                {
                    this.ProcessTabKey(true);
                }
            }
        }

        /// <summary>
        /// On a key-down of Tab it moves focus to the next control, skipping those with TabStop
        /// false, and returns true. The key is then consumed, and the base call, which with
        /// KeyPreview set raises the form's key events, is skipped for this message. This path
        /// always moves forward.
        /// </summary>
        protected override bool ProcessKeyPreview(ref Message m)
        {
            // Process Keys for all child controls
            Keys key = ((Keys)(((int)m.WParam) & 0xFFFF));

            if (m.Msg == 0x100 && key == Keys.Tab)
            {
                Control ctrl = GetFocusedControl();
                // GetFocusedControl returns null when the focused window is not a WinForms
                // control; the key then goes on as usual.
                if (ctrl == null || ctrl.Parent == null)
                    return base.ProcessKeyPreview(ref m);
                // GetNextControl searches the focused control's parent in tab order; the loop then
                // continues from each candidate's parent. Controls the designer marks TabStop
                // false, such as ckGreedy and the three up-down fields, are passed over.
                Control nextControl = ctrl.Parent.GetNextControl(ctrl, true);

                while (nextControl != null && !nextControl.TabStop)
                    nextControl = nextControl.Parent.GetNextControl(nextControl, true);

                if (nextControl != null)
                    nextControl.Focus();

                // True even when no next control was found, so focus stays and the Tab goes no
                // further.
                return true;
            }

            return base.ProcessKeyPreview(ref m);
        }

        private void contentsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Opens a topic of a compiled help file kept in the assembly's folder.
            string sExe = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
            Help.ShowHelp(this, sExe + "\\GC2000.chm", HelpNavigator.TopicId, "99605");
        }

        private void aboutToolStripMenuItem_Click(object sender, EventArgs e)
        {
            MessageBox.Show("Dorsaza Panel Optimization Version 2.0", "Panel Optimization", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
        }

        /// <summary>
        /// radioButton1 selects the per-outline import. Otherwise step-and-repeat runs only for a
        /// rotation count of 1, 2 or 4. btRun writes 2 or 4 into numericUpDown1, so after a run the
        /// check passes unless the field was edited.
        /// </summary>
        private void btImport_Click_1(object sender, EventArgs e)
        {
            if (this.radioButton1.Checked)
                DoimportRC();
            else
            {
                int n = (int)numericUpDown1.Value;

                if (n == 1 || n == 2 || n == 4)
                    DoimportSP2();
                else
                    MessageBox.Show("Step and Repeat Import can only work with roation value at 1, 2 or 4");
            }
        }

        private void toolStripComboBox1_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The combo index is cast straight to the unit enum, the same mapping UItoModel and
            // ChangeUnit use.
            WeldeNor.GCB_UNITS nNewUnit = (WeldeNor.GCB_UNITS)((ToolStripComboBox)sender).SelectedIndex;

            if (nNewUnit != _CUnit)  // Unit Changed
            {
                // Values typed in the old unit are captured first, converted, and shown again, so
                // a width is converted rather than reinterpreted in the new unit.
                UItoModel();
                ChangeUnit(_CUnit, nNewUnit);
                ModelToUI();
            }

        }

        private void tableLayoutPanel1_Paint(object sender, PaintEventArgs e)
        {

        }

        /// <summary>
        /// Greedy excludes interlace and array: checking it clears both. Their own handlers clear
        /// greedy when they are checked. Only checking acts, so these handlers do not set each
        /// other off in a loop.
        /// </summary>
        private void ckGreedy_CheckedChanged(object sender, EventArgs e)
        {
            if (ckGreedy.Checked)
            {
                ckGreedyGA.Enabled = true;
                ckInterlace.Checked = false;
                ckArray.Checked = false;
            }
            else
                ckGreedyGA.Enabled = false;
        }

        /// <summary>
        /// Writes to the last-used file when there is one; otherwise asks for a path.
        /// </summary>
        private void saveToolStripButton_Click(object sender, EventArgs e)
        {
            if (!string.IsNullOrEmpty(_siniPath))
                Save(_siniPath);
            else
                SaveAs();
        }

        /// <summary>
        /// Clearing ckGreedy here raises its handler, which also disables the GA option.
        /// </summary>
        private void ckArray_CheckedChanged(object sender, EventArgs e)
        {
            if (ckArray.Checked)
            {
                ckGreedy.Checked = false;
                ckGreedyGA.Checked = false;
            }
        }

        /// <summary>
        /// Pair-only is usable only with interlace. Unchecking interlace disables it but keeps its
        /// checked state, which UItoModel still saves and btRun still sends.
        /// </summary>
        private void ckInterlace_CheckedChanged(object sender, EventArgs e)
        {
            if (ckInterlace.Checked)
            {
                ckGreedy.Checked = false;
                ckGreedyGA.Checked = false;
                ckPairOnly.Enabled = true;
            }
            else
                ckPairOnly.Enabled = false;
        }

        /// <summary>
        /// An empty path is ignored. Otherwise the controls are copied to the model, and the model
        /// is serialised over the file, which becomes the last-used path. SaveDatefile is not
        /// called here.
        /// </summary>
        private void Save(string sPath)
        {
            if (!string.IsNullOrEmpty(sPath))
            {
                _siniPath = sPath;
                UItoModel();
   

                TextWriter txtWriter = new StreamWriter(sPath);
                XmlSerializer serializer = new XmlSerializer(_dbPanelModel.GetType());
                serializer.Serialize(txtWriter, _dbPanelModel);
                txtWriter.Close();
                _siniPath = sPath;

            }

        }

        /// <summary>
        /// A cancelled dialog leaves the file and _siniPath untouched.
        /// </summary>
        private void SaveAs()
        {
            SaveFileDialog savedlg = new SaveFileDialog();
            savedlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            savedlg.Filter = "Xml Files (*.xml)|*.xml|All Files (*.*)|*.*";
            if (savedlg.ShowDialog(this) == DialogResult.OK)
            {
                string sPath = savedlg.FileName;
                Save(sPath);

            }
        }

        private void saveasToolStripButton_Click(object sender, EventArgs e)
        {
            SaveAs();
        }

        private void PanelMain_Activated(object sender, EventArgs e)
        {
        }
    }
}
