/*
 * Adds a submenu to the shell context menu for spreadsheet and CSV files. It lets the user pick up
 * to three files over separate right-clicks and then start a comparison. The chosen paths live in
 * static fields, so they persist between menu showings and across instances within the process.
 * CanShowMenu rebuilds the menu from the selection and those fields. The Diff items fill the next
 * free slots and call diffSub, which launches a project build without waiting and clears the
 * slots.
 */
using SharpShell.Attributes;
using SharpShell.SharpContextMenu;
using System;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace ExcelDiffShell
{
    [ComVisible(true)]
    [COMServerAssociation(AssociationType.ClassOfExtension, ".csv", ".xls", ".xlsx", ".xlsm", ".xlsb")]
    public class ContextMenuExtension : SharpContextMenu
    {
        /// <summary>
        /// Rebuilt on every CanShowMenu call; CreateMenu returns this same instance.
        /// </summary>
        ContextMenuStrip menu = new ContextMenuStrip();
        /// <summary>
        /// Slots in fill order, where null or empty means free; targetName3 is set only just before
        /// diffSub clears everything, so at most two slots stay filled between menus.
        /// </summary>
        private static string targetName1;
        private static string targetName2;
        private static string targetName3;

        public ContextMenuExtension()
        {
        }

        void MenuDiffMulti_Click(object sender, EventArgs e)
        {
            // Example: with targetName1 already set and four files selected, the first two go to
            // slots 2 and 3 and the rest are dropped.
            foreach (var path in SelectedItemPaths)
            {
                if (string.IsNullOrEmpty(targetName1))
                {
                    targetName1 = path;
                }
                else if (string.IsNullOrEmpty(targetName2))
                {
                    targetName2 = path;
                }
                else if (string.IsNullOrEmpty(targetName3))
                {
                    targetName3 = path;
                }
            }
            diffSub();
        }

        private void diffSub()
        {
            // Exec(false) keeps the shell menu from blocking while the comparison program runs.
            var cmdArgs = new ExcelDiffCmn.CommandLineArgs();
            cmdArgs.TargetFile[0] = targetName1;
            cmdArgs.TargetFile[1] = targetName2;
            cmdArgs.TargetFile[2] = targetName3;
            cmdArgs.ProcessType = ExcelDiffCmn.Enums.ProcessType.MakeProject;
            cmdArgs.Exec(false);
            // Clearing after the launch makes the next right-click begin a new selection.
            targetName1 = "";
            targetName2 = "";
            targetName3 = "";
        }

        void MenuDiffSingle_Click(object sender, EventArgs e)
        {
            // This handler is attached only when exactly one item is selected.
            var path = SelectedItemPaths.First();
            if (string.IsNullOrEmpty(targetName1))
            {
                targetName1 = path;
            }
            else if (string.IsNullOrEmpty(targetName2))
            {
                targetName2 = path;
            }
            else if (string.IsNullOrEmpty(targetName3))
            {
                targetName3 = path;
            }
            diffSub();
        }

        protected override bool CanShowMenu()
        {
            // Item set depends on the slot fields, which change between right-clicks, so the menu
            // is rebuilt before each showing.
            updateMenu();
            return true;
        }

        protected override ContextMenuStrip CreateMenu()
        {
            menu.Items.Clear();
            Menu();
            return menu;
        }

        void updateMenu()
        {
            // The old strip is disposed; CreateMenu fills and returns the field itself, so the
            // assignment keeps the new strip.
            menu.Dispose();
            menu = new ContextMenuStrip();
            menu = CreateMenu();
        }

        protected void Menu()
        {
            var menuSub = new ToolStripMenuItem()
            {
                Text = "ExcelDiff",
                Image = Properties.Resources.ExcelDiff16,
            };

            // One selected file gets slot-setting items chosen by how many slots are filled, then
            // a Diff item; several files get only a Diff item.
            if (SelectedItemPaths.Count() == 1)
            {
                if (string.IsNullOrEmpty(targetName1))
                {
                    var setRefPath = new ToolStripMenuItem()
                    {
                        Text = Properties.Resources.ContextMenuExtensionSelect1,
                        Image = Properties.Resources.ExcelDiff16,
                    };
                    setRefPath.Click += (s, e) =>
                    {
                        targetName1 = SelectedItemPaths.First();
                    };
                    menuSub.DropDownItems.Clear();
                    menuSub.DropDownItems.Add(setRefPath);

                }
                else if (string.IsNullOrEmpty(targetName2))
                {
                    // First slot filled: this file can replace it or become the second target.
                    var resetRefPath = new ToolStripMenuItem()
                    {
                        Text = Properties.Resources.ContextMenuExtensionReSelect1,
                        Image = Properties.Resources.ExcelDiff16,
                    };
                    resetRefPath.Click += (s, e) =>
                    {
                        targetName1 = SelectedItemPaths.First();
                    };
                    var setNewPath = new ToolStripMenuItem()
                    {
                        Text = Properties.Resources.ContextMenuExtensionSelect2,
                        Image = Properties.Resources.ExcelDiff16,
                    };
                    setNewPath.Click += (s, e) =>
                    {
                        targetName2 = SelectedItemPaths.First();
                    };
                    menuSub.DropDownItems.Clear();
                    menuSub.DropDownItems.Add(resetRefPath);
                    menuSub.DropDownItems.Add(setNewPath);

                }
                else if (string.IsNullOrEmpty(targetName3))
                {
                    // Two slots filled: either can be replaced, and the third is filled only
                    // through the Diff item.
                    var resetRefPath = new ToolStripMenuItem()
                    {
                        Text = Properties.Resources.ContextMenuExtensionReSelect1,
                        Image = Properties.Resources.ExcelDiff16,
                    };
                    resetRefPath.Click += (s, e) =>
                    {
                        targetName1 = SelectedItemPaths.First();
                    };
                    var resetNewPath = new ToolStripMenuItem()
                    {
                        Text = Properties.Resources.ContextMenuExtensionReSelect2,
                        Image = Properties.Resources.ExcelDiff16,
                    };
                    resetNewPath.Click += (s, e) =>
                    {
                        targetName2 = SelectedItemPaths.First();
                    };
                    menuSub.DropDownItems.Clear();
                    menuSub.DropDownItems.Add(resetRefPath);
                    menuSub.DropDownItems.Add(resetNewPath);
                }

                // Diff puts this file in the next free slot and launches; with nothing chosen
                // before, it runs with one target.
                var diffPath = new ToolStripMenuItem()
                {
                    Text = Properties.Resources.ContextMenuExtensionDiff,
                    Image = Properties.Resources.ExcelDiff16,
                };
                diffPath.Click += MenuDiffSingle_Click;

                menuSub.DropDownItems.Add(diffPath);
            }
            else
            {
                var diffAll = new ToolStripMenuItem()
                {
                    Text = Properties.Resources.ContextMenuExtensionDiff,
                    Image = Properties.Resources.ExcelDiff16,
                };
                diffAll.Click += MenuDiffMulti_Click;
                menuSub.DropDownItems.Clear();
                menuSub.DropDownItems.Add(diffAll);
            }

            menu.Items.Clear();
            menu.Items.Add(menuSub);
        }
    }
}
