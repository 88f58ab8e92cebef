/*
 * Carries a loading step's message and percentage to the UI through IProgress. Every set of either
 * property reports, but once the caller's token source is cancelled, it throws instead.
 */
using System;
using System.Threading;

namespace ExcelDiff.Models
{
    /// <summary>
    /// 進捗情報（読み込み処理用）。値を設定するたびに進捗を通知し、キャンセル後は OperationCanceledException を投げる。
    /// </summary>
    public class ProgressInfo
    {
        private readonly CancellationTokenSource cts;
        private readonly IProgress<ProgressInfo> progress;
        private readonly object lockObject = new object();
        private string message;
        private double value;

        public ProgressInfo(CancellationTokenSource cts, IProgress<ProgressInfo> progress, IProgress<bool> endAction)
        {
            this.cts = cts;
            this.progress = progress;
            EndAction = endAction;
        }

        /// <summary>終了時の通知（引数はエラーの有無）</summary>
        public IProgress<bool> EndAction { get; }

        /// <summary>表示メッセージ</summary>
        public string Message
        {
            get { return message; }
            set
            {
                message = value;
                report();
            }
        }

        /// <summary>進捗率（0～100、-1 は不明）。並列タスクから加算される。</summary>
        public double Value
        {
            get { lock (lockObject) return value; }
            set
            {
                // The value is stored before report runs, so it is kept even when the report
                // throws for cancellation.
                lock (lockObject) this.value = value;
                report();
            }
        }

        /// <summary>プログレスバー用の整数値（0～100）</summary>
        public int IntValue => (int)Math.Max(0, Math.Min(100, Value));

        private void report()
        {
            // When no token source was given, cancellation is never checked.
            cts?.Token.ThrowIfCancellationRequested();
            progress?.Report(this);
        }
    }
}
