/*
 * Runs the action and, when output is true, logs its elapsed milliseconds at debug level. The stop
 * and the log sit in finally, so the time is logged even when the action throws, and the exception
 * still propagates.
 */
using log4net;
using System;
using System.Diagnostics;

namespace ExcelDiff
{
    /// <summary>
    /// 処理時間の計測
    /// </summary>
    public static class MyStopwatch
    {
        private static readonly ILog log = LogManager.GetLogger(typeof(MyStopwatch));

        /// <summary>
        /// 処理を実行し、output が true ならかかった時間をログに出力する
        /// </summary>
        public static void Measure(string name, Action action, bool output)
        {
            var sw = Stopwatch.StartNew();
            try
            {
                action();
            }
            finally
            {
                sw.Stop();
                if (output) log.Debug($"{name}: {sw.ElapsedMilliseconds} ms");
            }
        }
    }
}
