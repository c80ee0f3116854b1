/*
 * Menu command that opens the WindowSearch window with Show, so it is modeless and this method
 * returns at once.
 */
using WeldeNor;
using WeldeNorHelper.View;

namespace WeldeNorHelper.Command
{
    public class SearchCommand : RelayCommand
    {
        public SearchCommand() : base(param => ExecuteAction(param), param => CanExecuteAction(param))
        {
            MenuHeader = "Search";
            MenuToolTip = "Search Attributes, NetName, Parts";
        }

        private static bool CanExecuteAction(object o)
        {
            ELayerGroup lgs = LayerGroupTokenBuilder.NewLayerGroupEditable();

            // Enabled only when the group from NewLayerGroupEditable holds at least one layer.
            return lgs.Count > 0;
        }

        private static void ExecuteAction(object o)
        {
            WindowSearch ws = new WindowSearch();
            ws.Show();
        }
    }
}
