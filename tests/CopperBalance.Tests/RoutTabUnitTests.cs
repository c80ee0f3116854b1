/*
 * Checks that the rout tab's Unit button converts the path-gap field. The job unit is set to inch
 * and the dialog is opened through the host's float-dialog call. Three Ui steps then type 0.1 and
 * press Unit, pick the second entry in the unit list, and read the converted field and unit label
 * before cancelling.
 */
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using HostStandIn;
using WeldeNor;
using Xunit;

namespace CopperBalance.Tests
{
    /// <summary>The rout tab's Unit… button through the host's unit chooser, driven by its controls.</summary>
    public class RoutTabUnitTests
    {
        /// <summary>
        /// Single throws unless exactly one control of that name exists anywhere under the form,
        /// nested controls included.
        /// </summary>
        static T Find<T>(Control form, string name) where T : Control => (T)form.Controls.Find(name, true).Single();

        [Fact]
        public void UnitButtonConvertsTheFieldsToTheUnitChosen()
        {
            Board.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"));
            // With the job in inches, 0.1 becomes 0.1 × 25.4 = 2.54 once millimetres are chosen,
            // which the assert checks to 6 decimals.
            Gf.JobUnit = GCB_UNITS.INCH;
            string gap = null, unit = null;
            Assert.True(Ui.Run(() =>
                {
                    Gf.ShowFloatDialog(typeof(CuBalance).Assembly.Location, "CopperBalance.InsertTab.uInsertTab", "Insert Rout Tab", "", 0);
                    // The newest open form is taken as the one ShowFloatDialog just opened, and
                    // its message loop runs here so the steps' timer can tick on this thread.
                    Application.Run(Application.OpenForms.Cast<Form>().Last());
                },
                Ui.On<Form>(f => { Find<TextBox>(f, "tbPathGap").Text = "0.1"; Find<Button>(f, "btUnit").PerformClick(); }, f => f.Text == "Insert Rout Tab"),
                Ui.On<Form>(d => { Ui.Get<ListBox>(d, "lbUnits").SelectedIndex = 1; Ui.Click(d, "btOK"); }, d => d.Text == "Units"),
                Ui.On<Form>(f =>
                {
                    gap = Find<TextBox>(f, "tbPathGap").Text;
                    unit = Find<Label>(f, "lbUnit").Text;
                    Find<Button>(f, "btCancel").PerformClick();
                }, f => f.Text == "Insert Rout Tab")));
            Assert.Equal(2.54, double.Parse(gap, CultureInfo.InvariantCulture), 6);
            Assert.Equal("mm", unit);
        }
    }
}
