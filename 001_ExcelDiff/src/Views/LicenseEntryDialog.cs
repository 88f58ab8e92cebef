/*
 * Stacks the two pages as panels that fill the form, with exactly one visible, and switches them
 * through PageIndex. Cancel sits outside both panels, so it is available on either page.
 */
using ExcelDiff.Models;
using ExcelDiffCmn;
using LibAssembly;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
	/// <summary>
	/// Licence key entry in two pages: 0 takes the key, 1 shows what the key grants and registers
	/// it. The key is checked through LicenseEntryModel (ProductLicense) and stored with
	/// Reg.SetLicenseKey only when it is accepted.
	/// </summary>
	public class LicenseEntryDialog : Form
	{
		private Panel page0;
		private Panel page1;
		private TextBox txtLicenseKey;
		private Label lblError;
		private Label lblInfo;
		private Button btnNext;
		private Button btnBack;
		private Button btnRegister;
		private Button btnCancel;

		public LicenseEntryModel Model { get; } = new LicenseEntryModel();

		/// <summary>
		/// The page shown; page 1 is reached only with a key that passes validation.
		/// </summary>
		public int PageIndex {
			// Visible reads false while the form itself is hidden, so before the dialog is shown
			// this reports 0.
			get => page1.Visible ? 1 : 0;
			set {
				if (value == 1) {
					Model.Validate();
					lblError.Text = Model.HasError ? Model[nameof(Model.LicenseKey)] : "";
					// A failing key stays on page 0, with the model's message for LicenseKey shown
					// under the box.
					if (Model.HasError) value = 0;
				}
				page0.Visible = value == 0;
				page1.Visible = value == 1;
				lblInfo.Text = value == 1 ? $"{Model.LicTypeString}\n{Model.Description}\n{Model.PublishName}\n{Model.Count}" : "";
				// Enter means Next on page 0 and Register on page 1.
				AcceptButton = value == 0 ? btnNext : btnRegister;
			}
		}

		public LicenseEntryDialog()
		{
			InitializeComponent();
			// Without formatting and with OnPropertyChanged, each keystroke copies the raw text
			// into LicenseKey.
			txtLicenseKey.DataBindings.Add(nameof(TextBox.Text), Model, nameof(Model.LicenseKey), false, DataSourceUpdateMode.OnPropertyChanged);
			PageIndex = 0;
		}

		private void btnRegister_Click(object sender, EventArgs e)
		{
			Model.Validate();
			if (Model.HasError) {
				PageIndex = 0;
				return;
			}
			Reg.SetLicenseKey(Model.LicenseKey);
			DialogResult = DialogResult.OK;
		}

		private void InitializeComponent()
		{
			txtLicenseKey = new TextBox { Name = "txtLicenseKey", Location = new Point(12, 32), Size = new Size(400, 23) };
			lblError = new Label { Name = "lblError", Location = new Point(12, 62), Size = new Size(400, 36), ForeColor = Color.Red };
			btnNext = new Button { Name = "btnNext", Text = "&Next >", Location = new Point(250, 104), Size = new Size(80, 27) };
			page0 = new Panel { Name = "page0", Dock = DockStyle.Fill };
			page0.Controls.AddRange(new Control[] { new Label { Text = "Licence key:", Location = new Point(12, 12), AutoSize = true }, txtLicenseKey, lblError, btnNext });

			lblInfo = new Label { Name = "lblInfo", Location = new Point(12, 12), Size = new Size(400, 86) };
			btnBack = new Button { Name = "btnBack", Text = "< &Back", Location = new Point(164, 104), Size = new Size(80, 27) };
			btnRegister = new Button { Name = "btnRegister", Text = "&Register", Location = new Point(250, 104), Size = new Size(80, 27) };
			page1 = new Panel { Name = "page1", Dock = DockStyle.Fill };
			page1.Controls.AddRange(new Control[] { lblInfo, btnBack, btnRegister });

			btnCancel = new Button { Name = "btnCancel", Text = "Cancel", Location = new Point(336, 104), Size = new Size(76, 27), DialogResult = DialogResult.Cancel, TabIndex = 9 };
			btnNext.Click += (s, e) => PageIndex = 1;
			btnBack.Click += (s, e) => PageIndex = 0;
			btnRegister.Click += btnRegister_Click;

			Controls.Add(btnCancel);
			Controls.Add(page1);
			Controls.Add(page0);
			CancelButton = btnCancel;
			ClientSize = new Size(424, 143);
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			Name = "LicenseEntryDialog";
			Text = AssemblyHelper.Product;
		}
	}
}
