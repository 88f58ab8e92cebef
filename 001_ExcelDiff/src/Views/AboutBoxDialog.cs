/*
 * Builds a fixed-size, centred dialog in code from three controls: the product name in bold, the
 * version line and an OK button.
 */
using LibAssembly;
using System.Drawing;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
	/// <summary>
	/// Help > About: the product name and version.
	/// </summary>
	public class AboutBoxDialog : Form
	{
		public AboutBoxDialog()
		{
			var lblProduct = new Label { Name = "lblProduct", Text = AssemblyHelper.Product, Location = new Point(12, 12), AutoSize = true, Font = new Font(Font.FontFamily, 12f, FontStyle.Bold) };
			var lblVersion = new Label { Name = "lblVersion", Text = "Version " + AssemblyHelper.Version, Location = new Point(12, 44), AutoSize = true };
			var btnOK = new Button { Name = "btnOK", Text = "OK", Location = new Point(212, 72), Size = new Size(80, 27), DialogResult = DialogResult.OK };
			Controls.AddRange(new Control[] { lblProduct, lblVersion, btnOK });
			AcceptButton = btnOK;
			// OK is both the accept and the cancel button, so Enter and Escape both close the
			// dialog with DialogResult.OK.
			CancelButton = btnOK;
			ClientSize = new Size(304, 111);
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			Text = "About " + AssemblyHelper.Product;
		}
	}
}
