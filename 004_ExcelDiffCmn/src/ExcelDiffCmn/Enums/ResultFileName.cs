using ExcelDiffCmn.Properties;
using System.ComponentModel;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// 結果ファイル名
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum ResultFileName
    {
        /// <summary>
        /// プロジェクトファイルのファイル名(拡張子無し)
        /// </summary>
        [EnumDisplayName("enumResultFileNameFixed")]
        Fixed = 0,
        /// <summary>
        /// 比較対象の片ファイル名(拡張子無し)
        /// </summary>
        [EnumDisplayName("enumResultFileNameDepend")]
        Depend = 1,
        /// <summary>
        /// プロジェクトファイルのファイル名+比較結果
        /// </summary>
        [EnumDisplayName("enumResultFileNameFixedResult")]
        FixedResult = 2,
        /// <summary>
        /// 比較対象の片ファイルのファイル名+比較結果
        /// </summary>
        [EnumDisplayName("enumResultFileNameDependResult")]
        DependResult = 3,
    }
}
