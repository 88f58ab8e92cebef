/*
 * Exposes an ArrayList to the diff engine as an IDiffList; the list is kept by reference, not
 * copied.
 */
using System;
using System.Collections;

namespace LibDiffEngine
{
    /// <summary>
    /// ArrayListの比較リスト(要素はIComparable、例えばTextLine)
    /// </summary>
    public class DiffList_ArrayList : IDiffList
    {
        private readonly ArrayList list;

        public DiffList_ArrayList(ArrayList list)
        {
            this.list = list;
        }

        public int Count() => list.Count;

        /// <summary>
        /// A non-null element that isn't IComparable throws InvalidCastException here.
        /// </summary>
        public IComparable GetByIndex(int index) => (IComparable)list[index];
    }
}
