/*
 * Runs StackBuilder and DataLayer against a Responder that answers as a refusing subscription
 * server. Each test checks both the returned values and the sequence of server operations the
 * Responder recorded. ServerFixture starts one Responder for the whole class, and the constructor
 * clears its reply and recorded calls so each test starts from zero. Dialog tests arm WhenShown
 * before the blocking Show call so a timer on the same thread drives the dialog. ThrowDialogError
 * rethrows any failure raised inside the dialog once Show returns.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using StackBuilderNet;
using SubscriptionServer;
using Xunit;

namespace StackBuilderNet.Tests
{
    // One refusing subscription server stand-in on the URL the part's setting names.
    public class ServerFixture : IDisposable
    {
        /// <summary>
        /// Shared by every test in the class through IClassFixture; Dispose stops it once they have
        /// all finished.
        /// </summary>
        public readonly Responder Server = new Responder();
        public ServerFixture() { Server.Start(); }
        public void Dispose() { Server.Stop(); }
    }

    public class StackBuilderTests : IClassFixture<ServerFixture>
    {
        readonly Responder server;
        /// <summary>
        /// xUnit builds a new instance per test, so this starts null in each test and holds the
        /// first failure raised inside a dialog callback.
        /// </summary>
        Exception dialogError;

        public StackBuilderTests(ServerFixture fixture)
        {
            server = fixture.Server;
            // Clearing TicketReply undoes a ticket set by the refusal-code theory; Calls is read
            // or cleared only under its own lock in this class.
            server.TicketReply = null;
            lock (server.Calls) server.Calls.Clear();
        }

        /// <summary>
        /// Copies the recorded operation names under the lock, so the asserts compare a snapshot.
        /// </summary>
        string[] Calls() { lock (server.Calls) return server.Calls.ToArray(); }

        // Runs act on the dialog named formName once it is shown; a failure closes the dialog.
        void WhenShown(string formName, Action<Form> act)
        {
            // A WinForms timer ticks on the thread running the dialog's message loop, so act
            // handles the form on its own thread.
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                Form form = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Name == formName && f.Visible);
                if (form == null) return;
                // Stopped before act runs, so a slow act, or one that opens another box, is not
                // started twice.
                timer.Stop();
                try { act(form); }
                catch (Exception ex) { dialogError = ex; form.Close(); }
            };
            timer.Start();
        }

        /// <summary>
        /// Wraps the stored exception as the inner exception, so the test fails with the dialog's
        /// own failure.
        /// </summary>
        void ThrowDialogError() { if (dialogError != null) throw new Exception("in dialog", dialogError); }

        static T Find<T>(Form form, string name) where T : Control => (T)form.Controls.Find(name, true)[0];

        [Fact]
        public void LogInDlg_ReachesRefusingServer_ShowsFailure_SessionStaysEmpty()
        {
            var sb = new StackBuilder();
            string status = null;
            WhenShown("LogInDlg", f =>
            {
                Find<TextBox>(f, "txtUserName").Text = "alice";
                Find<TextBox>(f, "txtPassword").Text = "secret";
                Find<Button>(f, "btnOK").PerformClick();
                status = Find<Label>(f, "lblStatus").Text;
                Assert.True(f.Visible); // a refusal leaves the dialog open for another try
                Find<Button>(f, "btnCancel").PerformClick();
            });

            // Blocks until the dialog closes; the callback armed above clicks OK, reads the
            // status, then cancels.
            string result = sb.ShowLogInDlg("1.0", 0, "");
            ThrowDialogError();

            Assert.Equal("AuthenticationFailure", result);
            Assert.Contains("AuthenticationFailure", status);
            Assert.Equal(new[] { "GetAuthorizationTicket2" }, Calls());
            Assert.Equal("alice", sb.GetUserName());
            Assert.Equal("", sb.GetUserFirstName() + sb.GetUserLastName());
            Assert.Equal(0, sb.GetUserRole());
            Assert.True(sb.GetIsDemo());
            // After the refusal the session keeps only the typed user name; names, role, demo flag
            // and days to expire keep their empty values.
            Assert.Equal(-1, sb.GetDaysToExpire());
        }

        [Theory]
        [InlineData("-1", DataLayerResult.AccountNotApproved)]
        [InlineData("-2", DataLayerResult.ExceedLicenseLimit)]
        [InlineData("-3", DataLayerResult.DemoLiccenseExpire)]
        public void Login_RefusalCodeIsReported_AndNoUserInfoAsked(string ticket, DataLayerResult expected)
        {
            // Each ticket string is a refusal code that Login maps to a DataLayerResult, and only
            // the ticket request is sent.
            server.TicketReply = ticket;
            Assert.Equal(expected, new DataLayer().Login("bob", "pw"));
            Assert.Equal(new[] { "GetAuthorizationTicket2" }, Calls());
        }

        // A failure value is retried only after CheckSubscription passes; against the refusing server
        // (Heartbeat 0, re-login refused) the member asks once and returns its failure value.
        [Theory]
        [InlineData("GetTotalHeight", -1)]
        [InlineData("GetCuAreaPct", -1.0)]
        [InlineData("CalculateArea", -1.0)]
        [InlineData("GetCsvFileString", "")]
        [InlineData("SaveCsvFileString", 5)]
        public void ServerSideJob_FailsAfterOneSubscriptionCheck(string op, object expected)
        {
            // For each operation the recorded calls are the operation itself, the Heartbeat of
            // CheckSubscription, then its single re-login.
            var sb = new StackBuilder();
            object result =
                op == "GetTotalHeight" ? sb.GetTotalHeight(35, 1000, 200, 20, 10, 25) :
                op == "GetCuAreaPct" ? sb.GetCuArealPct(100.0, 40.0) :
                op == "CalculateArea" ? sb.CalculateArea("k", 1.0, 2.0, 3.0) :
                op == "GetCsvFileString" ? sb.GetCsvFileStringFromDB(0) :
                (object)sb.SaveCsvFileStringToDB("a,b\n1,2");
            Assert.Equal(expected, result);
            Assert.Equal(new[] { op, "Heartbeat", "GetAuthorizationTicket2" }, Calls());
        }

        [Fact]
        public void CheckSubscription_HeartbeatZero_TriesOneReLogin_AndRefuses()
        {
            Assert.False(new StackBuilder().CheckSubscription());
            Assert.Equal(new[] { "Heartbeat", "GetAuthorizationTicket2" }, Calls());
        }

        [Fact]
        public void KeyAndServerChecks_Refuse()
        {
            var sb = new StackBuilder();
            // All three checks refuse, and only one server call, HeartbeatSB, is recorded across
            // them.
            Assert.False(sb.VerifyKey("ABCD-EFGH-IJKL"));
            Assert.Equal("", sb.UpdateKey());
            Assert.Empty(sb.VerifyServer2("challenge"));
            Assert.Equal(new[] { "HeartbeatSB" }, Calls());
        }

        [Fact]
        public void WebManagerDlg_ShowsEmptySession_LogOutWithoutTicketSendsNothing()
        {
            var sb = new StackBuilder();
            string session = null;
            WhenShown("WebManagerDlg", f =>
            {
                // Without a ticket, LogOut sends nothing; the session label still shows role NONE
                // and -1 days.
                Find<Button>(f, "btnLogOut").PerformClick();
                session = Find<Label>(f, "lblSession").Text;
                Find<Button>(f, "btnClose").PerformClick();
            });
            sb.ShowWebManagerDlg();
            ThrowDialogError();
            // LogOut called outside the dialog also records no call.
            sb.LogOut();

            Assert.Contains("Role: NONE", session);
            Assert.Contains("Days to expire: -1", session);
            Assert.Empty(Calls());
        }

        // The setting dialog refuses a non-http address, saves a good one, and the next session
        // uses it: an address where no server listens gives the connection failure values.
        [Fact]
        public void SettingDlg_ChangesServiceUrl_ClosedPortGivesConnectionFailure()
        {
            var sb = new StackBuilder();
            string badStatus = null;
            WhenShown("SettingDlg", f =>
            {
                // OK with an ftp address must leave the dialog open with a status text. The second
                // OK saves an http address on port 1, where nothing listens.
                Find<TextBox>(f, "txtUrl").Text = "ftp://127.0.0.1/SUBService.asmx";
                Find<Button>(f, "btnOK").PerformClick();
                badStatus = Find<Label>(f, "lblStatus").Text;
                Assert.True(f.Visible);
                Find<TextBox>(f, "txtUrl").Text = "http://127.0.0.1:1/SUBService.asmx";
                Find<Button>(f, "btnOK").PerformClick();
            });
            sb.ShowSettingDlg();
            try
            {
                ThrowDialogError();
                Assert.NotEmpty(badStatus);
                // With the unreachable address every call fails before the Responder sees
                // anything, so Calls stays empty.
                Assert.Equal((int)DataLayerResult.ConnectionFailure, sb.SaveCsvFileStringToDB("a,b"));
                Assert.Equal(-1, sb.GetTotalHeight(1, 1, 1, 1, 1, 1));
                Assert.False(sb.CheckSubscription());
                Assert.Empty(Calls());
            }
            finally
            {
                // Reopens the dialog and restores the Responder's address, so later tests sharing
                // the fixture reach it again.
                WhenShown("SettingDlg", f =>
                {
                    Find<TextBox>(f, "txtUrl").Text = Responder.DefaultPrefix + "SUBService.asmx";
                    Find<Button>(f, "btnOK").PerformClick();
                });
                sb.ShowSettingDlg();
            }
            // After the restore, requests reach the Responder again, as the first recorded call
            // shows.
            Assert.Equal(-1, sb.GetTotalHeight(1, 1, 1, 1, 1, 1));
            Assert.Equal("GetTotalHeight", Calls()[0]);
        }
    }
}
