/*
 * Drives the custom action's Installer through Install, Rollback and Uninstall on a new temporary
 * folder, with an InstallContext built the way the Windows installer passes it. The constructor
 * gives each test its own folder and points the uninstall notice and survey settings at a closed
 * loopback port, so no request reaches a real server unless a test overrides them. Dispose removes
 * the folder. Logged captures console output, so the ngen commands the action logs can be checked.
 * Rollback and Uninstall reuse the state Hashtable that Install filled, so Install must run first
 * on the same state.
 */
using System;
using System.Collections;
using System.Configuration.Install;
using System.IO;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>CustomAction.Installer run as the Windows installer runs it: Context with Args and dir, saved state in between.</summary>
    public class CustomActionTests : IDisposable
    {
        /// <summary>
        /// A new Guid per test instance keeps each test's files apart from other tests and from
        /// earlier runs.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "ca" + Guid.NewGuid().ToString("N"));
        // The per-user folder: ApplicationData (under the test host's own HOME) plus the custom action's company and product.
        static readonly string userDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SYSALIO SYSTEMS", "ExcelDiff");

        public CustomActionTests()
        {
            // Creating "sub" also creates dir itself; the install test puts a file in it to show
            // that only top-level files are moved or deleted.
            Directory.CreateDirectory(Path.Combine(dir, "sub"));
            // The uninstall notice and survey go to a closed port on this machine.
            CustomAction.My.MySettings.Default["AccessBaseURL"] = "http://127.0.0.1:1/cgi-bin/accessV4Uninstall.cgi";
            CustomAction.My.MySettings.Default["SurveyBaseURL"] = "http://127.0.0.1:1/survey";
        }

        public void Dispose()
        {
            // The recursive delete also removes the "sub" folder and anything Install left behind.
            Directory.Delete(dir, true);
        }

        /// <summary>
        /// Args carries the image list, split on ';' as in the rollback test, and LogToConsole
        /// sends the action's log to Console.Out, where Logged can read it.
        /// </summary>
        CustomAction.Installer Make(string args)
        {
            var context = new InstallContext(null, new[] { "Args=" + args, "dir=" + dir, "LogToConsole=true" });
            context.Parameters["dir"] = dir; // Mono's InstallContext lowers parameter values; the installer keeps them.
            return new CustomAction.Installer { Context = context };
        }

        /// <summary>
        /// The finally puts the old writer back even when run throws, so later tests still write to
        /// the real console.
        /// </summary>
        static string Logged(Action run)
        {
            var old = Console.Out;
            var log = new StringWriter();
            Console.SetOut(log);
            try { run(); } finally { Console.SetOut(old); }
            return log.ToString();
        }

        [Fact]
        public void Install_DeletesLeftoversAndMovesTopLevelOptionFiles()
        {
            // Each name covers a case: a log and a readme to delete, .opt and .xml option files to
            // move, a Dup.opt that already exists in the user folder, a .dll to keep, and an .xml
            // in a subfolder that must be left alone.
            foreach (var f in new[] { "Err.log", "readme.txt", "ExcelDiff.opt", "Old.xml", "My.opt", "Dup.opt", "Keep.dll", "sub/Sub.xml" })
                File.WriteAllText(Path.Combine(dir, f), "install");
            Directory.CreateDirectory(userDir);
            File.WriteAllText(Path.Combine(userDir, "Dup.opt"), "user");

            Make("a.dll").Install(new Hashtable());

            // Only Keep.dll remains at the top level, so the logs are gone and every .opt and .xml
            // file has left the folder, whether moved or dropped.
            Assert.Equal(new[] { "Keep.dll" }, Array.ConvertAll(Directory.GetFiles(dir), Path.GetFileName));
            Assert.True(File.Exists(Path.Combine(dir, "sub", "Sub.xml")));
            Assert.True(File.Exists(Path.Combine(userDir, "My.opt")) && File.Exists(Path.Combine(userDir, "Old.xml")));
            // ExcelDiff.opt leaves the install folder, but unlike My.opt it is not copied to the
            // user folder.
            Assert.False(File.Exists(Path.Combine(userDir, "ExcelDiff.opt")));
            // Where the user folder already holds a file with the same name, the user's copy stays
            // and the installed one is discarded.
            Assert.Equal("user", File.ReadAllText(Path.Combine(userDir, "Dup.opt")));
        }

        [Fact]
        public void Install_WithoutArgs_ThrowsBeforeTouchingFiles()
        {
            File.WriteAllText(Path.Combine(dir, "Err.log"), "");
            // This context has dir but no Args parameter.
            var installer = new CustomAction.Installer { Context = new InstallContext(null, new[] { "dir=" + dir }) };

            // The action must throw before it deletes anything, so Err.log still exists
            // afterwards.
            Assert.Throws<InstallException>(() => installer.Install(new Hashtable()));
            Assert.True(File.Exists(Path.Combine(dir, "Err.log")));
        }

        [Fact]
        public void Rollback_AfterInstall_RemovesEachImageInstallCreated()
        {
            var state = new Hashtable();
            var installer = Make("/x/a.dll;/x/b.exe");
            installer.Install(state);

            string log = Logged(() => installer.Rollback(state));

            // IndexOf returns -1 when a line is absent, so a >= 0 requires the a.dll line and b >
            // a requires the b.exe line after it, in the order Args listed them.
            int a = log.IndexOf("ngen.exe uninstall \"/x/a.dll\""), b = log.IndexOf("ngen.exe uninstall \"/x/b.exe\"");
            Assert.True(a >= 0 && b > a, log);
        }

        [Fact]
        public void Uninstall_AfterInstall_RemovesImagesAndSendsTheNoticeToTheLocalServer()
        {
            var state = new Hashtable();
            var installer = Make("/x/a.dll");
            installer.Install(state);
            // The free port is handed to a local UpdateServer, which records every query it
            // receives.
            int port = FreePort();
            using (var server = new UpdateServer.UpdateServer(port, "530"))
            {
                // This replaces the closed port from the constructor with the live server, so the
                // uninstall notice lands in server.Queries.
                CustomAction.My.MySettings.Default["AccessBaseURL"] = $"http://127.0.0.1:{port}/cgi-bin/accessV4Uninstall.cgi";
                // No browser here: the survey "page" is a script that Process.Start can run.
                CustomAction.My.MySettings.Default["SurveyBaseURL"] = Path.Combine(dir, "survey");
                foreach (var page in new[] { "survey?u=ExcelDiff", "survey?u=ExcelDiff-J" })
                {
                    // One script is created for each survey name, and chmod +x lets Process.Start
                    // run the file instead of failing.
                    File.WriteAllText(Path.Combine(dir, page), "#!/bin/sh\n");
                    System.Diagnostics.Process.Start("chmod", $"+x \"{Path.Combine(dir, page)}\"").WaitForExit();
                }

                string log = Logged(() => installer.Uninstall(state));

                Assert.Contains("ngen.exe uninstall \"/x/a.dll\"", log);
                // The notice must ask for the script path with a PCName query parameter equal to
                // this machine's name.
                Assert.Contains(server.Queries, q => q.StartsWith("/cgi-bin/accessV4Uninstall.cgi?PCName=" + Environment.MachineName));
            }
        }

        /// <summary>
        /// Binding to port 0 makes the OS pick an unused port. The listener stops at once, so the
        /// port is only likely to be free, not reserved, when the server opens it.
        /// </summary>
        internal static int FreePort()
        {
            var listener = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            listener.Start();
            int port = ((System.Net.IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }
    }
}
