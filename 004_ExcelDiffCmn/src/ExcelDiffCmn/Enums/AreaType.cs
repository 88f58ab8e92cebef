/*
 * Defines the two area kinds, each tagged with a display-name key, and adds to the shared EnumUtil
 * two conversions. One turns an AreaType into its display text. The other is a generic lookup that
 * turns display text back into a value of any enum type.
 */
using ExcelDiffCmn.Properties;
using System;
using System.ComponentModel;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// 範囲タイプ
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum AreaType
    {
        /// <summary>
        /// シート名
        /// </summary>
        [EnumDisplayName("enumAreaTypeSheetName")]
        SheetName = 0,
        /// <summary>
        /// セル名
        /// </summary>
        [EnumDisplayName("enumAreaTypeCellName")]
        CellName = 1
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
        public static string ToString(AreaType enumValue)
        {
            return new EnumDisplayNameConverter(enumValue.GetType()).ConvertToString(enumValue);
        }

        /// <summary>
        /// 表示名からenum値に変換する
        /// </summary>
        /// <typeparam name="T">enum型</typeparam>
        /// <param name="target">表示名</param>
        /// <returns>enum値</returns>
        public static T ToEnum<T>(this string target)
        {
            // Walks every value of T. T has no constraint, so Enum.GetValues throws when T is not
            // an enum type.
            foreach (T item in Enum.GetValues(typeof(T)))
            {
                // The match is exact, case-sensitive string equality against each value's
                // converted display name, so when two values share a name the first one yielded
                // wins.
                if (new EnumDisplayNameConverter(item.GetType()).ConvertToString(item) == target)
                {
                    return item;
                }
            }
            // Reached when no display name matches, for example text in another language.
            throw new ApplicationException();
        }
    }
}
