/*
 * Exception for validation failures that inserts the given text into the exValidateException
 * resource format string.
 */
using System;
using ExcelDiff.Properties;

namespace ExcelDiff.Exceptions
{
    [Serializable]
    internal class ValidateException : ApplicationException
    {
        public ValidateException(string message) : base(string.Format(Resources.exValidateException, message))
        {
        }
    }
}
