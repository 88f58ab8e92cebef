/*
 * Keeps a comparison project: a list of pages, where each page compares the same sheet across up
 * to three workbook or CSV files, plus a New, Saved or Updated status that DisplayName shows.
 * ReadAsync turns file paths into pages by matching sheets by name or by position, and DiffAsync
 * diffs the chosen pages one after another and passes each to a ResultManager that collects the
 * output. Read and Write persist the project with XmlSerializer, and setting FileName updates
 * ProjectName and every page's root path. Page PropertyChanged handlers move a saved project to
 * Updated, and IsExecuting is true while either async operation runs.
 */
using ExcelDiff.Models.Project.Old;
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.IO;
using System.Reflection;
using System.Xml.Serialization;
using System.Threading.Tasks;
using log4net;

namespace ExcelDiff.Models
{
    [Serializable]
    public class ProjectModel : Base.PropertyChangedBase
    {
        private string projectName = "New Project1";

        public string ProjectName
        {
            get { return this.projectName; }
            set
            {
                // Ordinal comparison skips notifications when the name is unchanged; DisplayName
                // is raised too because it is built from ProjectName.
                if (string.Equals(this.projectName, value, StringComparison.Ordinal)) return;

                this.projectName = value;
                this.OnPropertyChanged("DisplayName");
                this.OnPropertyChanged("ProjectName");
            }
        }

        private ObservableCollection<ProjectPageModel> pages = new ObservableCollection<ProjectPageModel>();

        public ObservableCollection<ProjectPageModel> Pages
        {
            get { return this.pages; }
            set
            {
                // Replacing the collection does not attach the page handler to the new pages.
                if (object.Equals(Pages, value)) return;

                this.pages = value;
                this.OnPropertyChanged("Pages");
            }
        }
        
        private string fileName;
        [XmlIgnore]
        public string FileName
        {
            get { return this.fileName; }
            set
            {
                if (string.Equals(this.fileName, value, StringComparison.Ordinal)) return;

                this.fileName = value;
                this.OnPropertyChanged("FileName");

                //  ファイル名からプロジェクト名を設定する
                this.ProjectName = Path.GetFileName(this.fileName);
                this.setRootPath(Path.GetDirectoryName(this.fileName));

            }
        }
        private FileStatus status = FileStatus.New;
        [XmlIgnore]
        public FileStatus Status
        {
            get { return this.status; }
            set
            {
                if (this.status == value) return;

                this.status = value;
                this.OnPropertyChanged("DisplayName");
                this.OnPropertyChanged("Status");
            }
        }
        private bool isExecuting;
        [XmlIgnore]
        public bool IsExecuting
        {
            get { return this.isExecuting; }
            set
            {
                if (this.isExecuting == value) return;

                this.isExecuting = value;
                this.OnPropertyChanged("IsExecuting");
            }
        }

        private string resultFileName = "";
        [XmlIgnore]
        public string ResultFileName
        {
            get { return this.resultFileName; }
            set
            {
                if (string.Equals(this.resultFileName, value, StringComparison.Ordinal)) return;

                this.resultFileName = value;
                this.OnPropertyChanged("ResultFileName");
            }
        }

        private bool resultFileOpenOption = true;
        [XmlIgnore]
        public bool ResultFileOpenOption
        {
            get { return this.resultFileOpenOption; }
            set
            {
                if (this.resultFileOpenOption == value) return;

                this.resultFileOpenOption = value;
                this.OnPropertyChanged("ResultFileOpenOption");
            }
        }

        [XmlIgnore]
        public string DisplayName
        {
            get
            {
                // For a project named "proj", New gives "proj" plus a space and the title_new
                // resource, and Saved gives plain "proj". Any other status value throws.
                switch (this.Status)
                {
                    case FileStatus.New:
                        return this.ProjectName + " " + Properties.Resources.title_new;
                    case FileStatus.Saved:
                        return this.ProjectName;
                    case FileStatus.Updated:
                        return this.ProjectName + " " + Properties.Resources.title_updated;
                    default:
                        throw new ApplicationException();
                }
            }
        }

        public void AddPageModel(ProjectPageModel pageModel, int index = 0)
        {
            // An index of 0 appends to the end rather than inserting at the front, so a page can
            // never be inserted at position 0 through this method.
            if (index == 0)
            {
                this.Pages.Add(pageModel);
            }
            else
            {
                this.Pages.Insert(index, pageModel);
            }
            // Every page added here gets a handler, and RemovePageModel detaches it. Read gives
            // one to each deserialized page; a page placed in the collection directly gets none,
            // so its edits do not change Status.
            pageModel.PropertyChanged += ProjectPageModel_PropertyChanged;
        }
        public void RemovePageModel(int index)
        {

            // The handler is detached before removal so the removed page cannot keep changing this
            // project's Status.
            this.Pages[index].PropertyChanged -= ProjectPageModel_PropertyChanged;
            this.Pages.RemoveAt(index);
        }

        private void ProjectPageModel_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Only changes to properties without XmlIgnore, which are persisted, count as edits. A
            // New project stays New, and Saved moves to Updated.
            if (!sender.GetType().GetProperty(e.PropertyName).GetCustomAttributes(typeof(XmlIgnoreAttribute)).Any())
            {
                if (this.Status == FileStatus.New) return;
                this.Status = FileStatus.Updated;
            }
        }

        private void setRootPath(string rootPath)
        {
            // ToList copies the pages so that SetRootPath runs on a snapshot of the collection.
            this.Pages.ToList().ForEach(a => a.SetRootPath(rootPath));
        }

        public async Task ReadAsync(string[] fileNames, ProgressInfo progInfo)
        {
            await Task.Run(() =>
            {
                var cancel = false;
                this.IsExecuting = true;
                try
                {
                    var option = OptionListModel.GetInstance().CurrentItem;
                    // The first path's file name without extension names the project, unlike the
                    // FileName setter, which keeps the extension.
                    this.ProjectName = Path.GetFileNameWithoutExtension(fileNames[0]);

                    //    拡張子チェック
                    var excel = ExcelManager.GetInstance();
                    var excelFiles = fileNames.Select((v, i) => new { v, i });
                    foreach (var f in excelFiles)
                    {
                        // An existing file that is neither CSV nor Excel is converted by
                        // createExcel, and the returned path replaces the caller's array entry, so
                        // every later read uses the converted file.
                        if (File.Exists(f.v) && (!f.v.IsCsv() && !f.v.IsExcel()))
                        {
                            fileNames[f.i] = excel.createExcel(f.v);
                        }
                    }

                    // One slot per file; fileNames is indexed into these three slots, and a path
                    // that does not exist gets an empty sheet list rather than being left null.
                    var sheetNames = new string[3][];
                    var allSheetNames = new string[] { };

                    MyStopwatch.Measure("シートの読み込み処理", () =>
                    {
                        progInfo.Message = Properties.Resources.msgReadFile;
                        progInfo.Value = -1;

                        var files = fileNames.Select((v, i) => new { v, i });
                        Parallel.ForEach(files, f =>
                        {
                            if (File.Exists(f.v))
                            {
                                sheetNames[f.i] = excel.GetWorksheetNames(f.v, true);
                            }
                            else
                            {
                                sheetNames[f.i] = new string[] { };
                            }
                            // The lock serializes the read-modify-write of allSheetNames, which
                            // the parallel bodies would otherwise overwrite.
                            lock (sheetNames)
                            {
                                allSheetNames = allSheetNames.Union(sheetNames[f.i]).Distinct().ToArray();
                            }
                        });
                        // The order of the union depends on which file finished first, so page
                        // order in Name mode can vary between runs.
                        allSheetNames = allSheetNames.Distinct().ToArray();
                        progInfo.Value = 0;
                    }, true);

                    MyStopwatch.Measure("ページへの読み込み", () =>
                    {
                        //  存在するファイル枚数を求める
                        var threeWayFlag = fileNames.Where(a => !string.IsNullOrEmpty(a)).Count() == 3;
                        if (option.SheetDetectWay == SheetDetectWay.Name)
                        {
                            // When every file that has sheets has exactly one, those sheets are
                            // paired whatever their names. For example, a file with "Sheet1" and a
                            // file with "Data" give one page named "Sheet1".
                            if (sheetNames.Where(a => a.Any()).All(a => a.Count() == 1))
                            {
                                progInfo.Message = string.Format(Properties.Resources.msgReadPage, sheetNames[0][0]);
                                var pageModel = new ProjectPageModel { PageName = sheetNames[0][0], ThreeWay = threeWayFlag};
                                var files = pageModel.GetProjectPageFiles().Select((v, i) => new { v, i });

                                foreach (var f in files)
                                {
                                    f.v.Read(fileNames[f.i], sheetNames[f.i][0]);
                                }
                                progInfo.Value += 100;
                                this.AddPageModel(pageModel);
                            }
                            else
                            {

                                foreach (var sheetName in allSheetNames)
                                {
                                    progInfo.Message = string.Format(Properties.Resources.msgReadPage, sheetName);
                                    var pageModel = new ProjectPageModel { PageName = sheetName, ThreeWay = threeWayFlag};

                                    var files = pageModel.GetProjectPageFiles().Select((v, i) => new { v, i });
                                    foreach (var f in files)
                                    {
                                        // A file that lacks this sheet name reads the
                                        // cNothingAreaName placeholder, so the page still has an
                                        // entry for each file.
                                        f.v.Read(fileNames[f.i], (sheetNames[f.i].Contains(sheetName) ? sheetName : ProjectFileModel.cNothingAreaName));
                                    }
                                    // Each page adds an equal share, so four distinct sheet names
                                    // advance progress by 25 per page.
                                    progInfo.Value += 100d / allSheetNames.Count();
                                    this.AddPageModel(pageModel);
                                }
                            }
                        }
                        else if (option.SheetDetectWay == SheetDetectWay.Index)
                        {
                            // Index mode makes as many pages as the longest sheet list. With two
                            // sheets in one file and three in another, the third page reads the
                            // placeholder for the shorter file.
                            for (int i = 0; i < sheetNames.Select(a => a.Length).Max(); i++)
                            {
                                progInfo.Message = string.Format(Properties.Resources.msgReadPage, i + 1);
                                var pageModel = new ProjectPageModel { PageName = "", ThreeWay = threeWayFlag };

                                var files = pageModel.GetProjectPageFiles().Select((v, index) => new { v, index});
                                foreach (var f in files)
                                {
                                    var pagename = sheetNames[f.index].Length > i ? sheetNames[f.index][i] : ProjectFileModel.cNothingAreaName;
                                    // The page takes its name from the first file that actually
                                    // has a sheet at this position.
                                    if (string.IsNullOrEmpty(pageModel.PageName) && pagename != ProjectFileModel.cNothingAreaName)
                                    {
                                        pageModel.PageName = pagename;
                                    }

                                    f.v.Read(fileNames[f.index], pagename);
                                }

                                progInfo.Value += 100d / allSheetNames.Count();
                                this.AddPageModel(pageModel);
                            }
                        }
                    }, true);
                
                }
                catch (Exception ex)
                {
                    // cancel is reported as true only when reading failed; the finally block
                    // always reports it and clears IsExecuting, even when the exception
                    // propagates.
                    cancel = true;
                    throw ex;
                }
                finally
                {
                    progInfo.EndAction.Report(cancel);
                    this.IsExecuting = false;
                }
            });

        }

        public async Task DiffAsync(bool selectedPageFlag, ProgressDiffInfo progInfo)
        {
            await Task.Run(() =>
            {
                MyStopwatch.Measure($"Diff({ProjectName})", () =>
                {
                    var logger = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);
                    this.IsExecuting = true;
                    try
                    {
                        var option = OptionListModel.GetInstance().CurrentItem;

                        // With selectedPageFlag false every page is diffed; otherwise only pages
                        // marked Selected or MultiSelected are diffed.
                        var projPages = Pages.Where(a => !selectedPageFlag || a.Selected || a.MultiSelected).ToArray();

                        // Every file of every chosen page is validated first. Any error returns
                        // before a result manager is created, and the outer finally still clears
                        // IsExecuting.
                        projPages.ToList().ForEach(a => a.GetProjectPageFiles().ToList().ForEach(b => b.Validate()));
                        if (projPages.Any(a => a.HasError)) return;

                        // The result base name comes from the first chosen page's first file, so
                        // at least one page must pass the filter or First throws.
                        var baseName = Path.GetFileNameWithoutExtension(projPages.First().ProjectFile1.GetFileNameAbs());
                        // This is null when no chosen page is Selected, and it is passed to Save.
                        var selectedPageName = projPages.Where(a => a.Selected).FirstOrDefault()?.PageName;

                        //  結果の出力先確保
                        var resultTask = Task.Run(() => new ResultManager(option, baseName, ResultFileName));

                        // A nonzero total supplied by the caller is kept; otherwise the total is
                        // the number of chosen pages.
                        if (progInfo.PageTotalCount == 0) progInfo.PageTotalCount = projPages.Count();
                        progInfo.StartAction.Report(progInfo);


                        try
                        {
                            //  処理を実行
                            var tasks = new List<Task>();
                            var diffPageArray = projPages.Select(a => new DiffPageModel(a, option)).ToArray();

                            for (int i = 0; i < projPages.Count(); i++)
                            {
                                progInfo.PageCount++;
                                progInfo.PageName = projPages[i].PageName;
                                progInfo.ChangePage();
                                progInfo.AddValue(5);
                                try
                                {
                                    diffPageArray[i].Diff(progInfo, 15);
                                }
                                catch (Exception ex)
                                {
                                    if (ex.InnerException != null)  logger.Error(ex.InnerException.ToString());
                                    logger.Error(ex.ToString());
                                    // The failing page is marked Selected and the exception is
                                    // rethrown, which ends the loop; the finally block below still
                                    // saves or disposes the results gathered so far.
                                    projPages[i].Selected = true;
                                    throw ex;
                                }

                                resultTask.Result.SetResult(diffPageArray[i], progInfo, 80);

                                // The finished page is disposed and its slot cleared, then a
                                // collection is forced so its data can be reclaimed before the
                                // next page is diffed.
                                diffPageArray[i].Dispose();
                                diffPageArray[i] = null;
                                System.GC.Collect();


                                progInfo.AddValue(100 - progInfo.PageValue);
                            }

                            Task.WaitAll(tasks.ToArray());
                        }
                        catch (Exception ex)
                        {
                            throw ex;
                        }
                        finally
                        {
                            //  結果ファイル書き込み
                            if (resultTask.Result.FlagShow)
                            {
                                resultTask.Result.Save(selectedPageName);

                                if (this.ResultFileOpenOption && option.ResultFileOpen)
                                {
                                    resultTask.Result.Show();
                                }
                                else
                                {
                                    resultTask.Result.Dispose(false);
                                }
                            }
                            else
                            {
                                resultTask.Result.Dispose(true);
                            }
                        }

                    }
                    finally
                    {
                        this.IsExecuting = false;
                    }
                }, true);
            });
        }

        public void Close()
        {
            // Collects the distinct, non-empty absolute paths of every file on every page, so each
            // workbook is passed once to ExcelManager.Close.
            var fileNames = this.Pages
                .SelectMany(a => a.GetProjectPageFiles().Select(b => b.GetFileNameAbs()).Where(c => !string.IsNullOrEmpty(c))).Distinct();
            ExcelManager.GetInstance().Close(fileNames.ToArray());
        }

        #region シリアライズ関連
        public static ProjectModel Read(string fileName)
        {
            try
            {
                using (var stream = new FileStream(fileName, FileMode.Open, FileAccess.Read))
                {
                    var serializer = new XmlSerializer(typeof(ProjectModel));
                    var project = serializer.Deserialize(stream) as ProjectModel;
                    // Setting FileName renames the project and sets the pages' root paths before
                    // validation, which resolves files relative to that root.
                    project.FileName = fileName;
                    project.Pages.ToList().ForEach(a => a.GetProjectPageFiles().ToList().ForEach(b => b.Validate()));
                    // Handlers are attached only after validation, and Status is set to Saved
                    // last, so changes made while loading do not mark the project as Updated.
                    project.Pages.ToList().ForEach(a => a.PropertyChanged += project.ProjectPageModel_PropertyChanged);
                    project.Status = FileStatus.Saved;
                    return project;
                }
            }
            catch (Exception)
            {
                // If reading fails for any reason, the file is read with ProjectV4.Read and
                // converted with ToV5. The result is marked Updated so that it shows as unsaved.
                var project = ProjectV4.Read(fileName).ToV5();
                project.FileName = fileName;
                project.Status = FileStatus.Updated;
                return project;
            }

            
        }

        public void Write(string fileName)
        {
            // FileMode.Create truncates an existing file before the project is written.
            using (var stream = new FileStream(fileName, FileMode.Create))
            {
                var serializer = new XmlSerializer(typeof(ProjectModel));
                serializer.Serialize(stream, this);
            }

            // The written path becomes the project's path, so Save As moves the project there and
            // refreshes its name and page root paths.
            FileName = fileName;
            this.Status = FileStatus.Saved;
        }

        #endregion シリアライズ関連

    }
}
