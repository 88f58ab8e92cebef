using ExcelDiffCmn.Properties;
using System.ComponentModel;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// 文字書式
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum CellFormats
    {
        /// <summary>
        /// 標準
        /// </summary>
        General = 0,
        /// <summary>
        /// 文字列（先頭の0を残す場合は文字列を及）
        /// </summary>
        Text = 1,
        /// <summary>
        /// セル書式に従う
        /// </summary>
        OriginalCell = 2,
    }
}
