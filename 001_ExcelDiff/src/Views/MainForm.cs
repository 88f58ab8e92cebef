/*
 * Hosts the application's MDI shell. At construction it restores settings, the UI language, the
 * window size and the recent-project list, and binds the option combo box. It opens project,
 * folder, batch and open-dialog child forms from menus, the recent list, drag and drop or
 * command-line arguments, and UpdateStatus re-enables menu items whenever the active child
 * changes. Long-running work reports through CreateProgressInfo or CreateProgressDiffInfo: the
 * first report or diff start disables all menus and child forms through setEnable, and the end
 * callback re-enables them. Load runs the license prompt, then either a background update check or
 * the command-line comparison, and closing is refused while any project or folder model is
 * executing.
 */
using ExcelDiff.Extentions;
using ExcelDiff.Models;
using ExcelDiff.Properties;
using ExcelDiff.Views.Controls;
using ExcelDiffCmn;
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;
using LibAssembly;
using LibMessage;
using log4net;
using Microsoft.WindowsAPICodePack.Taskbar;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
	public class MainForm : Form
	{
		/// <summary>
		/// Recent-project submenu, built in the constructor over menuRecentProjects and written
		/// back to the registry in MainForm_FormClosed.
		/// </summary>
		private MruStripMenu mruMenu;

		//プロジェクトリスト登録情報
		private static string mruRegKey = @"SOFTWARE\SYSALIO SYSTEMS\ExcelDiff";
		/// <summary>
		/// メインフォームのウィンドウサイズを管理するクラス
		/// </summary>
		private FormSizeManager sizeManager;
		/// <summary>
		/// Designer component container; Dispose releases it together with the tooltip and image
		/// list created against it.
		/// </summary>
		private IContainer components;
		private MenuStripEx menuStrip;
		private ToolStrip toolStrip;
		private ToolStripSeparator toolStripSeparator3;
		private ToolStripSeparator toolStripSeparator8;
		private ToolStripMenuItem aboutToolStripMenuItem;
		private ToolStripMenuItem mbtnHorizontal;
		private ToolStripMenuItem fileMenu;
		private ToolStripMenuItem mbtnNewProject;
		private ToolStripMenuItem mbtnOpen;
		private ToolStripMenuItem mbtnSave;
		private ToolStripMenuItem mbtnSaveAs;
		private ToolStripMenuItem mbtnExit;
		private ToolStripMenuItem toolsMenu;
		private ToolStripMenuItem windowsMenu;
		private ToolStripMenuItem mbtnCascade;
		private ToolStripMenuItem mbtnVertical;
		private ToolStripMenuItem mbtnArrangeIcons;
		private ToolStripMenuItem helpMenu;
		private ToolStripMenuItem indexToolStripMenuItem;
		private ToolStripSeparator toolStripSeparator4;
		private ToolTip toolTip;
		private ToolStripProgressBar tsProgressBar;
		private ToolStripButton tsBtnCancel;
		private ToolStripLabel tsLabelStatus;
		private ToolStripMenuItem mbtnOpenProject;
		private ToolStripMenuItem mbtnBatchComparison;
		private ToolStripMenuItem mbtnClose;
		private ToolStripMenuItem mbtnOpenResultFolder;

		private ILog logger = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

		/// <summary>
		/// Cancellation source for the most recent CreateProgressInfo operation; it is replaced on
		/// each call, so the cancel button and progressAction always act on the latest one.
		/// </summary>
		private CancellationTokenSource cts = new CancellationTokenSource();
		private CancellationTokenSource ctsDiff = new CancellationTokenSource();
		/// <summary>
		/// Shared option list model: the Tools combo box lists its List and writes the selection
		/// into CurrentItem, which the result-folder command and the command-line option switch
		/// also use.
		/// </summary>
		private OptionListModel optionList = OptionListModel.GetInstance();
		
		private ToolStripMenuItem viewToolStripMenuItem;
		private ToolStripMenuItem mbtnRefresh;
		private ToolStripSeparator toolStripMenuItem1;
		private ToolStripMenuItem mbtnOption;
		private ToolStripComboBox toolStripComboBox1;
		private ToolStripMenuItem btnLanguage;
		private ToolStripMenuItem btnLangAuto;
		private ToolStripMenuItem btnLangEng;
		private ToolStripMenuItem btnLangJap;
		private ImageList imageList1;
		public ToolStripMenuItem mbtnAllPages;
		private ToolStripMenuItem mbtnCurrentPage;
        private ToolStrip toolStrip1;
        private ToolStripSeparator toolStripMenuItem2;
		private ToolStripMenuItem menuRecentProjects;
		private ToolStripMenuItem updateToolStripMenuItem;
		private ToolStripSeparator toolStripMenuItem3;
		private ToolStripMenuItem mbtnOpenLogFolder;
		/// <summary>
		/// プロジェクトフォーム
		/// </summary>
		public IEnumerable<ProjectForm> ProjectForms => MdiChildren.OfType<ProjectForm>();

		/// <summary>
		/// フォルダフォーム
		/// </summary>
		public IEnumerable<FolderForm> FolderForms => MdiChildren.OfType<FolderForm>();
		
		/// <summary>
		/// バッチフォーム
		/// </summary>
		public IEnumerable<BatchForm> BatchForms => MdiChildren.OfType<BatchForm>();
		
		/// <summary>
		/// アクティブなプロジェクトフォーム
		/// </summary>
		private ProjectForm ActiveProjectForm => ActiveMdiChild as ProjectForm;

		/// <summary>
		/// アクティブなフォルダフォーム
		/// </summary>
		private FolderForm ActiveFolderForm => ActiveMdiChild as FolderForm;

		/// <summary>
		///  メインメニュー画面
		/// </summary>
		public MainForm()
		{
			logger.Info("MainForm Start");

			// The install date is written only when the registry has none (DateTime.MinValue), so
			// later starts keep the first value.
			if (Reg.GetInstallDate() == DateTime.MinValue) {
				Reg.SetInstallDate(DateTime.Today);
			}

			// Registered before any component is created and paired with MessageFilter.Revoke in
			// MainForm_FormClosed.
			MessageFilter.Register();

			// Must run before InitializeComponent, because ApplyResources reads the thread's
			// CurrentUICulture when each control is set up; changing the culture afterwards would
			// not relocalize existing controls.
			initializeLanguage();

			InitializeComponent();

			// Needs menuRecentProjects, so it can only be built after InitializeComponent.
			mruMenu = new MruStripMenu(menuRecentProjects, new MruStripMenu.ClickedHandler(OnMruFile), mruRegKey + @"\MRU", true, 16);

			// Settings.Upgrade carries settings over from a previous install once; the cleared
			// FirstTime flag is persisted only when MainForm_FormClosed calls Save.
			if (Settings.Default.FirstTime) {
				Settings.Default.Upgrade();
				Settings.Default.FirstTime = false;
			}

			//サイズ変更時に画面を自動で保存するFormSizeManagerのインスタンスを生成
			sizeManager = new FormSizeManager(this);
			//保存しているウィンドウサイズを取得
			sizeManager.WindowPosition = Settings.Default.WindowPosition;
			// Position and state must be assigned before Initialize so the restored values are
			// applied.
			sizeManager.WindowState = Settings.Default.WindowState;
			sizeManager.Initialize();

			btnLangAuto.Checked = Settings.Default.btnLangAuto_Checked;
			btnLangEng.Checked = Settings.Default.btnLangEng_Checked;
			btnLangJap.Checked = Settings.Default.btnLangJap_Checked;

			// SelectedValue is two-way bound to CurrentItem with OnPropertyChanged, so picking an
			// entry updates the model immediately, and a model change, such as the /option
			// argument in Load, moves the selection.
			var cb = toolStripComboBox1.ComboBox;
			cb.DataSource = optionList.List;
			cb.DisplayMember = "Name";
			cb.ValueMember = "Value";
			cb.DataBindings.Add("SelectedValue", optionList, nameof(OptionListModel.CurrentItem), false, DataSourceUpdateMode.OnPropertyChanged);

			menuStrip.UpdateToolStrip();

			// The progress strip stays hidden until progressAction receives its first report.
			toolStrip1.Visible = false;

			MdiChildActivate += MainForm_MdiChildActivate;

			UpdateStatus();

			logger.Info("MainForm End");
		}

		/// <summary>
		/// import recent files list
		/// </summary>
		private void OnMruFile(int number, String filename)
		{
			// An existing file opens as a project and its entry moves to the top; a missing file
			// only removes its entry; a read error is shown and leaves the entry in place.
			if (File.Exists(filename)) {
				try {
					using (new WaitCursor()) {
						var model = ProjectModel.Read(filename);
						new ProjectForm { Model = model, MdiParent = this }.Show();
						mruMenu.SetFirstFile(number);
					}
				} catch (Exception ex) {
					MyMessage.ShowException(ex);
				}
			} else {
				mruMenu.RemoveFile(number);
			}
		}
		/// <summary>
		/// With Auto off, English or Japanese is forced on the UI thread; if neither flag is set,
		/// Auto is switched back on so the three flags stay consistent. With Auto on, the system
		/// culture is left unchanged.
		/// </summary>
		private void initializeLanguage()
		{
			if (!Settings.Default.btnLangAuto_Checked) {
				if (Settings.Default.btnLangEng_Checked) {
					System.Threading.Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("en-US");
				} else if (Settings.Default.btnLangJap_Checked) {
					System.Threading.Thread.CurrentThread.CurrentUICulture = CultureInfo.CreateSpecificCulture("ja-JP");
				} else {
					Settings.Default.btnLangAuto_Checked = true;
				}
			}
		}

		/// <summary>
		/// Runs on every child activation, including when the last child closes and ActiveMdiChild
		/// becomes null.
		/// </summary>
		private void MainForm_MdiChildActivate(object sender, EventArgs e)
		{
			UpdateStatus();
		}

		/// <summary>
		/// メニューの状態更新
		/// </summary>
		public void UpdateStatus()
		{
			// Only one of ActiveProjectForm and ActiveFolderForm can be non-null, because both
			// cast the same ActiveMdiChild.
			mbtnClose.Enabled = ActiveProjectForm != null || ActiveFolderForm != null;
			mbtnSave.Enabled = ActiveProjectForm != null;
			mbtnSaveAs.Enabled = ActiveProjectForm != null;
			mbtnCurrentPage.Enabled = ActiveProjectForm != null;
			// While a folder form is active, All Pages keeps its current state; otherwise it
			// follows whether a project form is active.
			if (ActiveFolderForm == null) {
				mbtnAllPages.Enabled = ActiveProjectForm != null;
			}
			// Only project forms count here; open folder or batch forms alone leave the Windows
			// menu disabled.
			windowsMenu.Enabled = ProjectForms.Any();
			mbtnRefresh.Enabled = ActiveFolderForm != null;
		}

		/// <summary>
		/// 新規プロジェクト
		/// </summary>
		private void ShowNewForm(object sender, EventArgs e)
		{
			var form = new ProjectForm();
			form.NewProject();
			// NewProject supplies a default name, which is passed through GetNextIncrement
			// together with the names of every open project form.
			form.Model.ProjectName = form.Model.ProjectName.GetNextIncrement(ProjectForms.Select(a => a.Model.ProjectName));
			form.MdiParent = this;
			form.Show();
		}

		/// <summary>
		///  実行ボタン押下時処理
		/// </summary>
		private void mbtnOpen_Click(object sender, EventArgs e)
		{
			new OpenForm { MdiParent = this }.Show();
		}

		/// <summary>
		/// 差分実行情報生成
		/// </summary>
		public ProgressDiffInfo CreateProgressDiffInfo()
		{
			// Each call makes a new panel. It is docked into the form only when the diff starts,
			// the title shows the project name meanwhile, and at the end the title reverts to the
			// product name and the panel is disposed.
			var paneDiff = new DiffProgressPanel();
			paneDiff.DiffStartEvent += (ss, progInfo) => {
				Text = string.Format(Resources.msgDiffExecuting, progInfo.ProjectName);
				Controls.Add(paneDiff);
				paneDiff.Dock = DockStyle.Bottom;
				setEnable(false);
			};

			paneDiff.DiffEndEvent += (ss, errorFlag) => {
				Text = AssemblyHelper.Product;
				paneDiff.Visible = false;
				paneDiff.Dispose();
				setEnable(true);
			};

			return paneDiff.CreateProgressDiffInfo();
		}

		/// <summary>
		/// 進捗情報
		/// </summary>
		public ProgressInfo CreateProgressInfo()
		{
			// Both Progress<T> objects are created here on the UI thread, so they capture its
			// SynchronizationContext and progressAction and progressEndAction run on the UI thread
			// even when reports come from worker tasks.
			tsProgressBar.Value = 0;
			cts = new CancellationTokenSource();
			return new ProgressInfo(cts, new Progress<ProgressInfo>(progressAction), new Progress<bool>(progressEndAction));
		}

		/// <summary>
		/// 進捗表示のアクション
		/// </summary>
		private void progressAction(ProgressInfo progInfo)
		{
			// A positive value shows real progress, e.g. 40 gives a continuous bar at 40; zero or
			// a negative value switches to marquee, and the taskbar then mirrors the bar's last
			// value.
			if (progInfo.IntValue > 0) {
				tsProgressBar.Style = ProgressBarStyle.Continuous;
				tsProgressBar.Value = progInfo.IntValue;
			} else {
				tsProgressBar.Style = ProgressBarStyle.Marquee;
				tsProgressBar.MarqueeAnimationSpeed = 30;
			}
			TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal);
			TaskbarManager.Instance.SetProgressValue(tsProgressBar.Value, tsProgressBar.Maximum);

			// Once cancellation is requested the button stays disabled and the status keeps the
			// cancel message; later report messages are ignored.
			if (cts.IsCancellationRequested) {
				tsBtnCancel.Enabled = false;
				tsLabelStatus.Text = Resources.msgCancel;
			} else {
				tsBtnCancel.Enabled = true;
				if (!string.IsNullOrEmpty(progInfo.Message)) {
					tsLabelStatus.Text = progInfo.Message;
				}
			}
			// Only the first report of an operation shows the strip and locks the UI;
			// progressEndAction undoes both.
			if (!toolStrip1.Visible) {
				toolStrip1.Visible = true;
				setEnable(false);
			}
		}

		/// <summary>
		/// 進捗表示のアクション
		/// </summary>
		private void progressEndAction(bool errorFlag)
		{
			// After an error the taskbar button stays in the error state; success clears the
			// progress indicator.
			if (errorFlag) {
				TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Error);
			} else {
				TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress);
			}

			toolStrip1.Visible = false;
			setEnable(true);
		}

		private async void mbtnRefresh_Click(object sender, EventArgs e)
		{
			var form = ActiveFolderForm;
			if (form == null) return;

			await form.Model.ReadAsync(CreateProgressInfo());
		}

		private void mbtnOpenProject_Click(object sender, EventArgs e)
		{
			try {
				// The try surrounds the whole loop, so a failure reading one selected file stops
				// the files after it; files opened earlier stay open and remain in the recent
				// list.
				using (var dlg = new OpenFileDialog()) {
					dlg.Filter = Resources.FilterEDF;
					dlg.Multiselect = true;
					if (dlg.ShowDialog() == DialogResult.OK) {
						foreach (var filename in dlg.FileNames) {
							using (new WaitCursor()) {
								var model = ProjectModel.Read(filename);
								new ProjectForm { Model = model, MdiParent = this }.Show();
								mruMenu.AddFile(filename);
							}
						}
					}
				}
			} catch (Exception ex) {
				MyMessage.ShowException(ex);
			}
		}

		private void mbtnClose_Click(object sender, EventArgs e)
		{
			ActiveProjectForm?.Close();
			ActiveFolderForm?.Close();
		}

		private void ExitToolsStripMenuItem_Click(object sender, EventArgs e)
		{
			Close();
		}

		private void CascadeToolStripMenuItem_Click(object sender, EventArgs e)
		{
			LayoutMdi(MdiLayout.Cascade);
		}

		private void TileVerticalToolStripMenuItem_Click(object sender, EventArgs e)
		{
			LayoutMdi(MdiLayout.TileVertical);
		}

		private void TileHorizontalToolStripMenuItem_Click(object sender, EventArgs e)
		{
			LayoutMdi(MdiLayout.TileHorizontal);
		}

		private void ArrangeIconsToolStripMenuItem_Click(object sender, EventArgs e)
		{
			LayoutMdi(MdiLayout.ArrangeIcons);
		}

		private void CloseAllToolStripMenuItem_Click(object sender, EventArgs e)
		{
			// Closes every MDI child, including batch and open forms, not only project forms.
			foreach (var frm in MdiChildren) {
				frm.Close();
			}
		}

		/// <summary>
		/// SystemEvents.SessionEnding is a static event, so the handler is detached here to stop it
		/// referring to the closed form.
		/// </summary>
		private void MainForm_FormClosed(object sender, FormClosedEventArgs e)
		{
			//SessionEndingイベントハンドラを削除
			Microsoft.Win32.SystemEvents.SessionEnding -=
				new Microsoft.Win32.SessionEndingEventHandler(SystemEvents_SessionEnding);

			//現在のウィンドウサイズを保存しておく
			Settings.Default.WindowPosition = sizeManager.WindowPosition;
			// Save also persists the language flags and the FirstTime flag changed during this
			// run.
			Settings.Default.WindowState = sizeManager.WindowState;
			Settings.Default.Save();
			mruMenu.SaveToRegistry();

			MessageFilter.Revoke();

			//Excelオブジェクトが残っていたら解放する
			if (ExcelManager.IsCreated()) {
				// IsCreated is checked first so closing does not create an Excel instance only to
				// dispose of it.
				ExcelManager.GetInstance().Dispose();
			}
		}

		/// <summary>
		/// Only a system shutdown is cancelled; a logoff (SessionEndReasons.Logoff) passes through.
		/// </summary>
		private void SystemEvents_SessionEnding(object sender, Microsoft.Win32.SessionEndingEventArgs e)
		{
			//Windows のシステム終了を知らせる
			//SessionEndingイベントをキャンセルする
			if (e.Reason == Microsoft.Win32.SessionEndReasons.SystemShutdown) {
				//cancel を True すれば、システム終了を中止できる
				e.Cancel = true;
			}
		}

		private void tsBtnCancel_Click_1(object sender, EventArgs e)
		{
			// Disabled at once so repeated clicks do nothing; progressAction keeps it disabled
			// once cancellation is requested.
			tsBtnCancel.Enabled = false;
			cts.Cancel();
		}

		/// <summary>
		/// 上書き保存
		/// </summary>
		private void tbtnSave_Click(object sender, EventArgs e)
		{
			// A new project has no file yet, so Save delegates to Save As through PerformClick;
			// updated or saved projects overwrite model.FileName; any other status throws. This
			// path does not touch the recent list.
			if (ActiveProjectForm == null) return;

			var model = ActiveProjectForm.Model;
			switch (model.Status) {
				case FileStatus.New:
					mbtnSaveAs.PerformClick();
					break;
				case FileStatus.Updated:
				case FileStatus.Saved:
					model.Write(model.FileName);
					break;
				default:
					throw new ApplicationException();
			}
			return;
		}

		/// <summary>
		/// 名前を付けて保存
		/// </summary>
		private void tbtnSaveAs_Click(object sender, EventArgs e)
		{
			if (ActiveProjectForm == null) return;

			var model = ActiveProjectForm.Model;
			using (SaveFileDialog dlg = new SaveFileDialog()) {
				// The dialog is pre-filled from the model's current file name and folder.
				dlg.FileName = Path.GetFileName(model.FileName);
				dlg.InitialDirectory = Path.GetDirectoryName(model.FileName);
				dlg.Filter = Resources.FilterEDF;
				dlg.RestoreDirectory = true;

				if (dlg.ShowDialog() == DialogResult.OK) {
					model.Write(dlg.FileName);
					mruMenu.AddFile(dlg.FileName);
				}
			}
		}

		private void MainForm_DragEnter(object sender, DragEventArgs e)
		{
			var filenames = getFileNames(e);
			// The copy effect is set only when at least one dropped path exists; otherwise it
			// stays None and the drop is refused.
			if (filenames != null && filenames.Any()) e.Effect = DragDropEffects.Copy;
		}

		private string[] getFileNames(DragEventArgs e)
		{
			// Explorer file drops and plain text (one path per line) are both accepted, keeping
			// only entries that exist as a file or folder.
			if (e.Data.GetDataPresent(DataFormats.FileDrop)) {
				return ((string[])e.Data.GetData(DataFormats.FileDrop))
					.Where(a => File.Exists(a) || Directory.Exists(a)).ToArray();
			} else if (e.Data.GetDataPresent(DataFormats.Text)) {
				return (e.Data.GetData(DataFormats.Text) as string).Split(new string[] { "\n" }, StringSplitOptions.None)
					.Where(a => File.Exists(a) || Directory.Exists(a)).ToArray();
			}
			return null;
		}

		private void MainForm_DragDrop(object sender, DragEventArgs e)
		{
			// Not null here, because DragEnter allows a drop only when getFileNames returned
			// existing paths.
			var filenames = getFileNames(e);
			var model = new OpenModel();
			int count = 0;
			foreach (var filename in filenames) {
				// Project files open one by one as project forms. Other paths fill target slots 0,
				// 1, 2 in drop order, and the loop stops at the third, skipping anything after it,
				// including project files.
				if (filename.IsEdf()) {
					try {
						using (new WaitCursor()) {
							var project = ProjectModel.Read(filename);
							new ProjectForm { Model = project, MdiParent = this }.Show();
							mruMenu.AddFile(filename);
						}
					} catch (Exception ex) {
						MyMessage.ShowException(ex);
					}
				} else {
					model.SetTargetName(count, filename);
					count++;
					if (count == 3) break;
				}
			}
			if (count > 0) {
				// Example: dropping a.xlsx and b.xlsx fills slots 0 and 1, and slot 2 is cleared
				// to an empty string before the open form is shown.
				if (count == 2) model.SetTargetName(2, "");
				new OpenForm { Model = model, MdiParent = this }.Show();
			}
		}

		
		private void mbtnOption_Click(object sender, EventArgs e)
		{
			using(var dlg = new OptionDialog()) {
				dlg.ShowDialog(this);
			}
		}
		private void mbtnOpenResultFolder_Click(object sender, EventArgs e)
		{
			// Opens the result folder of the currently selected option through the shell.
			Process.Start(optionList.CurrentItem.GetResultFolderName());
		}

		private void btnLangAuto_Click(object sender, EventArgs e)
		{
			// Each of the three language handlers leaves exactly one item checked. The culture is
			// applied only by initializeLanguage in the next constructor, which is why a message
			// is shown instead of switching now.
			btnLangAuto.Checked = Settings.Default.btnLangAuto_Checked = true;
			btnLangEng.Checked = Settings.Default.btnLangEng_Checked = false;
			btnLangJap.Checked = Settings.Default.btnLangJap_Checked = false;
			MyMessage.ShowInfo(Resources.msgChangeLanguage);
		}

		private void btnLangEng_Click(object sender, EventArgs e)
		{
			btnLangAuto.Checked = Settings.Default.btnLangAuto_Checked = false;
			btnLangEng.Checked = Settings.Default.btnLangEng_Checked = true;
			btnLangJap.Checked = Settings.Default.btnLangJap_Checked = false;
			MyMessage.ShowInfo(Resources.msgChangeLanguage);
		}

		private void btnLangJap_Click(object sender, EventArgs e)
		{
			btnLangAuto.Checked = Settings.Default.btnLangAuto_Checked = false;
			btnLangEng.Checked = Settings.Default.btnLangEng_Checked = false;
			btnLangJap.Checked = Settings.Default.btnLangJap_Checked = true;
			MyMessage.ShowInfo(Resources.msgChangeLanguage);
		}

		private void mbtnCurrentPage_Click(object sender, EventArgs e)
		{
			if (ActiveProjectForm == null) return;
			// Reuses the project form's own compare button through PerformClick.
			ActiveProjectForm.btnCompareSheet.PerformClick();
		}

		private void mbtnAllPages_Click(object sender, EventArgs e)
		{
			if (ActiveProjectForm != null) {
				ActiveProjectForm.btnCompareAll.PerformClick();
			} else if (ActiveFolderForm != null) {
				ActiveFolderForm.menuDiffAll.PerformClick();
			}
		}

		private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
		{
			// Runs only when no other handler has already cancelled. Any executing project or
			// folder model blocks the close; batch forms are not checked here.
			if (!e.Cancel) {
				if (ProjectForms.Any(a => a.Model.IsExecuting)) {
					MyMessage.ShowInfo(Resources.msgProcessExecuting);
					e.Cancel = true;
				} else if (FolderForms.Any(a => a.Model.IsExecuting)) {
					MyMessage.ShowInfo(Resources.msgProcessExecuting);
					e.Cancel = true;
				}
			}
		}

		private void mbtnBatchComparison_Click(object sender, EventArgs e)
		{
			new BatchForm { MdiParent = this }.Show();
		}

		private async void MainForm_Load(object sender, EventArgs e)
		{
			//SessionEndingイベントハンドラを追加
			Microsoft.Win32.SystemEvents.SessionEnding +=
				new Microsoft.Win32.SessionEndingEventHandler(SystemEvents_SessionEnding);

			// Without a product registration, a key from LicenseKeyReader is offered for
			// registration on page 1 of the entry dialog. A key that fails to parse is silently
			// skipped, and if nothing got registered the license dialog follows, where Cancel
			// closes the application.
			if (!Reg.IsProduct()) {
				var registered = false;
				var v4 = LicenseKeyReader.GetLicenseKey();
				if (!string.IsNullOrEmpty(v4)) {
					try {
						var lic = new ProductLicense(v4);
						if (MyMessage.ShowInfoYesNo(Resources.msg_LicV4toV5) == System.Windows.MessageBoxResult.Yes) {
							using (var dlg = new LicenseEntryDialog()) {
								dlg.Model.LicenseKey = lic.LicenseKey;
								dlg.PageIndex = 1;
								registered = dlg.ShowDialog(this) == DialogResult.OK;
							}
						}
					} catch(Exception) {
					}
				}
				if(!registered) {
					using (var dlg = new LicenseDialog()) {
						if (dlg.ShowDialog() == DialogResult.Cancel) {
							Close();
							return;
						}
					}
				}
			}

			// args[0] is the executable path, so a length of 1 means no arguments: only the
			// automatic update check runs, off the UI thread.
			var args = Environment.GetCommandLineArgs();

			if (args.Length<=1) {
				await Task.Run(() => ServerAccess.UpdateAccess(ServerAccess.eMsgFlag.Auto));
				return;
			}
			try {
				var cmdParam = new CommandLineArgs(args.Skip(1).ToArray());
				if (cmdParam.ProcessType == ProcessType.ExeDiff) {
					// ExeDiff runs minimized; the outer catch restores the window if anything
					// fails.
					this.WindowState = FormWindowState.Minimized;
				}
				if (!string.IsNullOrEmpty(cmdParam.OptionName)) {
					// First throws when no option has this name; the outer catch shows that error.
					// The previously selected option's name is kept in lastOptionName.
					var option = optionList.List.Where(a => a.Name == cmdParam.OptionName)
						.First();
					string prevOption = optionList.CurrentItem?.Name;
					optionList.CurrentItem = option;
					Settings.Default.lastOptionName = prevOption;
				}

				ProjectForm projForm;
				if (!string.IsNullOrEmpty(cmdParam.ProjectFileName)) {
					projForm = new ProjectForm();
					projForm.Model = ProjectModel.Read(cmdParam.ProjectFileName);
					projForm.MdiParent = this;
					projForm.Show();

					// SetOpen and MakeProject end here with the project shown; only other process types go
					// on to the comparison below.
					if (cmdParam.ProcessType == ProcessType.SetOpen || cmdParam.ProcessType == ProcessType.MakeProject) {
						mruMenu.AddFile(cmdParam.ProjectFileName);
						return;
					}
					// 比較
				} else if (!string.IsNullOrEmpty(cmdParam.TargetFile[0])) {
					// openで開く
					var model = new OpenModel();
					foreach (var t in cmdParam.TargetFile.Select((v, i) => new { v, i })) {
						model.SetTargetName(t.i, t.v);
					}

					//openで開く
					if(cmdParam.ProcessType == ProcessType.SetOpen) {
						new OpenForm { Model = model, MdiParent = this }.Show();
						return;

					//比較する
					} else {
						//Formが2つ未満の場合はnullが返ってくる
						var form = await model.ExeShowForm(this);
						projForm = form as ProjectForm;

						// MakeProject ends once the form is shown; only other process types go on to the
						// comparison below.
						if (cmdParam.ProcessType == ProcessType.MakeProject) {
							return;
						}
						// Folder targets open a FolderForm, which has no project to compare here.
						if (projForm == null) return;
					}
				} else {
					// Neither a project file nor a first target was given; the outer catch shows
					// this.
					throw new ApplicationException();
				}

				// 比較実行に進む
				try {
					// The result file settings apply to this run only; the inner finally resets
					// them to null and true even if the diff fails.
					projForm.Model.ResultFileName = cmdParam.ResultFileName;
					projForm.Model.ResultFileOpenOption = cmdParam.ResultFileOpenOption;

					var progInfo = CreateProgressDiffInfo();
					var errorFlag = false;

					try {
						// A command-line run compares a single project, so total and current count
						// are both 1.
						progInfo.ProjectTotalCount = 1;
						progInfo.ProjectCount = 1;
						progInfo.ProjectName = projForm.Model.ProjectName;
						await projForm.Model.DiffAsync(false, progInfo);
					} catch (Exception ex) {
						MyMessage.ShowException(ex);
						errorFlag = true;
					} finally {
						// The end is reported with the error flag whether the diff succeeded or
						// threw.
						progInfo.EndAction.Report(errorFlag);
					}
					// Diff errors are caught above, so exit-on-finish also closes the application
					// after a failed comparison.
					if (cmdParam.ExitOnFinishProcess) {
						Close();
					}
				} finally {
					projForm.Model.ResultFileName = null;
					projForm.Model.ResultFileOpenOption = true;
				}

			} catch (Exception ex) {
				// The window may have been minimised for ExeDiff (/E), so it is restored before
				// the error is shown.
				this.WindowState = FormWindowState.Normal;
				MyMessage.ShowException(ex);
			}
		}

		private void aboutToolStripMenuItem_Click(object sender, EventArgs e)
		{
			AboutBoxDialog about = new AboutBoxDialog();
			about.ShowDialog();

		}

		/// <summary>
		/// メニューの有効無効の一括設定
		/// </summary>
		private void setEnable(bool enable) {
			// Menus, toolbar and every project, folder and batch form are switched together.
			// toolStrip1 is not touched, so its cancel button stays usable while everything else
			// is locked.
			menuStrip.Enabled = enable;
			menuStrip.Items.GetAllToolStripItems()
				.ToList().ForEach(a => a.Enabled = enable);
			toolStrip.Enabled = enable;
			ProjectForms.ToList().ForEach(a => a.SetEnable(enable));
			FolderForms.ToList().ForEach(a => a.SetEnable(enable));
			BatchForms.ToList().ForEach(a => a.SetEnable(enable));
		}

		private void indexToolStripMenuItem_Click(object sender, EventArgs e)
		{
			try {
				// If launching the help link through the shell throws, it is launched again with
				// an explicit browser executable.
				Process.Start(Resources.url_OnlineHelp);
			} catch (Exception) {
				Process.Start("iexplore.exe", Resources.url_OnlineHelp);
			}
		}

		private void updateToolStripMenuItem_Click(object sender, EventArgs e)
		{
			// Unlike the automatic check in Load, this forced check runs on the UI thread.
			ServerAccess.UpdateAccess(ServerAccess.eMsgFlag.ForceShow);
		}

		private void mbtnOpenLogFolder_Click(object sender, EventArgs e)
		{
			// Log folder under the user's roaming application data.
			var dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SYSALIO SYSTEMS", "ExcelDiff", "Logs");
			Process.Start(dir);
		}
		#region コード

		/// <summary> 
		/// 使用中のリソースをすべてクリーンアップします。
		/// </summary>
		/// <param name="disposing">マネージリソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
		protected override void Dispose(bool disposing)
		{
			// Components are released only when called from Dispose(), not from the finalizer.
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows フォーム デザイナーで生成されたコード

		/// <summary>
		/// デザイナー サポートに必要なメソッドです。
		/// このメソッドの内容をコード エディターで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new ComponentResourceManager(typeof(MainForm));
			menuStrip = new MenuStripEx();
			fileMenu = new ToolStripMenuItem();
			mbtnNewProject = new ToolStripMenuItem();
			mbtnOpen = new ToolStripMenuItem();
			mbtnOpenProject = new ToolStripMenuItem();
			mbtnBatchComparison = new ToolStripMenuItem();
			mbtnOpenResultFolder = new ToolStripMenuItem();
			mbtnOpenLogFolder = new ToolStripMenuItem();
			toolStripSeparator3 = new ToolStripSeparator();
			mbtnSave = new ToolStripMenuItem();
			mbtnSaveAs = new ToolStripMenuItem();
			mbtnClose = new ToolStripMenuItem();
			toolStripSeparator4 = new ToolStripSeparator();
			menuRecentProjects = new ToolStripMenuItem();
			toolStripMenuItem2 = new ToolStripSeparator();
			mbtnExit = new ToolStripMenuItem();
			viewToolStripMenuItem = new ToolStripMenuItem();
			mbtnRefresh = new ToolStripMenuItem();
			btnLanguage = new ToolStripMenuItem();
			btnLangAuto = new ToolStripMenuItem();
			btnLangEng = new ToolStripMenuItem();
			btnLangJap = new ToolStripMenuItem();
			toolsMenu = new ToolStripMenuItem();
			mbtnCurrentPage = new ToolStripMenuItem();
			mbtnAllPages = new ToolStripMenuItem();
			toolStripMenuItem1 = new ToolStripSeparator();
			toolStripComboBox1 = new ToolStripComboBox();
			mbtnOption = new ToolStripMenuItem();
			windowsMenu = new ToolStripMenuItem();
			mbtnCascade = new ToolStripMenuItem();
			mbtnVertical = new ToolStripMenuItem();
			mbtnHorizontal = new ToolStripMenuItem();
			mbtnArrangeIcons = new ToolStripMenuItem();
			helpMenu = new ToolStripMenuItem();
			indexToolStripMenuItem = new ToolStripMenuItem();
			toolStripSeparator8 = new ToolStripSeparator();
			updateToolStripMenuItem = new ToolStripMenuItem();
			toolStripMenuItem3 = new ToolStripSeparator();
			aboutToolStripMenuItem = new ToolStripMenuItem();
			toolStrip = new ToolStrip();
			toolTip = new ToolTip(components);
			toolStrip1 = new ToolStrip();
			tsProgressBar = new ToolStripProgressBar();
			tsBtnCancel = new ToolStripButton();
			tsLabelStatus = new ToolStripLabel();
			imageList1 = new ImageList(components);
			menuStrip.SuspendLayout();
			toolStrip1.SuspendLayout();
			SuspendLayout();
			// 
			// menuStrip
			// 
			menuStrip.Items.AddRange(new ToolStripItem[] { fileMenu, viewToolStripMenuItem, toolsMenu, windowsMenu, helpMenu });
			resources.ApplyResources(menuStrip, "menuStrip");
			menuStrip.MdiWindowListItem = windowsMenu;
			menuStrip.Name = "menuStrip";
			menuStrip.ToolStrip = toolStrip;
			// 
			// fileMenu
			// 
			fileMenu.DropDownItems.AddRange(new ToolStripItem[] { mbtnNewProject, mbtnOpen, mbtnOpenProject, mbtnBatchComparison, mbtnOpenResultFolder, mbtnOpenLogFolder, toolStripSeparator3, mbtnSave, mbtnSaveAs, mbtnClose, toolStripSeparator4, menuRecentProjects, toolStripMenuItem2, mbtnExit });
			resources.ApplyResources(fileMenu, "fileMenu");
			fileMenu.Name = "fileMenu";
			// 
			// mbtnNewProject
			// 
			resources.ApplyResources(mbtnNewProject, "mbtnNewProject");
			mbtnNewProject.Name = "mbtnNewProject";
			mbtnNewProject.Tag = "ON";
			mbtnNewProject.Click += ShowNewForm;
			// 
			// mbtnOpen
			// 
			mbtnOpen.Image = Resources.ButtonOpen;
			resources.ApplyResources(mbtnOpen, "mbtnOpen");
			mbtnOpen.Name = "mbtnOpen";
			mbtnOpen.Tag = "ON";
			mbtnOpen.Click += mbtnOpen_Click;
			// 
			// mbtnOpenProject
			// 
			mbtnOpenProject.Image = Resources.openEdf;
			mbtnOpenProject.Name = "mbtnOpenProject";
			resources.ApplyResources(mbtnOpenProject, "mbtnOpenProject");
			mbtnOpenProject.Tag = "ON";
			mbtnOpenProject.Click += mbtnOpenProject_Click;
			// 
			// mbtnBatchComparison
			// 
			mbtnBatchComparison.Image = Resources.BatchDiff;
			mbtnBatchComparison.Name = "mbtnBatchComparison";
			resources.ApplyResources(mbtnBatchComparison, "mbtnBatchComparison");
			mbtnBatchComparison.Tag = "ON";
			mbtnBatchComparison.Click += mbtnBatchComparison_Click;
			// 
			// mbtnOpenResultFolder
			// 
			mbtnOpenResultFolder.Image = Resources.openResultFile;
			mbtnOpenResultFolder.Name = "mbtnOpenResultFolder";
			resources.ApplyResources(mbtnOpenResultFolder, "mbtnOpenResultFolder");
			mbtnOpenResultFolder.Tag = "ON";
			mbtnOpenResultFolder.Click += mbtnOpenResultFolder_Click;
			// 
			// mbtnOpenLogFolder
			// 
			mbtnOpenLogFolder.Name = "mbtnOpenLogFolder";
			resources.ApplyResources(mbtnOpenLogFolder, "mbtnOpenLogFolder");
			mbtnOpenLogFolder.Click += mbtnOpenLogFolder_Click;
			// 
			// toolStripSeparator3
			// 
			toolStripSeparator3.Name = "toolStripSeparator3";
			resources.ApplyResources(toolStripSeparator3, "toolStripSeparator3");
			// 
			// mbtnSave
			// 
			resources.ApplyResources(mbtnSave, "mbtnSave");
			mbtnSave.Name = "mbtnSave";
			mbtnSave.Tag = "ON";
			mbtnSave.Click += tbtnSave_Click;
			// 
			// mbtnSaveAs
			// 
			mbtnSaveAs.Name = "mbtnSaveAs";
			resources.ApplyResources(mbtnSaveAs, "mbtnSaveAs");
			mbtnSaveAs.Click += tbtnSaveAs_Click;
			// 
			// mbtnClose
			// 
			mbtnClose.Name = "mbtnClose";
			resources.ApplyResources(mbtnClose, "mbtnClose");
			mbtnClose.Click += mbtnClose_Click;
			// 
			// toolStripSeparator4
			// 
			toolStripSeparator4.Name = "toolStripSeparator4";
			resources.ApplyResources(toolStripSeparator4, "toolStripSeparator4");
			// 
			// menuRecentProjects
			// 
			menuRecentProjects.Name = "menuRecentProjects";
			resources.ApplyResources(menuRecentProjects, "menuRecentProjects");
			// 
			// toolStripMenuItem2
			// 
			toolStripMenuItem2.Name = "toolStripMenuItem2";
			resources.ApplyResources(toolStripMenuItem2, "toolStripMenuItem2");
			// 
			// mbtnExit
			// 
			mbtnExit.Name = "mbtnExit";
			resources.ApplyResources(mbtnExit, "mbtnExit");
			mbtnExit.Click += ExitToolsStripMenuItem_Click;
			// 
			// viewToolStripMenuItem
			// 
			viewToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] { mbtnRefresh, btnLanguage });
			viewToolStripMenuItem.Name = "viewToolStripMenuItem";
			resources.ApplyResources(viewToolStripMenuItem, "viewToolStripMenuItem");
			// 
			// mbtnRefresh
			// 
			mbtnRefresh.Image = Resources.arrow_refresh;
			mbtnRefresh.Name = "mbtnRefresh";
			resources.ApplyResources(mbtnRefresh, "mbtnRefresh");
			mbtnRefresh.Tag = "ON";
			mbtnRefresh.Click += mbtnRefresh_Click;
			// 
			// btnLanguage
			// 
			btnLanguage.DropDownItems.AddRange(new ToolStripItem[] { btnLangAuto, btnLangEng, btnLangJap });
			btnLanguage.Image = Resources.world;
			btnLanguage.Name = "btnLanguage";
			resources.ApplyResources(btnLanguage, "btnLanguage");
			// 
			// btnLangAuto
			// 
			resources.ApplyResources(btnLangAuto, "btnLangAuto");
			btnLangAuto.Name = "btnLangAuto";
			btnLangAuto.Click += btnLangAuto_Click;
			// 
			// btnLangEng
			// 
			btnLangEng.Image = Resources.flag_usa;
			btnLangEng.Name = "btnLangEng";
			resources.ApplyResources(btnLangEng, "btnLangEng");
			btnLangEng.Click += btnLangEng_Click;
			// 
			// btnLangJap
			// 
			btnLangJap.Image = Resources.flag_japan;
			btnLangJap.Name = "btnLangJap";
			resources.ApplyResources(btnLangJap, "btnLangJap");
			btnLangJap.Click += btnLangJap_Click;
			// 
			// toolsMenu
			// 
			toolsMenu.DropDownItems.AddRange(new ToolStripItem[] { mbtnCurrentPage, mbtnAllPages, toolStripMenuItem1, toolStripComboBox1, mbtnOption });
			toolsMenu.Name = "toolsMenu";
			resources.ApplyResources(toolsMenu, "toolsMenu");
			// 
			// mbtnCurrentPage
			// 
			mbtnCurrentPage.Image = Resources.DiffPage;
			mbtnCurrentPage.Name = "mbtnCurrentPage";
			resources.ApplyResources(mbtnCurrentPage, "mbtnCurrentPage");
			mbtnCurrentPage.Tag = "ON";
			mbtnCurrentPage.Click += mbtnCurrentPage_Click;
			// 
			// mbtnAllPages
			// 
			mbtnAllPages.Image = Resources.DiffAll;
			mbtnAllPages.Name = "mbtnAllPages";
			resources.ApplyResources(mbtnAllPages, "mbtnAllPages");
			mbtnAllPages.Tag = "ON";
			mbtnAllPages.Click += mbtnAllPages_Click;
			// 
			// toolStripMenuItem1
			// 
			toolStripMenuItem1.Name = "toolStripMenuItem1";
			resources.ApplyResources(toolStripMenuItem1, "toolStripMenuItem1");
			// 
			// toolStripComboBox1
			// 
			toolStripComboBox1.DropDownStyle = ComboBoxStyle.DropDownList;
			toolStripComboBox1.Name = "toolStripComboBox1";
			resources.ApplyResources(toolStripComboBox1, "toolStripComboBox1");
			toolStripComboBox1.Tag = "ON";
			// 
			// mbtnOption
			// 
			mbtnOption.Image = Resources.optDiff;
			mbtnOption.Name = "mbtnOption";
			resources.ApplyResources(mbtnOption, "mbtnOption");
			mbtnOption.Tag = "ON";
			mbtnOption.Click += mbtnOption_Click;
			// 
			// windowsMenu
			// 
			windowsMenu.DropDownItems.AddRange(new ToolStripItem[] { mbtnCascade, mbtnVertical, mbtnHorizontal, mbtnArrangeIcons });
			windowsMenu.Name = "windowsMenu";
			resources.ApplyResources(windowsMenu, "windowsMenu");
			// 
			// mbtnCascade
			// 
			mbtnCascade.Image = Resources.application_cascade;
			mbtnCascade.Name = "mbtnCascade";
			resources.ApplyResources(mbtnCascade, "mbtnCascade");
			mbtnCascade.Click += CascadeToolStripMenuItem_Click;
			// 
			// mbtnVertical
			// 
			mbtnVertical.Image = Resources.application_tile_horizontal;
			mbtnVertical.Name = "mbtnVertical";
			resources.ApplyResources(mbtnVertical, "mbtnVertical");
			mbtnVertical.Click += TileVerticalToolStripMenuItem_Click;
			// 
			// mbtnHorizontal
			// 
			mbtnHorizontal.Image = Resources.application_tile_vertical;
			mbtnHorizontal.Name = "mbtnHorizontal";
			resources.ApplyResources(mbtnHorizontal, "mbtnHorizontal");
			mbtnHorizontal.Click += TileHorizontalToolStripMenuItem_Click;
			// 
			// mbtnArrangeIcons
			// 
			mbtnArrangeIcons.Name = "mbtnArrangeIcons";
			resources.ApplyResources(mbtnArrangeIcons, "mbtnArrangeIcons");
			mbtnArrangeIcons.Click += ArrangeIconsToolStripMenuItem_Click;
			// 
			// helpMenu
			// 
			helpMenu.DropDownItems.AddRange(new ToolStripItem[] { indexToolStripMenuItem, toolStripSeparator8, updateToolStripMenuItem, toolStripMenuItem3, aboutToolStripMenuItem });
			helpMenu.Name = "helpMenu";
			resources.ApplyResources(helpMenu, "helpMenu");
			// 
			// indexToolStripMenuItem
			// 
			resources.ApplyResources(indexToolStripMenuItem, "indexToolStripMenuItem");
			indexToolStripMenuItem.Name = "indexToolStripMenuItem";
			indexToolStripMenuItem.Tag = "ON";
			indexToolStripMenuItem.Click += indexToolStripMenuItem_Click;
			// 
			// toolStripSeparator8
			// 
			toolStripSeparator8.Name = "toolStripSeparator8";
			resources.ApplyResources(toolStripSeparator8, "toolStripSeparator8");
			// 
			// updateToolStripMenuItem
			// 
			updateToolStripMenuItem.Name = "updateToolStripMenuItem";
			resources.ApplyResources(updateToolStripMenuItem, "updateToolStripMenuItem");
			updateToolStripMenuItem.Click += updateToolStripMenuItem_Click;
			// 
			// toolStripMenuItem3
			// 
			toolStripMenuItem3.Name = "toolStripMenuItem3";
			resources.ApplyResources(toolStripMenuItem3, "toolStripMenuItem3");
			// 
			// aboutToolStripMenuItem
			// 
			aboutToolStripMenuItem.Name = "aboutToolStripMenuItem";
			resources.ApplyResources(aboutToolStripMenuItem, "aboutToolStripMenuItem");
			aboutToolStripMenuItem.Click += aboutToolStripMenuItem_Click;
			// 
			// toolStrip
			// 
			resources.ApplyResources(toolStrip, "toolStrip");
			toolStrip.Name = "toolStrip";
			// 
			// toolStrip1
			// 
			resources.ApplyResources(toolStrip1, "toolStrip1");
			toolStrip1.Items.AddRange(new ToolStripItem[] { tsProgressBar, tsBtnCancel, tsLabelStatus });
			toolStrip1.Name = "toolStrip1";
			// 
			// tsProgressBar
			// 
			tsProgressBar.Name = "tsProgressBar";
			resources.ApplyResources(tsProgressBar, "tsProgressBar");
			// 
			// tsBtnCancel
			// 
			tsBtnCancel.DisplayStyle = ToolStripItemDisplayStyle.Image;
			tsBtnCancel.Image = Resources.cancel;
			resources.ApplyResources(tsBtnCancel, "tsBtnCancel");
			tsBtnCancel.Name = "tsBtnCancel";
			tsBtnCancel.Click += tsBtnCancel_Click_1;
			// 
			// tsLabelStatus
			// 
			tsLabelStatus.Name = "tsLabelStatus";
			resources.ApplyResources(tsLabelStatus, "tsLabelStatus");
			// 
			// imageList1
			// 
			imageList1.ColorDepth = ColorDepth.Depth8Bit;
			resources.ApplyResources(imageList1, "imageList1");
			imageList1.TransparentColor = Color.Transparent;
			// 
			// MainForm
			// 
			AllowDrop = true;
			resources.ApplyResources(this, "$this");
			AutoScaleMode = AutoScaleMode.Font;
			Controls.Add(toolStrip1);
			Controls.Add(toolStrip);
			Controls.Add(menuStrip);
			IsMdiContainer = true;
			MainMenuStrip = menuStrip;
			Name = "MainForm";
			FormClosing += MainForm_FormClosing;
			FormClosed += MainForm_FormClosed;
			Load += MainForm_Load;
			DragDrop += MainForm_DragDrop;
			DragEnter += MainForm_DragEnter;
			menuStrip.ResumeLayout(false);
			menuStrip.PerformLayout();
			toolStrip1.ResumeLayout(false);
			toolStrip1.PerformLayout();
			ResumeLayout(false);
			PerformLayout();

		}

		#endregion

		#endregion
	}
}
