using System;
using System.Collections.Specialized;
using System.Windows.Forms;
using ObdeMex.Properties;

namespace ObdeMex
{
    /// <summary>
    /// The newer gray-level key table (ShowGCForm type 1): rows of "from-to" or a single slot, each
    /// with a gray level 1-255, over 1000 slots (0-999); slots no row names take the default.
    /// Ranges include both ends. Rows and default are kept in ColSetting2 / DefGray2.
    /// </summary>
    internal partial class Form2 : Form
    {
        public int[] _sR = new int[1000];

        public Form2()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Builds _sR from the saved rows and default without showing the form.
        /// </summary>
        public void GetDefaultVals()
        {
            BuildTable(Settings.Default.ColSetting2, Settings.Default.DefGray2.ToString());
        }

        /// <summary>
        /// Builds _sR from range/value pairs; returns null, or the message telling what is wrong
        /// (then _sR is left as it was).
        /// </summary>
        private string BuildTable(StringCollection rows, string sDefault)
        {
            int nDef;
            if (!Int32.TryParse(sDefault, out nDef) || nDef < 1 || nDef > 255) {
                return "Invalid default: " + sDefault;
            }
            int[] nTab = new int[1000];
            int[] nRowOf = new int[1000]; // 1-based row that set the slot, 0 = default
            for (int k = 0; k < 1000; k++) { nTab[k] = nDef; }

            for (int i = 0; i + 1 < rows.Count; i += 2) {
                int nRow = i / 2 + 1;
                if (string.IsNullOrEmpty(rows[i]) && string.IsNullOrEmpty(rows[i + 1])) { continue; }
                string[] sEnds = (rows[i] ?? "").Split('-');
                int nS, nE, nVal = nDef;
                if (sEnds.Length > 2 || !Int32.TryParse(sEnds[0], out nS) || !Int32.TryParse(sEnds[sEnds.Length - 1], out nE)
                    || nS < 0 || nE < nS || nE > 999) {
                    return "Invalid range in row " + nRow + " (0-999): " + rows[i];
                }
                if (!string.IsNullOrEmpty(rows[i + 1]) && (!Int32.TryParse(rows[i + 1], out nVal) || nVal < 1 || nVal > 255)) {
                    return "Invalid gray level in row " + nRow + " (1-255): " + rows[i + 1];
                }
                for (int k = nS; k <= nE; k++) {
                    if (nRowOf[k] != 0 && nTab[k] != nVal) {
                        return "Rows " + nRowOf[k] + " and " + nRow + " give slot " + k + " different gray levels";
                    }
                    nTab[k] = nVal;
                    nRowOf[k] = nRow;
                }
            }
            _sR = nTab;
            return null;
        }

        private void Form2_Load(Object sender, EventArgs e)
        {
            StringCollection saved = Settings.Default.ColSetting2;
            for (int i = 0; i + 1 < saved.Count; i += 2) {
                dataGridView1.Rows.Add(saved[i], saved[i + 1]);
            }
            textBox1.Text = Settings.Default.DefGray2.ToString();
        }

        private void btOK_Click(Object sender, EventArgs e)
        {
            StringCollection rows = new StringCollection();
            // RowCount-1 leaves out the grid's empty new-entry row.
            for (int i = 0; i < dataGridView1.RowCount - 1; i++) {
                rows.Add((string)dataGridView1[0, i].Value);
                rows.Add((string)dataGridView1[1, i].Value);
            }
            string sError = BuildTable(rows, textBox1.Text);
            if (sError != null) {
                MessageBox.Show(sError);
                return;
            }
            Settings.Default.ColSetting2 = rows;
            Settings.Default.DefGray2 = Int32.Parse(textBox1.Text);
            Settings.Default.Save();
            DialogResult = DialogResult.OK;
            Close();
        }

        private void btCancel_Click(Object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }
    }
}
