/*
 * Menu command that asks for exactly one component outline layer and then exactly one reference
 * designator layer, and passes both single-layer groups to
 * ComponentOutline.CreateRefdesCommentonPadOutlineLayer. The picks happen in order, and the second
 * picker opens only after the first returns exactly one layer.
 */
using WeldeNor;
using WeldeNorHelper.Utilities;
using System.Windows;

namespace WeldeNorHelper.Command
{
    // Creates reference designator comments on a pad outline layer, taken from a reference designator layer.
    public class CreateRefDesComment : RelayCommand
    {
        public CreateRefDesComment() : base(param => ExecuteAction(param), param => CanExecuteAction(param))
        {
            MenuHeader = "Create Pad Refdes Attrib";
            MenuToolTip = "Create Component Outline Pad Reference Designator Layer";
        }

        public static bool CanExecuteAction(object parameter)
        {
            // Always enabled; no layer check is made here.
            return true;
        }

        public static void ExecuteAction(object parameter)
        {
            CreateReferenceDesComment();
        }

        private static void CreateReferenceDesComment()
        {
            ELayerGroup compOutLG = LayerGroupTokenBuilder.NewLayerGroupEditable();
            ELayerGroup refDesLG = LayerGroupTokenBuilder.NewLayerGroupEditable();
         
            if (compOutLG.SetFromUserLayerPickDialog("Select 1 Component Outline Layer"))
            {
                // A first pick of zero or several layers shows a message and ends; cancelling
                // either picker ends silently with no message and nothing created.
                if (compOutLG.Count == 1)
                {
                    if (refDesLG.SetFromUserLayerPickDialog("Select a Refdes Reference Layer"))
                    {
                        if (refDesLG.Count == 1)
                        {
                            ComponentOutline.CreateRefdesCommentonPadOutlineLayer(compOutLG, refDesLG);
                        }
                        else
                            MessageBox.Show("Select only 1 Reference Refdes Data Layer");

                    }
                }
                else
                    MessageBox.Show("Select only 1 Pad Data layer");
            }

        }
    }
}
