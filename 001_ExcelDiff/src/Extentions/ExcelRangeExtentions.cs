/*
 * Adds NetOffice Range helpers. They copy only formats through the clipboard, write a
 * two-dimensional array as one block sized from its top-left cell, and return the whole column or
 * row around a range.
 */
using NetOffice.ExcelApi;
using NetOffice.ExcelApi.Enums;
using System;

namespace ExcelDiff.Extentions
{
    /// <summary>
    /// Excelの範囲の拡張機能を提供します
    /// </summary>
    public static class ExcelRangeExtentions
    {
        /// <summary>
        /// 書式だけを写す。見本より大きい範囲には見本の並びを繰り返して写す。target が null なら何もしない。
        /// </summary>
        public static void CopyToFormats(this Range my, Range target)
        {
            if (target == null) return;
            // Copying goes through the clipboard, so whatever the clipboard held is replaced.
            my.Copy();
            target.PasteSpecial(XlPasteType.xlPasteFormats);
        }

        /// <summary>
        /// 左上のセルから配列の大きさの範囲に値を書き込む
        /// </summary>
        public static void SetArray(this Range my, Array data)
        {
            // An empty array returns before anything is written. data must be two-dimensional,
            // since GetLength(1) is read.
            if (data.GetLength(0) == 0 || data.GetLength(1) == 0) return;
            // Example: a 3-by-2 array written from C5 fills C5:D7.
            my.Resize(data.GetLength(0), data.GetLength(1)).Value = data;
        }

        /// <summary>
        /// 範囲を含む列全体
        /// </summary>
        public static Range EntireColumn(Range target)
        {
            return target.EntireColumn;
        }

        /// <summary>
        /// 範囲を含む行全体
        /// </summary>
        public static Range EntireRow(Range target)
        {
            return target.EntireRow;
        }
    }
}
