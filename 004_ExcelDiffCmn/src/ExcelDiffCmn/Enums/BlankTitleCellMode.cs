using ExcelDiffCmn.Properties;
using System.ComponentModel;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// 空白セルタイトルモード
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum BlankTitleCellMode
    {
        /// <summary>
        /// 空白
        /// </summary>
        [EnumDisplayName("enumBlankTitleCellModeBlank")]
        None = 0,
        /// <summary>
        /// 左上から
        /// </summary>
        [EnumDisplayName("enumBlankTitleCellModeUpLeft")]
        UpLeftt = 1,
        /// <summary>
        /// 右下から
        /// </summary>
        [EnumDisplayName("enumBlankTitleCellModeDownRight")]
        DownRight = 2
    }
}
