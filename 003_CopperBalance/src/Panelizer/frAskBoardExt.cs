using System;
using System.Windows.Forms;

namespace CopperBalance.Panelizer
{
    /// <summary>
    /// Asks for the job board before the panel optimiser opens: the layer holding the board
    /// outline, whose centre-line extents are the board. OK hands back the layer (_lyr) and the
    /// board rectangle (_rt); Ignore runs the optimiser without the job; Cancel does nothing.
    /// </summary>
    public partial class frAskBoardExt : Form
    {
        public WeldeNor.ERect _rt;
        public WeldeNor.EDatalayer _lyr;

        public frAskBoardExt()
        {
            InitializeComponent();
        }

        private void frAskBoardExt_Load(object sender, EventArgs e)
        {
            // The default outline layer is the first one named like an outline or border.
            WeldeNor.EDatalayer[] lyrs = new WeldeNor.ELayerGroup("ALL").GetLayers();
            if (lyrs == null)
                return;
            foreach (WeldeNor.EDatalayer l in lyrs)
            {
                string sName = (l.Name ?? "").ToLower();
                if (sName.Contains("outline") || sName.Contains("border") || sName.Contains("profile"))
                {
                    tbLayer.Text = l.LayerGroupText;
                    break;
                }
            }
            ShowExtent();
        }

        private void btPick_Click(object sender, EventArgs e)
        {
            WeldeNor.ELayerGroup lg = new WeldeNor.ELayerGroup(tbLayer.Text);
            if (lg.SetFromUserLayerPickDialog(lbLayer.Text))
                tbLayer.Text = lg.Text;
            ShowExtent();
        }

        private void tbLayer_Leave(object sender, EventArgs e)
        {
            ShowExtent();
        }

        /// <summary>
        /// The first layer of the group text in tbLayer and its centre-line extents; false (and the
        /// reason shown) when there is no such layer or it holds no outline.
        /// </summary>
        protected bool GetBoard(out WeldeNor.EDatalayer lyr, out WeldeNor.ERect rt)
        {
            lyr = null;
            rt = null;
            if (tbLayer.Text.Trim().Length == 0)
            {
                lbExtent.Text = "Pick the board outline layer.";
                return false;
            }
            WeldeNor.ELayerGroup lg = new WeldeNor.ELayerGroup(tbLayer.Text);
            if (lg.Count < 1)
            {
                lbExtent.Text = "No layer " + tbLayer.Text + ".";
                return false;
            }
            lyr = lg[1];
            rt = lyr.CenterLineExtents();
            if (rt == null || rt.xMax <= rt.xMin || rt.yMax <= rt.yMin)
            {
                lbExtent.Text = "Layer " + tbLayer.Text + " holds no board outline.";
                return false;
            }
            return true;
        }

        private void ShowExtent()
        {
            WeldeNor.EDatalayer lyr;
            WeldeNor.ERect rt;
            if (GetBoard(out lyr, out rt))
                lbExtent.Text = "Board: " + (rt.xMax - rt.xMin).ToString("0.####") + " x " + (rt.yMax - rt.yMin).ToString("0.####")
                    + " " + WeldeNor.Gf.GetUnitString(WeldeNor.Gf.JobUnit);
        }

        private void btOK_Click(object sender, EventArgs e)
        {
            if (!GetBoard(out _lyr, out _rt))
                return;
            OnBoardChosen();
            DialogResult = DialogResult.OK;
        }

        /// <summary>Called on OK once _lyr and _rt are set, for forms that hand back more.</summary>
        protected virtual void OnBoardChosen()
        {
        }
    }
}
