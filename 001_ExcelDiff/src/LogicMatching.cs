/*
 * Pairs up the rows (or columns) of two sheets and returns, in display order, one entry per output
 * line with the row number in each file, where 0 means that file has no row there. MatchingTitle
 * pairs rows by key first and passes each group of repeated keys to MatchingSub. Matching passes
 * all data rows to MatchingSub at once. MatchingSub is the only part that runs the diff engine: it
 * diffs two string sequences and maps diff positions back to row numbers through the index arrays
 * passed with them. The key and whole-content delegates run on worker threads.
 */
using ExcelDiff.Extentions;
using ExcelDiff.Models;
using ExcelDiffCmn.Extentions;
using LibDiffEngine;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace ExcelDiff
{
    /// <summary>
    /// 2ファイルの行（列）の対応付け。LogicMatching3 の2ファイル版。
    /// 結果の0番目は見出し行の位置で、File1/File2 は行番号（0はそのファイルに行がない）。
    /// </summary>
    class LogicMatching
    {
        /// <summary>
        /// キー（タイトル列の値）で対応付ける。同じキーが複数あるものは行の内容の差分で対応付ける。
        /// </summary>
        public static RefData[] MatchingTitle(
            Func<IEnumerable<string>> funcGetKeys1,
            Func<IEnumerable<string>> funcGetKeys2,
            Func<int, string> getRowColumnJoin1,
            Func<int, string> getRowColumnJoin2)
        {
            // Element 0 of each key list is the header row, so it is skipped everywhere.
            Task<string[]> keys1Task = Task.Run(() => funcGetKeys1().ToArray());
            // Both key lists are read in parallel. Result blocks until each is done and wraps a
            // failure of either delegate in an AggregateException.
            Task<string[]> keys2Task = Task.Run(() => funcGetKeys2().ToArray());
            var keys1 = keys1Task.Result;
            var keys2 = keys2Task.Result;
            List<RefData> result = new List<RefData>();

            // Each file 1 row after the header is visited in order, and its index i is the row
            // number put into the result.
            foreach (var key in keys1.Select((v, i) => new { v, i }).Skip(1))
            {
                // Rows already placed by an earlier repeated-key group are skipped, so this loop
                // never adds a file 1 row twice.
                if (result.Any(a => a.File1 == key.i)) continue;

                // Both counts skip the header, so a header equal to the key does not make the key
                // look repeated.
                int count1 = keys1.Skip(1).Count(v => v == key.v);
                int count2 = keys2.Skip(1).Count(v => v == key.v);

                if (count2 == 0)
                {
                    result.Add(new RefData { File1 = key.i, File2 = 0 });
                }
                else if (count1 == 1 && count2 == 1)
                {
                    // A key that is unique on both sides pairs directly. The guard falls back to 0
                    // when that file 2 row is already taken or is not found.
                    var index_2 = keys2.IndexOf(key.v);
                    result.Add(new RefData
                    {
                        File1 = key.i,
                        File2 = !result.Any(a => a.File2 == index_2) && index_2 != -1 ? index_2 : 0
                    });
                }
                else
                {
                    // A repeated key: the unplaced rows with this key are paired by their contents.
                    var indexs1 = keys1.IndexsOf(key.v).Where(a => a != 0 && !result.Any(b => b.File1 == a)).ToArray();
                    var indexs2 = keys2.IndexsOf(key.v).Where(a => a != 0 && !result.Any(b => b.File2 == a)).ToArray();
                    // Example: keys1 [H, A, B, A] and keys2 [H, B, A, C]. At row 1, key A has
                    // count1 2, so file 1 rows 1 and 3 and file 2 row 2 are diffed by content. Row
                    // 3 is then skipped at the top of the loop.
                    result.AddRange(MatchingSub(
                        indexs1, indexs2,
                        indexs1.Select(a => getRowColumnJoin1(a)).ToArray(),
                        indexs2.Select(a => getRowColumnJoin2(a)).ToArray(),
                        0, 1));
                }
            }

            // Rows of file 2 still unplaced have no partner in file 1.
            foreach (var key2 in keys2.Select((v, i) => new { v, i }).Where(a => a.i != 0 && !result.Any(b => b.File2 == a.i)).ToList())
            {
                result.Add(new RefData { File1 = 0, File2 = key2.i });
            }

            // The order follows file 1; a file 2 only row goes right after the entry holding the
            // previous row of file 2, or to the front when there is none.
            var resultSort = result.Where(a => a.File1 != 0).OrderBy(a => a.File1).ToList();
            // File 2 only rows are inserted in ascending File2 order so that a run of them chains.
            // For example, if rows 3 and 4 are both unmatched, row 4 finds row 3 already inserted
            // and goes right after it.
            foreach (var item in result.Where(a => a.File1 == 0).OrderBy(a => a.File2))
            {
                int index = resultSort.FindIndex(a => a.File2 == item.File2 - 1);
                resultSort.Insert(index + 1, item);
            }

            // Added last, so it takes part in neither the sort nor the file 2 only inserts.
            resultSort.Insert(0, new RefData());
            return resultSort.ToArray();
        }

        /// <summary>
        /// 行（列）全体の内容の差分で対応付ける。両方とも見出しだけなら null を返す。
        /// </summary>
        public static RefData[] Matching(
            Func<IEnumerable<string>> getAllJoin1,
            Func<IEnumerable<string>> getAllJoin2)
        {
            var all1Task = Task.Run(() => getAllJoin1().ToArray());
            var all2Task = Task.Run(() => getAllJoin2().ToArray());
            var all1 = all1Task.Result;
            var all2 = all2Task.Result;

            // A count of 1 means only the header row is there.
            if (all1.Length == 1 && all2.Length == 1)
            {
                return null;
            }
            else if (all1.Length == 1)
            {
                // Only file 2 has data rows, so each becomes a file 2 only entry. The loop starts
                // at 1, so element 0 keeps its default value.
                var ret = new RefData[all2.Length];
                for (int i = 1; i < ret.Length; i++) ret[i] = new RefData { File1 = 0, File2 = i };
                return ret;
            }
            else if (all2.Length == 1)
            {
                var ret = new RefData[all1.Length];
                for (int i = 1; i < ret.Length; i++) ret[i] = new RefData { File1 = i, File2 = 0 };
                return ret;
            }

            // The header slot is added by hand, and MatchingSub gets only the data rows, with row
            // numbers that line up with the skipped arrays. For all1 of length 4, the row numbers
            // [1, 2, 3] go with all1[1..3].
            List<RefData> resultList = new List<RefData> { new RefData() };
            resultList.AddRange(MatchingSub(
                Enumerable.Range(1, all1.Length - 1).ToArray(),
                Enumerable.Range(1, all2.Length - 1).ToArray(),
                all1.Skip(1).ToArray(),
                all2.Skip(1).ToArray(),
                0, 1));
            return resultList.ToArray();
        }

        /// <summary>
        /// 2つの行の並びを内容の差分で対応付ける。indexs1/indexs2 は data1/data2 と同じ並びの行番号、
        /// fileIndex1/fileIndex2 は結果に入れるファイルの位置（0～2）。
        /// </summary>
        public static RefData[] MatchingSub(
            int[] indexs1,
            int[] indexs2,
            string[] data1,
            string[] data2,
            int fileIndex1,
            int fileIndex2)
        {
            List<RefData> resultList = new List<RefData>();
            // Both sides are expanded to the longer of the two lengths before diffing, as in
            // LogicMatching3.
            int countMax = new int[] { data1.Count(), data2.Count() }.Max();
            DiffEngine diff = new DiffEngine();
            diff.ProcessDiff(
                new DiffList_TextData(data1.Expand(countMax)),
                new DiffList_TextData(data2.Expand(countMax)),
                DiffEngineLevel.SlowPerfect);

            // Each span covers Length consecutive positions, starting at SourceIndex in data1 and
            // DestIndex in data2. These positions also index indexs1 and indexs2, because each
            // index array has the same order as its data.
            foreach (DiffResultSpan item in diff.DiffReport())
            {
                switch (item.Status)
                {
                    // A replaced row is paired with its counterpart just like an unchanged one.
                    // Only deletes and adds produce one-sided entries.
                    case DiffResultSpanStatus.NoChange:
                    case DiffResultSpanStatus.Replace:
                        for (int i = 0; i < item.Length; i++)
                        {
                            resultList.Add(new RefData(fileIndex1, indexs1.GetValueZero(item.SourceIndex + i), fileIndex2, indexs2.GetValueZero(item.DestIndex + i)));
                        }
                        break;
                    case DiffResultSpanStatus.DeleteSource:
                        for (int i = 0; i < item.Length; i++)
                        {
                            resultList.Add(new RefData(fileIndex1, indexs1.GetValueZero(item.SourceIndex + i), fileIndex2, 0));
                        }
                        break;
                    case DiffResultSpanStatus.AddDestination:
                        for (int i = 0; i < item.Length; i++)
                        {
                            resultList.Add(new RefData(fileIndex1, 0, fileIndex2, indexs2.GetValueZero(item.DestIndex + i)));
                        }
                        break;
                }
            }
            // Positions that only came from the expansion carry no row and are dropped.
            return resultList.Where(a => a.File1 != 0 || a.File2 != 0 || a.File3 != 0).ToArray();
        }
    }
}
