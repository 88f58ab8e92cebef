/*
 * Holds the switches for comparing cell formatting and carries out the two steps of that
 * comparison. Read snapshots the formatting of every cell of a range into a 1-based grid, and Diff
 * turns the snapshots of two paired cells into readable lines for the checked items. GetEnabled
 * tells the caller whether the comparison is needed at all. A merged area is recorded both ways:
 * each non-top-left cell points to its top-left cell, and the top-left cell lists the others.
 * mergeText reduces this to a text, so a change in merging shows as a difference.
 */
using ExcelDiff.Properties;
using ExcelDiffCmn.Enums;
using NetOffice.ExcelApi;
using System;
using System.Collections.Generic;

namespace ExcelDiff.Models
{
    /// <summary>
    /// セル書式の比較指定。Enabled がオンのとき、チェックされた項目を比較する。
    /// </summary>
    [Serializable]
    public class OptionCellProperty : Base.PropertyChangedBase
    {
        private bool enabled;
        private bool font;
        private bool fontSize;
        private bool fontColor;
        private bool cellColor;
        private bool mergedCell;
        private bool strikethrough;
        private bool formula;
        private bool comment;
        private bool hyperlink;
        private bool numberFormat;

        /// <summary>
        /// Each setter returns early when the value is unchanged, so change notifications fire only
        /// on a real change.
        /// </summary>
        public bool Enabled { get { return enabled; } set { if (enabled == value) return; enabled = value; OnPropertyChanged(); } }
        public bool Font { get { return font; } set { if (font == value) return; font = value; OnPropertyChanged(); } }
        public bool FontSize { get { return fontSize; } set { if (fontSize == value) return; fontSize = value; OnPropertyChanged(); } }
        public bool FontColor { get { return fontColor; } set { if (fontColor == value) return; fontColor = value; OnPropertyChanged(); } }
        public bool CellColor { get { return cellColor; } set { if (cellColor == value) return; cellColor = value; OnPropertyChanged(); } }
        public bool MergedCell { get { return mergedCell; } set { if (mergedCell == value) return; mergedCell = value; OnPropertyChanged(); } }
        public bool Strikethrough { get { return strikethrough; } set { if (strikethrough == value) return; strikethrough = value; OnPropertyChanged(); } }
        public bool Formula { get { return formula; } set { if (formula == value) return; formula = value; OnPropertyChanged(); } }
        public bool Comment { get { return comment; } set { if (comment == value) return; comment = value; OnPropertyChanged(); } }
        public bool Hyperlink { get { return hyperlink; } set { if (hyperlink == value) return; hyperlink = value; OnPropertyChanged(); } }
        public bool NumberFormat { get { return numberFormat; } set { if (numberFormat == value) return; numberFormat = value; OnPropertyChanged(); } }

        /// <summary>
        /// 書式の比較を行うか（Enabled がオンで、いずれかの項目がチェックされている）
        /// </summary>
        public bool GetEnabled()
        {
            // Enabled on its own is not enough: with no item checked, this returns false.
            return Enabled && (Font || FontSize || FontColor || CellColor || MergedCell || Strikethrough || Formula || Comment || Hyperlink || NumberFormat);
        }

        /// <summary>
        /// 範囲の各セルの書式を読む。戻り値は範囲内の行・列番号（1始まり）で引ける。
        /// 結合セルは左上のセルの位置を MergeRoot に、左上のセルには他のセルの位置を MergeChildren に持つ。
        /// </summary>
        public CellProperty[,] Read(Range target, bool expandMergedCell, bool visibleHideCell)
        {
            int rows = target.Rows.Count;
            int columns = target.Columns.Count;
            int top = target.Row;
            int left = target.Column;
            // The grid has one extra row and column so it is indexed 1..rows and 1..columns like
            // the range. Row 0 and column 0 are left null.
            var ret = new CellProperty[rows + 1, columns + 1];
            for (int r = 1; r <= rows; r++)
            {
                for (int c = 1; c <= columns; c++)
                {
                    // The indexer is relative to the range. top and left are sheet positions, used
                    // below to turn merge areas back into range-relative positions.
                    var cell = target[r, c];
                    var cp = new CellProperty();
                    cp.FontName = Convert.ToString(cell.Font.Name);
                    cp.FontSize = Convert.ToString(cell.Font.Size);
                    cp.FontColor = Convert.ToString(cell.Font.Color);
                    cp.FontStrike = Convert.ToString(cell.Font.Strikethrough);
                    cp.InteriorColor = Convert.ToString(cell.Interior.Color);
                    cp.Formula = Convert.ToString(cell.Formula);
                    cp.Format = Convert.ToString(cell.NumberFormat);
                    // A cell without a comment reads as an empty string, so it compares equal to
                    // another cell without one.
                    cp.Comment = cell.Comment?.Text() ?? "";
                    if ((bool)cell.MergeCells)
                    {
                        var area = cell.MergeArea;
                        // Example: a range starting at B3 (top 3, left 2) with the merged area
                        // C4:D5 gives root (2, 2). Cell (2, 3) records that root, and cell (2, 2)
                        // lists (2, 3), (3, 2) and (3, 3).
                        var root = Tuple.Create(area.Row - top + 1, area.Column - left + 1);
                        if (root.Item1 != r || root.Item2 != c)
                        {
                            cp.MergeRoot = root;
                        }
                        else
                        {
                            for (int mr = 0; mr < area.Rows.Count; mr++)
                                for (int mc = 0; mc < area.Columns.Count; mc++)
                                    if (mr != 0 || mc != 0) cp.MergeChildren.Add(Tuple.Create(r + mr, c + mc));
                        }
                    }
                    ret[r, c] = cp;
                }
            }
            return ret;
        }

        /// <summary>
        /// 2つのセルの書式を比べ、違いの説明を返す。片方のセルがない場合は比べない。
        /// </summary>
        public IEnumerable<string> Diff(CellProperty cp1, CellProperty cp2, DiffCellType diffType)
        {
            var ret = new List<string>();
            // Unpaired cells, and pairs whose diff type says a side is missing, produce no
            // formatting lines.
            if (cp1 == null || cp2 == null || diffType == DiffCellType.Add_NoExist || diffType == DiffCellType.NoExist_Add || diffType == DiffCellType.NoExist_NoExist)
            {
                return ret;
            }
            // Adds a line such as "name: old -> new", but only for checked items whose two texts
            // differ.
            void check(bool flag, string name, string value1, string value2)
            {
                if (flag && value1 != value2) ret.Add($"{name}: {value1} -> {value2}");
            }
            // Font, size, colour and strikethrough are each compared as the read value joined with
            // its matching ...2Str property of the same cell.
            check(Font, Resources.CellPropertyFont, cp1.FontName + cp1.FontName2Str, cp2.FontName + cp2.FontName2Str);
            check(FontSize, Resources.CellPropertyFontSize, cp1.FontSize + cp1.FontSize2Str, cp2.FontSize + cp2.FontSize2Str);
            check(FontColor, Resources.CellPropertyFontColor, cp1.FontColor + cp1.FontColor2Str, cp2.FontColor + cp2.FontColor2Str);
            check(CellColor, Resources.CellPropertyCellColor, cp1.InteriorColor, cp2.InteriorColor);
            check(MergedCell, Resources.CellPropertyMergedCell, mergeText(cp1), mergeText(cp2));
            check(Strikethrough, Resources.CellPropertyStrikethrough, cp1.FontStrike + cp1.FontStrike2Str, cp2.FontStrike + cp2.FontStrike2Str);
            check(Formula, Resources.CellPropertyFormulas, cp1.Formula, cp2.Formula);
            check(Comment, Resources.CellPropertyComment, cp1.Comment, cp2.Comment);
            check(Hyperlink, Resources.CellPropertyHyperlink, cp1.HyperLink, cp2.HyperLink);
            check(NumberFormat, Resources.CellPropertyNumberFormat, cp1.Format, cp2.Format);
            return ret;
        }

        /// <summary>
        /// Example: the top-left cell of a 2 by 2 merge has 3 children and gives "merged(4)", any
        /// other cell of that merge gives "merged", and an unmerged cell gives an empty string.
        /// Resizing or splitting a merge therefore shows as a difference.
        /// </summary>
        private static string mergeText(CellProperty cp)
        {
            // 結合の有無と大きさ（左上のセルが持つ他セルの数）で比べる
            if (cp.MergeRoot != null) return "merged";
            return cp.MergeChildren.Count == 0 ? "" : "merged(" + (cp.MergeChildren.Count + 1) + ")";
        }
    }
}
