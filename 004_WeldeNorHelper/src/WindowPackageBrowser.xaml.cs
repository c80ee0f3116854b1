/*
 * Lists the job's packages in a grid when Load is pressed. It takes them from a Packages instance
 * created with the window and shows their count in a status label.
 */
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
            var packages = pkgLst.GetPackages();
            this.dgPkgList.ItemsSource = packages;
            // For example, twelve packages show "12 packages". Each press builds a new list.
            this.lblStatus.Content = $"{packages.Count} packages";
        }
    }
}
