/*
 * Runs Help > Check for updates, ServerAccess.UpdateAccess, against a local UpdateServer on a free
 * port that answers with a given latest version. Settings' UpdateBaseUrl is pointed at that
 * server. Each test checks the query received and the text of the single dialog shown. The last
 * test uses a port with no server and expects no form at all.
 */
using System.Linq;
using System.Windows.Forms;
using ExcelDiff.Properties;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>Help > Check for updates (ServerAccess.UpdateAccess) against the update server stand-in on 127.0.0.1.</summary>
    public class ServerAccessTests
    {
        private static string check(string latest, ServerAccess.eMsgFlag flag)
        {
            int port = CustomActionTests.FreePort();
            using (var server = new UpdateServer.UpdateServer(port, latest))
            {
                Settings.Default["UpdateBaseUrl"] = $"http://127.0.0.1:{port}/cgi-bin/";
                var dialogs = OptionListModelTests.answer("");
                // UpdateAccess runs on its own STA thread, which WinForms dialogs need. Join
                // blocks until the check and its dialog are finished.
                var ui = new System.Threading.Thread(() => ServerAccess.UpdateAccess(flag));
                ui.SetApartmentState(System.Threading.ApartmentState.STA);
                ui.Start();
                ui.Join();
                // The &s on both sides of ExcelDiffVer=529 require it to be a middle parameter of
                // the update query.
                Assert.Contains(server.Queries, q => q.StartsWith("/cgi-bin/ExcelDiff_V5.cgi?Type=Update&") && q.Contains("&ExcelDiffVer=529&"));
                // Single fails unless exactly one dialog text was captured.
                return dialogs.Result.Single();
            }
        }

        [Fact]
        public void NewerVersion_AsksToOpenTheDownloadPage()
        {
            // msg_UpdateCheck gets "529" in its first slot and the server's "530" in its second.
            Assert.Contains(string.Format(Resources.msg_UpdateCheck, "529", "530"), check("530", ServerAccess.eMsgFlag.ForceShow));
        }

        [Fact]
        public void SameVersion_ForceShow_SaysLatest()
        {
            Assert.Contains(Resources.msg_UpdateCheckLatest, check("529", ServerAccess.eMsgFlag.ForceShow));
        }

        [Fact]
        public void NoServer_IsSilent()
        {
            Settings.Default["UpdateBaseUrl"] = $"http://127.0.0.1:{CustomActionTests.FreePort()}/cgi-bin/";
            // No dialog is expected, so the call runs on the test thread without an STA thread.
            ServerAccess.UpdateAccess(ServerAccess.eMsgFlag.ForceShow);
            Assert.Empty(Application.OpenForms.Cast<Form>());
        }
    }
}
