// Stand-in for the Windows API Code Pack's common file dialog (Microsoft.WindowsAPICodePack.Dialogs),
// written from the program's calls: it picks a folder through WinForms' FolderBrowserDialog.
using System;
using System.Windows.Forms;

namespace Microsoft.WindowsAPICodePack.Dialogs
{
	public enum CommonFileDialogResult
	{
		None = 0,
		Ok = 1,
		Cancel = 2,
	}

	public class CommonOpenFileDialog : IDisposable
	{
		private readonly string title;

		public CommonOpenFileDialog(string name)
		{
			title = name;
		}

		public bool IsFolderPicker { get; set; }

		/// <summary>
		/// The picked folder; null until a pick is confirmed.
		/// </summary>
		public string FileName { get; private set; }

		public CommonFileDialogResult ShowDialog()
		{
			using (var dlg = new FolderBrowserDialog { Description = title }) {
				if (dlg.ShowDialog() != DialogResult.OK) return CommonFileDialogResult.Cancel;
				FileName = dlg.SelectedPath;
			}
			return CommonFileDialogResult.Ok;
		}

		public void Dispose()
		{
		}
	}
}
