/*
 * Defines the result-file formats and converts between a format and its file extension, using a
 * pair of switch mappings in the shared EnumUtil. ToString and ToEnum are inverses over xls and
 * xlsm only. Auto has no extension and neither method accepts it, so callers must settle Auto to a
 * concrete format before converting.
 */
using ExcelDiffCmn.Properties;
using System;
using System.ComponentModel;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// ファイル比較結果ファイル出力形式
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum ResultFormat
    {
        /// <summary>
        /// 自動判定
        /// </summary>
        [EnumDisplayName("enumResultFormatAuto")]
        Auto = 0,
        /// <summary>
        /// Excel(*.xls)
        /// </summary>
        [EnumDisplayName("enumResultFormatXls")]
        xls = 1,
        /// <summary>
        /// Excelマクロ付きブック(*.xlsm)
        /// </summary>
        [EnumDisplayName("enumResultFormatXlsm")]
        xlsm = 2,
    }

    /// <summary>
    /// enumユーティリティ
    /// </summary>
    public static partial class EnumUtil
    {
        /// <summary>
        /// enum値を文字列に変換する
        /// </summary>
        /// <param name="target">enum値</param>
        /// <returns>文字列</returns>
        public static string ToString(ResultFormat target)
        {
            switch (target)
            {
                case ResultFormat.xls: return ".xls";
                case ResultFormat.xlsm: return ".xlsm";
                // Auto, and any undefined value, throws ApplicationException here.
                default: throw new ApplicationException();
            }
        }

        /// <summary>
        /// 文字列からenum値に変換する
        /// </summary>
        /// <param name="target">文字列</param>
        /// <returns>enum値</returns>
        public static ResultFormat ToEnum(string target)
        {
            // The string must match exactly, including the leading dot and case, so "xls" or
            // ".XLS" falls through and throws.
            if (target == ".xls") return ResultFormat.xls;
            if (target == ".xlsm") return ResultFormat.xlsm;
            throw new ApplicationException();
        }
    }
}
