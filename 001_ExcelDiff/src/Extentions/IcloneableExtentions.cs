/*
 * Typed wrapper that casts ICloneable.Clone's result back to T.
 */
using System;

namespace ExcelDiff.Extentions
{
    internal static class ICloneableExtentions
    {
        public static T Clone<T>(this T target) where T : ICloneable => (T)target.Clone();
    }
}
