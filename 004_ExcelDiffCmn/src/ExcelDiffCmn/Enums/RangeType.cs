using ExcelDiffCmn.Properties;
using System.ComponentModel;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// 比較範囲タイプ
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum RangeType
    {
        /// <summary>
        /// シート全体
        /// </summary>
        [EnumDisplayName("enumRangeTypeAll")]
        All = 0,
        /// <summary>
        /// 印刷範囲
        /// </summary>
        [EnumDisplayName("enumRangeTypePrint")]
        Print = 1,
        /// <summary>
        /// 指定範囲
        /// </summary>
        [EnumDisplayName("enumRangeTypeAddress")]
        Address = 2,
        [EnumDisplayName("enumRangeTypeValue")]
        Value = 3,
    }

    /// <summary>
    /// enumユーティリティ
    /// </summary>
    public static partial class EnumUtil
    {
        /// <summary>
        /// enum値を文字列に変換する
        /// </summary>
        /// <param name="enumValue">enum値</param>
        /// <returns>文字列</returns>
        public static string ToDisplayName(this RangeType enumValue)
        {
            // Extension form of the display-name conversion; "All" and the other members get their
            // text from their EnumDisplayName key.
            return new EnumDisplayNameConverter(enumValue.GetType()).ConvertToString(enumValue);
        }
    }
}
