/*
 * Drives the rout-tab dialog through the RoutTab helper from CopperTests, which opens it on a
 * board loaded from sample.xml and hands the form to a callback. The first test sets options,
 * confirms with OK, then reopens the dialog to read back what it shows. The second clears the
 * path-gap box and checks that OK only reports a message.
 */
using System.Configuration;
using System.IO;
using System.Windows.Forms;
using HostStandIn;
using Xunit;
using static CopperBalance.Tests.CopperTests;

namespace CopperBalance.Tests
{
    /// <summary>The rout-tab control (uInsertTab) reopened in the host's extension dialog.</summary>
    public class RoutTabTests
    {
        [Fact]
        public void RoutTabReopensWithTheChoicesItSaved()
        {
            // The settings object is reached by reflection through the assembly of CuBalance so
            // that the finally block can reset it; without the reset, the choices saved here would
            // carry into later tests.
            var settings = (ApplicationSettingsBase)typeof(CuBalance).Assembly.GetType("CopperBalance.Properties.InsertTab").GetProperty("Default").GetValue(null);
            Board.Load(Path.Combine(Path.GetDirectoryName(typeof(RoutTabTests).Assembly.Location), "sample.xml"));
            try
            {
                RoutTab(f =>
                {
                    Find<RadioButton>(f, "rdCenter").Checked = true;
                    Find<RadioButton>(f, "rbPatten2").PerformClick();   // bites: the bite side is offered
                    Find<RadioButton>(f, "rbRight").Checked = true;
                    Find<Button>(f, "btOk").PerformClick();
                });
                // Each starting value is the opposite of what the asserts expect, so a reopen
                // whose callback never ran fails instead of passing by default.
                bool right = false, left = true, center = false, edge = true, pattern2 = false;
                RoutTab(f =>
                {
                    right = Find<RadioButton>(f, "rbRight").Checked;
                    left = Find<RadioButton>(f, "rbLeft").Checked;
                    center = Find<RadioButton>(f, "rdCenter").Checked;
                    edge = Find<RadioButton>(f, "rdEdge").Checked;
                    pattern2 = Find<RadioButton>(f, "rbPatten2").Checked;
                });
                Assert.True(right && !left, "the bite side shown is not the one saved (right)");
                Assert.True(center && !edge, "the gap type shown is not the one saved (center)");
                Assert.True(pattern2);
            }
            finally
            {
                settings.Reset();
            }
        }

        [Fact]
        public void OkWithAClearedBox_SaysSoAndInsertsNothing()
        {
            Board.Load(Path.Combine(Path.GetDirectoryName(typeof(RoutTabTests).Assembly.Location), "sample.xml"));
            string message = null;
            // The message step is passed to RoutTab along with the form action; the log RoutTab
            // returns must then hold no path-gap entry.
            string log = RoutTab(f => { Find<TextBox>(f, "tbPathGap").Text = ""; Find<Button>(f, "btOk").PerformClick(); },
                                 Ui.OnMessage(m => message = m));
            Assert.Equal("Invalid number", message);
            Assert.DoesNotContain("path gap", log);
        }
    }
}
