using System.Windows;

namespace WeldeNorHelper.Utilities
{
    /// <summary>
    /// Interaction logic for WindowManagedSelect.xaml
    /// </summary>
    public partial class WindowManagedSelect : Window
    {
        /// <summary>
        /// Adds no logic beyond building the XAML layout.
        /// </summary>
        public WindowManagedSelect()
        {
            InitializeComponent();
        }
    }
}
