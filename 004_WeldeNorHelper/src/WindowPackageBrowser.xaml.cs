using WeldeNor;
using System.Security.Permissions;
using System.Text;
using System.Windows;
using System.Windows.Controls;

namespace WeldeNorHelper
{
    /// <summary>
    /// Interaction logic for WindowPackageBrowser.xaml
    /// </summary>
    public partial class WindowPackageBrowser : Window
    {
        private Packages pkgLst = new Packages();

        public WindowPackageBrowser()
        {
            InitializeComponent();
        }
        private void BtnLoad_Click(object sender, RoutedEventArgs e)
        {
            LoadPackages();
        }

        private void LoadPackages()
        {
            StringBuilder sb = new StringBuilder();
            // Copies one header per line, so a single Name column gives "Name" plus a line break.
            foreach (var column in this.dgPkgList.Columns)
                sb.AppendLine(column.Header.ToString());
            // Clipboard access can throw if another process holds the clipboard.
            Clipboard.SetText(sb.ToString());
        }
    }
}
