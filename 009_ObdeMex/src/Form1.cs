/*
 * Edits a table of ranges and values in one of two modes chosen by _nOpt: 1 means gray level, and
 * any other value means pixel. Form1_Load fills the grid and the default box from application
 * settings. btLoadFile and btSetting read and write the same rows as "range|value" text lines,
 * with a DEFAULT_PIXEL or DEFAULT_GRAYLEVEL line at the top. The OK button runs the Process method
 * for the current mode, which checks the input, expands each range into the 999-slot _sR table,
 * saves the rows to settings and closes with DialogResult.OK. _nOpt must be set before the form
 * loads, because loading, cell checks and OK all read it.
 */
using System;
using System.Collections.Specialized;
using System.Data;
using System.IO;
using System.Linq;
using System.Resources;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using ObdeMex.Properties;

namespace ObdeMex
{
    internal partial class Form1 :Form
    {

        /// <summary>
        /// Initiate form
        /// </summary>
        public Form1()
        {
            // Handlers for load, OK, cancel, setting and cell edits are attached here, so none of
            // them run before this call.
            InitializeComponent();
        }

        /// <summary>
        /// Show open file dialog and load data
        /// </summary>
        private void btLoadFile_Click(Object sender, EventArgs e)
        {
            // show open file dialog  
            OpenFileDialog fileDialog = new OpenFileDialog();
            // The dialog takes the form's caption, which Form1_Load replaces with a resource
            // string in gray-level mode.
            fileDialog.Title = Text;
            if (fileDialog.ShowDialog() == DialogResult.OK) {
                // The form is repainted so the closed dialog's area is redrawn before the wait
                // cursor shows and the file is read.
                this.Refresh();
                this.Cursor = Cursors.WaitCursor;

                string  strFileName = fileDialog.FileName.ToString(); //full path and file name
                TextReader tr = new StreamReader(strFileName);

                // Old rows are thrown away and the default is reset to "0", so a file with no
                // DEFAULT line leaves the default at 0.
                dataGridView2.Rows.Clear();
                textBox1.Text = "0";

                string strLine;
                while ((strLine = tr.ReadLine()) != null) { 
                    strLine.Trim();

                    if (string.IsNullOrEmpty(strLine) == false) {
                        string strTmp = strLine;
                        strTmp.ToUpper();
                        string[] SArray = strLine.Split('|');

                        // For a DEFAULT line, the text after the first '|' becomes _ndefault and
                        // the box text; a DEFAULT line with no '|' or a non-number there throws
                        // here.
                        if (strTmp.Contains("DEFAULT_PIXEL")) { 
                            SArray[1].Trim();
                            _ndefault   = Int32.Parse(SArray[1]);
                            textBox1.Text = SArray[1];
                        } 
                        else if (strTmp.Contains("DEFAULT_GRAYLEVEL")) { 
                            SArray[1].Trim();
                            _ndefault   = Int32.Parse(SArray[1]);
                            textBox1.Text = SArray[1];
                        } else {
                            // Any other line becomes a row, one field per column, so "10-20|5"
                            // gives a range cell "10-20" and a value cell "5".
                            dataGridView2.Rows.Add(SArray);
                        }
                    }
                }
                tr.Close();
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Show save dialog and save data
        /// </summary>
        private void btSetting_Click(Object sender, EventArgs e)
        {
            // show save file dialog  
            SaveFileDialog fileDialog = new SaveFileDialog();
            fileDialog.Title = Text;
            if (fileDialog.ShowDialog() == DialogResult.OK) {
                this.Refresh();
                this.Cursor = Cursors.WaitCursor;

                String strFileName = fileDialog.FileName.ToString(); // full path and file name
                TextWriter tr = new StreamWriter(strFileName);

                // The header line matches the mode, so the file has the layout that
                // btLoadFile_Click reads back.
                string strLine = "DEFAULT_PIXEL|" + textBox1.Text;

                if (_nOpt==1) {
                    strLine = "DEFAULT_GRAYLEVEL|" + textBox1.Text;
                }

                tr.WriteLine(strLine);
                // RowCount-1 leaves out the grid's trailing new-row placeholder.
                for (int i = 0; i < (dataGridView2.RowCount-1); i++) { 
                    // An empty cell is null and joins as empty text, so a row with no value is
                    // written as "5-9|".
                    strLine = (string)dataGridView2[0, i].Value + "|" + (string)dataGridView2[1, i].Value;
                    tr.WriteLine(strLine);
                }	
                tr.Close();
                this.Cursor = Cursors.Default;
            }
        }

        private void ProcessOKForPixelSetting(Object sender, EventArgs e)
        {
            // _sR is indexed by slot number; slot 0 is never given by a row because a start of 0
            // is raised to 1 below.
            _sR = new int[999];

            // For each slot, column 0 holds the value assigned to it and column 1 the row index
            // that assigned it, with -1 meaning unassigned.
            int[,] sArry = new int[999, 2];
            for (int i = 0; i < 999; i++) {
                sArry[i, 0] = -1;
                sArry[i, 1] = -1;
            }
            bool bConvert = true;
            _ndefault = 0;
            int lTmp = -1;
            string strVal = textBox1.Text;
            // Int32.TryParse leaves lTmp at 0 when it fails, but bConvert is already false by
            // then; a negative default is rejected just below.
            if (Int32.TryParse(strVal, out lTmp)) {
                _ndefault = lTmp;
            } else {
                bConvert = false;
            }

            if (lTmp < 0) {
                bConvert = false; 
            }
            if (bConvert == false) {
                MessageBox.Show("Invalid input");
                textBox1.Focus();
                // The method returns before any slot is built or any setting is saved.
                DialogResult= DialogResult.Retry;
                return;
            }

            // Every row is visited, including the empty placeholder, which the empty-range check
            // skips.
            for (int i = 0; i < dataGridView2.RowCount; i++) {
                string strCell1 = (string)dataGridView2[0, i].Value;
                if (string.IsNullOrEmpty(strCell1)) { continue; }

                // A row with an empty value cell takes the default value.
                int nPixel = _ndefault;

                if (string.IsNullOrEmpty((string)dataGridView2[1, i].Value)==false) {
                    // ParseCell only warns, so a value such as "12abc" may still be in the cell.
                    if (Int32.TryParse((string)dataGridView2[1, i].Value, out nPixel) == false) {
                        MessageBox.Show("Invalid input");
                        dataGridView2.ClearSelection();
                        dataGridView2.Rows[i].Cells[1].Selected = true;
                        return;
                    }
                }
                // Only a range that splits into exactly two parts is used, so "5" or "1-2-3" is
                // skipped.
                string[] strArrCol1 = strCell1.Split('-');
                int nS = -1;
                int nE = -1;
                if (strArrCol1.GetLength(0) == 2) {
                    for (int j = 0; j < strArrCol1.GetLength(0); j++) {
                        int nTmp = 0;

                        string strTmp = strArrCol1[j];

                        if (string.IsNullOrEmpty(strTmp)) { continue; }
                        strTmp.Trim();
                        if (string.IsNullOrEmpty(strTmp)) {continue;}
                        // The untrimmed part is parsed, and Int32.TryParse accepts surrounding
                        // spaces by default, so " 5" still reads as 5.
                        if (Int32.TryParse(strArrCol1[j], out nTmp)) {
                            if (nS < 0) {
                                nS = nTmp;
                            }
                            else if (nE < 0) {
                                nE = nTmp;
                            }
                        }							
                    }
                }
                else {
                    continue;
                }
                // Rows whose range can't be read are skipped without a message. For example, "-5"
                // splits into "" and "5", which gives start 5 and no end, and "6-3" has its end
                // below its start.
                // An end past 999 would overflow the table, so such a row is skipped as well.
                if (nS < 0 || nE < 1 || nE <= nS || nE > 999) {
                    continue;
                }

                // A start of 0 is raised to 1, so "0-3" fills slots 1 and 2.
                if (nS == 0) {
                    nS = 1;
                }
                // The end is exclusive: "10-20" with value 5 fills slots 10 through 19.
                for (int k = nS; k < nE; k++) {
                    if (sArry[k, 0] == -1) {
                        sArry[k, 0] = nPixel;
                        sArry[k, 1] = i;
                    }
                    else if (sArry[k, 0] != nPixel) { // duplicated entry
                        int nRlt = sArry[k, 1];
                        int nRlt1  = nRlt + 1;
                        int nRlt2  = i    + 1;
                        if (nRlt >= 0) {
                            ResourceManager fric = new ResourceManager("ObdeMex.Form1", typeof(Form1).Assembly);
                            string strFormat     = fric.GetString("strWarndup");
                            string strt = string.Format(strFormat, nRlt1, nRlt2);
                            MessageBox.Show(strt);
                            DataGridViewRow myRow1 = dataGridView2.Rows[i];
                            DataGridViewRow myRow2 = dataGridView2.Rows[nRlt];
                            dataGridView2.ClearSelection();
                            myRow1.Cells[0].Selected= true;
                            myRow2.Cells[0].Selected= true;
                            return;
                        }
                    }
                }
            }
            // Every slot starts at the default and is overwritten only where a row assigned it, so
            // slot 0 always holds the default.
            for (int i = 0; i < _sR.GetLength(0); i++) {
                _sR[i] = _ndefault;
                if (sArry[i, 0] != -1) {
                    _sR[i] = sArry[i, 0];
                }
            }

            // Rows are stored flat as range, value, range, value, which Form1_Load reads back two
            // at a time.
            StringCollection smyColl = new StringCollection();
            smyColl.Clear();
            // save column setting
            for (int i = 0; i < dataGridView2.RowCount-1; i++) {
                smyColl.Add((string)dataGridView2.Rows[i].Cells[0].Value);
                smyColl.Add((string)dataGridView2.Rows[i].Cells[1].Value);
            }
            Settings.Default.ColSetting = smyColl;

            // save default pixel
            int nDefPixel = Int32.Parse(textBox1.Text);
            if (nDefPixel >= 0) {
                Settings.Default.DefPixel = (UInt32)(nDefPixel);
            }

            // Settings are saved before the dialog closes, so the caller reads _sR and finds the
            // new settings already stored.
            Settings.Default.Save();
            this.DialogResult = DialogResult.OK;
            this.Close();
        } // end - processOK

        /// <summary>
        /// Gray-level version of the OK path, which btSkipDown_Click runs when _nOpt is 1. It
        /// differs from the pixel path in four ways: the default must be 1 to 255, a single number
        /// counts as a range, the end is inclusive, and results go to ColSetting3 and DefGray.
        /// </summary>
        private void ProcessOKForGrayLevelSetting(Object sender, EventArgs e)
        {
            _sR = new int[999];

            int[,] sArry = new int[999, 2];
            for (int i = 0; i < 999; i++) {
                sArry[i, 0] = -1;
                sArry[i, 1] = -1;
            }
            bool bConvert = true;
            _ndefault = 0;
            int lTmp  = -1;
            string strVal = textBox1.Text;
            if (Int32.TryParse(strVal, out lTmp)) {
                _ndefault = lTmp;
            } else {
                bConvert  = false;
            }

            if (lTmp < 0) {
                bConvert = false; 
            }
            // In gray-level mode a default of 0 or above 255 is rejected, so 256 fails and 255
            // passes.
            if (_nOpt == 1) {
                if(lTmp > 255 || lTmp == 0) {
                    bConvert = false; 
                }
            }
            if (bConvert == false) {
                MessageBox.Show("Invalid input");
                textBox1.Focus();
                DialogResult = DialogResult.Retry;
                return;
            }

            for (int i = 0; i < dataGridView2.RowCount; i++) {
                string strCell1 = (string)dataGridView2[0, i].Value;
                if (string.IsNullOrEmpty(strCell1)) {continue;}

                int nGrayLevel = _ndefault;

                if (string.IsNullOrEmpty((string)dataGridView2[1, i].Value)==false) {
                    if (Int32.TryParse((string)dataGridView2[1, i].Value, out nGrayLevel) == false) {
                        MessageBox.Show("Invalid input");
                        dataGridView2.ClearSelection();
                        dataGridView2.Rows[i].Cells[1].Selected = true;
                        return;
                    }
                }

                string[] strArrCol1 = strCell1.Split('-');
                int nS = -1;
                int nE = -1;
                // A single number such as "7" sets only the start, and the end is then set equal
                // to it.
                if (strArrCol1.GetLength(0) == 2 || strArrCol1.GetLength(0) == 1) {

                    for (int j = 0; j < strArrCol1.GetLength(0); j++) {
                        int nTmp = 0;
                        string strTmp = strArrCol1[j];

                        if (string.IsNullOrEmpty(strTmp)) {continue;}
                        strTmp.Trim();
                        if (string.IsNullOrEmpty(strTmp)) {continue;}

                        if (Int32.TryParse(strArrCol1[j], out nTmp)) {
                            if (nS < 0) {
                                nS = nTmp;
                            }
                            else if (nE < 0) {
                                nE = nTmp;
                            }
                        }							
                    }
                    // A two-part range with one empty side, such as "-5" or "5-", ends up with no
                    // usable end and is skipped by the check below.
                    if (strArrCol1.GetLength(0) == 1) { 
                        nE = nS; 
                    }
                }
                else {
                    continue;
                }
                // Unlike pixel mode, an end equal to the start is kept, so a single slot such as
                // "7-7" or "7" works.
                // An end past 998 would overflow the table, so such a row is skipped.
                if (nS < 0 || nE < 1 || nE < nS || nE > 998) {
                    continue;
                }
                if (nS == 0) {
                    nS = 1;
                }
                // The end is inclusive: "10-12" fills slots 10, 11 and 12.
                for (int k = nS; k <= nE; k++) {
                    if (sArry[k, 0] == -1) {
                        sArry[k, 0] = nGrayLevel;
                        sArry[k, 1] = i;
                    }
                    else if (sArry[k, 0] != nGrayLevel) { // duplicated entry
                        int nRlt = sArry[k, 1];
                        int nRlt1  = nRlt + 1;
                        int nRlt2  = i    + 1;
                        if (nRlt >= 0) {
                            ResourceManager fric = new ResourceManager("ObdeMex.Form1", typeof(Form1).Assembly);
                            string strFormat     = fric.GetString("strWarndup");
                            string strt = string.Format(strFormat, nRlt1, nRlt2);
                            MessageBox.Show(strt);
                            DataGridViewRow myRow1= dataGridView2.Rows[i];
                            DataGridViewRow myRow2 = dataGridView2.Rows[nRlt];
                            dataGridView2.ClearSelection();
                            myRow1.Cells[0].Selected= true;
                            myRow2.Cells[0].Selected= true;
                            return;
                        }
                    }
                }
            }
            // Empty slots get the default gray level, as in pixel mode.
            for (int i = 0; i < _sR.GetLength(0); i++) {
                _sR[i] = _ndefault;
                if (sArry[i, 0] != -1) {
                    _sR[i] = sArry[i, 0];
                }
            }

            StringCollection mysColl = new StringCollection();
            mysColl.Clear();
            // save column setting
            for (int i = 0; i < dataGridView2.RowCount-1; i++) {
                mysColl.Add((string)dataGridView2.Rows[i].Cells[0].Value);
                mysColl.Add((string)dataGridView2.Rows[i].Cells[1].Value);
            }
            Settings.Default.ColSetting3 = mysColl;

            // save default gray level, which Form1_Load reads from DefGray
            int nDefPixel = int.Parse(textBox1.Text);
            if (nDefPixel >= 0) {
                Settings.Default.DefGray = nDefPixel;
            }

            Settings.Default.Save();
            DialogResult = DialogResult.OK;
            Close();
        } // end - processOK--2

        /// <summary>
        /// The OK button sends control to the Process method for the current mode.
        /// </summary>
        private void btSkipDown_Click(Object sender, EventArgs e)
        {
            if (_nOpt == 1) {
                ProcessOKForGrayLevelSetting(sender,e);
            }
            else {
                ProcessOKForPixelSetting(sender,e);
            }
        }

        /// <summary>
        /// Closes with Cancel, leaving _sR and the saved settings as they were.
        /// </summary>
        private void btCancel_Click(Object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        /// <summary>
        /// Load last set from setting dataset
        /// </summary>
        private void Form1_Load(Object sender, EventArgs e)
        {
            // Gray-level mode replaces the caption, label and column headers with resource
            // strings.
            if (_nOpt == 1) {
                ResourceManager fric= new ResourceManager("ObdeMex.Form1", typeof(Form1).Assembly);
                String strTmp;
                strTmp = fric.GetString("sGtitle");
                Text = strTmp;
                strTmp = fric.GetString("sGDefault");
                label1.Text = strTmp;
                strTmp = fric.GetString("sGCol1");
                Col1.HeaderText = strTmp;
                strTmp = fric.GetString("sGCol2");
                Col2.HeaderText = strTmp;
            }

            // Column value types are set to string so that other methods can cast cell values to
            // string.
            dataGridView2.Columns[0].ValueType = typeof(string);
            dataGridView2.Columns[1].ValueType = typeof(string);
            dataGridView2.Rows.Clear();

            // Each mode keeps its own saved rows, ColSetting for pixels and ColSetting3 for gray
            // levels.
            StringCollection MySavedColl = Settings.Default.ColSetting;
            if (_nOpt == 1) {
                MySavedColl = Settings.Default.ColSetting3;
            }

            // DefPixel is stored unsigned and is cast to int for display.
            int tval = (int)Settings.Default.DefPixel;
            if (_nOpt == 1) {
                tval = Settings.Default.DefGray;
            }
            textBox1.Text = tval.ToString();


            int nCol = 0;
            int nRow = 0;
            // Entries are read in pairs; with an odd count the last one is ignored, so 5 entries
            // give 2 rows.
            while (nCol < MySavedColl.Count-1) {
                string strv1 = MySavedColl[nCol];
                nCol++;
                string strv2 = MySavedColl[nCol];
                nCol++;

                dataGridView2.Rows.Add();
                // Setting a cell value raises CellValueChanged, so ParseCell checks each restored
                // cell as well.
                dataGridView2.Rows[nRow].Cells[0].Value = strv1;
                dataGridView2.Rows[nRow].Cells[1].Value = strv2;
                nRow++;
            }//while
        }

        /// <summary>
        /// The row and column of the edited cell are passed on; a header cell gives -1, which
        /// ParseCell ignores.
        /// </summary>
        private void dataGridView2_CellValueChanged(Object sender, DataGridViewCellEventArgs e)
        {
            int ncol = e.ColumnIndex;
            int nrow = e.RowIndex;

            ParseCell(ncol, nrow);
        }

        private void ParseCell(int ncol, int nrow)
        {
            // The range pattern takes digits with an optional '-' and more digits, so "10-20",
            // "10-" and "-5" pass. The value pattern takes digits only.
            string strFilter  = "^([0-9]+)$";
            string strFilter2 = "^([0-9]*)(-[0-9]*)?$";
            bool bTmp   = false;
            if (nrow>=0 && ncol >= 0) { 
                string strTmp2 = (string)dataGridView2[ncol, nrow].Value;

                // An emptied cell leaves bTmp false, so clearing a cell also shows the warning.
                if (string.IsNullOrEmpty(strTmp2) == false) { 
                    if (ncol == 0) {
                        if(Regex.IsMatch(strTmp2,  strFilter2)){
                            bTmp = true;
                        }
                    }
                    else if (ncol == 1) { //gray-level, pixel
                        if(Regex.IsMatch(strTmp2,  strFilter)){
                            bTmp = true;
                            int nTmp = 0;
                            if (Int32.TryParse(strTmp2, out nTmp)) {
                                // A value of 0 is rejected; in gray-level mode so is anything
                                // above 255, so "300" passes in pixel mode and fails in gray-level
                                // mode.
                                if (nTmp <= 0) {
                                    bTmp = false;
                                }
                                else if(_nOpt == 1){
                                    if(nTmp > 255) {
                                        bTmp = false; 
                                    }
                                }
                            }
                        }
                    }
                }

                // The warning only selects the current row and its range cell; the value stays in
                // the cell for the OK path to check again.
                if (bTmp == false) {
                    MessageBox.Show("Invalid input"); 
                    DataGridViewRow myrow = dataGridView2.CurrentRow;
                    myrow.Selected = true;
                    myrow.Cells[0].Selected = true;
                }	
            }
        }

        private void textBox1_TextChanged(Object sender, EventArgs e)
        {
        }
    }	
}
