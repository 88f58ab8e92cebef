/*
 * Shows a diff run's progress in two labels and a bar, and lets the user cancel it.
 * CreateProgressDiffInfo makes a fresh ProgressDiffInfo for each run. Its three Progress
 * callbacks, created on the UI thread, post back to that thread. Progress updates the display, a
 * start also raises DiffStartEvent, and the end raises DiffEndEvent with the error flag.
 */
using ExcelDiff.Models;
using System;
using System.Windows.Forms;

namespace ExcelDiff.Views.Controls
{
    /// <summary>
    /// 差分実行の進捗表示パネル（プロジェクト・ページの位置と進捗バー）
    /// </summary>
    [System.ComponentModel.DesignerCategory("Code")]
    public class DiffProgressPanel : UserControl
    {
        private readonly Label lblProject = new Label { Dock = DockStyle.Top, AutoSize = false, Height = 20 };
        private readonly Label lblPage = new Label { Dock = DockStyle.Top, AutoSize = false, Height = 20 };
        private readonly ProgressBar progressBar = new ProgressBar { Dock = DockStyle.Top, Height = 20, Maximum = 100 };
        private readonly Button btnCancel = new Button { Dock = DockStyle.Right, Text = "Cancel" };
        private ProgressDiffInfo current;

        /// <summary>差分開始時</summary>
        public event Action<object, ProgressDiffInfo> DiffStartEvent;

        /// <summary>差分終了時（引数はエラーの有無）</summary>
        public event Action<object, bool> DiffEndEvent;

        public DiffProgressPanel()
        {
            Height = 64;
            // Top-docked controls added later sit higher, so from the top the order is project
            // label, page label, then bar.
            Controls.Add(progressBar);
            Controls.Add(lblPage);
            Controls.Add(lblProject);
            // 中止は実行中の比較の次の進捗通知で効く
            Controls.Add(btnCancel);
            // Until CreateProgressDiffInfo has run, current is null and the click only disables
            // the button.
            btnCancel.Click += (s, e) => { btnCancel.Enabled = false; current?.Cancel(); };
        }

        /// <summary>
        /// このパネルに表示する進捗情報を作る。UIスレッドで呼ぶこと。
        /// </summary>
        public ProgressDiffInfo CreateProgressDiffInfo()
        {
            btnCancel.Enabled = true;
            return current = new ProgressDiffInfo(
                new Progress<ProgressDiffInfo>(show),
                new Progress<ProgressDiffInfo>(info =>
                {
                    show(info);
                    DiffStartEvent?.Invoke(this, info);
                }),
                new Progress<bool>(error => DiffEndEvent?.Invoke(this, error)));
        }

        private void show(ProgressDiffInfo info)
        {
            // Progress posts asynchronously, so a report can arrive after the panel is disposed.
            if (IsDisposed) return;
            lblProject.Text = $"{info.ProjectName} ({info.ProjectCount}/{info.ProjectTotalCount})";
            lblPage.Text = $"{info.PageName} ({info.PageCount}/{info.PageTotalCount})";
            // TotalValue must lie within 0 to 100, the bar's range, or setting Value throws.
            progressBar.Value = info.TotalValue;
        }
    }
}
