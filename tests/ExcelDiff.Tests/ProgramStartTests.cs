/*
 * Tests of program start through the real forms: the licence dialog shown from the main window's
 * Load, the trial days counted from the install date in Reg, and saving of window settings on
 * exit. They also cover the recent-projects menu kept under its own registry key, the language and
 * toolbar menus, and Settings round trips. Tests that change the install date or settings put them
 * back afterwards.
 */
using ExcelDiff.Properties;
using ExcelDiff.Views;
using ExcelDiffCmn;
using Microsoft.Win32;
using System;
using System.Collections.Specialized;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Xunit;

// The program's windows and the one registry and settings store of the test host are shared, so the
// test classes run one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ExcelDiff.Tests
{
	/// <summary>
	/// Start of the C# program: licence/trial check, main window, recent projects and settings.
	/// The test host runs with its own HOME, so the registry and settings are its own.
	/// </summary>
	public class ProgramStartTests : IDisposable
	{
		/// <summary>
		/// Leaves the install date unrecorded again, as on a fresh HOME.
		/// </summary>
		public void Dispose()
		{
			// Resets the install date after each test so the next one starts with none recorded.
			Reg.SetInstallDate(DateTime.MinValue);
		}

		/// <summary>
		/// Shows the main window; while its Load waits on the licence dialog, the dialog's days
		/// and Start state are read and the given button is clicked.
		/// </summary>
		internal static (int days, bool canStart) showThroughLicenseDialog(MainForm form, string button)
		{
			(int, bool) seen = (-1, false);
			// The timer ticks on the UI thread and so still fires inside the licence dialog's
			// modal loop, which Show enters through Load.
			var timer = new System.Windows.Forms.Timer { Interval = 50 };
			timer.Tick += (s, e) => {
				var dlg = Application.OpenForms.OfType<LicenseDialog>().FirstOrDefault();
				if (dlg == null) return;
				// Stopped before the click, so no later tick handles the dialog twice.
				timer.Stop();
				// The progress bar's value is the days left.
				seen = (((ProgressBar)dlg.Controls.Find("progressBar1", true)[0]).Value, dlg.Controls.Find("btnStart", true)[0].Enabled);
				((Button)dlg.Controls.Find(button, true)[0]).PerformClick();
			};
			timer.Start();
			form.Show();
			Application.DoEvents();
			timer.Dispose();
			// Returns (-1, false) if no dialog appeared.
			return seen;
		}

		[Fact]
		public void FirstRun_RecordsInstallDate_StartsInsideTrial_AndExitSavesSettings()
		{
			// A date of MinValue reads back as "no install date recorded".
			Reg.SetInstallDate(DateTime.MinValue);
			using (var form = new MainForm()) {
				// Constructing the form already records today's date when none is stored.
				Assert.Equal(DateTime.Today, Reg.GetInstallDate());
				// On the install day the full 30 days remain and Start is enabled.
				Assert.Equal((30, true), showThroughLicenseDialog(form, "btnStart"));
				Assert.True(form.Visible);

				form.Bounds = new Rectangle(30, 40, 800, 600);
				var file = (ToolStripMenuItem)form.MainMenuStrip.Items.Find("fileMenu", false)[0];
				file.DropDownItems.Find("mbtnExit", false)[0].PerformClick();
				Assert.False(form.Visible);
			}
			// Reloading from the store shows the bounds were saved on exit, not just held in
			// memory.
			Settings.Default.Reload();
			Assert.Equal(new Rectangle(30, 40, 800, 600), Settings.Default.WindowPosition);
		}

		[Fact]
		public void ExpiredTrial_RefusesToStart()
		{
			// 31 days ago is past the 30-day trial: no days left, Start disabled, so only Exit can
			// be clicked and the form is never shown.
			Reg.SetInstallDate(DateTime.Today.AddDays(-31));
			using (var form = new MainForm()) {
				Assert.Equal((0, false), showThroughLicenseDialog(form, "btnExit"));
				Assert.False(form.Visible);
			}
		}

		/// <summary>
		/// Day 30 shows 0 days left yet can still start; day 31 cannot; an install date tomorrow
		/// (-1) also gives 0 days and no start.
		/// </summary>
		[Theory]
		[InlineData(0, 30, true)]
		[InlineData(30, 0, true)]
		[InlineData(31, 0, false)]
		[InlineData(-1, 0, false)]
		public void LicenseDialog_CountsTrialDaysFromInstallDate(int daysAgo, int daysLeft, bool canStart)
		{
			Reg.SetInstallDate(DateTime.Today.AddDays(-daysAgo));
			using (var dlg = new LicenseDialog()) {
				Assert.Equal(daysLeft, ((ProgressBar)dlg.Controls.Find("progressBar1", true)[0]).Value);
				Assert.Equal(canStart, dlg.Controls.Find("btnStart", true)[0].Enabled);
			}
		}

		[Fact]
		public void LicenseEntry_StoresNoKeyThatFailsValidation()
		{
			using (var dlg = new LicenseEntryDialog()) {
				dlg.Model.LicenseKey = "AAAA-BBBB-CCCC-DDDD";
				dlg.PageIndex = 1;
				// Moving to page 1 with a key that fails validation leaves the dialog on page 0.
				Assert.Equal(0, dlg.PageIndex);
			}
			Assert.False(Reg.IsProduct());
		}

		[Fact]
		public void OptionCombo_MovesFromToolsMenuToToolbar()
		{
			using (var form = new MainForm()) {
				// Find with false searches only direct children, so the combo must sit on the
				// top-level toolbar.
				var toolbar = (ToolStrip)form.Controls.Find("toolStrip", false)[0];
				var tools = (ToolStripMenuItem)form.MainMenuStrip.Items.Find("toolsMenu", false)[0];
				Assert.Single(toolbar.Items.OfType<ToolStripComboBox>());
				Assert.Empty(tools.DropDownItems.OfType<ToolStripComboBox>());
			}
		}

		[Fact]
		public void JapaneseLanguageChoice_ShowsJapaneseMenus_NoChoiceFallsBackToAutomatic()
		{
			// The finally block restores both language flags and the thread's UI culture captured
			// here, so later tests build forms as before.
			var culture = Thread.CurrentThread.CurrentUICulture;
			try {
				Settings.Default.btnLangAuto_Checked = false;
				Settings.Default.btnLangJap_Checked = true;
				using (var form = new MainForm()) {
					Assert.Equal("ファイル(&F)", form.MainMenuStrip.Items.Find("fileMenu", false)[0].Text);
				}
				// With neither choice set, the form falls back to the automatic entry.
				Settings.Default.btnLangAuto_Checked = Settings.Default.btnLangJap_Checked = false;
				using (var form = new MainForm()) {
					Assert.True(CompareTests.field<ToolStripMenuItem>(form, "btnLangAuto").Checked);
				}
			} finally {
				Settings.Default.btnLangJap_Checked = false;
				Settings.Default.btnLangAuto_Checked = true;
				Thread.CurrentThread.CurrentUICulture = culture;
			}
		}

		private static string[] entries(ToolStripMenuItem menu) => menu.DropDownItems.Cast<ToolStripItem>().Select(a => a.Text).ToArray();

		[Fact]
		public void RecentProjects_KeepNewestFirst_UpToMaximum_InRegistry()
		{
			const string key = @"SOFTWARE\ExcelDiff.Tests\MRU1";
			// Each test uses its own key and deletes it first; false means no error if it is
			// absent.
			Registry.CurrentUser.DeleteSubKeyTree(key, false);
			// The last argument caps the list at 3 entries.
			var mru = new MruStripMenu(new ToolStripMenuItem(), (n, f) => { }, key, true, 3);
			// Newest first with at most 3 entries: re-adding b moves it to the top rather than
			// duplicating it, and a is dropped, leaving b, d, c.
			foreach (var file in new[] { "a.edf", "b.edf", "c.edf", "d.edf", "b.edf" }) {
				mru.AddFile(file);
			}
			mru.SaveToRegistry();

			var menu = new ToolStripMenuItem();
			// A second menu on the same key loads its entries when constructed.
			new MruStripMenu(menu, (n, f) => { }, key, true, 3);
			Assert.Equal(new[] { "&1 b.edf", "&2 d.edf", "&3 c.edf" }, entries(menu));
		}

		[Fact]
		public void RecentProjects_ClickReportsEntry_MoveToTopAndRemoveAreSaved()
		{
			const string key = @"SOFTWARE\ExcelDiff.Tests\MRU2";
			Registry.CurrentUser.DeleteSubKeyTree(key, false);
			var clicked = (-1, "");
			var menu = new ToolStripMenuItem();
			var mru = new MruStripMenu(menu, (n, f) => clicked = (n, f), key, true, 16);
			foreach (var file in new[] { "a.edf", "b.edf", "c.edf" }) {
				mru.AddFile(file);
			}
			mru.SaveToRegistry();
			// The list is c, b, a, so item 2 is a.edf, and the callback reports its zero-based
			// position 2.
			menu.DropDownItems[2].PerformClick();
			Assert.Equal((2, "a.edf"), clicked);

			// Moving a to the top gives a, c, b; removing position 1 drops c, leaving a, b.
			mru.SetFirstFile(2);
			mru.RemoveFile(1);
			mru.SaveToRegistry();
			var reloaded = new ToolStripMenuItem();
			new MruStripMenu(reloaded, (n, f) => { }, key, true, 16);
			Assert.Equal(new[] { "&1 a.edf", "&2 b.edf" }, entries(reloaded));
		}

		[Fact]
		public void ExcelStart_RecordsExcelVersionForTheUpdateCheck()
		{
			ExcelManager.GetInstance();
			// Getting the Excel manager stores the Excel version in Settings; this host expects
			// "15.0".
			Assert.Equal("15.0", Settings.Default.ExcelVersion);
		}

		[Fact]
		public void Settings_RoundTrip_KeepsValuesNeverAssigned()
		{
			var s = Settings.Default;
			// Values read before the round trip and never assigned must come back unchanged.
			var filter = s.cmbFilter_Text;
			var updateDate = s.UpdateDate;
			s.WindowState = FormWindowState.Maximized;
			s.cmbTarget1_list = new StringCollection { "x.xlsx", "y.xlsx" };
			s.Save();
			s.Reload();
			Assert.Equal(FormWindowState.Maximized, s.WindowState);
			Assert.Equal(new[] { "x.xlsx", "y.xlsx" }, s.cmbTarget1_list.Cast<string>());
			Assert.Equal(filter, s.cmbFilter_Text);
			Assert.Equal(updateDate, s.UpdateDate);
			// Puts the window state back and saves it, so later forms do not start maximized.
			s.WindowState = FormWindowState.Normal;
			s.Save();
		}
	}
}
