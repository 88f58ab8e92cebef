/*
 * Builds a workbook of comparison results by driving a hidden Excel instance. The constructor
 * writes a template workbook to disk, opens it, sets its fonts and formats, and finds the two- and
 * three-way template sheets. Each SetResult call copies one template into a page sheet and writes
 * its header block. It then colours changed rows, columns and cell runs, copies widths, heights
 * and hidden state from the source files, and writes the value array last. Save removes the helper
 * and template sheets and may rename the file. After that, either Show hands Excel to the user and
 * releases it on a background task, or Dispose closes Excel.
 */
using ExcelDiff.Extentions;
using ExcelDiff.Models;
using ExcelDiff.Properties;
using ExcelDiffCmn.Enums;
using LibAssembly;
using NetOffice.ExcelApi;
using NetOffice.ExcelApi.Enums;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Threading;
using System.Threading.Tasks;

namespace ExcelDiff
{
    /// <summary>
    /// Owns one Excel Application and one result workbook from construction until Show or Dispose.
    /// The calls are expected in order: construct, SetResult once per page, Save, then Show or
    /// Dispose.
    /// </summary>
    public class ResultManager : IDisposable
    {
        /// <summary>
        /// Becomes true at the end of any SetResult call that created a sheet. It stays false when
        /// every page was skipped because it was unchanged under NotDiffWrite.
        /// </summary>
        public bool FlagShow { get; private set; }

        /// <summary>
        /// Settings read by every step: fonts, cell format, colours, file naming, and whether
        /// widths, heights and hidden cells are copied.
        /// </summary>
        private OptionModel option;
        /// <summary>
        /// Created hidden and quiet by createExcel. Show turns it visible and then sets this field
        /// to null from its background release task.
        /// </summary>
        private Application excel;
        /// <summary>
        /// The result workbook. Save can replace it with the same workbook reopened from a renamed
        /// file, and Dispose(bool) reads its FullName.
        /// </summary>
        private Workbook resultWb;
        /// <summary>
        /// Colour helper for two-way pages. Built on the result workbook and removed by Save before
        /// the file is written.
        /// </summary>
        private ResultColor2 resultCol2;
        /// <summary>
        /// Colour helper for three-way pages. Same lifetime as the two-way helper.
        /// </summary>
        private ResultColor3 resultCol3;
        /// <summary>
        /// Two-way template sheet that createResultSheet copies once for each page. Save deletes
        /// it.
        /// </summary>
        private Worksheet fromWs2;
        /// <summary>
        /// Three-way template sheet, copied for each three-way page and deleted by Save.
        /// </summary>
        private Worksheet fromWs3;
        /// <summary>
        /// The page sheet that the current SetResult call is filling. createResultSheet replaces it
        /// for each page.
        /// </summary>
        private Worksheet resultWs;
        /// <summary>
        /// Anchor cell for the value array on the current sheet: B13 for two-way and B17 for
        /// three-way. getRange computes every data position as an offset from it.
        /// </summary>
        private Range dataRootCell;
        /// <summary>
        /// True when the caller gave a result file name. Save then saves in place and never
        /// renames.
        /// </summary>
        private bool specificFileName;
        /// <summary>
        /// Set by SetResult when any page has changes. Under FixedResult or DependResult naming,
        /// Save adds a prefix to the file name when this is still false.
        /// </summary>
        private bool bookChangeFlag;

        /// <summary>
        /// Static, so it collects release tasks from every instance. Only Show adds to it, and
        /// nothing in this class removes entries, so WaitDisposeTasks waits on every task started
        /// in the process.
        /// </summary>
        private static List<Task> excelDisposeTask = new List<Task>();

        /// <summary>
        /// An empty or null resultFileName means the name is built automatically in the option's
        /// result folder. Excel must be created first because createWorkbook opens the file through
        /// excel.Workbooks. After opening, the version is written to B1 of the sheet named
        /// "ExcelDiff_msg".
        /// </summary>
        public ResultManager(OptionModel _option, string baseName, string resultFileName)
        {
            option = _option;
            excel = createExcel();
            if (String.IsNullOrEmpty(resultFileName))
            {
                resultWb = createWorkbookAuto(baseName);
            }
            else
            {
                resultWb = createWorkbook(resultFileName);
                specificFileName = true;
            }

            (resultWb.Worksheets["ExcelDiff_msg"] as Worksheet).
                Cells[1, 2].Value = AssemblyHelper.Version.ToString();

            // For result sheets that are not Japanese, every sheet's cells are set to Arial 10.
            // The loop includes the templates, so page sheets copied later inherit the font.
            if (option.IsJapResultSheet() == false)
            {
                foreach (Worksheet sheet in resultWb.Worksheets.Cast<Worksheet>())
                {
                    var font = sheet.Cells.Font;
                    font.Name = "Arial";
                    font.Size = 10;
                }
                // Setting every Include flag makes the Normal style carry its number format, font,
                // alignment, border, pattern and protection. Its font is reset to plain Arial 10
                // with automatic colour, so cells using Normal match the font set just above.
                var s = resultWb.Styles["Normal"];
                s.IncludeNumber = true;
                s.IncludeFont = true;
                s.IncludeAlignment = true;
                s.IncludeBorder = true;
                s.IncludePatterns = true;
                s.IncludeProtection = true;
                s.Font.Name = "Arial";
                s.Font.Size = 10;
                s.Font.Bold = false;
                s.Font.Italic = false;
                s.Font.Underline = false;
                s.Font.Strikethrough = false;
                s.Font.ColorIndex = XlColorIndex.xlColorIndexAutomatic;
            }

            // "@" is Excel's Text number format. Applying it to every sheet, templates included,
            // means values placed later by SetArray stay as typed text instead of becoming numbers
            // or dates.
            if (option.CellFormats == CellFormats.Text)
            {
                resultWb.Worksheets.Cast<Worksheet>().ToList().ForEach(a =>
                {
                    a.Cells.NumberFormat = "@";
                });
            }

            // Both helpers are created because SetResult picks two- or three-way for each page
            // separately through page.ThreeWay.
            resultCol2 = new ResultColor2(resultWb, option, excel);
            resultCol3 = new ResultColor3(resultWb, option, excel);

            // The templates are looked up by resource names. createResultSheet and Save rely on
            // both sheets being present in the template workbook.
            fromWs2 = resultWb.Worksheets[Resources.SheetNameTemplate2] as Worksheet;
            fromWs3 = resultWb.Worksheets[Resources.SheetNameTemplate3] as Worksheet;
        }

        /// <summary>
        /// If selectedPageName matches a sheet, that sheet is selected before saving so it is the
        /// one shown on opening. An unknown or empty name is ignored.
        /// </summary>
        public void Save(string selectedPageName)
        {
            if (!String.IsNullOrEmpty(selectedPageName))
            {
                var sheet = resultWb.Worksheets.OfType<Worksheet>().Where(a => a.Name == selectedPageName).FirstOrDefault();
                if (sheet != null)
                {
                    sheet.Select();
                }
            }

            // The colour helpers and both templates are removed before saving, so the saved
            // workbook holds no template sheets.
            resultCol2.Delete();
            resultCol3.Delete();
            fromWs2.Delete();
            fromWs3.Delete();

            // Renaming applies only to automatically named files. A caller-supplied name is always
            // kept.
            if (specificFileName == false)
            {
                string name = resultWb.Name;

                // Under FixedResult or DependResult with no changed page, the name gains a leading
                // "=". For example "ExcelDiff_X_1.xlsm" becomes "=ExcelDiff_X_1.xlsm". Other
                // naming types, or any changed page, keep the current name.
                switch (option.ResultFileNameType)
                {
                    case ResultFileName.FixedResult:
                    case ResultFileName.DependResult:
                        if (bookChangeFlag == false)
                        {
                            name = "=" + resultWb.Name;
                        }
                        break;
                }

                // The workbook cannot be renamed in place. It is saved under the new path, closed
                // and reopened so resultWb points at the new file for Show and Dispose, and only
                // then is the old file deleted, once Excel no longer holds it.
                if (name != resultWb.Name)
                {
                    string currentPath = resultWb.FullName;
                    string path = Path.Combine(Path.GetDirectoryName(currentPath), name);
                    resultWb.SaveAs(path);
                    resultWb.Close();
                    resultWb = excel.Workbooks.Open(path);
                    File.Delete(currentPath);
                }
                else
                {
                    resultWb.Save();
                }
            }
            else
            {
                resultWb.Save();
            }
        }

        /// <summary>
        /// Reverses every quiet setting made by createExcel, so the user gets events, alerts and
        /// screen updates back once the window appears.
        /// </summary>
        public void Show()
        {
            excel.EnableEvents = true;
            excel.DisplayAlerts = true;
            excel.IgnoreRemoteRequests = false;
            excel.ScreenUpdating = true;
            excel.Visible = true;

            // Recalculates only the active cell, which is the one selected last by SetResult or
            // Save.
            excel.ActiveCell.Calculate();

            // Bringing the window to the front is best effort. Any exception from activation is
            // swallowed so that showing the results still succeeds.
            try
            {
                excel.ActiveWindow.Activate();
                Microsoft.VisualBasic.Interaction.AppActivate(excel.Caption);
            }
            catch (Exception)
            {
            }

            // excelでダイアログが表示されたままになる事がある。
            // 以下の様に強制的に破棄する方法を採用(excelDispose)
            excelDisposeTask.Add(Task.Run(() =>
            {
                // Runs on a pool thread, so Show returns without waiting. The wrapper is released
                // and the field cleared, then a full collection is forced twice around
                // WaitForFullGCComplete to let unreferenced COM wrappers be collected.
                excel.Dispose();
                excel = null;
                GC.Collect();
                GC.WaitForFullGCComplete();
                GC.Collect();
            }));

        }

        /// <summary>
        /// Blocks until every release task started by Show in any instance has finished.
        /// Task.WaitAll raises an AggregateException if one of them threw.
        /// </summary>
        public static void WaitDisposeTasks()
        {
            Task.WaitAll(excelDisposeTask.ToArray());
        }

        #region CreateResult

        /// <summary>
        /// asignValue is this page's share of the progress bar. It is added whole for skipped
        /// pages, or split six ways inside setData2 or setData3. A page can be unchanged with
        /// AllWrite, or have an empty DiffResult; then only the header is written and none of the
        /// share is added here.
        /// </summary>
        public void SetResult(DiffPageModel page, ProgressDiffInfo progInfo, double asignValue)
        {
            // Unchanged pages produce no sheet under NotDiffWrite, but their share of progress is still
            // added, so the total still reaches its end.
            if ((page.IsChanged == false) && (option.SameSheetWriteWay == SameSheet.NotDiffWrite))
            {
                progInfo.AddValue(asignValue);
                return;
            }

            if (page.IsChanged)
            {
                bookChangeFlag = true;
            }

            // The sheet must exist before the headers are written, because it sets resultWs and
            // dataRootCell, which both header and data writers use.
            createResultSheet(page);

            // The object from GetResultSheetLangObject stays alive while the header and data are
            // written and is disposed after the final selection.
            using (option.GetResultSheetLangObject())
            {
                if (page.ThreeWay == false)
                {
                    setHeader2(page);
                }
                else
                {
                    setHeader3(page);
                }

                // In AllWrite mode an unchanged page gets a sheet whose data cell says that no
                // difference was found.
                if ((page.IsChanged == false) && (option.SameSheetWriteWay == SameSheet.AllWrite))
                {
                    dataRootCell.Value = Resources.msg_NotFoundDiff;
                }
                else
                {
                    // An empty DiffResult leaves only the header block on the sheet.
                    if (page.DiffResult.IsEmpty == false)
                    {
                        if (page.ThreeWay == false)
                        {
                            setData2(page, progInfo, asignValue);
                        }
                        else
                        {
                            setData3(page, progInfo, asignValue);
                        }
                    }
                }

                // Leaves A1 selected on the new sheet; setData moved the selection to set the
                // frozen panes.
                resultWs.Cells[1, 1].Select();
            }
            FlagShow = true;
        }

        /// <summary>
        /// Each diff row r becomes three sheet lines: 3r-2 for file 1, 3r-1 for file 2 and 3r for
        /// file 3. Columns map one to one. The share is cut into six parts, for example 12 gives 2
        /// each: colouring setup, the cell-run loop, widths, heights, hidden cells, and the final
        /// array write.
        /// </summary>
        private void setData3(DiffPageModel page, ProgressDiffInfo progInfo, double asignValue)
        {
            double asignValue2 = asignValue / (double)6;

            // SetArray later writes this array at dataRootCell.Offset(-1, -1), so element [i, j]
            // lands on getRange(i, j). Element [0, 0] sits one cell up and left of the root, and
            // here it takes the option's name.
            var resultData = page.DiffResult.GetData3();
            resultData[0, 0] = option.Name;

            var version = AssemblyHelper.Version;
            // Writes the version parts run together into A3, for example 1.2.3 gives "123". A4
            // then receives the address of the data area.
            resultWs.Cells[3, 1].Value = $"{version.Major}{version.Minor}{version.Build}";

            // Runs from the root (array [1, 1]) to getRange(rows-1, cols-1), so it covers every
            // array element except row 0 and column 0.
            var resultDataArea = resultWs.Range(dataRootCell, getRange(resultData.GetLength(0) - 1, resultData.GetLength(1) - 1));
            resultWs.Cells[4, 1].Value = resultDataArea.Address;

            // Colours column A with the header colour from the array's top row down across the
            // array's full height.
            resultCol3.SetHeader(resultWs.Range(resultWs.Cells[dataRootCell.Offset(-1, -1).Row, 1],
                      resultWs.Cells[dataRootCell.Offset(-1, -1).Row + resultData.GetLength(0) - 1, 1]));
            // The whole data area gets the colour for equal cells before any difference colours
            // are applied.
            resultCol3.SetSame(resultDataArea);

            progInfo.AddValue(asignValue2);

            var diffCell = page.DiffResult.diffCell;
            int maxR = diffCell.GetLength(0);
            int maxC = diffCell.GetLength(1);

            // Each tuple holds a start and end diff index plus the 1→2 and 2→3 change types for an
            // inserted or deleted band of rows or columns.
            var rowAddsDels = page.refY.GetAddsDels3Way();
            var columnAddsDels = page.refX.GetAddsDels3Way();

            // The first collection holds only row and column bands and is applied before the
            // second, which holds the cell runs.
            using (var resultColorRange = new ResultColorRange3())
            {
                foreach (var item in rowAddsDels)
                {
                    int start = item.Item1;  // 3 origin
                    int end = item.Item2;
                    var t2 = item.Item3;
                    var t3 = item.Item4;
                    resultColorRange.SetRange(excel, t2, t3, resultWs.Range(getRange(3 * start - 2, 1), getRange(3 * end, resultData.GetLength(1) - 1)));
                }
                foreach (var item in columnAddsDels)
                {
                    int start = item.Item1;  // 3 origin
                    int end = item.Item2;
                    var t2 = item.Item3;
                    var t3 = item.Item4;
                    // A column band covers data columns start to end across every data line.
                    resultColorRange.SetRange(excel, t2, t3, resultWs.Range(getRange(1, start), getRange(resultData.GetLength(0) - 1, end)));
                }
                resultCol3.SetColor(resultColorRange);
            }

            using (var resultColorRange = new ResultColorRange3())
            {
                // The loops start at 1 because row 0 and column 0 of diffCell line up with the
                // array's row 0 and column 0, outside the data area.
                for (int r = 1; r < maxR; r++)
                {
                    progInfo.AddValue(asignValue2 / (double)maxR);

                    for (int c = 1; c < maxC; c++)
                    {
                        if (diffCell[r, c].DiffType != DiffCellType.Same
                            || diffCell[r, c].DiffType23 != DiffCellType.Same)
                        {
                            // A cell whose pair of types is one of the six listed insert or
                            // absence combinations gets no run colour of its own. The exception is
                            // a cell inside both a row band and a column band.
                            if (!(diffCell[r, c].CheckDiffType23(DiffCellType.NoExist_Add, DiffCellType.Same)
                                || diffCell[r, c].CheckDiffType23(DiffCellType.NoExist_NoExist, DiffCellType.NoExist_Add)
                                || diffCell[r, c].CheckDiffType23(DiffCellType.NoExist_Add, DiffCellType.Add_NoExist)
                                || diffCell[r, c].CheckDiffType23(DiffCellType.Add_NoExist, DiffCellType.NoExist_NoExist)
                                || diffCell[r, c].CheckDiffType23(DiffCellType.Add_NoExist, DiffCellType.NoExist_Add)
                                || diffCell[r, c].CheckDiffType23(DiffCellType.Same, DiffCellType.Add_NoExist))
                                || (rowAddsDels.Any(a => a.Item1 <= r && r <= a.Item2)
                                    && columnAddsDels.Any(a => a.Item1 <= c && c <= a.Item2)))
                            {
                                var index = c;
                                for (int point = c + 1; point < maxC; point++)
                                {
                                    if ((diffCell[r, c].DiffType != diffCell[r, point].DiffType)
                                        || (diffCell[r, c].DiffType23 != diffCell[r, point].DiffType23))
                                    {
                                        break;
                                    }
                                    else
                                    {
                                        index = point;
                                    }
                                }

                                resultColorRange.SetRange(excel, diffCell[r, c].DiffType, diffCell[r, c].DiffType23,
                                        resultWs.Range(getRange(3 * r - 2, c), getRange(3 * r, index)));
                                // A Change_Change in either pair that has a comment puts the same
                                // comment on all three lines of that column.
                                for (int point = c; point <= index; point++)
                                {
                                    if ((diffCell[r, point].DiffType == DiffCellType.Change_Change) || (diffCell[r, point].DiffType23 == DiffCellType.Change_Change))
                                    {
                                        if (!String.IsNullOrEmpty(diffCell[r, point].Comment))
                                        {
                                            getRange(3 * r - 2, point).AddComment(diffCell[r, point].Comment);
                                            getRange(3 * r - 1, point).AddComment(diffCell[r, point].Comment);
                                            getRange(3 * r - 0, point).AddComment(diffCell[r, point].Comment);
                                        }
                                    }
                                }
                                // Moves c to the run's end, so the loop's increment resumes at the
                                // first column after the run.
                                c = index;
                            }
                        }
                    }
                }

                resultCol3.SetColor(resultColorRange);
            }

            // Widthの調整
            if (option.ReflectWidth)
            {
                // Widths are gathered in parallel into a ConcurrentQueue, since Parallel.For
                // bodies run at the same time.
                var list = new ConcurrentQueue<Tuple<double, Range>>();

                Parallel.For(1, maxC, c =>
                {
                    progInfo.AddValue(asignValue2 / (double)maxC);

                    // Row 1 of diffCell gives a column's source: the width comes from file 1
                    // unless the column exists only in file 2 (NoExist_Add). NoExist_NoExist columns are left at
                    // the template width.
                    switch (diffCell[1, c].DiffType)
                    {
                        case DiffCellType.Same:
                        case DiffCellType.Change_Change:
                        case DiffCellType.Add_NoExist:
                            list.Enqueue(Tuple.Create((double)diffCell[1, c].Data1.ColumnWidth, getRange(1, c)));
                            break;
                        case DiffCellType.NoExist_Add:
                            list.Enqueue(Tuple.Create((double)diffCell[1, c].Data2.ColumnWidth, getRange(1, c)));
                            break;
                        case DiffCellType.NoExist_NoExist:
                            break;
                        default:
                            // Any other type in the first diff row stops the write with
                            // ApplicationException.
                            throw new ApplicationException();
                    }
                });

                // Grouping by width lets each distinct width be set once on a union of columns.
                // For example widths 8, 8 and 12 need two COM calls instead of three.
                var groupQuery = list.GroupBy(a => a.Item1).
                    Select(a => new { Width = a.Key, Area = a.Select(b => b.Item2) });

                foreach (var cl in groupQuery)
                {
                    // A null union is skipped, which is how an empty group is treated here.
                    var union = excel.UnionEx(cl.Area.ToArray());
                    if (union != null)
                    {
                        union.ColumnWidth = cl.Width;
                    }
                }
            }
            else
            {
                progInfo.AddValue(asignValue2);
            }

            // Heightの調整
            if (option.ReflectHigh)
            {
                // Heights are gathered in parallel by diff row, keyed on column 1 of diffCell, and
                // then grouped like widths.
                var list = new ConcurrentQueue<Tuple<double, Range>>();

                Parallel.For(1, maxR, r =>
                {
                    progInfo.AddValue(asignValue2 / (double)maxR);

                    // Each diff row sets up to three result-row heights. Data1 goes to the first
                    // row and Data2 to the second. Every branch then falls into NoExist_NoExist, which
                    // sets the third row from Data3 unless 2→3 is NoExist_NoExist or Add_NoExist.
                    switch (diffCell[r, 1].DiffType)
                    {
                        case DiffCellType.Same:
                        case DiffCellType.Change_Change:
                            list.Enqueue(Tuple.Create((double)diffCell[r, 1].Data1.RowHeight, getRange(3 * r - 2, 1)));
                            list.Enqueue(Tuple.Create((double)diffCell[r, 1].Data2.RowHeight, getRange(3 * r - 1, 1)));
                            goto case DiffCellType.NoExist_NoExist;
                        case DiffCellType.Add_NoExist:
                            list.Enqueue(Tuple.Create((double)diffCell[r, 1].Data1.RowHeight, getRange(3 * r - 2, 1)));
                            goto case DiffCellType.NoExist_NoExist;
                        case DiffCellType.NoExist_Add:
                            list.Enqueue(Tuple.Create((double)diffCell[r, 1].Data2.RowHeight, getRange(3 * r - 1, 1)));
                            goto case DiffCellType.NoExist_NoExist;
                        case DiffCellType.NoExist_NoExist:
                            switch (diffCell[r, 1].DiffType23)
                            {
                                case DiffCellType.Same:
                                case DiffCellType.NoExist_Add:
                                case DiffCellType.Change_Change:
                                    list.Enqueue(Tuple.Create((double)diffCell[r, 1].Data3.RowHeight, getRange(3 * r - 0, 1)));
                                    break;
                                case DiffCellType.NoExist_NoExist:
                                case DiffCellType.Add_NoExist:
                                    break;
                            }
                            break;
                        default:
                            throw new ApplicationException();
                    }

                });

                // Each distinct height is set once on the union of the lines that need it.
                var groupQuery = list.GroupBy(a => a.Item1).
                    Select(a => new { Height = a.Key, Area = a.Select(b => b.Item2) });

                foreach (var cl in groupQuery)
                {
                    var union = excel.UnionEx(cl.Area.ToArray());
                    if (union != null)
                    {
                        union.RowHeight = cl.Height;
                    }
                }
            }
            else
            {
                progInfo.AddValue(asignValue2);
            }

            // Hidden state is copied only when hidden cells are not to be shown. Unlike widths, a
            // NoExist_NoExist column takes its hidden flag from file 3.
            if (option.VisibleHideCell == false)
            {
                var hiddenColumns = new Func<Range>(() =>
                {
                    var list = new ConcurrentQueue<Range>();
                    Parallel.For(1, maxC, c =>
                    {
                        progInfo.AddValue(asignValue2 / (double)2 / (double)maxC);
                        switch (diffCell[1, c].DiffType)
                        {
                            case DiffCellType.Same:
                            case DiffCellType.Change_Change:
                            case DiffCellType.Add_NoExist:
                                if ((bool)diffCell[1, c].Data1.ColumnHidden)
                                {
                                    list.Enqueue(getRange(1, c));
                                }
                                break;
                            case DiffCellType.NoExist_Add:
                                if ((bool)diffCell[1, c].Data2.ColumnHidden)
                                {
                                    list.Enqueue(getRange(1, c));
                                }
                                break;
                            case DiffCellType.NoExist_NoExist:
                                if ((bool)diffCell[1, c].Data3.ColumnHidden)
                                {
                                    list.Enqueue(getRange(1, c));
                                }
                                break;
                            default:
                                throw new ApplicationException();
                        }
                    });
                    return excel.UnionEx(list.ToArray());
                }).Invoke();
                // Hiding whole columns of the union hides every line of the chosen columns, header
                // lines included.
                var union1 = hiddenColumns == null ? null : ExcelRangeExtentions.EntireColumn(hiddenColumns);
                if (union1 != null)
                {
                    union1.Hidden = true;
                }

                // Each hidden source row hides both lines for files 1 and 2, and the file 3 line
                // according to the 2→3 type.
                var hiddenRows = new Func<Range>(() =>
                {
                    var list = new ConcurrentQueue<Range>();
                    Parallel.For(1, maxR, r =>
                    {
                        progInfo.AddValue(asignValue2 / (double)2 / (double)maxR);
                        switch (diffCell[r, 1].DiffType)
                        {
                            case DiffCellType.Same:
                            case DiffCellType.Change_Change:
                            case DiffCellType.Add_NoExist:
                                if ((bool)diffCell[r, 1].Data1.RowHidden)
                                {
                                    // When the source row is hidden, both the file 1 and file 2
                                    // rows are hidden; the file 3 row follows its own rule in the
                                    // NoExist_NoExist branch.
                                    list.Enqueue(getRange(3 * r - 2, 1));
                                    list.Enqueue(getRange(3 * r - 1, 1));
                                }
                                goto case DiffCellType.NoExist_NoExist;
                            case DiffCellType.NoExist_Add:
                                if ((bool)diffCell[r, 1].Data2.RowHidden)
                                {
                                    list.Enqueue(getRange(3 * r - 2, 1));
                                    list.Enqueue(getRange(3 * r - 1, 1));
                                }
                                goto case DiffCellType.NoExist_NoExist;
                            case DiffCellType.NoExist_NoExist:
                                switch (diffCell[r, 1].DiffType23)
                                {
                                    case DiffCellType.Same:
                                    case DiffCellType.NoExist_Add:
                                    case DiffCellType.Change_Change:
                                        if ((bool)diffCell[r, 1].Data3.RowHidden)
                                        {
                                            list.Enqueue(getRange(3 * r - 0, 1));
                                        }
                                        break;
                                    case DiffCellType.NoExist_NoExist:
                                    case DiffCellType.Add_NoExist:
                                        break;
                                    default:
                                        throw new ApplicationException();
                                }
                                break;
                            default:
                                throw new ApplicationException();
                        }
                    });
                    return excel.UnionEx(list.ToArray());
                }).Invoke();
                // Whole rows are hidden, so every column on those lines disappears.
                var union2 = hiddenRows == null ? null : ExcelRangeExtentions.EntireRow(hiddenRows);
                if (union2 != null)
                {
                    union2.Hidden = true;
                }
            }
            else
            {
                progInfo.AddValue(asignValue2);
            }

            // 幅、高さの設定では、DataRootがA1ではない場合、
            // 結果に異常が出てしまうので、ここで再度選択する。
            dataRootCell.Offset(3, 1).Select();

            // Freezes at getRange(4, 2). The lines above it are array row 0 and the three lines of
            // diff row 1, and the columns left of it are array columns 0 and 1, so both stay in
            // view while scrolling.
            excel.ActiveWindow.FreezePanes = true;

            // 表の表示
            dataRootCell.Offset(-1, -1).SetArray(resultData);
            // The array is written after all formatting; this adds the last of the six parts.
            progInfo.AddValue(asignValue2);
        }

        /// <summary>
        /// Same flow as setData3, but each diff row r becomes two lines, 2r-1 for file 1 and 2r for
        /// file 2, and runs compare only DiffType. Bands and runs share one colour collection,
        /// applied once by SetColor. Hidden cells are hidden by setting width or height to 0.
        /// </summary>
        private void setData2(DiffPageModel page, ProgressDiffInfo progInfo, double asignValue)
        {
            double asignValue2 = asignValue / (double)6;

            var resultData = page.DiffResult.GetData2();
            // As in setData3, element [i, j] lands on getRange(i, j) once the array is written at
            // Offset(-1, -1).
            resultData[0, 0] = option.Name;

            var version = AssemblyHelper.Version;
            resultWs.Cells[3, 1].Value = $"{version.Major}{version.Minor}{version.Build}";

            var resultDataArea = resultWs.Range(dataRootCell, getRange(resultData.GetLength(0) - 1, resultData.GetLength(1) - 1));
            resultWs.Cells[4, 1].Value = resultDataArea.Address;

            resultCol2.SetHeader(resultWs.Range(resultWs.Cells[dataRootCell.Offset(-1, -1).Row,1],
                      resultWs.Cells[dataRootCell.Offset(-1, -1).Row + resultData.GetLength(0) - 1, 1]));
            resultCol2.SetSame(resultDataArea);

            // First of the six equal parts of this page's share.
            progInfo.AddValue(asignValue2);

            var diffCell = page.DiffResult.diffCell;
            int maxR = diffCell.GetLength(0);
            int maxC = diffCell.GetLength(1);

            using (var resultColorRange = new ResultColorRange2())
            {
                foreach (var item in page.refY.GetAddsDels())
                {
                    int start = item.Item1;
                    int end = item.Item2;
                    var t2 = item.Item3;
                    resultColorRange.SetRange(excel, t2, resultWs.Range(getRange(2 * start - 1, 1), getRange(2 * end, resultData.GetLength(1) - 1)));
                }
                foreach (var item in page.refX.GetAddsDels())
                {
                    int start = item.Item1;
                    int end = item.Item2;
                    var t2 = item.Item3;
                    // A column band covers data columns start to end across every data line.
                    resultColorRange.SetRange(excel, t2, resultWs.Range(getRange(1, start), getRange(resultData.GetLength(0) - 1, end)));
                }

                // Rows and columns start at 1, matching the data area that begins at the root.
                for (int r = 1; r < maxR; r++)
                {
                    progInfo.AddValue(asignValue2 / (double)maxR);

                    for (int c = 1; c < maxC; c++)
                    {
                        // Add_NoExist and NoExist_Add cells are not coloured cell by cell here; only
                        // NoExist_NoExist and Change_Change runs are. Their colour comes from the row and column bands
                        // set just above.
                        if (diffCell[r, c].DiffType != DiffCellType.Same
                            && diffCell[r, c].DiffType != DiffCellType.Add_NoExist
                            && diffCell[r, c].DiffType != DiffCellType.NoExist_Add)
                        {
                            var index = c;
                            for (int point = c + 1; point < maxC; point++)
                            {
                                if (diffCell[r, c].DiffType != diffCell[r, point].DiffType)
                                {
                                    break;
                                }
                                else
                                {
                                    index = point;
                                }
                            }

                            resultColorRange.SetRange(excel, diffCell[r, c].DiffType,
                                    resultWs.Range(getRange(2 * r - 1, c), getRange(2 * r, index)));
                            // A Change_Change cell with a comment gets the same comment on both of
                            // its lines.
                            for (int point = c; point <= index; point++)
                            {
                                if ((diffCell[r, point].DiffType == DiffCellType.Change_Change)
                                        && !String.IsNullOrEmpty(diffCell[r, point].Comment))
                                {
                                    getRange(2 * r - 1, point).AddComment(diffCell[r, point].Comment);
                                    getRange(2 * r - 0, point).AddComment(diffCell[r, point].Comment);
                                }
                            }
                            // Resumes scanning after the run's last column.
                            c = index;
                        }
                    }
                }

                // Bands and runs are applied together in one call.
                resultCol2.SetColor(resultColorRange);
            }

            // Widthの調整
            if (option.ReflectWidth)
            {
                var list = new ConcurrentQueue<Tuple<double, Range>>();

                // Column widths come from file 1 unless the column exists only in file 2;
                // NoExist_NoExist columns keep the template width.
                Parallel.For(1, maxC, c =>
                {
                    progInfo.AddValue(asignValue2 / (double)maxC);

                    switch (diffCell[1, c].DiffType)
                    {
                        case DiffCellType.Same:
                        case DiffCellType.Change_Change:
                        case DiffCellType.Add_NoExist:
                            list.Enqueue(Tuple.Create((double)diffCell[1, c].Data1.ColumnWidth, getRange(1, c)));
                            break;
                        case DiffCellType.NoExist_Add:
                            list.Enqueue(Tuple.Create((double)diffCell[1, c].Data2.ColumnWidth, getRange(1, c)));
                            break;
                        case DiffCellType.NoExist_NoExist:
                            break;
                        default:
                            throw new ApplicationException();
                    }
                });

                // One ColumnWidth call per distinct width, applied to the union of matching
                // columns.
                var groupQuery = list.GroupBy(a => a.Item1).
                    Select(a => new { Width = a.Key, Area = a.Select(b => b.Item2) });

                foreach (var cl in groupQuery)
                {
                    var union = excel.UnionEx(cl.Area.ToArray());
                    if (union != null)
                    {
                        union.ColumnWidth = cl.Width;
                    }
                }
            }
            else
            {
                progInfo.AddValue(asignValue2);
            }

            // Heightの調整
            if (option.ReflectHigh)
            {
                var list = new ConcurrentQueue<Tuple<double, Range>>();

                // Heights are gathered in parallel by diff row, keyed on column 1 of diffCell.
                Parallel.For(1, maxR, r =>
                {
                    progInfo.AddValue(asignValue2 / (double)maxR);

                    switch (diffCell[r, 1].DiffType)
                    {
                        case DiffCellType.Same:
                        case DiffCellType.Change_Change:
                            // Unchanged and noted rows take each file's height for its own line.
                            // Add_NoExist and NoExist_Add rows take only the height of the side that exists.
                            // NoExist_NoExist rows keep the template height.
                            list.Enqueue(Tuple.Create((double)diffCell[r, 1].Data1.RowHeight, getRange(2 * r - 1, 1)));
                            list.Enqueue(Tuple.Create((double)diffCell[r, 1].Data2.RowHeight, getRange(2 * r, 1)));
                            break;
                        case DiffCellType.Add_NoExist:
                            list.Enqueue(Tuple.Create((double)diffCell[r, 1].Data1.RowHeight, getRange(2 * r - 1, 1)));
                            break;
                        case DiffCellType.NoExist_Add:
                            list.Enqueue(Tuple.Create((double)diffCell[r, 1].Data2.RowHeight, getRange(2 * r, 1)));
                            break;
                        case DiffCellType.NoExist_NoExist:
                            break;
                        default:
                            throw new ApplicationException();
                    }

                });

                // One RowHeight call per distinct height.
                var groupQuery = list.GroupBy(a => a.Item1).
                    Select(a => new { Height = a.Key, Area = a.Select(b => b.Item2) });

                foreach (var cl in groupQuery)
                {
                    var union = excel.UnionEx(cl.Area.ToArray());
                    if (union != null)
                    {
                        union.RowHeight = cl.Height;
                    }
                }
            }
            else
            {
                progInfo.AddValue(asignValue2);
            }

            // Columns are scanned one after another here, while rows use Parallel.For. Both feed a
            // ConcurrentQueue that becomes one union.
            if (option.VisibleHideCell == false)
            {
                {
                    var list = new ConcurrentQueue<Range>();
                    for (int c = 1; c < maxC; c++)
                    {
                        progInfo.AddValue(asignValue2 / (double)2 / (double)maxC);
                        switch (diffCell[1, c].DiffType)
                        {
                            case DiffCellType.Same:
                            case DiffCellType.Change_Change:
                            case DiffCellType.Add_NoExist:
                                if ((bool)diffCell[1, c].Data1.ColumnHidden)
                                {
                                    list.Enqueue(getRange(1, c));
                                }
                                break;
                            case DiffCellType.NoExist_Add:
                                if ((bool)diffCell[1, c].Data2.ColumnHidden)
                                {
                                    list.Enqueue(getRange(1, c));
                                }
                                break;
                            case DiffCellType.NoExist_NoExist:
                                break;
                            default:
                                throw new ApplicationException();
                        }
                    }
                    var union = excel.UnionEx(list.ToArray());
                    if (union != null)
                    {
                        // Hidden columns are collapsed by setting their whole-column width to 0.
                        ExcelRangeExtentions.EntireColumn(union).ColumnWidth = 0;
                    }
                }
                {
                    // A hidden source row collapses both of its lines. The file 2 flag is used
                    // when the row exists only in file 2.
                    var list = new ConcurrentQueue<Range>();
                    Parallel.For(1, maxR, r =>
                    {
                        progInfo.AddValue(asignValue2 / (double)2 / (double)maxR);
                        switch (diffCell[r, 1].DiffType)
                        {
                            case DiffCellType.Same:
                            case DiffCellType.Change_Change:
                            case DiffCellType.Add_NoExist:
                                if ((bool)diffCell[r, 1].Data1.RowHidden)
                                {
                                    list.Enqueue(getRange(2 * r - 1, 1));
                                    list.Enqueue(getRange(2 * r, 1));
                                }
                                break;
                            case DiffCellType.NoExist_Add:
                                if ((bool)diffCell[r, 1].Data2.RowHidden)
                                {
                                    list.Enqueue(getRange(2 * r - 1, 1));
                                    list.Enqueue(getRange(2 * r, 1));
                                }
                                break;
                            case DiffCellType.NoExist_NoExist:
                                break;
                            default:
                                throw new ApplicationException();
                        }
                    });
                    var union = excel.UnionEx(list.ToArray());
                    if (union != null)
                    {
                        // Hidden rows are collapsed by setting their whole-row height to 0.
                        ExcelRangeExtentions.EntireRow(union).RowHeight = 0;
                    }
                }
            }
            else
            {
                progInfo.AddValue(asignValue2);
            }

            // 幅、高さの設定では、DataRootがA1ではない場合、
            // 結果に異常が出てしまうので、ここで再度選択する。
            dataRootCell.Offset(2, 1).Select();

            // The selection is at getRange(3, 2), so array row 0, the two lines of diff row 1, and
            // array columns 0 and 1 stay fixed on screen.
            excel.ActiveWindow.FreezePanes = true;

            // 表の表示
            dataRootCell.Offset(-1, -1).SetArray(resultData);
            // Writes the value array last, after colours, widths and hidden state, and adds the
            // final sixth.
            progInfo.AddValue(asignValue2);
        }

        #endregion

        /// <summary>
        /// Positions count from 1, so getRange(1, 1) is dataRootCell itself and getRange(3, 2) is
        /// two rows down and one column right. setData2 and setData3 also call it from inside
        /// Parallel.For bodies.
        /// </summary>
        private Range getRange(int r, int c)
        {
            return dataRootCell.Offset(r - 1, c - 1);
        }

        /// <summary>
        /// Copying a template before itself makes Excel name the copy "&lt;template&gt; (2)".
        /// Renaming the copy to the page name at once frees that name for the next page. The rename
        /// must be a name Excel accepts that no other sheet uses.
        /// </summary>
        private void createResultSheet(DiffPageModel page)
        {
            if (page.ThreeWay == false)
            {
                fromWs2.Copy(fromWs2);
                resultWs = resultWb.Worksheets[Resources.SheetNameTemplate2 + " (2)"] as Worksheet;
                resultWs.Name = page.PageName;
                // Rows 1 to 12 hold the two-way header block, so the data begins in column B of
                // row 13.
                dataRootCell = resultWs.Cells[13, 2];
            }
            else
            {
                fromWs3.Copy(fromWs3);
                resultWs = resultWb.Worksheets[Resources.SheetNameTemplate3 + " (2)"] as Worksheet;
                resultWs.Name = page.PageName;
                // The three-way header needs rows 1 to 16, so the data begins at B17.
                dataRootCell = resultWs.Cells[17, 2];
            }
        }

        /// <summary>
        /// Builds an 11 by 5 array: an info title in row 0, then each file's header block stacked
        /// below it, a blank row, and a comparison title. If each block has four rows, as the
        /// colour areas in rows 2-5 and 6-9 assume, the comparison title lands in sheet row 11.
        /// </summary>
        private void setHeader2(DiffPageModel page)
        {
            string[,] value =
                new string[11, 5];
            int point = 0;
            value[point, 0] = ExcelDiffCmn.Properties.Resources.result_ExcelDiffInfo;
            point++;
            var fileInfo = page.ProjectFile1.GetHeaderInfo();
            // 対象1追加
            fileInfo.CopyTo(value, point, 0);
            point += fileInfo.GetLength(0);
            fileInfo = page.ProjectFile2.GetHeaderInfo();
            // 対象2追加
            fileInfo.CopyTo(value, point, 0);
            point += fileInfo.GetLength(0);

            point++;
            value[point, 0] = ExcelDiffCmn.Properties.Resources.result_ExcelDiffComparison;

            var area1 = resultWs.Range(resultWs.Cells[2, 1], resultWs.Cells[5, 1]);
            var area2 = resultWs.Range(resultWs.Cells[6, 1], resultWs.Cells[9, 1]);

            // Only changed pages colour the file rows: rows 2-5 for file 1 and 6-9 for file 2. A
            // file with no compared area gets the deletion colour; otherwise it gets its file's
            // change colour.
            if (page.IsChanged)
            {
                if (page.ProjectFile1.IsAreaNothing)
                {
                    resultCol2.SetDel(area1.EntireRow);
                }
                else
                {
                    resultCol2.SetFile1Change(area1.EntireRow, false);
                }
            }

            if (page.IsChanged)
            {
                if (page.ProjectFile2.IsAreaNothing)
                {
                    resultCol2.SetDel(area2.EntireRow);
                }
                else
                {
                    resultCol2.SetFile2Change(area2.EntireRow);
                }
            }

            // Column B of each file block, plus D3:D4 and D7:D8, get that file's add colour.
            resultCol2.SetFile1Add(resultWs.Range(resultWs.Cells[2, 2], resultWs.Cells[5, 2]), false);
            resultCol2.SetFile1Add(resultWs.Range(resultWs.Cells[3, 4], resultWs.Cells[4, 4]), false);
            resultCol2.SetFile2Add(resultWs.Range(resultWs.Cells[6, 2], resultWs.Cells[9, 2]), false);
            resultCol2.SetFile2Add(resultWs.Range(resultWs.Cells[7, 4], resultWs.Cells[8, 4]), false);

            // The deletion colour goes on the union of row 1, A1:A9 and row 12, and the header
            // colour then goes on row 12 and A2:A8.
            resultCol2.SetDel(excel.Union(resultWs.Cells[1, 1].EntireRow,
                resultWs.Range(resultWs.Cells[1, 1],
                      resultWs.Cells[9, 1]), resultWs.Cells[12, 1].EntireRow));
            resultCol2.SetHeader(resultWs.Cells[12, 1].EntireRow);
            resultCol2.SetHeader(resultWs.Range(resultWs.Cells[2, 1],
                  resultWs.Cells[8, 1]));

            // Values are written after the colouring, starting at A1.
            resultWs.Cells[1, 1].SetArray(value);

            // C2 and C6 link to the two compared files, each with its own sub-address.
            resultWs.Hyperlinks.Add(resultWs.Cells[2, 3], page.ProjectFile1.FileName, page.ProjectFile1.GetSubAddress());
            resultWs.Hyperlinks.Add(resultWs.Cells[6, 3], page.ProjectFile2.FileName, page.ProjectFile2.GetSubAddress());
            // The first matching condition sets the tab colour. An unchanged page with both areas
            // present keeps the template's tab colour.
            if (page.ProjectFile1.IsAreaNothing)
            {
                resultWs.Tab.Color = System.Drawing.ColorTranslator.ToOle(option.OptionColor.Add2.Cell);
            }
            else if (page.ProjectFile2.IsAreaNothing)
            {
                resultWs.Tab.Color = System.Drawing.ColorTranslator.ToOle(option.OptionColor.Add1.Cell);
            }
            else if (page.IsChanged)
            {
                resultWs.Tab.Color = System.Drawing.ColorTranslator.ToOle(option.OptionColor.Change1.Cell);
            }
        }

        /// <summary>
        /// A 16 by 5 array with three file blocks, matched by colour areas in rows 2-5, 6-9 and
        /// 10-13, and the data header row at 16.
        /// </summary>
        private void setHeader3(DiffPageModel page)
        {
            string[,] value = new string[16, 5];
            int point = 0;
            value[point, 0] = ExcelDiffCmn.Properties.Resources.result_ExcelDiffInfo;
            point++;
            var fileInfo = page.ProjectFile1.GetHeaderInfo();
            fileInfo.CopyTo(value, point, 0);
            point += fileInfo.GetLength(0);
            fileInfo = page.ProjectFile2.GetHeaderInfo();
            fileInfo.CopyTo(value, point, 0);
            point += fileInfo.GetLength(0);
            page.ProjectFile3.GetHeaderInfo().CopyTo(value, point, 0);
            point += fileInfo.GetLength(0);


            point++;
            value[point, 0] = ExcelDiffCmn.Properties.Resources.result_ExcelDiffComparison;

            var area1 = resultWs.Range(resultWs.Cells[2, 1], resultWs.Cells[5, 1]);
            var area2 = resultWs.Range(resultWs.Cells[6, 1], resultWs.Cells[9, 1]);
            var area3 = resultWs.Range(resultWs.Cells[10, 1], resultWs.Cells[13, 1]);

            // Each file's rows are coloured only when the page changed: deletion colour for a file
            // with no compared area, otherwise that file's change colour.
            if (page.IsChanged)
            {
                if (page.ProjectFile1.IsAreaNothing)
                {
                    resultCol3.SetDel(area1.EntireRow);
                }
                else
                {
                    resultCol3.SetFile1Change(area1.EntireRow);
                }
            }

            if (page.IsChanged)
            {
                if (page.ProjectFile2.IsAreaNothing)
                {
                    resultCol3.SetDel(area2.EntireRow);
                }
                else
                {
                    resultCol3.SetFile2Change(area2.EntireRow);

                }
            }

            if (page.IsChanged)
            {
                if (page.ProjectFile3.IsAreaNothing)
                {
                    resultCol3.SetDel(area3.EntireRow);
                }
                else
                {
                    resultCol3.SetFile3Change(area3.EntireRow);
                }
            }

            // Column B of each file block, plus D3:D4, D7:D8 and D11:D12, get their file's add
            // colour.
            resultCol3.SetFile1Add(resultWs.Range(resultWs.Cells[2, 2], resultWs.Cells[5, 2]));
            resultCol3.SetFile1Add(resultWs.Range(resultWs.Cells[3, 4], resultWs.Cells[4, 4]));
            resultCol3.SetFile2Add(resultWs.Range(resultWs.Cells[6, 2], resultWs.Cells[9, 2]));
            resultCol3.SetFile2Add(resultWs.Range(resultWs.Cells[7, 4], resultWs.Cells[8, 4]));
            resultCol3.SetFile3Add(resultWs.Range(resultWs.Cells[10, 2], resultWs.Cells[13, 2]));
            resultCol3.SetFile3Add(resultWs.Range(resultWs.Cells[11, 4], resultWs.Cells[12, 4]));

            // The deletion colour goes on the union of row 1, A1:A13 and row 16, and row 16 then
            // takes the header colour.
            resultCol3.SetDel(excel.Union(resultWs.Cells[1, 1].EntireRow,
                resultWs.Range(resultWs.Cells[1, 1],
                      resultWs.Cells[13, 1]), resultWs.Cells[16, 1].EntireRow));
            resultCol3.SetHeader(resultWs.Cells[16, 1].EntireRow);
            resultCol2.SetHeader(resultWs.Range(resultWs.Cells[2, 1],
                  resultWs.Cells[12, 1]));

            // Values are written from A1 after the colouring.
            resultWs.Cells[1, 1].SetArray(value);

            // C2, C6 and C10 link to the three compared files.
            resultWs.Hyperlinks.Add(resultWs.Cells[2, 3], page.ProjectFile1.FileName, page.ProjectFile1.GetSubAddress());
            resultWs.Hyperlinks.Add(resultWs.Cells[6, 3], page.ProjectFile2.FileName, page.ProjectFile2.GetSubAddress());
            resultWs.Hyperlinks.Add(resultWs.Cells[10, 3], page.ProjectFile3.FileName, page.ProjectFile3.GetSubAddress());

            // The first file found with no compared area decides the tab colour. A changed page
            // with all areas present uses the change colour.
            if (page.ProjectFile1.IsAreaNothing)
            {
                resultWs.Tab.Color = System.Drawing.ColorTranslator.ToOle(option.OptionColor.Add1.Cell);
            }
            else if (page.ProjectFile2.IsAreaNothing)
            {
                resultWs.Tab.Color = System.Drawing.ColorTranslator.ToOle(option.OptionColor.Add2.Cell);
            }
            else if (page.ProjectFile3.IsAreaNothing)
            {
                resultWs.Tab.Color = System.Drawing.ColorTranslator.ToOle(option.OptionColor.Add3.Cell);
            }
            else if (page.IsChanged)
            {
                resultWs.Tab.Color = System.Drawing.ColorTranslator.ToOle(option.OptionColor.Change1.Cell);
            }
        }

        #region CreateWorkBook

        /// <summary>
        /// Before naming a new file, prunes the result folder. It lists the non-hidden files
        /// matching *.xl*, and if there are more than SaveResultCnt, it deletes all but the newest
        /// SaveResultCnt by last write time. For example SaveResultCnt 5 with 7 files removes the
        /// two oldest. Files that cannot be deleted are skipped.
        /// </summary>
        private Workbook createWorkbookAuto(string basePartName)
        {
            var resultDir = option.GetResultFolderName();
            // 余分なファイルを削除
            var infoList = Directory.GetFiles(resultDir, "*.xl*").
                   Select(a => new FileInfo(a)).Where(a => a.IsHidden() == false);
            if (infoList.Count() > option.SaveResultCnt)
            {
                foreach (var item in infoList.OrderByDescending(a => a.LastWriteTime).
                                   Skip(option.SaveResultCnt))
                {
                    try
                    {
                        File.Delete(item.FullName);
                    }
                    catch (Exception)
                    {
                        continue;
                    }
                }
            }

            // Fixed and FixedResult replace the base with "ExcelDiff". DependResult and any other
            // type keep the caller's base.
            switch (option.ResultFileNameType)
            {
                case ResultFileName.Fixed:
                case ResultFileName.FixedResult:
                    basePartName = "ExcelDiff";
                    break;
                case ResultFileName.DependResult:
                    //OutputPathから取得した時点でbasePartをつけているのでここでは何もしない。
                    break;
            }

            // The candidate is base + "_" + today as yyyyMMdd + "_1" + extension. GetNextFileName
            // on the folder supplies the name actually used. createWorkbook accepts only .xlsm or
            // .xls, so any other result format throws there.
            string ext = EnumUtil.ToString(option.GetResultFormat());
            string baseName = basePartName + "_" + DateTime.Today.ToString("yyyyMMdd") + "_" + "1" + ext;
            string fileName = new DirectoryInfo(resultDir).
                GetNextFileName(baseName);
            return createWorkbook(Path.Combine(resultDir, fileName));
        }

        /// <summary>
        /// Picks the embedded template by extension: .xlsm or .xls, compared case-sensitively. Any
        /// other extension throws with the unsupported-extension message before anything is
        /// written. File.WriteAllBytes replaces any existing file at that path.
        /// </summary>
        private Workbook createWorkbook(string resultFullName)
        {
            var ext = Path.GetExtension(resultFullName);
            byte[] exceldata;
            if (ext == ".xlsm")
            {
                exceldata = Resources.InitData;
            }
            else if (ext == ".xls")
            {
                exceldata = Resources.InitData_xls;
            }
            else
            {
                throw new ApplicationException(String.Format(Resources.msg_UnsupportExt, ext));
            }
            File.WriteAllBytes(resultFullName, exceldata);

            // Opening waits until the file is visible on disk.
            waitFileExists(resultFullName);

            return excel.Workbooks.Open(resultFullName);
        }

        /// <summary>
        /// Polls every 10 ms. The check at i = 100 still fails, so it throws after about 101
        /// sleeps, roughly one second.
        /// </summary>
        private void waitFileExists(string fileName)
        {
            // ファイルが作成されるまで一定時間待つ。
            for (int i = 0; !File.Exists(fileName); i++)
            {
                System.Threading.Thread.Sleep(10);
                if (i >= 100)
                {
                    throw new ApplicationException();
                }
            }
        }

        /// <summary>
        /// Starts Excel hidden, with alerts, remote requests, events and screen updates off.
        /// Opening, saving and closing therefore raise no prompts, and bulk writes do not redraw.
        /// Show turns these back on.
        /// </summary>
        private Application createExcel()
        {
            Application excel = new Application();
            excel.Visible = false;
            excel.DisplayAlerts = false;
            excel.IgnoreRemoteRequests = true;
            excel.EnableEvents = false;
            excel.ScreenUpdating = false;
            return excel;
        }

        #endregion

        #region IDisposable Support

        /// <summary>
        /// The path is captured before Dispose closes the workbook. The method then polls every 100
        /// ms with no time limit until the file is no longer in use, and deletes it only when
        /// deleteFlag is set and the file still exists.
        /// </summary>
        public void Dispose(bool deleteFlag)
        {
            string resultFileName = "";
            if (resultWb != null)
            {
                resultFileName = resultWb.FullName;
            }

            // 閉じる際に確認メッセージ等が出るため、強制的に終了する
            Dispose();

            if (!String.IsNullOrEmpty(resultFileName))
            {
                var file = new System.IO.FileInfo(resultFileName);
                while (true)
                {
                    if (!file.IsFIleUse())
                    {
                        break;
                    }
                    Thread.Sleep(100);
                }
            }

            if (deleteFlag)
            {
                if (File.Exists(resultFileName))
                {
                    File.Delete(resultFileName);
                }
            }
        }

        /// <summary>
        /// Closing all workbooks while DisplayAlerts is still false (unless Show ran) means unsaved
        /// changes are dropped without a prompt. The settings are then restored before Quit, and
        /// the wrapper is released.
        /// </summary>
        public void Dispose()
        {
            excel.Workbooks.Close();
            excel.DisplayAlerts = true;
            excel.IgnoreRemoteRequests = false;
            excel.EnableEvents = true;
            excel.Quit();
            excel.Dispose();
        }

        #endregion
    }
}
