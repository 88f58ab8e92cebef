using ExcelDiffCmn.Properties;
using System.ComponentModel;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// 同一シートの処理方法
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum SameSheet
    {
        /// <summary>
        /// 差分がない場合は書き出さない
        /// </summary>
        [EnumDisplayName("enumSameSheetNoDiffWrite")]
        NotDiffWrite = 0,
        /// <summary>
        /// 差分がなくても書き出す
        /// </summary>
        [EnumDisplayName("enumSameSheetAllWrite")]
        AllWrite = 1,
        /// <summary>
        /// 片方にシートがなかった場合は書き出さない
        /// </summary>
        [EnumDisplayName("enumSameSheetNotSheet")]
        NotSheet = 2,
    }
}
