using Microsoft.Win32;
using System.Collections.Generic;
using System.Windows.Forms;

namespace ExcelDiff
{
	/// <summary>
	/// Recent files list shown as the sub-items of a menu item, newest first, and kept in the
	/// registry under HKEY_CURRENT_USER\&lt;registry key&gt; as the values File1, File2, ...
	/// </summary>
	public class MruStripMenu
	{
		/// <summary>
		/// Called when an entry is clicked, with its index in the list (0 is the newest) and its
		/// file name.
		/// </summary>
		public delegate void ClickedHandler(int number, string filename);

		private readonly ToolStripMenuItem recentFileMenuItem;
		private readonly ClickedHandler clickedHandler;
		private readonly string registryKeyName;
		private readonly int maxEntries;
		private readonly List<string> files = new List<string>();

		public MruStripMenu(ToolStripMenuItem recentFileMenuItem, ClickedHandler clickedHandler, string registryKeyName, bool loadFromRegistry, int maxEntries)
		{
			this.recentFileMenuItem = recentFileMenuItem;
			this.clickedHandler = clickedHandler;
			this.registryKeyName = registryKeyName;
			this.maxEntries = maxEntries;
			if (loadFromRegistry) {
				using (var key = Registry.CurrentUser.OpenSubKey(registryKeyName)) {
					for (int i = 1; key != null && i <= maxEntries; i++) {
						if (key.GetValue("File" + i) is string filename && !string.IsNullOrEmpty(filename)) {
							files.Add(filename);
						}
					}
				}
			}
			updateMenu();
		}

		/// <summary>
		/// Puts the file at the top; a file already listed moves there, and the oldest entries
		/// beyond the maximum drop off.
		/// </summary>
		public void AddFile(string filename)
		{
			files.RemoveAll(a => string.Equals(a, filename, System.StringComparison.OrdinalIgnoreCase));
			files.Insert(0, filename);
			if (files.Count > maxEntries) {
				files.RemoveRange(maxEntries, files.Count - maxEntries);
			}
			updateMenu();
		}

		public void RemoveFile(int number)
		{
			files.RemoveAt(number);
			updateMenu();
		}

		/// <summary>
		/// Moves the entry to the top of the list.
		/// </summary>
		public void SetFirstFile(int number)
		{
			var filename = files[number];
			files.RemoveAt(number);
			files.Insert(0, filename);
			updateMenu();
		}

		/// <summary>
		/// Writes the list, replacing what the registry key held before.
		/// </summary>
		public void SaveToRegistry()
		{
			using (var key = Registry.CurrentUser.CreateSubKey(registryKeyName)) {
				for (int i = 1; i <= maxEntries; i++) {
					if (i <= files.Count) {
						key.SetValue("File" + i, files[i - 1]);
					} else {
						key.DeleteValue("File" + i, false);
					}
				}
			}
		}

		private void updateMenu()
		{
			recentFileMenuItem.DropDownItems.Clear();
			for (int i = 0; i < files.Count; i++) {
				var number = i;
				var filename = files[i];
				recentFileMenuItem.DropDownItems.Add($"&{i + 1} {filename}", null, (s, e) => clickedHandler(number, filename));
			}
			recentFileMenuItem.Enabled = files.Count > 0;
		}
	}
}
