/*
 * Takes a color-settings worksheet in the result workbook as a palette and copies its cell formats
 * onto diff result ranges. The constructor finds the sheet by a resource name and caches sample
 * cells in column A and three-row sample blocks in column C. It then calls setColor, which
 * repaints those blocks from the OptionColor values unless they are the defaults. Callers then use
 * SetColor with a filled ResultColorRange3, or the single-purpose Set methods, to copy formats
 * onto their targets. Samples are found only by position, with blocks every three rows.
 */
using ExcelDiff.Extentions;
using ExcelDiffCmn.Enums;
using NetOffice.ExcelApi;
using System;

namespace ExcelDiff
{
    public class ResultColor3
    {
        private Application excel;
        private ExcelDiff.Models.OptionModel option;
        private Workbook resultWb;
        private Worksheet colorWs;
        /// <summary>
        /// Single column-A sample cells, each on a row that setColor paints; for example File2Add
        /// at A5 is the second row of the block starting at row 4, which gets Add2.
        /// </summary>
        Range File1Add;
        Range File2Add;
        Range File3Add;
        Range File1Change;
        Range File2Change;
        Range File3Change;
        Range FileDel;
        Range FileHeader;
        /// <summary>
        /// Three-cell column-C ranges, one per three-row block, set by getRangeColor.
        /// </summary>
        Range colAddDel_DelDel;
        Range colDelAdd_AddDel;
        Range colDelDel_DelAdd;
        Range colAddDel_DelAdd;
        Range colChgChg_AddDel;
        Range colDelAdd_ChgChg;
        Range colDelAdd_SameSame;
        Range colChgChg_ChgChg;
        Range colChgChg_SameSame;
        Range colSameSame_AddDel;
        Range colSameSame_ChgChg;
        Range colSameSame_SameSame;
        Range colDelDel_DelDel;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="_resultWb"></param>
        /// <param name="_option"></param>
        public ResultColor3(Workbook _resultWb, ExcelDiff.Models.OptionModel _option, Application _excel)
        {
            excel = _excel;
            resultWb = _resultWb;
            option = _option;
            colorWs = resultWb.Worksheets[ExcelDiff.Properties.Resources.SheetNameColorSetting3] as Worksheet;

            // These rows match setColor's blocks: A1 and A2 are the first block's Add1 and NoExist
            // rows, A9 is the third row of the block at row 7 (Add3), and A22 to A24 are the block
            // at row 22 (Change1 to Change3).
            File1Add = colorWs.Cells[1, 1];
            FileDel = colorWs.Cells[2, 1];
            File2Add = colorWs.Cells[5, 1];
            File3Add = colorWs.Cells[9, 1];
            File1Change = colorWs.Cells[22, 1];
            File2Change = colorWs.Cells[23, 1];
            File3Change = colorWs.Cells[24, 1];
            // A37 is the first row of the last block, so the header takes a format from the same
            // block as colDelDel_DelDel.
            FileHeader = colorWs.Cells[37, 1];

            // Blocks start every three rows, at 1, 4, 7 up to 37, thirteen in all; setColor walks
            // the same rows in the same order, so the two sequences must change together.
            int line = 1;
            colAddDel_DelDel = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colDelAdd_AddDel = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colDelDel_DelAdd = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colAddDel_DelAdd = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colChgChg_AddDel = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colDelAdd_ChgChg = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colDelAdd_SameSame = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colChgChg_ChgChg = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colChgChg_SameSame = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colSameSame_AddDel = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colSameSame_ChgChg = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colSameSame_SameSame = getRangeColor(colorWs.Cells[line, 1]);
            line += 3;
            colDelDel_DelDel = getRangeColor(colorWs.Cells[line, 1]);

            // Runs after the ranges are cached; they point at the cells themselves, so later
            // copies pick up the repainted formats.
            setColor();
        }



        /// <summary>
        /// Takes the same thirteen steps down the sheet as the constructor; each setCellColor3 call
        /// colors one block's rows for the first, second and third file, and a null color leaves
        /// that row as the sheet already has it.
        /// </summary>
        private void setColor()
        {
            var color = option.OptionColor;
            // With default option colors the sheet keeps the formats it already has.
            if (color.IsDefault() == true) return;

            int line = 1;
            setCellColor3(colorWs.Cells[line, 1],
                color.Add1, color.NoExist, color.NoExist);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                color.NoExist, color.Add2, color.NoExist);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                color.NoExist, color.NoExist, color.Add3);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                color.Add1, color.NoExist, color.Add3);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                color.Change1, color.Change2, color.NoExist);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                color.NoExist, color.Change2, color.Change3);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                color.NoExist, color.Add2, null);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                color.Change1, color.Change2, color.Change3);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                color.Change1, color.Change2, null);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                null, color.Add2, color.NoExist);

            line += 3;
            setCellColor3(colorWs.Cells[line, 1],
                null, color.Change2, color.Change3);

            line += 3;
            // Null for all three rows: the Same/Same block at row 34 is never repainted, and
            // SetSame copies it as stored.
            setCellColor3(colorWs.Cells[line, 1],
                null, null, null);

            line += 3;
            // The last block, at row 37, takes one model for all three rows, built with NoExist's
            // cell color for both cell and font.
            var Del = new Models.OptionColorCellFontModel()
            { Cell = color.NoExist.Cell, Font = color.NoExist.Cell };
            setCellColor3(colorWs.Cells[line, 1],
                Del, Del, Del);
        }
        /// <summary>
        /// 3行分の色設定
        /// </summary>
        /// <param name="range1"></param>
        /// <returns></returns>
        Range setCellColor3(Range range1, ExcelDiff.Models.OptionColorCellFontModel Color1, ExcelDiff.Models.OptionColorCellFontModel Color2, ExcelDiff.Models.OptionColorCellFontModel Color3)
        {
            // Each non-null color fills the row's columns A and C and sets their font; column B is
            // outside the union and stays as it is. ColorTranslator.ToOle gives the integer color
            // that Excel's Color property takes.
            if (Color1 != null)
            {
                var Cell1Color = excel.Union(range1
                    , range1.Offset(0, 2));
                Cell1Color.Interior.Color = System.Drawing.ColorTranslator.ToOle(Color1.Cell);
                Cell1Color.Font.Color = System.Drawing.ColorTranslator.ToOle(Color1.Font);
            }

            var range2 = range1.Offset(1, 0);
            if (Color2 != null)
            {
                var Cell2Color = excel.Union(range2
                    , range2.Offset(0, 2));
                Cell2Color.Interior.Color = System.Drawing.ColorTranslator.ToOle(Color2.Cell);
                Cell2Color.Font.Color = System.Drawing.ColorTranslator.ToOle(Color2.Font);
            }

            var range3 = range2.Offset(1, 0);
            if (Color3 != null)
            {
                var Cell3Color = excel.Union(range3
                    , range3.Offset(0, 2));
                Cell3Color.Interior.Color = System.Drawing.ColorTranslator.ToOle(Color3.Cell);
                Cell3Color.Font.Color = System.Drawing.ColorTranslator.ToOle(Color3.Font);
            }

            // The border frames only column C over the three rows, the same cells getRangeColor
            // returns for the block.
            Range Area = colorWs.Range(range1.Offset(0, 2), range3.Offset(0, 2));
            Area.BorderAround(NetOffice.ExcelApi.Enums.XlLineStyle.xlContinuous, NetOffice.ExcelApi.Enums.XlBorderWeight.xlThin);

            return Area;
        }

        /// <summary>
        /// 色の上下左右にある文字列のセル
        /// </summary>
        /// <param name="range1"></param>
        /// <returns></returns>
        Range getRangeColor(Range range1)
        {
            // For a block starting at A1 this gives C1:C3.
            return colorWs.Range(range1.Offset(0, 2), range1.Offset(2, 2));
        }

        /// <summary>
        /// 現在の内容を推奨の内容にする
        /// </summary>
        /// <param name="colorRange"></param>
        public void SetColor(ResultColorRange3 colorRange)
        {
            // Copies each block onto the cells collected for its combination; Same/Same has no
            // field in ResultColorRange3.
            colAddDel_DelDel.CopyToFormats(colorRange.AddDel_DelDel);
            colDelAdd_AddDel.CopyToFormats(colorRange.DelAdd_AddDel);
            colDelDel_DelAdd.CopyToFormats(colorRange.DelDel_DelAdd);
            colAddDel_DelAdd.CopyToFormats(colorRange.AddDel_DelAdd);

            colChgChg_AddDel.CopyToFormats(colorRange.ChgChg_AddDel);
            colDelAdd_ChgChg.CopyToFormats(colorRange.DelAdd_ChgChg);
            colDelAdd_SameSame.CopyToFormats(colorRange.DelAdd_SameSame);
            colChgChg_ChgChg.CopyToFormats(colorRange.ChgChg_ChgChg);
            colChgChg_SameSame.CopyToFormats(colorRange.ChgChg_SameSame);
            colSameSame_AddDel.CopyToFormats(colorRange.SameSame_AddDel);
            colSameSame_ChgChg.CopyToFormats(colorRange.SameSame_ChgChg);
            colDelDel_DelDel.CopyToFormats(colorRange.DelDel_DelDel);

        }

        public void Delete()
        {
            // Every cached range lives on this sheet, so no Set method can be used after this
            // call.
            colorWs.Delete();
        }

        /// <summary>
        /// 元ファイル用
        /// </summary>
        /// <param name="target"></param>
        public void SetFile1Add(Range target)
        {
            File1Add.CopyToFormats(target);
        }

        /// <summary>
        /// 新ファイル用
        /// </summary>
        /// <param name="target"></param>
        public void SetFile2Add(Range target)
        {
            File2Add.CopyToFormats(target);
        }
        /// <summary>
        /// 新ファイル用
        /// </summary>
        /// <param name="target"></param>
        public void SetFile3Add(Range target)
        {
            File3Add.CopyToFormats(target);
        }

        public void SetFile1Change(Range target)
        {
            File1Change.CopyToFormats(target);
        }
        public void SetFile2Change(Range target)
        {
            File2Change.CopyToFormats(target);
        }
        public void SetFile3Change(Range target)
        {
            File3Change.CopyToFormats(target);
        }

        public void SetDel(Range target)
        {
            FileDel.CopyToFormats(target);
        }

        public void SetSame(Range target)
        {
            // Uses the Same/Same block, C34:C36.
            colSameSame_SameSame.CopyToFormats(target);
        }

        public void SetHeader(Range target)
        {
            FileHeader.CopyToFormats(target);
        }
    }
}
