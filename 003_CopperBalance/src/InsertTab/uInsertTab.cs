/*
 * Collects the settings for a rout-tab insert, hands them to WeldeNor.Gf.PerformInsertRoutTab and
 * keeps them in Properties.InsertTab.Default between uses. On load, the stored values are
 * converted from their saved unit to the job's unit and shown. The three pattern radio buttons and
 * the carousel mirror each other, and every carousel index change runs HandlePattern, which
 * enables only the inputs that pattern uses. _nUnit records which unit the text boxes are in, so
 * unit changes, OK and saving all read the boxes in that unit.
 */
using System;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

namespace CopperBalance.InsertTab
{
    public partial class uInsertTab : UserControl
    {
        /// <summary>
        /// Unit code the four distance boxes are currently expressed in; it is set to the job unit
        /// at load and replaced by ChangeUnit.
        /// </summary>
        int _nUnit;

        double _dPathGap;
        int _nBites;
        double _dBiteGap;
        double _dBiteOffset;
        double _dDiam;
        /// <summary>
        /// 0 means the left bite side and 1 means the right.
        /// </summary>
        short _nBiteside;
        /// <summary>
        /// Carousel index of the chosen path pattern, 0 to 2.
        /// </summary>
        short _nPathPattern;
        /// <summary>
        /// 0 means the gap is measured from the edge, 1 from the center.
        /// </summary>
        short _nGapEdge_Center;

        public uInsertTab()
        {
            InitializeComponent();
        }

        private void btOk_Click(object sender, EventArgs e)
        {
            // A box that holds no number (a cleared box, for one) is reported, and nothing is
            // inserted or saved.
            try
            {
                // All four boxes are parsed before any field is used, so a bad entry in any box
                // stops the whole insert.
                _dBiteGap = Convert.ToDouble(tbBiteGap.Text);
                _dBiteOffset = Convert.ToDouble(tbOffset.Text);
                _dDiam = Convert.ToDouble(tbDiam.Text);
                _dPathGap = Convert.ToDouble(tbPathGap.Text);
            }
            catch (FormatException)
            {
                MessageBox.Show(this, "Invalid number", "Insert Rout Tab", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            _nBites = (int)nbNumBites.Value;
            // Any state other than Left checked is stored as 1 (right).
            _nBiteside = (short)(rbLeft.Checked == true ? 0 : 1);
            // The pattern is taken from the carousel, not from the radio buttons; the two are kept
            // in step by the handlers below.
            _nPathPattern = (short)radCarousel1.SelectedIndex;
            _nGapEdge_Center = (short)(rdEdge.Checked == true ? 0 : 1);

            // The second side argument is the inverse of the gap type: edge (0) passes 1 and
            // center (1) passes 0.
            int nBiteSide = _nGapEdge_Center == 0 ? 1 : 0;
            WeldeNor.Gf.PerformInsertRoutTab(_nPathPattern, _dPathGap, _nBites, _dBiteGap, _dBiteOffset, _dDiam, _nBiteside, nBiteSide, _nUnit);
            // Settings are saved only after the insert call returns, with _nUnit saved as the unit
            // the values are in.
            SaveSettings();
        }

        private void btCancel_Click(object sender, EventArgs e)
        {
            WeldeNor.Gf.CloseExtensionDlg();
        }

        /// <summary>
        /// Opens the help file that sits in the same folder as the running assembly, at a fixed
        /// topic id.
        /// </summary>
        private void btHelp_Click(object sender, EventArgs e)
        {
            string AppDir = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            Help.ShowHelp(this, AppDir + @"\GC2000.chm", HelpNavigator.TopicId, "99599");
        }

        /// <summary>
        /// Each pattern button's click handler checks all three buttons, so whichever one was
        /// clicked, the carousel moves to match; that index change then runs HandlePattern.
        /// </summary>
        private void rbPattern_Click(object sender, EventArgs e)
        {
            if (rbPattern.Checked == true)
            {
                radCarousel1.SelectedIndex = 0;
            }
            else if (rbPatten2.Checked == true)
            {
                radCarousel1.SelectedIndex = 1;
            }
            else
            {
                radCarousel1.SelectedIndex = 2;
            }
        }

        private void rbPatten2_Click(object sender, EventArgs e)
        {
            if (rbPattern.Checked == true)
            {
                radCarousel1.SelectedIndex = 0;
            }
            else if (rbPatten2.Checked == true)
            {
                radCarousel1.SelectedIndex = 1;
            }
            else
            {
                radCarousel1.SelectedIndex = 2;
            }
        }

        private void rbPattern3_Click(object sender, EventArgs e)
        {
            if (rbPattern.Checked == true)
            {
                radCarousel1.SelectedIndex = 0;
            }
            else if (rbPatten2.Checked == true)
            {
                radCarousel1.SelectedIndex = 1;
            }
            else
            {
                radCarousel1.SelectedIndex = 2;
            }
        }

        private void rbPattern_CheckedChanged(object sender, EventArgs e)
        {
            if (rbPattern.Checked == true)
            {
                radCarousel1.SelectedIndex = 0;
            }
            else if (rbPatten2.Checked == true)
            {
                radCarousel1.SelectedIndex = 1;
            }
            else
            {
                radCarousel1.SelectedIndex = 2;
            }
        }

        /// <summary>
        /// Reverse direction of the sync: an index outside 0 to 2 leaves the radio buttons as they
        /// are.
        /// </summary>
        private void radCarousel1_SelectedItemChanged(object sender, EventArgs e)
        {
            switch (radCarousel1.SelectedIndex)
            {
                case 0:
                    rbPattern.Checked = true;
                    break;
                case 1:
                    rbPatten2.Checked = true;
                    break;
                case 2:
                    rbPattern3.Checked = true;
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// ChooseUnits is given the current unit and returns the chosen one; the boxes are
        /// converted only when the unit actually changes.
        /// </summary>
        private void btUnit_Click_1(object sender, EventArgs e)
        {
            string strMsg = "";
            int nNewUnit = WeldeNor.Gf.ChooseUnits(_nUnit, ref strMsg);

            if (nNewUnit != _nUnit)
                ChangeUnit(_nUnit, nNewUnit);
        }

        /// <summary>
        /// Converts the four distance boxes from oldUnit to newUnit in place, then records newUnit
        /// and relabels both unit labels. It always returns true.
        /// </summary>
        bool ChangeUnit(Int32 oldUnit, Int32 newUnit)
        {
            bool bRet = true;

            if (String.IsNullOrEmpty(tbBiteGap.Text))
            {
                tbBiteGap.Text = "0";
            }
            if (String.IsNullOrEmpty(tbOffset.Text))
            {
                tbOffset.Text = "0";
            }
            if (String.IsNullOrEmpty(tbDiam.Text))
            {
                tbDiam.Text = "0";
            }
            if (String.IsNullOrEmpty(tbBiteGap.Text))
            {
                tbBiteGap.Text = "0";
            }
            if (String.IsNullOrEmpty(tbPathGap.Text))
            {
                tbPathGap.Text = "0";
            }
            tbBiteGap.Text = WeldeNor.Gf.ConvertUnits(Convert.ToDouble(tbBiteGap.Text), (WeldeNor.GCB_UNITS)oldUnit, (WeldeNor.GCB_UNITS)newUnit).ToString();
            tbOffset.Text = WeldeNor.Gf.ConvertUnits(Convert.ToDouble(tbOffset.Text), (WeldeNor.GCB_UNITS)oldUnit, (WeldeNor.GCB_UNITS)newUnit).ToString();
            tbDiam.Text = WeldeNor.Gf.ConvertUnits(Convert.ToDouble(tbDiam.Text), (WeldeNor.GCB_UNITS)oldUnit, (WeldeNor.GCB_UNITS)newUnit).ToString();
            tbPathGap.Text = WeldeNor.Gf.ConvertUnits(Convert.ToDouble(tbPathGap.Text), (WeldeNor.GCB_UNITS)oldUnit, (WeldeNor.GCB_UNITS)newUnit).ToString();

            // _nUnit must follow the converted text, or a later unit change or save would read the
            // values as being in the old unit.
            _nUnit = newUnit;
            string s = WeldeNor.Gf.GetUnitString((WeldeNor.GCB_UNITS)newUnit);
            lbUnit.Text = lbUnit2.Text = s;

            return bRet;
        }

        private void radCarousel1_SelectedIndexChanged(object sender, EventArgs e)
        {
            HandlePattern(radCarousel1.SelectedIndex);
        }

        /// <summary>
        /// Works from radCarousel1.SelectedIndex rather than nIndex, so the carousel must already
        /// hold the pattern before this is called. An index outside 0 to 2 changes nothing, and the
        /// result is always 1.
        /// </summary>
        int HandlePattern(int nIndex)
        {

            switch (radCarousel1.SelectedIndex)
            {
                case 0:
                    rbPattern.Checked = true;

                    // Pattern 0 edits the path gap directly and uses the edge/center choice; the
                    // bite inputs are disabled.
                    tbPathGap.ReadOnly = false;

                    tbOffset.Enabled = false;
                    tbDiam.Enabled = false;
                    nbNumBites.Enabled = false;
                    tbBiteGap.Enabled = false;
                    rbLeft.Enabled = false;
                    rbRight.Enabled = false;
                    rdEdge.Enabled = true;
                    rdCenter.Enabled = true;
                    break;
                case 1:
                    rbPatten2.Checked = true;

                    // Pattern 1 makes the path gap read-only and enables the bite inputs including
                    // the side choice.
                    tbPathGap.ReadOnly = true;

                    tbOffset.Enabled = true;
                    tbDiam.Enabled = true;
                    nbNumBites.Enabled = true;
                    tbBiteGap.Enabled = true;
                    rbLeft.Enabled = true;
                    rbRight.Enabled = true;
                    rdEdge.Enabled = false;
                    rdCenter.Enabled = false;
                    break;
                case 2:
                    rbPattern3.Checked = true;

                    // Pattern 2 is like pattern 1 but without a side choice.
                    tbPathGap.ReadOnly = true;

                    tbOffset.Enabled = true;
                    tbDiam.Enabled = true;
                    nbNumBites.Enabled = true;
                    tbBiteGap.Enabled = true;
                    rbLeft.Enabled = false;
                    rbRight.Enabled = false;
                    rdEdge.Enabled = false;
                    rdCenter.Enabled = false;
                    break;
            }
            return 1;
        }

        private void frmInsertTab_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            String AppDir = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            Help.ShowHelp(this, AppDir + @"\GC2000.chm", HelpNavigator.TopicId, "99599");
        }

        /// <summary>
        /// Double-clicking the bite gap fills it with path gap divided by bite count, for example
        /// 2.0 / 4 = 0.5. It is skipped for a count of zero, which would divide by zero.
        /// </summary>
        private void tbBiteGap_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            if ((double)nbNumBites.Value > 0)
            {
                try
                {
                    double dist = Convert.ToDouble(tbPathGap.Text) / (double)nbNumBites.Value;
                    tbBiteGap.Text = dist.ToString();
                }
                catch (FormatException)
                {
                    MessageBox.Show(this, "Invalid number", "Insert Rout Tab", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// Double-clicking the path gap fills it with bite count times bite gap, for example 4 ×
        /// 0.5 = 2; a count of zero gives 0.
        /// </summary>
        private void tbPathGap_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            try
            {
                double dist = (double)nbNumBites.Value * Convert.ToDouble(tbBiteGap.Text);
                tbPathGap.Text = dist.ToString();
            }
            catch (FormatException)
            {
                MessageBox.Show(this, "Invalid number", "Insert Rout Tab", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private void tbBiteGap_MouseEnter(object sender, EventArgs e)
        {

        }

        private void tbPathGap_MouseEnter(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Copies the stored settings into the fields only; the controls are filled by
        /// uInsertTab_Load.
        /// </summary>
        void LoadSettings()
        {
            var settings = Properties.InsertTab.Default;

            _nUnit = settings.Unit;

            _dPathGap = settings.PathGap;

            _nBites = settings.BiteNum;

            _dBiteGap = settings.BiteGap;

            _dBiteOffset = settings.BiteOffset;

            _dDiam = settings.BiteDiam;

            _nBiteside = settings.BiteSide;

            _nPathPattern = settings.PathPattern;

            _nGapEdge_Center = settings.Gaptype;
        }

        void SaveSettings()
        {
            var settings = Properties.InsertTab.Default;

            // The unit is narrowed to short to fit the settings property.
            settings.Unit = (short)_nUnit;
            settings.PathGap = _dPathGap;
            settings.BiteNum = _nBites;
            settings.BiteDiam = _dDiam;
            settings.BiteGap = _dBiteGap;
            settings.BiteOffset = _dBiteOffset;
            settings.BiteSide = _nBiteside;
            settings.PathPattern = _nPathPattern;
            settings.Gaptype = _nGapEdge_Center;

            // Persists the values so the next load starts from them.
            settings.Save();
        }

        private void uInsertTab_Load(object sender, EventArgs e)
        {
            // The job unit is read first so the stored values can be converted into it.
            var nJobUnit = (int)WeldeNor.Gf.JobUnit;
            LoadSettings();

            var nUnit = _nUnit;

            // Stored values are in the saved unit nUnit and are shown in the job unit; when the
            // two units match the numbers pass through unchanged.
            tbBiteGap.Text = WeldeNor.Gf.ConvertUnits(_dBiteGap, (WeldeNor.GCB_UNITS)nUnit, (WeldeNor.GCB_UNITS)nJobUnit).ToString();
            tbOffset.Text = WeldeNor.Gf.ConvertUnits(_dBiteOffset, (WeldeNor.GCB_UNITS)nUnit, (WeldeNor.GCB_UNITS)nJobUnit).ToString();
            tbDiam.Text = WeldeNor.Gf.ConvertUnits(_dDiam, (WeldeNor.GCB_UNITS)nUnit, (WeldeNor.GCB_UNITS)nJobUnit).ToString();
            tbPathGap.Text = WeldeNor.Gf.ConvertUnits(_dPathGap, (WeldeNor.GCB_UNITS)nUnit, (WeldeNor.GCB_UNITS)nJobUnit).ToString();

            // NumericUpDown.Value throws ArgumentOutOfRangeException if the stored count lies
            // outside the box's Minimum to Maximum range.
            nbNumBites.Value = _nBites;

            // Must come before HandlePattern below, which reads the carousel's index rather than
            // its argument.
            radCarousel1.SelectedIndex = _nPathPattern;

            // Any stored pattern other than 0 or 1 selects the third button.
            if (_nPathPattern == 0)
            {
                rbPattern.Checked = true;
            }
            else if (_nPathPattern == 1)
            {
                rbPatten2.Checked = true;
            }
            else
            {
                rbPattern3.Checked = true;
            }

            // A stored side other than 0 or 1 leaves both side buttons unchecked.
            if (_nBiteside == 0)
            {
                rbLeft.Checked = true;
            }
            else if (_nBiteside == 1)
            {
                rbRight.Checked = true;
            }

            if (_nGapEdge_Center == 0)
            {
                rdEdge.Checked = true;
            }
            else
            {
                rdCenter.Checked = true;
            }

            HandlePattern(_nPathPattern);

            // From here on the boxes hold job-unit values, so _nUnit is switched to the job unit
            // to match.
            _nUnit = nJobUnit;
            var s = WeldeNor.Gf.GetUnitString((WeldeNor.GCB_UNITS)nJobUnit);
            lbUnit2.Text = s;
            lbUnit.Text = s;
        }
    }
}
