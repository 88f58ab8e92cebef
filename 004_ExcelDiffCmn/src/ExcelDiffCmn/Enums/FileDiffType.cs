using ExcelDiffCmn.Properties;
using System.ComponentModel;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// ファイル差分タイプ
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum FileDiffType
    {
        /// <summary>
        /// ファイル1側のみ
        /// </summary>
        [EnumDisplayName("enumFileDiffTypeFile1Only")]
        File1Only = 0,
        /// <summary>
        /// ファイル2側のみ
        /// </summary>
        [EnumDisplayName("enumFileDiffTypeFile2Only")]
        File2Only = 1,
        /// <summary>
        /// 差分あり
        /// </summary>
        [EnumDisplayName("enumFileDiffTypeFileDiff")]
        FileDiff = 2,
        /// <summary>
        /// 差分なし
        /// </summary>
        [EnumDisplayName("enumFileDiffTypeFileSame")]
        FileSame = 3,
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
        public static string ToDisplayName(this FileDiffType enumValue)
        {
            // Extension form of the same display-name conversion; no range check is made here on
            // the value.
            return new EnumDisplayNameConverter(enumValue.GetType()).ConvertToString(enumValue);
        }
    }
}
