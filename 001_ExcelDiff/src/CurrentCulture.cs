/*
 * Swaps the current thread's formatting culture and UI-language culture for the given one when
 * constructed, and puts both saved values back on Dispose. It is meant for a using block on one
 * thread, because Dispose restores whichever thread calls it.
 */
using System;
using System.Globalization;
using System.Threading;

namespace ExcelDiff
{
    /// <summary>
    /// 現在のスレッドのカルチャ（書式と表示言語）を一時的に切り替え、Dispose で元に戻す。
    /// </summary>
    public class CurrentCulture : IDisposable
    {
        private readonly CultureInfo oldCulture;
        private readonly CultureInfo oldUICulture;

        /// <summary>切り替えたカルチャ</summary>
        public CultureInfo Culture { get; }

        public CurrentCulture(CultureInfo culture)
        {
            Culture = culture;
            // Both cultures are saved before the switch, so each instance restores what was
            // current at its creation. Nested instances must therefore be disposed in reverse
            // order.
            oldCulture = Thread.CurrentThread.CurrentCulture;
            oldUICulture = Thread.CurrentThread.CurrentUICulture;
            Thread.CurrentThread.CurrentCulture = culture;
            Thread.CurrentThread.CurrentUICulture = culture;
        }

        public void Dispose()
        {
            Thread.CurrentThread.CurrentCulture = oldCulture;
            Thread.CurrentThread.CurrentUICulture = oldUICulture;
        }
    }
}
