using ExcelDiffCmn.Properties;
using System.ComponentModel;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// シート比較順序
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum SheetDetectWay
    {
        /// <summary>
        /// シート名順で比較
        /// </summary>
        [EnumDisplayName("enumSheetDetectWayName")]
        Name = 0,
        /// <summary>
        /// インデックス順で比較
        /// </summary>
        [EnumDisplayName("enumSheetDetectWayIndex")]
        Index = 1,
    }
}
