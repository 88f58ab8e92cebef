/*
 * Backs the dialog where the user picks two or three files, or two folders, to compare. Every
 * entry starts from the values saved in application Settings, and each path's file-or-folder kind
 * is looked up on the file system whenever it is read. Validate checks that the paths exist, that
 * targets 2 and 3 match the kind of target 1, that a third path is a file, and that a folder
 * comparison has a filter, storing errors per property. ExeShowForm refuses to run while errors
 * remain. Otherwise it saves the entries and their histories back to Settings, builds the matching
 * comparison form, waits for its data to load and shows it.
 */
using System;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using ExcelDiff.Models.Base;
using ExcelDiff.Properties;
using ExcelDiff.Views;
using ExcelDiffCmn.Enums;

namespace ExcelDiff.Models {

    /// <summary>
    /// ファイル/フォルダ選択ダウイアログのデータモデルです。
    /// </summary>
    public class OpenModel : PropertyChangedErrorInfoBase {

        /// <summary>
        /// TargetName1 プロパティ
        /// </summary>
        public string TargetName1 {
            get {
                return _TargetName1;
            }
            set {
                if (string.Equals(_TargetName1, value, StringComparison.Ordinal)) {
                    return;
                }
                _TargetName1 = value;
                // TargetType1 is computed from the name, so its change notification is raised
                // together with the name's. The same pairing holds for targets 2 and 3.
                OnPropertyChanged(nameof(TargetType1));
                OnPropertyChanged(nameof(TargetName1));
            }
        }
        /// <summary>
        /// Each field starts from the value saved in Settings, so the dialog reopens with the last
        /// used entries. ExeShowForm writes these values back.
        /// </summary>
        private string _TargetName1 = Settings.Default.cmbTarget1_Text;

        /// <summary>
        /// TargetName2 プロパティ
        /// </summary>
        public string TargetName2 {
            get {
                return _TargetName2;
            }
            set {
                if (string.Equals(_TargetName2, value, StringComparison.Ordinal)) {
                    return;
                }
                _TargetName2 = value;
                OnPropertyChanged(nameof(TargetType2));
                OnPropertyChanged(nameof(TargetName2));
            }
        }
        private string _TargetName2 = Settings.Default.cmbTarget2_Text;

        /// <summary>
        /// TargetName3 プロパティ
        /// </summary>
        public string TargetName3 {
            get {
                return _TargetName3;
            }
            set {
                if (string.Equals(_TargetName3, value, StringComparison.Ordinal)) {
                    return;
                }
                _TargetName3 = value;
                OnPropertyChanged(nameof(TargetType3));
                OnPropertyChanged(nameof(TargetName3));
            }
        }
        private string _TargetName3 = Settings.Default.cmbTarget3_Text;

        /// <summary>
        /// Filter プロパティ
        /// </summary>
        public string Filter {
            get {
                return _Filter;
            }
            set {
                if (string.Equals(_Filter, value, StringComparison.Ordinal)) {
                    return;
                }
                _Filter = value;
                OnPropertyChanged(nameof(Filter));
            }
        }
        private string _Filter = Settings.Default.cmbFilter_Text;


        /// <summary>
        /// IncludeSubFolders プロパティ
        /// </summary>
        public bool IncludeSubFolders {
            get {
                return _IncludeSubFolders;
            }
            set {
                if (_IncludeSubFolders == value) {
                    return;
                }
                _IncludeSubFolders = value;
                OnPropertyChanged(nameof(IncludeSubFolders));
            }
        }
        private bool _IncludeSubFolders = Settings.Default.chkSubFolders_Checked;

        /// <summary>
        /// SkipHiddenFiles プロパティ
        /// </summary>
        public bool SkipHiddenFiles {
            get {
                return _SkipHiddenFiles;
            }
            set {
                if (_SkipHiddenFiles == value) {
                    return;
                }
                _SkipHiddenFiles = value;
                OnPropertyChanged(nameof(SkipHiddenFiles));
            }
        }
        private bool _SkipHiddenFiles = Settings.Default.chkSkipHidden_Checked;
        
        /// <summary>
        /// TargetName1 のファイル/フォルダ対象を返します。
        /// </summary>
        public TargetType TargetType1 {
            // Recomputed on every read by checking the file system, so the result can change if
            // the path is created or removed after it was typed.
            get {
                return getTargetType(TargetName1);
            }
        }

        /// <summary>
        /// TargetName2 のファイル/フォルダ対象を返します。
        /// </summary>
        public TargetType TargetType2 {
            get {
                return getTargetType(TargetName2);
            }
        }

        /// <summary>
        /// TargetName3 のファイル/フォルダ対象を返します。
        /// </summary>
        public TargetType TargetType3 {
            get {
                return getTargetType(TargetName3);
            }
        }

        /// <summary>
        /// TargetName1 の履歴文字列を返します
        /// </summary>
        public string[] TargetItems1 {
            get {
                // History lists come from Settings as a StringCollection. Null means no history
                // has been saved yet, and it is passed on as null rather than as an empty array.
                var tmp = Settings.Default.cmbTarget1_list;
                if (tmp == null) {
                    return null;
                }
                return tmp.Cast<string>().ToArray();
            }
        }

        /// <summary>
        /// TargetName2 の履歴文字列を返します
        /// </summary>
        public string[] TargetItems2 {
            get {
                var tmp = Settings.Default.cmbTarget2_list;
                if (tmp == null) {
                    return null;
                }
                return tmp.Cast<string>().ToArray();
            }
        }

        /// <summary>
        /// TargetName3 の履歴文字列を返します
        /// </summary>
        public string[] TargetItems3 {
            get {
                var tmp = Settings.Default.cmbTarget3_list;
                if (tmp == null) {
                    return null;
                }
                return tmp.Cast<string>().ToArray();
            }
        }

        /// <summary>
        /// Filter の履歴文字列を返します
        /// </summary>
        public string[] FilterItems {
            get {
                var tmp = Settings.Default.cmbFilter_list;
                if (tmp == null) {
                    return null;
                }
                return tmp.Cast<string>().ToArray();
            }
        }

        /// <summary>
        /// インデックスからパス文字列を返します。
        /// </summary>
        /// <param name="index">0～2の値。0は左側、1は右側、2は中央。</param>
        /// <returns>パス文字列</returns>
        public string GetTargetName(int index) {
            // Indices outside 0 to 2 throw ApplicationException here, whereas SetTargetName
            // ignores them without error.
            switch (index) {
                case 0:
                    return TargetName1;
                case 1:
                    return TargetName2;
                case 2:
                    return TargetName3;
                default:
                    throw new ApplicationException();
            }
        }

        /// <summary>
        /// インデックスからパス文字列を返します。
        /// </summary>
        /// <param name="index">0～2の値。0は左側、1は右側、2は中央。</param>
        /// <param name="value">パス文字列</param>
        public void SetTargetName(int index, string value) {
            switch (index) {
                case 0:
                    TargetName1 = value;
                    break;
                case 1:
                    TargetName2 = value;
                    break;
                case 2:
                    TargetName3 = value;
                    break;
            }
        }

        /// <summary>
        /// コントロールの値の内容を検証します。
        /// </summary>
        public override void Validate() {
            // Each field's error is cleared before its checks so messages from an earlier call do
            // not persist. Empty names are not checked at all.
            ClearError("TargetName1");
            if (!string.IsNullOrEmpty(TargetName1)) {
                if (TargetType1 == TargetType.Unkown) {
                    SetError("TargetName1", Properties.Resources.err_OpenModel_InvalidPath);
                }
            }

            ClearError("TargetName2");
            if (!string.IsNullOrEmpty(TargetName2)) {
                if (TargetType2 == TargetType.Unkown) {
                    SetError("TargetName2", Properties.Resources.err_OpenModel_InvalidPath);
                } else if (TargetType1 != TargetType2) {
                    SetError("TargetName2", Properties.Resources.err_OpenModel_fileFolder);
                }
            }

            ClearError("TargetName3");
            if (!string.IsNullOrEmpty(TargetName3)) {
                if (TargetType3 == TargetType.Unkown) {
                    SetError("TargetName3", Properties.Resources.err_OpenModel_InvalidPath);
                } else if (TargetType3 == ExcelDiffCmn.Enums.TargetType.Directory) {
                    SetError("TargetName3", Properties.Resources.err_OpenModel_selectFolder);
                } else if (TargetType1 != TargetType3) {
                    SetError("TargetName3", Properties.Resources.err_OpenModel_fileFolder);
                }

            }

            ClearError("Filter");
            // A filter is required only for folder comparisons, where it supplies the search
            // patterns used to list files.
            if (TargetType1 == TargetType.Directory) {
                if (string.IsNullOrEmpty(Filter)) {
                    SetError("Filter", Properties.Resources.err_ValueIsEmpty);
                }
            }
            // Raised once after all fields have been checked, so listeners see the combined
            // result.
            OnHasErrorChanged(HasError);
        }

        /// <summary>
        /// 編集内容から比較画面を表示します。
        /// </summary>
        /// <returns>
        /// 比較画面を返します。
        /// </returns>
        public async Task<Form> ExeShowForm(MainForm mainForm) {
            // Reads HasError as left by the last Validate call and does not validate again; the
            // Error text becomes the exception message.
            if (HasError) {
                throw new ApplicationException(Error);
            }

            // The current entries are stored as the defaults for next time. Each non-empty value
            // also moves to the top of its history list.
            Settings.Default.cmbTarget1_Text = TargetName1;
            Settings.Default.cmbTarget2_Text = TargetName2;
            Settings.Default.cmbTarget3_Text = TargetName3;
            Settings.Default.cmbFilter_Text = Filter;
            Settings.Default.cmbTarget1_list = setHistory(TargetName1, Settings.Default.cmbTarget1_list);
            Settings.Default.cmbTarget2_list = setHistory(TargetName2, Settings.Default.cmbTarget2_list);
            Settings.Default.cmbTarget3_list = setHistory(TargetName3, Settings.Default.cmbTarget3_list);
            Settings.Default.cmbFilter_list = setHistory(Filter, Settings.Default.cmbFilter_list);
            Settings.Default.chkSubFolders_Checked = IncludeSubFolders;
            Settings.Default.chkSkipHidden_Checked = SkipHiddenFiles;



            // The kind of target 1 picks the view: files open a project comparison of all three
            // names, while folders open a folder comparison of targets 1 and 2 built from this
            // model. Each form is shown only after its model has finished reading, and if the read
            // throws, the exception propagates and the form is not shown.
            if (TargetType1 == TargetType.File) {
                var form = new ProjectForm();
                form.MdiParent = mainForm;
                form.Model = new ProjectModel();
				await form.Model.ReadAsync(new[] { TargetName1, TargetName2, TargetName3 }, mainForm.CreateProgressInfo());
				form.Show();
				return form;
            } else if (TargetType1 == TargetType.Directory) {
                var form = new FolderForm();
                form.MdiParent = mainForm;
                form.Model = new FolderDiffModel(this);
                await form.Model.ReadAsync(mainForm.CreateProgressInfo());
				form.Show();
				return form;
            } else {
                // Reached when target 1 is neither an existing file nor an existing folder at this
                // moment, for example if it was removed after validation.
                throw new ApplicationException();
            }
        }

        /// <summary>
        /// 最新項目が先頭になるヒストリを生成します
        /// </summary>
        /// <param name="value">値</param>
        /// <param name="col">元になるコレクション</param>
        /// <returns>更新したコレクション</returns>
        private StringCollection setHistory(string value, StringCollection col) {
            // An empty value leaves the collection untouched, so a null collection stays null.
            // Otherwise the value is moved to the front: history ["b","a"] with value "a" becomes
            // ["a","b"].
            if (!string.IsNullOrEmpty(value)) {
                if (col == null) {
                    col = new StringCollection();
                }
                if (col.Contains(value)) {
                    col.Remove(value);
                }
                col.Insert(0, value);
            }
            return col;
        }

        /// <summary>
        /// 指定したパスがファイルかフォルダであるかを判断します。
        /// </summary>
        /// <param name="target">パス</param>
        /// <returns>ファイル、フォルダ、またはどちらでもないことを示す値を返します。</returns>
        private TargetType getTargetType(string target) {
            // The file check comes before the directory check. A null or empty path matches
            // neither and yields Unkown.
            if (File.Exists(target)) { return TargetType.File; }
            if (Directory.Exists(target)) { return TargetType.Directory; }
            return TargetType.Unkown;
        }


    }
}
