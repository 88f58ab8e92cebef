/*
 * Lists the four license kinds and maps each to text from the Resources class. GetItemName returns
 * one set of resource strings and GetDescription another, both keyed by the same four cases. Any
 * other value, such as an undefined number cast to LicTypes, raises ApplicationException in either
 * method.
 */
using ExcelDiffCmn.Properties;
using System;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// ライセンスタイプ
    /// </summary>
    public enum LicTypes
    {
        /// <summary>
        /// 個人
        /// </summary>
        Personal = 0,
        /// <summary>
        /// 法人
        /// </summary>
        Corporatin = 1,
        /// <summary>
        /// サイト
        /// </summary>
        Site = 2,
        /// <summary>
        /// エンタープライズ
        /// </summary>
        Enterprise = 3,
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
        public static string GetItemName(LicTypes enumValue)
        {
            // A new LicTypes member needs a case here and in GetDescription, or it falls to the
            // default and throws.
            switch (enumValue)
            {
                case LicTypes.Personal: return Resources.PermanentPersonal;
                case LicTypes.Corporatin: return Resources.PermanentCorporatin;
                case LicTypes.Site: return Resources.PermanentSite;
                case LicTypes.Enterprise: return Resources.PermanentEnterprise;
                // Reached only by values outside the four defined members.
                default: throw new ApplicationException();
            }
        }

        /// <summary>
        /// enum値を文字列に変換する
        /// </summary>
        /// <param name="enumValue">enum値</param>
        /// <returns>文字列</returns>
        public static string GetDescription(LicTypes enumValue)
        {
            // Same four cases as GetItemName, but reads the resource entries whose names begin
            // with enumLicTypes.
            switch (enumValue)
            {
                case LicTypes.Personal: return Resources.enumLicTypesPermanentPersonal;
                case LicTypes.Corporatin: return Resources.enumLicTypesPermanentCorporatin;
                case LicTypes.Site: return Resources.enumLicTypesPermanentSite;
                case LicTypes.Enterprise: return Resources.enumLicTypesPermanentEnterprise;
                default: throw new ApplicationException();
            }
        }
    }
}
