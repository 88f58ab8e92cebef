/*
 * Adds helpers for arrays and lists: index lookups, padding a string array, a read that yields 0
 * out of bounds, and insertion after a match.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace ExcelDiffCmn.Extentions
{
    /// <summary>
    /// 配列・リストの拡張機能を提供します
    /// </summary>
    public static class CollectionExtentions
    {
        /// <summary>値が最初に現れるインデックスを返します(ないときは-1)</summary>
        public static int IndexOf<T>(this T[] array, T value) => Array.IndexOf(array, value);

        /// <summary>値が現れるインデックスをすべて昇順で返します</summary>
        public static IEnumerable<int> IndexsOf<T>(this T[] array, T value)
        {
            var comparer = EqualityComparer<T>.Default;
            // The query is deferred and reads the array only when it is enumerated.
            return Enumerable.Range(0, array.Length).Where(i => comparer.Equals(array[i], value));
        }

        /// <summary>
        /// 指定の長さまで空文字で埋めた配列を返します。既に長さ以上のときはそのまま返します
        /// </summary>
        public static string[] Expand(this string[] array, int length)
        {
            if (array.Length >= length) return array;
            // For example, {"a"} expanded to 3 gives {"a", "", ""}.
            return array.Concat(Enumerable.Repeat("", length - array.Length)).ToArray();
        }

        /// <summary>範囲内ならその値、範囲外(負も含む)なら0を返します</summary>
        public static int GetValueZero(this int[] array, int index) => index >= 0 && index < array.Length ? array[index] : 0;

        /// <summary>
        /// 条件に合う最初の要素の直後に挿入します。合う要素がなければ先頭に挿入します
        /// </summary>
        public static void InsertWithKey<T>(this List<T> list, T item, Func<T, bool> key)
        {
            // With [a, b, c] and a key matching b, index 1 + 1 = 2 puts the item between b and c.
            list.Insert(list.FindIndex(a => key(a)) + 1, item);
        }
    }
}
