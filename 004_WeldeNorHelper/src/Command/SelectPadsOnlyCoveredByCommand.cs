/*
 * Menu command that marks the pads of chosen source layers by whether data on chosen covering
 * layers touches them. The user picks source layers, which must be editable and hold no BOM or
 * drill/rout layer, then covering layers, and each source pad's mark is overwritten by the touch
 * test. An optional bool command parameter sets the flag passed to GetPads, and the windows are
 * redisplayed on every path.
 */
using WeldeNor;
using System.Windows;

namespace WeldeNorHelper.Command
{
    public class SelectPadsOnlyCoveredByCommand : RelayCommand
    {
        public SelectPadsOnlyCoveredByCommand() : base(param => ExecuteAction(param), param => CanRunAction(param))
        {
            MenuHeader = "Select Pads Only Covered By";
            MenuToolTip = "Select Only The Pads That is Covered by";
        }

        private static bool CanRunAction(object o)
        {
            ELayerGroup lg = LayerGroupTokenBuilder.NewLayerGroupEditable();
            return lg.Count > 0;
        }

        private static void ExecuteAction(object o)
        {
            bool checkPadSize = true;

            // A null or non-bool parameter keeps the default true.
            if (o != null)
            {
                if (o is bool)
                {
                    checkPadSize = (bool)o;
                }
            }

            ELayerGroup lgSource = LayerGroupTokenBuilder.NewLayerGroupEditable();
            ELayerGroup lgCoveringSymbol = new ELayerGroup();

            // Traces on the source group are unmarked before the picker opens, so this happens
            // even if the user then cancels.
            GCExtensions.UnmarkTraces(lgSource);
            if (lgSource.SetFromUserLayerPickDialog("Select SourceLayer"))
                if (GCExtensions.HasOnlyEditableLayers(lgSource))
                {
                    bool HasBOM = GCExtensions.HasBOMLayer(lgSource);
                    bool HasDrill = GCExtensions.HasDrillRoutLayer(lgSource);
                    bool HasOther = HasBOM || HasDrill;

                    // Any BOM or drill/rout layer among the sources stops the command with a
                    // message before the covering picker opens.
                    if (!HasOther)
                    {
                        if (lgCoveringSymbol.SetFromUserLayerPickDialog("Select Layer Covering"))
                        {
                            bool HasSourceBOM = GCExtensions.HasBOMLayer(lgCoveringSymbol);
                            bool HasSourceDrill = GCExtensions.HasDrillRoutLayer(lgCoveringSymbol);
                            bool HasSourceSymbol = GCExtensions.HasAperLayer(lgCoveringSymbol);

                            if (lgCoveringSymbol.Count > 0)
                            {
                                foreach (PadInfo pI in GCExtensions.GetPads(lgSource, checkPadSize))
                                {
                                    Pad p = pI.GetPad();
                                    // A pad is marked when at least one item from the covering
                                    // layers touches it, with 0 as the distance, and unmarked
                                    // otherwise, so earlier marks are replaced: of three pads
                                    // where two are touched, those two end marked and the third
                                    // unmarked.
                                    if (p.GetPadCoveredByThisTouching(lgCoveringSymbol, 0d, false).Count > 0)
                                        p.IsMarked = true;
                                    else
                                        p.IsMarked = false;
                                }
                            }
                            else
                            {
                                MessageBox.Show("No Selected CoveredBy Layer", "Layer Selection Error", MessageBoxButton.OK, MessageBoxImage.Hand);
                            }
                        }
                    }
                    else
                    {
                        MessageBox.Show("Select Only Pad Layer as Source Layers", "Layer Selection Error", MessageBoxButton.OK, MessageBoxImage.Hand);
                    }
                }
                else
                {
                    MessageBox.Show("Select Only Editable Layers", "Layer Selection Error", MessageBoxButton.OK, MessageBoxImage.Hand);
                }
            Gf.RedisplayAllWindows();
        }
    }
}
