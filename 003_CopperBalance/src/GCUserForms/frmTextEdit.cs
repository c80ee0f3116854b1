using System;
using System.Linq;
using System.Windows.Forms;

namespace CopperBalance.GCUserForms
{
    /// <summary>
    /// Edits a text given as lines. The caller splits its text on '\n', so a line may still end in
    /// '\r'; GetText gives the lines back joined by '\n'.
    /// </summary>
    public partial class frmTextEdit : Form
    {
        public frmTextEdit()
        {
            InitializeComponent();
        }

        public void SetText(string[] lines)
        {
            tbText.Lines = lines.Select(l => l.TrimEnd('\r')).ToArray();
        }

        public object GetText()
        {
            return string.Join("\n", tbText.Lines);
        }
    }
}
