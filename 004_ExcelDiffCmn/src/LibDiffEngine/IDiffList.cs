using System;
using System.Collections;
using System.Collections.Generic;

namespace LibDiffEngine
{
    /// <summary>
    /// Generic IComparer interface
    /// </summary>
    public interface IDiffList
    {
        /// <summary>
        /// List item count
        /// </summary>
        /// <returns></returns>
        int Count();

        /// <summary>
        /// Get list item by index
        /// </summary>
        /// <param name="index"></param>
        /// <returns></returns>
        IComparable GetByIndex(Int32 index);
    }
}
