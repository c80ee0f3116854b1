/*
 * Runs the helper's commands against the test job in two ways: through the plug-in menu form,
 * picking an item and clicking Run, or by calling a command's CanExecute and Execute directly.
 * PickOk answers the layer-pick dialogs a running command opens, and Drive closes the modal menu
 * after its step. Afterwards the tests read pad, trace and layer marks straight from the Board.
 */
using System.Linq;
using System.Windows.Forms;
using WeldeNor;
using WeldeNorHelper.Command;
using Xunit;

namespace WeldeNorHelper.Tests
{
    /// <summary>The commands that touch no WPF type, started as the host starts them (plug-in menu) or run directly.</summary>
    public class CommandTests
    {
        [Fact]
        public void MenuRunsReversePadSelectionOnTheEditableLayers()
        {
            TestJob.Load();
            string status = null;
            // PickOk wraps Drive because the chosen command opens a layer-pick dialog on top of
            // the menu.
            TestJob.PickOk(() => TestJob.Drive<FormHelperMenu>(() => new HelperPlugin().Run(null), form =>
            {
                var list = TestJob.Control<ListBox>(form, "lbItems");
                list.SelectedItem = list.Items.Cast<HelperMenuItem>().Single(i => i.Header == "Reverse Pad Selection");
                TestJob.Control<Button>(form, "btnRun").PerformClick();
                status = TestJob.Control<Label>(form, "lblStatus").Text;
            }));
            Assert.Equal("Done: Reverse Pad Selection", status);
            // Layer 1's pads start marked false,true,false in the job, so reversing them gives
            // true,false,true.
            Assert.Equal(new[] { true, false, true }, TestJob.Layer(1).Pads.Select(p => p.Marked));
            Assert.True(TestJob.Layer(4).Pads[0].Marked);           // hidden layer: not in the editable group
            Assert.True(TestJob.Layer(1).Traces[0].Marked);         // traces are left as they were
        }

        [Fact]
        public void MenuReportsACommandThatCannotRunNowAndRunsNothing()
        {
            TestJob.Load();
            string status = null;
            // No PickOk here: the command is refused before any dialog could open.
            TestJob.Drive<FormHelperMenu>(() => new HelperPlugin().Run(null), form =>
            {
                var list = TestJob.Control<ListBox>(form, "lbItems");
                list.SelectedItem = list.Items.Cast<HelperMenuItem>().Single(i => i.Header == "UnselectAll Data");
                TestJob.Control<Button>(form, "btnRun").PerformClick();
                status = TestJob.Control<Label>(form, "lblStatus").Text;
            });
            Assert.Equal("Not available now: UnselectAll Data", status);
            // Pad 2 still has the mark the job gives it, which shows nothing ran.
            Assert.True(TestJob.Layer(1).Pads[1].Marked);
        }

        [Fact]
        public void RemovePadAttributesClearsOnlyTheMarkedPads()
        {
            TestJob.Load();
            TestJob.PickOk(() => new RemovePadAttributesCommand().Execute(null));
            // Only the second pad is marked in the job, so only its REFDES=U1 is cleared and the
            // first pad keeps its comment.
            Assert.Equal(new[] { "COMMENT=R1, R2", "", "" }, TestJob.Layer(1).Pads.Select(p => p.Attr));
        }

        [Fact]
        public void UnselectAllClearsTheVisibleLayersAndKeepsHiddenOnes()
        {
            TestJob.Load();
            var cmd = new UnSelectAllIncludeViewHiddenCommand();
            // With the default edit mode and no layer marked, the command is unavailable.
            Assert.False(cmd.CanExecute(null));
            HostStandIn.Board.Current.EditMode = 3;                  // layer marks count in layer edit mode
            TestJob.Layer(1).Marked = true;
            Assert.True(cmd.CanExecute(null));
            TestJob.PickOk(() => cmd.Execute(null));
            Assert.False(TestJob.Layer(1).Pads.Any(p => p.Marked) || TestJob.Layer(1).Traces.Any(t => t.Marked));
            // Layer 4 has EditStatus 0, and its marked pad is left as it was.
            Assert.True(TestJob.Layer(4).Pads[0].Marked);
        }

        [Fact]
        public void RelayCommandWithoutCanExecuteAlwaysRunsAndCarriesItsMenuText()
        {
            var cmd = new ReportCompOutlinePadGap();
            Assert.True(cmd.CanExecute(null));
            Assert.Equal("Comp Pad Gap Report", cmd.MenuHeader);
            // The menu's commands carry ten distinct headers.
            Assert.Equal(10, HelperMenu.Commands().Select(c => c.MenuHeader).Distinct().Count());
        }
    }
}
