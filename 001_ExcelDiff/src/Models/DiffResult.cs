/*
 * Stores a grid of per-cell diff results and flattens it into object tables that interleave the
 * two or three sides row by row. Row 0 and column 0 of the grid are left null, and cells are
 * created, read and disposed from index 1 onward. The same index-0 slots in the flattened tables
 * hold header labels. Grid creation, flattening and disposal all run in nested Parallel.For loops
 * in which each iteration writes distinct slots.
 */
using System;
using System.Linq;
using System.Threading.Tasks;

namespace ExcelDiff.Models
{
    public class DiffResult : IDisposable
    {
        public DiffCellResult[,] diffCell;

        public bool IsChanged { get; set; }

        public bool IsEmpty { get; set; }

        public DiffResult(int maxRow, int maxColumn)
        {
            // Row and column 0 stay null; for example, maxRow 3 and maxColumn 4 give cells at rows
            // 1-2 and columns 1-3.
            diffCell = new DiffCellResult[maxRow, maxColumn];
            Parallel.For(1, maxRow, r =>
            {
                Parallel.For(1, maxColumn, c =>
                {
                    diffCell[r, c] = new DiffCellResult();
                });
            });

            // Counts as empty only when both sizes are zero.
            IsEmpty = maxRow == 0 && maxColumn == 0;
        }

        public DiffCellResult this[int row, int column]
        {
            get => diffCell[row, column];
            set => diffCell[row, column] = value;
        }

        /// <summary>
        /// 差分セル２行データ
        /// </summary>
        public object[,] GetData2()
        {
            // Each grid row becomes two table rows, with Data1 at 2r-1 and Data2 at 2r; for
            // example, a 3x4 grid gives a 5x4 table, and grid row 2 lands on table rows 3 and 4.
            var data = new object[(diffCell.GetLength(0) - 1) * 2 + 1, diffCell.GetLength(1)];
            Parallel.For(1, diffCell.GetLength(0), r =>
            {
                var all = Enumerable.Range(1, diffCell.GetLength(1) - 1).Select(c => diffCell[r, c]).ToList();
                // Column 0 labels each table row with the RowOffset of the first cell in that grid
                // row that has the side, or "-" when no cell has it.
                data[2 * r - 1, 0] = getRowIndex(all.FirstOrDefault(a => a.Data1 != null)?.Data1.RowOffset);
                data[2 * r, 0] = getRowIndex(all.FirstOrDefault(a => a.Data2 != null)?.Data2.RowOffset);
                Parallel.For(1, diffCell.GetLength(1), c =>
                {
                    // Header row 0 is filled once per column, during grid row 1, with the
                    // ColumnOffsets of the first cells having sides 1 and 2, comma-joined; a
                    // missing side leaves an empty part, as in "5,".
                    if (r == 1)
                    {
                        var colAll = Enumerable.Range(1, diffCell.GetLength(0) - 1).Select(r2 => diffCell[r2, c])
                            .ToList();
                        data[0, c] = $"{colAll.FirstOrDefault(a => a.Data1 != null)?.Data1.ColumnOffset}," +
                                     $"{colAll.FirstOrDefault(a => a.Data2 != null)?.Data2.ColumnOffset}";
                    }

                    data[2 * r - 1, c] = getValue(diffCell[r, c].Data1?.Value);
                    data[2 * r, c] = getValue(diffCell[r, c].Data2?.Value);
                });
            });
            return data;
        }

        private object getValue(object target)
        {
            // Text starting with "=" gets a leading apostrophe, so it stays text rather than being
            // taken as a formula when it is placed in a sheet.
            if (target is string str && str.StartsWith("=")) return "'" + str;
            return target;
        }

        /// <summary>
        /// 差分セル３行データ
        /// </summary>
        public object[,] GetData3()
        {
            // Uses the same layout with three table rows per grid row, at 3r-2, 3r-1 and 3r; for
            // example, grid row 2 lands on table rows 4, 5 and 6.
            var data = new object[(diffCell.GetLength(0) - 1) * 3 + 1, diffCell.GetLength(1)];
            Parallel.For(1, diffCell.GetLength(0), r =>
            {
                var all = Enumerable.Range(1, diffCell.GetLength(1) - 1).Select(c => diffCell[r, c]).ToList();
                data[3 * r - 2, 0] = getRowIndex(all.FirstOrDefault(a => a.Data1 != null)?.Data1.RowOffset);
                data[3 * r - 1, 0] = getRowIndex(all.FirstOrDefault(a => a.Data2 != null)?.Data2.RowOffset);
                data[3 * r, 0] = getRowIndex(all.FirstOrDefault(a => a.Data3 != null)?.Data3.RowOffset);
                Parallel.For(1, diffCell.GetLength(1), c =>
                {
                    if (r == 1)
                    {
                        var colAll = Enumerable.Range(1, diffCell.GetLength(0) - 1).Select(r2 => diffCell[r2, c])
                            .ToList();
                        data[0, c] = $"{colAll.FirstOrDefault(a => a.Data1 != null)?.Data1.ColumnOffset}," +
                                     $"{colAll.FirstOrDefault(a => a.Data2 != null)?.Data2.ColumnOffset}," +
                                     $"{colAll.FirstOrDefault(a => a.Data3 != null)?.Data3.ColumnOffset}";
                    }

                    data[3 * r - 2, c] = getValue(diffCell[r, c].Data1?.Value);
                    data[3 * r - 1, c] = getValue(diffCell[r, c].Data2?.Value);
                    data[3 * r, c] = getValue(diffCell[r, c].Data3?.Value);
                });
            });
            return data;
        }

        private object getRowIndex(int? target)
        {
            if (target.HasValue == false) return "-";
            return target.Value;
        }

        public void Dispose()
        {
            // Starts at 1 like the constructor, matching the cells that were created.
            Parallel.For(1, diffCell.GetLength(0), r =>
            {
                Parallel.For(1, diffCell.GetLength(1), c =>
                {
                    diffCell[r, c].Dispose();
                    diffCell[r, c] = null;
                });
            });
            diffCell = null;
        }
    }
}
