/*
 * RefData links one aligned diff row to a line index in each of up to three files. The extensions
 * treat 0 as "no line in that file". They scan an array of these rows and return runs of
 * consecutive positions where the same files lack a line, tagging each run with DiffCellType
 * values. The 2-way result has one type per run, and the 3-way result has types for the
 * file1/file2 and file2/file3 pairs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ExcelDiffCmn.Enums;

namespace ExcelDiff.Models
{
    public class RefData
    {
        public int File1 { get; set; }
        public int File2 { get; set; }
        public int File3 { get; set; }

        public RefData()
        {
        }

        /// <summary>
        /// Only the two named files are set, and the third keeps 0. If both file indexes are equal,
        /// the second line index wins. A file index outside 0–2 is ignored.
        /// </summary>
        public RefData(int fileIndex1, int lineIndex1, int fileIndex2, int lineIndex2)
        {
            switch (fileIndex1)
            {
                case 0: File1 = lineIndex1; break;
                case 1: File2 = lineIndex1; break;
                case 2: File3 = lineIndex1; break;
            }

            switch (fileIndex2)
            {
                case 0: File1 = lineIndex2; break;
                case 1: File2 = lineIndex2; break;
                case 2: File3 = lineIndex2; break;
            }
        }

        public override string ToString()
        {
            return $"{File1}, {File2}, {File3}";
        }
    }

    public static class RefDataExtensions
    {
        public static IEnumerable<Tuple<int, int, DiffCellType>> GetAddsDels(this RefData[] my)
        {
            // Runs where File1 is 0 all come before runs where File2 is 0. The result is not
            // merged into one sequence sorted by position.
            return my.getTarget2Way(refData => refData.File1 == 0, DiffCellType.NoExist_Add)
                .Concat(my.getTarget2Way(refData => refData.File2 == 0, DiffCellType.Add_NoExist));
        }

        public static IEnumerable<Tuple<int, int, DiffCellType, DiffCellType>> GetAddsDels3Way(this RefData[] my)
        {
            // Each of the six mixed patterns of missing files gets its own pair of types. Rows
            // where all three files are present or all three are missing are never returned.
            return my.getTarget3Way(refData => refData.File1 == 0 && refData.File2 != 0 && refData.File3 != 0, DiffCellType.NoExist_Add, DiffCellType.Same)
                .Concat(my.getTarget3Way(refData => refData.File1 == 0 && refData.File2 == 0 && refData.File3 != 0, DiffCellType.NoExist_NoExist, DiffCellType.NoExist_Add))
                .Concat(my.getTarget3Way(refData => refData.File1 == 0 && refData.File2 != 0 && refData.File3 == 0, DiffCellType.NoExist_Add, DiffCellType.Add_NoExist))
                .Concat(my.getTarget3Way(refData => refData.File1 != 0 && refData.File2 == 0 && refData.File3 == 0, DiffCellType.Add_NoExist, DiffCellType.NoExist_NoExist))
                .Concat(my.getTarget3Way(refData => refData.File1 != 0 && refData.File2 == 0 && refData.File3 != 0, DiffCellType.Add_NoExist, DiffCellType.NoExist_Add))
                .Concat(my.getTarget3Way(refData => refData.File1 != 0 && refData.File2 != 0 && refData.File3 == 0, DiffCellType.Same, DiffCellType.Add_NoExist));
        }

        private static IEnumerable<Tuple<int, int>> getTarget(this RefData[] my, Func<RefData, bool> func)
        {
            // The scan starts at position 1, so element 0 is never tested, and an empty array
            // throws in Enumerable.Range. Matches are grouped by position minus match count. For
            // example, matches at 2,3,4,7,8 give differences 2,2,2,5,5, which yield the inclusive
            // runs (2,4) and (7,8).
            return Enumerable.Range(1, my.Length - 1)
                .Where(r1 => func.Invoke(my[r1]))
                .Select((v, i) => new { v, i })
                .GroupBy(a => a.v - a.i, a => a.v)
                .Select(v => Tuple.Create(v.First(), v.Last()));
        }

        private static IEnumerable<Tuple<int, int, DiffCellType>> getTarget2Way(this RefData[] my, Func<RefData, bool> func, DiffCellType type)
        {
            return my.getTarget(func).Select(v => Tuple.Create(v.Item1, v.Item2, type));
        }

        private static IEnumerable<Tuple<int, int, DiffCellType, DiffCellType>> getTarget3Way(this RefData[] my, Func<RefData, bool> func, DiffCellType type12, DiffCellType type23)
        {
            return my.getTarget(func).Select(v => Tuple.Create(v.Item1, v.Item2, type12, type23));
        }
    }
}
