// Stand-in for Excel, a host program that does not exist here: Range and its formatting objects over ClosedXML.
// Colours at this interface are Excel colour numbers (BGR int); ColorIndex uses Excel's 56-colour palette.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using ClosedXML.Excel;
using NetOffice.ExcelApi.Enums;

namespace NetOffice.ExcelApi
{
    internal struct Area
    {
        public int R1, C1, R2, C2;
        public Area(int r1, int c1, int r2, int c2) { R1 = r1; C1 = c1; R2 = r2; C2 = c2; }
        public int Rows => R2 - R1 + 1;
        public int Cols => C2 - C1 + 1;
    }

    internal enum RangeMode { Cells, Rows, Columns }

    internal static class Address
    {
        public const int MaxRow = 1048576, MaxCol = 16384;

        public static string Col(int c) { var s = ""; for (; c > 0; c = (c - 1) / 26) s = (char)('A' + (c - 1) % 26) + s; return s; }

        public static string Cell(int r, int c, bool absRow = true, bool absCol = true) => (absCol ? "$" : "") + Col(c) + (absRow ? "$" : "") + r;

        /// <summary>Excel's form: $A$1, $A$1:$B$2, $1:$3 for whole rows, $A:$C for whole columns.</summary>
        public static string Of(Area a)
        {
            if (a.C1 == 1 && a.C2 == MaxCol) return "$" + a.R1 + ":$" + a.R2;
            if (a.R1 == 1 && a.R2 == MaxRow) return "$" + Col(a.C1) + ":$" + Col(a.C2);
            return a.R1 == a.R2 && a.C1 == a.C2 ? Cell(a.R1, a.C1) : Cell(a.R1, a.C1) + ":" + Cell(a.R2, a.C2);
        }

        private static readonly Regex part = new Regex(@"^\$?([A-Za-z]{1,3})?\$?(\d+)?$");

        /// <summary>"A1", "A1:B2", "A:C", "3:7" (with or without $).</summary>
        public static Area Parse(string s)
        {
            var ends = s.Trim().Split(':');
            if (ends.Length > 2) throw new System.Runtime.InteropServices.COMException("Bad address: " + s);
            var a = Point(ends[0], s);
            var b = ends.Length == 2 ? Point(ends[1], s) : a;
            int r1 = a.r ?? 1, r2 = b.r ?? MaxRow, c1 = a.c ?? 1, c2 = b.c ?? MaxCol;
            if (ends.Length == 1 && (a.r == null || a.c == null)) throw new System.Runtime.InteropServices.COMException("Bad address: " + s);
            return new Area(Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2));
        }

        private static (int? r, int? c) Point(string p, string whole)
        {
            var m = part.Match(p.Trim());
            if (!m.Success || p.Trim().Length == 0 || p.Trim() == "$") throw new System.Runtime.InteropServices.COMException("Bad address: " + whole);
            int? c = null;
            if (m.Groups[1].Success) { c = 0; foreach (char ch in m.Groups[1].Value.ToUpperInvariant()) c = c * 26 + ch - 'A' + 1; }
            int? r = m.Groups[2].Success ? int.Parse(m.Groups[2].Value) : (int?)null;
            if (r < 1 || r > MaxRow || c > MaxCol) throw new System.Runtime.InteropServices.COMException("Bad address: " + whole);
            return (r, c);
        }
    }

    internal static class Cell
    {
        public static object Get(IXLCell c)
        {
            XLCellValue v;
            try { v = c.Value; } catch { v = c.CachedValue; }
            switch (v.Type)
            {
                case XLDataType.Blank: return null;
                case XLDataType.Boolean: return v.GetBoolean();
                case XLDataType.Number: return v.GetNumber();
                case XLDataType.Text: return v.GetText();
                case XLDataType.DateTime: return v.GetDateTime();
                case XLDataType.TimeSpan: return v.GetTimeSpan().TotalDays;
                default: return c.GetFormattedString();
            }
        }

        /// <summary>A string starting with "=" becomes a formula unless the cell is formatted as text ("@").</summary>
        public static void Set(IXLCell c, object v)
        {
            switch (v)
            {
                case null: c.Value = Blank.Value; break;
                case string s when s.Length > 1 && s[0] == '=' && c.Style.NumberFormat.Format != "@": c.FormulaA1 = s.Substring(1); break;
                case string s: c.Value = s; break;
                case bool b: c.Value = b; break;
                case DateTime d: c.Value = d; break;
                case IConvertible n when !(v is char): c.Value = Convert.ToDouble(n); break;
                default: c.Value = v.ToString(); break;
            }
        }
    }

    internal static class Colors
    {
        public static XLColor FromExcel(int bgr) => XLColor.FromArgb(bgr & 0xFF, (bgr >> 8) & 0xFF, (bgr >> 16) & 0xFF);

        public static int ToExcel(XLColor c, int fallback)
        {
            try
            {
                if (c == null || c.ColorType == XLColorType.Theme) return fallback;
                var d = c.Color;
                return d.A == 0 && d.R == 0 && d.G == 0 && d.B == 0 ? fallback : d.R | (d.G << 8) | (d.B << 16);
            }
            catch { return fallback; }
        }

        /// <summary>Excel's ColorIndex n (1..56) is the legacy palette entry n + 7.</summary>
        public static XLColor FromIndex(int index) => XLColor.FromIndex(index + 7);

        public static int ToIndex(XLColor c, int none)
        {
            int bgr = ToExcel(c, -1);
            if (bgr < 0) return none;
            for (int i = 1; i <= 56; i++) if (ToExcel(FromIndex(i), -2) == bgr) return i;
            return none;
        }
    }

    public class Range : IEnumerable<Range>, IDisposable
    {
        internal readonly List<Area> areas;
        internal readonly RangeMode mode;
        internal object pending;

        internal Range(Worksheet ws, IEnumerable<Area> areas, RangeMode mode = RangeMode.Cells)
        {
            Worksheet = ws; this.areas = areas.ToList(); this.mode = mode;
        }

        /// <summary>Lets VB's late-bound <c>cells(r, c) = value</c> reach the cell's Value (VB binds through these).</summary>
        public static implicit operator Range(string v) => new Range(null, new Area[0]) { pending = v };
        public static implicit operator Range(double v) => new Range(null, new Area[0]) { pending = v };
        public static implicit operator Range(bool v) => new Range(null, new Area[0]) { pending = v };
        public static implicit operator Range(Array v) => new Range(null, new Area[0]) { pending = v };

        public Worksheet Worksheet { get; }
        public object Parent => Worksheet;
        public Application Application => Worksheet.Application;
        public bool IsDisposed { get; private set; }
        /// <summary>
        /// Dispose only sets IsDisposed and releases nothing, whereas NetOffice's Dispose releases
        /// the underlying COM proxy.
        /// </summary>
        public void Dispose() { IsDisposed = true; }

        private IXLWorksheet Xl => Worksheet.xl;
        private Area First => areas[0];
        private IXLCell FirstCell => Xl.Cell(First.R1, First.C1);
        private IEnumerable<IXLRange> XlRanges => areas.Select(a => Xl.Range(a.R1, a.C1, a.R2, a.C2));
        private Range Make(IEnumerable<Area> a, RangeMode m = RangeMode.Cells) => new Range(Worksheet, a, m);

        /// <summary>The styles of the areas; whole rows, whole columns and the whole sheet go through their row,
        /// column or sheet style, so formatting them does not touch every cell.</summary>
        internal IEnumerable<IXLStyle> Styles => areas.Select(a => Style(a.R1, a.C1, a.R2, a.C2));

        private IXLStyle Style(int r1, int c1, int r2, int c2)
        {
            bool rows = c1 == 1 && c2 == ExcelApi.Address.MaxCol, cols = r1 == 1 && r2 == ExcelApi.Address.MaxRow;
            return rows && cols ? Xl.Style : rows ? Xl.Rows(r1, r2).Style : cols ? Xl.Columns(c1, c2).Style : Xl.Range(r1, c1, r2, c2).Style;
        }

        private void SetStyle(int r1, int c1, int r2, int c2, IXLStyle style)
        {
            bool rows = c1 == 1 && c2 == ExcelApi.Address.MaxCol, cols = r1 == 1 && r2 == ExcelApi.Address.MaxRow;
            if (rows && cols) Xl.Style = style; else if (rows) Xl.Rows(r1, r2).Style = style; else if (cols) Xl.Columns(c1, c2).Style = style; else Xl.Range(r1, c1, r2, c2).Style = style;
        }

        /// <summary>Cells(row, column) relative to the top-left of the first area; one index counts cells row by row,
        /// or rows / columns for Rows and Columns; a string names columns ("B:B") or rows.</summary>
        public Range this[object RowIndex, object ColumnIndex = null]
        {
            get
            {
                var f = First;
                if (RowIndex is string s && !int.TryParse(s, out _)) return Make(new[] { ExcelApi.Address.Parse(s.Contains(":") || mode != RangeMode.Columns ? s : s + ":" + s) }, mode);
                int i = Convert.ToInt32(RowIndex);
                if (ColumnIndex != null) { int r = f.R1 + i - 1, c = f.C1 + Convert.ToInt32(ColumnIndex) - 1; return Make(new[] { new Area(r, c, r, c) }); }
                switch (mode)
                {
                    case RangeMode.Rows: return Make(new[] { new Area(f.R1 + i - 1, f.C1, f.R1 + i - 1, f.C2) });
                    case RangeMode.Columns: return Make(new[] { new Area(f.R1, f.C1 + i - 1, f.R2, f.C1 + i - 1) });
                    default: { int r = f.R1 + (i - 1) / f.Cols, c = f.C1 + (i - 1) % f.Cols; return Make(new[] { new Area(r, c, r, c) }); }
                }
            }
            set => this[RowIndex, ColumnIndex].Value = value?.pending ?? value?.Value;
        }

        public Range Cells => Make(areas);
        public Range Rows => Make(areas, RangeMode.Rows);
        public Range Columns => Make(areas, RangeMode.Columns);
        public Areas Areas => new Areas(this);
        public int Row => First.R1;
        public int Column => First.C1;
        public string Address => string.Join(",", areas.Select(ExcelApi.Address.Of));

        public int Count
        {
            get
            {
                // The count is capped at int.MaxValue; Excel's Count raises an overflow error for
                // ranges with more cells than that, such as the whole sheet.
                long n = mode == RangeMode.Rows ? First.Rows : mode == RangeMode.Columns ? First.Cols : areas.Sum(a => (long)a.Rows * a.Cols);
                return (int)Math.Min(n, int.MaxValue);
            }
        }

        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();

        public IEnumerator<Range> GetEnumerator()
        {
            int n = mode == RangeMode.Cells ? 0 : Count;
            if (mode != RangeMode.Cells) for (int i = 1; i <= n; i++) yield return this[i];
            else foreach (var a in areas) for (int r = a.R1; r <= a.R2; r++) for (int c = a.C1; c <= a.C2; c++) yield return Make(new[] { new Area(r, c, r, c) });
        }

        /// <summary>One value for a single cell, else a 1-based object[,] over the first area.</summary>
        private object Read(Func<IXLCell, object> f)
        {
            lock (Application.Sync)
            {
                var a = First;
                if (a.Rows == 1 && a.Cols == 1) return f(FirstCell);
                var arr = (object[,])Array.CreateInstance(typeof(object), new[] { a.Rows, a.Cols }, new[] { 1, 1 });
                foreach (var cell in Xl.Range(a.R1, a.C1, a.R2, a.C2).CellsUsed(XLCellsUsedOptions.AllContents))
                    arr[cell.Address.RowNumber - a.R1 + 1, cell.Address.ColumnNumber - a.C1 + 1] = f(cell);
                if (f != (Func<IXLCell, object>)Cell.Get)
                    for (int r = 1; r <= a.Rows; r++) for (int c = 1; c <= a.Cols; c++) if (arr[r, c] == null) arr[r, c] = "";
                return arr;
            }
        }

        /// <summary>A 2-D array fills the block from its top-left (a 1-D array fills the first row); anything else
        /// goes into every cell.</summary>
        public object Value
        {
            get => Read(Cell.Get);
            // An array goes only into the first area, and cells beyond a smaller array keep their
            // old contents; Excel instead fills the surplus cells with #N/A and repeats a 1-D
            // array down every row of the range.
            set
            {
                lock (Application.Sync)
                {
                    var a = First;
                    if (value is Array arr && arr.Rank == 2)
                    {
                        int r0 = arr.GetLowerBound(0), c0 = arr.GetLowerBound(1);
                        for (int r = 0; r < Math.Min(a.Rows, arr.GetLength(0)); r++)
                            for (int c = 0; c < Math.Min(a.Cols, arr.GetLength(1)); c++)
                                Cell.Set(Xl.Cell(a.R1 + r, a.C1 + c), arr.GetValue(r0 + r, c0 + c));
                    }
                    else if (value is Array row && row.Rank == 1)
                    {
                        for (int c = 0; c < Math.Min(a.Cols, row.Length); c++) Cell.Set(Xl.Cell(a.R1, a.C1 + c), row.GetValue(row.GetLowerBound(0) + c));
                    }
                    else foreach (var ar in areas) for (int r = ar.R1; r <= ar.R2; r++) for (int c = ar.C1; c <= ar.C2; c++) Cell.Set(Xl.Cell(r, c), value);
                }
            }
        }

        public object Formula
        {
            get => Read(c => c.HasFormula ? "=" + c.FormulaA1 : Convert.ToString(Cell.Get(c), System.Globalization.CultureInfo.InvariantCulture) ?? "");
            set => Value = value;
        }

        /// <summary>
        /// Only the first cell's text is returned, where Excel gives null for a multi-cell range
        /// whose cells show different text.
        /// </summary>
        public object Text { get { lock (Application.Sync) return FirstCell.GetFormattedString(); } }

        public object NumberFormat
        {
            // Reports the first cell's format, where Excel returns null when the cells' formats
            // differ.
            get { lock (Application.Sync) { var f = FirstCell.Style.NumberFormat.Format; return string.IsNullOrEmpty(f) ? "General" : f; } }
            set { lock (Application.Sync) foreach (var st in Styles) st.NumberFormat.Format = Convert.ToString(value); }
        }

        public object ColumnWidth
        {
            // Reports the first column's width, where Excel returns null when the columns' widths
            // differ.
            get { lock (Application.Sync) return Xl.Column(First.C1).Width; }
            set { lock (Application.Sync) foreach (var a in areas) Xl.Columns(a.C1, a.C2).Width = Convert.ToDouble(value); }
        }

        public object RowHeight
        {
            get { lock (Application.Sync) return Xl.Row(First.R1).Height; }
            set { lock (Application.Sync) foreach (var a in areas) Xl.Rows(a.R1, a.R2).Height = Convert.ToDouble(value); }
        }

        /// <summary>Whole columns hide columns; otherwise the rows are hidden.</summary>
        public object Hidden
        {
            get { lock (Application.Sync) return IsColumns ? Xl.Column(First.C1).IsHidden : Xl.Row(First.R1).IsHidden; }
            // Any range hides or shows its rows here, whereas Excel raises an error when Hidden is
            // set on a range that is not made of entire rows or columns.
            set
            {
                lock (Application.Sync)
                    foreach (var a in areas)
                    {
                        bool h = Convert.ToBoolean(value);
                        if (IsColumns) { var c = Xl.Columns(a.C1, a.C2); if (h) c.Hide(); else c.Unhide(); }
                        else { var r = Xl.Rows(a.R1, a.R2); if (h) r.Hide(); else r.Unhide(); }
                    }
            }
        }

        private bool IsColumns => First.R1 == 1 && First.R2 == ExcelApi.Address.MaxRow && !(First.C1 == 1 && First.C2 == ExcelApi.Address.MaxCol);

        public Range EntireRow => Make(areas.Select(a => new Area(a.R1, 1, a.R2, ExcelApi.Address.MaxCol)));
        public Range EntireColumn => Make(areas.Select(a => new Area(1, a.C1, ExcelApi.Address.MaxRow, a.C2)));
        public Range Offset(object RowOffset = null, object ColumnOffset = null)
        {
            // No bounds check is made, so an offset past the sheet edge gives an area outside the
            // sheet, where Excel raises an error.
            int dr = RowOffset == null ? 0 : Convert.ToInt32(RowOffset), dc = ColumnOffset == null ? 0 : Convert.ToInt32(ColumnOffset);
            return Make(areas.Select(a => new Area(a.R1 + dr, a.C1 + dc, a.R2 + dr, a.C2 + dc)));
        }

        public Range Resize(object RowSize = null, object ColumnSize = null)
        {
            var f = First;
            return Make(new[] { new Area(f.R1, f.C1, f.R1 + (RowSize == null ? f.Rows : Convert.ToInt32(RowSize)) - 1, f.C1 + (ColumnSize == null ? f.Cols : Convert.ToInt32(ColumnSize)) - 1) });
        }

        /// <summary>The block around the first cell bounded by empty rows and columns (Ctrl+A).</summary>
        public Range CurrentRegion
        {
            get
            {
                lock (Application.Sync)
                {
                    var a = new Area(First.R1, First.C1, First.R1, First.C1);
                    bool Any(int r1, int c1, int r2, int c2) => r1 >= 1 && c1 >= 1 && r2 <= ExcelApi.Address.MaxRow && c2 <= ExcelApi.Address.MaxCol
                        && Xl.Range(r1, c1, r2, c2).CellsUsed(XLCellsUsedOptions.AllContents).Any();
                    for (bool grown = true; grown;)
                    {
                        grown = false;
                        int r1 = Math.Max(1, a.R1 - 1), c1 = Math.Max(1, a.C1 - 1), r2 = Math.Min(ExcelApi.Address.MaxRow, a.R2 + 1), c2 = Math.Min(ExcelApi.Address.MaxCol, a.C2 + 1);
                        if (a.R1 > 1 && Any(a.R1 - 1, c1, a.R1 - 1, c2)) { a.R1--; grown = true; }
                        if (a.R2 < r2 && Any(a.R2 + 1, c1, a.R2 + 1, c2)) { a.R2++; grown = true; }
                        if (a.C1 > 1 && Any(r1, a.C1 - 1, r2, a.C1 - 1)) { a.C1--; grown = true; }
                        if (a.C2 < c2 && Any(r1, a.C2 + 1, r2, a.C2 + 1)) { a.C2++; grown = true; }
                    }
                    return Make(new[] { a });
                }
            }
        }

        /// <summary>Only xlCellTypeLastCell (11): the last used row and column of the sheet.</summary>
        public Range SpecialCells(XlCellType Type, object Value = null)
        {
            // Type and Value are ignored, so every cell type returns the last used cell.
            lock (Application.Sync)
            {
                int r = Xl.LastRowUsed(XLCellsUsedOptions.AllContents)?.RowNumber() ?? 1, c = Xl.LastColumnUsed(XLCellsUsedOptions.AllContents)?.ColumnNumber() ?? 1;
                return Make(new[] { new Area(r, c, r, c) });
            }
        }

        /// <summary>The first cell whose text matches: LookAt 1 whole / 2 part, SearchOrder 1 by rows / 2 by columns.</summary>
        public Range Find(object What, object After = null, object LookIn = null, object LookAt = null, object SearchOrder = null,
            object SearchDirection = null, object MatchCase = null, object MatchByte = null, object SearchFormat = null)
        {
            // After, LookIn, SearchDirection, MatchByte and SearchFormat are ignored, so the
            // search starts at the first used cell; Excel starts after the After cell, by default
            // the top-left cell, which it searches last.
            lock (Application.Sync)
            {
                string what = Convert.ToString(What);
                var cmp = MatchCase != null && Convert.ToBoolean(MatchCase) ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
                bool whole = LookAt != null && Convert.ToInt32(LookAt) == 1;
                var cells = XlRanges.SelectMany(r => r.CellsUsed(XLCellsUsedOptions.AllContents));
                cells = SearchOrder != null && Convert.ToInt32(SearchOrder) == 2
                    ? cells.OrderBy(c => c.Address.ColumnNumber).ThenBy(c => c.Address.RowNumber)
                    : cells.OrderBy(c => c.Address.RowNumber).ThenBy(c => c.Address.ColumnNumber);
                var hit = cells.FirstOrDefault(c =>
                {
                    var t = c.GetFormattedString();
                    return whole ? string.Equals(t, what, cmp) : t.IndexOf(what, cmp) >= 0;
                });
                return hit == null ? null : Make(new[] { new Area(hit.Address.RowNumber, hit.Address.ColumnNumber, hit.Address.RowNumber, hit.Address.ColumnNumber) });
            }
        }

        public object MergeCells
        {
            // Reports only the first cell, where Excel returns null when the range mixes merged
            // and unmerged cells.
            get { lock (Application.Sync) return FirstCell.IsMerged(); }
            set { lock (Application.Sync) foreach (var r in XlRanges) { if (Convert.ToBoolean(value)) r.Merge(); else r.Unmerge(); } }
        }

        public Range MergeArea
        {
            get
            {
                lock (Application.Sync)
                {
                    var m = FirstCell.MergedRange();
                    return m == null ? this[1, 1] : Make(new[] { new Area(m.FirstRow().RowNumber(), m.FirstColumn().ColumnNumber(), m.LastRow().RowNumber(), m.LastColumn().ColumnNumber()) });
                }
            }
        }

        public Interior Interior => new Interior(this);
        public Font Font => new Font(() => Styles, () => FirstCell.Style);
        public Borders Borders => new Borders(this);

        public object BorderAround(object LineStyle = null, XlBorderWeight Weight = XlBorderWeight.xlThin, object ColorIndex = null, object Color = null)
        {
            foreach (int i in new[] { 7, 8, 9, 10 })
            {
                var b = Borders[i];
                b.Weight = Weight;
                b.LineStyle = LineStyle ?? XlLineStyle.xlContinuous;
                if (Color != null) b.Color = Color; else if (ColorIndex != null) b.ColorIndex = ColorIndex;
            }
            return true;
        }

        public Comment AddComment(object Text = null)
        {
            lock (Application.Sync)
            {
                if (!FirstCell.HasComment) FirstCell.CreateComment();
                var comment = new Comment(FirstCell);
                if (Text != null) comment.Text(Text);
                return comment;
            }
        }

        public Comment Comment { get { lock (Application.Sync) return FirstCell.HasComment ? new Comment(FirstCell) : null; } }
        public Hyperlinks Hyperlinks => new Hyperlinks(Worksheet, this);

        /// <summary>With a destination copies values and formats there; without one keeps the range for PasteSpecial.</summary>
        public object Copy(object Destination = null)
        {
            if (Destination is Range d) { d.Paste(this, true); return true; }
            lock (Application.Sync) Application.Clipboard = this;
            return true;
        }

        /// <summary>Pastes the copied range; xlPasteFormats (-4122) copies formats only. The copied block repeats over
        /// every area of this range.</summary>
        public object PasteSpecial(XlPasteType Paste = XlPasteType.xlPasteAll, object Operation = null, object SkipBlanks = null, object Transpose = null)
        {
            // Operation, SkipBlanks and Transpose are ignored, and xlPasteValues copies formats as
            // well as values, unlike Excel, which pastes values only.
            var src = Application.Clipboard ?? throw new System.Runtime.InteropServices.COMException("Nothing copied");
            this.Paste(src, Paste != XlPasteType.xlPasteFormats);
            return true;
        }

        private void Paste(Range src, bool values)
        {
            lock (Application.Sync)
            {
                var s = src.First;
                foreach (var a in areas)
                {
                    bool tile = a.Rows >= s.Rows && a.Cols >= s.Cols;
                    var dest = tile ? a : new Area(a.R1, a.C1, a.R1 + s.Rows - 1, a.C1 + s.Cols - 1);
                    if (!values && s.Rows == 1 && s.Cols == 1) { SetStyle(dest.R1, dest.C1, dest.R2, dest.C2, src.Xl.Cell(s.R1, s.C1).Style); continue; }
                    for (int i = 0; i < s.Rows; i++)
                        for (int j = 0; j < s.Cols; j++)
                        {
                            var from = src.Xl.Cell(s.R1 + i, s.C1 + j);
                            // A source of one row or column is applied to whole spans at once.
                            for (int r = dest.R1 + i; r <= dest.R2; r += s.Rows)
                            {
                                if (s.Cols == 1 && !values) { SetStyle(r, dest.C1, r, dest.C2, from.Style); continue; }
                                for (int c = dest.C1 + j; c <= dest.C2; c += s.Cols)
                                {
                                    var to = Xl.Cell(r, c);
                                    to.Style = from.Style;
                                    if (values) Cell.Set(to, from.HasFormula ? "=" + from.FormulaA1 : Cell.Get(from));
                                }
                            }
                        }
                }
            }
        }

        public object Select()
        {
            // The sheet is activated first, where Excel's Select fails for a range on a sheet that
            // is not active.
            lock (Application.Sync) { Worksheet.Activate(); Worksheet.Selection = this; }
            return true;
        }

        public object Activate() => Select();
        /// <summary>
        /// Returns true without recalculating anything, where Excel recalculates the range's
        /// formulas.
        /// </summary>
        public object Calculate() => true;
    }

    public class Areas : IEnumerable<Range>
    {
        private readonly Range range;
        internal Areas(Range range) { this.range = range; }
        public int Count => range.areas.Count;
        public Range this[int Index] => new Range(range.Worksheet, new[] { range.areas[Index - 1] });
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
        public IEnumerator<Range> GetEnumerator() { for (int i = 1; i <= Count; i++) yield return this[i]; }
    }

    public class Interior
    {
        private readonly Range range;
        internal Interior(Range range) { this.range = range; }
        private IXLStyle First => range.Worksheet.xl.Cell(range.Row, range.Column).Style;
        private void Set(Action<IXLFill> a) { lock (Application.Sync) foreach (var st in range.Styles) a(st.Fill); }
        private bool None => First.Fill.PatternType == XLFillPatternValues.None;

        /// <summary>16777215 (white) when the cell has no fill.</summary>
        public object Color
        {
            get { lock (Application.Sync) return None ? 16777215 : Colors.ToExcel(First.Fill.BackgroundColor, 16777215); }
            set => Set(f => { f.PatternType = XLFillPatternValues.Solid; f.BackgroundColor = Colors.FromExcel(Convert.ToInt32(value)); });
        }

        /// <summary>xlColorIndexNone (-4142) removes the fill.</summary>
        public object ColorIndex
        {
            get { lock (Application.Sync) return None ? (int)XlColorIndex.xlColorIndexNone : Colors.ToIndex(First.Fill.BackgroundColor, (int)XlColorIndex.xlColorIndexNone); }
            set
            {
                int i = Convert.ToInt32(value);
                if (i < 0) Set(f => f.PatternType = XLFillPatternValues.None);
                else Set(f => { f.PatternType = XLFillPatternValues.Solid; f.BackgroundColor = Colors.FromIndex(i); });
            }
        }

        /// <summary>xlSolid (1) or xlNone (-4142).</summary>
        public object Pattern
        {
            get { lock (Application.Sync) return None ? -4142 : 1; }
            // Any pattern other than xlSolid removes the fill, where Excel keeps patterns such as
            // xlGray50.
            set => Set(f => f.PatternType = Convert.ToInt32(value) == 1 ? XLFillPatternValues.Solid : XLFillPatternValues.None);
        }
    }

    public class Font
    {
        private readonly Func<IEnumerable<IXLStyle>> targets;
        private readonly Func<IXLStyle> first;
        internal Font(Func<IEnumerable<IXLStyle>> targets, Func<IXLStyle> first = null) { this.targets = targets; this.first = first ?? (() => targets().First()); }
        private IXLFont F => first().Font;
        private void Set(Action<IXLFont> a) { lock (Application.Sync) foreach (var s in targets()) a(s.Font); }

        public object Name { get { lock (Application.Sync) return F.FontName; } set => Set(f => f.FontName = Convert.ToString(value)); }
        public object Size { get { lock (Application.Sync) return F.FontSize; } set => Set(f => f.FontSize = Convert.ToDouble(value)); }
        public object Bold { get { lock (Application.Sync) return F.Bold; } set => Set(f => f.Bold = Convert.ToBoolean(value)); }
        public object Italic { get { lock (Application.Sync) return F.Italic; } set => Set(f => f.Italic = Convert.ToBoolean(value)); }
        public object Strikethrough { get { lock (Application.Sync) return F.Strikethrough; } set => Set(f => f.Strikethrough = Convert.ToBoolean(value)); }

        /// <summary>xlUnderlineStyleNone (-4142) or xlUnderlineStyleSingle (2); a bool is taken as none / single.</summary>
        public object Underline
        {
            get { lock (Application.Sync) return F.Underline == XLFontUnderlineValues.None ? -4142 : F.Underline == XLFontUnderlineValues.Double ? -4119 : 2; }
            set
            {
                int u = value is bool b ? (b ? 2 : -4142) : Convert.ToInt32(value);
                Set(f => f.Underline = u == -4142 ? XLFontUnderlineValues.None : u == -4119 ? XLFontUnderlineValues.Double : XLFontUnderlineValues.Single);
            }
        }

        public object Color { get { lock (Application.Sync) return Colors.ToExcel(F.FontColor, 0); } set => Set(f => f.FontColor = Colors.FromExcel(Convert.ToInt32(value))); }

        /// <summary>xlColorIndexAutomatic (-4105) is black here.</summary>
        public object ColorIndex
        {
            get { lock (Application.Sync) return Colors.ToIndex(F.FontColor, (int)XlColorIndex.xlColorIndexAutomatic); }
            set { int i = Convert.ToInt32(value); Set(f => f.FontColor = i < 0 ? XLColor.Black : Colors.FromIndex(i)); }
        }
    }

    public class Borders
    {
        private readonly Range range;
        internal Borders(Range range) { this.range = range; }

        /// <summary>5/6 diagonals, 7 left, 8 top, 9 bottom, 10 right, 11 inside vertical, 12 inside horizontal.</summary>
        public Border this[object Index] => new Border(range, Convert.ToInt32(Index));
    }

    public class Border
    {
        private readonly Range range;
        private readonly int index;
        private object lineStyle = XlLineStyle.xlContinuous;
        private object weight = XlBorderWeight.xlThin;
        internal Border(Range range, int index) { this.range = range; this.index = index; }

        private void Apply(XLBorderStyleValues? style, XLColor color)
        {
            lock (Application.Sync)
                foreach (var a in range.areas)
                {
                    var ws = range.Worksheet.xl;
                    IXLRange r;
                    switch (index)
                    {
                        case 7: r = ws.Range(a.R1, a.C1, a.R2, a.C1); break;
                        case 8: r = ws.Range(a.R1, a.C1, a.R1, a.C2); break;
                        case 9: r = ws.Range(a.R2, a.C1, a.R2, a.C2); break;
                        case 10: r = ws.Range(a.R1, a.C2, a.R2, a.C2); break;
                        case 11: if (a.C2 == a.C1) continue; r = ws.Range(a.R1, a.C1, a.R2, a.C2 - 1); break;
                        case 12: if (a.R2 == a.R1) continue; r = ws.Range(a.R1, a.C1, a.R2 - 1, a.C2); break;
                        default: r = ws.Range(a.R1, a.C1, a.R2, a.C2); break;
                    }
                    var b = r.Style.Border;
                    switch (index)
                    {
                        case 7: if (style != null) b.LeftBorder = style.Value; if (color != null) b.LeftBorderColor = color; break;
                        case 8: if (style != null) b.TopBorder = style.Value; if (color != null) b.TopBorderColor = color; break;
                        case 9: case 12: if (style != null) b.BottomBorder = style.Value; if (color != null) b.BottomBorderColor = color; break;
                        case 10: case 11: if (style != null) b.RightBorder = style.Value; if (color != null) b.RightBorderColor = color; break;
                        default:
                            if (index == 5) b.DiagonalDown = true; else b.DiagonalUp = true;
                            if (style != null) b.DiagonalBorder = style.Value; if (color != null) b.DiagonalBorderColor = color; break;
                    }
                }
        }

        private XLBorderStyleValues Style()
        {
            int s = Convert.ToInt32(lineStyle), w = Convert.ToInt32(weight);
            bool thick = w == (int)XlBorderWeight.xlMedium || w == (int)XlBorderWeight.xlThick;
            switch (s)
            {
                case (int)XlLineStyle.xlLineStyleNone: return XLBorderStyleValues.None;
                case (int)XlLineStyle.xlDash: return thick ? XLBorderStyleValues.MediumDashed : XLBorderStyleValues.Dashed;
                case (int)XlLineStyle.xlDot: return XLBorderStyleValues.Dotted;
                case (int)XlLineStyle.xlDouble: return XLBorderStyleValues.Double;
                case (int)XlLineStyle.xlDashDot: return thick ? XLBorderStyleValues.MediumDashDot : XLBorderStyleValues.DashDot;
                case (int)XlLineStyle.xlDashDotDot: return thick ? XLBorderStyleValues.MediumDashDotDot : XLBorderStyleValues.DashDotDot;
                case (int)XlLineStyle.xlSlantDashDot: return XLBorderStyleValues.SlantDashDot;
                default: return w == (int)XlBorderWeight.xlHairline ? XLBorderStyleValues.Hair : w == (int)XlBorderWeight.xlMedium ? XLBorderStyleValues.Medium : w == (int)XlBorderWeight.xlThick ? XLBorderStyleValues.Thick : XLBorderStyleValues.Thin;
            }
        }

        /// <summary>
        /// LineStyle and Weight read back the value last set on this Border object, defaulting to
        /// continuous and thin, not the border on the sheet as Excel does.
        /// </summary>
        public object LineStyle { get => lineStyle; set { lineStyle = value; Apply(Style(), null); } }
        public object Weight { get => weight; set { weight = value; Apply(Style(), null); } }
        /// <summary>
        /// Color and ColorIndex always read as null here, where Excel returns the border's colour.
        /// </summary>
        public object Color { get => null; set => Apply(null, Colors.FromExcel(Convert.ToInt32(value))); }
        public object ColorIndex { get => null; set { int i = Convert.ToInt32(value); Apply(null, i < 0 ? XLColor.Black : Colors.FromIndex(i)); } }
    }

    public class Comment
    {
        private readonly IXLCell cell;
        internal Comment(IXLCell cell) { this.cell = cell; }

        /// <summary>Replaces the comment's text when Text is given; returns the text.</summary>
        public string Text(object Text = null, object Start = null, object Overwrite = null)
        {
            // Start and Overwrite are ignored and any given Text replaces the whole comment, where
            // Excel inserts the text at Start.
            lock (Application.Sync)
            {
                var c = cell.GetComment();
                if (Text != null) { c.ClearText(); c.AddText(Convert.ToString(Text)); }
                return c.Text;
            }
        }
    }
}
