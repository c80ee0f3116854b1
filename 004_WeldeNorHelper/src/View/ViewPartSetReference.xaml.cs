/*
 * Shows which parts on the editable side-1 BOM layers are datums and, on OK, makes the marked
 * parts of the first such layer datums. The window builds the status text from the view model when
 * it opens. HandleSetDatum checks the view model again before changing parts, and leaves the
 * dialog open with the reason if the check fails.
 */
using System.Linq;
using System.Text;
using System.Windows;
using WeldeNor;
using WeldeNorHelper.Viewmodel;

namespace WeldeNorHelper.View
{
    public partial class ViewPartSetReference : Window
    {
        private readonly ViewModelSetReference vm;

        public ViewPartSetReference()
        {
            InitializeComponent();
            // The view model uses the same side-1 AND editable-BOM layer group that HandleSetDatum
            // enumerates, so the message and the edit refer to the same layers.
            vm = new ViewModelSetReference(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.TokSide1, LayerGroupToken.TokEditableBOM));
            tbMsg.Text = vm.IsValid
                ? "Datums: " + string.Join(", ", vm.GetDatums().Select(p => p.Refdes)) + "\nOK makes the marked part the datum."
                : "No PartLayer Editable or present!";
        }

        private void btnCANCEL_Click(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
            DialogResult = false;
        }

        private void btnOK_Click(object sender, RoutedEventArgs e)
        {
            e.Handled = true;
            HandleSetDatum();
        }

        /// <summary>
        /// When no datum is marked (CanRun), the marked parts of the first editable BOM layer become
        /// the datum and the dialog closes; otherwise the reason is shown.
        /// </summary>
        private void HandleSetDatum()
        {
            var sbErr = new StringBuilder();
            // IsValid is tested first, so CanRun runs only on a valid view model, and sbErr
            // collects the reason CanRun gives for refusing.
            if (!vm.IsValid || !vm.CanRun(sbErr))
            {
                tbMsg.Text = vm.IsValid ? sbErr.ToString() : "No PartLayer Editable or present!";
                Gf.RedisplayAllWindows();
                return;
            }
            // Take(1) limits the change to the first layer the group yields. With two layers each
            // holding a marked part, only the first layer's part becomes a datum.
            foreach (var dlyr in GCExtensions.GetBOMLayersOnly(LayerGroupTokenBuilder.NewLayerGroupAND(LayerGroupToken.TokSide1, LayerGroupToken.TokEditableBOM)).GetLayerGroupEnumerator().Take(1))
                foreach (var p in GCExtensions.GetParts(dlyr, pt => pt.IsMarked).AsGCPartLIst())
                    p.IsDatum = true;
            Gf.RedisplayAllWindows();
            // Setting DialogResult closes the window, so ShowDialog returns true; the failure path
            // above leaves it open.
            DialogResult = true;
        }

    }
}
