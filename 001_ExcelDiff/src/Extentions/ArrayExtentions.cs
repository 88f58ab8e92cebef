/*
 * Helpers for two-dimensional arrays: CopyTo pastes a string grid into a larger one at a row and
 * column offset, and WithIndex enumerates any grid with each element's position.
 */
using NetOffice.ExcelApi;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace ExcelDiff.Extentions
{
    internal static class ArrayExtentions
    {
        public static void CopyTo(this string[,] from, string[,] to, int startY, int startX)
        {
            // Cells are copied in parallel in no fixed order. The target must cover startY plus
            // the source rows and startX plus the source columns, or the index error surfaces
            // inside an AggregateException.
            Parallel.For(0, from.GetLength(0), y =>
            {
                Parallel.For(0, from.GetLength(1), x =>
                {
                    to[startY + y, startX + x] = from[y, x];
                });
            });
        }

        public readonly struct IndexedItem2<T>
        {
            public T Value { get; }
            public int X { get; }
            public int Y { get; }

            internal IndexedItem2(T element, int x, int y)
            {
                Value = element;
                X = x;
                Y = y;
            }
        }

        public static IEnumerable<IndexedItem2<T>> WithIndex<T>(this T[,] self)
        {
            // Because this is an iterator, the null check runs only when enumeration starts, not
            // at the call.
            if (self == null)
                throw new ArgumentNullException(nameof(self));

            // Elements come row by row, and X is the column: a 2x2 grid yields (X0,Y0), (X1,Y0),
            // (X0,Y1), (X1,Y1).
            for (int r = 0; r < self.GetLength(0); r++)
                for (int c = 0; c < self.GetLength(1); c++)
                    yield return new IndexedItem2<T>(self[r, c], c, r);
        }

    }
}
