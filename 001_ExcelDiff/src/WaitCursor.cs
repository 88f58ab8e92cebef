/*
 * Swaps in the wait cursor when created and restores the saved cursor on Dispose, so a using block
 * puts it back even on exceptions.
 */
using System;
using System.Windows.Forms;

namespace ExcelDiff
{
    /// <summary>
    /// using の間だけ待機カーソルを表示する
    /// </summary>
    public class WaitCursor : IDisposable
    {
        private readonly Cursor oldCursor;

        public WaitCursor()
        {
            oldCursor = Cursor.Current;
            Cursor.Current = Cursors.WaitCursor;
        }

        public void Dispose()
        {
            Cursor.Current = oldCursor;
        }
    }
}
