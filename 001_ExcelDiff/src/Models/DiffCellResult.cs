/*
 * Per-cell diff outcome holding up to three cell sides, the 1-2 and 2-3 diff types, and the
 * collected comment lines.
 */
using System;
using System.Collections.Generic;
using ExcelDiffCmn.Enums;

namespace ExcelDiff.Models
{
    public class DiffCellResult : IDisposable
    {
        public List<string> Comments { get; set; } = new List<string>();

        /// <summary>
        /// Comment lines are joined with CRLF.
        /// </summary>
        public string Comment => string.Join("\r\n", Comments.ToArray());

        public DiffCellData Data1 { get; set; }

        public DiffCellData Data2 { get; set; }

        public DiffCellData Data3 { get; set; }

        public DiffCellType DiffType { get; set; }
        public DiffCellType DiffType23 { get; set; }

        /// <summary>
        /// True only when both the 1-2 and the 2-3 types match the arguments.
        /// </summary>
        public bool CheckDiffType23(DiffCellType type12, DiffCellType type23)
        {
            return DiffType == type12 && DiffType23 == type23;
        }

        /// <summary>
        /// Disposes each non-null side and drops every reference, including the comment list.
        /// </summary>
        public void Dispose()
        {
            Comments = null;
            Data1?.Dispose();
            Data1 = null;
            Data2?.Dispose();
            Data2 = null;
            Data3?.Dispose();
            Data3 = null;
        }
    }
}
