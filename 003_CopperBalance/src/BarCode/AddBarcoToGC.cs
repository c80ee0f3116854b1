using System;
using System.Linq;
using System.Windows.Forms;
using WeldeNor;

namespace CopperBalance.BarCode
{
    /// <summary>
    /// Puts a barcode into the job: the data as a text in the host's Code 128 font on the chosen
    /// layer, flagged with the BARCODE attribute. Code 128 (set B) holds the printable ASCII
    /// characters only.
    /// </summary>
    public partial class AddBarcoToGC : Form
    {
        public AddBarcoToGC()
        {
            InitializeComponent();
        }

        private void AddBarcoToGC_Load(object sender, EventArgs e)
        {
            EDatalayer first = new ELayerGroup("ALL")[1];
            if (first != null)
            {
                tbLayer.Text = first.LayerGroupText;
            }
            lbUnit.Text = Gf.GetUnitString(Gf.JobUnit);
            tbHeight.Text = $"{Gf.ConvertUnits(0.25, GCB_UNITS.GCB_INCHES, Gf.JobUnit):0.####}";
        }

        private void btLayer_Click(object sender, EventArgs e)
        {
            ELayerGroup lg = new ELayerGroup(tbLayer.Text);
            if (lg.SetFromUserLayerPickDialog("Pick the Barcode Layer"))
            {
                tbLayer.Text = lg.Text;
            }
        }

        private void btOK_Click(object sender, EventArgs e)
        {
            string data = tbData.Text;
            if (data.Length == 0 || data.Any(c => c < ' ' || c > '~'))
            {
                MessageBox.Show(this, "Code 128 data must be printable ASCII characters.", Text);
                return;
            }
            EDatalayer lyr = tbLayer.Text.Trim().Length == 0 ? null : new ELayerGroup(tbLayer.Text.Trim())[1];
            if (lyr == null)
            {
                MessageBox.Show(this, "No layer " + tbLayer.Text, Text);
                return;
            }
            if (!double.TryParse(tbX.Text, out double x) || !double.TryParse(tbY.Text, out double y)
                || !double.TryParse(tbHeight.Text, out double h) || h <= 0)
            {
                MessageBox.Show(this, "Enter the position and a height above 0.", Text);
                return;
            }

            lyr.CreateText(data, new EDistance(x), new EDistance(y), new EDistance(h), 0.0, false,
                GCB_FONT.GCF_FONT_CODE128, false, new EDistance(0.0), 1.0, 0.0);
            // The new text is the last item of the layer's pad list (pads, then texts).
            EPadList items = lyr.CreatePadList();
            if (items != null && items.Last())
            {
                items.SetPointBooleanAttribute((int)GCB_PAD_ATTRIBUTE_TYPE.BARCODE, true);
            }
            Gf.RedisplayAllWindows();
            DialogResult = DialogResult.OK;
            Close();
        }
    }
}
