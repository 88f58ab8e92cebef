using System;

namespace ExcelDiffCmn.Extentions
{
    /// <summary>
    /// 例外の拡張機能を提供します
    /// </summary>
    public static class ExceptionExtentions
    {
        /// <summary>
        /// 内部例外をたどり、元になった例外を取得します
        /// </summary>
        public static Exception GetOriginalException(this Exception ex)
        {
            // The innermost exception is the one that was first thrown; one without an inner
            // exception is returned as it is.
            while (ex.InnerException != null)
            {
                ex = ex.InnerException;
            }
            return ex;
        }
    }
}
