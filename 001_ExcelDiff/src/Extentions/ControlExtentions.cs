/*
 * Flattens a control and all its descendants into one list, caching the result per control name so
 * repeated lookups skip the tree walk; GetAllControlsWithoutContainer keeps only controls that
 * have no children.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace ExcelDiff.Extentions
{
    /// <summary>
    /// コントロールの拡張機能を提供します
    /// </summary>
    public static class ControlExtentions
    {
        /// <summary>
        /// 大量に取得するのでキャッシュします
        /// </summary>
        private static Dictionary<string, List<Control>> allControlsCash = new();

        /// <summary>
        /// 指定のコントロール以下にぶら下がる子要素をすべて再帰的に取得します
        /// </summary>
        public static List<Control> GetAllControls(this Control target)
        {
            List<Control>? ret;
            // The cache key is Name alone. Unnamed controls are walked on every call, and a named
            // control's list is built once and returned as is on later calls, even if its children
            // have changed.
            if (string.IsNullOrEmpty(target.Name) || !allControlsCash.TryGetValue(target.Name, out ret))
            {
                ret = new List<Control>();
                // The target goes in before its children, so the list is parent-first; the
                // recursion below also caches each named child's own list.
                ret.Add(target);
                foreach (Control temp in target.Controls)
                {
                    ret!.AddRange(GetAllControls(temp));
                }
                if (!string.IsNullOrEmpty(target.Name))
                {
                    allControlsCash[target.Name] = ret;
                }
            }
            return ret;
        }

        /// <summary>
        /// ぶら下がる要素のうちコンテナ類を除外してすべて取得します
        /// </summary>
        public static List<Control> GetAllControlsWithoutContainer(this Control target)
            => GetAllControls(target).Where(a => a.Controls.Count == 0).ToList();
    }
}
