/*
 * Compares two ListView items by the text of one sub-item. The text is read as a number, a date or
 * plain text according to ColumnModes. The result is negated for descending order.
 */
using System;
using System.Collections;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
    /// <summary>
    /// ListView の列ソート用の比較。同じ列を続けて指定すると昇順と降順が入れ替わる。
    /// </summary>
    public class ListViewItemComparer : IComparer
    {
        public enum ComparerMode
        {
            String,
            Integer,
            DateTime
        }

        private int column;

        /// <summary>並べ替える列。同じ列なら順序を反転する。</summary>
        public int Column
        {
            get { return column; }
            set
            {
                // Picking the same column again flips the order, while a new column keeps the
                // current order. Since the field starts at 0, the first pick of column 0 already
                // flips to descending.
                if (column == value)
                {
                    Order = Order == SortOrder.Ascending ? SortOrder.Descending : SortOrder.Ascending;
                }
                column = value;
            }
        }

        public SortOrder Order { get; set; } = SortOrder.Ascending;

        /// <summary>列ごとの比較方法</summary>
        public ComparerMode[] ColumnModes { get; set; }

        public int Compare(object x, object y)
        {
            // A column past an item's sub-items throws here.
            var textX = ((ListViewItem)x).SubItems[column].Text;
            var textY = ((ListViewItem)y).SubItems[column].Text;
            // A null ColumnModes, or a column beyond its length, sorts as text.
            var mode = ColumnModes != null && ColumnModes.Length > column ? ColumnModes[column] : ComparerMode.String;
            int result;
            // 数値・日時として読めない値（空欄や単位付きの値）は文字列として比べる
            if (mode == ComparerMode.Integer && double.TryParse(textX, out var nx) && double.TryParse(textY, out var ny))
                result = nx.CompareTo(ny);
            else if (mode == ComparerMode.DateTime && DateTime.TryParse(textX, out var dx) && DateTime.TryParse(textY, out var dy))
                result = DateTime.Compare(dx, dy);
            else
                result = string.Compare(textX, textY);
            return Order == SortOrder.Descending ? -result : result;
        }
    }
}
