/*
 * A dialog for editing a list of GCDBPanel records in a grid. Load copies each record into a row,
 * key filtering limits the numeric columns to digits, and cell validation requires columns 0 to 6
 * to be filled and names to be unique. Save writes the rows back into the same list passed to the
 * constructor. Cell indexes 0 to 8 follow the designer's column order: active, name, width,
 * height, border X, border Y, unit, cost, comments.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Forms;

namespace CopperBalance.Panelizer
{
    public partial class PanelEdit : Form
    {
        /// <summary>
        /// This is the caller's list, held by reference: Load reads from it and Save replaces its
        /// contents.
        /// </summary>
        private List<GCDBPanel> _pls;
        public PanelEdit(List<GCDBPanel> pls)
        {
            InitializeComponent();
            _pls = pls;
        }

        private void dataGridView1_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            int cur = dataGridView1.CurrentCell.ColumnIndex;
            if (dataGridView1.Columns[cur].Name == "cWidth" ||dataGridView1.Columns[cur].Name == "cHeight" ||
                dataGridView1.Columns[cur].Name == "cCost" || dataGridView1.Columns[cur].Name == "cBorderX" ||
                dataGridView1.Columns[cur].Name == "cBorderY")
            {  
                // The cast holds because these five columns are text box columns.
                var tb = (TextBox)e.Control;
                tb.KeyPress += new KeyPressEventHandler(txtEdit_Keypress); ;
            }
 
        }

        private void txtEdit_Keypress(object sender, KeyPressEventArgs e)
        {
            Console.WriteLine("KeyPress " +  e.KeyChar.ToString());
            // The column is checked again on every key, so keys typed into the name or comments
            // cells are not filtered.
            int cur = dataGridView1.CurrentCell.ColumnIndex;
            if (dataGridView1.Columns[cur].Name == "cWidth" || dataGridView1.Columns[cur].Name == "cHeight" ||
                dataGridView1.Columns[cur].Name == "cCost" || dataGridView1.Columns[cur].Name == "cBorderX" ||
                dataGridView1.Columns[cur].Name == "cBorderY")
            {

                int tmpOut;
                // A single digit parses as an integer, so '0' to '9' pass, as do '.' and backspace
                // (char 8). '-' and ',' are rejected, so negative values and comma decimals can't
                // be typed.
                if (Int32.TryParse(e.KeyChar.ToString(), out tmpOut) || e.KeyChar == '.' || e.KeyChar==(char)8)
                {
                    Console.WriteLine("KeyPress number");
                    e.Handled = false;
                 }
                else
                {
                    Console.WriteLine("Enter Numbers Only");
                    e.Handled = true;               // The character won't be entered in the text box
                }
                }
        }

        private void btSave_Click(object sender, EventArgs e)
        {
            // Clears and refills the caller's list in place, so the caller sees the edits through
            // its own reference. Save also carries DialogResult.OK, so the dialog closes after
            // this runs, unless a required cell is still empty or a number does not parse; the
            // list is then left as it was.
            for (int i = 0; i < dataGridView1.Rows.Count - 1; i++)
            {
                DataGridViewRow chk = dataGridView1.Rows[i];
                // Rows.Count - 1 skips the grid's trailing new-row placeholder. Cells 0 to 6 are
                // required, while cost (7) and comments (8) may be empty.
                for (int c = 0; c <= 6; c++)
                {
                    if (chk.Cells[c].Value == null)
                    {
                        chk.ErrorText = "Required value";
                        this.DialogResult = DialogResult.None;
                        return;
                    }
                }
            }
            List<GCDBPanel> pls = new List<GCDBPanel>();
            for (int i = 0; i < dataGridView1.Rows.Count - 1; i++)
            {
                GCDBPanel pl = new GCDBPanel();
                DataGridViewRow row = dataGridView1.Rows[i];
                // The check box value comes from Load or from DefaultValuesNeeded, so it is set on
                // every row that reaches this point.
                pl._bActive = (bool)row.Cells[0].Value;
                pl._sName = row.Cells[1].Value.ToString();
                try
                {
                    // InvariantCulture makes '.' the decimal separator whatever the system locale,
                    // so "2.5" becomes 2.5. Loaded cells already hold doubles and convert
                    // unchanged.
                    pl._dWidth = Convert.ToDouble(row.Cells[2].Value, CultureInfo.InvariantCulture);
                    pl._dHeight = Convert.ToDouble(row.Cells[3].Value, CultureInfo.InvariantCulture);
                    pl._dBorderX = Convert.ToDouble(row.Cells[4].Value, CultureInfo.InvariantCulture);
                    pl._dBorderY = Convert.ToDouble(row.Cells[5].Value, CultureInfo.InvariantCulture);
                    pl._nUnit = row.Cells[6].Value.ToString();
                    // An empty cost is stored as 0.0, matching Load, which shows a cost of zero or
                    // less as an empty cell.
                    if (row.Cells[7].Value != null) pl._dCost = Convert.ToDouble(row.Cells[7].Value, CultureInfo.InvariantCulture);
                    else pl._dCost = 0.0;
                }
                catch (FormatException)
                {
                    row.ErrorText = "Invalid number";
                    this.DialogResult = DialogResult.None;
                    return;
                }
                if (row.Cells[8].Value != null) pl._sComments = (string)row.Cells[8].Value;
                else pl._sComments = "";
                pls.Add(pl);
            }
            _pls.Clear();
            _pls.AddRange(pls);
        }


        private void PanelEdit_Load(object sender, EventArgs e)
        {
            dataGridView1.Rows.Clear();
            for (int i = 0; i < _pls.Count; i++)
            {
                // A cost of zero or below is shown as a blank cell, so a panel saved with an empty
                // cost reloads blank rather than showing 0.
                if (_pls[i]._dCost > 0.0)
                    dataGridView1.Rows.Add(_pls[i]._bActive, _pls[i]._sName, _pls[i]._dWidth, 
                        _pls[i]._dHeight, _pls[i]._dBorderX, _pls[i]._dBorderY,
                        _pls[i]._nUnit, _pls[i]._dCost, _pls[i]._sComments);
                else
                    dataGridView1.Rows.Add(_pls[i]._bActive, _pls[i]._sName, _pls[i]._dWidth, _pls[i]._dHeight,
                        _pls[i]._dBorderX, _pls[i]._dBorderY, _pls[i]._nUnit, null, _pls[i]._sComments);
            }

        }

        private void dataGridView1_DefaultValuesNeeded(object sender, DataGridViewRowEventArgs e)
        {
            // New rows start checked, so column 0 already has a value for Save's required check
            // and its bool cast.
            e.Row.Cells["cActive"].Value = true;
        }

        private void dataGridView1_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {

            if (e.ColumnIndex >= 0 && e.ColumnIndex <= 6)
            {
                // Setting Cancel keeps focus in the empty cell until a value is entered.
                if (e.FormattedValue == null || e.FormattedValue == (object)"")
                {
                    dataGridView1.CurrentRow.ErrorText = "Required value";
                    e.Cancel = true;
                }
                else
                {
                    dataGridView1.CurrentRow.ErrorText = "";
                }
            }

            if (e.ColumnIndex == 1)
            {
                Int32 totalRows = dataGridView1.Rows.Count;
                Int32 currentRow = e.RowIndex;

                // The name is compared only when it is not in the placeholder row. The comparison
                // is case-insensitive against every other committed row, so "Std" and "STD" count
                // as duplicates.
                if (totalRows > 1 && currentRow < (totalRows - 1))
                {
                    string editVal = (string)e.FormattedValue;
                    if (editVal != null)
                    {
                        for (int i = 0; i < (totalRows - 1); i++)
                        {
                            if (i != currentRow && String.Compare((string)dataGridView1.Rows[i].Cells[1].Value, editVal, true) == 0)
                            {
                                dataGridView1.CurrentRow.ErrorText = "Duplicate Panel Name";
                                e.Cancel = true;
                                break;
                            }
                        }
                    }
                }
                // The error is cleared only when no duplicate was found, so the duplicate message
                // stays visible while the edit is blocked.
                if (!e.Cancel) dataGridView1.CurrentRow.ErrorText = "";
            }
        }
    }
}
