/*
 * A tool window with two target slots, lg1 and lg2, each an ELayerGroup. A Browse button fills its
 * slot from a layer-pick dialog and keeps the pick only when exactly one layer was chosen. A
 * CopyTo button checks its slot and a Side1 layer group, calls the Gf buffer copy, insert and
 * unmark steps with the slot's text as the target, and may rebuild the slot afterwards.
 * UpdatelgText mirrors both slots into their text boxes.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using WeldeNor;
using WeldeNorHelper.Utilities;

namespace WeldeNorHelper.Utilities
{
    /// <summary>
    /// Interaction logic for WindowMultiCopy.xaml
    /// </summary>
    public partial class WindowMultiCopy : Window
    {
        ELayerGroup lg1;
        ELayerGroup lg2;
        string lgCopyPrompt = "Select Layer to Copy To";
        public WindowMultiCopy(Window parent)
        {
            WPFUtility.SetWindowParentAsGC(this);
            InitializeComponent();
        }
        
        private void Button_DragOver(object sender, System.Windows.DragEventArgs e)
        {
            
        }

        private void BtnClose_Click(object sender, RoutedEventArgs e)
        {
            this.Close();
        }

        private void BtnBrowse1_Click(object sender, RoutedEventArgs e)
        {
            lg1 = new ELayerGroup();
            // The ref lets SetLayerGroup replace the field itself, not just a local copy.
            SetLayerGroup(ref lg1, tbLg1);
        }
        private void BtnBrowse2_Click(object sender, RoutedEventArgs e)
        {
            lg2 = new ELayerGroup();
            SetLayerGroup(ref lg2, tbLg2);
        }

        private void SetLayerGroup(ref ELayerGroup lg, TextBox tb)
        {
            lg.SetFromUserLayerPickDialog(lgCopyPrompt);
            // Exactly one picked layer is kept and displayed. With zero or several layers the slot
            // is reset to an empty group, and the text box keeps its previous text.
            if (lg.Count == 1)
            {
                UpdatelgText();
            }
            else
            {
                lg = new ELayerGroup();
            }
        }

        private void CopyTo1_Click(object sender, RoutedEventArgs e)
        {
            // Before any Browse click lg1 is null, and CopyTo then does nothing.
            CopyTo(ref lg1);
        }

        private void CopyTo2_Click(object sender, RoutedEventArgs e)
        {
            CopyTo(ref lg2);
        }

        private void CopyTo(ref ELayerGroup lg)
        {
            // Built from the TokSide1 token alone. Gf is called only if, after Edit, this group
            // has at least one layer.
            ELayerGroup lgSide1 = new ELayerGroup(new LayerGroupTokenBuilder(LayerGroupToken.TokSide1).ToStringAND());
            if (lg != null && lg.Count > 0)
            {
                lgSide1.Edit();
                var bResolved = lg.Resolve;
                if (lgSide1.Count > 0)
                {
                    Gf.CopyToBuffer();
                    // The slot's text is the destination, with both distances set to zero.
                    Gf.InsertBufferTo(lg.Text, true, new EDistance(0), new EDistance(0), false, true, true);
                    Gf.Unmark();

                    // If the slot resolves to no layers after the insert, it is rebuilt from the
                    // first space-separated word of its text. For example, "ABC DEF" becomes
                    // ELayerGroup("ABC"). Through ref, this updates lg1 or lg2.
                    if (lg.Count == 0)
                    {
                        var parts = lg.Text.Split(' ');
                        lg = new ELayerGroup(parts[0]);
                        UpdatelgText();
                    }
                }
            }
        }

        private void UpdatelgText()
        {
            // Each box is updated only for a non-null, non-empty group, so an empty slot never
            // clears its box.
            if (lg1 != null && lg1.Count > 0)
            {
                tbLg1.Text = lg1.Text;
            }
            if (lg2 != null && lg2.Count > 0)
            {
                tbLg2.Text = lg2.Text;
            }
        }
    }
}
