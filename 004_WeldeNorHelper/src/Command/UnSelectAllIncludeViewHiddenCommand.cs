/*
 * Menu command that clears all marked data on layers picked from the visible-layer group, and is
 * enabled only while at least one layer is marked.
 */
using WeldeNor;

namespace WeldeNorHelper.Command
{
    public class UnSelectAllIncludeViewHiddenCommand : RelayCommand
    {
        public UnSelectAllIncludeViewHiddenCommand() : base(param => ExecuteAction(param), param => CanRunAction(param))
        {
            MenuHeader = "UnselectAll Data";
            MenuToolTip = "UnselectAll Data On Selected Layers Includes Hidden or View layers";
        }

        private static bool CanRunAction(object o)
        {
            return Gf.GCBNumMarkedLayers > 0;
        }

        private static void ExecuteAction(object o)
        {
            ELayerGroup lgs = LayerGroupTokenBuilder.NewLayerGroupVisible();

            if (lgs.SetFromUserLayerPickDialog("Select Layers to Process") && lgs.Count > 0)
            {
                foreach (EDatalayer ed in GCExtensions.GetLayerGroupEnumerator(lgs))
                {
                    // Layers without marked data are skipped, so UnmarkAll runs only where there
                    // is something to clear; a cancelled or empty pick also skips the redisplay.
                    if (ed.HasMarkedData)
                        GCExtensions.UnmarkAll(ed);
                }
                Gf.RedisplayAllWindows();
            }
        }
    }
}
