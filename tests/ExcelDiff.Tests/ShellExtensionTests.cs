/*
 * Drives the ExcelDiffShell context menu. Each test writes a shell script named ExcelDiff.exe into
 * a temporary folder and registers that folder with Reg.SetPath. It then builds menus with
 * RightClick, clicks items and reads back the arguments the script recorded. Picks made in one
 * ContextMenuExtension are still there for the next one, so each test's Select clicks must come
 * before its final Diff click. Menu texts are looked up in the shell assembly's resources, so the
 * assertions hold in any UI language.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Resources;
using System.Threading;
using System.Windows.Forms;
using ExcelDiffShell;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>
    /// ExcelDiffShell's menu, driven as Explorer drives it through the SharpShell stand-in: hand in the
    /// selected paths, ask for the menu, click an item. The picks live in static slots, so each test
    /// ends with a Diff click, which empties them.
    /// </summary>
    public class ShellExtensionTests : IDisposable
    {
        /// <summary>
        /// Resource keys are "ContextMenuExtension" followed by the item name, as MenuText builds
        /// them.
        /// </summary>
        static readonly ResourceManager texts = new ResourceManager("ExcelDiffShell.Properties.Resources", typeof(ContextMenuExtension).Assembly);
        readonly string dir = Path.Combine(Path.GetTempPath(), "shell" + Guid.NewGuid().ToString("N"));

        public ShellExtensionTests()
        {
            // The ExcelDiff.exe that Reg.GetPath leads to is a script writing down its arguments, one a line
            // (the test host keeps Mono's HKLM under its own HOME).
            Directory.CreateDirectory(dir);
            string exe = Path.Combine(dir, "ExcelDiff.exe");
            // printf '%s\n' puts each argument on its own line, so a path with a space such as "a
            // b.xlsx" stays one line. Writing to .tmp and then renaming with mv means Launched
            // never sees a half-written .args file.
            File.WriteAllText(exe, "#!/bin/sh\nprintf '%s\\n' \"$@\" > \"$0.tmp\" && mv \"$0.tmp\" \"$0.args\"\n");
            // The script has to be executable for Process to start it. This relies on chmod and
            // /bin/sh being present.
            Process.Start("chmod", "+x \"" + exe + "\"").WaitForExit();
            ExcelDiffCmn.Reg.SetPath(dir);
        }

        public void Dispose()
        {
            Directory.Delete(dir, true);
        }

        static string MenuText(string name) => texts.GetString("ContextMenuExtension" + name);

        /// <summary>Right-clicks the files: the extension and the items of its ExcelDiff submenu.</summary>
        static (ContextMenuExtension ext, ToolStripItem[] items) RightClick(params string[] files)
        {
            var ext = new ContextMenuExtension();
            ext.Initialize(files);
            // The extension's menu has the ExcelDiff submenu as its first item, and the submenu's
            // entries are what the tests check.
            var sub = (ToolStripMenuItem)ext.QueryContextMenu().Items[0];
            return (ext, sub.DropDownItems.Cast<ToolStripItem>().ToArray());
        }

        static void Click(string text, params string[] files)
        {
            var (ext, items) = RightClick(files);
            // Single throws if no item, or more than one item, has the text.
            ext.InvokeCommand(items.Single(i => i.Text == text));
        }

        string[] Launched()
        {
            string args = Path.Combine(dir, "ExcelDiff.exe.args");
            // The script is started asynchronously, so this polls up to 100 times every 100 ms,
            // about 10 seconds. If the file never appears, ReadAllLines throws
            // FileNotFoundException.
            for (int i = 0; i < 100 && !File.Exists(args); i++)
                Thread.Sleep(100);
            return File.ReadAllLines(args);
        }

        [Fact]
        public void NothingPicked_OffersSelect1AndDiff_DiffLaunchesTheFileAlone()
        {
            var (ext, items) = RightClick("/w/a.xlsx");

            Assert.Equal(new[] { MenuText("Select1"), MenuText("Diff") }, items.Select(i => i.Text));
            ext.InvokeCommand(items[1]);
            // "/P" always comes first, followed by the picked paths in slot order.
            Assert.Equal(new[] { "/P", "/w/a.xlsx" }, Launched());
        }

        [Fact]
        public void OnePicked_OffersReselect1Select2AndDiff_DiffLaunchesBothAndEmptiesTheSlots()
        {
            Click(MenuText("Select1"), "/w/a b.xlsx");
            var (ext, items) = RightClick("/w/c.csv");

            Assert.Equal(new[] { MenuText("ReSelect1"), MenuText("Select2"), MenuText("Diff") }, items.Select(i => i.Text));
            ext.InvokeCommand(items[2]);
            Assert.Equal(new[] { "/P", "/w/a b.xlsx", "/w/c.csv" }, Launched());
            // After Diff the slots are empty again, so the menu starts with Select1 once more.
            Assert.Equal(MenuText("Select1"), RightClick("/w/d.xls").items[0].Text);
        }

        [Fact]
        public void TwoPicked_OffersBothReselectsAndDiff_DiffLaunchesThree()
        {
            Click(MenuText("Select1"), "/w/a.xlsx");
            Click(MenuText("Select2"), "/w/b.xlsx");
            // ReSelect1 replaces slot 1, so a.xlsx becomes a2.xlsx while b.xlsx stays in slot 2.
            Click(MenuText("ReSelect1"), "/w/a2.xlsx");
            var (ext, items) = RightClick("/w/c.xlsx");

            Assert.Equal(new[] { MenuText("ReSelect1"), MenuText("ReSelect2"), MenuText("Diff") }, items.Select(i => i.Text));
            ext.InvokeCommand(items[2]);
            Assert.Equal(new[] { "/P", "/w/a2.xlsx", "/w/b.xlsx", "/w/c.xlsx" }, Launched());
        }

        [Fact]
        public void MultiSelection_OffersDiffOnly_FillsFreeSlotsAfterAPickAndDropsTheRest()
        {
            Click(MenuText("Select1"), "/w/x.xlsx");
            var (ext, items) = RightClick("/w/a.xlsx", "/w/b.xlsx", "/w/c.xlsx");

            Assert.Equal(new[] { MenuText("Diff") }, items.Select(i => i.Text));
            ext.InvokeCommand(items[0]);
            // x.xlsx holds slot 1, a.xlsx and b.xlsx fill the next slots, and c.xlsx is dropped.
            Assert.Equal(new[] { "/P", "/w/x.xlsx", "/w/a.xlsx", "/w/b.xlsx" }, Launched());
        }
    }
}
