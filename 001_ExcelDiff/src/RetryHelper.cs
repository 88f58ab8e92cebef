/*
 * Runs a delegate and, on any exception, sleeps for the given milliseconds and runs it again until
 * the retry limit is passed, then rethrows the last exception.
 */
using System;
using System.Threading;

namespace ExcelDiff
{
    class RetryHelper
    {
        /// <summary>
        /// The counter starts at 1, so retry = 2 allows three attempts in all and retry = 0 allows
        /// one.
        /// </summary>
        public static T Exec<T>(Func<T> func, int retry, int waitMilliSec)
        {
            var _retry  = 1;
            while(true)
            {
                try
                {
                    return func.Invoke();
                }
                catch(Exception ex)
                {
                    if (_retry > retry)
                    {
                        throw ex;
                    }
                    else
                    {
                        Thread.Sleep(waitMilliSec);
                        _retry++;
                    }
                }
            }
        }
        /// <summary>
        /// The counter starts at 0, so retry = 2 allows four attempts in all; a run without
        /// exception leaves through the break after the try.
        /// </summary>
        public static void Exec(Action act, int retry, int waitMilliSec)
        {
            var _retry = 0;
            while (true)
            {
                try
                {
                    act.Invoke();
                }
                catch (Exception ex)
                {
                    if (_retry > retry)
                    {
                        throw ex;
                    }
                    else
                    {
                        Thread.Sleep(waitMilliSec);
                        _retry++;
                    }
                    continue;
                }
                break;
            }
        }
    }
}
