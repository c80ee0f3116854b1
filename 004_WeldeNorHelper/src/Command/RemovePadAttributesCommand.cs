/*
 * Menu command that deletes the point attributes of each pad that has attributes, on every layer
 * the user picks.
 */
using WeldeNor;

namespace WeldeNorHelper.Command
{
    public class RemovePadAttributesCommand : RelayCommand
    {
        public RemovePadAttributesCommand() : base(param => ExecuteAction(param), param => CanExecuteAction(param))
        {
            MenuHeader = "Remove Selected Pad Atrrib";
            MenuToolTip = "Remove Selected Pad Attributes";
        }

        private static bool CanExecuteAction(object o)
        {
            ELayerGroup lg = LayerGroupTokenBuilder.AllLayersGroup();
            return lg.Count > 0;
        }

        private static void ExecuteAction(object o)
        {
            ELayerGroup lgs = LayerGroupTokenBuilder.NewLayerGroupEditable();
            if (lgs.SetFromUserLayerPickDialog("Select Layers To Remove Attributes"))
            {
                // The count check skips the loops when the pick is confirmed but empty.
                if (lgs.Count > 0)
                {
                    foreach (EDatalayer l in GCExtensions.GetLayerGroupEnumerator(lgs))
                    {
                        // GetPads is called with true here; pads without attributes are left
                        // untouched, and no redisplay follows the deletions.
                        foreach (Pad p in GCExtensions.GetPads(l, true))
                        {
                            if (p.PadHasAttributes)
                                p.DelPointAttributes();
                        }
                    }
                }
            }
        }
    }
}
