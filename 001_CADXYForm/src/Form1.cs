using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace CADXYForm
{
    /// <summary>
    /// Previews a CAD-XY placement file and lets the user say how to read it: delimited fields or
    /// fixed columns, the delimiter, the header lines, which field holds each value, the unit,
    /// scale and rotation sense (the converter settings named in CadXYLib: IS_FIELD_DELIMITED,
    /// FIELD_DELIMITER, NUM_HEADER_LINES, *_FIELD_OR_COLUMN, *_COLUMN_WIDTH, UNITS, SCALE_FACTOR,
    /// ROTATION_TYPE). On OK, _sR holds one string per placement,
    /// "ref|x|y|part id|package id|rotation|side|feeder", the values as read (scale not applied).
    /// </summary>
    public partial class Form1 : Form
    {
        public string[] _sR = new string[0]; // placement rows, set on OK
        public string _filepath = "";        // the CAD-XY file; the caller sets it before ShowDialog
        public int _importTag;               // rotation sense of the file (ROTATION_TYPE; a guess, no caller shows it): 0 counterclockwise, 1 clockwise
        public int _nUnit;                   // 0 inch, 1 mm, 2 mil, 3 micron (the host's unit order)
        public double _dScale = 1.0;         // factor for the coordinates

        /// <summary>The values of a placement, in XYRows order: the rows of the field grid.</summary>
        public static readonly string[] FieldNames = { "Ref des", "X", "Y", "Part ID", "Package ID", "Rotation", "Side", "Feeder" };
        static readonly char[] Delimiters = { ' ', ',', '\t', ';' }; // in cbDelim order

        string[] _lines = new string[0];
        BindingList<CadRows> _raw = new BindingList<CadRows>();
        BindingList<XYRows> _rows = new BindingList<XYRows>();
        bool _loading = true;

        public Form1()
        {
            InitializeComponent();
            for (int i = 0; i < FieldNames.Length; i++)
                dgvFields.Rows.Add(FieldNames[i], (i + 1).ToString(), "");
            cbDelim.SelectedIndex = 0;
            cbUnit.SelectedIndex = 0;
            cbRot.SelectedIndex = 0;
            dgvRaw.DataSource = _raw;
            dgvXY.DataSource = _rows;
            _loading = false;
        }

        private void Form1_Load(object sender, EventArgs e)
        {
            for (int i = 0; i < dgvXY.Columns.Count; i++)
                dgvXY.Columns[i].HeaderText = i < FieldNames.Length ? FieldNames[i] : "Line";
            if (_filepath.Length > 0)
                LoadFile(_filepath);
        }

        /// <summary>Reads the file, lists its lines and guesses its delimiter.</summary>
        void LoadFile(string path)
        {
            try
            {
                _lines = File.ReadAllLines(path);
            }
            catch (Exception ex)
            {
                MessageBox.Show(this, ex.Message, Text);
                return;
            }
            _filepath = path;
            _raw.Clear();
            foreach (string s in _lines)
                _raw.Add(new CadRows(s));
            _loading = true;
            cbDelim.SelectedIndex = GuessDelimiter(_lines);
            _loading = false;
            Reparse();
        }

        /// <summary>
        /// The cbDelim index of the delimiter of a file: comma, tab or semicolon (in that order)
        /// when more than half of its non-blank lines hold it, else space. A title or heading line
        /// alone does not decide it.
        /// </summary>
        public static int GuessDelimiter(string[] lines)
        {
            string[] text = lines.Where(s => s.Trim().Length > 0).ToArray();
            for (int i = 1; i < Delimiters.Length; i++)
                if (text.Count(s => s.IndexOf(Delimiters[i]) >= 0) * 2 > text.Length)
                    return i;
            return 0;
        }

        /// <summary>
        /// Splits a line at the delimiter outside double quotes; the quotes go and each field is
        /// trimmed. A space delimiter takes any run of spaces and tabs as one break and so gives no
        /// empty fields; any other delimiter keeps them ("a,,b" has three fields).
        /// </summary>
        public static string[] SplitFields(string line, char delimiter)
        {
            List<string> fields = new List<string>();
            StringBuilder sb = new StringBuilder();
            bool quoted = false, white = delimiter == ' ';
            for (int i = 0; i <= line.Length; i++)
            {
                char ch = i < line.Length ? line[i] : delimiter;
                if (ch == '"' && i < line.Length)
                    quoted = !quoted;
                else if (i == line.Length || !quoted && (white ? ch == ' ' || ch == '\t' : ch == delimiter))
                {
                    string s = sb.ToString().Trim();
                    if (!white || s.Length > 0)
                        fields.Add(s);
                    sb.Clear();
                }
                else
                    sb.Append(ch);
            }
            return fields.ToArray();
        }

        /// <summary>
        /// The values of one line in XYRows order. Delimited: cols are 1-based field numbers.
        /// Fixed: cols are 1-based start characters and widths the lengths. 0, or a field the line
        /// does not reach, gives "".
        /// </summary>
        public static string[] GetFields(string line, bool delimited, char delimiter, int[] cols, int[] widths)
        {
            string[] f = delimited ? SplitFields(line, delimiter) : null;
            string[] v = new string[cols.Length];
            for (int i = 0; i < cols.Length; i++)
            {
                int c = cols[i] - 1;
                if (delimited)
                    v[i] = c >= 0 && c < f.Length ? f[c] : "";
                else
                    v[i] = c >= 0 && c < line.Length ? line.Substring(c, Math.Max(0, Math.Min(widths[i], line.Length - c))).Trim() : "";
            }
            return v;
        }

        /// <summary>
        /// A line is a placement when its X and Y are numbers; others (titles, column headings,
        /// totals) are left out.
        /// </summary>
        public static bool IsPlacement(string[] v)
        {
            double d;
            return double.TryParse(v[1], NumberStyles.Float, CultureInfo.InvariantCulture, out d)
                && double.TryParse(v[2], NumberStyles.Float, CultureInfo.InvariantCulture, out d);
        }

        /// <summary>Reads the placements from the file lines with the settings shown.</summary>
        void Reparse()
        {
            if (_loading)
                return;
            int[] cols = new int[FieldNames.Length], widths = new int[FieldNames.Length];
            for (int i = 0; i < cols.Length; i++)
            {
                int.TryParse(Convert.ToString(dgvFields.Rows[i].Cells[1].Value), out cols[i]);
                int.TryParse(Convert.ToString(dgvFields.Rows[i].Cells[2].Value), out widths[i]);
            }
            _rows.RaiseListChangedEvents = false;
            _rows.Clear();
            for (int n = (int)nudHeader.Value; n < _lines.Length; n++)
            {
                string[] v = GetFields(_lines[n], rbDelimited.Checked, Delimiters[cbDelim.SelectedIndex], cols, widths);
                if (IsPlacement(v))
                    _rows.Add(new XYRows(v[0], v[1], v[2], v[3], v[4], v[5], v[6], v[7], n + 1));
            }
            _rows.RaiseListChangedEvents = true;
            _rows.ResetBindings();
            lbCount.Text = _rows.Count + " placements";
        }

        private void options_Changed(object sender, EventArgs e)
        {
            cbDelim.Enabled = rbDelimited.Checked;
            colWidth.ReadOnly = rbDelimited.Checked;
            Reparse();
        }

        private void btFile_Click(object sender, EventArgs e)
        {
            using (OpenFileDialog dlg = new OpenFileDialog())
            {
                dlg.Title = "Open CAD-XY File";
                if (dlg.ShowDialog(this) == DialogResult.OK)
                {
                    LoadFile(dlg.FileName);
                    Text = "Import CAD-XY File: " + _filepath;
                }
            }
        }

        private void btOK_Click(object sender, EventArgs e)
        {
            double scale;
            if (!double.TryParse(tbScale.Text, NumberStyles.Float, CultureInfo.InvariantCulture, out scale) || scale <= 0)
            {
                MessageBox.Show(this, "Enter a scale factor greater than 0.", Text);
                return;
            }
            dgvFields.EndEdit();
            Reparse();
            _sR = _rows.Select(r => string.Join("|", r.sRef, r.sX, r.sY, r.sPartID, r.sPkgID, r.sRot, r.sSide, r.sFed)).ToArray();
            _nUnit = cbUnit.SelectedIndex;
            _dScale = scale;
            _importTag = cbRot.SelectedIndex;
            DialogResult = DialogResult.OK;
        }
    }
}
