using System.Windows.Forms;

namespace WindowsFormsDemo
{
    /// <summary>
    /// What the plug-ins' menu command (Run) opens: their real work is reached through their other
    /// methods, which the host calls by name, so this form only says which plug-ins these are.
    /// </summary>
    public partial class WindowsFormsDemoForm : Form
    {
        public WindowsFormsDemoForm()
        {
            InitializeComponent();
        }
    }
}
