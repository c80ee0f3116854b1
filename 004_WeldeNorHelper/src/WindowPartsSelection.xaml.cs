/*
 * Lists the parts chosen by a set of check boxes through a GCPartViewModel whose PartItems is
 * bound to lvParts. The view model is created only after the content renders, so LoadParts does
 * nothing before then. Refresh reapplies the filter, and selecting a row passes that part to the
 * view model.
 */
using WeldeNorHelper.Viewmodel;
using System;
using System.Linq;
using WeldeNor;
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
            // Makes the host's main window the owner of this window's handle.
            WPFUtility.SetWindowParentAsGC(this);
        }

        private void Window_ContentRendered(object sender, EventArgs e)
        {
            this.gcpartVM = new GCPartViewModel();
            this.lvParts.ItemsSource = this.gcpartVM.PartItems;
            LoadParts();
        }

        /// <summary>
        /// Loads the parts the checked boxes ask for (all when none is checked): no refdes, no part
        /// number, no machine (feeder) information, refdes used more than once.
        /// </summary>
        private void LoadParts()
        {
            if (this.gcpartVM == null)
                return;
            var refdesCount = new System.Collections.Generic.Dictionary<string, int>();
            // Counting duplicates needs every part loaded first; the second LoadParts then applies
            // the filter.
            if (cbDuplicateRefDes.IsChecked == true)
            {
                this.gcpartVM.LoadParts(null);
                foreach (var g in this.gcpartVM.PartItems.GroupBy(p => p.Refdes))
                    refdesCount[g.Key] = g.Count();
            }
            // Each checked box adds one AND condition, and an unchecked box passes every part. For
            // example, with only the duplicate box checked, the parts R1, R1 and C2 count R1 as 2
            // and C2 as 1, so just the two R1 rows remain.
            this.gcpartVM.LoadParts(p =>
                (cbNoRefDes.IsChecked != true || string.IsNullOrWhiteSpace(p.RefDes)) &&
                (cbNoPartNum.IsChecked != true || string.IsNullOrWhiteSpace(p.PartNumber)) &&
                (cbNoMCInfo.IsChecked != true || p.Feeder == 0) &&
                (cbDuplicateRefDes.IsChecked != true || (refdesCount.TryGetValue(p.RefDes, out int n) && n > 1)));
        }

        private void btnRefresh_Click(object sender, RoutedEventArgs e)
        {
            LoadParts();
        }

        private void lvParts_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // Only items that are GCPart objects are forwarded; a cleared selection is ignored.
            if (this.lvParts.SelectedItem is GCPart part)
                this.gcpartVM.ListSelectionChanged(part);
        }
    }
}
