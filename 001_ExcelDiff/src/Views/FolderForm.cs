/*
 * Shows the result of comparing two folders as a sortable list with one row per file, and offers a
 * context menu of actions on the selected rows. A FolderDiffModel is assigned through Model, which
 * rebuilds the list and then follows the model's FileDiffList so that later additions or resets
 * appear as they happen, even when they come from another thread. Each row keeps its FileDiffModel
 * in Tag, and every menu action reads the selection back through that Tag. updateStatus runs on
 * selection change and on activation, and enables menu items by their Tag strings ("File1Exist",
 * "File2Exist", "BothFileExist") according to which side of each selected file exists.
 */
using System;
using System.Diagnostics;
using System.Collections.Specialized;
using System.Linq;
using System.Windows.Forms;
using System.Threading.Tasks;
using ExcelDiff.Models;
using System.Collections.Generic;
using System.Drawing;
using ExcelDiffCmn.Extentions;
using Microsoft.WindowsAPICodePack.Dialogs;
using LibMessage;
using ExcelDiff.Properties;
using ExcelDiffCmn.Enums;

namespace ExcelDiff.Views {

    /// <summary>
    /// フォルダ用の差分表示フォーム
    /// </summary>
    public partial class FolderForm : Form {

        /// <summary>
        /// モデル
        /// </summary>
        private FolderDiffModel model;
        /// <summary>
        /// One comparer instance serves the whole list; the constructor gives it one mode per
        /// column, and the column-click handler changes its Column before each sort.
        /// </summary>
        private ListViewItemComparer listViewItemSorter = new ListViewItemComparer();

        /// <summary>
        /// フォーム<see cref="FolderForm"/>クラスのコンストラクタ
        /// </summary>
        public FolderForm() {
            // Must run first, because listView1 and every menu item used below are created here.
            this.InitializeComponent();

            #region listViewのソートの処理

            // ソートのためのコンパレータ
            this.listViewItemSorter.ColumnModes = new[] {
                ListViewItemComparer.ComparerMode.String,
                ListViewItemComparer.ComparerMode.String,
                ListViewItemComparer.ComparerMode.String,
                ListViewItemComparer.ComparerMode.String,
                ListViewItemComparer.ComparerMode.DateTime,
                ListViewItemComparer.ComparerMode.DateTime,
                ListViewItemComparer.ComparerMode.Integer,
                ListViewItemComparer.ComparerMode.Integer
            };
            // The eight ColumnModes above line up by index with the eight columns: name, folder,
            // result and extension as strings, the two write times as dates, and the two sizes as
            // integers. They also follow the sub-item order in createListViewItem.
            this.listView1.ListViewItemSorter = this.listViewItemSorter;

            // 列クリックによるソートのイベントを追加
            this.listView1.ColumnClick += (s, e) => {
                // e.Column is the clicked column's index, so it picks the matching entry in
                // ColumnModes.
                this.listViewItemSorter.Column = e.Column;
                this.listView1.Sort();
            };

            #endregion
        }

        /// <summary>
        /// モデルのプロパティ
        /// </summary>
        public FolderDiffModel Model {
            get => this.model;
            set {
                // Assigning the same model again does nothing, so the handler is not attached
                // twice and the list is not rebuilt without need.
                if (this.model != value) {
                    //アイテムの変更を監視する
                    if (this.model != null) {
                        // The old list is unhooked before the new one is hooked, so changes to a
                        // model no longer shown cannot add rows to this form.
                        this.model.FileDiffList.CollectionChanged -= this.FileDiffList_CollectionChanged;
                    }
                    this.model = value;
                    if (this.model != null) {
                        this.model.FileDiffList.CollectionChanged += this.FileDiffList_CollectionChanged;
                    }

                    // 表示を更新
                    this.OnModelChanged();
                }
            }
        }

        /// <summary>
        /// メインフォームオブジェクト
        /// </summary>
        private MainForm mainForm => this.ParentForm as MainForm;

        /// <summary>
        /// 選択されたモデル
        /// </summary>
        private FileDiffModel selectedModel => this.selectedModels.FirstOrDefault();

        /// <summary>
        /// 選択されたモデル
        /// </summary>
        private FileDiffModel[] selectedModels => this.listView1.SelectedItems.OfType<ListViewItem>().Select(a => a.Tag as FileDiffModel).ToArray();

        /// <summary>
        /// コントロールの利用可否を設定する
        /// </summary>
        /// <param name="enable"></param>
        public void SetEnable(bool enable) {
            // Only the strip and its top-level items are set here. updateStatus, which runs on
            // selection change and activation, sets every menu item and sub-item back to enabled,
            // so this state holds only until then.
            this.contextMenuStrip1.Enabled = enable;
            this.contextMenuStrip1.Items.Cast<ToolStripItem>()
                  .ToList()
                  .ForEach(a => a.Enabled = enable);
        }

        #region コントロールの表示更新系

        /// <summary>
        /// モデルが変更したとき
        /// </summary>
        private void OnModelChanged() {
            // The caption joins both target names, e.g. "A - B". The two read-only boxes show each
            // name on its own.
            this.Text = this.model.TargetName1 + " - " + this.model.TargetName2;
            this.textBox1.Text = this.model.TargetName1;
            this.textBox2.Text = this.model.TargetName2;

            // The list is cleared and refilled from the whole collection, because a newly assigned
            // model may already hold results.
            this.listView1.Items.Clear();
            foreach (var fileDiff in this.model.FileDiffList) {
                this.listView1.Items.Add(createListViewItem(fileDiff));
            }
        }

        /// <summary>
        /// ファイル比較結果リストビューの要素に変更があった場合のイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void FileDiffList_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e) {
            // The collection can change on a worker thread, and controls may only be touched on
            // the UI thread. Invoke is synchronous, so the thread that raised the change waits
            // until the rows are updated.
            if (this.InvokeRequired) {
                this.Invoke(new MethodInvoker(() => {
                    fileDiffListCollectionChanged(e);
                }));
            }
            else {
                fileDiffListCollectionChanged(e);
            }
        }

        /// <summary>
        /// ファイル比較リストビューが変更になったときの処理
        /// </summary>
        /// <param name="e"></param>
        private void fileDiffListCollectionChanged(NotifyCollectionChangedEventArgs e) {
            // Only Add and Reset are handled. Add appends one row per new item, in NewItems order,
            // and Reset empties the list. Remove, Move, Replace and any other action throw
            // ApplicationException, so the model must only append to the collection or clear it.
            switch (e.Action) {
                case NotifyCollectionChangedAction.Add: {
                        foreach (FileDiffModel fileDiff in e.NewItems.Cast<FileDiffModel>()) {
                            this.listView1.Items.Add(createListViewItem(fileDiff));
                        }
                        break;
                    }
                case NotifyCollectionChangedAction.Reset:
                    this.listView1.Items.Clear();
                    break;
                case NotifyCollectionChangedAction.Remove:
                case NotifyCollectionChangedAction.Move:
                default:
                    throw new ApplicationException();
            }
        }

        /// <summary>
        /// <see cref="ListViewItem"/>の作成
        /// </summary>
        /// <param name="fileDiffModel">ファイル比較モデル</param>
        /// <returns><see cref="ListViewItem"/></returns>
        private static ListViewItem createListViewItem(FileDiffModel fileDiffModel) {
            // ImageIndex uses the numeric value of FileDiffType, so those values must match
            // ImageList1, where entries 0 to 3 are keyed file1Only, file2Only, fileDiff and
            // fileSame. Sub-items are added in column order, and the sizes must be text that the
            // Integer mode of the comparer can read.
            return new ListViewItem(fileDiffModel.FileName) {
                ImageIndex = (int)fileDiffModel.FileDiffType,
                SubItems = {
                        fileDiffModel.FolderName,
                        fileDiffModel.FileDiffType.ToDisplayName(),
                        fileDiffModel.Extension,
                        fileDiffModel.LastWriteTime1.ToString(),
                        fileDiffModel.LastWriteTime2.ToString(),
                        fileDiffModel.FileSize1,
                        fileDiffModel.FileSize2
                    },
                Tag = fileDiffModel
            };
        }

        #endregion

        #region コントロールのイベント

        /// <summary>
        /// 差分の表示ダブルクリックのイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void listView1_DoubleClick(object sender, EventArgs e) {
            // PerformClick fires only while the item is enabled. A double-click on a File1Only row
            // does nothing, because updateStatus has disabled the BothFileExist-tagged
            // menuOpenProject.
            this.menuOpenProject.PerformClick();
        }

        /// <summary>
        /// 「プロジェクトとして開く」クリックのイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private async void openProjectToolStripMenuItem_Click(object sender, EventArgs e) {
            // false means the selected pairs are only opened; menuDiffAll passes true to compare
            // them.
            await this.openAndDiffAync(false);
        }

        /// <summary>
        /// エクセルで差分確認クリックのイベント
        /// </summary>
        /// <param name="diff">差分を確認するかどうか。falseで開くのみ。</param>
        /// <returns>イベントが帰ってくることを示すだけのTask</returns>
        private async Task openAndDiffAync(bool diff) {
            // Only FileDiff and FileSame rows are kept, because File1Only and File2Only rows have no
            // partner file. For example, selecting A (FileDiff), B (File1Only) and C (FileSame) gives
            // FileString1 = "A1\r\nC1" and FileString2 = "A2\r\nC2". Line n of each string forms a
            // pair.
            var selectModels = this.listView1.Items
                                    .OfType<ListViewItem>()
                                    .Where(a => a.Selected)
                                    .Select(a => a.Tag as FileDiffModel)
                                    .Where(a => a.FileDiffType == FileDiffType.FileDiff || a.FileDiffType == FileDiffType.FileSame);

            // selectModels is a lazy query, so it is run once for each string. Both runs walk the
            // list in the same order, which keeps line n of the two strings paired. With no
            // qualifying rows, both strings are empty.
            var batchModel = new BatchModel {
                FileString1 = string.Join("\r\n", selectModels.Select(a => a.FullFileName1)),
                FileString2 = string.Join("\r\n", selectModels.Select(a => a.FullFileName2))
            };
            // mainForm is the parent form cast to MainForm, and it is null if this form has
            // another parent.
            if (diff) {
                await batchModel.ExecDiff(this.mainForm);
            }
            else {
                await batchModel.ExecOpen(this.mainForm);
            }
        }

        /// <summary>
        /// すべての差分をみるのクリックイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private async void menuDiffAll_Click(object sender, EventArgs e) {
            await this.openAndDiffAync(true);
        }

        /// <summary>
        /// 登録済みで開くの、両方クリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuOpenRegisteredBoth_Click(object sender, EventArgs e) {
            // The first files of all selected rows are opened first, then the second files. An
            // error on one file is shown and the rest still open.
            this.openRegistered(0);
            this.openRegistered(1);
        }

        /// <summary>
        /// 登録済みで開くの、元クリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuOpenRegistered1_Click(object sender, EventArgs e) {
            this.openRegistered(0);
        }

        /// <summary>
        /// 登録済みで開くの、先クリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuOpenRegistered2_Click(object sender, EventArgs e) {
            this.openRegistered(1);
        }

        /// <summary>
        /// ファイルを開く
        /// </summary>
        /// <param name="index">元なら0</param>
        private void openRegistered(int index) {
            foreach (FileDiffModel model in this.selectedModels) {
                try {
                    // Process.Start is given just the path, so the file opens with the program
                    // registered for its type.
                    Process.Start(index == 0 ? model.FullFileName1 : model.FullFileName2);
                }
                catch (Exception ex) {
                    ex.ShowException();
                }
            }
        }

        /// <summary>
        /// エクスプローラで開くの、両方クリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuOpenExplorerBoth_Click(object sender, EventArgs e) {
            // As with opening, every selected row gets an Explorer window for its first file, then
            // another for its second file.
            this.openExplorer(0);
            this.openExplorer(1);
        }

        /// <summary>
        /// エクスプローラで開くの、元クリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuOpenExplorer1_Click(object sender, EventArgs e) {
            this.openExplorer(0);
        }

        /// <summary>
        /// エクスプローラで開くの、先クリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuOpenExplorer2_Click(object sender, EventArgs e) {
            this.openExplorer(1);
        }

        /// <summary>
        /// エクスプローラでファイルを開く
        /// </summary>
        /// <param name="index">0なら第一引数を開く</param>
        private void openExplorer(int index) {
            foreach (var model in this.selectedModels) {
                var fileName = index == 0 ? model.FullFileName1 : model.FullFileName2;
                // /select, opens the folder containing the file with the file highlighted. Each
                // selected row opens its own window. Where there is no Explorer (Mono on Linux) the
                // failure is shown, as openRegistered does.
                try {
                    Process.Start("EXPLORER.EXE", "/select," + fileName);
                }
                catch (Exception ex) {
                    ex.ShowException();
                }
            }
        }

        /// <summary>
        /// マクロを出力の、両方クリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuExportMacroBoth_Click(object sender, EventArgs e) {
            // Each selected row asks for a folder once for its first file and again for its second
            // file.
            this.exportMacro(0);
            this.exportMacro(1);
        }

        /// <summary>
        /// マクロを出力の、元クリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuExportMacro1_Click(object sender, EventArgs e) {
            this.exportMacro(0);
        }

        /// <summary>
        /// マクロを出力の、先クリック
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuExportMacro2_Click(object sender, EventArgs e) {
            this.exportMacro(1);
        }

        /// <summary>
        /// 選択したフォルダにマクロを出力する
        /// </summary>
        /// <param name="index">0なら第一引数のファイル</param>
        private void exportMacro(int index) {
            // A modal folder picker opens for each selected file, with the file name put into the
            // prompt. Cancelling skips only that file and the loop goes on to the next.
            foreach (var model in this.selectedModels) {
                var fileName = index == 0 ? model.FullFileName1 : model.FullFileName2;
                using (var dialog = new CommonOpenFileDialog(string.Format(Resources.msg_SelectFolderForMacro, fileName))) {
                    dialog.IsFolderPicker = true;
                    if (dialog.ShowDialog() == CommonFileDialogResult.Ok) {
                        // The chosen folder path is passed with the workbook path to the shared
                        // ExcelManager instance.
                        ExcelManager.GetInstance().ExportMacro(fileName, dialog.FileName);
                    }
                }
            }
        }

        /// <summary>
        /// パスをクリップボードにコピー、両方
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void bothToolStripMenuItem_Click(object sender, EventArgs e) {
            // Only the first selected row is used, even when several are selected. Both of its
            // paths are copied, separated by CRLF. Passing true keeps the data on the clipboard
            // after the application exits.
            if (this.selectedModel == null) {
                return;
            }
            Clipboard.SetDataObject(this.selectedModel.FullFileName1 + "\r\n" + this.selectedModel.FullFileName2, true);
        }

        /// <summary>
        /// パスをクリップボードにコピー、元
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuCopyFilePath1_Click(object sender, EventArgs e) {
            this.copyFilePath(0);
        }

        /// <summary>
        /// パスをクリップボードにコピー、先
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuCopyFilePath2_Click(object sender, EventArgs e) {
            this.copyFilePath(1);
        }

        /// <summary>
        /// パスをクリップボードにコピー
        /// </summary>
        /// <param name="index">0の場合は第一引数</param>
        private void copyFilePath(int index) {
            // The first selected row's path is copied: index 0 gives the first file and any other
            // value the second.
            if (this.selectedModel == null) {
                return;
            }
            Clipboard.SetDataObject(index == 0 ? this.selectedModel.FullFileName1 : this.selectedModel.FullFileName2, true);
        }

        /// <summary>
        /// 別のファイルと比較
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menuDiffAnother_Click(object sender, EventArgs e) {
            // Up to three paths are collected into OpenModel slots 0 to 2, in selection order. A
            // row with one side adds that side's path, and a row with both sides adds two paths.
            var openModel = new OpenModel();
            int position = 0;
            foreach (FileDiffModel model in this.selectedModels) {
                if (model.FileDiffType == FileDiffType.File1Only) {
                    openModel.SetTargetName(position, model.FullFileName1);
                    position++;
                }
                else if (model.FileDiffType == FileDiffType.File2Only) {
                    openModel.SetTargetName(position, model.FullFileName2);
                    position++;
                }
                else {
                    openModel.SetTargetName(position, model.FullFileName1);
                    position++;
                    // This check inside the two-path branch stops a third slot from being followed
                    // by a fourth. For example, selecting FileDiff row A, then FileSame row C,
                    // fills A1, A2, C1 and stops here before C2.
                    if (position == 3) {
                        break;
                    }
                    openModel.SetTargetName(position, model.FullFileName2);
                    position++;
                }
                if (position == 3) {
                    break;
                }
            }

            // The new OpenForm becomes a child of the same MDI parent. With no selection it opens
            // with an empty model.
            new OpenForm {
                Model = openModel,
                MdiParent = this.MdiParent
            }.Show();
        }

        #endregion

        #region ステータス変更系

        /// <summary>
        /// 選択している項目が変更になったとき
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void listView1_SelectedIndexChanged(object sender, EventArgs e) {
            this.updateStatus();
        }

        /// <summary>
        /// コンテキストメニューの状態が変更になったときの処理
        /// </summary>
        private void updateStatus() {
            // Union joins the top-level items and their direct sub-items, and drops duplicates.
            // The three Tag groups come from the Tag strings set in InitializeComponent. The
            // queries are lazy and read the current menu each time they are enumerated.
            var topMenuItems = this.contextMenuStrip1.Items.OfType<ToolStripMenuItem>();
            var menuItems = topMenuItems.Union(topMenuItems.SelectMany(a => a.DropDownItems.OfType<ToolStripMenuItem>()));
            var file1ExistItems = menuItems.Where(a => a.Tag?.ToString() == "File1Exist");
            var file2ExistItems = menuItems.Where(a => a.Tag?.ToString() == "File2Exist");
            var bothFileExistItems = menuItems.Where(a => a.Tag?.ToString() == "BothFileExist");

            // いったん、すべて有効
            menuItems.ToList()
                   .ForEach(a => a.Enabled = true);

            // 差分表示がファイルの数だけ実行
            foreach (var model in this.selectedModels) {

                // エクセルファイルじゃないなら、マクロ出力を無効
                if (!model.FileName.IsExcel()) {
                    // One non-Excel file among the selected rows is enough to disable all three
                    // macro items.
                    this.menuExportMacroBoth.Enabled = false;
                    this.menuExportMacro1.Enabled = false;
                    this.menuExportMacro2.Enabled = false;
                }

                // Rules from several rows add up. Selecting one File1Only row and one File2Only
                // row disables all three tagged groups, and only untagged items such as
                // menuDiffAnother stay enabled.
                if (model.FileDiffType == FileDiffType.File1Only) {
                    file2ExistItems.ToList()
                                 .ForEach(a => a.Enabled = false);
                    bothFileExistItems.ToList()
                                   .ForEach(a => a.Enabled = false);

                }
                else if (model.FileDiffType == FileDiffType.File2Only) {
                    file1ExistItems.ToList()
                                .ForEach(a => a.Enabled = false);
                    bothFileExistItems.ToList()
                                   .ForEach(a => a.Enabled = false);
                }
            }

            // サブメニューを持つ項目は、有効な子が存在する場合のみ有効
            foreach (var toolStripItem in topMenuItems) {
                // A parent with sub-items takes its state from them. For example, when File1Exist,
                // File2Exist and BothFileExist are all disabled, menuOpenExplorer is disabled too.
                // Items without sub-items, such as menuOpenProject, keep the state set above.
                // MainForm's all-pages button then copies menuDiffAll's state.
                var childItems = toolStripItem.DropDownItems.Cast<ToolStripItem>();
                if (childItems.Any()) {
                    toolStripItem.Enabled = childItems.Any(a => a.Enabled);
                }
            }

            (this.ParentForm as MainForm).mbtnAllPages.Enabled = this.menuDiffAll.Enabled;
        }

        /// <summary>
        /// リストビュー上にキーイベント
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void listView1_KeyDown(object sender, KeyEventArgs e) {
            // Enter works like a double-click and obeys the same enabled state of menuOpenProject.
            if (e.KeyCode == Keys.Return) {
                this.menuOpenProject.PerformClick();
            }
        }

        /// <summary>
        /// フォーム上にフォーカスが当たったときの表示
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void FolderForm_Activated(object sender, EventArgs e) {
            // Activation refreshes the menu state, so MainForm's all-pages button matches the form
            // that now has focus.
            this.updateStatus();
        }

        /// <summary>
        /// フォーム上にロードされたときの表示
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void FolderForm_Load(object sender, EventArgs e) {
            // The Icon is replaced with a clone, so this form holds its own Icon object rather
            // than the one loaded from resources.
            this.Icon = this.Icon.Clone() as Icon;
        }

        #endregion

        /// <summary>
        /// <see cref="FolderForm"/>のコントロールを初期化する
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FolderForm));
            this.listView1 = new System.Windows.Forms.ListView();
            this.headファイル名 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.headディレクトリ名 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.head比較結果 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.head拡張子 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.head更新日時1 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.head更新日時2 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.headサイズ1 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.headサイズ2 = ((System.Windows.Forms.ColumnHeader)(new System.Windows.Forms.ColumnHeader()));
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.menuOpenProject = new System.Windows.Forms.ToolStripMenuItem();
            this.menuDiffAll = new System.Windows.Forms.ToolStripMenuItem();
            this.menuOpenRegistered = new System.Windows.Forms.ToolStripMenuItem();
            this.menuOpenRegistered1 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuOpenRegistered2 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuOpenExplorer = new System.Windows.Forms.ToolStripMenuItem();
            this.menuOpenExplorerBoth = new System.Windows.Forms.ToolStripMenuItem();
            this.menuOpenExplorer1 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuOpenExplorer2 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuExportMacro = new System.Windows.Forms.ToolStripMenuItem();
            this.menuExportMacroBoth = new System.Windows.Forms.ToolStripMenuItem();
            this.menuExportMacro1 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuExportMacro2 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuDiffAnother = new System.Windows.Forms.ToolStripMenuItem();
            this.menuCopyFilePath = new System.Windows.Forms.ToolStripMenuItem();
            this.bothToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.menuCopyFilePath1 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuCopyFilePath2 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
            this.selectAllItemsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ungroupItemsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.ImageList1 = new System.Windows.Forms.ImageList(this.components);
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.tableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.textBox1 = new System.Windows.Forms.TextBox();
            this.textBox2 = new System.Windows.Forms.TextBox();
            this.contextMenuStrip1.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.tableLayoutPanel2.SuspendLayout();
            this.SuspendLayout();
            // 
            // listView1
            // 
            this.listView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.headファイル名,
            this.headディレクトリ名,
            this.head比較結果,
            this.head拡張子,
            this.head更新日時1,
            this.head更新日時2,
            this.headサイズ1,
            this.headサイズ2});
            this.listView1.ContextMenuStrip = this.contextMenuStrip1;
            resources.ApplyResources(this.listView1, "listView1");
            this.listView1.FullRowSelect = true;
            this.listView1.HideSelection = false;
            this.listView1.Name = "listView1";
            this.listView1.SmallImageList = this.ImageList1;
            this.listView1.UseCompatibleStateImageBehavior = false;
            this.listView1.View = System.Windows.Forms.View.Details;
            this.listView1.SelectedIndexChanged += new System.EventHandler(this.listView1_SelectedIndexChanged);
            this.listView1.DoubleClick += new System.EventHandler(this.listView1_DoubleClick);
            this.listView1.KeyDown += new System.Windows.Forms.KeyEventHandler(this.listView1_KeyDown);
            // 
            // headファイル名
            // 
            resources.ApplyResources(this.headファイル名, "headファイル名");
            // 
            // headディレクトリ名
            // 
            resources.ApplyResources(this.headディレクトリ名, "headディレクトリ名");
            // 
            // head比較結果
            // 
            resources.ApplyResources(this.head比較結果, "head比較結果");
            // 
            // head拡張子
            // 
            resources.ApplyResources(this.head拡張子, "head拡張子");
            // 
            // head更新日時1
            // 
            resources.ApplyResources(this.head更新日時1, "head更新日時1");
            // 
            // head更新日時2
            // 
            resources.ApplyResources(this.head更新日時2, "head更新日時2");
            // 
            // headサイズ1
            // 
            resources.ApplyResources(this.headサイズ1, "headサイズ1");
            // 
            // headサイズ2
            // 
            resources.ApplyResources(this.headサイズ2, "headサイズ2");
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuOpenProject,
            this.menuDiffAll,
            this.menuOpenRegistered,
            this.menuOpenExplorer,
            this.menuExportMacro,
            this.menuDiffAnother,
            this.menuCopyFilePath,
            this.toolStripMenuItem1,
            this.selectAllItemsToolStripMenuItem,
            this.ungroupItemsToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            resources.ApplyResources(this.contextMenuStrip1, "contextMenuStrip1");
            // 
            // menuOpenProject
            // 
            resources.ApplyResources(this.menuOpenProject, "menuOpenProject");
            this.menuOpenProject.Name = "menuOpenProject";
            this.menuOpenProject.Tag = "BothFileExist";
            this.menuOpenProject.Click += new System.EventHandler(this.openProjectToolStripMenuItem_Click);
            // 
            // menuDiffAll
            // 
            resources.ApplyResources(this.menuDiffAll, "menuDiffAll");
            this.menuDiffAll.Name = "menuDiffAll";
            this.menuDiffAll.Tag = "BothFileExist";
            this.menuDiffAll.Click += new System.EventHandler(this.menuDiffAll_Click);
            // 
            // menuOpenRegistered
            // 
            this.menuOpenRegistered.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuOpenRegistered1,
            this.menuOpenRegistered2});
            this.menuOpenRegistered.Image = global::ExcelDiff.Properties.Resources.Excel;
            this.menuOpenRegistered.Name = "menuOpenRegistered";
            resources.ApplyResources(this.menuOpenRegistered, "menuOpenRegistered");
            // 
            // menuOpenRegistered1
            // 
            this.menuOpenRegistered1.Image = global::ExcelDiff.Properties.Resources.file1View;
            this.menuOpenRegistered1.Name = "menuOpenRegistered1";
            resources.ApplyResources(this.menuOpenRegistered1, "menuOpenRegistered1");
            this.menuOpenRegistered1.Tag = "File1Exist";
            this.menuOpenRegistered1.Click += new System.EventHandler(this.menuOpenRegistered1_Click);
            // 
            // menuOpenRegistered2
            // 
            this.menuOpenRegistered2.Image = global::ExcelDiff.Properties.Resources.file2View;
            this.menuOpenRegistered2.Name = "menuOpenRegistered2";
            resources.ApplyResources(this.menuOpenRegistered2, "menuOpenRegistered2");
            this.menuOpenRegistered2.Tag = "File2Exist";
            this.menuOpenRegistered2.Click += new System.EventHandler(this.menuOpenRegistered2_Click);
            // 
            // menuOpenExplorer
            // 
            this.menuOpenExplorer.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuOpenExplorerBoth,
            this.menuOpenExplorer1,
            this.menuOpenExplorer2});
            resources.ApplyResources(this.menuOpenExplorer, "menuOpenExplorer");
            this.menuOpenExplorer.Name = "menuOpenExplorer";
            // 
            // menuOpenExplorerBoth
            // 
            this.menuOpenExplorerBoth.Image = global::ExcelDiff.Properties.Resources.fileBothView;
            this.menuOpenExplorerBoth.Name = "menuOpenExplorerBoth";
            resources.ApplyResources(this.menuOpenExplorerBoth, "menuOpenExplorerBoth");
            this.menuOpenExplorerBoth.Tag = "BothFileExist";
            this.menuOpenExplorerBoth.Click += new System.EventHandler(this.menuOpenExplorerBoth_Click);
            // 
            // menuOpenExplorer1
            // 
            this.menuOpenExplorer1.Image = global::ExcelDiff.Properties.Resources.file1View;
            this.menuOpenExplorer1.Name = "menuOpenExplorer1";
            resources.ApplyResources(this.menuOpenExplorer1, "menuOpenExplorer1");
            this.menuOpenExplorer1.Tag = "File1Exist";
            this.menuOpenExplorer1.Click += new System.EventHandler(this.menuOpenExplorer1_Click);
            // 
            // menuOpenExplorer2
            // 
            this.menuOpenExplorer2.Image = global::ExcelDiff.Properties.Resources.file2View;
            this.menuOpenExplorer2.Name = "menuOpenExplorer2";
            resources.ApplyResources(this.menuOpenExplorer2, "menuOpenExplorer2");
            this.menuOpenExplorer2.Tag = "File2Exist";
            this.menuOpenExplorer2.Click += new System.EventHandler(this.menuOpenExplorer2_Click);
            // 
            // menuExportMacro
            // 
            this.menuExportMacro.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuExportMacroBoth,
            this.menuExportMacro1,
            this.menuExportMacro2});
            resources.ApplyResources(this.menuExportMacro, "menuExportMacro");
            this.menuExportMacro.Name = "menuExportMacro";
            // 
            // menuExportMacroBoth
            // 
            this.menuExportMacroBoth.Image = global::ExcelDiff.Properties.Resources.fileBothView;
            this.menuExportMacroBoth.Name = "menuExportMacroBoth";
            resources.ApplyResources(this.menuExportMacroBoth, "menuExportMacroBoth");
            this.menuExportMacroBoth.Tag = "BothFileExist";
            this.menuExportMacroBoth.Click += new System.EventHandler(this.menuExportMacroBoth_Click);
            // 
            // menuExportMacro1
            // 
            this.menuExportMacro1.Image = global::ExcelDiff.Properties.Resources.file1View;
            this.menuExportMacro1.Name = "menuExportMacro1";
            resources.ApplyResources(this.menuExportMacro1, "menuExportMacro1");
            this.menuExportMacro1.Tag = "File1Exist";
            this.menuExportMacro1.Click += new System.EventHandler(this.menuExportMacro1_Click);
            // 
            // menuExportMacro2
            // 
            this.menuExportMacro2.Image = global::ExcelDiff.Properties.Resources.file2View;
            this.menuExportMacro2.Name = "menuExportMacro2";
            resources.ApplyResources(this.menuExportMacro2, "menuExportMacro2");
            this.menuExportMacro2.Tag = "File2Exist";
            this.menuExportMacro2.Click += new System.EventHandler(this.menuExportMacro2_Click);
            // 
            // menuDiffAnother
            // 
            this.menuDiffAnother.Name = "menuDiffAnother";
            resources.ApplyResources(this.menuDiffAnother, "menuDiffAnother");
            this.menuDiffAnother.Click += new System.EventHandler(this.menuDiffAnother_Click);
            // 
            // menuCopyFilePath
            // 
            this.menuCopyFilePath.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.bothToolStripMenuItem,
            this.menuCopyFilePath1,
            this.menuCopyFilePath2});
            this.menuCopyFilePath.Name = "menuCopyFilePath";
            resources.ApplyResources(this.menuCopyFilePath, "menuCopyFilePath");
            // 
            // bothToolStripMenuItem
            // 
            this.bothToolStripMenuItem.Image = global::ExcelDiff.Properties.Resources.fileBothView;
            this.bothToolStripMenuItem.Name = "bothToolStripMenuItem";
            resources.ApplyResources(this.bothToolStripMenuItem, "bothToolStripMenuItem");
            this.bothToolStripMenuItem.Tag = "BothFileExist";
            this.bothToolStripMenuItem.Click += new System.EventHandler(this.bothToolStripMenuItem_Click);
            // 
            // menuCopyFilePath1
            // 
            this.menuCopyFilePath1.Image = global::ExcelDiff.Properties.Resources.file1View;
            this.menuCopyFilePath1.Name = "menuCopyFilePath1";
            resources.ApplyResources(this.menuCopyFilePath1, "menuCopyFilePath1");
            this.menuCopyFilePath1.Tag = "File1Exist";
            this.menuCopyFilePath1.Click += new System.EventHandler(this.menuCopyFilePath1_Click);
            // 
            // menuCopyFilePath2
            // 
            this.menuCopyFilePath2.Image = global::ExcelDiff.Properties.Resources.file2View;
            this.menuCopyFilePath2.Name = "menuCopyFilePath2";
            resources.ApplyResources(this.menuCopyFilePath2, "menuCopyFilePath2");
            this.menuCopyFilePath2.Tag = "File2Exist";
            this.menuCopyFilePath2.Click += new System.EventHandler(this.menuCopyFilePath2_Click);
            // 
            // toolStripMenuItem1
            // 
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            resources.ApplyResources(this.toolStripMenuItem1, "toolStripMenuItem1");
            // 
            // selectAllItemsToolStripMenuItem
            // 
            this.selectAllItemsToolStripMenuItem.Name = "selectAllItemsToolStripMenuItem";
            resources.ApplyResources(this.selectAllItemsToolStripMenuItem, "selectAllItemsToolStripMenuItem");
            // 
            // ungroupItemsToolStripMenuItem
            // 
            this.ungroupItemsToolStripMenuItem.Name = "ungroupItemsToolStripMenuItem";
            resources.ApplyResources(this.ungroupItemsToolStripMenuItem, "ungroupItemsToolStripMenuItem");
            // 
            // ImageList1
            // 
            this.ImageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ImageList1.ImageStream")));
            this.ImageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.ImageList1.Images.SetKeyName(0, "file1Only");
            this.ImageList1.Images.SetKeyName(1, "file2Only");
            this.ImageList1.Images.SetKeyName(2, "fileDiff");
            this.ImageList1.Images.SetKeyName(3, "fileSame");
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(this.tableLayoutPanel1, "tableLayoutPanel1");
            this.tableLayoutPanel1.Controls.Add(this.listView1, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.tableLayoutPanel2, 0, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            // 
            // tableLayoutPanel2
            // 
            resources.ApplyResources(this.tableLayoutPanel2, "tableLayoutPanel2");
            this.tableLayoutPanel2.Controls.Add(this.textBox1, 0, 0);
            this.tableLayoutPanel2.Controls.Add(this.textBox2, 1, 0);
            this.tableLayoutPanel2.Name = "tableLayoutPanel2";
            // 
            // textBox1
            // 
            resources.ApplyResources(this.textBox1, "textBox1");
            this.textBox1.Name = "textBox1";
            this.textBox1.ReadOnly = true;
            // 
            // textBox2
            // 
            resources.ApplyResources(this.textBox2, "textBox2");
            this.textBox2.Name = "textBox2";
            this.textBox2.ReadOnly = true;
            // 
            // FolderForm
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanel1);
            this.Name = "FolderForm";
            this.ShowInTaskbar = false;
            this.Activated += new System.EventHandler(this.FolderForm_Activated);
            this.Load += new System.EventHandler(this.FolderForm_Load);
            this.contextMenuStrip1.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel2.ResumeLayout(false);
            this.tableLayoutPanel2.PerformLayout();
            this.ResumeLayout(false);

        }

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        protected override void Dispose(bool disposing) {
            // components owns contextMenuStrip1 and ImageList1, because both were created with it
            // in InitializeComponent. Disposing it here releases them together with the form.
            if (disposing && this.components != null) {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region デザイナで追加されたコントロール

        private System.ComponentModel.IContainer components;
        /// <summary>
        /// listView1 is internal rather than private, so other classes in the assembly can reach
        /// it.
        /// </summary>
        internal ListView listView1;
        internal ColumnHeader headファイル名;
        internal ColumnHeader headディレクトリ名;
        internal ColumnHeader head比較結果;
        internal ColumnHeader head拡張子;
        internal ImageList ImageList1;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private ColumnHeader head更新日時1;
        private ColumnHeader head更新日時2;
        private ColumnHeader headサイズ1;
        private ColumnHeader headサイズ2;
        private TableLayoutPanel tableLayoutPanel2;
        private TextBox textBox1;
        private TextBox textBox2;
        private ContextMenuStrip contextMenuStrip1;
        /// <summary>
        /// menuOpenProject is tagged BothFileExist and is also the target for double-click and
        /// Enter on the list.
        /// </summary>
        private ToolStripMenuItem menuOpenProject;
        private ToolStripMenuItem menuOpenRegistered;
        private ToolStripMenuItem menuOpenExplorer;
        private ToolStripMenuItem menuExportMacro;
        private ToolStripMenuItem menuDiffAnother;
        private ToolStripMenuItem menuCopyFilePath;
        private ToolStripSeparator toolStripMenuItem1;
        private ToolStripMenuItem selectAllItemsToolStripMenuItem;
        private ToolStripMenuItem ungroupItemsToolStripMenuItem;
        private ToolStripMenuItem menuOpenRegistered1;
        private ToolStripMenuItem menuOpenRegistered2;
        private ToolStripMenuItem menuOpenExplorer1;
        private ToolStripMenuItem menuOpenExplorer2;
        private ToolStripMenuItem menuExportMacro1;
        private ToolStripMenuItem menuExportMacro2;
        private ToolStripMenuItem menuCopyFilePath1;
        private ToolStripMenuItem menuCopyFilePath2;
        private ToolStripMenuItem menuOpenExplorerBoth;
        private ToolStripMenuItem menuExportMacroBoth;
        private ToolStripMenuItem bothToolStripMenuItem;
        /// <summary>
        /// menuDiffAll is public, and updateStatus copies its Enabled state onto MainForm's
        /// mbtnAllPages.
        /// </summary>
        public ToolStripMenuItem menuDiffAll;

        #endregion
    }
}
