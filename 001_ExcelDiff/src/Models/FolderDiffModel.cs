/*
 * Builds the list of file pairs for comparing two folders. ReadAsync lists both folders in
 * parallel on the thread pool and merges the two listings by each file's path relative to its
 * folder. It then fills FileDiffList with one FileDiffModel per path, passing null for the side
 * that lacks the file. Read does the same work synchronously and reports no progress. Both use
 * getDicRelAbs, which applies the semicolon-separated filter, optionally recurses into subfolders
 * and optionally skips hidden files, while folder names and options are read live from the
 * OpenModel given to the constructor.
 */
using System;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using ExcelDiff.Extentions;

namespace ExcelDiff.Models {

    /// <summary>
    /// Folder Diff のデータモデル
    /// </summary>
    public class FolderDiffModel {

        /// <summary>
        /// Model プロパティ
        /// </summary>
        public OpenModel Model {
            // Set only by the constructor. The target names, filter and option properties below
            // read straight through to it on each access, so later edits to the same OpenModel are
            // seen by ReadAsync.
            get;
            private set;
        }
        /// <summary>
        /// TargetName1 プロパティ
        /// </summary>
        public string TargetName1 {
            get { return Model.TargetName1; }
        }
        /// <summary>
        /// TargetName2 プロパティ
        /// </summary>
        public string TargetName2 {
            get { return Model.TargetName2; }
        }
        /// <summary>
        /// Filter プロパティ
        /// </summary>
        public string Filter {
            get { return Model.Filter; }
        }
        /// <summary>
        /// IncludeSubFolders プロパティ
        /// </summary>
        public bool IncludeSubFolders {
            get { return Model.IncludeSubFolders; }
        }
        /// <summary>
        /// SkipHiddenFiles プロパティ
        /// </summary>
        public bool SkipHiddenFiles {
            get { return Model.SkipHiddenFiles; }
        }
        /// <summary>
        /// IsExecuting プロパティ
        /// </summary>
        public bool IsExecuting {
            // True while the background body of ReadAsync runs. It is reset in that body's finally
            // block, so it also returns to false after a failed read.
            get;
            set;
        }

        /// <summary>
        /// ファイルの比較リスト
        /// </summary>
        public ObservableCollection<FileDiffModel> FileDiffList {
            get;
            private set;
        } = new ObservableCollection<FileDiffModel>();

        /// <summary>
        /// 指定したデータモデルからフォルダ構造のインスタンスを生成
        /// </summary>
        /// <param name="model">データモデル</param>
        public FolderDiffModel(OpenModel model) {
            Model = model;
        }

        /// <summary>
        /// Rebuilds FileDiffList with one entry per relative path found in either folder. Progress
        /// adds up to 100 in total: 25 when each listing finishes, and the remaining 50 spread
        /// evenly over the entries.
        /// </summary>
        public async Task ReadAsync(ProgressInfo progInfo) {
            await Task.Run(() =>
            {
                bool err = false;
                IsExecuting = true;
                try {
                    var files1Task = Task.Factory.StartNew(() => getDicRelAbs(TargetName1, Filter, IncludeSubFolders, SkipHiddenFiles))
                        .ContinueWith((t) => {
                            progInfo.Value += 25.0;
                            progInfo.Message = "Listing of " + TargetName1;
                            return t.Result;
                        });
                    var files2Task = Task.Factory.StartNew(() => getDicRelAbs(TargetName2, Filter, IncludeSubFolders, SkipHiddenFiles))
                        .ContinueWith((t) => {
                            progInfo.Value += 25.0;
                            progInfo.Message = "Listing of " + TargetName2;
                            return t.Result;
                        });

                    // Both listings must finish before their keys can be merged. An exception in
                    // either listing surfaces here wrapped in an AggregateException and goes to
                    // the catch block.
                    Task.WaitAll(new Task[] { files1Task, files2Task });

                    // Keys are relative paths, so a file present in both folders yields a single
                    // entry. A file present on only one side gets null for the other side's path.
                    var union = files1Task.Result.Keys.Union(files2Task.Result.Keys).Distinct();
                    FileDiffList.Clear();
                    foreach (var item in union) {
                        progInfo.Message = Properties.Resources.msgReadFile;
                        // The first argument is the base folder of whichever side has the file,
                        // and the first folder is used when both sides have it.
                        FileDiffList.Add(new FileDiffModel(files1Task.Result.ContainsKey(item) ? TargetName1.Trim() : TargetName2.Trim(), files1Task.Result.ContainsKey(item) ? files1Task.Result[item] : null, files2Task.Result.ContainsKey(item) ? files2Task.Result[item] : null));
                        // Example: with 4 merged paths, each entry adds 12.5. An empty union skips
                        // the loop, so no division happens and progress stops at 50.
                        progInfo.Value += 50.0 / union.Count();
                    }
                } catch (Exception ex) {
                    err = true;
                    throw ex;
                } finally {
                    // Runs on success and on failure alike. EndAction receives true only when an
                    // exception was caught, and that exception is still rethrown so the awaiting
                    // caller sees it.
                    progInfo.EndAction.Report(err);
                    IsExecuting = false;
                }
            });
        }

        /// <summary>
        /// フォルダから内容を読取る
        /// </summary>
        /// <param name="model">読込むパス情報</param>
        public void Read(OpenModel model) {
            // Lists the two folders one after the other using the passed model's settings, then
            // appends entries to FileDiffList without clearing it first.
            var files1 = getDicRelAbs(model.TargetName1, model.Filter, model.IncludeSubFolders, model.SkipHiddenFiles);
            var files2 = getDicRelAbs(model.TargetName2, model.Filter, model.IncludeSubFolders, model.SkipHiddenFiles);

            var union = files1.Keys.Union(files2.Keys).Distinct();
            foreach (var item in union) {
                FileDiffList.Add(new FileDiffModel(files1.ContainsKey(item) ? TargetName1 : TargetName2, files1.ContainsKey(item) ? files1[item] : null, files2.ContainsKey(item) ? files2[item] : null));
            }

        }

        /// <summary>
        /// ファイル名をキー値にしたファイルフルパスのディクショナリを返します。
        /// </summary>
        /// <param name="folderName">対象フォルダパス</param>
        /// <param name="extention">拡張子検索パターン 例：*.xls?,*.xlsx;*.xlsm;*.csv;*.pid</param>
        /// <param name="subFolder">サブフォルダも検索するか？</param>
        /// <param name="skipHidden">隠しファイルを除外するか？</param>
        /// <returns>相対パスをキー、フルパスを値にしたディクショナリ</returns>
        private System.Collections.Generic.Dictionary<string, string> getDicRelAbs(string folderName, string extention, bool subFolder, bool skipHidden) {
            var ret = new System.Collections.Generic.Dictionary<string, string>();
            string[] files = null;
            // The filter holds ';'-separated patterns, each trimmed before use; for example
            // "*.xlsx; *.csv" runs two separate searches.
            foreach (var item in extention.Split(';').Select((a) => a.Trim())) {
                var found = System.IO.Directory.GetFiles(folderName, item, subFolder?SearchOption.AllDirectories:SearchOption.TopDirectoryOnly);
                if (files == null) {
                    files = found;
                } else {
                    // Union drops paths matched by more than one pattern, such as a .xlsx file hit
                    // by both "*.xlsx" and "*.x*".
                    files = files.Union(found).ToArray();
                }
            }

            // Hidden files are dropped only when skipHidden is set. Every other file is keyed by
            // its path relative to folderName, with its full path as the value.
            foreach (var item in files) {
                var fi = new FileInfo(item);
                if (skipHidden && fi.IsHidden()) {
                    continue;
                }
                // Dictionary.Add throws if two files produce the same relative key.
                ret.Add(fi.GetRelativePath(folderName), item);
            }

            return ret;
        }
     }
}
