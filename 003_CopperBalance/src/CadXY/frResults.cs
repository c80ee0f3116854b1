using System;
using System.Collections;
using System.IO;
using System.Windows.Forms;

namespace CopperBalance.CadXY
{
    /// <summary>
    /// The compare/merge report: the summary, then six sections (parts missing from the CAD data,
    /// CAD parts missing from the part layer, several CAD parts on one part, centroids off, angles
    /// off, inconsistent reference designators), each with its summary line and its lines.
    /// </summary>
    public partial class frResults : Form
    {
        private CadXYLib xylib;

        public frResults(CadXYLib thisxylib)
        {
            InitializeComponent();
            xylib = thisxylib;
        }

        /// <summary>The lines of the six sections, in the order of the tabs.</summary>
        public void SetText(ArrayList unmatched_gc, ArrayList unmatched_cad, ArrayList extra_cad,
            ArrayList centroids_off, ArrayList angles_off, ArrayList unmatched_refdes)
        {
            ArrayList[] lists = { unmatched_gc, unmatched_cad, extra_cad, centroids_off, angles_off, unmatched_refdes };
            ListBox[] boxes = { lb1, lb2, lb3, lb4, lb5, lb6 };
            for (int i = 0; i < boxes.Length; i++)
            {
                boxes[i].Items.Clear();
                foreach (object line in lists[i])
                {
                    boxes[i].Items.Add(line?.ToString() ?? "");
                }
            }
        }

        /// <summary>The summary of the whole run, then the summary line of each of the six sections.</summary>
        public void setCaptions(string summary, string unmatched_gc, string unmatched_cad, string extra_cad,
            string centroids_off, string angles_off, string unmatched_refdes)
        {
            lbSummary.Text = summary ?? "";
            lbCap1.Text = unmatched_gc ?? "";
            lbCap2.Text = unmatched_cad ?? "";
            lbCap3.Text = extra_cad ?? "";
            lbCap4.Text = centroids_off ?? "";
            lbCap5.Text = angles_off ?? "";
            lbCap6.Text = unmatched_refdes ?? "";
        }

        private void btSave_Click(object sender, EventArgs e)
        {
            if (saveFileDialog1.ShowDialog(this) == DialogResult.OK)
            {
                xylib.WritePrint(true, saveFileDialog1.FileName);
            }
        }

        private void btPrint_Click(object sender, EventArgs e)
        {
            // The report goes to a temporary file that WritePrint prints and then deletes.
            if (!xylib.WritePrint(false, Path.Combine(Path.GetTempPath(), "cadxy_report.txt")))
            {
                MessageBox.Show(this, "The report could not be printed.", Text);
            }
        }

        private void btClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
