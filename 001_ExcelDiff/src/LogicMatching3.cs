/*
 * Aligns the rows of three sheets into RefData entries. File1, File2 and File3 each hold a row
 * position in one sheet, and zero means that sheet has no such row. MatchingTitle pairs rows whose
 * key strings are equal, and sends keys that occur more than once to matching. matching aligns
 * joined row strings with a DiffEngine diff of sheet 1 against sheet 2 and of sheet 2 against
 * sheet 3. Matching feeds whole sheets straight into matching, and position 0 of every input list
 * is left out of the pairing.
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
    class LogicMatching3
    {

        /// <summary>
        /// Takes three key lists and six functions, each returning the joined row string for a row
        /// position in one sheet of a sheet pairing. Keys are matched first, then leftover sheet 2
        /// and sheet 3 rows are placed. Finally the entries are rebuilt into sheet 1 order, with
        /// sheet 2 only and sheet 3 only rows threaded in after the row before them.
        /// </summary>
        public static RefData[] MatchingTitle(
Func<IEnumerable<string>> funcGetKeys1,
Func<IEnumerable<string>> funcGetKeys2,
Func<IEnumerable<string>> funcGetKeys3,
Func<int, string> getRowColumnJoin12_1,
Func<int, string> getRowColumnJoin12_2,
Func<int, string> getRowColumnJoin13_1,
Func<int, string> getRowColumnJoin13_3,
Func<int, string> getRowColumnJoin23_2,
Func<int, string> getRowColumnJoin23_3)
        {
            // The three key lists are built in parallel, and every later .Result blocks until its
            // list is ready.
            Task<string[]> keys1Task = Task.Run(() => funcGetKeys1().ToArray());
            Task<string[]> keys2Task = Task.Run(() => funcGetKeys2().ToArray());
            Task<string[]> keys3Task = Task.Run(() => funcGetKeys3().ToArray());
            List<RefData> result = new List<RefData>();

            // A blank entry starts the list ahead of any match.
            result.Add(new RefData());
            // Each pair keeps its key's position in keys1, and Skip(1) leaves out position 0.
            foreach (var key in keys1Task.Result.Select((v, i) => new { v, i }).Skip(1))
            {
                // Skips a row that an earlier duplicate-key pass has already placed.
                if (result.Any(a => a.File1 == key.i)) continue;

                // Occurrence counts per sheet, again ignoring position 0, choose the branch below.
                int count1 = keys1Task.Result.Skip(1).Count(v => v == key.v);
                int count2 = keys2Task.Result.Skip(1).Count(v => v == key.v);
                int count3 = keys3Task.Result.Skip(1).Count(v => v == key.v);

                // The key exists only in sheet 1, so the row stands alone.
                if (count2 == 0 && count3 == 0)
                {
                    result.Add(new RefData { File1 = key.i, File2 = 0, File3 = 0 });
                }
                else if ((count1 == 1 && count2 == 1 && count3 == 1) || (count1 == 1 && count2 == 1 && count3 == 0) || (count1 == 1 && count2 == 0 && count3 == 1))
                {
                    // The key is unique in sheet 1 and occurs at most once in each other sheet.
                    // The row is linked to that position, or to 0 when IndexOf gives -1 or another
                    // entry already holds the position. For example, counts 1, 1, 0 give index_3
                    // of -1, so File3 is 0.
                    var index_2 = keys2Task.Result.IndexOf(key.v);
                    var index_3 = keys3Task.Result.IndexOf(key.v);
                    result.Add(new RefData
                    {
                        File1 = key.i,
                        File2 = !result.Any(a => a.File2 == index_2) && index_2 != -1 ? index_2 : 0,
                        File3 = !result.Any(a => a.File3 == index_3) && index_3 != -1 ? index_3 : 0
                    });
                }
                else if (count1 > 1 || count2 > 1 || count3 > 1)
                {
                    // For a duplicate key, every unused position of it in each sheet (skipping 0)
                    // is collected, and the joined row strings are handed to matching so the diff
                    // decides which duplicates pair up. The filters read result before AddRange
                    // runs, because the .Result calls below block until they finish.
                    var indexs1 = Task.Run(() => keys1Task.Result.IndexsOf(key.v)
                                  .Where(a => a != 0 && !result.Any(b => b.File1 == a)).ToArray());
                    var indexs2 = Task.Run(() => keys2Task.Result.IndexsOf(key.v)
                                  .Where(a => a != 0 && !result.Any(b => b.File2 == a)).ToArray());
                    var indexs3 = Task.Run(() => keys3Task.Result.IndexsOf(key.v)
                                  .Where(a => a != 0 && !result.Any(b => b.File3 == a)).ToArray());
                    var dataT12_1 = Task.Run(() => indexs1.Result.Select(a => getRowColumnJoin12_1(a)).ToArray());
                    var dataT12_2 = Task.Run(() => indexs2.Result.Select(a => getRowColumnJoin12_2(a)).ToArray());
                    var dataT23_2 = Task.Run(() => indexs2.Result.Select(a => getRowColumnJoin23_2(a)).ToArray());
                    var dataT23_3 = Task.Run(() => indexs3.Result.Select(a => getRowColumnJoin23_3(a)).ToArray());
                    var dataT13_1 = Task.Run(() => indexs1.Result.Select(a => getRowColumnJoin13_1(a)).ToArray());
                    var dataT13_3 = Task.Run(() => indexs3.Result.Select(a => getRowColumnJoin13_3(a)).ToArray());

                    result.AddRange(matching(
                        indexs1.Result, indexs2.Result, indexs3.Result,
                        dataT12_1.Result, dataT12_2.Result, dataT23_2.Result, dataT23_3.Result, dataT13_1.Result, dataT13_3.Result));
                }
                else
                {
                    throw new ApplicationException();
                }
            }

            //file3 file2 にしかないタイトルに対してresultにインデックスを挿入

            foreach (var key2 in keys2Task.Result.Select((v, i) => new { v, i }).Where(a => a.i != 0 && !result.Any(b => b.File2 == a.i)).ToList())
            {
                // Handles sheet 2 rows that are still unplaced. The new entry goes right after the
                // entry holding the previous sheet 2 row; when none exists, FindIndex gives -1 and
                // the entry lands at position 0.
                var index = result.FindIndex(b => b.File2 == key2.i - 1);

                var count2 = keys2Task.Result.Skip(1).Count(a => a == key2.v);
                var count3 = keys3Task.Result.Skip(1).Count(a => a == key2.v);

                // The key is absent from sheet 3, so this is a sheet 2 only row.
                if (count3 == 0)
                {
                    result.Insert(index + 1, new RefData { File1 = 0, File2 = key2.i, File3 = 0 });
                }
                else if (count2 == 1 && count3 == 1)
                {
                    // The key is unique in both sheet 2 and sheet 3, so the rows are paired unless
                    // the sheet 3 position is missing or already taken.
                    var index_3 = keys3Task.Result.IndexOf(key2.v);
                    result.Insert(index + 1, new RefData
                    {
                        File1 = 0,
                        File2 = key2.i,
                        File3 = !result.Any(a => a.File3 == index_3) && index_3 != -1 ? index_3 : 0
                    });
                }
                else if (count2 > 1 || count3 > 1)
                {
                    // Duplicates between sheets 2 and 3 go to LogicMatching.MatchingSub with their
                    // unused positions and joined row strings, and its entries are appended at the
                    // end.
                    var indexs2 = Task.Run(() => keys2Task.Result.IndexsOf(key2.v)
                                  .Where(a => a != 0 && !result.Any(b => b.File2 == a)).ToArray());
                    var indexs3 = Task.Run(() => keys3Task.Result.IndexsOf(key2.v)
                                  .Where(a => a != 0 && !result.Any(b => b.File3 == a)).ToArray());
                    var dataT23_2 = Task.Run(() => indexs2.Result.Select(a => getRowColumnJoin23_2(a)).ToArray());
                    var dataT23_3 = Task.Run(() => indexs3.Result.Select(a => getRowColumnJoin23_3(a)).ToArray());

                    result.AddRange(
                        LogicMatching.MatchingSub(
                            indexs2.Result, indexs3.Result,
                            dataT23_2.Result, dataT23_3.Result,
                            1, 2));
                }
                else
                {
                    throw new ApplicationException();
                }
            }


            foreach (var key3 in keys3Task.Result.Select((v, i) => new { v, i }).Where(a => a.i != 0 && !result.Any(b => b.File3 == a.i)).ToList())
            {
                // Each remaining sheet 3 row becomes a sheet 3 only entry, placed by InsertWithKey
                // against the entry that holds the previous sheet 3 row.
                result.InsertWithKey(new RefData { File1 = 0, File2 = 0, File3 = key3.i }, a => a.File3 == key3.i - 1);
            }

            List<RefData> resultSort1 = new List<RefData>();

            // The final order starts from entries that have a sheet 1 row, sorted by that row.
            var file1order = result.Where(a => a.File1 != 0).OrderBy(a => a.File1);
            var file2order = result.Where(a => a.File1 == 0 && a.File2 != 0).OrderBy(a => a.File2);
            // OrderBy is stable and File2 is zero for all of these entries, so they keep the order
            // they have in result.
            var file3order = result.Where(a => a.File1 == 0 && a.File2 == 0 && a.File3 != 0).OrderBy(a => a.File2);

            resultSort1 = file1order.ToList();

            //file1_orderのFile2-1を探してindex+1
            foreach (var item in file2order)
            {
                // Each sheet 2 only entry goes after the entry holding the previous sheet 2 row,
                // or at the front when none does. For example, with (1,1,0),(2,3,0) the entry
                // (0,2,0) finds File2 1 at index 0 and is inserted at index 1, between them.
                int index = resultSort1.FindIndex(a => a.File2 == item.File2 - 1);
                resultSort1.Insert(index + 1, item);
            }

            //file1_order,file2_order後のFile3-1を探してindex+1
            foreach (var item in file3order)
            {
                // Sheet 3 only entries are threaded the same way, keyed on the previous sheet 3
                // row, against a list that now also holds the sheet 2 only entries.
                int index = resultSort1.FindIndex(a => a.File3 == item.File3 - 1);
                resultSort1.Insert(index + 1, item);
            }

            // The first entry of result goes back to slot 0; the three groups above leave out any
            // entry whose positions are all zero.
            resultSort1.Insert(0, result.First());
            return resultSort1.ToArray();
        }

        /// <summary>
        /// Aligns whole sheets using their joined row strings, with element 0 of each list left
        /// out. The counts of the 12_1, 12_2 and 13_3 lists are used as the sizes of sheets 1, 2
        /// and 3.
        /// </summary>
        public static RefData[] Matching(
            Func<IEnumerable<string>> getAllJoin12_1,           //n行目
            Func<IEnumerable<string>> getAllJoin12_2,           //n+1行目
            Func<IEnumerable<string>> getAllJoin13_1,           //n行目
            Func<IEnumerable<string>> getAllJoin13_3,           //n+2行目
            Func<IEnumerable<string>> getAllJoin23_2,           //n行目
            Func<IEnumerable<string>> getAllJoin23_3            //n+1行目
            )
        {
            // Only these three lists are needed for the size checks; the same functions are
            // invoked again below to build the diff input.
            var _getAllJoin12_1 = Task.Run(() => getAllJoin12_1().ToArray());
            var _getAllJoin12_2 = Task.Run(() => getAllJoin12_2().ToArray());
            var _getAllJoin13_3 = Task.Run(() => getAllJoin13_3().ToArray());


            // A count of 1 means the list holds only element 0, so the sheet has no rows; with all
            // three sheets empty there is nothing to align.
            if (_getAllJoin12_1.Result.Count() == 1 && _getAllJoin12_2.Result.Count() == 1 && _getAllJoin13_3.Result.Count() == 1)
            {
                //0
                return null;
            }
            else if (_getAllJoin12_1.Result.Count() == 1 && _getAllJoin12_2.Result.Count() > 1 && _getAllJoin13_3.Result.Count() == 1)
            {
                //2
                RefData[] _resultArray = new RefData[_getAllJoin12_2.Result.Count()];
                // When only one sheet has rows, each row becomes its own entry numbered 1 to
                // Count-1, and slot 0 of the array stays null. For example, a sheet 2 list of 4
                // elements gives null, (0,1,0), (0,2,0), (0,3,0).
                for (int i = 1; i < _resultArray.GetLength(0); i++)
                {
                    _resultArray[i] = new RefData { File1 = 0, File2 = i, File3 = 0 };
                }
                return _resultArray;
            }
            else if (_getAllJoin12_1.Result.Count() > 1 && _getAllJoin12_2.Result.Count() == 1 && _getAllJoin13_3.Result.Count() == 1)
            {
                //2
                RefData[] _resultArray = new RefData[_getAllJoin12_1.Result.Count()];
                // Only sheet 1 has rows, so the same layout is used with File1 set.
                for (int i = 1; i < _resultArray.GetLength(0); i++)
                {
                    _resultArray[i] = new RefData { File1 = i, File2 = 0, File3 = 0 };
                }
                return _resultArray;
            }
            else if (_getAllJoin12_1.Result.Count() == 1 && _getAllJoin12_2.Result.Count() == 1 && _getAllJoin13_3.Result.Count() > 1)
            {
                //2
                RefData[] _resultArray = new RefData[_getAllJoin13_3.Result.Count()];
                // Only sheet 3 has rows, so the same layout is used with File3 set.
                for (int i = 1; i < _resultArray.GetLength(0); i++)
                {
                    _resultArray[i] = new RefData { File1 = 0, File2 = 0, File3 = i };
                }
                return _resultArray;
            }

            // Any other mix, including two sheets with rows and one empty, goes through the diff,
            // and the blank entry leads the result.
            List<RefData> resultList = new List<RefData> { new RefData() };

            //file1とfile2,file2とfile3,file1とfile3で比較するための行config情報を取得
            var data12_1 = Task.Run(() => getAllJoin12_1().Skip(1).ToArray());
            var data12_2 = Task.Run(() => getAllJoin12_2().Skip(1).ToArray());
            var data23_2 = Task.Run(() => getAllJoin23_2().Skip(1).ToArray());
            var data23_3 = Task.Run(() => getAllJoin23_3().Skip(1).ToArray());
            var data13_1 = Task.Run(() => getAllJoin13_1().Skip(1).ToArray());
            var data13_3 = Task.Run(() => getAllJoin13_3().Skip(1).ToArray());

            // The row numbers run from 1 to Count-1, because Skip(1) followed by i + 1 maps list
            // position p to row p + 1. A list of 4 elements gives {1,2,3}, lining up with data
            // arrays that also dropped element 0.
            resultList.AddRange(
                matching(
                _getAllJoin12_1.Result.Skip(1).Select((v, i) => i + 1).ToArray(),
                _getAllJoin12_2.Result.Skip(1).Select((v, i) => i + 1).ToArray(),
                _getAllJoin13_3.Result.Skip(1).Select((v, i) => i + 1).ToArray(),
                data12_1.Result,
                data12_2.Result,
                data23_2.Result,
                data23_3.Result,
                data13_1.Result,
                data13_3.Result)
            );

            return resultList.ToArray();
        }

        /// <summary>
        /// Turns diff spans into entries, using the indexs arrays to translate a position in a data
        /// array into the row number to store. Sheet 1/2 results are appended in diff order, and
        /// sheet 2/3 results are then merged into them.
        /// </summary>
        static RefData[] matching(
            int[] indexs1,
            int[] indexs2,
            int[] indexs3,
            string[] data12_1,
            string[] data12_2,
            string[] data23_2,
            string[] data23_3,
            string[] data13_1,
            string[] data13_3)
        {
            List<RefData> resultList = new List<RefData>();
            var diffResult = Task.Run(() =>
            {
                // Both lists are expanded to countMax, the longer list's length, before diffing.
                int countMax = new int[] {
                data12_1.Count(),
                data12_2.Count() }.Max();
                DiffEngine diff = new DiffEngine();
                diff.ProcessDiff(
                    new DiffList_TextData(data12_1.Expand(countMax)),
                    new DiffList_TextData(data12_2.Expand(countMax)),
                    DiffEngineLevel.SlowPerfect);
                return diff.DiffReport();
            });

            //File23_Diff=====================================================================
            var diffResult23 = Task.Run(() =>
            {
                // Runs the same diff with sheet 2 as the source and sheet 3 as the destination.
                int countMax = new int[] {
                data23_2.Count(),
                data23_3.Count() }.Max();
                DiffEngine diff23 = new DiffEngine();
                diff23.ProcessDiff(
                    new DiffList_TextData(data23_2.Expand(countMax)),
                    new DiffList_TextData(data23_3.Expand(countMax)),
                    DiffEngineLevel.SlowPerfect);
                return diff23.DiffReport();
            });
            var diffResult13 = Task.Run(() =>
            {
                int countMax = new int[] {
                data13_1.Count(),
                data13_3.Count() }.Max();
                DiffEngine diff13 = new DiffEngine();
                diff13.ProcessDiff(
                    new DiffList_TextData(data13_1.Expand(countMax)),
                    new DiffList_TextData(data13_3.Expand(countMax)),
                    DiffEngineLevel.SlowPerfect);
                return diff13.DiffReport();
            });

            // Sheet 1/2 spans are read in order, so entries are appended in the order the diff
            // reports them.
            foreach (DiffResultSpan item in diffResult.Result)
            {
                switch (item.Status)
                {
                    // NoChange and Replace both pair rows position by position, so rows the diff
                    // reports as replaced still share one entry. For example, SourceIndex 2,
                    // DestIndex 0 and Length 2 add (indexs1 at 2, indexs2 at 0) and (indexs1 at 3,
                    // indexs2 at 1).
                    case DiffResultSpanStatus.NoChange:
                    case DiffResultSpanStatus.Replace:
                        {
                            int destIndex = item.DestIndex;             //キー1でない方
                            int sourceIndex = item.SourceIndex;         //キー1
                            for (int i = 1; i <= item.Length; i++)
                            {
                                resultList.Add(new RefData
                                {
                                    File1 = indexs1.GetValueZero(sourceIndex),
                                    File2 = indexs2.GetValueZero(destIndex)
                                });
                                destIndex++;
                                sourceIndex++;
                            }
                            break;
                        }
                    // These are rows found only in the sheet 1 list.
                    case DiffResultSpanStatus.DeleteSource:
                        {
                            int sourceIndex = item.SourceIndex;
                            for (int i = 1; i <= item.Length; i++)
                            {
                                resultList.Add(new RefData { File1 = indexs1.GetValueZero(sourceIndex), File2 = 0 });
                                sourceIndex++;
                            }
                            break;
                        }
                    // These are rows found only in the sheet 2 list.
                    case DiffResultSpanStatus.AddDestination:
                        {
                            int destIndex = item.DestIndex;
                            for (int i = 1; i <= item.Length; i++)
                            {
                                resultList.Add(new RefData { File1 = 0, File2 = indexs2.GetValueZero(destIndex) });
                                destIndex++;
                            }
                            break;
                        }
                }
            }
            // Sheet 2/3 spans merge into the entries built above, and this is the only place File3
            // is set. As a result, a sheet 1 row shares an entry with a sheet 3 row only through a
            // common sheet 2 row.
            foreach (DiffResultSpan item in diffResult23.Result)
            {
                switch (item.Status)
                {
                    case DiffResultSpanStatus.NoChange:
                    case DiffResultSpanStatus.Replace:
                        {
                            int destIndex = item.DestIndex;             //キー1でない方
                            int sourceIndex = item.SourceIndex;         //キー1
                            for (int i = 1; i <= item.Length; i++)
                            {
                                // A file 2 row already paired with file 1 gets its file 3 partner
                                // added to that same entry. A zero row number (a position that only
                                // pads the shorter list) is no file 2 row and joins no entry.
                                var tmp = indexs2.GetValueZero(sourceIndex) == 0 ? null : resultList.FirstOrDefault(a => a.File2 == indexs2.GetValueZero(sourceIndex));
                                // If no entry holds this sheet 2 row yet, a new one is created. It
                                // goes at the front when its sheet 3 position is the first, and
                                // otherwise InsertWithKey places it next to the entry holding the
                                // previous sheet 3 row.
                                if (tmp != null)
                                {
                                    tmp.File3 = indexs3.GetValueZero(destIndex);
                                }
                                else
                                {
                                    var a = new RefData { File1 = 0, File2 = indexs2.GetValueZero(sourceIndex), File3 = indexs3.GetValueZero(destIndex) };
                                    if (destIndex == 0)
                                    {
                                        resultList.Insert(0, a);
                                    }
                                    else
                                    {
                                        resultList.InsertWithKey(
                                            a,
                                            b => b.File3 == indexs3.GetValueZero(destIndex - 1)
                                            );
                                    }
                                }
                                destIndex++;
                                sourceIndex++;
                            }
                            break;
                        }
                    // A sheet 2 row without a sheet 3 partner clears File3 on its existing entry,
                    // or else gets a new entry placed by the previous sheet 2 row. Zero row
                    // numbers are skipped.
                    case DiffResultSpanStatus.DeleteSource:
                        {
                            int sourceIndex = item.SourceIndex;
                            for (int i = 1; i <= item.Length; i++)
                            {
                                if (indexs2.GetValueZero(sourceIndex) != 0)
                                {
                                    var tmp = resultList.FirstOrDefault(a => a.File2 == indexs2.GetValueZero(sourceIndex));
                                    if (tmp != null)
                                    {
                                        tmp.File3 = 0;
                                    }
                                    else
                                    {
                                        var a = new RefData { File1 = 0, File2 = indexs2.GetValueZero(sourceIndex), File3 = 0 };

                                        if (sourceIndex == 0)
                                        {
                                            resultList.Insert(0, a);
                                        }
                                        else
                                        {
                                            resultList.InsertWithKey(
                                                a,
                                                b => b.File2 == indexs2.GetValueZero(sourceIndex - 1)
                                                );
                                        }
                                    }
                                }
                                sourceIndex++;
                            }
                            break;
                        }
                    // A sheet 3 only row is placed by the previous sheet 3 row, or at the front
                    // when its position is 0. Zero row numbers are skipped.
                    case DiffResultSpanStatus.AddDestination:
                        {
                            int destIndex = item.DestIndex;
                            for (int i = 1; i <= item.Length; i++)
                            {
                                if (indexs3.GetValueZero(destIndex) != 0)
                                {
                                    var a = new RefData { File1 = 0, File2 = 0, File3 = indexs3.GetValueZero(destIndex) };

                                    if (destIndex == 0)
                                    {
                                        resultList.Insert(0, a);
                                    }
                                    else
                                    {
                                        resultList.InsertWithKey(
                                            a,
                                            b => b.File3 == indexs3.GetValueZero(destIndex - 1)
                                            );
                                    }
                                }
                                destIndex++;
                            }
                            break;
                        }
                }
            }
            // Drops entries with no row in any sheet, such as a pairing of two padded positions.
            return resultList.Where(a => a.File1 != 0 || a.File2 != 0 || a.File3 != 0).ToArray();
        }
    }
}
