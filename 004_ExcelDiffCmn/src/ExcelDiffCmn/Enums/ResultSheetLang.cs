/*
 * Defines the language choices for the result judgement sheet and maps each to a CultureInfo
 * through the ToCulture extension. Auto defers to the calling thread's UI culture, while Jap and
 * Eng return fixed cultures.
 */
using ExcelDiffCmn.Properties;
using System;
using System.ComponentModel;
using System.Globalization;
using System.Threading;

namespace ExcelDiffCmn.Enums
{
    /// <summary>
    /// ファイル比較結果判定シートの言語
    /// </summary>
    [TypeConverter(typeof(EnumDisplayNameConverter))]
    public enum ResultSheetLang
    {
        /// <summary>
        /// 自動判定
        /// </summary>
        [EnumDisplayName("enumResultSheetLangAuto")]
        Auto = 0,
        /// <summary>
        /// 日本語
        /// </summary>
        [EnumDisplayName("enumResultSheetLangJap")]
        Jap = 1,
        /// <summary>
        /// 英語
        /// </summary>
        [EnumDisplayName("enumResultSheetLangEng")]
        Eng = 2,
    }

    /// <summary>
    /// enumユーティリティ
    /// </summary>
    public static partial class EnumUtil
    {
        /// <summary>
        /// enum値をCultureに変換する
        /// </summary>
        /// <param name="enumValue">enum値</param>
        /// <returns>カルチャ</returns>
        public static CultureInfo ToCulture(this ResultSheetLang enumValue)
        {
            switch (enumValue)
            {
                // Auto reads the culture at call time, so the result depends on which thread makes
                // the call.
                case ResultSheetLang.Auto: return Thread.CurrentThread.CurrentUICulture;
                case ResultSheetLang.Jap: return CultureInfo.CreateSpecificCulture("ja-JP");
                // CreateSpecificCulture turns the neutral "en" into a specific English culture.
                // Undefined values fall through to the default and throw.
                case ResultSheetLang.Eng: return CultureInfo.CreateSpecificCulture("en");
                default: throw new ApplicationException();
            }
        }
    }
}
