/*
 * Mirrors the menu entries tagged "ON" onto a separate ToolStrip once UpdateToolStrip is called.
 * Menu items become image-only buttons that click their menu item and follow its later Enabled
 * changes, and combo boxes are moved over as they are.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using ExcelDiff.Extentions;
using System.Text.RegularExpressions;

namespace ExcelDiff.Views
{
    class MenuStripEx: MenuStrip
    {
        /// <summary>
        /// While this is null, UpdateToolStrip returns at once.
        /// </summary>
        public ToolStrip ToolStrip { get; set; } = null;

        public void UpdateToolStrip()
        {
            if (ToolStrip == null) return;

            // The list is taken first, because moving the combo box below changes the menu.
            foreach (ToolStripItem item in this.Items.GetAllToolStripItems().ToList())
            {
                bool isAdd = false;
                // Only a Tag whose string is exactly "ON" counts; a null Tag gives null and is
                // skipped.
                if (item.Tag?.ToString() == "ON")
                {
                    if (item is ToolStripMenuItem)
                    {
                        var menu = item as ToolStripMenuItem;
                        // The empty text leaves just the image, and PerformClick runs the menu
                        // item's own Click handlers.
                        var tool = ToolStrip.Items.Add("", menu.Image, (sender,e) => { menu.PerformClick(); });
                        tool.ToolTipText = menu.Text.Replace("&", "");
                        // The greedy pattern drops everything from the first "(" to the last ")",
                        // so "&Open(O)" becomes "Open(O)" and then "Open".
                        tool.ToolTipText = Regex.Replace(tool.ToolTipText, @"\(.*\)", "");
                        if (menu.ShowShortcutKeys && menu.ShortcutKeys != Keys.None)
                        {
                            // For Ctrl+O this gives "Ctrl+O", making the tooltip "Open (Ctrl+O)".
                            String key = new KeysConverter().ConvertToString(menu.ShortcutKeys);
                            tool.ToolTipText = tool.ToolTipText + " (" + key + ")";
                        }
                        // Only later changes are copied, so the menu item's Enabled state at this
                        // moment is not applied to the button.
                        menu.EnabledChanged += new EventHandler((s, e) =>
                        {
                            tool.Enabled = menu.Enabled;
                        });
                        isAdd = true;
                    }
                    else if (item is ToolStripComboBox)
                    {
                        // A ToolStripItem has a single owner, so the combo box is taken off the menu
                        // (Mono's Add leaves it there) and put on the toolbar.
                        item.Owner.Items.Remove(item);
                        ToolStrip.Items.Add(item);
                        isAdd = true;
                    }
                }
                // Every mirrored entry gets its own trailing separator, the last one included.
                if (isAdd)
                {
                    ToolStrip.Items.Add(new ToolStripSeparator());
                }
            }
        }

    }
}
