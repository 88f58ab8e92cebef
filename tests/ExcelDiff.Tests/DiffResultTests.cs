/*
 * Runs whole comparisons through ProjectModel and DiffPageModel on workbooks created with the
 * NetOffice Excel API in a per-test temporary folder. book writes a grid of values to sheet S1 and
 * saves it. Each test reads two such files and runs the diff. It then checks either the saved
 * result workbook or the page model's row and column pairing. Some tests change the shared current
 * option from OptionListModel and restore it afterwards. The "options" collection keeps xUnit from
 * running these alongside other tests in that collection.
 */
using ExcelDiff.Models;
using NetOffice.ExcelApi;
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>A two-way comparison of two workbooks, from reading the files to the saved result book.</summary>
    [Collection("options")]
    public class DiffResultTests : IDisposable
    {
        private readonly string dir = Path.Combine(Path.GetTempPath(), "diff-" + Guid.NewGuid().ToString("N"));

        public DiffResultTests() => Directory.CreateDirectory(dir);

        public void Dispose() => Directory.Delete(dir, true);

        /// <summary>
        /// The array's dimensions size the range from A1, so a 4 by 2 array fills A1:B4. The sheet
        /// is named S1 because the result workbook is later opened by that sheet name.
        /// </summary>
        private string book(Application excel, string name, object[,] values)
        {
            var wb = excel.Workbooks.Add();
            var ws = (Worksheet)wb.Worksheets[1];
            ws.Name = "S1";
            ws.Range("A1").Resize(values.GetLength(0), values.GetLength(1)).Value = values;
            var path = Path.Combine(dir, name);
            wb.SaveAs(path);
            wb.Close();
            return path;
        }

        [Fact]
        public void ATwoWayDiffWritesTheRowsOfBothFilesAndColoursChangedAndAddedRows()
        {
            var excel = new Application();
            var a = book(excel, "a.xlsx", new object[,] { { "id", "v" }, { "1", "x" }, { "2", "y" }, { "3", "z" } });
            // File 2 inserts the row with id 9 before id 2 and changes y to Y in the id 2 row.
            var b = book(excel, "b.xlsx", new object[,] { { "id", "v" }, { "1", "x" }, { "9", "n" }, { "2", "Y" }, { "3", "z" } });
            var project = new ProjectModel();
            // The third path is empty, so only two files take part in the comparison.
            project.ReadAsync(new[] { a, b, "" }, new ProgressInfo(null, null, new Progress<bool>())).Wait();
            project.ResultFileName = Path.Combine(dir, "r.xlsm");
            project.ResultFileOpenOption = false;
            project.DiffAsync(false, new ProgressDiffInfo(null, new Progress<ProgressDiffInfo>(), new Progress<bool>())).Wait();

            var ws = (Worksheet)excel.Workbooks.Open(project.ResultFileName).Worksheets["S1"];
            // The grid starts at B13 with two lines per matched row: file 1, then file 2.
            object value(int row, int column) => ws.Cells[row, column].Value;
            int colour(int row) => Convert.ToInt32(ws.Cells[row, 2].Interior.Color);
            var colours = OptionListModel.GetInstance().CurrentItem.OptionColor;
            // Rows 15 and 16 show id 1 from both files. Rows 17 and 18 pair file 1's id 2 with
            // file 2's id 9. Row 19 holds "-" in column A for file 1's empty line, and row 20
            // shows file 2's id 2 row.
            Assert.Equal(new object[] { "1", "1", "2", "9", "-", "2", "3" },
                new[] { value(15, 2), value(16, 2), value(17, 2), value(18, 2), value(19, 1), value(20, 2), value(21, 2) });
            // Interior.Color returns Excel's colour number, so the expected colours are turned
            // into OLE values. An unchanged row stays white, the paired row is coloured as changed
            // and the lone row as added.
            Assert.Equal(ColorTranslator.ToOle(Color.White), colour(15));
            Assert.Equal(ColorTranslator.ToOle(colours.Change2.Cell), colour(18));
            Assert.Equal(ColorTranslator.ToOle(colours.Add2.Cell), colour(20));
        }

        [Fact]
        public void HiddenCellsLeftHiddenAlsoWhereTheFirstRowIsInFile1OnlyAndAColumnInFile2Only()
        {
            var excel = new Application();
            var option = OptionListModel.GetInstance().CurrentItem;
            // File 1's first row exists only in file 1, and file 2's third column exists only in
            // file 2.
            var project = CompareTests.read(book(excel, "h1.xlsx", new object[,] { { "a", "b" }, { "1", "2" } }),
                book(excel, "h2.xlsx", new object[,] { { "1", "2", "3" } }), "");
            project.ResultFileName = Path.Combine(dir, "h.xlsm");
            project.ResultFileOpenOption = false;
            // VisibleHideCell is shared option state, so the finally sets it back to true even if
            // the diff fails.
            option.VisibleHideCell = false;
            try
            {
                project.DiffAsync(false, new ProgressDiffInfo(null, new Progress<ProgressDiffInfo>(), new Progress<bool>())).Wait();
            }
            finally
            {
                option.VisibleHideCell = true;
            }
            var ws = (Worksheet)excel.Workbooks.Open(project.ResultFileName).Worksheets["S1"];
            // The value from file 2's extra column must still be written, at D16.
            Assert.Equal("3", ws.Cells[16, 4].Value);
        }

        [Fact]
        public void IgnoringAddedAndMovedRowsOrColumnsPairsThatDirectionByPosition()
        {
            var excel = new Application();
            // Builds the project from two new books and runs DiffPageModel.Diff directly, without
            // saving a result workbook.
            DiffPageModel diff(string name, object[,] one, object[,] two, OptionModel option)
            {
                var project = new ProjectModel();
                project.ReadAsync(new[] { book(excel, name + "1.xlsx", one), book(excel, name + "2.xlsx", two), "" }, new ProgressInfo(null, null, new Progress<bool>())).Wait();
                var page = new DiffPageModel(project.Pages.Single(), option);
                page.Diff(new ProgressDiffInfo(null, null, null), 15);
                return page;
            }

            // Row 2 deleted and row 9 added: matched, the rows would pair as 1-1, 2-2, 3-0, 4-3, 0-4.
            var rows = diff("rows", new object[,] { { "id", "v" }, { "1", "x" }, { "2", "y" }, { "3", "z" } },
                new object[,] { { "id", "v" }, { "1", "x" }, { "3", "z" }, { "9", "n" } }, new OptionModel { IgnoreAddMoveRow = true });
            // With IgnoreAddMoveRow, refY pairs row n of file 1 with row n of file 2 for all four
            // rows, so no row counts as deleted or added.
            Assert.Equal(new[] { "1, 1, 0", "2, 2, 0", "3, 3, 0", "4, 4, 0" }, MatchingTests.text(rows.refY));
            // Column v deleted and column w added.
            var columns = diff("columns", new object[,] { { "id", "v", "u" }, { "1", "x", "p" } },
                new object[,] { { "id", "u", "w" }, { "1", "p", "m" } }, new OptionModel { IgnoreAddMoveColumn = true });
            // With IgnoreAddMoveColumn, the three columns pair by position in the same way.
            Assert.Equal(new[] { "1, 1, 0", "2, 2, 0", "3, 3, 0" }, MatchingTests.text(columns.refX));
        }

        [Fact]
        public void TheIgnoreRangeNamesSheetCellsAlsoWhereTheAreaStartsBelowA1()
        {
            var excel = new Application();
            var project = CompareTests.read(book(excel, "i1.xlsx", new object[,] { { "t", "t" }, { "id", "v" }, { "1", "x" } }),
                book(excel, "i2.xlsx", new object[,] { { "t", "t" }, { "id", "v" }, { "1", "y" } }), "");
            // The area is A2:B3; only B3 differs, and B3 is ignored.
            foreach (var file in project.Pages.Single().GetProjectPageFiles().Take(2))
            {
                // Both files get the same address area and the same ignore range. B3 is read as a
                // sheet address and not as an offset inside the area, so it names the one cell
                // that differs.
                file.RangeType = ExcelDiffCmn.Enums.RangeType.Address;
                file.RangeStart = "A2";
                file.RangeEnd = "B3";
                file.CheckIgnoreRange = true;
                file.IgnoreRange = "B3";
            }
            var page = new DiffPageModel(project.Pages.Single(), new OptionModel());
            page.Diff(new ProgressDiffInfo(null, null, null), 15);
            // With B3 ignored, nothing else differs, so the page reports no change.
            Assert.False(page.IsChanged);
        }
    }
}
