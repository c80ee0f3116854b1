/*
 * Exercises the licence notice and the trial activation dialog of GCMForm. Each test starts a
 * GCMForm call inside Ui.Run and answers the forms it opens by their type names. It then checks
 * the return value, the out parameters and, where a Responder is started, the requests it
 * recorded. The cases cover a code sent to a refusing server, a code refused before sending, and
 * no server at all, where the machine code is shown instead.
 */
using System.Windows.Forms;
using ActivationServer;
using Xunit;

namespace ObdeMex.Tests
{
    /// <summary>
    /// The licence notice and the trial activation (ShowGCForm2) against the loopback activation
    /// server stand-in, which always refuses.
    /// </summary>
    public class ActivationTests
    {
        /// <summary>
        /// Machine data passed to ShowGCForm2; the sending test expects these three values in the
        /// request body, in this order.
        /// </summary>
        static readonly string[] Machine = { "MC-1234", "VER-1", "2030-01-01" };

        /// <summary>
        /// Two nTage values give two notice texts: 15 yields the five-day expiry text, and 1 yields
        /// the earlier-trial text.
        /// </summary>
        [Theory]
        [InlineData(15, "Your licence expires in 5 day(s).")]
        [InlineData(1, "A previously uploaded trial was found.")]
        public void LicenceNotice_ShowsKindAndDays(int nTage, string expected)
        {
            string text = null;
            int ok = Ui.Run(() => new GCMForm().ShowGCForm(3, nTage, out _, out _),
                Ui.On("frmLicenseExpire", f => { text = f.Get<Label>("label1").Text; f.Press("btOK"); }));

            Assert.Equal(expected, text);
            Assert.Equal(1, ok);
        }

        [Fact]
        public void ActivationCode_IsSentToTheServer_WhichRefuses()
        {
            using (var server = Responder.Start())
            {
                string[] sOut = null;
                int[] signed = null;
                // The code is typed with spaces around it; the request check below expects it
                // trimmed.
                int ok = Ui.Run(() => new GCMForm().ShowGCForm2(0, 0, Machine, out sOut, null, out signed),
                    Ui.On("GCActivation", f => { f.Get<TextBox>("textBox1").Text = " ABCDEFG123 "; f.Press("btOK"); }));

                Assert.Equal(0, ok);
                Assert.Null(signed);
                // After a refusal, ok is 0, signed stays null and sOut holds only "init".
                Assert.Equal(new[] { "init" }, sOut);
                // Assert.Single also fails if more than one request was sent; the key is the
                // operation name and the value is the request body.
                var request = Assert.Single(server.Requests);
                Assert.Equal("ActivatePd", request.Key);
                Assert.Contains("<sId>ABCDEFG123</sId><sMachineCode>MC-1234</sMachineCode><sVerify>VER-1</sVerify><sEdata>2030-01-01</sEdata>", request.Value);
            }
        }

        [Fact]
        public void ACodeOfSixCharactersOrFewer_IsRefusedBeforeSending()
        {
            using (var server = Responder.Start())
            {
                string message = null;
                int[] signed = null;
                // Three steps: type the short code and press OK, read and close the message box,
                // then close the still-open activation form so the call returns.
                int ok = Ui.Run(() => new GCMForm().ShowGCForm2(0, 0, Machine, out _, null, out signed),
                    Ui.On("GCActivation", f => { f.Get<TextBox>("textBox1").Text = "  abc123 "; f.Press("btOK"); }),
                    Ui.On("MessageBoxForm", m => { message = m.MessageText(); m.Close(); }),
                    Ui.On("GCActivation", f => f.Close()));

                Assert.Equal("Invalid activation code", message);
                Assert.Equal(0, ok);
                Assert.Null(signed);
                // An empty request list shows that the refusal came before any network call.
                Assert.Empty(server.Requests);
            }
        }

        [Fact]
        public void AnUnreachableServer_ShowsTheMachineCodeForActivationByMail()
        {
            string shown = null;
            int[] signed = null;
            // No Responder is started here, so the request reaches no server and the warning form
            // shows the machine code taken from Machine[0].
            int ok = Ui.Run(() => new GCMForm().ShowGCForm2(0, 0, Machine, out _, null, out signed),
                Ui.On("GCActivation", f => { f.Get<TextBox>("textBox1").Text = "ABCDEFG123"; f.Press("btOK"); }),
                Ui.On("frActivationWarn", w => { shown = w.Get<TextBox>("textBox1").Text; w.Press("btOK"); }));

            Assert.Equal("MC-1234", shown);
            Assert.Equal(0, ok);
            Assert.Null(signed);
        }
    }
}
