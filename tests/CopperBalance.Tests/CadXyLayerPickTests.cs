/*
 * Presses frCadXY's CAD-XY layer button twice. The first time it ticks layer 5 in the pick dialog
 * and presses OK; the second time it presses Cancel. The steps must alternate between frCadXY and
 * the pick dialog in this order. The text box is read before, between and after, showing the
 * offered layer, the picked id and that Cancel keeps it.
 */
using System;
using System.IO;
using System.Windows.Forms;
using CopperBalance.CadXY;
using HostStandIn;
using Xunit;

namespace CopperBalance.Tests
{
    /// <summary>frCadXY's layer buttons through the host's layer-pick dialog, driven by its controls.</summary>
    public class CadXyLayerPickTests
    {
        /// <summary>
        /// The dialog is found by its exact title, because its type is not named here.
        /// </summary>
        static Ui.Step Pick(Action<Form> act) => Ui.On<Form>(act, f => f.Text == "Pick a CAD-XY Layer");

        [Fact]
        public void PickGivesTheTickedLayerAndCancelKeepsTheBox()
        {
            Board.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "jobs/cadxy.xml"));
            string offered = null, picked = null, kept = null;
            Assert.True(Ui.Run(() => new frCadXY(new CadXYLib(true)).ShowDialog(),
                Ui.On<frCadXY>(f => { offered = Ui.Get<TextBox>(f, "tbcadxy").Text; Ui.Click(f, "btcadxylyr"); }),
                Pick(d =>
                {
                    var list = Ui.Get<CheckedListBox>(d, "lbLayers");
                    // The item is matched by its exact text: layer id, two spaces, then the layer
                    // name.
                    list.SetItemChecked(list.Items.IndexOf("5  CAD-XY bot"), true);
                    Ui.Click(d, "btOK");
                }),
                Ui.On<frCadXY>(f => { picked = Ui.Get<TextBox>(f, "tbcadxy").Text; Ui.Click(f, "btcadxylyr"); }),
                Pick(d => Ui.Click(d, "btCancel")),
                Ui.On<frCadXY>(f => { kept = Ui.Get<TextBox>(f, "tbcadxy").Text; Ui.Click(f, "btCancel"); })));

            Assert.Equal("U.1 \"CAD-XY top\"", offered);
            Assert.Equal("5", picked);
            Assert.Equal("5", kept);
        }
    }
}
