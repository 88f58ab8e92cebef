/*
 * Runs one hidden, lazily created Excel shared by the program and uses it to answer sheet names
 * and comparison ranges, let the user pick ranges, export macros and run book-supplied macros.
 * Every public call that touches Excel takes excelLock. It then reaches the book through open(),
 * which caches workbooks by the caller's path and reopens a fresh temporary copy when the source
 * file's write time changes. Most range work then goes through getSheet, which activates the
 * target sheet. books and bookTimes change together: open and createExcel add to both, and
 * closeBook removes from both and deletes temporary copies. Dispose closes every cached book and
 * quits Excel, after which GetInstance builds a new manager.
 */
using ExcelDiff.Models;
using ExcelDiff.Properties;
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;
using Microsoft.VisualBasic;
using NetOffice.ExcelApi;
using NetOffice.ExcelApi.Enums;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace ExcelDiff
{
    /// <summary>
    /// 比較対象ブックを扱うExcel操作の窓口。一つのExcelを共有するシングルトン。
    /// 開いたブックは呼び出し元のパスをキーに保持し、ファイルが更新されていれば開き直す。
    /// </summary>
    public class ExcelManager : IDisposable
    {
        /// <summary>
        /// The single shared manager; GetInstance sets it and Dispose clears it, both under
        /// instanceLock.
        /// </summary>
        private static ExcelManager instance;
        private static readonly object instanceLock = new object();

        // 複数スレッドから呼ばれるため、Excelとブック一覧の操作はこのロックの中で行う
        private readonly object excelLock = new object();
        private Application excel;
        /// <summary>
        /// Keys compare case-insensitively, so two spellings of one Windows path share a cached
        /// book. A book made by createExcel is keyed by its temp path instead.
        /// </summary>
        private readonly Dictionary<string, Workbook> books = new Dictionary<string, Workbook>(StringComparer.OrdinalIgnoreCase);
        /// <summary>
        /// UTC last-write time the source file had when its book was opened; open compares it with
        /// the file's current time to decide whether the cached book is stale.
        /// </summary>
        private readonly Dictionary<string, DateTime> bookTimes = new Dictionary<string, DateTime>(StringComparer.OrdinalIgnoreCase);

        private ExcelManager()
        {
            excel = new Application();
            // The update check reports the Excel version the program last started.
            Settings.Default.ExcelVersion = excel.Version;
            // Excel stays hidden except while selectRange or createExcel shows it. Alerts, remote
            // requests and events are switched off so opening and closing books does not stop on
            // prompts or run workbook event macros.
            excel.Visible = false;
            excel.DisplayAlerts = false;
            excel.IgnoreRemoteRequests = true;
            excel.EnableEvents = false;
        }

        public static ExcelManager GetInstance()
        {
            // The lock makes concurrent first calls create one Excel, not two.
            lock (instanceLock)
            {
                if (instance == null)
                {
                    instance = new ExcelManager();
                }
                return instance;
            }
        }

        /// <summary>
        /// Lets callers check for an instance without starting Excel.
        /// </summary>
        public static bool IsCreated()
        {
            return instance != null;
        }

        /// <summary>
        /// 開いているブックを全て閉じてExcelを終了する。次のGetInstanceで作り直される。
        /// </summary>
        public void Dispose()
        {
            // instanceLock is taken first so GetInstance cannot hand out this instance while it
            // shuts down; excelLock then waits for any Excel operation in progress.
            lock (instanceLock)
            {
                lock (excelLock)
                {
                    // Keys are copied to an array because closeBook removes entries from books
                    // during the loop.
                    foreach (var key in books.Keys.ToArray())
                    {
                        closeBook(key);
                    }
                    excel.Quit();
                    excel.Dispose();
                }
                // Clearing the field lets the next GetInstance start a new Excel.
                instance = null;
            }
        }

        #region 名称・範囲の取得
        /// <summary>
        /// シート名一覧。skipHideSheetがtrueならオプションのSkipHideSheetに従い非表示シートを除く。
        /// </summary>
        public string[] GetWorksheetNames(string fileName, bool skipHideSheet)
        {
            return GetAreaNames(fileName, AreaType.SheetName, skipHideSheet);
        }

        /// <summary>
        /// シート名、またはブック単位の名前の一覧。CSVはファイル名だけを返す。
        /// </summary>
        public string[] GetAreaNames(string fileName, AreaType areaType, bool skipHideSheet)
        {
            // A CSV is handled as a single sheet, so its one area is named by the file name
            // without extension and Excel is not started.
            if (fileName.IsCsv())
            {
                return new string[] { Path.GetFileNameWithoutExtension(fileName) };
            }
            lock (excelLock)
            {
                var book = open(fileName);
                if (areaType == AreaType.SheetName)
                {
                    // Hidden sheets are dropped only when the caller asks and the current option
                    // also enables skipping. Any sheet not xlSheetVisible counts as hidden.
                    var skip = skipHideSheet && OptionListModel.GetInstance().CurrentItem.SkipHideSheet;
                    return book.Worksheets.Cast<Worksheet>()
                        .Where(a => !skip || a.Visible == XlSheetVisibility.xlSheetVisible)
                        .Select(a => a.Name).ToArray();
                }
                // シート単位の名前は「Sheet!Name」となるので除く
                return book.Names.Cast<Name>().Select(a => a.Name).Where(a => !a.Contains("!")).ToArray();
            }
        }

        /// <summary>
        /// 比較範囲を取得する。名前の場合は名前の範囲そのもの。
        /// expandSingleCellがtrueなら1セルの範囲を下のセルまで広げ、値が常に2次元配列で取れるようにする。
        /// </summary>
        public Range GetRange(string fileName, AreaType areaType, string areaName, RangeType rangeType, string rangeStart, string rangeEnd, bool expandSingleCell)
        {
            lock (excelLock)
            {
                // getSheet opens the book and activates the sheet; for a cell name that is the
                // sheet the name refers to.
                var ws = getSheet(fileName, areaType, areaName);
                Range range;
                // CSV files have no names, so for them even a cell-name area falls through to the
                // range-type handling on their single sheet.
                if (areaType == AreaType.CellName && !fileName.IsCsv())
                {
                    range = getName(fileName, areaName).RefersToRange;
                }
                else
                {
                    string start, end;
                    switch (rangeType)
                    {
                        case RangeType.Address:
                            start = rangeStart;
                            end = rangeEnd;
                            // Each end and the joined range are tried separately, so the error
                            // message names the exact address Excel rejects rather than the whole
                            // joined text.
                            foreach (var address in new[] { start, end, start + ":" + end })
                            {
                                try
                                {
                                    ws.Range(address);
                                }
                                catch (Exception)
                                {
                                    throw new ApplicationException(string.Format(Resources.err_AddressIsNotFound, address));
                                }
                            }
                            break;
                        case RangeType.Value:
                            // 開始の値はその下の行から、終了の値はその上の行までを範囲とする
                            start = findAddressFromValue(ws, rangeStart, 1);
                            // Example: a start value found in B5 and an end value found in D20
                            // give the range B6:D19.
                            end = findAddressFromValue(ws, rangeEnd, -1);
                            break;
                        default:
                            // Print and any other range type land here. A print area is used only
                            // when one is set; otherwise the range runs from A1 to the last
                            // non-empty cell.
                            var area = "";
                            if (rangeType == RangeType.Print)
                            {
                                area = ws.PageSetup.PrintArea;
                            }
                            if (string.IsNullOrEmpty(area))
                            {
                                area = getUsedRange(ws).Address;
                            }
                            // A one-cell area such as "A1" has no colon, so start and end become
                            // the same cell.
                            var addresses = expandAddress(ws, area).Split(':');
                            start = addresses[0];
                            end = addresses.Length > 1 ? addresses[1] : addresses[0];
                            break;
                    }
                    // An empty start or end falls back to the fixed two-cell range A1:A2.
                    if (string.IsNullOrEmpty(start) || string.IsNullOrEmpty(end))
                    {
                        start = "A1";
                        end = "A2";
                    }
                    range = ws.Range(start + ":" + end);
                }
                // Offset(1, 0) is the cell below, so a single cell C3 becomes C3:C4. This matters
                // because the Value of one cell is a scalar, not an array.
                if (expandSingleCell && range.Count == 1)
                {
                    range = ws.Range(range, range.Offset(1, 0));
                }
                return range;
            }
        }

        /// <summary>
        /// 対象シート上でアドレスが指す範囲（"A:A"、"3:3"、"A1:B2,D4" など）
        /// </summary>
        public Range GetRangeAddress(string fileName, AreaType areaType, string areaName, string address)
        {
            lock (excelLock)
            {
                return getSheet(fileName, areaType, areaName).Range(address);
            }
        }

        /// <summary>
        /// 重なる範囲。重ならなければnull。
        /// </summary>
        public Range Intersect(Range range1, Range range2)
        {
            // A null argument returns before the lock is taken; for ranges that do not overlap,
            // the result is whatever Excel's Intersect returns.
            if (range1 == null || range2 == null)
            {
                return null;
            }
            lock (excelLock)
            {
                return excel.Intersect(range1, range2);
            }
        }

        public DateTime GetLastWriteTime(string fileName)
        {
            // This returns local time, while open stores UTC times in bookTimes, so the two must
            // not be compared directly.
            return File.GetLastWriteTime(fileName);
        }
        #endregion

        #region ブックの開閉
        public void Close(string[] fileNames)
        {
            lock (excelLock)
            {
                // Paths that are not in the cache are ignored by closeBook.
                foreach (var fileName in fileNames)
                {
                    closeBook(fileName);
                }
            }
        }

        /// <summary>
        /// ブックのマクロを種類に応じた拡張子でフォルダに書き出す。
        /// </summary>
        public void ExportMacro(string fileName, string exportFolder)
        {
            lock (excelLock)
            {
                // Any failure stops the export at that component and is rethrown as
                // ApplicationException with the same message; files already written stay in the
                // folder.
                try
                {
                    // マクロの部品（VBComponent）は遅延バインディングで名前・種類・書き出しを呼ぶ
                    foreach (object component in open(fileName).VBProject.VBComponents)
                    {
                        var name = Convert.ToString(Interaction.CallByName(component, "Name", CallType.Get));
                        var type = Convert.ToInt32(Interaction.CallByName(component, "Type", CallType.Get));
                        // Each component is written to exportFolder as its name plus an extension
                        // chosen by getExportExtension from its type; for example, a type-1
                        // component named Module1 becomes Module1.bas.
                        Interaction.CallByName(component, "Export", CallType.Method, Path.Combine(exportFolder, name + "." + getExportExtension(type)));
                    }
                }
                catch (Exception ex)
                {
                    throw new ApplicationException(ex.Message, ex);
                }
            }
        }

        /// <summary>
        /// Excel・CSV以外のファイルをExcelの「開く」で読み込み、一時フォルダにブックとして保存する。
        /// 保存したパスを返し、そのブックは開いたまま保持する。
        /// </summary>
        public string createExcel(string fileName)
        {
            // Excel is visible only while its Open dialog, prefilled with the path, is shown, so
            // Excel's own import decides how the file is read.
            lock (excelLock)
            {
                try
                {
                    excel.Visible = true;
                    // 1 は xlDialogOpen
                    excel.Dialogs[1].Show(fileName);
                }
                catch (Exception ex)
                {
                    throw new ApplicationException(string.Format(Resources.msg_FailedReadFileArg1, fileName), ex);
                }
                finally
                {
                    excel.Visible = false;
                }
                var book = excel.ActiveWorkbook;
                // The active book must be the requested file. A cancelled dialog, or one that
                // opened something else, is reported as a read failure.
                if (book == null || book.FullName != fileName)
                {
                    throw new ApplicationException(string.Format(Resources.msg_FailedReadFileArg1, fileName));
                }
                var tempFileName = getTempFileName(".xlsx");
                book.SaveAs(tempFileName, XlFileFormat.xlOpenXMLWorkbook);
                // The book stays open and is cached under the temp path with the time taken right
                // after SaveAs, so later calls passing the returned path reuse it.
                books[tempFileName] = book;
                bookTimes[tempFileName] = File.GetLastWriteTimeUtc(tempFileName);
                return tempFileName;
            }
        }

        /// <summary>
        /// ブックを開く。既に開いていて更新されていなければそれを返す。
        /// 元ファイルを掴まないよう、同じ拡張子で一時フォルダにコピーしてから読み取り専用で開く。
        /// </summary>
        private Workbook open(string fileName)
        {
            // A missing file is reported before the cache is checked, so a cached book whose
            // source was deleted is not returned.
            if (string.IsNullOrEmpty(fileName) || !File.Exists(fileName))
            {
                throw new ApplicationException(string.Format(Resources.errNotFoundArg2, Resources.propFileName, fileName));
            }
            var time = File.GetLastWriteTimeUtc(fileName);
            // A cached book is reused only while the source's UTC write time equals the stored
            // one. Any change, earlier or later, closes it and opens a fresh copy.
            if (books.ContainsKey(fileName))
            {
                if (bookTimes[fileName] == time)
                {
                    return books[fileName];
                }
                closeBook(fileName);
            }

            // The copy keeps the source's extension so Excel can tell the format, and Excel holds
            // only the copy open, not the original file.
            var tempFileName = getTempFileName(Path.GetExtension(fileName));
            File.Copy(fileName, tempFileName);

            var option = OptionListModel.GetInstance().CurrentItem;
            // 外部参照は1、リモート参照は2を足した値で更新する。オプションで切り替えない時はExcelの既定
            object updateLinks = Type.Missing;
            if (option.ChkUpdateLinks)
            {
                // Example: external Update with remote not updated gives 1, both gives 3, and
                // neither gives 0.
                updateLinks = (option.CmbReferToExternal == LinkUpdateType.Update ? 1 : 0)
                    + (option.CmbReferToRemote == LinkUpdateType.Update ? 2 : 0);
            }

            // パスワードは空でないものを順に試し、開けなければパスワード無しで開く
            Workbook book = null;
            // The first password that opens the book wins; each failure is swallowed and the next
            // password is tried.
            foreach (var password in option.GetBookPasswords().Where(a => !string.IsNullOrEmpty(a)))
            {
                try
                {
                    book = excel.Workbooks.Open(Filename: tempFileName, UpdateLinks: updateLinks, ReadOnly: true, Format: 5, Password: password, IgnoreReadOnlyRecommended: true);
                    break;
                }
                catch (Exception)
                {
                }
            }
            // This runs when no password is set or none worked. A failure here deletes the temp
            // copy before reporting; a successful open leaves the copy for closeBook to delete.
            if (book == null)
            {
                try
                {
                    book = excel.Workbooks.Open(Filename: tempFileName, UpdateLinks: updateLinks, ReadOnly: true, Format: 5, IgnoreReadOnlyRecommended: true);
                }
                catch (Exception ex)
                {
                    File.Delete(tempFileName);
                    throw new ApplicationException(string.Format(Resources.msg_FailedReadFileArg1, fileName), ex);
                }
            }
            // The book is stored under the caller's path, not the temp path, together with the
            // source file's time, which is what the cache check compares.
            books[fileName] = book;
            bookTimes[fileName] = time;
            return book;
        }

        /// <summary>
        /// 保存せずに閉じ、一時フォルダにあるブックのファイルは削除する。
        /// </summary>
        private void closeBook(string fileName)
        {
            Workbook book;
            // Unknown or null paths return at once, so closing the same path twice does nothing
            // the second time.
            if (fileName == null || !books.TryGetValue(fileName, out book))
            {
                return;
            }
            // Entries are removed before Close, so an exception from Close still leaves books and
            // bookTimes in step.
            books.Remove(fileName);
            bookTimes.Remove(fileName);
            try
            {
                var workName = book.FullName;
                book.Close(false);
                // Only files directly in the temp folder are deleted; a book living elsewhere is
                // closed but its file is kept. TrimEnd removes GetTempPath's trailing separator so
                // it matches the form GetDirectoryName returns.
                if (Path.GetDirectoryName(Path.GetFullPath(workName)) == Path.GetFullPath(Path.GetTempPath()).TrimEnd(Path.DirectorySeparatorChar))
                {
                    File.Delete(workName);
                }
            }
            catch (Exception)
            {
            }
        }

        private static string getTempFileName(string extension)
        {
            // GetTempFileName creates an empty .tmp file. It is deleted and only its name is
            // reused with the wanted extension, so File.Copy and SaveAs create the file
            // themselves.
            var tempFileName = Path.GetTempFileName();
            File.Delete(tempFileName);
            return Path.ChangeExtension(tempFileName, extension);
        }
        #endregion

        #region 範囲の選択
        /// <summary>
        /// 比較範囲をアドレスで選ぶ。開始と終了のアドレスを返し、キャンセルならnull。
        /// </summary>
        public string[] SelectRangeAddress(string fileName, AreaType areaType, string areaName)
        {
            lock (excelLock)
            {
                var range = selectRange(fileName, areaType, areaName, Resources.msg_SelectRangeAddress, false);
                if (range == null)
                {
                    return null;
                }
                // 1セルだけの選択はデータのある範囲全体にする（Ctrl + A）
                if (range.Areas[1].Columns.Count <= 1 && range.Areas[1].Rows.Count <= 1)
                {
                    range = range.CurrentRegion;
                }
                // Example: a selection of B2:D9 gives ["B2","D9"]. A single cell that stays single
                // after CurrentRegion has no colon, so null is returned.
                var addresses = expandAddress(range.Worksheet, range.Address).Split(':');
                if (addresses.Length <= 1)
                {
                    return null;
                }
                return addresses;
            }
        }

        /// <summary>
        /// 比較範囲を開始と終了の値で選ぶ。2つのセルの値を返し、キャンセルならnull。
        /// </summary>
        public string[] SelectRangeValue(string fileName, AreaType areaType, string areaName)
        {
            lock (excelLock)
            {
                var ret = new string[2];
                var prompts = new[] { Resources.msg_SelectRangeValueStart, Resources.msg_SelectRangeValueEnd };
                for (int i = 0; i < 2; i++)
                {
                    var range = selectRange(fileName, areaType, areaName, prompts[i], false);
                    if (range == null)
                    {
                        return null;
                    }
                    // Each pick must be exactly one cell because its value becomes the start or
                    // end text that findAddressFromValue later searches for.
                    if (range.Count != 1)
                    {
                        throw new ApplicationException(Resources.ERR_plural_range);
                    }
                    // Convert.ToString gives "" for an empty cell and formats numbers in the
                    // current culture.
                    ret[i] = Convert.ToString(range.Value);
                }
                return ret;
            }
        }

        /// <summary>
        /// タイトル列を選ぶ。比較範囲内の列の英字（"A,C"）と、選んだセルの行番号を返す。
        /// </summary>
        public string[] SelectTitleColumn(string fileName, AreaType areaType, string areaName, RangeType rangeType, string rangeStart, string rangeEnd)
        {
            lock (excelLock)
            {
                // The comparison range is built first, with a single cell widened, so it can be
                // preselected in Excel and then used for the bounds check.
                var target = GetRange(fileName, areaType, areaName, rangeType, rangeStart, rangeEnd, true);
                var title = selectRange(fileName, areaType, areaName, Resources.msg_SelectTitleColumn, true, target);
                if (title == null)
                {
                    return null;
                }
                // Collects the column numbers covered by all selected areas, without duplicates;
                // for example, areas A1:B3 and B5 give 1 and 2.
                var columns = title.Areas.Cast<Range>().SelectMany(a => Enumerable.Range(a.Column, a.Columns.Count)).Distinct().ToArray();
                if (columns.Any(c => c < target.Column || target.Column + target.Columns.Count - 1 < c))
                {
                    throw new ApplicationException(Resources.err_OutOfRangeTitleColumn);
                }
                // Columns come back as letters in selection order, such as "A,B". The row is that
                // of the first area's top row, as Range.Row gives it.
                return new string[] { string.Join(",", columns.Select(getColumnName)), title.Row.ToString() };
            }
        }

        /// <summary>
        /// タイトル行を選ぶ。比較範囲内の行番号（"1,3"）を返す。
        /// </summary>
        public string SelectTitleRow(string fileName, AreaType areaType, string areaName, RangeType rangeType, string rangeStart, string rangeEnd)
        {
            lock (excelLock)
            {
                var target = GetRange(fileName, areaType, areaName, rangeType, rangeStart, rangeEnd, true);
                var title = selectRange(fileName, areaType, areaName, Resources.msg_SelectTitleRow, true, target);
                if (title == null)
                {
                    return null;
                }
                var rows = new List<int>();
                // Every row of every area is checked against the comparison range, and the first
                // row outside it throws, so a partial list is never returned.
                foreach (Range area in title.Areas)
                {
                    for (int r = area.Row; r < area.Row + area.Rows.Count; r++)
                    {
                        if (r < target.Row || target.Row + target.Rows.Count - 1 < r)
                        {
                            throw new ApplicationException(Resources.err_OutOfRangeTitleRow);
                        }
                        rows.Add(r);
                    }
                }
                // Duplicates from overlapping areas are dropped, keeping first-seen order; for
                // example, areas 2:3 and 3:4 give "2,3,4".
                return string.Join(",", rows.Distinct());
            }
        }

        /// <summary>
        /// 除外範囲を選ぶ（複数範囲可）。"$"を除いたアドレスを返す。
        /// </summary>
        public string SelectIgnoreRange(string fileName, AreaType areaType, string areaName, RangeType rangeType, string rangeStart, string rangeEnd)
        {
            lock (excelLock)
            {
                var target = GetRange(fileName, areaType, areaName, rangeType, rangeStart, rangeEnd, true);
                var range = selectRange(fileName, areaType, areaName, Resources.msg_SelectIgnoreRange, true, target);
                // A cancelled selection returns null; multi-area addresses stay comma-separated,
                // as in "A1:B2,D4".
                return range?.Address.Replace("$", "");
            }
        }

        /// <summary>
        /// 入力ボックスで対象シート上の範囲を選ばせる。targetがあれば先に選択して見せる。キャンセルならnull。
        /// </summary>
        private Range selectRange(string fileName, AreaType areaType, string areaName, string prompt, bool multiSelect, Range target = null)
        {
            // Getting the sheet first also activates it, so the input box opens on the area's
            // sheet.
            var ws = getSheet(fileName, areaType, areaName);
            object ret;
            try
            {
                excel.Visible = true;
                target?.Select();
                // Type 8 asks InputBox for a cell reference. A cancel returns a non-Range value,
                // which the cast below turns into null.
                ret = excel.InputBox(Prompt: prompt, Type: 8);
            }
            finally
            {
                excel.Visible = false;
            }
            var range = ret as Range;
            if (range == null)
            {
                return null;
            }
            // A selection on another sheet is rejected because the result is applied to the area's
            // own sheet.
            if (range.Worksheet.Name != ws.Name)
            {
                throw new ApplicationException(Resources.ERR_sheetDiffer);
            }
            if (!multiSelect && range.Areas.Count != 1)
            {
                throw new ApplicationException(Resources.ERR_plural_range);
            }
            // 全行を選んだ場合はデータのある範囲にする
            var first = range.Areas[1].Address;
            // Only the first area is tested; the two strings are whole-row selections for the two
            // sheet sizes Excel uses.
            if (first == "$1:$65536" || first == "$1:$1048576")
            {
                range = getUsedRange(ws);
            }
            return range;
        }
        #endregion

        #region ブックのマクロによる自動設定
        public string SelectTitleColumnAutoMacro(string fileName, AreaType areaType, string areaName)
        {
            // The macro name is fixed. The book must provide a macro by this name that takes the
            // area name and returns the setting as a string.
            return runAutoMacro("ExcelDiffGetTitleColumn", fileName, areaName);
        }

        public string SelectTitleRowAutoMacro(string fileName, AreaType areaType, string areaName)
        {
            return runAutoMacro("ExcelDiffGetTitleRow", fileName, areaName);
        }

        public string SelectIgnoreRangeAutoMacro(string fileName, AreaType areaType, string areaName)
        {
            return runAutoMacro("ExcelDiffGetIgnoreRange", fileName, areaName);
        }

        /// <summary>
        /// ブックにあるマクロを範囲名を引数に実行し、返した文字列を設定値とする。
        /// マクロが無い・失敗した場合はnull（設定なし）。
        /// </summary>
        private string runAutoMacro(string macroName, string fileName, string areaName)
        {
            lock (excelLock)
            {
                try
                {
                    var book = open(fileName);
                    // The book name is quoted so names containing spaces still resolve. A
                    // non-string return becomes null.
                    return excel.Run("'" + book.Name + "'!" + macroName, areaName) as string;
                }
                catch (Exception)
                {
                    // Any failure, including a missing macro, yields no setting rather than an
                    // error.
                    return null;
                }
            }
        }
        #endregion

        #region 内部処理
        /// <summary>
        /// 範囲のシートを開いてアクティブにする。CSVは先頭シート、名前はその参照先のシート。
        /// 保護されたシートはオプションのシートパスワードで操作を許可する。
        /// </summary>
        private Worksheet getSheet(string fileName, AreaType areaType, string areaName)
        {
            var book = open(fileName);
            // The book is opened before the area name is checked, so a missing file is reported
            // first.
            if (string.IsNullOrEmpty(areaName))
            {
                throw new ApplicationException(string.Format(Resources.errEmptyArg1, Resources.propAreaName));
            }
            Worksheet ws;
            if (fileName.IsCsv())
            {
                // A CSV has one sheet, so past the empty check areaName does not choose the sheet.
                ws = book.Worksheets[1] as Worksheet;
            }
            else if (areaType == AreaType.SheetName)
            {
                // Sheet names must match exactly, case included.
                ws = book.Worksheets.Cast<Worksheet>().FirstOrDefault(a => a.Name == areaName);
            }
            else
            {
                ws = getName(fileName, areaName).RefersToRange.Worksheet;
            }
            if (ws == null)
            {
                throw new ApplicationException(string.Format(Resources.errNotFoundArg2, Resources.propAreaName, areaName));
            }
            // If Activate throws, each non-empty sheet password is tried in turn for Protect with
            // UserInterfaceOnly, stopping at the first one accepted. If none is accepted, the
            // sheet is still returned.
            try
            {
                ws.Activate();
            }
            catch (Exception)
            {
                foreach (var password in OptionListModel.GetInstance().CurrentItem.GetSheetPasswords().Where(a => !string.IsNullOrEmpty(a)))
                {
                    try
                    {
                        ws.Protect(Password: password, UserInterfaceOnly: true);
                        break;
                    }
                    catch (Exception)
                    {
                    }
                }
            }
            return ws;
        }

        private Name getName(string fileName, string areaName)
        {
            // Matching is exact on the name's text, so a sheet-level name matches only when given
            // with its "Sheet!" prefix.
            var name = open(fileName).Names.Cast<Name>().FirstOrDefault(a => a.Name == areaName);
            if (name == null)
            {
                throw new ApplicationException(string.Format(Resources.errNotFoundArg2, Resources.propAreaName, areaName));
            }
            return name;
        }

        /// <summary>
        /// A1から値の入った最後の行・列までの範囲。空のシートはA1。
        /// </summary>
        private Range getUsedRange(Worksheet ws)
        {
            // The block from A1 to the last cell Excel reports is read at once and scanned for the
            // last non-empty row and column.
            var values = ws.Range(ws.Cells[1, 1], ws.Cells.SpecialCells(XlCellType.xlCellTypeLastCell)).Value as object[,];
            // Both start at 1, so an empty sheet or a one-cell block gives A1. Example: values
            // only in B2 and D1 give A1:D2.
            int yMax = 1, xMax = 1;
            if (values != null)
            {
                for (int y = 1; y <= values.GetLength(0); y++)
                {
                    for (int x = 1; x <= values.GetLength(1); x++)
                    {
                        // Null and empty cells both convert to "", so neither counts as data.
                        if (Convert.ToString(values[y, x]) != "")
                        {
                            yMax = Math.Max(yMax, y);
                            xMax = Math.Max(xMax, x);
                        }
                    }
                }
            }
            return ws.Range(ws.Cells[1, 1], ws.Cells[yMax, xMax]);
        }

        /// <summary>
        /// "$"を除き、列だけ（"A:C"）は1行目から最終行まで、行だけ（"3:5"）はA列から最終列までのアドレスにする。
        /// </summary>
        private string expandAddress(Worksheet ws, string address)
        {
            // Example: with the last cell at E40, "$A:$C" gives "A1:C40" and "3:5" gives "A3:E5".
            // Any other form only loses its "$".
            var parts = address.Replace("$", "").Split(':');
            if (parts.Length == 2)
            {
                var last = ws.Cells.SpecialCells(XlCellType.xlCellTypeLastCell);
                if (parts.All(a => a.Length > 0 && a.All(char.IsLetter)))
                {
                    return parts[0] + "1:" + parts[1] + last.Row;
                }
                if (parts.All(a => a.Length > 0 && a.All(char.IsDigit)))
                {
                    return "A" + parts[0] + ":" + getColumnName(last.Column) + parts[1];
                }
            }
            return string.Join(":", parts);
        }

        /// <summary>
        /// 値のセルを探し、offsetRow行ずらしたアドレスを返す。A1の値を先に見る。
        /// </summary>
        private string findAddressFromValue(Worksheet ws, string value, int offsetRow)
        {
            // Find begins after the first cell, so A1 is compared here first; this comparison is
            // case-sensitive, unlike the Find below.
            if (Convert.ToString(ws.Cells[1, 1].Value) == value)
            {
                return ws.Cells[1, 1].Offset(offsetRow, 0).Address.Replace("$", "");
            }
            // 値(-4163)で、完全一致(1)、列方向(2)に、大文字小文字を区別せず探す
            var found = ws.Cells.Find(What: value, LookIn: -4163, LookAt: 1, SearchOrder: 2, MatchCase: false);
            if (found == null)
            {
                throw new ApplicationException(string.Format(Resources.err_ValueIsNotFound, value));
            }
            // offsetRow 1 gives the row below and -1 the row above; for example, a match at C7
            // gives C8 or C6.
            return found.Offset(offsetRow, 0).Address.Replace("$", "");
        }

        private static string getColumnName(int column)
        {
            var name = "";
            // Column numbers use bijective base 26: 1 is A, 26 is Z, 27 is AA. For 28, (27 % 26)
            // gives B and 27 / 26 = 1 gives A, so the result is AB. Zero or less returns "".
            for (; column > 0; column = (column - 1) / 26)
            {
                name = (char)('A' + (column - 1) % 26) + name;
            }
            return name;
        }

        /// <summary>
        /// マクロの種類から書き出す拡張子
        /// </summary>
        private static string getExportExtension(int componentType)
        {
            // Types 2 and 100 share .cls, and any type not listed is exported as .txt.
            switch (componentType)
            {
                case 1: return "bas";
                case 2: return "cls";
                case 3: return "frm";
                case 11: return "act";
                case 100: return "cls";
                default: return "txt";
            }
        }
        #endregion
    }
}
