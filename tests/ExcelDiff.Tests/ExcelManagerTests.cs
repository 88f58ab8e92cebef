/*
 * Exercises ExcelManager, the shared instance from GetInstance, on a workbook written with
 * ClosedXML. The book holds sheets S1, a hidden sheet and S3, a workbook-level name and a
 * sheet-level name, and a few S1 values that mark where ranges start and end. Tests cover sheet
 * and name listing, CSV files, and range resolution by used range, address, marker values and
 * names. They also cover writing and saving, reopening after the file changes, and the input-box
 * prompts. answer handles those prompts from a background task by finding and filling each visible
 * dialog. Each instance writes a fresh book in its own folder, and Dispose closes it in the
 * manager before deleting the folder.
 */
using ClosedXML.Excel;
using ExcelDiff;
using ExcelDiff.Models;
using ExcelDiffCmn.Enums;
using NetOffice.ExcelApi;
using System;
using System.IO;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>
    /// ExcelManager over the Excel stand-in, on workbooks written to a temporary folder.
    /// </summary>
    public class ExcelManagerTests : IDisposable
    {
        private readonly string dir = Path.Combine(Path.GetTempPath(), "ExcelManagerTests_" + Guid.NewGuid().ToString("N"));
        private readonly string book;
        /// <summary>
        /// The manager is a singleton shared by every test, so each book a test opens must be
        /// closed in it.
        /// </summary>
        private readonly ExcelManager manager = ExcelManager.GetInstance();

        public ExcelManagerTests()
        {
            Directory.CreateDirectory(dir);
            book = Path.Combine(dir, "book.xlsx");
            // B2 starts as "x"; ChangedFileIsOpenedAgain rewrites it as "y".
            writeBook("x");
        }

        public void Dispose()
        {
            manager.Close(new[] { book });
            Directory.Delete(dir, true);
        }

        /// <summary>
        /// A1 and D5 set S1's used range to A1:D5. "start" in C2 and "end" in C5 are the value
        /// markers, and the Local name is scoped to S1 only.
        /// </summary>
        private void writeBook(string b2)
        {
            using (var wb = new XLWorkbook())
            {
                var s1 = wb.AddWorksheet("S1");
                s1.Cell("A1").Value = "key";
                s1.Cell("B2").Value = b2;
                s1.Cell("C2").Value = "start";
                s1.Cell("C5").Value = "end";
                s1.Cell("D5").Value = 5;
                wb.AddWorksheet("Hidden").Hide();
                wb.AddWorksheet("S3");
                wb.DefinedNames.Add("MyName", "S1!$B$2:$D$5");
                s1.DefinedNames.Add("Local", "S1!$A$1");
                wb.SaveAs(book);
            }
        }

        [Fact]
        public void SheetNamesFollowSkipHideSheetAndDefinedNamesAreWorkbookLevel()
        {
            var option = OptionListModel.GetInstance().CurrentItem;
            var old = option.SkipHideSheet;
            try
            {
                option.SkipHideSheet = false;
                // With true, the listing follows SkipHideSheet; with false, every sheet is listed
                // whatever the option says.
                Assert.Equal(new[] { "S1", "Hidden", "S3" }, manager.GetWorksheetNames(book, true));
                option.SkipHideSheet = true;
                Assert.Equal(new[] { "S1", "S3" }, manager.GetWorksheetNames(book, true));
                Assert.Equal(new[] { "S1", "Hidden", "S3" }, manager.GetWorksheetNames(book, false));
            }
            finally
            {
                // The option is shared state, so its old value is restored even when an assertion
                // fails.
                option.SkipHideSheet = old;
            }
            // The sheet-scoped name "S1!Local" is left out.
            Assert.Equal(new[] { "MyName" }, manager.GetAreaNames(book, AreaType.CellName, true));
        }

        [Fact]
        public void CsvIsOneSheetNamedAfterTheFile()
        {
            var csv = Path.Combine(dir, "data.csv");
            File.WriteAllText(csv, "a,b\r\n1,2\r\n");
            try
            {
                // A CSV file has one sheet, named after the file without its extension.
                Assert.Equal(new[] { "data" }, manager.GetAreaNames(csv, AreaType.SheetName, true));
                var range = manager.GetRange(csv, AreaType.SheetName, "data", RangeType.All, null, null, true);
                Assert.Equal("$A$1:$B$2", range.Address);
                // Value is a 1-based object[,], so [1, 2] is cell B1.
                Assert.Equal("b", Convert.ToString(((object[,])range.Value)[1, 2]));
            }
            finally
            {
                manager.Close(new[] { csv });
            }
        }

        [Fact]
        public void RangeByUsedRangeAddressValueAndName()
        {
            // The used range runs from A1, the first cell set, to D5, the last.
            Assert.Equal("$A$1:$D$5", manager.GetRange(book, AreaType.SheetName, "S1", RangeType.All, null, null, true).Address);
            // A single cell is widened with the cell below, so Value stays a two-dimensional array.
            var one = manager.GetRange(book, AreaType.SheetName, "S1", RangeType.Address, "B2", "B2", true);
            Assert.Equal("$B$2:$B$3", one.Address);
            // [1, 1] is the top-left cell, B2.
            Assert.Equal("x", ((object[,])one.Value)[1, 1]);
            // The range runs from the row below the start value to the row above the end value.
            Assert.Equal("$C$3:$C$4", manager.GetRange(book, AreaType.SheetName, "S1", RangeType.Value, "start", "end", true).Address);
            // "key" in A1 and "end" in C5 give rows 2 to 4, and columns run from the start value's
            // column to the end value's column, which gives A2:C4.
            Assert.Equal("$A$2:$C$4", manager.GetRange(book, AreaType.SheetName, "S1", RangeType.Value, "key", "end", true).Address);
            // The workbook-level name resolves to the range it refers to.
            Assert.Equal("$B$2:$D$5", manager.GetRange(book, AreaType.CellName, "MyName", RangeType.All, null, null, true).Address);

            var used = manager.GetRange(book, AreaType.SheetName, "S1", RangeType.All, null, null, true);
            // Intersect clips column C to the used rows 1 to 5. Column Z lies outside the used
            // range, so it gives null.
            Assert.Equal("$C$1:$C$5", manager.Intersect(used, manager.GetRangeAddress(book, AreaType.SheetName, "S1", "C:C")).Address);
            Assert.Null(manager.Intersect(used, manager.GetRangeAddress(book, AreaType.SheetName, "S1", "Z:Z")));
        }

        [Fact]
        public void MissingSheetOrValueIsReported()
        {
            // A missing sheet, a missing marker value and a missing file all surface as
            // ApplicationException.
            Assert.Throws<ApplicationException>(() => manager.GetRange(book, AreaType.SheetName, "NoSheet", RangeType.All, null, null, true));
            Assert.Throws<ApplicationException>(() => manager.GetRange(book, AreaType.SheetName, "S1", RangeType.Value, "no such value", "end", true));
            Assert.Throws<ApplicationException>(() => manager.GetWorksheetNames(Path.Combine(dir, "missing.xlsx"), true));
        }

        [Fact]
        public void ValueWrittenColouredAndSavedIsReadBackAndSourceStaysUnchanged()
        {
            var saved = Path.Combine(dir, "saved.xlsx");
            var cell = manager.GetRangeAddress(book, AreaType.SheetName, "S1", "B2");
            cell.Value = "new";
            cell.Interior.Color = 255; // red, as an Excel colour number
            (cell.Worksheet.Parent as Workbook).SaveAs(saved);
            try
            {
                var back = manager.GetRangeAddress(saved, AreaType.SheetName, "S1", "B2");
                Assert.Equal("new", back.Value);
                // Convert.ToInt32 is used because Color may come back as a floating-point number.
                Assert.Equal(255, Convert.ToInt32(back.Interior.Color));
            }
            finally
            {
                // Closing the saved book lets Dispose delete the folder.
                manager.Close(new[] { saved });
            }
            // Books are opened from a copy, so the source file keeps its value.
            manager.Close(new[] { book });
            Assert.Equal("x", manager.GetRangeAddress(book, AreaType.SheetName, "S1", "B2").Value);
        }

        /// <summary>
        /// Answers the stand-in's input boxes one after another: types the text and presses OK, or
        /// cancels for null.
        /// </summary>
        private static Task answer(params string[] texts) => Task.Run(() =>
        {
            Form form = null;
            foreach (var text in texts)
            {
                // last remembers the dialog just answered, so the next search cannot pick it again
                // while it is still visible.
                var last = form;
                form = null;
                for (int i = 0; form == null; i++)
                {
                    // With 50 ms per try, the search gives up after about 20 seconds.
                    if (i > 400) throw new TimeoutException();
                    Thread.Sleep(50);
                    // OpenForms can change while it is being enumerated, which throws
                    // InvalidOperationException, and the poll then simply tries again.
                    try { form = System.Windows.Forms.Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Visible && f.Text == "Microsoft Excel" && f != last); }
                    catch (InvalidOperationException) { }
                }
                // Invoke runs the changes on the form's own UI thread, which its controls require.
                form.Invoke((Action)(() =>
                {
                    if (text == null)
                    {
                        // Setting DialogResult closes the modal dialog as cancelled.
                        form.DialogResult = DialogResult.Cancel;
                        return;
                    }
                    form.Controls.OfType<TextBox>().First().Text = text;
                    form.AcceptButton.PerformClick();
                }));
            }
        });

        [Fact]
        public void SelectionsAreAskedThroughTheInputBox()
        {
            // The answers are queued before the calls that show the dialogs, and their order must
            // match the five prompts below.
            var answered = answer("A1", "B1:C1", "2:3", "E1", null);
            // A single cell stands for the filled region around it.
            Assert.Equal(new[] { "A1", "C2" }, manager.SelectRangeAddress(book, AreaType.SheetName, "S1"));
            // "B1:C1" yields the columns "B,C" and the title row "1".
            Assert.Equal(new[] { "B,C", "1" }, manager.SelectTitleColumn(book, AreaType.SheetName, "S1", RangeType.All, null, null));
            // Whole rows "2:3" yield "2,3".
            Assert.Equal("2,3", manager.SelectTitleRow(book, AreaType.SheetName, "S1", RangeType.All, null, null));
            // "E1" lies outside the area B2:C3, so it is refused.
            Assert.Throws<ApplicationException>(() => manager.SelectTitleColumn(book, AreaType.SheetName, "S1", RangeType.Address, "B2", "C3"));
            // The last answer is null, which cancels the dialog, so the selection comes back as
            // null.
            Assert.Null(manager.SelectIgnoreRange(book, AreaType.SheetName, "S1", RangeType.All, null, null));
            // Wait rethrows any failure of the answering task, such as a dialog that never
            // appeared.
            answered.Wait();
        }

        [Fact]
        public void ChangedFileIsOpenedAgain()
        {
            Assert.Equal("x", manager.GetRangeAddress(book, AreaType.SheetName, "S1", "B2").Value);
            writeBook("y");
            // Moving the write time a minute ahead makes the change visible even if the rewrite
            // falls within the timestamp resolution of the first write.
            File.SetLastWriteTimeUtc(book, DateTime.UtcNow.AddMinutes(1));
            Assert.Equal("y", manager.GetRangeAddress(book, AreaType.SheetName, "S1", "B2").Value);
        }
    }
}
