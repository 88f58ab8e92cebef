// Does the Windows installer's part for CustomAction.dll (Mono's installutil hands no Context):
// makes the Installer, gives it the Args and dir parameters, and calls Install, Commit, Rollback and
// Uninstall in the order an installer does, keeping the saved state in between.
// Usage: InstallHost.exe <install folder>
using System;
using System.Collections;
using System.Configuration.Install;
using System.IO;

class Program
{
    static void Main(string[] args)
    {
        string dir = Path.GetFullPath(args[0]);
        string ngenArgs = Path.Combine(dir, "ExcelDiff.exe") + ";" + Path.Combine(dir, "ExcelDiffCmn.dll");
        string[] parameters = { "Args=" + ngenArgs, "dir=" + dir, "LogToConsole=true" };
        string userDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SYSALIO SYSTEMS", "ExcelDiff");
        Show("before", dir, userDir);

        // A successful install: Install, then Commit; the state is kept for the uninstall.
        var state = new Hashtable();
        var installer = new CustomAction.Installer { Context = Context(parameters, ngenArgs, dir) };
        Console.WriteLine("== Install");
        installer.Install(state);
        Console.WriteLine("== Commit");
        installer.Commit(state);
        Show("after install", dir, userDir);

        // Removal: Uninstall with the state that install saved.
        Console.WriteLine("== Uninstall");
        installer.Uninstall(state);

        // A failed install: Install, then Rollback with its own state.
        var failed = new Hashtable();
        var again = new CustomAction.Installer { Context = Context(parameters, ngenArgs, dir) };
        Console.WriteLine("== Install (a later step fails)");
        again.Install(failed);
        Console.WriteLine("== Rollback");
        again.Rollback(failed);
    }

    static InstallContext Context(string[] parameters, string ngenArgs, string dir)
    {
        // Mono's InstallContext lowers the parameter values; the Windows installer hands them over as given.
        var context = new InstallContext(null, parameters);
        context.Parameters["Args"] = ngenArgs;
        context.Parameters["dir"] = dir;
        return context;
    }

    static void Show(string when, string dir, string userDir)
    {
        Console.WriteLine("-- {0}: {1}: {2}", when, dir, string.Join(" ", Array.ConvertAll(Directory.GetFiles(dir), Path.GetFileName)));
        if (Directory.Exists(userDir))
            Console.WriteLine("-- {0}: {1}: {2}", when, userDir, string.Join(" ", Array.ConvertAll(Directory.GetFiles(userDir), Path.GetFileName)));
    }
}
