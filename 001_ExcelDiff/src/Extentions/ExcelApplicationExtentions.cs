/*
 * Set operations on Excel ranges through NetOffice. UnionEx unions any number of ranges: a single
 * Application.Union call covers up to 30 arguments, and larger sets are unioned in blocks of 30
 * and then combined. Union2 first joins addresses into comma lists of at most 255 characters,
 * turns each list into one Worksheet.Range, and unions those pieces. Except removes one range from
 * another by intersecting the source with Invert's complement of the target. Invert builds that
 * complement from the strips around each area, and GetRangeWithPosition returns null for empty
 * strips so the unions skip them.
 */
using NetOffice.ExcelApi;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace ExcelDiff.Extentions
{
    public static class ExcelApplicationExtentions
    {
        //Union()が引数の個数上限(30個)があるので無制限化
        public static Range? UnionEx(this Application excel, params Range?[] ranges)
        {
            // Nulls are dropped first, so every count below refers to real ranges and the !
            // operators hold. Input that is empty or all null returns null.
            ranges = ranges.Where(a => a != null).ToArray();
            // A count of 0 or 1 needs no Union call; each count from 2 to 30 maps to one Union
            // call with exactly that many arguments.
            switch (ranges!.Count())
            {
                case 0:
                    return null;
                case 1:
                    return ranges[0];
                case 2:
                    return excel.Union(ranges[0]!, ranges[1]!);
                case 3:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!);
                case 4:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!);
                case 5:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!);
                case 6:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!);
                case 7:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!);
                case 8:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!);
                case 9:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!);
                case 10:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!);
                case 11:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!);
                case 12:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!);
                case 13:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!);
                case 14:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!);
                case 15:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!);
                case 16:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!);
                case 17:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!);
                case 18:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!);
                case 19:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!);
                case 20:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!);
                case 21:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!);
                case 22:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!, ranges[21]!);
                case 23:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!, ranges[21]!, ranges[22]!);
                case 24:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!, ranges[21]!, ranges[22]!, ranges[23]!);
                case 25:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!, ranges[21]!, ranges[22]!, ranges[23]!, ranges[24]!);
                case 26:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!, ranges[21]!, ranges[22]!, ranges[23]!, ranges[24]!, ranges[25]!);
                case 27:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!, ranges[21]!, ranges[22]!, ranges[23]!, ranges[24]!, ranges[25]!, ranges[26]!);
                case 28:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!, ranges[21]!, ranges[22]!, ranges[23]!, ranges[24]!, ranges[25]!, ranges[26]!, ranges[27]!);
                case 29:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!, ranges[21]!, ranges[22]!, ranges[23]!, ranges[24]!, ranges[25]!, ranges[26]!, ranges[27]!, ranges[28]!);
                case 30:
                    return excel.Union(ranges[0]!, ranges[1]!, ranges[2]!, ranges[3]!, ranges[4]!, ranges[5]!, ranges[6]!, ranges[7]!, ranges[8]!, ranges[9]!, ranges[10]!, ranges[11]!, ranges[12]!, ranges[13]!, ranges[14]!, ranges[15]!, ranges[16]!, ranges[17]!, ranges[18]!, ranges[19]!, ranges[20]!, ranges[21]!, ranges[22]!, ranges[23]!, ranges[24]!, ranges[25]!, ranges[26]!, ranges[27]!, ranges[28]!, ranges[29]!);
                default:
                    List<Range> ret = new();
                    // Index / 30 puts ranges into consecutive blocks of 30. For example, 65 ranges
                    // form blocks of 30, 30 and 5, and each block takes one of the direct cases
                    // above.
                    foreach (var items in ranges.Select((v, i) => (v, i)).GroupBy(a => a.i / 30, a => a.v))
                    {
                        ret.Add(excel.UnionEx(items.ToArray()!)!);
                    }
                    // The block results go through UnionEx again, so 65 ranges end as a
                    // three-range union. Each level divides the count by up to 30, so the
                    // recursion ends.
                    return excel.UnionEx(ret.ToArray());
            }
        }

        /// <summary>
        /// Union()が引数の個数上限(30個)があるので無制限化したものをつくります
        /// </summary>
        public static Range? Union2(this Application excel, params Range?[] target)
        {
            target = target.Where(a => a != null).ToArray();
            // Input that is empty or all null returns null.
            if (target == null || target.Count() == 0)
            {
                return null;
            }

            // Every address is resolved on the first range's worksheet, so all inputs are treated
            // as lying on that one sheet.
            Worksheet? ws = target.First()!.Parent as Worksheet;

            // Address gives absolute A1 text. Removing '$' shortens it, so $A$1:$B$2 becomes A1:B2
            // and more addresses fit in each chunk.
            var addrs = target.Select(a => a!.Address.Replace("$", "")).ToArray();

            StringBuilder builder = new();
            List<Range> ret1 = new();
            foreach (var item in addrs.Select((v, i) => (v, i)))
            {
                // Each address goes in with a trailing comma. An address longer than 255
                // characters on its own still becomes a chunk by itself.
                builder.Append(item.v + ",");
                bool flg = false;
                if (item.i + 1 < target.Length)
                {
                    // The check counts the text so far, trailing comma included, plus the next
                    // address. With 250 characters collected and a next address of C10:D20 (7),
                    // 257 > 255, so the chunk is cut before that address.
                    if (builder.Length + addrs[item.i + 1].Length > 255)
                    {
                        flg = true;
                    }
                }else
                {
                    // The last address always closes the final chunk, so no address is left out.
                    flg = true;
                }
                if (flg)
                {
                    // The trailing comma is trimmed so Range receives a list such as A1:B2,D4.
                    Range range1 = ws!.Range(builder.ToString().TrimEnd(','));
                    builder.Clear();
                    ret1.Add(range1);
                }
            }

            Range? ret = null;
            // Chunks are grouped 29 at a time by floor(i / 29). Each later group is passed with
            // the running result, so no UnionEx call exceeds 30 ranges. With 60 chunks, group 0
            // unions 29, group 1 unions 29 + 1 = 30, and group 2 unions 2 + 1 = 3.
            foreach (var items in ret1.Select((v, i) => (v, i)).GroupBy(a => Math.Floor((decimal)a.i / 29)))
            {
                if (ret == null)
                {
                    ret = excel.UnionEx(items.Select(a => a.v)!.ToArray());
                }else
                {
                    ret = excel.UnionEx(items.Select(a=>a.v).ToArray().Concat(new[] { ret }).ToArray());
                }
            }

            return ret;
        }

        /// <summary>
        /// sourceからtargetを除外したRangeを作成する
        /// </summary>
        public static Range? Except(this Application excel, Range source, Range target)
        {
            // Intersecting the source with every cell outside the target leaves exactly the source
            // cells that are not in the target.
            return excel.Intersect(source, excel.Invert(target)!);
        }

        private static Range? Invert(this Application excel, Range source)
        {
            Worksheet ws = (source.Parent as Worksheet)!;

            // The complement starts as the whole sheet and is narrowed once per area of the
            // target.
            Range? ret = ws.Cells;

            foreach (Range item in source.Areas)
            {
                // Bounds are 1-based and inclusive: an area at B2 with 3 rows and 2 columns gives
                // top 2, bottom 4, left 2 and right 3.
                int targetTop = item.Row;
                int targetBottom = targetTop + item.Rows.Count - 1;
                int targetLeft = item.Column;
                int targetRight = targetLeft + item.Columns.Count - 1;

                // The left and right strips span every row, while the top and bottom strips span
                // only the area's columns, so together they cover everything but the area without
                // overlapping.
                Range? rangeInvertLeft = GetRangeWithPosition(ws, ws.Cells.Row, ws.Cells.Column, ws.Cells.Rows.Count, targetLeft - 1);
                Range? rangeInvertRight = GetRangeWithPosition(ws, ws.Cells.Row, targetRight + 1, ws.Cells.Rows.Count, ws.Cells.Columns.Count);
                Range? rangeInvertTop = GetRangeWithPosition(ws, ws.Cells.Row, targetLeft, targetTop - 1, targetRight);
                Range? rangeInvertBottom = GetRangeWithPosition(ws, targetBottom + 1, targetLeft, ws.Cells.Rows.Count, targetRight);

                // Intersecting with each area's surroundings removes every area in turn. For a
                // target of only A1, the left and top strips are null, and the right strip (column
                // B onward) plus the bottom strip (A2 downward) leave the whole sheet except A1.
                ret = excel.Intersect(ret!, excel.UnionEx(rangeInvertLeft, rangeInvertRight, rangeInvertTop, rangeInvertBottom));
            }
            return ret;
        }

        private static Range? GetRangeWithPosition(Worksheet sh, int top, int left, int bottom, int right)
        {
            // An empty span returns null, which UnionEx then drops. For example, an area in column
            // 1 gives a left strip with right 0 < left 1.
            if (top > bottom || left > right)
            {
                return null;
            }
            if (top < 0 || left < 0)
            {
                return null;
            }
            if (bottom > sh.Cells.Rows.Count || right > sh.Cells.Columns.Count)
            {
                return null;
            }
            // The range is the rectangle between the two corner cells, inclusive.
            return sh.Range(sh.Cells[top, left], sh.Cells[bottom, right]);
        }
    }
}
