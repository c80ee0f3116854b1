using System.Windows.Forms;

namespace WeldeNorHelper.Winforms
{
    /// <summary>
    /// The Layer Switcher tool window: a WinForms form (what the host's floating dialog shows, see
    /// WPFUtility.OpenLayerSwitcherToolWindow) holding the WPF LayerSwitcherControl.
    /// </summary>
    public partial class FormLayerSwitcher : Form
    {
        public FormLayerSwitcher()
        {
            InitializeComponent();
        }
    }
}
