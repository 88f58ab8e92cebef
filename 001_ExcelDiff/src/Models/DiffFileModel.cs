/*
 * Builds the comparable data for one side of an Excel diff from a ProjectFileModel's settings.
 * UpdateDiffData validates those settings through getTargetObject, recording problems on baseModel
 * and throwing ValidateException for file, area and ignore-range errors. It then loads the target
 * range's raw values into TargetString, string-converted copies into TargetStringOpt and, with
 * merged cells filled from their root cell, into TargetStringOptMerge, and fills the ignore-range
 * cache. The key and line enumerators, IsIgnoreRange and GetCellData read that state afterwards,
 * so UpdateDiffData must run first; GetHeaderInfo and GetSubAddress describe the settings for
 * display, and Dispose releases the Excel range wrappers.
 */
using ExcelDiff.Exceptions;
using ExcelDiff.Extentions;
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;
using log4net;
using NetOffice.ExcelApi;
using NetOffice.ExcelApi.Enums;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading.Tasks;

namespace ExcelDiff.Models
{
    /// <summary>
    /// Each instance holds one compared file's settings through baseModel and the arrays read from
    /// its range; all 2-D arrays here are indexed from 1 in both dimensions, like the arrays Excel
    /// returns, so row 0 and column 0 are unused.
    /// </summary>
    public class DiffFileModel : IDisposable
    {
        /// <summary>
        /// True when the area name equals ProjectFileModel.cNothingAreaName; UpdateDiffData then
        /// loads nothing, and the header and sub-address fall back to the bare area name.
        /// </summary>
        public bool IsAreaNothing{ get { return (AreaName == ProjectFileModel.cNothingAreaName); } }

        /// <summary>
        /// These setting properties read through to baseModel on every access, so edits to the
        /// ProjectFileModel are seen at once, while the arrays below change only when
        /// UpdateDiffData runs again.
        /// </summary>
        public string FileName { get { return baseModel.GetFileNameAbs(); }}
        public ExcelDiffCmn.Enums.AreaType AreaType { get { return baseModel.AreaType; } }
        public string AreaName { get { return baseModel.AreaName; } }
        public ExcelDiffCmn.Enums.RangeType RangeType { get { return baseModel.RangeType; } }
        public string RangeStart { get { return baseModel.RangeStart; } }
        public string RangeEnd { get { return baseModel.RangeEnd; } }
        public bool CheckTitleColumn { get { return baseModel.CheckTitleColumn; } }
        public string TitleColumn { get { return baseModel.TitleColumn; } }
        public bool CheckTitleRow { get { return baseModel.CheckTitleRow; } }
        public string TitleRow { get { return baseModel.TitleRow; } }
        public bool CheckIgnoreRange { get { return baseModel.CheckIgnoreRange; } }
        /// <summary>
        /// Zero-based; GetHeaderInfo shows it plus one, so Index 0 is labelled as file 1.
        /// </summary>
        public int Index { get { return baseModel.Index; } }
        public string IgnoreRange { get { return baseModel.IgnoreRange; } }
        /// <summary>
        /// The Excel range being compared, set by UpdateDiffData; null before that and for a
        /// nothing area.
        /// </summary>
        public Range TargetObject { get; private set; }
        /// <summary>
        /// Intersection of TargetObject with the ignore-range address, set only when
        /// CheckIgnoreRange is on and the two overlap.
        /// </summary>
        public Range IgnoreObject { get; private set; }
        private ExcelManager excel = ExcelManager.GetInstance();
        /// <summary>
        /// Raw cell values as returned by Range.Value; GetCellData reports these unconverted
        /// values.
        /// </summary>
        public Object[,] TargetString { get; private set; }
        /// <summary>
        /// Text of each cell after the optional string option, sized one larger in each dimension
        /// so its indices match TargetString's 1-based ones.
        /// </summary>
        public string[,] TargetStringOpt { get; private set; }
        /// <summary>
        /// Copy of TargetStringOpt in which, with ExpandMergedCell on, merged cells hold their root
        /// cell's text; every key and line method reads this array.
        /// </summary>
        public string[,] TargetStringOptMerge { get; private set; }
        /// <summary>
        /// Filled by OptionCellProperty.Read only when that option is enabled or merged cells are
        /// expanded.
        /// </summary>
        public CellProperty[,] TargetProperty { get; private set; }
        public ProjectFileModel baseModel;

        /// <summary>
        /// Absolute sheet positions of ignored cells as "row,column" strings, looked up by
        /// IsIgnoreRange.
        /// </summary>
        private List<string> cashIgnoreRange = new List<string>();
        /// <summary>
        /// Sheet row and column of the target's first cell minus one; adding them turns a 1-based
        /// position inside the target into a sheet position. A target starting at B3 gives
        /// offsetRow 2 and offsetColumn 1.
        /// </summary>
        private int offsetRow;
        private int offsetColumn;
        

        public DiffFileModel(ProjectFileModel target)
        {
            this.baseModel = target;
        }

        /// <summary>
        /// Fills a 4 by 5 grid of display text: row 0 holds the last write time, the file label and
        /// "file#sheet!address"; rows 1 to 3 pair the title-column, title-row and ignore-range
        /// labels with their values or the no-spec text, and rows 1 and 2 add area type and name,
        /// then range type and "start:end", in columns 3 and 4. Cells not assigned stay null.
        /// </summary>
        public String[,] GetHeaderInfo()
        {
            String[,] info = new String[4, 5];
            var i = 0;
            // A nothing area gets an empty string instead of the file's last write time.
            info[i, 0] = IsAreaNothing ? "" : excel.GetLastWriteTime(FileName).ToString();
            info[i, 1] = String.Format(ExcelDiffCmn.Properties.Resources.result_File, Index + 1);
            info[i, 2] = FileName + "#" + GetSubAddress();
            i++;
            info[i, 1] = ExcelDiffCmn.Properties.Resources.result_TitleColumn;
            info[i, 2] = CheckTitleColumn ? TitleColumn : ExcelDiffCmn.Properties.Resources.result_NoSpec;
            info[i, 3] = EnumUtil.ToString(AreaType);
            info[i, 4] = AreaName;
            i++;
            info[i, 1] = ExcelDiffCmn.Properties.Resources.result_TitleRow;
            info[i, 2] = CheckTitleRow ? TitleRow : ExcelDiffCmn.Properties.Resources.result_NoSpec;
            info[i, 3] = RangeType.ToDisplayName();
            info[i, 4] = RangeStart + ":" + RangeEnd;
            i++;
            info[i, 1] = ExcelDiffCmn.Properties.Resources.result_IgnoreRange;
            info[i, 2] = CheckIgnoreRange ? IgnoreRange : ExcelDiffCmn.Properties.Resources.result_NoSpec;
            i++;
            return info;
        }
      
        /// <summary>
        /// Returns "sheet!address" for the loaded range using TargetObject.Address; for a CSV file
        /// the sheet part is the file name without extension, so data.csv gives "data!" followed by
        /// the address. For other files, a nothing area or a TargetObject not yet set by
        /// UpdateDiffData returns only AreaName.
        /// </summary>
        public String GetSubAddress()
        {
            string sheetName;

            if(FileName.IsCsv())
            {
                sheetName = System.IO.Path.GetFileNameWithoutExtension(FileName);
            }
            else
            {
                if (IsAreaNothing)
                {
                    return AreaName;
                }

                if (TargetObject == null)
                {
                    return AreaName;
                }
                // The worksheet name is taken from the range's parent worksheet.
                sheetName = (TargetObject.Parent as Worksheet).Name;
            }

            return sheetName + "!" + TargetObject.Address;
        }

        /// <summary>
        /// ExcelファイルからDiffの対象データを取得し整形する。
        /// メモ：IgnoreRangeチェックOn時にIgnoreオプションのチェックを行っているが、
        /// それ専用に例外を規定してもいいかも。(チェック要素を呼び出し元に返しても良い)
        /// </summary>
        /// <exception cref="ExcelDiff.Exceptions.ValidateException">
        /// オプション項目が不正の場合に例外エラー。
        /// ユーザ入力により発生し得るエラーのみ対象。
        /// (システムエラーが発生した場合には別の例外を出す可能性あり)
        /// </exception>
        public void UpdateDiffData()
        {
            // A nothing area leaves TargetObject and every array as they were and records no
            // error.
            if(IsAreaNothing)
            {
                return;
            }

            //つどcurrentOption,S参照。
            TargetObject = getTargetObject();
            // getTargetObject throws on invalid settings, so this only guards against a null
            // range.
            if(TargetObject == null)
            {
                return;
            }

            // Range[1] is the range's first cell; its row and column give the offsets used by
            // IsIgnoreRange and GetCellData.
            Range firstCell = TargetObject[1];
            offsetRow = firstCell.Row - 1;
            offsetColumn = firstCell.Column - 1;

            // Options come from the OptionListModel singleton's current item on each call, so
            // reloading picks up changed options.
            OptionModel option = OptionListModel.GetInstance().CurrentItem;

            //オプションをかけずに取得
            TargetString = (object[,])TargetObject.Value;
            
            //文字列オプションをかけて取得
            TargetStringOpt = new string[TargetString.GetLength(0) + 1, TargetString.GetLength(1) + 1];
            TargetStringOptMerge = new string[TargetString.GetLength(0) + 1, TargetString.GetLength(1) + 1];
            // String conversion runs on a worker thread while this thread reads cell properties
            // through Excel; the worker only reads TargetString and writes TargetStringOpt, which
            // nothing else touches until valTask.Wait.
            Task valTask = Task.Run(() => {
                bool strOpt = option.OptionString.GetCheck();
                for (int y = 1; y < TargetString.GetLength(0) + 1; y++)
                {
                    for (int x = 1; x < TargetString.GetLength(1) + 1; x++)
                    {
                        // Null cells become empty strings, so the converted arrays hold no nulls
                        // inside the 1-based area.
                        TargetStringOpt[y, x] = TargetString[y, x] == null ? "" : TargetString[y, x].ToString();
                        if (strOpt)
                        {
                            TargetStringOpt[y, x] = option.OptionString.Convert(TargetStringOpt[y, x]);
                        }
                    }
                }
            });

            //セルプロパティオプションをかけて取得
            if (option.OptionCellProperty.GetEnabled() || option.ExpandMergedCell)
            {
                // The merge expansion below needs MergeRoot from these properties, which is why
                // ExpandMergedCell alone also triggers the read.
                TargetProperty = option.OptionCellProperty.Read(TargetObject, option.ExpandMergedCell, option.VisibleHideCell);
            }

            // This wait must come before TargetStringOpt is copied; copying earlier could take
            // partly converted text.
            valTask.Wait();

            //結合セル展開したものを、結合元以外Emptyの状態で取得する。
            Array.Copy(TargetStringOpt, TargetStringOptMerge, TargetStringOpt.Length);
            // Array.Copy copies the multidimensional array element by element in row-major order,
            // which is correct because both arrays share one shape. Then each cell with a
            // MergeRoot takes the text at Item1 as row and Item2 as column, so for a merged A1:B2
            // holding "x", cells given that root by Read all read "x".
            if(option.ExpandMergedCell)
            {
                for (int y = 1; y < TargetString.GetLength(0) + 1; y++)
                {
                    for (int x = 1; x < TargetString.GetLength(1) + 1; x++)
                    {
                        if(TargetProperty[y, x].MergeRoot != null)
                        {
                            TargetStringOptMerge[y, x] = TargetStringOpt[TargetProperty[y, x].MergeRoot.Item1, TargetProperty[y, x].MergeRoot.Item2];
                        }
                    }
                }
            }
            
            //エラーチェック
            if (CheckIgnoreRange)
            {
                // An empty ignore range is recorded as an error rather than treated as ignoring
                // nothing.
                if (string.IsNullOrEmpty(IgnoreRange))
                {
                    baseModel.SetErrorChanged("IgnoreRange", Properties.Resources.errEmptyArg1, Properties.Resources.ResourceManager.GetPropName("IgnoreRange"));
                }
                else
                {
                    try
                    {
                        // The ignore address is resolved in the same file and area and clipped to
                        // the target; no overlap gives null and its own error, while a resolution
                        // failure is caught below and recorded as an invalid argument.
                        IgnoreObject = excel.Intersect(TargetObject, excel.GetRangeAddress(FileName, AreaType, AreaName, IgnoreRange));
                        if (IgnoreObject == null)
                        {
                            baseModel.SetErrorChanged("IgnoreRange", Properties.Resources.err_OutOfRangeIgnoreRange);
                        }
                    }
                    catch (Exception )
                    {
                        baseModel.SetErrorChanged("IgnoreRange", Properties.Resources.err_InvalidArg1, Properties.Resources.ResourceManager.GetPropName("IgnoreRange"));
                    }

                    //Linqが他スレッドで動かないのでAsParallelで強制的に合わせる
                    if (IgnoreObject != null)
                    {
                        // Each ignored cell is stored as its absolute "row,column" text, e.g. C5
                        // as "5,3", the same format IsIgnoreRange builds.
                        cashIgnoreRange.AddRange(IgnoreObject.Cast<Range>().ToArray().AsParallel().Select((a) => {
                            return String.Format("{0},{1}", a.Row, a.Column);
                        }).ToArray());
                    }

                }
            }

            //優先して例外を上げ、大本でユーザにエラー通知する。
            if (baseModel.HasError)
            {
                // File, area and ignore-range errors stop the load here with baseModel.Error as
                // the message; the value arrays are already filled at this point.
                throw new ValidateException(baseModel.Error);
            }
            // Title checks run after that throw, so their errors are only recorded on baseModel
            // and the method returns normally. Each comma-separated column letter t becomes the
            // whole-column address "t:t", e.g. "A,C" checks "A:A" then "C:C", and only the first
            // one outside the target is reported.
            if (CheckTitleColumn)
            {
                if (string.IsNullOrEmpty(TitleColumn))
                {
                    baseModel.SetErrorChanged("TitleColumn", Properties.Resources.errEmptyArg1, Properties.Resources.ResourceManager.GetPropName("TitleColumn"));
                }
                else
                {
                    try
                    {
                        foreach (string t in TitleColumn.Split(','))
                        {
                            var rangeC = excel.GetRangeAddress(FileName, AreaType, AreaName, t + ":" + t);
                            if(excel.Intersect(TargetObject, rangeC) == null)
                            {
                                baseModel.SetErrorChanged("TitleColumn", Properties.Resources.errOutOfDiffRangeArg2, Properties.Resources.ResourceManager.GetPropName("TitleColumn"), t);
                                break;
                            }
                        }
                    }
                    catch (Exception)
                    {
                        baseModel.SetErrorChanged("TitleColumn", Properties.Resources.err_InvalidArg1, Properties.Resources.ResourceManager.GetPropName("TitleColumn"));
                    }
                }

            }
            // Title rows are checked the same way with whole-row addresses such as "5:5"; here an
            // empty setting or the first row outside the target ends the method at once.
            if (CheckTitleRow)
            {
                if (string.IsNullOrEmpty(TitleRow))
                {
                    baseModel.SetErrorChanged("TitleRow", Properties.Resources.errEmptyArg1, Properties.Resources.ResourceManager.GetPropName("TitleRow"));
                    return;
                }
                try
                {

                    foreach (string t in TitleRow.Split(','))
                    {
                        var rangeC = excel.GetRangeAddress(FileName, AreaType, AreaName, t + ":" + t);
                        if (excel.Intersect(TargetObject, rangeC) == null)
                        {
                            baseModel.SetErrorChanged("TitleRow", Properties.Resources.errOutOfDiffRangeArg2, Properties.Resources.ResourceManager.GetPropName("TitleRow"), t);
                            return;
                        }
                    }
                }
                catch (Exception)
                {
                    baseModel.SetErrorChanged("TitleRow", Properties.Resources.err_InvalidArg1 , Properties.Resources.ResourceManager.GetPropName("TitleRow"));
                }
            }
        }

        /// <summary>
        /// Counts the leading rows of a 1-based array whose cells are all null, stopping at the
        /// first row holding any value: rows 1 and 2 empty and row 3 filled give 2, and an all-null
        /// array gives its row count.
        /// </summary>
        private int getBlankTopRow(object[,] data)
        {
            var index = 0;
            for (int y = 1; y < data.GetLength(0) + 1; y++)
            {
                for (int x = 1; x < data.GetLength(1) + 1; x++)
                {
                    if (data[y, x] != null)
                    {
                        return index;
                    }
                }
                index++;
            }
            return index;
        }

        /// <summary>
        /// Obtain the target object from the Excel 
        /// </summary>
        private Range getTargetObject()
        {
            // Each check records its error and carries on, so all problems are collected before
            // the single throw below; an empty FileName also fails File.Exists and records a
            // second FileName error.
            if(String.IsNullOrEmpty(FileName))
            {
                baseModel.SetErrorChanged("FileName", Properties.Resources.errEmptyArg1, Properties.Resources.ResourceManager.GetPropName("FileName"));
            }

            if(!System.IO.File.Exists(FileName))
            {
                baseModel.SetErrorChanged("FileName", Properties.Resources.errNotFoundArg2, Properties.Resources.ResourceManager.GetPropName("FileName"), FileName);
            }

            if(String.IsNullOrEmpty(AreaName))
            {
                baseModel.SetErrorChanged("AreaName", Properties.Resources.errEmptyArg1, Properties.Resources.ResourceManager.GetPropName("AreaName"));
            }

            // Start and end are validated only for SheetName areas with Address or Value ranges;
            // other combinations go straight to GetRange.
            if (AreaType == ExcelDiffCmn.Enums.AreaType.SheetName)
            {
                if(RangeType == ExcelDiffCmn.Enums.RangeType.Address || RangeType == ExcelDiffCmn.Enums.RangeType.Value)
                {
                    if(String.IsNullOrEmpty(RangeStart))
                    {
                        baseModel.SetErrorChanged("RangeStart", Properties.Resources.errEmptyArg1,
                            Properties.Resources.ResourceManager.GetPropName("RangeStart") + RangeType.ToDisplayName());
                    }

                    if(String.IsNullOrEmpty(RangeEnd))
                    {
                        baseModel.SetErrorChanged("RangeEnd", Properties.Resources.errEmptyArg1,
                            Properties.Resources.ResourceManager.GetPropName("RangeEnd") + RangeType.ToDisplayName());
                    }

                    // Only Address checks that both ends are cell addresses; Value
                    // only needs them to be non-empty.
                    if (RangeType == ExcelDiffCmn.Enums.RangeType.Address)
                    {
                        if (!RangeStart.IsExcelAddress())
                        {
                            baseModel.SetErrorChanged("RangeStart", Properties.Resources.errNotAddressArg2,
                                Properties.Resources.ResourceManager.GetPropName("RangeStart") + RangeType.ToDisplayName(), RangeStart);
                        }

                        if (!RangeEnd.IsExcelAddress())
                        {
                            baseModel.SetErrorChanged("RangeEnd", Properties.Resources.errNotAddressArg2,
                                Properties.Resources.ResourceManager.GetPropName("RangeEnd") + RangeType.ToDisplayName(), RangeEnd);
                        }
                    }
                }

            }

            //優先して例外を上げ、大本でユーザにエラー通知する。
            if(baseModel.HasError)
            {
                throw new ValidateException(baseModel.Error);
            }

            try
            {
                // GetRange resolves file, area and range through the shared ExcelManager; any
                // failure is logged, recorded against FileName and rethrown as ValidateException
                // with the same message, so callers handle one exception type.
                return excel.GetRange(FileName, AreaType, AreaName, RangeType, RangeStart, RangeEnd, true);
            }
            catch(Exception ex)
            {
                log4net.ILog log = LogManager.GetLogger(MethodInfo.GetCurrentMethod().DeclaringType);
                log.Error(ex.ToString());
                baseModel.SetErrorChanged("FileName", ex.Message);
                throw new ValidateException(ex.Message);
            }
        }

        /// <summary>
        /// Yields one key per target row, built from the title-column cells of TargetStringOptMerge
        /// joined with "-", after a leading null so element k belongs to row k. Column letters
        /// become 1-based target indices: with the target starting in column C (3) and TitleColumn
        /// "E", address "E1" has column 5 and index 5 - 3 + 1 = 3.
        /// </summary>
        public IEnumerable<string> GetTitleColumnKeys()
        {            
            yield return null; //初回について戻り値が発生しないようにする。

            if (TargetStringOptMerge != null)
            {
                var titleIndex = new List<int>();
                var topCol = TargetObject[1,1].Column; //ターゲットのオブジェクトに対して1,1セルのアドレスを取得する
                foreach (var t in TitleColumn.Split(','))
                {
                    // Only the column of "t1" is used, so the row in that address has no effect.
                    var addressColumn = excel.GetRangeAddress(FileName, AreaType, AreaName, t + "1").Column;
                    titleIndex.Add(addressColumn - topCol + 1);
                }

                OptionListModel optionList = OptionListModel.GetInstance();
                for (var r = 1; r < TargetStringOptMerge.GetLength(0); r++)
                {
                    List<String> key = new List<string>(); //毎回クリア
                    // BlankTitleCell decides what a blank title cell contributes: None keeps it
                    // empty, UpLeftt takes the nearest non-empty cell above in the same column,
                    // DownRight the nearest below. With title cells "A", "", "" in rows 1 to 3,
                    // UpLeftt gives "A" for all three rows.
                    switch (optionList.CurrentItem.BlankTitleCell)
                    {
                        case ExcelDiffCmn.Enums.BlankTitleCellMode.None:
                            key = titleIndex.Select(c => TargetStringOptMerge[r, c]).ToList();
                            break;
                        case ExcelDiffCmn.Enums.BlankTitleCellMode.UpLeftt:
                            foreach (var c in titleIndex)
                            {
                                var value = TargetStringOptMerge[r, c];
                                if (string.IsNullOrEmpty(value))
                                {
                                    // If every cell above is empty the search ends on row 1 and
                                    // the value stays blank.
                                    for (var ro = r - 1; ro > 0; ro--)
                                    {
                                        value = TargetStringOptMerge[ro, c];
                                        if (!string.IsNullOrEmpty(value))
                                        {
                                            break;
                                        }
                                    }
                                }
                                key.Add(value);
                            }
                            break;
                        case ExcelDiffCmn.Enums.BlankTitleCellMode.DownRight:
                            foreach (var c in titleIndex)
                            {
                                var value = TargetStringOptMerge[r, c];
                                if (string.IsNullOrEmpty(value))
                                {
                                    // The search stops at the last data row, which is GetLength(0)
                                    // minus one because of the unused index 0.
                                    for (var ro = r + 1; ro < TargetStringOptMerge.GetLength(0); ro++)
                                    {
                                        value = TargetStringOptMerge[ro, c];
                                        if (!string.IsNullOrEmpty(value))
                                        {
                                            break;
                                        }
                                    }
                                }
                                key.Add(value);
                            }
                            break;
                    }

                    // A title "X" followed by an empty title cell gives the key "X-".
                    yield return string.Join("-", key.ToArray());
                }
            }
        }

        /// <summary>
        /// Column-wise mirror of GetTitleColumnKeys, except TitleRow holds absolute row numbers
        /// read with int.Parse, which throws FormatException on a non-numeric part. With the target
        /// starting at row 4 and TitleRow "5", the index is 5 - 4 + 1 = 2; blank cells search left
        /// for UpLeftt and right for DownRight.
        /// </summary>
        public IEnumerable<string> GetTitleRowKeys()
        {
            yield return null; //初回について戻り値が発生しないようにする。

            if (TargetStringOptMerge != null)
            {
                var titleIndex = new List<int>();
                var topRow = TargetObject[1,1].Row;
                foreach (var t in TitleRow.Split(',').Select(a => int.Parse(a)))
                {
                    var addressRow = t;
                    titleIndex.Add(addressRow - topRow + 1);
                }

                OptionListModel optionList = OptionListModel.GetInstance();
                for (var c = 1; c < TargetStringOptMerge.GetLength(1); c++)
                {
                    List <String> key = new List<string>(); //毎回クリア
                    switch (optionList.CurrentItem.BlankTitleCell)
                    {
                        case ExcelDiffCmn.Enums.BlankTitleCellMode.None:
                            key = titleIndex.Select(r => TargetStringOptMerge[r, c]).ToList();
                            break;
                        case ExcelDiffCmn.Enums.BlankTitleCellMode.UpLeftt:
                            foreach (var r in titleIndex)
                            {
                                var value = TargetStringOptMerge[r, c];
                                if (string.IsNullOrEmpty(value))
                                {
                                    for (var co = c - 1; co > 0; co--)
                                    {
                                        value = TargetStringOptMerge[r, co];
                                        if (!string.IsNullOrEmpty(value))
                                        {
                                            break;
                                        }
                                    }
                                }
                                key.Add(value);
                            }
                            break;
                        case ExcelDiffCmn.Enums.BlankTitleCellMode.DownRight:
                            foreach (var r in titleIndex)
                            {
                                var value = TargetStringOptMerge[r, c];
                                if (string.IsNullOrEmpty(value))
                                {
                                    for (var co = c + 1; co < TargetStringOptMerge.GetLength(1); co++)
                                    {
                                        value = TargetStringOptMerge[r, co];
                                        if (!string.IsNullOrEmpty(value))
                                        {
                                            break;
                                        }
                                    }
                                }
                                key.Add(value);
                            }
                            break;
                    }
                    yield return string.Join("-", key.ToArray());
                }
            }
        }

        /// <summary>
        /// Yields a leading null and then each target row's joined text, so element k is row k's
        /// line; ignoreColumns holds 1-based column indices within the target.
        /// </summary>
        public IEnumerable<string> GetRowLinesAll(string separator, int[] ignoreColumns)
        {
            yield return null; //初回について戻り値が発生しないようにする。

            if (TargetStringOptMerge != null)
            {
                for (var r = 1; r < TargetStringOptMerge.GetLength(0); r++)
                {
                    yield return GetRowLine(r, separator, ignoreColumns);
                }
            }
        }

        /// <summary>
        /// Column counterpart of GetRowLinesAll: element k is column k's line, and ignoreRows holds
        /// 1-based row indices within the target.
        /// </summary>
        public IEnumerable<string> GetColumnLineAll(string separator, int[] ignoreRows)
        {
            yield return null; //初回について戻り値が発生しないようにする。

            if (TargetStringOptMerge != null)
            {
                for (var c = 1; c < TargetStringOptMerge.GetLength(1); c++)
                {
                    yield return GetColumnLine(c, separator, ignoreRows);
                }
            }
        }

        /// <summary>
        /// getRowCells begins with a null, which string.Join writes as an empty string, so each
        /// line starts with the separator: cells "a" and "b" with "," give ",a,b". Listed columns
        /// and ignore-range cells are left out entirely, so later fields shift left instead of
        /// appearing blank.
        /// </summary>
        public string GetRowLine(int row,string separator, int[] ignoreColumns)
        {
            return string.Join(separator, getRowCells(row, ignoreColumns));
        }

        private IEnumerable<string> getRowCells(int row, int[] ignoreColumns)
        {
            yield return null; //初回について戻り値が発生しないようにする。

            if (TargetStringOptMerge != null)
            {
                for (var c = 1; c < TargetStringOptMerge.GetLength(1); c++)
                {
                    // The null test lets callers pass no ignore list at all.
                    if(!(ignoreColumns != null && ignoreColumns.Contains(c)))
                    {
                        if(!IsIgnoreRange(row, c))
                        {
                            yield return TargetStringOptMerge[row, c];
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same as GetRowLine down one column: a column holding "1" and "2" gives ",1,2" with ",".
        /// </summary>
        public string GetColumnLine(int column, string separator, int[] ignoreRows)
        {
            return string.Join(separator, getColumnCells(column, ignoreRows));
        }

        private IEnumerable<string> getColumnCells(int column, int[] ignoreRows)
        {
            yield return null; //初回について戻り値が発生しないようにする。

            if (TargetStringOptMerge != null)
            {
                for (var r = 1; r < TargetStringOptMerge.GetLength(0); r++)
                {
                    if (!(ignoreRows != null && ignoreRows.Contains(r)))
                    {
                        if(!IsIgnoreRange(r, column))
                        {
                            yield return TargetStringOptMerge[r, column];
                        }
                    }
                }

            }
        }

        /// <summary>
        /// 渡された行・列のセルは除外対象かどうかを判定する
        /// </summary>
        /// <param name="row">[取得対象]行番号</param>
        /// <param name="column">[取得対象]列番号</param>
        /// <returns>無視Range配下に存在するかどうか</returns>
        public bool IsIgnoreRange(int row , int column)
        {
            // Positions are 1-based within the target and are shifted by the offsets before
            // lookup: with the target starting at B3, (1,1) becomes "3,2", matching an ignored B3.
            // With CheckIgnoreRange off the cache is not consulted.
            if(!CheckIgnoreRange)
            {
                return false;
            }

            //唯の1セルの比較だが、最大+-4950回の配列走査やってられないので事前にリスト化し引っかかったかどうか確認する方針にした
            return cashIgnoreRange.Contains(String.Format("{0},{1}", row + offsetRow, column + offsetColumn));
        }

        /// <summary>
        /// 指定した行・列のセル情報を取得する
        /// </summary>
        /// <param name="row">行番号</param>
        /// <param name="column">列番号</param>
        /// <returns>セル情報。行・列が0以下の場合はnull</returns>
        public DiffCellData GetCellData(int row, int column)
        {
            // Only positions below 1 are caught here, so row and column must lie within
            // TargetString's bounds, and TargetString must have been loaded by UpdateDiffData; the
            // value given is the raw one, before string options or merge expansion.
            if (row <= 0 || column <= 0)
            {
                return null;
            }
            return new DiffCellData(TargetObject, row, column, offsetRow, offsetColumn) { Value = TargetString[row, column] };
        }

        public void Dispose()
        {
            // Releases the Range wrappers and drops references; any exception during cleanup is
            // caught and ignored, so Dispose does not throw. With baseModel cleared, the setting
            // properties can no longer be read afterwards.
            try
            {
                baseModel = null;
                TargetObject?.Dispose();
                TargetObject = null;
                IgnoreObject?.Dispose();
                IgnoreObject = null;
                TargetString = null;
                TargetStringOpt = null;
            }
            catch (Exception)
            {
            }
        }
    }
}
