/*
 * Models one comparison page of two or three files. Three ProjectFileModel slots always exist;
 * ThreeWay decides whether the third one counts in GetProjectPageFiles and HasError. The page
 * subscribes to the PropertyChanged event of whichever file occupies each slot. It copies the
 * title and ignore checkboxes from the changed file to the other active files and re-raises the
 * change as ProjectFile1, ProjectFile2 or ProjectFile3, so bindings on the page refresh. The
 * second constructor builds a page from the header cells of a result sheet.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Xml.Serialization;
using ExcelDiff.Models.Base;
using ExcelDiff.Properties;

namespace ExcelDiff.Models
{
    /// <summary>
    /// プロジェクト項目モデル
    /// </summary>
    [Serializable]
    public class ProjectPageModel : PropertyChangedBase
    {
        //--------------------------------------------------
        // PageName
        //--------------------------------------------------
        private string _PageName = "Page1";
        /// <summary>
        /// ページ名
        /// </summary>
        public string PageName
        {
            get { return _PageName; }
            set
            {
                if (string.Equals(_PageName, value)) return;
                _PageName = value;
                OnPropertyChanged("PageName");
            }
        }

        //--------------------------------------------------
        // ThreeWay
        //--------------------------------------------------
        private bool _ThreeWay;
        /// <summary>
        /// 3WayDiff
        /// </summary>
        public bool ThreeWay
        {
            get { return _ThreeWay; }
            set
            {
                if (_ThreeWay == value) return;
                _ThreeWay = value;
                // HasError is raised as well, because switching modes adds or removes ProjectFile3
                // from the set of files it checks.
                OnPropertyChanged(nameof(HasError));
                OnPropertyChanged(nameof(ThreeWay));
            }
        }

        //--------------------------------------------------
        // ProjectFile1
        //--------------------------------------------------
        private ProjectFileModel _ProjectFile1;
        /// <summary>
        /// ファイル情報
        /// </summary>
        public ProjectFileModel ProjectFile1
        {
            get { return _ProjectFile1; }
            set
            {
                // The old file's handler is detached before the replacement, so the old file stops
                // driving this page. The handler is then attached to the new one. Assigning null
                // only detaches.
                if (Equals(_ProjectFile1, value)) return;
                if (_ProjectFile1 != null)
                {
                    _ProjectFile1.PropertyChanged -= ProjectFileModel_PropertyChanged;
                }
                _ProjectFile1 = value;
                // HasError is derived from the files, so replacing one may change it.
                OnPropertyChanged(nameof(HasError));
                OnPropertyChanged(nameof(ProjectFile1));
                if (_ProjectFile1 != null)
                {
                    _ProjectFile1.PropertyChanged += ProjectFileModel_PropertyChanged;
                }
            }
        }

        //--------------------------------------------------
        // ProjectFile2
        //--------------------------------------------------
        private ProjectFileModel _ProjectFile2;
        /// <summary>
        /// ファイル情報
        /// </summary>
        public ProjectFileModel ProjectFile2
        {
            get { return _ProjectFile2; }
            set
            {
                if (Equals(_ProjectFile2, value)) return;
                if (_ProjectFile2 != null)
                {
                    _ProjectFile2.PropertyChanged -= ProjectFileModel_PropertyChanged;
                }
                _ProjectFile2 = value;
                OnPropertyChanged(nameof(HasError));
                OnPropertyChanged(nameof(ProjectFile2));
                if (_ProjectFile2 != null)
                {
                    _ProjectFile2.PropertyChanged += ProjectFileModel_PropertyChanged;
                }
            }
        }

        //--------------------------------------------------
        // ProjectFile3
        //--------------------------------------------------
        private ProjectFileModel _ProjectFile3;
        /// <summary>
        /// ファイル情報
        /// </summary>
        public ProjectFileModel ProjectFile3
        {
            get { return _ProjectFile3; }
            set
            {
                if (Equals(_ProjectFile3, value)) return;
                if (_ProjectFile3 != null)
                {
                    _ProjectFile3.PropertyChanged -= ProjectFileModel_PropertyChanged;
                }
                _ProjectFile3 = value;
                OnPropertyChanged(nameof(HasError));
                OnPropertyChanged(nameof(ProjectFile3));
                if (_ProjectFile3 != null)
                {
                    _ProjectFile3.PropertyChanged += ProjectFileModel_PropertyChanged;
                }
            }
        }

        //--------------------------------------------------
        // HasError
        //--------------------------------------------------
        [XmlIgnore]
        public bool HasError => GetProjectPageFiles().Any(a => a.HasError);

        //--------------------------------------------------
        // Selected
        //--------------------------------------------------
        private bool _Selected;
        /// <summary>
        /// Selected and MultiSelected are excluded from XML serialization.
        /// </summary>
        [XmlIgnore]
        public bool Selected
        {
            get { return _Selected; }
            set
            {
                if (_Selected == value) return;
                _Selected = value;
                OnPropertyChanged(nameof(Selected));
            }
        }

        //--------------------------------------------------
        // MultiSelected
        //--------------------------------------------------
        private bool _MultiSelected;
        [XmlIgnore]
        public bool MultiSelected
        {
            get { return _MultiSelected; }
            set
            {
                if (_MultiSelected == value) return;
                _MultiSelected = value;
                OnPropertyChanged(nameof(MultiSelected));
            }
        }

        /// <summary>
        /// All three slots always start with a file. The Index values 0–2 let the change handler
        /// map a sender back to its slot and skip the sender when copying values.
        /// </summary>
        public ProjectPageModel()
        {
            ProjectFile1 = new ProjectFileModel() { Index = 0 };
            ProjectFile2 = new ProjectFileModel() { Index = 1 };
            ProjectFile3 = new ProjectFileModel() { Index = 2 };
        }

        /// <summary>
        /// A header with exactly 9 rows in its first dimension is read as a two-way page, and any
        /// other row count as three-way.
        /// </summary>
        public ProjectPageModel(string sheetName, object[,] headData, System.Globalization.CultureInfo culture)
        {
            ProjectFile1 = new ProjectFileModel() { Index = 0 };
            ProjectFile2 = new ProjectFileModel() { Index = 1 };
            ProjectFile3 = new ProjectFileModel() { Index = 2 };

            PageName = sheetName;
            // head[9xN] 3way
            if (headData.GetLength(0) != 9)
            {
                // フォーマット違いなら3Wayにする
                ThreeWay = true;
            }
            else
            {
                ThreeWay = false;
            }
            // The ProjectFileModel constructor compares cells with the localized
            // Resources.result_NoSpec text, and that comparison runs inside this CurrentCulture
            // scope.
            using (var cc = new CurrentCulture(culture))
            {
                // File i starts at row 2+4i. Its first row holds the file name in column 3. The
                // second row holds the title column in column 3 and the area type and name in
                // columns 4 and 5. The third row holds the title row and the range type and range.
                // The fourth row holds the ignore range. For example, i=1 reads rows 6–9. A cell
                // that is not a string is read as null by `as`.
                int startRow = 2;
                for (int i = 0; i < (ThreeWay ? 3 : 2); i++)
                {
                    var projectFileModel = new ProjectFileModel(headData[startRow, 3] as string, headData[startRow + 1, 4] as string, headData[startRow + 1, 5] as string, headData[startRow + 2, 4] as string, headData[startRow + 2, 5] as string, headData[startRow + 1, 3] as string, headData[startRow + 2, 3] as string, headData[startRow + 3, 3] as string, i);

                    // Assigning through the setter replaces the default file and re-attaches the
                    // handler. In two-way mode ProjectFile3 keeps its empty default.
                    if (i == 0) ProjectFile1 = projectFileModel;
                    else if (i == 1) ProjectFile2 = projectFileModel;
                    else if (i == 2) ProjectFile3 = projectFileModel;

                    startRow += 4;
                }
            }
        }

        /// <summary>
        /// A Check* change is copied by reflection from the sender to each other active file. Each
        /// copy raises that file's PropertyChanged and calls this handler again. Copying back to
        /// the sender stops at the setter's equality check. In two-way mode ProjectFile3 is not in
        /// the active set, so it receives no copies.
        /// </summary>
        private void ProjectFileModel_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            ProjectFileModel fileModel = sender as ProjectFileModel;
            if (e.PropertyName == nameof(ProjectFileModel.CheckTitleColumn) || e.PropertyName == nameof(ProjectFileModel.CheckTitleRow) || e.PropertyName == nameof(ProjectFileModel.CheckIgnoreRange))
            {
                var others = GetProjectPageFiles().Where(a => a.Index != fileModel.Index);
                foreach (var item in others)
                {
                    var property = item.GetType().GetProperty(e.PropertyName);
                    if (property.CanWrite)
                    {
                        var value = property.GetValue(sender, null);
                        property.SetValue(item, value);
                    }
                }
            }
            string propertyName = null;
            // The sender's Index chooses which ProjectFileN change is re-raised. An Index outside
            // 0–2 throws.
            switch (fileModel.Index)
            {
                case 0:
                    propertyName = nameof(ProjectFile1);
                    break;
                case 1:
                    propertyName = nameof(ProjectFile2);
                    break;
                case 2:
                    propertyName = nameof(ProjectFile3);
                    break;
                default:
                    throw new ApplicationException();
            }
            OnPropertyChanged(propertyName);
        }

        /// <summary>
        /// In two-way mode only the first two files are returned, which excludes ProjectFile3 from
        /// HasError and from mirroring.
        /// </summary>
        public ProjectFileModel[] GetProjectPageFiles()
        {
            if (ThreeWay == false)
            {
                return new[] { ProjectFile1, ProjectFile2 };
            }
            else
            {
                return new[] { ProjectFile1, ProjectFile2, ProjectFile3 };
            }
        }

        /// <summary>
        /// 基準パス設定
        /// </summary>
        /// <param name="_rootPath"></param>
        public void SetRootPath(string _rootPath)
        {
            // The root path is set on all three files, including ProjectFile3 in two-way mode.
            new List<ProjectFileModel> { ProjectFile1, ProjectFile2, ProjectFile3 }.ForEach(a => a.SetRootPath(_rootPath));
        }

        /// <summary>
        /// Only indexes 0–2 are valid, and any other index throws.
        /// </summary>
        public ProjectFileModel GetProjectPageFile(int index)
        {
            if (index == 0)
            {
                return ProjectFile1;
            }
            else if (index == 1)
            {
                return ProjectFile2;
            }
            else if (index == 2)
            {
                return ProjectFile3;
            }
            else
            {
                throw new ApplicationException();
            }
        }
    }
}
