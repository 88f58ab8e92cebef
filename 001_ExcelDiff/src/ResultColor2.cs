using ExcelDiff.Extentions;
using NetOffice.ExcelApi;

namespace ExcelDiff
{
    /// <summary>
    /// Holds the two-file colour samples read from the settings sheet of the result workbook and
    /// copies their formats onto result cells. The two-file twin of ResultColor3: each pattern
    /// block spans two rows, one per file.
    /// </summary>
    internal class ResultColor2
    {
        private Application excel;
        private ExcelDiff.Models.OptionModel option;
        private Workbook resultWb;
        private Worksheet colorWs;
        Range File1Add;
        Range File2Add;
        Range File1Change;
        Range File2Change;
        Range FileDel;
        Range FileHeader;
        Range colFile1Add;
        Range colFile2Add;
        Range colChange;
        Range colDelDel;
        Range colSame;

        public ResultColor2(Workbook _resultWb, ExcelDiff.Models.OptionModel _option, Application _excel)
        {
            excel = _excel;
            resultWb = _resultWb;
            option = _option;
            colorWs = resultWb.Worksheets[ExcelDiff.Properties.Resources.SheetNameColorSetting2] as Worksheet;

            // Single-cell samples in column 1; blocks of two rows in column 3 starting at rows 1,
            // 3, 5, 7 and 9: file 1 only, file 2 only, changed, missing in both, unchanged.
            File1Add = colorWs.Cells[1, 1];
            FileDel = colorWs.Cells[2, 1];
            File2Add = colorWs.Cells[4, 1];
            File1Change = colorWs.Cells[5, 1];
            File2Change = colorWs.Cells[6, 1];
            FileHeader = colorWs.Cells[11, 1];

            colFile1Add = getRangeColor(colorWs.Cells[1, 1]);
            colFile2Add = getRangeColor(colorWs.Cells[3, 1]);
            colChange = getRangeColor(colorWs.Cells[5, 1]);
            colDelDel = getRangeColor(colorWs.Cells[7, 1]);
            colSame = getRangeColor(colorWs.Cells[9, 1]);

            setColor();
        }

        /// <summary>
        /// Writes the user's colours into the sample blocks, in the same block order as the
        /// constructor. Default colours keep the sheet's own samples.
        /// </summary>
        private void setColor()
        {
            var color = option.OptionColor;
            if (color.IsDefault() == true) return;

            setCellColor2(colorWs.Cells[1, 1], color.Add1, color.NoExist);
            setCellColor2(colorWs.Cells[3, 1], color.NoExist, color.Add2);
            setCellColor2(colorWs.Cells[5, 1], color.Change1, color.Change2);
            // In the missing-in-both block, the cell colour is also used as the font colour.
            var Del = new Models.OptionColorCellFontModel()
            { Cell = color.NoExist.Cell, Font = color.NoExist.Cell };
            setCellColor2(colorWs.Cells[7, 1], Del, Del);
        }

        /// <summary>
        /// 2行分の色設定（1列目と3列目）
        /// </summary>
        void setCellColor2(Range range1, ExcelDiff.Models.OptionColorCellFontModel Color1, ExcelDiff.Models.OptionColorCellFontModel Color2)
        {
            var Cell1Color = excel.Union(range1, range1.Offset(0, 2));
            Cell1Color.Interior.Color = System.Drawing.ColorTranslator.ToOle(Color1.Cell);
            Cell1Color.Font.Color = System.Drawing.ColorTranslator.ToOle(Color1.Font);

            var range2 = range1.Offset(1, 0);
            var Cell2Color = excel.Union(range2, range2.Offset(0, 2));
            Cell2Color.Interior.Color = System.Drawing.ColorTranslator.ToOle(Color2.Cell);
            Cell2Color.Font.Color = System.Drawing.ColorTranslator.ToOle(Color2.Font);
        }

        /// <summary>
        /// Column 3 over the two rows of a block.
        /// </summary>
        Range getRangeColor(Range range1)
        {
            return colorWs.Range(range1.Offset(0, 2), range1.Offset(1, 2));
        }

        public void SetColor(ResultColorRange2 colorRange)
        {
            // Any of these targets can be null when no cell of that kind was collected.
            colFile1Add.CopyToFormats(colorRange.file1Add);
            colFile2Add.CopyToFormats(colorRange.file2Add);
            colChange.CopyToFormats(colorRange.Change);
            colDelDel.CopyToFormats(colorRange.DelDel);
        }

        public void Delete()
        {
            colorWs.Delete();
        }

        /// <summary>
        /// 元ファイル用。block が true なら2行のブロック（ファイル1の行とファイル2の行）で写す。
        /// </summary>
        public void SetFile1Add(Range target, bool block)
        {
            (block ? colFile1Add : File1Add).CopyToFormats(target);
        }

        /// <summary>
        /// 新ファイル用
        /// </summary>
        public void SetFile2Add(Range target, bool block)
        {
            (block ? colFile2Add : File2Add).CopyToFormats(target);
        }

        public void SetFile1Change(Range target, bool block)
        {
            (block ? colChange : File1Change).CopyToFormats(target);
        }

        public void SetFile2Change(Range target)
        {
            File2Change.CopyToFormats(target);
        }

        public void SetDel(Range target)
        {
            FileDel.CopyToFormats(target);
        }

        public void SetSame(Range target)
        {
            colSame.CopyToFormats(target);
        }

        public void SetHeader(Range target)
        {
            FileHeader.CopyToFormats(target);
        }
    }
}
