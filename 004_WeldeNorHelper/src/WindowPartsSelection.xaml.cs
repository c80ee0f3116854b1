using WeldeNorHelper.Viewmodel;
using System;
using System.Windows;
using System.Windows.Controls;

namespace WeldeNorHelper
{
    /// <summary>
    /// Interaction logic for WindowPartsSelection.xaml
    /// </summary>
    public partial class WindowPartsSelection : Window
    {
        GCPartViewModel gcpartVM;
        public WindowPartsSelection()
        {
            this.InitializeComponent();
            // Sets the owner to the host main window before the window is shown.
            WPFUtility.SetWindowParentAsGC(this);
        }

        private void Window_ContentRendered(object sender, EventArgs e)
        {
            // Created after first render, so the view model is null until the content appears.
            this.gcpartVM = new GCPartViewModel();
        }
    }
}
