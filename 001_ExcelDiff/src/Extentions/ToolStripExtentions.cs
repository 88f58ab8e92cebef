/*
 * Walks a menu depth-first, yielding each item before the items of its drop-down, lazily through
 * nested iterators, so callers can handle every item of a menu tree in one loop.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace ExcelDiff.Extentions
{
    /// <summary>
    /// メニューの拡張機能を提供します
    /// </summary>
    public static class ToolStripExtentions
    {
        /// <summary>
        /// 項目とそのサブメニューの項目をすべて再帰的に取得します
        /// </summary>
        public static IEnumerable<ToolStripItem> GetAllToolStripItems(this ToolStripItemCollection items)
        {
            foreach (ToolStripItem item in items)
            {
                yield return item;
                // Only drop-down items have sub-items; separators and other items are yielded
                // without recursion.
                if (item is ToolStripDropDownItem dropDown)
                {
                    foreach (var child in dropDown.DropDownItems.GetAllToolStripItems())
                    {
                        yield return child;
                    }
                }
            }
        }
    }
}
