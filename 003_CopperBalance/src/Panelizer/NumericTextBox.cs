using System;
using System.ComponentModel;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace CopperBalance.Panelizer
{
    /// <summary>
    /// A TextBox for a number: a key that would make the text stop matching Format (a regular
    /// expression, one "(\d?)" per decimal) is refused, and so is '-' unless HasNegatives.
    /// DecimalText is the value as a decimal.
    /// </summary>
    public class NumericTextBox : TextBox
    {
        private int _nDecimals = 2;
        private string _sFormat = @"^(\-?)(\d*)(\.?)(\d?)(\d?)$";

        [DefaultValue(2)]
        public int DecimalNumbers
        {
            get { return _nDecimals; }
            set { _nDecimals = Math.Max(0, value); }
        }

        public string Format
        {
            get { return _sFormat; }
            set { _sFormat = string.IsNullOrEmpty(value) ? @"^(\-?)(\d*)(\.?)(\d*)$" : value; }
        }

        [DefaultValue(false)]
        public bool HasNegatives { get; set; }

        /// <summary>The text as a number (0 when it is not one); setting it writes the value.</summary>
        public decimal DecimalText
        {
            get
            {
                decimal d;
                decimal.TryParse(Text.Replace(',', '.'), NumberStyles.Any, CultureInfo.InvariantCulture, out d);
                return d;
            }
            set { Text = Math.Round(value, _nDecimals).ToString(CultureInfo.InvariantCulture); }
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled || char.IsControl(e.KeyChar))
                return;
            char c = e.KeyChar == ',' ? '.' : e.KeyChar;
            if (c == '-' && !HasNegatives)
            {
                e.Handled = true;
                return;
            }
            string sNew = Text.Substring(0, SelectionStart) + c + Text.Substring(SelectionStart + SelectionLength);
            if (!Regex.IsMatch(sNew, _sFormat))
                e.Handled = true;
        }
    }
}
