/*
 * Edits one ProjectFileModel through a BindingSource. Each input is bound to a model property, and
 * an ErrorProvider reads the model's validation errors through the same source. When the model
 * raises PropertyChanged, the changed value is copied to the same file on every multi-selected
 * project tab, the bindings are refreshed, and updateScreen enables or disables controls in a
 * chain: file, then area, then range, title and ignore settings. The buttons call the shared
 * ExcelManager to pick sheets, ranges, titles and ignored rows, writing each result either to the
 * model or to a bound text box. SetModel swaps in another model and moves the event subscriptions
 * to it.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

using ExcelDiff.Extentions;
using ExcelDiff.Models;
using ExcelDiffCmn;
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;
using System.Linq;

namespace ExcelDiff.Views.Controls {
    public partial class ProjectFileViewControl : UserControl {
        #region Properties
        /// <summary>
        /// Shows the model's errors next to the bound controls; the constructor points it at bs so
        /// it reads errors from whichever model bs holds.
        /// </summary>
        private ErrorProvider ep = new ErrorProvider();
        /// <summary>
        /// Holds the current model as DataSource; every binding goes through it, so replacing
        /// DataSource rebinds all controls at once.
        /// </summary>
        private BindingSource bs = new BindingSource();

        /// <summary>
        /// ProjectFileModel
        /// </summary>
        ProjectFileModel Model {
            get { return bs.DataSource as ProjectFileModel; }
            set {
                // A null model is ignored and the control keeps its previous one, so callers
                // cannot clear the model.
                if (value == null) { return; }
                // Assigning the same instance again does nothing, which avoids subscribing its
                // events twice and refreshing for no reason.
                if (!ReferenceEquals(bs.DataSource, value)) {
                    // The old model is unsubscribed first so it no longer drives this control
                    // after the swap.
                    if (bs.DataSource != null) {
                        (bs.DataSource as ProjectFileModel).PropertyChanged -= Model_PropertyChanged;
                        (bs.DataSource as ProjectFileModel).HasErrorChanged -= Model_HasErrorChanged;
                    }
                    bs.DataSource = value;
                    if (value != null) {
                        (bs.DataSource as ProjectFileModel).PropertyChanged += Model_PropertyChanged;
                        (bs.DataSource as ProjectFileModel).HasErrorChanged += Model_HasErrorChanged;
                    }
                    // Refreshes the enabled states to match the new model, since the bindings
                    // alone only move values.
                    OnModelChanged();
                }
            }
        }

        public void SetModel(ProjectFileModel model) {
            Model = model;
        }

        /// <summary>
        /// The handler can run off the UI thread, so it marshals to the UI thread with Invoke
        /// before touching the ErrorProvider.
        /// </summary>
        private void Model_HasErrorChanged(bool obj) {
            if (InvokeRequired) {
                Invoke(new MethodInvoker(() => { ep.UpdateBinding(); }));
                return;
            }
            ep.UpdateBinding();
        }

        private void OnModelChanged() {
            updateScreen();
        }
        #endregion

        #region コントロールのプロパティ
        /// <summary>
        /// The caption of the group box that frames all inputs.
        /// </summary>
        public string Title {
            get { return GrpFile.Text; }
            set { GrpFile.Text = value; }
        }
        #endregion

        #region Constructor
        public ProjectFileViewControl() {
            // Controls must exist before the bindings are added, and bs must hold a model before
            // the ErrorProvider is attached to it.
            InitializeComponent();

            initializeBindings();

            ep.DataSource = bs;

            // Negative padding draws the error icon over the control's right edge; the combo box
            // is offset 32 pixels and the text boxes 16.
            ep.SetIconPadding(cmbFile, -32);
            ep.SetIconPadding(txtAreaName, -16);
            ep.SetIconPadding(txtRangeStart, -16);
            ep.SetIconPadding(txtRangeEnd, -16);
            ep.SetIconPadding(txtTitleCol, -16);
            ep.SetIconPadding(txtTitleRow, -16);
            ep.SetIconPadding(txtIgnoreRange, -16);
            // Tells the provider which container to search for the controls bound to bs.
            ep.ContainerControl = this;

            // Typing in the file box suggests and completes paths from the file system.
            cmbFile.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            cmbFile.AutoCompleteSource = AutoCompleteSource.FileSystem;
        }

        /// <summary>
        /// 各データバインドのコントロールの初期化
        /// </summary>
        void initializeBindings() {
            // Starts with an empty model so the bindings have a DataSource of the right type; the
            // setter also subscribes its events and runs updateScreen.
            Model = new ProjectFileModel();

            cmbFile.AddBindings(bs, nameof(ProjectFileModel.FileName));
            cmbArea.AddBindings(bs, nameof(ProjectFileModel.AreaType));
            // The area type is bound to the button's ImageIndex, so it selects an image from
            // imageList2, which holds two images.
            btnArea.DataBindings.Add(nameof(Button.ImageIndex), bs, nameof(ProjectFileModel.AreaType), true, DataSourceUpdateMode.OnPropertyChanged);
            txtAreaName.AddBindings(bs, nameof(ProjectFileModel.AreaName));

            cmbRange.AddBindings(bs, nameof(ProjectFileModel.RangeType));
            // Same scheme for the range type with imageList1, whose four entries begin with the
            // same image twice.
            btnRange.DataBindings.Add(nameof(Button.ImageIndex), bs, nameof(ProjectFileModel.RangeType), true, DataSourceUpdateMode.OnPropertyChanged);
            txtRangeStart.AddBindings(bs, nameof(ProjectFileModel.RangeStart));
            txtRangeEnd.AddBindings(bs, nameof(ProjectFileModel.RangeEnd));

            chkTitleCol.AddBindings(bs, nameof(ProjectFileModel.CheckTitleColumn));
            txtTitleCol.AddBindings(bs, nameof(ProjectFileModel.TitleColumn));

            chkTitleRow.AddBindings(bs, nameof(ProjectFileModel.CheckTitleRow));
            txtTitleRow.AddBindings(bs, nameof(ProjectFileModel.TitleRow));

            chkIgnoreRange.AddBindings(bs, nameof(ProjectFileModel.CheckIgnoreRange));
            txtIgnoreRange.AddBindings(bs, nameof(ProjectFileModel.IgnoreRange));
        }
        #endregion

        #region 画面のコントロールの更新
        private void Model_PropertyChanged(object sender, PropertyChangedEventArgs e) {
            // The order matters: the value is copied to the other tabs, the controls are re-read
            // from the model, and then the enabled states are recomputed.
            updateSelectedTabs(sender as ProjectFileModel, e);
            // Mono's bindings do not follow INotifyPropertyChanged, so a value set in code is
            // pushed to the controls here.
            bs.ResetBindings(false);
            updateScreen();
        }

        /// <summary>
        /// 複数選択されているタブのModelを更新する
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void updateSelectedTabs(ProjectFileModel sender, PropertyChangedEventArgs e) {
            ProjectForm form = ParentForm as ProjectForm;
            // Outside a ProjectForm there are no tabs, so nothing is copied.
            if (form == null) { return; }
            // For each multi-selected tab, reflection reads the changed property from the sender
            // and writes it into that tab's file with the same Index; read-only properties are
            // skipped.
            foreach (TabPageProject page in form.TabPagesProject.Where(a => a.MultiSelected)) {
                PropertyInfo propSender = sender.GetType().GetProperty(e.PropertyName);
                if (propSender.CanWrite) {
                    var value = propSender.GetValue(sender, null);
                    var file = page.Model.GetProjectPageFile(sender.Index);
                    propSender.SetValue(file, value);
                }
            }
        }

        private void updateScreen() {
            // Three states: with no existing file only the file inputs stay usable; with area
            // "nothing" only the area inputs are added; otherwise everything is enabled, subject
            // to the range and checkbox rules below.
            if (!File.Exists(Model.GetFileNameAbs())) {
                btnArea.Enabled = false;
                cmbRange.Enabled = false;
                btnRange.Enabled = false;
                chkTitleCol.Enabled = false;
                btnTitleCol.Enabled = false;
                chkTitleRow.Enabled = false;
                btnTitleRow.Enabled = false;
                chkIgnoreRange.Enabled = false;
                btnIgnoreRange.Enabled = false;
            } else if  (Model.IsAreaNothing) {
                btnArea.Enabled = true;
                cmbRange.Enabled = false;
                btnRange.Enabled = false;
                chkTitleCol.Enabled = false;
                btnTitleCol.Enabled = false;
                chkTitleRow.Enabled = false;
                btnTitleRow.Enabled = false;
                chkIgnoreRange.Enabled = false;
                btnIgnoreRange.Enabled = false;
            } else {
                btnArea.Enabled = true;
                cmbRange.Enabled = true;
                chkTitleCol.Enabled = true;
                chkTitleRow.Enabled = true;
                chkIgnoreRange.Enabled = true;
                // With a named cell area, or a whole-sheet or print range, there is no range to select.
                if (Model.AreaType == AreaType.CellName ||
                    Model.RangeType == RangeType.All ||
                    Model.RangeType == RangeType.Print) {
                    btnRange.Enabled = false;
                } else {
                    btnRange.Enabled = true;
                }
                // The title and ignore buttons follow their checkboxes, so unchecking one disables
                // its picker and text box.
                btnTitleCol.Enabled = Model.CheckTitleColumn;
                btnTitleRow.Enabled = Model.CheckTitleRow;
                btnIgnoreRange.Enabled = Model.CheckIgnoreRange;
            }
            // The text and combo boxes copy their button's state, so these lines must run after
            // the branch above.
            cmbArea.Enabled = btnArea.Enabled;
            txtAreaName.Enabled = btnArea.Enabled;

            txtRangeStart.Enabled = btnRange.Enabled;
            txtRangeEnd.Enabled = btnRange.Enabled;

            txtTitleCol.Enabled = btnTitleCol.Enabled;
            txtTitleRow.Enabled = btnTitleRow.Enabled;

            txtIgnoreRange.Enabled = btnIgnoreRange.Enabled;

            // Any open tooltip over the file box is hidden after each refresh (Show(null) throws under Mono while the control is on no form yet).
            toolTip1.Hide(cmbFile);
        }
        #endregion

        #region 画面の各ボタンの押下処理
        /// <summary>
        /// シートの選択
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnArea_Click(object sender, EventArgs e) {
            // Only ApplicationException from the Excel calls is shown as a message; any other
            // exception propagates.
            try {
                using (new WaitCursor()) {
                    using (var frmList = new SelectListDialog()) {
                        frmList.Text = string.Format(Properties.Resources.msg_SelectArg1, EnumUtil.ToString(Model.AreaType));
                        var excelManager = ExcelManager.GetInstance();
                        // The workbook's area names of the current type are listed, with the
                        // "nothing" name appended as the last choice.
                        frmList.DataSource = excelManager.GetAreaNames(Model.GetFileNameAbs(), Model.AreaType, true).Concat(new string[] { ProjectFileModel.cNothingAreaName }).ToArray();
                        frmList.SelectedItem = Model.AreaName;
                        // The area name is assigned only on OK; cancelling leaves it unchanged.
                        if (frmList.ShowDialog(this) == DialogResult.OK) {
                            Model.AreaName = frmList.SelectedItem;
                        }
                    }
                }
            } catch (ApplicationException ex) {
                MessageBox.Show(ex.Message);
            }
        }

        /// <summary>
        /// 取得範囲指定
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRange_Click(object sender, EventArgs e) {
            try {
                using (new WaitCursor()) {
                    var excelManager = ExcelManager.GetInstance();
                    string[] ret = null;
                    // Only the Address and Value range types open a picker; for any other type ret
                    // stays null and the range is left as it is.
                    if (Model.RangeType == RangeType.Address) {
                        ret = excelManager.SelectRangeAddress(Model.GetFileNameAbs(), Model.AreaType, Model.AreaName);
                    } else if (Model.RangeType == RangeType.Value) {
                        ret = excelManager.SelectRangeValue(Model.GetFileNameAbs(), Model.AreaType, Model.AreaName);
                    }
                    if (ret != null) {
                        // The first element is the range start and the second the end; they are
                        // written to the bound text boxes rather than to the model directly.
                        txtRangeStart.Text = ret[0];
                        txtRangeEnd.Text = ret[1];
                    }
                }
            } catch (ApplicationException ex) {
                MessageBox.Show(ex.Message);
            }
        }

        /// <summary>
        /// タイトル（横方向）
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnTitleCol_Click(object sender, EventArgs e) {
            try {
                using (new WaitCursor()) {
                    var excelManager = ExcelManager.GetInstance();
                    string[] ret = excelManager.SelectTitleColumn(Model.GetFileNameAbs(), Model.AreaType, Model.AreaName, Model.RangeType, Model.RangeStart, Model.RangeEnd);
                    if (ret != null) {
                        // The title row is filled from the second result only when it is checked
                        // and still empty, so an existing title row is never overwritten.
                        Model.TitleColumn = ret[0];
                        if (Model.CheckTitleRow && string.IsNullOrEmpty(Model.TitleRow)) {
                            Model.TitleRow = ret[1];
                        }
                    }
                }
            } catch (ApplicationException ex) {
                MessageBox.Show(ex.Message);
            }
        }

        /// <summary>
        /// タイトル（縦方向）
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnTitleRow_Click(object sender, EventArgs e) {
            try {
                using (new WaitCursor()) {
                    var excelManager = ExcelManager.GetInstance();
                    var ret = excelManager.SelectTitleRow(Model.GetFileNameAbs(), Model.AreaType, Model.AreaName, Model.RangeType, Model.RangeStart, Model.RangeEnd);
                    if (ret != null) {
                        txtTitleRow.Text = ret;
                    }
                }
            } catch (ApplicationException ex) {
                MessageBox.Show(ex.Message);
            }
        }

        /// <summary>
        /// 取得ファイルの選択
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnFile_Click(object sender, EventArgs e) {
            using (OpenFileDialog ofd = new OpenFileDialog()) {
                // The dialog opens in the current file's folder when that file exists; FilterIndex
                // is 1-based, so it selects the first filter.
                if (File.Exists(Model.GetFileNameAbs())) {
                    ofd.InitialDirectory = new FileInfo(Model.GetFileNameAbs()).DirectoryName;
                }
                ofd.Filter = Properties.Resources.FilterExcelCsv;
                ofd.FilterIndex = 1;
                if (ofd.ShowDialog() == DialogResult.OK) {
                    Model.FileName = ofd.FileName;
                }
            }
        }

        /// <summary>
        /// 取得ファイルをExcelで表示する
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnExcel_Click(object sender, EventArgs e) {
            using (new WaitCursor()) {
                // Starts a process with the file's absolute path as its FileName.
                var ps = new Process() { StartInfo = { FileName = Model.GetFileNameAbs() } };
                ps.Start();
            }
        }

        /// <summary>
        /// 除外行の選択
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnIgnoreRange_Click(object sender, EventArgs e) {
            try {
                using (new WaitCursor()) {
                    var excelManager = ExcelManager.GetInstance();
                    var ret = excelManager.SelectIgnoreRange(Model.GetFileNameAbs(), Model.AreaType, Model.AreaName, Model.RangeType, Model.RangeStart, Model.RangeEnd);
                    if (ret != null) {
                        txtIgnoreRange.Text = ret;
                    }
                }
            } catch (ApplicationException ex) {
                MessageBox.Show(ex.Message);
            }
        }
        #endregion

        #region 画面のコントロールのコンテキストメニュー処理
        private void menuCopy_Click(object sender, EventArgs e) {
            // Puts the model on the clipboard with copy set to true, so the data stays after the
            // application exits.
            Clipboard.SetDataObject(Model, true);
        }

        private void menuPaste_Click(object sender, EventArgs e) {
            var data = Clipboard.GetDataObject();
            // Pastes only when the clipboard holds the model's exact type; the setter then swaps
            // the model and refreshes the screen.
            if (data != null && data.GetDataPresent(Model.GetType())) {
                var clone = data.GetData(Model.GetType()) as ProjectFileModel;
                Model = clone;
            }
        }
        #endregion

        #region ドラッグドロップ
        private void cmbFile_MouseEnter(object sender, EventArgs e) {
            // Shows the full file name 20 pixels below the box for 10,000 ms, or 10 seconds.
            toolTip1.Show(Model.FileName, cmbFile, 0, 20, 10000);
        }

        private void cmbFile_MouseLeave(object sender, EventArgs e) {
            // Leaving the box clears its tooltip.
            toolTip1.Show(null, cmbFile);
        }

        private void cmbFile_DragEnter(object sender, DragEventArgs e) {
            string[] names = getFileNames(e);
            if (names != null && names.Any()) {
                // The copy cursor appears only when at least one dragged path exists; otherwise
                // the drag effect stays None.
                e.Effect = DragDropEffects.Copy;
            }
        }

        private void cmbFile_DragDrop(object sender, DragEventArgs e) {
            string[] items = getFileNames(e);
            // WinForms raises DragDrop only after the drag was accepted, which needed a non-empty
            // list, so First has an element; setting Text passes the path on through the combo
            // box's binding.
            cmbFile.Text = items.First();
        }

        private string[] getFileNames(DragEventArgs e) {
            // File-drop data is preferred over text; text is split into lines at "\n", and only
            // entries that exist as a file or directory are kept.
            if (e.Data.GetDataPresent(DataFormats.FileDrop)) {
                return ((string[])e.Data.GetData(DataFormats.FileDrop)).Where(a => File.Exists(a) || Directory.Exists(a)).ToArray();
            } else if (e.Data.GetDataPresent(DataFormats.Text)) {
                return (e.Data.GetData(DataFormats.Text) as string).Split("\n").Where(a => File.Exists(a) || Directory.Exists(a)).ToArray();
            }
            // Null when the data is neither a file drop nor text; callers check for null before
            // using the result.
            return null;
        }
        #endregion
    }
}
