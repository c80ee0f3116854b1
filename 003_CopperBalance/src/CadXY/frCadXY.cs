/*
 * Dialog that picks a CAD-XY layer and a part layer for one board side, chooses for each field
 * (centroid, reference designator, part number, fiducial, rotation, package) which of the two
 * layers supplies it, and takes a centroid tolerance. On load it sets the localized texts,
 * restores the last choices from CadXY.Default, and then fills both layer boxes by scanning the
 * job's layers for the chosen side. Toggling Top or Bottom scans again. OK turns the box texts
 * back into layers, writes everything into the merge settings of the CadXYLib passed in, and saves
 * the choices for the next run. When that lib is not in merge mode, the options area is hidden and
 * the dialog shrinks.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using WeldeNor;

namespace CopperBalance.CadXY
{
    public partial class frCadXY : Form
    {
        #region variables and properties
    
        /// <summary>
        /// Filled by the CAD-XY pick button; only its Text reaches the form, through tbcadxy.
        /// </summary>
        ELayerGroup lgxy = new ELayerGroup();

        /// <summary>
        /// Filled by the part layer pick button; only its Text reaches the form, through tbprod.
        /// </summary>
        ELayerGroup lgpro = new ELayerGroup();

        /// <summary>
        /// Set from the product info in SetTexts and again in Setdefaultlyr; used as the message
        /// box caption and as the caption over the second column of choices.
        /// </summary>
        string _appname = "";


        /// <summary>
        /// Shared with the caller: OK writes its merge setting, and bMerge decides the title and
        /// whether the options area shows.
        /// </summary>
        private CadXYLib xylib; 
        #endregion

        public frCadXY(CadXYLib thisxylib)
        {
            InitializeComponent();

            xylib = thisxylib;
        }

        public CadXYLib GetCadXYlibObj()
        {
            // Returns the same object given to the constructor, so the caller can read the
            // settings after OK.
            return xylib;
        }

        private void btcadxylyr_Click(object sender, EventArgs e)
        {
            // The box changes only when the pick dialog reports a choice, so cancelling the pick
            // keeps the old text.
            if (lgxy.SetFromUserLayerPickDialog("Pick a CAD-XY Layer"))
                tbcadxy.Text = lgxy.Text;
        }

        private void btprodlyr_Click(object sender, EventArgs e)
        {
            if (lgpro.SetFromUserLayerPickDialog("Pick a Part Layer"))
                tbprod.Text = lgpro.Text;
        }

        /// <summary>
        /// The Cancel button's DialogResult already closes the dialog with Cancel; this handler
        /// adds nothing to that.
        /// </summary>
        private void btCancel_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Fills the shared merge settings from the dialog (the "2" button of each pair picks the
        /// placement data), saves them and closes with OK. A layer box that names no layer, or a
        /// tolerance that is not a number, keeps the dialog open.
        /// </summary>
        private void btOK_Click(object sender, EventArgs e)
        {
            var set = xylib.GetMergeSetting();
            EDatalayer cad = GetLayer(tbcadxy.Text);
            EDatalayer gc = GetLayer(tbprod.Text);
            if (cad == null || gc == null)
            {
                MessageBox.Show(this, "Pick a CAD-XY layer and a part layer.", _appname);
                return;
            }
            // A negative value or text that is not a number keeps the dialog open; for example
            // "-1" is rejected and "0.5" passes. SaveSettings parses the same text again and
            // relies on this check.
            if (!double.TryParse(tbTol.Text, out double tol) || tol < 0)
            {
                MessageBox.Show(this, lbTol.Text + ": " + tbTol.Text, _appname);
                return;
            }
            set.cad_lyr = cad;
            set.gc_lyr = gc;
            // Only a merge writes parts; it gets a new layer, which is moved next to the part layer.
            set.dest_lyr = xylib.bMerge ? Gf.RetrieveAnEmptyLayer() : null;
            set.centroid_tolerance = tol;
            set.is_use_gc_centroid = rbcent2.Checked;
            set.is_use_gc_ref_des = rbrefd2.Checked;
            set.is_use_gc_pn = rbpart2.Checked;
            set.is_use_gc_fid = rbfid2.Checked;
            set.is_use_gc_rot = rboren2.Checked;
            set.is_use_gc_pkg = rbpack2.Checked;
            // Must follow the gc_lyr assignment, because SaveSettings rebuilds the stored part
            // layer text from set.gc_lyr.
            SaveSettings();
            DialogResult = DialogResult.OK;
            Close();
        }

        /// <summary>
        /// The layer a box names: its group text, optionally followed by the quoted layer name as
        /// CheckLayers writes it; null when it names none.
        /// </summary>
        static EDatalayer GetLayer(string text)
        {
            // Cuts the text at the first space-quote pair. For example, 5 "CAD-XY TOP" leaves 5,
            // while a bare group text is kept whole.
            int q = text.IndexOf(" \"");
            string lg = (q >= 0 ? text.Substring(0, q) : text).Trim();
            // The trimmed group text is built into a new ELayerGroup, and its element 1 is taken
            // as the layer.
            return lg.Length == 0 ? null : new ELayerGroup(lg)[1];
        }

        private void frCadXY_Load(object sender, EventArgs e)
        {
            // SetTexts must come first, since it fixes the layout before the settings and layers
            // are filled in.
            SetTexts();
            // Setting rbBot here raises both CheckedChanged handlers, so a layer scan can run
            // before Setdefaultlyr runs its own.
            LoadSettings();
            Setdefaultlyr();
        }

        void CheckLayers(bool btop)
        {
            // Scans every layer of the job twice: the first pass fills the CAD-XY box and the
            // second fills the part box. If no layer matches, that box keeps its text.
            var lyrs = new ELayerGroup("ALL").GetLayers();
            int n = lyrs.Length;

            for (int i = 0; i < n; i++)
            {
                EDatalayer dlyr = lyrs[i];
                if (dlyr.ToolListType != GCB_TOOL_LIST_TYPE.TOOL_LIST_CAD_XY) continue;
                GCB_LAYER_TYPE psltype = GCB_LAYER_TYPE.PHL_LAYER_TYPE_UNKNOWN;
                dlyr.GetPhysicalLayerNum(ref psltype);
                // A CAD-XY candidate needs "CAD-XY" anywhere in its name, in any case, and a
                // fabrication physical type.
                if (dlyr.Name.ToUpper().Contains("CAD-XY") && psltype == GCB_LAYER_TYPE.PHL_LAYER_TYPE_FAB)
                {
                    if (btop)
                    {
                        // For Top, each candidate overwrites the box, and the scan stops at the
                        // first name containing "TOP". If none does, the last candidate stays in
                        // the box.
                        tbcadxy.Text = dlyr.LayerGroupText + " \"" + dlyr.Name + "\"";
                        if (dlyr.Name.ToUpper().Contains("TOP")) break;
                    }
                    else
                    {
                        // For Bottom, only a name containing "BOT" counts, and the first one found
                        // wins.
                        if (!dlyr.Name.ToUpper().Contains("BOT")) continue;
                        tbcadxy.Text = dlyr.LayerGroupText + " \"" + dlyr.Name + "\"";
                        break;
                    }
                }
            }
            for (int i = 0; i < n; i++)
            {
                EDatalayer dlyr = lyrs[i];
                if (dlyr.ToolListType != GCB_TOOL_LIST_TYPE.TOOL_LIST_CAD_XY) continue;
                GCB_LAYER_TYPE type = GCB_LAYER_TYPE.PHL_LAYER_TYPE_UNKNOWN;
                int plyrnum = dlyr.GetPhysicalLayerNum(ref type);
                if (type == GCB_LAYER_TYPE.PHL_LAYER_TYPE_CAD_XY)
                {
                    // The side is read from the physical layer whose number the data layer
                    // reported, not from its name.
                    EPhysicalLayer player = (EPhysicalLayer)new EPhysicalLayers()[plyrnum];
                    if (btop)
                    {
                        // Same rule as the first pass: Top keeps the last candidate unless one is
                        // on the top side, and Bottom takes the first bottom-side layer.
                        tbprod.Text = dlyr.LayerGroupText + " \"" + dlyr.Name + "\"";
                        if (player.Side == GCB_PHYSLAYER_SIDE.PHL_SIDE_TOP) break;
                    }
                    else
                    {
                        if (player.Side != GCB_PHYSLAYER_SIDE.PHL_SIDE_BOTTOM) continue;
                        tbprod.Text = dlyr.LayerGroupText + " \"" + dlyr.Name + "\"";
                        break;
                    }
                }
            }

        }

        private void Setdefaultlyr()
        {
            bool btop = rbTop.Checked;
            CheckLayers(btop);

            // Shows the job unit next to the tolerance box; SaveSettings stores the tolerance in
            // this same unit.
            lbunit.Text = Gf.GetUnitString(Gf.JobUnit);

            string s2 = "";
            Gf.GetGCProductInfo(ref _appname, ref s2);
            xylib.app_name = _appname;

        }

        private void LoadSettings()
        {
            // Only the side, the six source choices and the tolerance are restored. The layer
            // boxes are filled afterwards by the scan.
            var set = CadXY.Default;
            if (set.btop)
            {
                rbTop.Checked = true;
            }
            else
            {
                rbBot.Checked = true;
            }
            if (set.gc_centroid)
            {
                rbcent2.Checked = true;
            }
            else
            {
                rbcent.Checked = true;
            }
            if (set.gc_fid)
            {
                rbfid2.Checked = true;
            }
            else
            {
                rbfid.Checked = true;
            }
            if (set.gc_pkg)
            {
                rbpack2.Checked = true;
            }
            else
            {
                rbpack.Checked = true;
            }
            if (set.gc_pn)
            {
                rbpart2.Checked = true;
            }
            else
            {
                rbpart.Checked = true;
            }
            if (set.gc_refdes)
            {
                rbrefd2.Checked = true;
            }
            else
            {
                rbrefd.Checked = true;
            }
            if (set.gc_rot)
            {
                rboren2.Checked = true;
            }
            else
            {
                rboren.Checked = true;
            }
            double tol = set.dtol;
            // The stored tolerance is converted from the unit saved with it into the current job
            // unit.
            tol = Gf.ConvertUnits(tol, (GCB_UNITS)(set.unit), Gf.JobUnit);

            // Shows at most four decimals, so 0.123456 appears as 0.1235 and 2 appears as 2.
            tbTol.Text = $"{tol:0.####}";
        }

        private void SaveSettings()
        {
            var set = CadXY.Default;
            set.btop = rbTop.Checked;
            // The CAD-XY layer is stored as the box text as typed, while the part layer is rebuilt
            // from the chosen layer in the form group "name".
            set.cad_lyr = tbcadxy.Text; 
            string st = xylib.GetMergeSetting().gc_lyr.LayerGroupText +" \"" + xylib.GetMergeSetting().gc_lyr.Name + "\"";
            set.gc_lyr = st;
            set.gc_centroid = rbcent2.Checked;
            set.gc_fid = rbfid2.Checked;
            set.gc_pkg = rbpack2.Checked;
            set.gc_pn = rbpart2.Checked;
            set.gc_refdes = rbrefd2.Checked;
            set.gc_rot = rboren2.Checked;
            // Safe to parse here only because btOK_Click has already checked this text.
            double tol = double.Parse(tbTol.Text);
            set.dtol = tol;
            // The unit is stored next to the tolerance so that LoadSettings can convert it into a
            // different job unit later.
            set.unit = (int)Gf.JobUnit;
            set.Save();
        }

        private void SetTexts()
        {
            string s2 = "";
            Gf.GetGCProductInfo(ref _appname, ref s2);
            xylib.app_name = _appname;

            // The title string differs between merge mode and the other mode.
            if (xylib.bMerge)
            {
                Text = Gf.PrintfString(Gf.GetStringFromID(23872), _appname);
            }
            else
            {
                Text = Gf.PrintfString(Gf.GetStringFromID(23862), _appname);
            }
            btCancel.Text = Gf.GetStringFromID(23996); //"Cancel";
            btOK.Text = Gf.GetStringFromID(23995); //"OK";
            lbpro.Text = _appname;
            rbTop.Text = Gf.GetStringFromID(23784); //Top
            rbBot.Text = Gf.GetStringFromID(23785); //Bottom
            
            lbcadlyr.Text = Gf.GetStringFromID(23873);
            lbprodlyr.Text = Gf.GetStringFromID(23874);
            lbcen.Text = Gf.GetStringFromID(23875);
            lbref.Text = Gf.GetStringFromID(23876); //"-Reference Designator-";
            lbpartn.Text = Gf.GetStringFromID(23877); //"-Part Number-";
            lbfid.Text = Gf.GetStringFromID(23878); //"-Fiducial Number-";
            lbrot.Text = Gf.GetStringFromID(23879); //"-Orentation-";
            lbpak.Text = Gf.GetStringFromID(23880); //"-Package Name-";
            lbTol.Text = Gf.GetStringFromID(23865); //"Report centroid differences greater than";
            if (!xylib.bMerge)
            {
                // Outside merge mode, panel8 (the options group) collapses, and the tolerance row,
                // unit label, buttons and form height all move up by its former height.
                int dd = panel8.Height;
                panel8.Height = 0;
                lbTol.Top = lbTol.Top - dd;
                tbTol.Top = tbTol.Top - dd;
                lbunit.Top = lbunit.Top - dd;
                btOK.Top = btOK.Top - dd;
                btCancel.Top = btCancel.Top - dd;
                Height = this.Size.Height - dd;
            }
        }

        private void rbTop_CheckedChanged(object sender, EventArgs e)
        {
            // Switching sides changes both buttons, so this handler and rbBot_CheckedChanged both
            // run. Each reads rbTop, so both scans agree.
            bool btop = rbTop.Checked;
            CheckLayers(btop);
        }

        private void rbBot_CheckedChanged(object sender, EventArgs e)
        {
            // Reads rbTop rather than rbBot, so it scans for the same side as
            // rbTop_CheckedChanged.
            bool btop = rbTop.Checked;
            CheckLayers(btop);
        }
    }
}
