/*
 * Tracks diff progress across pages and projects and reports it through IProgress. It also carries
 * the run's cancellation: after Cancel, the next AddValue or ChangePage throws
 * OperationCanceledException. Page progress is shared between parallel tasks under a lock.
 */
using System;
using System.Threading;

namespace ExcelDiff.Models
{
    /// <summary>
    /// 差分実行の進捗情報。ページごとに 0～100 の値を積み上げ、プロジェクトとページの位置を持つ。
    /// </summary>
    public class ProgressDiffInfo
    {
        private readonly IProgress<ProgressDiffInfo> progress;
        private readonly object lockObject = new object();
        private readonly CancellationTokenSource cts = new CancellationTokenSource();
        private double pageValue;

        public ProgressDiffInfo(IProgress<ProgressDiffInfo> progress, IProgress<ProgressDiffInfo> startAction, IProgress<bool> endAction)
        {
            this.progress = progress;
            StartAction = startAction;
            EndAction = endAction;
        }

        /// <summary>開始時の通知</summary>
        public IProgress<ProgressDiffInfo> StartAction { get; }

        /// <summary>終了時の通知（引数はエラーの有無）</summary>
        public IProgress<bool> EndAction { get; }

        /// <summary>現在ページの進捗（0～100）</summary>
        public double PageValue { get { lock (lockObject) return pageValue; } }

        /// <summary>
        /// These counters are set by the caller and read by TotalValue without the lock.
        /// </summary>
        public int PageCount { get; set; }
        public int PageTotalCount { get; set; }
        public string PageName { get; set; }
        public int ProjectCount { get; set; }
        public int ProjectTotalCount { get; set; }
        public string ProjectName { get; set; }

        /// <summary>全体の進捗（0～100）：済んだページと現在ページの割合</summary>
        public int TotalValue
        {
            get
            {
                // With no page total yet, the result is 0 instead of a division by zero.
                if (PageTotalCount <= 0) return 0;
                // PageCount is the current page, counted from 1, and each earlier page counts as
                // 100. Example: 4 pages, page 3 and PageValue 50 give (200 + 50) / 4 = 62.
                var done = (Math.Max(PageCount - 1, 0) * 100.0 + PageValue) / PageTotalCount;
                return (int)Math.Max(0, Math.Min(100, done));
            }
        }

        /// <summary>現在ページの進捗を加算する（並列タスクから呼ばれる）</summary>
        public void AddValue(double value)
        {
            cts.Token.ThrowIfCancellationRequested();
            var shown = TotalValue;
            lock (lockObject) pageValue += value;
            // Only a change of the shown value is reported: a report per row would flood the UI
            // thread, which then handles the Cancel click only after the run.
            if (TotalValue != shown) progress?.Report(this);
        }

        /// <summary>次のページに移る</summary>
        public void ChangePage()
        {
            cts.Token.ThrowIfCancellationRequested();
            // The new page starts from 0 and is always reported, unlike in AddValue.
            lock (lockObject) pageValue = 0;
            progress?.Report(this);
        }

        /// <summary>比較を止める。以後の進捗の通知で OperationCanceledException を投げる。</summary>
        public void Cancel() => cts.Cancel();

        /// <summary>次のプロジェクトに移る</summary>
        public void ChangeProject()
        {
            // Reports without checking cancellation, so this never throws.
            progress?.Report(this);
        }
    }
}
