using System.Windows;

namespace WeldeNorHelper.View
{
    public partial class ViewPartSetReference : Window
    {
        public ViewPartSetReference()
        {
            InitializeComponent();
        }

        private void btnOK_Click(object sender, RoutedEventArgs e)
        {
            // Marks the click handled so the routed event stops bubbling before HandleSetDatum
            // runs.
            e.Handled = true;
            HandleSetDatum();
        }

        private void HandleSetDatum()
        {
        }

    }
}
