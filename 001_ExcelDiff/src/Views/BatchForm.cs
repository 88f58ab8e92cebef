/*
 * Lays out three multi-line text boxes side by side and binds each of them, and the 3-way check
 * box, to one BatchModel. Open and Diff both validate the model first, show its error in a message
 * box and stop if there is one. Otherwise they await the model's run, passing the MDI parent cast
 * to MainForm. SetEnable lets the caller turn both buttons off while a run is going and back on
 * afterwards.
 */
using ExcelDiff.Models;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
    /// <summary>
    /// 一括比較フォーム：1行に1ファイルずつ並べた一覧を、同じ行どうしで開く・比較する。
    /// </summary>
    [System.ComponentModel.DesignerCategory("Code")]
    public class BatchForm : Form
    {
        private readonly BatchModel model = new BatchModel();
        private readonly TextBox txtFiles1 = new TextBox { Multiline = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill };
        private readonly TextBox txtFiles2 = new TextBox { Multiline = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill };
        private readonly TextBox txtFiles3 = new TextBox { Multiline = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill };
        private readonly CheckBox chkThreeWay = new CheckBox { Text = "3-way", AutoSize = true };
        private readonly Button btnOpen = new Button { Text = "Open", AutoSize = true };
        private readonly Button btnDiff = new Button { Text = "Diff", AutoSize = true };

        public BatchForm()
        {
            Text = "Batch";
            ClientSize = new System.Drawing.Size(720, 320);
            var grid = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 3, RowCount = 1 };
            // Three 33.3% columns give each list an equal share of the width.
            for (int i = 0; i < 3; i++) grid.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 33.3f));
            grid.Controls.Add(txtFiles1, 0, 0);
            grid.Controls.Add(txtFiles2, 1, 0);
            grid.Controls.Add(txtFiles3, 2, 0);
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, AutoSize = true };
            buttons.Controls.AddRange(new Control[] { chkThreeWay, btnOpen, btnDiff });
            // The bottom-docked button strip is added after the fill-docked grid. WinForms docks
            // the last-added control first, so the strip takes the bottom edge and the grid fills
            // what remains.
            Controls.Add(grid);
            Controls.Add(buttons);

            // With formatting enabled and OnPropertyChanged, each edit reaches the model as the
            // text changes, so the model already holds the lists when a button is clicked.
            txtFiles1.DataBindings.Add("Text", model, nameof(BatchModel.FileString1), true, DataSourceUpdateMode.OnPropertyChanged);
            txtFiles2.DataBindings.Add("Text", model, nameof(BatchModel.FileString2), true, DataSourceUpdateMode.OnPropertyChanged);
            txtFiles3.DataBindings.Add("Text", model, nameof(BatchModel.FileString3), true, DataSourceUpdateMode.OnPropertyChanged);
            chkThreeWay.DataBindings.Add("Checked", model, nameof(BatchModel.ThreeWay), true, DataSourceUpdateMode.OnPropertyChanged);
            // Mono's bindings do not follow the model's change notice, so the check box sets it.
            txtFiles3.Enabled = false;
            chkThreeWay.CheckedChanged += (s, e) => txtFiles3.Enabled = chkThreeWay.Checked;

            btnOpen.Click += async (s, e) =>
            {
                if (!validate()) return;
                // When the form has no MDI parent the cast yields null and the model receives
                // null. A parent of another form type makes the cast throw.
                await model.ExecOpen((MainForm)MdiParent);
            };
            btnDiff.Click += async (s, e) =>
            {
                if (!validate()) return;
                await model.ExecDiff((MainForm)MdiParent);
            };
        }

        private bool validate()
        {
            // Validate refreshes HasError and Error, so both are read only after it.
            model.Validate();
            if (model.HasError) MessageBox.Show(this, model.Error);
            return !model.HasError;
        }

        /// <summary>
        /// 実行中はボタンを無効にする
        /// </summary>
        public void SetEnable(bool enable)
        {
            btnOpen.Enabled = enable;
            btnDiff.Enabled = enable;
        }
    }
}
