using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace ExcelDiffCmn.Extentions
{
    /// <summary>
    /// 文字列の拡張機能を提供します
    /// </summary>
    public static class StringExtentions
    {
        /// <summary>拡張子がCSV形式かどうか</summary>
        public static bool IsCsv(this string fileName) => getExt(fileName) == ".csv";

        /// <summary>
        /// 拡張子がExcel形式かどうか(.xls, .xlsx, .xlsm, .xlsb など .xl で始まるもの)
        /// </summary>
        public static bool IsExcel(this string fileName) => getExt(fileName).StartsWith(".xl", StringComparison.Ordinal);

        /// <summary>拡張子がプロジェクトファイル(.edf)かどうか</summary>
        public static bool IsEdf(this string fileName) => getExt(fileName) == ".edf";

        /// <summary>
        /// The extension is compared in lower case, so "Book.XLSX" counts as Excel; a null or
        /// extensionless name has none.
        /// </summary>
        private static string getExt(string fileName) => (Path.GetExtension(fileName) ?? "").ToLowerInvariant();

        /// <summary>数字(0-9)だけからなるかどうか(行見出しの行番号)</summary>
        public static bool IsNumeric(this string target) => Regex.IsMatch(target ?? "", @"^[0-9]+$");

        /// <summary>英字だけからなるかどうか(列見出しの列記号)</summary>
        public static bool IsAlphabet(this string target) => Regex.IsMatch(target ?? "", @"^[A-Za-z]+$");

        /// <summary>
        /// A1形式のセルアドレスかどうか。"A1"、"$B$12"、"xfd1048576" を認め、範囲(":")は認めません
        /// </summary>
        public static bool IsExcelAddress(this string target) => Regex.IsMatch(target ?? "", @"^\$?[A-Za-z]{1,3}\$?[1-9][0-9]{0,6}$");

        /// <summary>文字列区切りで分割します(空の要素も残します)</summary>
        public static string[] Split(this string target, string separator) => target.Split(new[] { separator }, StringSplitOptions.None);

        /// <summary>文字列区切りで分割し、空の要素を除きます(末尾の改行などで空行が入らないように)</summary>
        public static string[] Split2(this string target, string separator) => target.Split(new[] { separator }, StringSplitOptions.RemoveEmptyEntries);

        /// <summary>
        /// 末尾の番号を増やして、一覧にない名前を作ります。
        /// The trailing number is the starting point and 0 or no number counts as 1, so "Page0"
        /// gives "Page1" when that is free, and "New Project1" stays as it is until it is taken,
        /// then becomes "New Project2".
        /// </summary>
        public static string GetNextIncrement(this string name, IEnumerable<string> names)
        {
            var used = new HashSet<string>(names);
            var m = Regex.Match(name, @"^(.*?)([0-9]*)$");
            string prefix = m.Groups[1].Value;
            long number = m.Groups[2].Length == 0 ? 1 : Math.Max(1, long.Parse(m.Groups[2].Value));
            while (used.Contains(prefix + number))
            {
                number++;
            }
            return prefix + number;
        }

        /// <summary>
        /// コピー用に一覧にない名前を作ります: "Name - Copy"、使用済みなら "Name - Copy2"、"Name - Copy3"...
        /// </summary>
        public static string GetNextIncrementCopy(this string name, IEnumerable<string> names)
        {
            var copyName = name + " - Copy";
            return names.Contains(copyName) ? (copyName + "2").GetNextIncrement(names) : copyName;
        }
    }
}
