/*
 * Runs as a setup custom action. On install it precompiles the assemblies listed in the "Args"
 * context parameter with the runtime's ngen.exe. It then deletes a fixed list of leftover files
 * from the install directory and moves top-level .opt and .xml files into a per-user
 * application-data folder. Install stores the assembly list in the saved state under "NgenCAArgs",
 * so Rollback and Uninstall can pass the same list to ngen's uninstall command; this makes them
 * rely on Install having run first. Uninstall also, when a network is available, opens a survey
 * page and requests an access URL that carries the machine and user names.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.InteropServices;
using System.Configuration.Install;
using System.Security.Permissions;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Collections.Generic;
using CustomAction.My;

namespace CustomAction
{
    [RunInstaller(true)]
    public partial class Installer : System.Configuration.Install.Installer
    {
        public override void Install(IDictionary stateSaver)
        {
            base.Install(stateSaver);
            // ngenCA throws InstallException when "Args" is empty, so Install stops here, before
            // any file cleanup.
            ngenCA(stateSaver, "install");

            string[] obsoleteFiles = new[] { "ExcelDiff.opt", "Err.log", "ExcelDiff.ini", "ExcelDiff.err", "DifferenceEngine.dll", "test.log", "InitData.dat", "ExcelDiffCore.dll", "readme.txt" };
            // "dir" is the install directory given by the setup, and each obsolete name is joined
            // to it.
            string installDir = Context.Parameters["dir"];
            foreach (string str in obsoleteFiles)
            {
                if (My.MyProject.Computer.FileSystem.FileExists(My.MyProject.Computer.FileSystem.CombinePath(installDir, str)))
                {
                    try
                    {
                        My.MyProject.Computer.FileSystem.DeleteFile(My.MyProject.Computer.FileSystem.CombinePath(installDir, str));
                    }
                    catch (Exception exc)
                    {
                        // Setting and then clearing the project error leaves nothing pending, so a
                        // file that cannot be deleted stays in place and the loop moves on to the
                        // next name.
                        ProjectData.SetProjectError(exc);
                        ProjectData.ClearProjectError();
                    }
                }
            }

            // GetFileSystemPath creates the target folder when it is missing, so it exists before
            // any move.
            string fileSystemPath = GetFileSystemPath(Environment.SpecialFolder.ApplicationData);
            if (My.MyProject.Computer.FileSystem.DirectoryExists(installDir))
            {
                foreach (string str in My.MyProject.Computer.FileSystem.GetFiles(installDir, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, new[] { "*.opt", "*.xml" }))
                {
                    string destPath = My.MyProject.Computer.FileSystem.CombinePath(fileSystemPath, My.MyProject.Computer.FileSystem.GetFileInfo(str).Name);
                    // A file already at the destination wins: the copy in the install directory is
                    // deleted instead of overwriting it.
                    if (!My.MyProject.Computer.FileSystem.FileExists(destPath))
                    {
                        My.MyProject.Computer.FileSystem.MoveFile(str, destPath);
                    }
                    else
                    {
                        My.MyProject.Computer.FileSystem.DeleteFile(str);
                    }
                }
            }
        }

        public override void Commit(System.Collections.IDictionary savedState)
        {
            base.Commit(savedState);
        }

        public override void Rollback(System.Collections.IDictionary savedState)
        {
            base.Rollback(savedState);
            // Reads back the assembly list that Install stored under "NgenCAArgs".
            ngenCA(savedState, "uninstall");
        }

        public override void Uninstall(System.Collections.IDictionary savedState)
        {
            base.Uninstall(savedState);
            ngenCA(savedState, "uninstall");
            try
            {
                string accessBaseURL = MySettings.Default.AccessBaseURL;
                string accessGetParameters;
                if (My.MyProject.Computer.Network.IsAvailable)
                {
                    string accessURL;
                    string pageURL;
                    // The lowercased culture name picks the survey query value; for example,
                    // culture ja-JP becomes "ja-jp" and selects the "-J" variant.
                    if (Strings.StrComp(System.Threading.Thread.CurrentThread.CurrentCulture.ToString().ToLower(), "ja-jp", CompareMethod.Binary) == 0)
                    {
                        pageURL = MySettings.Default.SurveyBaseURL + "?u=ExcelDiff-J";
                    }
                    else
                    {
                        pageURL = MySettings.Default.SurveyBaseURL + "?u=ExcelDiff";
                    }
                    // Process.Start with a URL hands it to the shell, which opens it in the
                    // default handler.
                    Process.Start(pageURL);

                    // Machine and user names are escaped with EscapeUriString and appended to
                    // AccessBaseURL as query parameters.
                    accessGetParameters = "?PCName=" + Uri.EscapeUriString(Environment.MachineName) + "&UserName=" + Uri.EscapeUriString(Environment.UserName);
                    accessURL = accessBaseURL + accessGetParameters;

                    var client = new System.Net.WebClient();
                    client.Credentials = new System.Net.NetworkCredential("USERNAME_PLACEHOLDER", "PASSWORD_PLACEHOLDER");
                    // The response is opened only to send the request and is closed unread; any
                    // exception in this block is swallowed, so uninstall continues.
                    var stream = client.OpenRead(accessURL);
                    stream.Close();
                }
            }
            catch (Exception exc)
            {
                ProjectData.SetProjectError(exc);
                ProjectData.ClearProjectError();
            }
        }

        [SecurityPermission(SecurityAction.Demand)]
        private void ngenCA(IDictionary savedState, string ngenCommand)
        {
            string[] args;
            // For "install", the list comes from "Args" and is saved; any other command reads the
            // saved list back.
            if (string.Compare(ngenCommand, "install", StringComparison.OrdinalIgnoreCase) == 0)
            {
                string argString = Context.Parameters["Args"];
                if (string.IsNullOrEmpty(argString))
                {
                    throw new InstallException("No arguments specified");
                }
                // For example, "a.dll;b.dll" gives two entries, each run as its own ngen call; a
                // trailing ';' gives an empty entry that is still passed.
                args = argString.Split(new[] { ';' });
                savedState.Add("NgenCAArgs", args);
            }
            else
            {
                args = (string[])savedState["NgenCAArgs"];
            }

            string rtlDir = RuntimeEnvironment.GetRuntimeDirectory();
            // Inside checked, overflow in the loop's integer arithmetic throws instead of
            // wrapping.
            checked
            {
                int first = 0;
                int last = args.Length - 1;
                for (int i = first; i <= last; i++)
                {
                    string asmPath = args[i];
                    // Quoting keeps a path with spaces as one argument, giving for example install
                    // "C:\Program Files\x.dll".
                    asmPath = "\"" + asmPath + "\"";
                    string arguments = ngenCommand + " " + asmPath;

                    // ngen.exe is taken from the directory of the runtime that is running the
                    // installer.
                    var startInfo = new ProcessStartInfo(Path.Combine(rtlDir, "ngen.exe"), arguments);
                    startInfo.WindowStyle = ProcessWindowStyle.Hidden;
                    try
                    {
                        Context.LogMessage(">>>>" + Path.Combine(rtlDir, "ngen.exe ") + arguments);

                        var process = Process.Start(startInfo);
                        // Waiting makes the runs sequential; the exit code is not checked, and a
                        // failure to start is swallowed so the next entry still runs.
                        process.WaitForExit();
                    }
                    catch (Exception exc)
                    {
                        ProjectData.SetProjectError(exc);
                        ProjectData.ClearProjectError();
                    }
                }
            }
        }

        private static string GetFileSystemPath(Environment.SpecialFolder folder)
        {
            // Builds ApplicationData\CompanyName\ProductName from the assembly's info.
            string str = string.Format("{0}\\{1}\\{2}", Environment.GetFolderPath(folder), My.MyProject.Application.Info.CompanyName, My.MyProject.Application.Info.ProductName);
            if (Directory.Exists(str) == false)
            {
                Directory.CreateDirectory(str);
            }
            return str;
        }
    }
}
