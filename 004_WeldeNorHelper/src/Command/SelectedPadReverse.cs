/*
 * Menu command that inverts the pad selection on editable layers the user picks, via
 * GCExtensions.ReverseMarkedPad.
 */
using WeldeNor;

namespace WeldeNorHelper.Command
{
    public class SelectedPadReverse : RelayCommand
    {
        public SelectedPadReverse() : base(param => ExecuteAction(param), param => CanRunAction(param))
        {
            MenuHeader = "Reverse Pad Selection";
            MenuToolTip = "Reverse Selection Of Pads on editable layers.";
        }

        private static bool CanRunAction(object o)
        {
            // Enabled only while at least one part or pad is marked.
            return Gf.GCBNumMarkedPartsAndPads > 0;
        }

        private static void ExecuteAction(object o)
        {
            // The group is built from the EDITABLE token joined with ToStringAND, and the
            // redisplay runs only after a confirmed pick.
            ELayerGroup lg = new ELayerGroup(new LayerGroupTokenBuilder(LayerGroupToken.EDITABLE).ToStringAND());
            if (lg.SetFromUserLayerPickDialog("Select Layers To Reverse Pads Selection"))
            {
                GCExtensions.ReverseMarkedPad(lg);
                Gf.RedisplayAllWindows();
            }
        }
    }
}
