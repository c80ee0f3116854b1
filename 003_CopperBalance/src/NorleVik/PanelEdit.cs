/*
 * Edits a list of GCDBPanel records in a grid dialog. On load the caller's list is copied into
 * rows; while the user edits, cells are checked for required values, unique names and numeric
 * keystrokes. Save rebuilds every record from the rows and, only if all rows are valid, replaces
 * the contents of the caller's list in place, so the caller sees the result through the same list
 * object it passed in. Any failure sets DialogResult to None, which keeps the dialog open.
 */
using GCPlugin;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Forms;

namespace CopperBalance.NorleVik
{
    public partial class PanelEdit : Form
    {
        /// <summary>
        /// The caller's list; it is read on load and overwritten only by a fully valid save.
        /// </summary>
        private List<GCDBPanel> _pls;

        public PanelEdit(List<GCDBPanel> pls)
        {
            InitializeComponent();
            _pls = pls;
        }

        /// <summary>
        /// For the five numeric columns, the editing TextBox gets the key filter below.
        /// </summary>
        private void dataGridView1_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            int idx = dataGridView1.CurrentCell.ColumnIndex;
            if (dataGridView1.Columns[idx].Name == "cWidth" || dataGridView1.Columns[idx].Name == "cHeight" || dataGridView1.Columns[idx].Name == "cCost" || dataGridView1.Columns[idx].Name == "cBorderX" || dataGridView1.Columns[idx].Name == "cBorderY")
            {
                TextBox txtEdit = (TextBox)e.Control;
                txtEdit.KeyPress += new KeyPressEventHandler(
                txtEdit_Keypress);
            }
        }

        private void txtEdit_Keypress(object sender, KeyPressEventArgs e)
        {
            string Backspace = char.ConvertFromUtf32(8);
            int result;

            Console.WriteLine("KeyPress " + e.KeyChar.ToString());

            // The handler stays attached to the editing control after the user moves on, so the
            // column is checked again to filter only the numeric columns.
            int idx = dataGridView1.CurrentCell.ColumnIndex;
            if (dataGridView1.Columns[idx].Name == "cWidth" || dataGridView1.Columns[idx].Name == "cHeight" || dataGridView1.Columns[idx].Name == "cCost" || dataGridView1.Columns[idx].Name == "cBorderX" || dataGridView1.Columns[idx].Name == "cBorderY")
            {
                // A single digit parses as int, '.' is allowed and 8 is backspace; anything else,
                // including '-', is swallowed, so '5' passes and 'a' is dropped.
                if (int.TryParse(e.KeyChar.ToString(), out result) || e.KeyChar == '.' || e.KeyChar == 8)
                {
                    Console.WriteLine("KeyPress number");
                    e.Handled = false;
                }
                else
                {
                    Console.WriteLine("Enter Numbers Only");
                    e.Handled = true;
                }
            }
        }

        private void btSave_Click(object sender, EventArgs e)
        {
            List<GCDBPanel> pls = new List<GCDBPanel>();

            // The last row is left out; it is the grid's empty row for entering a new record.
            for (int ri = 0; ri < dataGridView1.Rows.Count - 1; ri++)
            {
                GCDBPanel p = new GCDBPanel();

                DataGridViewRow r = dataGridView1.Rows[ri];
                // Columns 0 to 6 (Active through Unit) are required. The first empty one stops the
                // save, and since btSave carries DialogResult OK, resetting it to None keeps the
                // form open with _pls untouched.
                for (int ci = 0; ci <= 6; ci++)
                {
                    if (r.Cells[ci].Value == null)
                    {
                        r.ErrorText = "Required value";
                        DialogResult = DialogResult.None;
                        return;
                    }
                }
                // Invariant culture means '.' is the decimal separator, matching the key filter. A
                // cell typed as "1.2.3" gets through the filter but throws FormatException here.
                try
                {
                    p._bActive = (bool)r.Cells[0].Value;
                    p._sName = r.Cells[1].Value.ToString();
                    p._dWidth = Convert.ToDouble(r.Cells[2].Value, CultureInfo.InvariantCulture);
                    p._dHeight = Convert.ToDouble(r.Cells[3].Value, CultureInfo.InvariantCulture);
                    p._dBorderX = Convert.ToDouble(r.Cells[4].Value, CultureInfo.InvariantCulture);
                    p._dBorderY = Convert.ToDouble(r.Cells[5].Value, CultureInfo.InvariantCulture);
                    p._nUnit = r.Cells[6].Value.ToString();
                    // An empty cost is saved as 0.
                    if (r.Cells[7].Value != null)
                    {
                        p._dCost = Convert.ToDouble(r.Cells[7].Value, CultureInfo.InvariantCulture);
                    }
                    else
                    {
                        p._dCost = 0;
                    }
                }
                catch (FormatException)
                {
                    r.ErrorText = "Invalid number";
                    DialogResult = DialogResult.None;
                    return;
                }
                if (r.Cells[8].Value != null)
                {
                    p._sComments = (string)r.Cells[8].Value;
                }
                else
                {
                    p._sComments = "";
                }
                pls.Add(p);
            }
            // The list is mutated rather than replaced so the caller's reference holds the new
            // records.
            _pls.Clear();
            _pls.AddRange(pls);
        }

        private void PanelEdit_Load(object sender, EventArgs e)
        {
            dataGridView1.Rows.Clear();

            for (int i = 0; i < _pls.Count; i++)
            {
                // A cost of zero or less is shown as an empty cell, which a later save turns back
                // into 0.
                if (_pls[i]._dCost > 0)
                {
                    dataGridView1.Rows.Add(new object[]{_pls[i]._bActive,
                _pls[i]._sName,
                _pls[i]._dWidth,
                _pls[i]._dHeight,
                _pls[i]._dBorderX,
                _pls[i]._dBorderY,
                _pls[i]._nUnit,
                _pls[i]._dCost,
                _pls[i]._sComments});
                }
                else
                {
                    dataGridView1.Rows.Add(new object[]{_pls[i]._bActive,
                _pls[i]._sName,
                _pls[i]._dWidth,
                _pls[i]._dHeight,
                _pls[i]._dBorderX,
                _pls[i]._dBorderY,
                _pls[i]._nUnit,
                null,
                _pls[i]._sComments});
                }
            }
        }

        private void dataGridView1_DefaultValuesNeeded(object sender, DataGridViewRowEventArgs e)
        {
            // New rows start with Active checked.
            e.Row.Cells["cActive"].Value = true;
        }

        private void dataGridView1_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            // Cancelling keeps focus in the cell until a value is entered in any of the first
            // seven columns.
            if (e.ColumnIndex >= 0 && e.ColumnIndex <= 6)
            {
                if (e.FormattedValue == null || (e.FormattedValue as string) == "")
                {
                    dataGridView1.CurrentRow.ErrorText = "Required value";
                    e.Cancel = true;
                }
                else
                {
                    dataGridView1.CurrentRow.ErrorText = "";
                }
            }

            // Names must be unique, ignoring case. The check runs only for existing rows, not the
            // new-entry row, and compares against every other row. For example, with rows "Alpha"
            // and "beta", changing row 1 to "ALPHA" matches row 0 and is cancelled.
            if (e.ColumnIndex == 1)
            {
                int total = (int)dataGridView1.Rows.Count;
                int current = e.RowIndex;
                if (total > 1 && current < total - 1)
                {
                    DataGridViewRow r = dataGridView1.Rows[e.RowIndex];
                    string value = (string)e.FormattedValue;
                    if (value != null)
                    {
                        for (int i = 0; i < total - 1; i++)
                        {
                            if (i != current)
                            {
                                string check = (string)dataGridView1.Rows[i].Cells[1].Value;
                                if (string.Compare(check, value, true) == 0)
                                {
                                    dataGridView1.CurrentRow.ErrorText = "Duplicate Panel Name";
                                    e.Cancel = true;
                                    break;
                                }
                            }
                        }
                    }
                }
                // The error text is cleared only when no duplicate was found.
                if (e.Cancel == false)
                {
                    dataGridView1.CurrentRow.ErrorText = "";
                }
            }
        }
    }
}
