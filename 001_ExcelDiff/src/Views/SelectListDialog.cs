/*
 * Fills a list box from DataSource and returns the chosen string through SelectedItem. The dialog
 * closes with OK from the button, from Enter, or from a double-click while an item is selected.
 */
using System.Linq;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
    /// <summary>
    /// 一覧から1つ選ぶダイアログ
    /// </summary>
    [System.ComponentModel.DesignerCategory("Code")]
    public class SelectListDialog : Form
    {
        private readonly ListBox listBox = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };

        public SelectListDialog()
        {
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Right };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Dock = DockStyle.Right };
            var buttons = new Panel { Dock = DockStyle.Bottom, Height = 30 };
            buttons.Controls.Add(ok);
            // Both buttons dock right. Cancel, added later, docks first and takes the right edge,
            // which leaves OK to its left.
            buttons.Controls.Add(cancel);
            Controls.Add(listBox);
            // The bottom panel, added after the list, docks first, so the list fills the space
            // above it.
            Controls.Add(buttons);
            AcceptButton = ok;
            CancelButton = cancel;
            StartPosition = FormStartPosition.CenterParent;
            ShowInTaskbar = false;
            MinimizeBox = false;
            MaximizeBox = false;
            // With nothing selected a double-click leaves the dialog open. SelectedItem would then
            // be null.
            listBox.DoubleClick += (s, e) => { if (listBox.SelectedItem != null) { DialogResult = DialogResult.OK; } };
        }

        /// <summary>選択肢</summary>
        public string[] DataSource
        {
            get { return listBox.Items.Cast<string>().ToArray(); }
            set
            {
                listBox.Items.Clear();
                listBox.Items.AddRange(value);
            }
        }

        /// <summary>選択された項目</summary>
        public string SelectedItem
        {
            get { return listBox.SelectedItem as string; }
            set { listBox.SelectedItem = value; }
        }
    }
}
