/*
 * Exposes a string array to the diff engine as an IDiffList, with one line per element.
 */
using System;

namespace LibDiffEngine
{
    /// <summary>
    /// 文字列配列の比較リスト(各要素を1行として比較します)
    /// </summary>
    public class DiffList_TextData : IDiffList
    {
        private readonly string[] lines;

        public DiffList_TextData(string[] lines)
        {
            this.lines = lines;
        }

        public int Count() => lines.Length;

        /// <summary>
        /// A new TextLine is made on each call, so lines match by ordinal text, not by reference.
        /// </summary>
        public IComparable GetByIndex(int index) => new TextLine(lines[index]);
    }
}
