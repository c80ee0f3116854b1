/*
 * Menu command that marks every pad lacking attributes on the layers of the NewLayerGroupEditable
 * group, with no picker, and reports how many it marked.
 */
using WeldeNor;
using System.Windows;

namespace WeldeNorHelper.Command
{
    public class SearchNoAttributeCommand : RelayCommand
    {
        public SearchNoAttributeCommand() : base(param => ExecuteAction(param), param => CanExecuteAction(param))
        {
            MenuHeader = "Select No Attribute Pads";
            MenuToolTip = "Select No Attrbibutes Pads";
        }

        private static bool CanExecuteAction(object o)
        {
            ELayerGroup lgs = LayerGroupTokenBuilder.NewLayerGroupEditable();

            return lgs.Count > 0;
        }

        private static void ExecuteAction(object o)
        {
            ELayerGroup lgs = LayerGroupTokenBuilder.NewLayerGroupEditable();
            int counter = 0;

            // Find Pads without Attributes and select them.
            if (lgs.Count > 0)
            {
                foreach (EDatalayer l in GCExtensions.GetLayerGroupEnumerator(lgs))
                {
                    foreach (Pad p in GCExtensions.GetPads(l))
                    {
                        if (!p.PadHasAttributes)
                        {
                            // Pads with attributes keep their current mark; only attribute-less
                            // pads are set, so the count covers pads marked by this run, e.g. two
                            // layers with 3 and 4 such pads report 7.
                            p.IsMarked = true;
                            counter++;
                        }
                    }
                }
            }

            Gf.RedisplayAllWindows();
            MessageBox.Show(string.Format("Pads Found w/o Attributes: {0}", counter));
        }
    }
}
