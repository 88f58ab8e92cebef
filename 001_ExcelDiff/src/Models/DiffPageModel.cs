/*
 * Compares one page of two or three spreadsheet files cell by cell and records the outcome in a
 * DiffResult. Diff runs the steps in a fixed order. First the file models are loaded and their
 * shared settings checked. Then columns are matched into refX and rows into refY, and row keys
 * depend on refX. Next the output size is checked, and finally every matched cell pair is
 * classified. In three-way mode file 1 is compared with file 2 and file 2 with file 3, each into
 * its own DiffType field of the same cell.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Linq;
using System.Threading.Tasks;
using ExcelDiff.Exceptions;
using ExcelDiff.Extentions;
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;

namespace ExcelDiff.Models {
    /// <summary>
    /// 差分ページ用モデルクラス
    /// </summary>
    public class DiffPageModel : IDisposable {
        /// <summary>
        /// Page settings shared by the compared files; Selected, MultiSelected, ThreeWay and
        /// PageName read through to it on every access rather than keeping copies.
        /// </summary>
        private ProjectPageModel baseModel;
        /// <summary>
        /// Options that choose position-based or key-based matching, enable cell property
        /// comparison and give the result format used by the size check.
        /// </summary>
        private OptionModel option;
        public string PageName {
            get { return this.baseModel.PageName; }
        }

        public bool Selected { get { return this.baseModel.Selected; } }

        public bool MultiSelected { get { return this.baseModel.MultiSelected; } }

        public bool ThreeWay { get { return this.baseModel.ThreeWay; } }

        /// <summary>
        /// The constructor always builds all three file models, but updateDiffData loads file 3 and
        /// makeDiffResult compares it only when ThreeWay is set.
        /// </summary>
        public DiffFileModel ProjectFile1 { get; set; }
        public DiffFileModel ProjectFile2 { get; set; }
        public DiffFileModel ProjectFile3 { get; set; }
        /// <summary>
        /// Null until makeDiffResult runs; then sized refY.Length by refX.Length and filled only
        /// from index 1 in each dimension.
        /// </summary>
        public DiffResult DiffResult { get; set; }

        /// <summary>
        /// One entry per matched row, holding that row's index in each file, where 0 marks a file
        /// without that row; built after refX because row keys leave out unmatched columns.
        /// </summary>
        public RefData[] refY { get; set; }
        /// <summary>
        /// One entry per matched column in the same form as refY; slot 0 is never read by the loops
        /// here and stays null in the position-based branch.
        /// </summary>
        public RefData[] refX { get; set; }

        public bool IsChanged
        {
            get
            {
                // False before Diff has built a result, and also when every compared cell matched.
                return this.DiffResult != null && this.DiffResult.IsChanged;
            }
        }

        /// <summary>
        /// No file data is read here; Diff loads the three file models later.
        /// </summary>
        public DiffPageModel(ProjectPageModel target, OptionModel _option) {
            baseModel = target;
            this.option = _option;
            this.ProjectFile1 = new DiffFileModel(target.ProjectFile1);
            this.ProjectFile2 = new DiffFileModel(target.ProjectFile2);
            this.ProjectFile3 = new DiffFileModel(target.ProjectFile3);
        }

        /// <summary>
        /// asignValue is the caller's share of progress, reported in thirds. For example, 30 adds
        /// 10 after loading, 5 after columns, 5 after rows and 10 at the end. A ValidateException
        /// or ApplicationException leaves DiffResult as it was.
        /// </summary>
        public void Diff(ProgressDiffInfo progInfo, double asignValue) {
            this.updateDiffData();
            progInfo.AddValue(asignValue / 3);

            // Matching needs the loaded cell strings, and makeDiffResult needs both refX and refY,
            // so this order cannot change.
            this.matching(progInfo, asignValue / 3);
            this.makeDiffResult();

            progInfo.AddValue(asignValue / 3);
        }

        /// <summary>
        /// Loads every compared file, records setting mismatches and empty-area errors on the file
        /// models, then throws for the first file that carries an error.
        /// </summary>
        private void updateDiffData() {
            // When any two file names match, the loads run one after another so no file is read by
            // two tasks at once; otherwise each file loads on its own task. ProjectFile3's name
            // takes part in this test even in two-way mode.
            if (ProjectFile1.FileName == ProjectFile2.FileName || ProjectFile2.FileName == ProjectFile3.FileName || ProjectFile3.FileName == ProjectFile1.FileName) {
                ProjectFile1.UpdateDiffData();
                ProjectFile2.UpdateDiffData();
                if (ThreeWay) {
                    ProjectFile3.UpdateDiffData();
                }
            }
            else {
                List<Task> taskList = new List<Task>();
                taskList.Add(Task.Run(() => {
                    ProjectFile1.UpdateDiffData();
                }));
                taskList.Add(Task.Run(() => {
                    ProjectFile2.UpdateDiffData();
                }));
                if (ThreeWay) {
                    taskList.Add(Task.Run(() => {
                        ProjectFile3.UpdateDiffData();
                    }));
                }
                // Blocks until every load has finished; an exception thrown inside a load surfaces
                // here wrapped in an AggregateException.
                Task.WaitAll(taskList.ToArray());
            }

            //共通設定項目チェック
            foreach (var name in new string[] { nameof(ProjectFile1.CheckTitleColumn), nameof(ProjectFile1.CheckTitleRow), nameof(ProjectFile1.CheckIgnoreRange) }) {
                // Each setting is read by reflection from file 1 and compared with Equals against
                // the others. A mismatch is recorded on the other file instead of being thrown.
                // Matching and makeDiffResult depend on this agreement, because they read
                // CheckTitleColumn, CheckTitleRow and CheckIgnoreRange from one file of each pair
                // only.
                var p = ProjectFile1.GetType().GetProperty(name);
                var value = p.GetValue(ProjectFile1, null);
                if (!p.GetValue(ProjectFile2, null).Equals(value)) {
                    ProjectFile2.baseModel.SetErrorChanged(name, Properties.Resources.errDifferentSetArg1, Properties.Resources.ResourceManager.GetPropName(name));
                }
                // File 3 is held to file 1's settings only in three-way mode.
                if (ThreeWay) {
                    if (!p.GetValue(ProjectFile3, null).Equals(value)) {
                        ProjectFile3.baseModel.SetErrorChanged(name, Properties.Resources.errDifferentSetArg1, Properties.Resources.ResourceManager.GetPropName(name));
                    }
                }
            }

            //全シートなしチェック
            if (!ThreeWay) {
                // Only the case where every compared file has no area is reported; a single empty
                // file is not an error here.
                if (ProjectFile1.IsAreaNothing && ProjectFile2.IsAreaNothing) {
                    foreach (var item in new DiffFileModel[] { ProjectFile1, ProjectFile2 }) {
                        item.baseModel.SetErrorChanged("AreaName", Properties.Resources.errAllSheetNothing);
                    }
                }
            }
            else {
                if (ProjectFile1.IsAreaNothing && ProjectFile2.IsAreaNothing && ProjectFile3.IsAreaNothing) {
                    foreach (var item in new DiffFileModel[] { ProjectFile1, ProjectFile2, ProjectFile3 }) {
                        item.baseModel.SetErrorChanged("AreaName", Properties.Resources.errAllSheetNothing);
                    }
                }
            }

            // All checks run before anything is thrown, so each file's errors are recorded; the
            // first file with an error, in the order 1, 2, 3, supplies the exception.
            if (ProjectFile1.baseModel.HasError) {
                throw new ValidateException(ProjectFile1.baseModel.Error);
            }
            if (ProjectFile2.baseModel.HasError) {
                throw new ValidateException(ProjectFile2.baseModel.Error);
            }
            if (ThreeWay && ProjectFile3.baseModel.HasError) {
                throw new ValidateException(ProjectFile3.baseModel.Error);
            }
        }

        /// <summary>
        /// Columns are matched first because matchRow reads refX to find the columns each file
        /// lacks. Null progInfo is tolerated here, unlike in Diff.
        /// </summary>
        private void matching(ProgressDiffInfo progInfo, double asignValue) {
            this.refX = this.matchColumn();
            progInfo?.AddValue(asignValue / 2);
            this.refY = this.matchRow();
            progInfo?.AddValue(asignValue / 2);

            // The output size can be checked only once both match arrays exist, and before any
            // cells are filled.
            this.calcResultSize();
        }

        /// <summary>
        /// Fills DiffResult from refY and refX. Each cell gets its data, a DiffType for files 1 and
        /// 2 and, in three-way mode, a DiffType23 for files 2 and 3.
        /// </summary>
        private void makeDiffResult() {
            bool diffCellProp;
            OptionCellProperty optCellProp;
            using (var sheetLang = option.GetResultSheetLangObject()) {
                optCellProp = option.OptionCellProperty;
                // Property comparison follows the option, but is switched off when file 1 or file
                // 2 is a CSV file; file 3's name is not tested.
                diffCellProp = optCellProp.GetEnabled();
                if (ProjectFile1.FileName.IsCsv() || ProjectFile2.FileName.IsCsv()) {
                    diffCellProp = false;
                }

                // With no matched rows or columns the result is empty. It counts as changed only
                // when exactly one of files 1 and 2 has no area; both empty or both present leave
                // it unchanged.
                if (this.refY == null && this.refX == null) {
                    this.DiffResult = new DiffResult(0, 0);

                    if ((ProjectFile1.IsAreaNothing && !ProjectFile2.IsAreaNothing)
                        || (!ProjectFile1.IsAreaNothing && ProjectFile2.IsAreaNothing)) {
                        this.DiffResult.IsChanged = true;
                    }

                    return;
                }

                // Both loops start at 1, so row 0 and column 0 of the result are never filled
                // here.
                this.DiffResult = new DiffResult(this.refY.Length, this.refX.Length);
                // Each (r, c) pair is handled by a single iteration, so per-cell writes never
                // overlap. The shared IsChanged flag is only ever set to true, so racing writes
                // give the same outcome.
                Parallel.For(1, this.refY.Length, r => {
                    Parallel.For(1, this.refX.Length, c => {
                        this.DiffResult[r, c].Data1 = this.ProjectFile1.GetCellData(this.refY[r].File1, this.refX[c].File1);
                        this.DiffResult[r, c].Data2 = this.ProjectFile2.GetCellData(this.refY[r].File2, this.refX[c].File2);

                        // A cell missing from both files is NoExist_NoExist. Missing only in file
                        // 1 gives NoExist_Add, and missing only in file 2 gives Add_NoExist; each
                        // of these marks the page changed.
                        if (this.DiffResult[r, c].Data1 == null && this.DiffResult[r, c].Data2 == null) {
                            this.DiffResult[r, c].DiffType = DiffCellType.NoExist_NoExist;
                            this.DiffResult.IsChanged = true;
                        }
                        else if (this.DiffResult[r, c].Data1 == null) {
                            this.DiffResult[r, c].DiffType = DiffCellType.NoExist_Add;
                            this.DiffResult.IsChanged = true;
                        }
                        else if (this.DiffResult[r, c].Data2 == null) {
                            this.DiffResult[r, c].DiffType = DiffCellType.Add_NoExist;
                            this.DiffResult.IsChanged = true;
                        }
                        else {
                            // Texts are compared through TargetStringOpt, not through Data1 and
                            // Data2.
                            var str1 = ProjectFile1.TargetStringOpt[this.refY[r].File1, this.refX[c].File1];
                            var str2 = ProjectFile2.TargetStringOpt[this.refY[r].File2, this.refX[c].File2];
                            if (!str1.Equals(str2)) {
                                // A text difference counts unless range ignoring is on and both
                                // positions lie in an ignore range; one side inside and the other
                                // outside still counts. Only file 1's CheckIgnoreRange is read, as
                                // updateDiffData has required the files to agree.
                                if (!ProjectFile1.CheckIgnoreRange || !ProjectFile1.IsIgnoreRange(this.refY[r].File1, this.refX[c].File1) || !ProjectFile2.IsIgnoreRange(this.refY[r].File2, this.refX[c].File2)) {
                                    this.DiffResult[r, c].DiffType = DiffCellType.Change_Change;
                                    this.DiffResult.IsChanged = true;
                                }
                            }

                            // The same ignore rule guards the property comparison. Diff receives
                            // the DiffType set so far, and any returned comment turns the cell
                            // into Change_Change and is added to its Comments.
                            if (diffCellProp) {
                                if (!ProjectFile1.CheckIgnoreRange || !ProjectFile1.IsIgnoreRange(this.refY[r].File1, this.refX[c].File1) || !ProjectFile2.IsIgnoreRange(this.refY[r].File2, this.refX[c].File2)) {
                                    var cp1 = ProjectFile1.TargetProperty[this.refY[r].File1, this.refX[c].File1];
                                    var cp2 = ProjectFile2.TargetProperty[this.refY[r].File2, this.refX[c].File2];
                                    var comments = optCellProp.Diff(cp1, cp2, this.DiffResult[r, c].DiffType);
                                    if (comments.Any()) {
                                        this.DiffResult[r, c].DiffType = DiffCellType.Change_Change;
                                        this.DiffResult[r, c].Comments.AddRange(comments);
                                        this.DiffResult.IsChanged = true;
                                    }
                                }
                            }
                        }

                        // In the file 2 and file 3 comparison, file 2 takes the place of "File1"
                        // and file 3 the place of "File2". For example, Add_NoExist in DiffType23
                        // means the cell is missing in file 3.
                        if (ThreeWay) {
                            // File 3's data is kept beside files 1 and 2 so that the same cell
                            // holds all three values.
                            this.DiffResult[r, c].Data3 = ProjectFile3.GetCellData(this.refY[r].File3, this.refX[c].File3);

                            // Same scheme as above, shifted to files 2 and 3 and written to
                            // DiffType23 so the file 1 and 2 result is kept.
                            if (this.DiffResult[r, c].Data2 == null && this.DiffResult[r, c].Data3 == null) {
                                this.DiffResult[r, c].DiffType23 = DiffCellType.NoExist_NoExist;
                                this.DiffResult.IsChanged = true;
                            }
                            else if (this.DiffResult[r, c].Data2 == null) {
                                this.DiffResult[r, c].DiffType23 = DiffCellType.NoExist_Add;
                                this.DiffResult.IsChanged = true;
                            }
                            else if (this.DiffResult[r, c].Data3 == null) {
                                this.DiffResult[r, c].DiffType23 = DiffCellType.Add_NoExist;
                                this.DiffResult.IsChanged = true;
                            }
                            else {
                                // Text comparison for files 2 and 3; here
                                // ProjectFile2.CheckIgnoreRange decides whether ignore ranges
                                // apply.
                                var str2 = ProjectFile2.TargetStringOpt[this.refY[r].File2, this.refX[c].File2];
                                var str3 = ProjectFile3.TargetStringOpt[this.refY[r].File3, this.refX[c].File3];
                                if (!str2.Equals(str3)) {
                                    if (!ProjectFile2.CheckIgnoreRange || !ProjectFile2.IsIgnoreRange(this.refY[r].File2, this.refX[c].File2) || !ProjectFile3.IsIgnoreRange(this.refY[r].File3, this.refX[c].File3)) {
                                        this.DiffResult[r, c].DiffType23 = DiffCellType.Change_Change;
                                        this.DiffResult.IsChanged = true;
                                    }
                                }

                                if (diffCellProp) {
                                    if (!ProjectFile2.CheckIgnoreRange || !ProjectFile2.IsIgnoreRange(this.refY[r].File2, this.refX[c].File2) || !ProjectFile3.IsIgnoreRange(this.refY[r].File3, this.refX[c].File3)) {
                                        var cp2 = ProjectFile2.TargetProperty[this.refY[r].File2, this.refX[c].File2];
                                        var cp3 = ProjectFile3.TargetProperty[this.refY[r].File3, this.refX[c].File3];
                                        var comments = optCellProp.Diff(cp2, cp3, this.DiffResult[r, c].DiffType23);
                                        if (comments.Any()) {
                                            this.DiffResult[r, c].DiffType23 = DiffCellType.Change_Change;
                                            // Comments from both comparisons go into the same
                                            // Comments list of the cell.
                                            this.DiffResult[r, c].Comments.AddRange(comments);
                                            this.DiffResult.IsChanged = true;
                                        }
                                    }
                                }
                            }
                        }
                    });
                });
            }
        }


        /// <summary>
        /// Throws before any result is built when the computed output size exceeds the limits of
        /// the chosen format.
        /// </summary>
        private void calcResultSize() {
            if (this.refY == null && this.refX == null) {
                return;
            };

            // Example: two-way with refY of 101 entries gives 100 * 2 + 12 = 212, and three-way
            // gives 100 * 3 + 16 = 316. rowLen comes from refX, so 21 entries give 21.
            var columnLen = this.ThreeWay ? (this.refY.Length - 1) * 3 + 16 : (this.refY.Length - 1) * 2 + 12;
            var rowLen = this.refX.Length - 1 + 1;

            var format = this.option.GetResultFormat();
            // Formats other than xls and xlsm are not size-checked.
            switch (format) {
                // For xls a refX of 300 entries gives rowLen 300, above 256, and throws; the same
                // size passes the xlsm limits below.
                case ResultFormat.xls:
                    if (rowLen > 256 || columnLen > 65536) {
                        // The message receives the format's display name and both computed sizes.
                        throw new ApplicationException(string.Format(Properties.Resources.ERR_tooBig, EnumUtil.ToString(format), rowLen, columnLen));
                    }
                    break;
                case ResultFormat.xlsm:
                    if (rowLen > 16384 || columnLen > 1048576) {
                        throw new ApplicationException(string.Format(Properties.Resources.ERR_tooBig, EnumUtil.ToString(format), rowLen, columnLen));
                    }
                    break;
            }
        }

        /// <summary>
        /// Builds refY either by row position or by matching row keys, as chosen by the
        /// IgnoreAddMoveRow option.
        /// </summary>
        private RefData[] matchRow() {
            //行追加・移動無視が有効なら
            if (option.IgnoreAddMoveRow) {
                //行数多いほうに揃えて第一列固定で合わせる
                var file1Len = ProjectFile1.TargetStringOpt == null ? 0 : ProjectFile1.TargetStringOpt.GetLength(0) - 1;
                var file2Len = ProjectFile2.TargetStringOpt == null ? 0 : ProjectFile2.TargetStringOpt.GetLength(0) - 1;
                var file3Len = ProjectFile3.TargetStringOpt == null ? 0 : ProjectFile3.TargetStringOpt.GetLength(0) - 1;
                // Lengths leave out slot 0 of the first dimension, and a file with no strings
                // counts as 0 rows. Example: 5 rows in file 1 and 3 in file 2 give maxRecordLen 5
                // and a result of 6 entries, and rows 4 and 5 get File2 = 0.
                var maxRecordLen = new[] { file1Len, file2Len, file3Len }.Max();
                var result = new RefData[maxRecordLen + 1];
                // Row i of each file is paired with row i of the others; slot 0 is left null.
                for (int i = 1; i < result.GetLength(0); i++) {
                    result[i] = new RefData() {
                        File1 = (file1Len >= i) ? i : 0,
                        File2 = (file2Len >= i) ? i : 0,
                        File3 = (file3Len >= i) ? i : 0,
                    };
                }
                return result;
            }

            //３つのファイル同時で行マッチング
            if (!ThreeWay) {
                // Columns of one file with no counterpart in the other are gathered on background
                // tasks. Leaving them out of row keys stops an added or removed column from making
                // every row differ. Each Result call inside the key delegates waits for its task.
                var ignoreColumns1Task = Task.Run(() => {
                    return refX.Skip(1).Where(a => a.File2 == 0).Select(a => a.File1).ToArray();
                });
                var ignoreColumns2Task = Task.Run(() => {
                    return refX.Skip(1).Where(a => a.File1 == 0).Select(a => a.File2).ToArray();
                });

                // The choice between title-key matching and whole-line matching follows file 1's
                // CheckTitleColumn, which updateDiffData has required the other files to share.
                if (ProjectFile1.CheckTitleColumn) {
                    return LogicMatching.MatchingTitle(
                        () => ProjectFile1.GetTitleColumnKeys(),
                        () => ProjectFile2.GetTitleColumnKeys(),
                        //キー作る際は比較無効列を無視する
                        (a) => ProjectFile1.GetRowLine(a, ",", ignoreColumns1Task.Result),
                        (a) => ProjectFile2.GetRowLine(a, ",", ignoreColumns2Task.Result)
                    );
                }
                else {
                    return LogicMatching.Matching(
                        //キー作る際は比較無効列を無視する
                        () => ProjectFile1.GetRowLinesAll(",", ignoreColumns1Task.Result),
                        () => ProjectFile2.GetRowLinesAll(",", ignoreColumns2Task.Result)
                    );
                }
            }
            else {
                // Each pair of files gets its own exclusion lists, because a column can exist in
                // two files but not in the third. Example: a column in files 1 and 2 but not 3 is
                // left out of the 1-3 and 2-3 keys but kept in the 1-2 keys.
                var ignoreColumns12_1Task = Task.Run(() => {
                    return refX.Skip(1).Where(a => a.File2 == 0).Select(a => a.File1).ToArray();
                });
                var ignoreColumns12_2Task = Task.Run(() => {
                    return refX.Skip(1).Where(a => a.File1 == 0).Select(a => a.File2).ToArray();
                });
                var ignoreColumns13_1Task = Task.Run(() => {
                    return refX.Skip(1).Where(a => a.File3 == 0).Select(a => a.File1).ToArray();
                });
                var ignoreColumns13_3Task = Task.Run(() => {
                    return refX.Skip(1).Where(a => a.File1 == 0).Select(a => a.File3).ToArray();
                });
                var ignoreColumns23_2Task = Task.Run(() => {
                    return refX.Skip(1).Where(a => a.File3 == 0).Select(a => a.File2).ToArray();
                });
                var ignoreColumns23_3Task = Task.Run(() => {
                    return refX.Skip(1).Where(a => a.File2 == 0).Select(a => a.File3).ToArray();
                });


                if (ProjectFile1.CheckTitleColumn) {
                    // The key builders are passed in pairs, for files 1 and 2, then 1 and 3, then
                    // 2 and 3, each using that pair's exclusion lists.
                    return LogicMatching3.MatchingTitle(
                        () => ProjectFile1.GetTitleColumnKeys(),
                        () => ProjectFile2.GetTitleColumnKeys(),
                        () => ProjectFile3.GetTitleColumnKeys(),
                        //キー作る際は比較無効列を無視する
                        (a) => ProjectFile1.GetRowLine(a, ",", ignoreColumns12_1Task.Result),
                        (a) => ProjectFile2.GetRowLine(a, ",", ignoreColumns12_2Task.Result),
                        (a) => ProjectFile1.GetRowLine(a, ",", ignoreColumns13_1Task.Result),
                        (a) => ProjectFile3.GetRowLine(a, ",", ignoreColumns13_3Task.Result),
                        (a) => ProjectFile2.GetRowLine(a, ",", ignoreColumns23_2Task.Result),
                        (a) => ProjectFile3.GetRowLine(a, ",", ignoreColumns23_3Task.Result)
                    );
                }
                else {
                    // Whole-line keys follow the same pair order as the title branch above.
                    return LogicMatching3.Matching(
                        //キー作る際は比較無効列を無視する
                        () => ProjectFile1.GetRowLinesAll(",", ignoreColumns12_1Task.Result),
                        () => ProjectFile2.GetRowLinesAll(",", ignoreColumns12_2Task.Result),
                        () => ProjectFile1.GetRowLinesAll(",", ignoreColumns13_1Task.Result),
                        () => ProjectFile3.GetRowLinesAll(",", ignoreColumns13_3Task.Result),
                        () => ProjectFile2.GetRowLinesAll(",", ignoreColumns23_2Task.Result),
                        () => ProjectFile3.GetRowLinesAll(",", ignoreColumns23_3Task.Result)
                    );
                }
            }
        }

        /// <summary>
        /// Builds refX either by column position or by matching column keys, as chosen by the
        /// IgnoreAddMoveColumn option.
        /// </summary>
        private RefData[] matchColumn() {
            //列追加・移動無視が有効なら
            if (option.IgnoreAddMoveColumn) {
                //列数多いほうに揃えて行固定で合わせる
                var file1Len = ProjectFile1.TargetStringOpt == null ? 0 : ProjectFile1.TargetStringOpt.GetLength(1) - 1;
                var file2Len = ProjectFile2.TargetStringOpt == null ? 0 : ProjectFile2.TargetStringOpt.GetLength(1) - 1;
                var file3Len = ProjectFile3.TargetStringOpt == null ? 0 : ProjectFile3.TargetStringOpt.GetLength(1) - 1;
                // Column counts come from the second dimension, again leaving out slot 0. Example:
                // 4 and 7 columns give a result of 8 entries, and columns 5 to 7 get File1 = 0.
                var maxRecordLen = new[] { file1Len, file2Len, file3Len }.Max();
                var result = new RefData[maxRecordLen + 1];
                for (int i = 1; i < result.GetLength(0); i++) {
                    result[i] = new RefData() {
                        File1 = (file1Len >= i) ? i : 0,
                        File2 = (file2Len >= i) ? i : 0,
                        File3 = (file3Len >= i) ? i : 0,
                    };
                }
                return result;
            }

            //３つのファイル同時で列マッチング
            if (!ThreeWay) {
                // Column keys are built with no exclusion list, because rows have not been matched
                // yet when this runs.
                if (ProjectFile1.CheckTitleRow) {
                    return LogicMatching.MatchingTitle(
                        () => ProjectFile1.GetTitleRowKeys(),
                        () => ProjectFile2.GetTitleRowKeys(),
                        (a) => ProjectFile1.GetColumnLine(a, "", null),
                        (a) => ProjectFile2.GetColumnLine(a, "", null)
                    );
                }
                else {
                    return LogicMatching.Matching(
                        () => ProjectFile1.GetColumnLineAll(",", null),
                        () => ProjectFile2.GetColumnLineAll(",", null)
                    );
                }
            }
            else {
                if (ProjectFile1.CheckTitleRow) {
                    // Title-row keys come from all three files, and the column line builders
                    // follow the pair order used in matchRow.
                    return LogicMatching3.MatchingTitle(
                        () => ProjectFile1.GetTitleRowKeys(),
                        () => ProjectFile2.GetTitleRowKeys(),
                        () => ProjectFile3.GetTitleRowKeys(),
                        (a) => ProjectFile1.GetColumnLine(a, "", null),
                        (a) => ProjectFile2.GetColumnLine(a, "", null),
                        (a) => ProjectFile1.GetColumnLine(a, "", null),
                        (a) => ProjectFile3.GetColumnLine(a, "", null),
                        (a) => ProjectFile2.GetColumnLine(a, "", null),
                        (a) => ProjectFile3.GetColumnLine(a, "", null)
                    );
                }
                else {
                    return LogicMatching3.Matching(
                        () => ProjectFile1.GetColumnLineAll("", null),
                        () => ProjectFile2.GetColumnLineAll("", null),
                        () => ProjectFile1.GetColumnLineAll("", null),
                        () => ProjectFile3.GetColumnLineAll("", null),
                        () => ProjectFile2.GetColumnLineAll("", null),
                        () => ProjectFile3.GetColumnLineAll("", null)
                    );
                }
            }
        }


        /// <summary>
        /// Disposes the three file models and the result, and drops the option and page references
        /// without disposing them. Each member is nulled after use, so a second call only reassigns
        /// nulls.
        /// </summary>
        public void Dispose() {
            ProjectFile1?.Dispose();
            ProjectFile1 = null;
            ProjectFile2?.Dispose();
            ProjectFile2 = null;
            ProjectFile3?.Dispose();
            ProjectFile3 = null;
            this.option = null;
            baseModel = null;

            refY = null;
            refX = null;
            this.DiffResult?.Dispose();
            this.DiffResult = null;
        }
    }
}
