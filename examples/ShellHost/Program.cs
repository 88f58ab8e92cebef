// Does Windows Explorer's part for ExcelDiffShell.dll: loads the context-menu extension, hands it the
// selected files, shows the menu it offers and clicks an item, as a user right-clicking files would.
// Usage: ShellHost.exe [install folder] file1 file2 [file3]
//   install folder: where ExcelDiff.exe is; written to the registry as the installer does (Reg.SetPath).
//   1) right-click file1 alone, click "select 1";  2) right-click file2 alone, click "diff";
//   3) right-click all the files together, click "diff".
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using ExcelDiffShell;

class Program
{
    static void Main(string[] args)
    {
        if (Directory.Exists(args[0]))
        {
            ExcelDiffCmn.Reg.SetPath(Path.GetFullPath(args[0]));
            args = args.Skip(1).ToArray();
        }
        string[] files = args.Select(Path.GetFullPath).ToArray();
        Console.WriteLine("ExcelDiff.exe is looked for in: " + ExcelDiffCmn.Reg.GetPath());

        // Explorer makes a new extension object for each right-click.
        RightClick(new[] { files[0] }, 0);
        RightClick(new[] { files[1] }, -1);
        RightClick(files, -1);
    }

    /// <summary>Right-clicks the files and clicks the item at index (negative: from the end) of the ExcelDiff submenu.</summary>
    static void RightClick(string[] selected, int index)
    {
        var extension = new ContextMenuExtension();
        extension.Initialize(selected);
        ContextMenuStrip menu = extension.QueryContextMenu();
        Console.WriteLine("Right-click on " + string.Join(", ", selected.Select(Path.GetFileName)) + ":");
        var sub = (ToolStripMenuItem)menu.Items[0];
        var items = sub.DropDownItems.Cast<ToolStripItem>().ToList();
        foreach (var item in items)
            Console.WriteLine("  " + sub.Text + " > " + item.Text);
        var clicked = items[index < 0 ? items.Count + index : index];
        Console.WriteLine("  click: " + clicked.Text);
        try
        {
            extension.InvokeCommand(clicked);
        }
        catch (Exception e)
        {
            // The extension starts ExcelDiff.exe itself; without it installed the start fails here.
            Console.WriteLine("  ExcelDiff.exe could not be started: " + e.Message);
        }
    }
}
