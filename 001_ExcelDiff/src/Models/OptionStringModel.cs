/*
 * Holds the switches that loosen string comparison and applies them in Convert, which maps a
 * cell's text to the form that is compared. GetCheck lets the caller skip the conversion when
 * nothing would change. Each setter raises a change notification only on a real change.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace ExcelDiff.Models
{
    /// <summary>
    /// 文字列の比較方法の指定。比較前に Convert で各セルの文字列を変換する。
    /// </summary>
    [Serializable]
    public class OptionStringModel : Base.PropertyChangedBase
    {
        /// <summary>
        /// The spaces include the ideographic space U+3000 and the tab as well as the ASCII space.
        /// </summary>
        private static readonly char[] spaces = { ' ', '\u3000', '\t' };
        private static readonly char[] lineFeeds = { '\r', '\n' };

        private bool ignoreSpaceHome;
        private bool ignoreSpaceEnd;
        private bool ignoreTypeOfLf;
        private bool ignoreLfTop;
        private bool ignoreLfTail;
        private bool ignoreUpperLower;
        private bool ignoreHanZen;
        private bool ignoreUserString;
        private string ignoreUserStringData = "";

        /// <summary>先頭の空白（半角・全角・タブ）を無視</summary>
        public bool IgnoreSpaceHome { get { return ignoreSpaceHome; } set { if (ignoreSpaceHome == value) return; ignoreSpaceHome = value; OnPropertyChanged(); } }

        /// <summary>末尾の空白を無視</summary>
        public bool IgnoreSpaceEnd { get { return ignoreSpaceEnd; } set { if (ignoreSpaceEnd == value) return; ignoreSpaceEnd = value; OnPropertyChanged(); } }

        /// <summary>改行コードの種類（CRLF/CR/LF）を無視</summary>
        public bool IgnoreTypeOfLf { get { return ignoreTypeOfLf; } set { if (ignoreTypeOfLf == value) return; ignoreTypeOfLf = value; OnPropertyChanged(); } }

        /// <summary>先頭の改行を無視</summary>
        public bool IgnoreLfTop { get { return ignoreLfTop; } set { if (ignoreLfTop == value) return; ignoreLfTop = value; OnPropertyChanged(); } }

        /// <summary>末尾の改行を無視</summary>
        public bool IgnoreLfTail { get { return ignoreLfTail; } set { if (ignoreLfTail == value) return; ignoreLfTail = value; OnPropertyChanged(); } }

        /// <summary>大文字・小文字を無視</summary>
        public bool IgnoreUpperLower { get { return ignoreUpperLower; } set { if (ignoreUpperLower == value) return; ignoreUpperLower = value; OnPropertyChanged(); } }

        /// <summary>半角・全角を無視</summary>
        public bool IgnoreHanZen { get { return ignoreHanZen; } set { if (ignoreHanZen == value) return; ignoreHanZen = value; OnPropertyChanged(); } }

        /// <summary>指定文字を無視</summary>
        public bool IgnoreUserString { get { return ignoreUserString; } set { if (ignoreUserString == value) return; ignoreUserString = value; OnPropertyChanged(); } }

        /// <summary>無視する文字（1文字ずつ）</summary>
        public string IgnoreUserStringData
        {
            get { return ignoreUserStringData; }
            set
            {
                // Ordinal equality, so a change of case or width in the character list still
                // counts as a change.
                if (string.Equals(ignoreUserStringData, value, StringComparison.Ordinal)) return;
                ignoreUserStringData = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// 変換が必要な指定があるか
        /// </summary>
        public bool GetCheck()
        {
            // IgnoreUserString with an empty list does not count here, matching Convert, which
            // also skips it in that case.
            return IgnoreSpaceHome || IgnoreSpaceEnd || IgnoreTypeOfLf || IgnoreLfTop || IgnoreLfTail
                || IgnoreUpperLower || IgnoreHanZen || (IgnoreUserString && !string.IsNullOrEmpty(IgnoreUserStringData));
        }

        /// <summary>
        /// 指定に従って比較用の文字列に変換する
        /// </summary>
        public string Convert(string target)
        {
            // Null and empty text are returned unchanged.
            if (string.IsNullOrEmpty(target)) return target;
            var ret = target;

            if (IgnoreTypeOfLf)
            {
                // Done first so that CRLF and a lone CR both become LF before trimming and
                // comparing: "a\r\nb" and "a\rb" both give "a\nb".
                ret = ret.Replace("\r\n", "\n").Replace('\r', '\n');
            }

            // 先頭・末尾は空白と改行が混ざっていてもまとめて取り除く
            var head = (IgnoreSpaceHome ? spaces : new char[0]).Concat(IgnoreLfTop ? lineFeeds : new char[0]).ToArray();
            // Example: with only IgnoreSpaceHome set, " \n a" becomes "\n a", because trimming
            // stops at the line feed. With IgnoreLfTop set as well, it becomes "a".
            if (head.Any()) ret = ret.TrimStart(head);
            var tail = (IgnoreSpaceEnd ? spaces : new char[0]).Concat(IgnoreLfTail ? lineFeeds : new char[0]).ToArray();
            if (tail.Any()) ret = ret.TrimEnd(tail);

            if (IgnoreUserString && !string.IsNullOrEmpty(IgnoreUserStringData))
            {
                // Removes every occurrence, anywhere in the text, of each character listed in
                // IgnoreUserStringData.
                ret = new string(ret.Where(c => IgnoreUserStringData.IndexOf(c) < 0).ToArray());
            }

            // 全角英数・半角カナなどを互換文字に正規化して幅の違いをなくす
            if (IgnoreHanZen)
            {
                // NFKC also folds other compatibility forms, such as circled digits into plain
                // digits.
                ret = ret.Normalize(NormalizationForm.FormKC);
            }

            // Upper-casing after normalisation lets full-width letters match as well: "ａｂｃ"
            // becomes "abc" and then "ABC".
            if (IgnoreUpperLower)
            {
                ret = ret.ToUpperInvariant();
            }

            return ret;
        }
    }
}
