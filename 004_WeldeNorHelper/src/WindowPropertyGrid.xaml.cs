/*
 * Edits an arbitrary object in a Windows Forms PropertyGrid hosted inside WPF, and returns true
 * from Save and false from Cancel or any other close. One grid instance lives for the window's
 * lifetime. DataContext is the window itself, so XAML can bind to MyWindowsFormsHost.
 */
using PluginLib;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Interop;
using System.Windows.Forms.Integration;
using System.Windows.Forms;

namespace WeldeNorHelper
{
    public partial class WindowPropertyGrid : Window
    {
        private object _propertyObject = null;
        private PropertyGrid myWinformsControl = new PropertyGrid();

        public WindowPropertyGrid(Window owner, object ObjectProperty)
        {
            InitializeComponent();
            // The owner is taken only when it is currently active; otherwise the window stays
            // unowned.
            if (owner != null && owner.IsActive)
                this.Owner = owner;
            if (ObjectProperty != null)
                this.PropertyObject = ObjectProperty;

            this.DataContext = this;
        }

        private void btnSave_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = true;
        }

        private void btnCancel_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }

        private void Window_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Closing from the title bar leaves DialogResult null; setting false makes ShowDialog
            // report a cancel.
            if (this.DialogResult is null)
                this.DialogResult = false;
        }

        public object PropertyObject
        {
            get { return _propertyObject; }
            set
            {
                _propertyObject = value;
                // A null value is stored, but the grid keeps showing the previous object.
                if (_propertyObject != null)
                {
                    myWinformsControl.SelectedObject = _propertyObject;
                }
            }
        }

        public WindowsFormsHost MyWindowsFormsHost
        {
            get
            {
                // Each read builds a new host around the same grid control.
                WindowsFormsHost hostControl = new WindowsFormsHost
                {
                    Child = myWinformsControl
                };

                return hostControl;
            }
        }
    }

}
