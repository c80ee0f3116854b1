/*
 * Menu command that, after the user confirms in a WindowAsk dialog, runs Gf.GarbageColletion and
 * redisplays all windows; it is enabled only when the job has at least one layer.
 */
using WeldeNor;

namespace WeldeNorHelper.Command
{
    public class ClearUnusedAttributesCommand : RelayCommand
    {
        public ClearUnusedAttributesCommand() : base(param => ExecuteAction(param), param => CanExecuteAction(param))
        {
            MenuHeader = "Clear Attributes";
            MenuToolTip = "Clear Unused Attributes";
        }

        private static bool CanExecuteAction(object o)
        {
            ELayerGroup lg = LayerGroupTokenBuilder.AllLayersGroup();
            return lg.Count > 0;
        }

        private static void ExecuteAction(object o)
        {
            WindowAsk wa = new WindowAsk();
            wa.Question = "Please confirm to remove attributes for for the job";
            // Closing or cancelling the dialog does nothing and skips the redisplay.
            if (wa.ShowDialog() == true)
            {
                Gf.GarbageColletion();
                Gf.RedisplayAllWindows();
            }
        }
    }
}
