/*
 * Runs work on a new single-threaded-apartment thread and returns a Task that completes with the
 * work's result, or faults with its exception, through a TaskCompletionSource. The Action overload
 * wraps the action in a function that returns true.
 */
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ExcelDiff
{
    class STATask
    {
        public static Task<T> Run<T>(Func<T> func)
        {
            TaskCompletionSource<T> tcs = new TaskCompletionSource<T>();
            Thread thread = new Thread(() =>
            {
                try {
                    tcs.SetResult(func());
                }
                catch(Exception ex)
                {
                    tcs.SetException(ex);
                }
            });
            thread.SetApartmentState(ApartmentState.STA);
            thread.Start();

            return tcs.Task;
        }

        public static Task Run(Action act)
        {
            return Run(() => { act(); return true; });
        }
    }
}
