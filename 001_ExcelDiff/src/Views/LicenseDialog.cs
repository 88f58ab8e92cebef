using ExcelDiff.Properties;
using ExcelDiffCmn;
using LibAssembly;
using LibMessage;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
	/// <summary>
	/// Shown at start while no licence is registered: the days left of the trial counted from the
	/// install date, Start (OK) while the trial runs, licence entry, purchase, and Exit (Cancel).
	/// </summary>
	public class LicenseDialog : Form
	{
		/// <summary>
		/// Length of the trial in days; day 30 itself still starts, with 0 days left.
		/// </summary>
		public const int TrialDays = 30;

		private Label lblRest;
		private ProgressBar progressBar1;
		private Button btnStart;
		private Button btnEntry;
		private Button btnPurchase;
		private Button btnExit;

		public LicenseDialog()
		{
			InitializeComponent();

			var elapsed = (DateTime.Today - Reg.GetInstallDate()).TotalDays;
			// A missing install date (MinValue) or one later than today counts as expired.
			if (elapsed < 0 || elapsed > TrialDays) {
				lblRest.Text = string.Format(Resources.msg_TrialExpired, TrialDays);
				lblRest.ForeColor = Color.Red;
				progressBar1.Value = 0;
				btnStart.Enabled = false;
			} else {
				var rest = TrialDays - (int)elapsed;
				lblRest.Text = $"Trial version: {rest} of {TrialDays} days left.";
				progressBar1.Value = rest;
				btnStart.Enabled = true;
			}
		}

		private void btnEntry_Click(object sender, EventArgs e)
		{
			using (var dlg = new LicenseEntryDialog()) {
				if (dlg.ShowDialog(this) == DialogResult.OK) {
					DialogResult = DialogResult.OK;
				}
			}
		}

		private void btnPurchase_Click(object sender, EventArgs e)
		{
			try {
				Process.Start(Resources.url_Purchase);
			} catch (Exception ex) {
				MyMessage.ShowException(ex);
			}
		}

		private void InitializeComponent()
		{
			lblRest = new Label { Name = "lblRest", Location = new Point(12, 12), Size = new Size(400, 40) };
			progressBar1 = new ProgressBar { Name = "progressBar1", Location = new Point(12, 58), Size = new Size(400, 20), Minimum = 0, Maximum = TrialDays };
			btnStart = new Button { Name = "btnStart", Text = "&Start", Location = new Point(12, 92), Size = new Size(94, 27), DialogResult = DialogResult.OK };
			btnEntry = new Button { Name = "btnEntry", Text = "&Enter licence key...", Location = new Point(114, 92), Size = new Size(142, 27) };
			btnPurchase = new Button { Name = "btnPurchase", Text = "&Purchase", Location = new Point(264, 92), Size = new Size(70, 27) };
			btnExit = new Button { Name = "btnExit", Text = "E&xit", Location = new Point(342, 92), Size = new Size(70, 27), DialogResult = DialogResult.Cancel };
			btnEntry.Click += btnEntry_Click;
			btnPurchase.Click += btnPurchase_Click;

			Controls.AddRange(new Control[] { lblRest, progressBar1, btnStart, btnEntry, btnPurchase, btnExit });
			AcceptButton = btnStart;
			CancelButton = btnExit;
			ClientSize = new Size(424, 131);
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterScreen;
			Name = "LicenseDialog";
			Text = AssemblyHelper.Product;
		}
	}
}
