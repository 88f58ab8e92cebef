using System;
using System.Collections;
using System.Diagnostics.CodeAnalysis;

namespace LibDiffEngine
{
    /// <summary>
    /// DiffEngineLevel
    /// </summary>
    public enum DiffEngineLevel
    {
        /// <summary>
        /// FastImperfect
        /// </summary>
        FastImperfect,
        /// <summary>
        /// Medium
        /// </summary>
        Medium,
        /// <summary>
        /// SlowPerfect
        /// </summary>
        SlowPerfect
    }

    /// <summary>
    /// Status for a particular difflist
    /// </summary>
    enum DiffStatus
    {
        /// <summary>
        /// Matched
        /// </summary>
        Matched = 1,
        /// <summary>
        /// NoMatch
        /// </summary>
        NoMatch = -1,
        /// <summary>
        /// Unknown
        /// </summary>
        Unknown = -2
    }
}

namespace LibDiffEngine
{
    /// <summary>
    /// Compares two lists by their longest common subsequence (Myers' O(ND) difference algorithm
    /// in linear space) and reports the result as spans in list order.
    /// </summary>
    /// <remarks>
    /// Every DiffEngineLevel gives the exact (longest common subsequence) result; the level is
    /// accepted for the callers' sake and trades nothing. An engine holds only its own state, so
    /// separate engines may run at the same time.
    /// </remarks>
    public class DiffEngine
    {
        private IComparable[] source;
        private IComparable[] dest;
        /// <summary>The destination index matched to each source index, or -1.</summary>
        private int[] matchOfSource;
        private ArrayList report = new ArrayList();

        public DiffEngine()
        {
        }

        /// <summary>
        /// 2つのリストを比較します。結果は DiffReport で取得します
        /// </summary>
        public void ProcessDiff(IDiffList source, IDiffList dest, DiffEngineLevel level)
        {
            this.source = load(source);
            this.dest = load(dest);
            matchOfSource = new int[this.source.Length];
            for (int i = 0; i < matchOfSource.Length; i++) matchOfSource[i] = -1;
            match(0, this.source.Length, 0, this.dest.Length);
            report = buildReport();
        }

        /// <summary>
        /// 比較結果(DiffResultSpanのリスト、リスト順)を返します。
        /// Identical non-empty lists give exactly one NoChange span; two empty lists give none.
        /// </summary>
        public ArrayList DiffReport()
        {
            return report;
        }

        private static IComparable[] load(IDiffList list)
        {
            var items = new IComparable[list.Count()];
            for (int i = 0; i < items.Length; i++) items[i] = list.GetByIndex(i);
            return items;
        }

        private bool equal(int sourceIndex, int destIndex) => source[sourceIndex].CompareTo(dest[destIndex]) == 0;

        /// <summary>
        /// Matches source[aLo..aHi) against dest[bLo..bHi): the common head and tail are matched
        /// directly, and the rest is split at a point of a shortest edit path and done in halves.
        /// </summary>
        private void match(int aLo, int aHi, int bLo, int bHi)
        {
            while (aLo < aHi && bLo < bHi && equal(aLo, bLo)) matchOfSource[aLo++] = bLo++;
            while (aLo < aHi && bLo < bHi && equal(aHi - 1, bHi - 1)) matchOfSource[--aHi] = --bHi;
            if (aLo == aHi || bLo == bHi) return;

            if (findSplit(aLo, aHi, bLo, bHi, out int x, out int y))
            {
                match(aLo, aLo + x, bLo, bLo + y);
                match(aLo + x, aHi, bLo + y, bHi);
            }
            // Without a split point the two ranges have nothing in common.
        }

        /// <summary>
        /// Searches a shortest edit path from both ends at once until the two searches meet; the
        /// meeting point (x, y), relative to aLo and bLo, splits the edits about in half. After
        /// the head and tail are trimmed there are at least two edits, so both halves are smaller.
        /// </summary>
        private bool findSplit(int aLo, int aHi, int bLo, int bHi, out int splitX, out int splitY)
        {
            int n = aHi - aLo, m = bHi - bLo, delta = n - m;
            bool odd = (delta & 1) != 0;
            int maxD = (n + m + 1) / 2;
            int offset = maxD + 1;
            // vf[k]: furthest x reached from the start on diagonal k = x - y; vb[k] the same
            // counted from the end. -1 marks a diagonal not reached yet.
            var vf = new int[2 * maxD + 3];
            var vb = new int[2 * maxD + 3];
            for (int i = 0; i < vf.Length; i++) vf[i] = vb[i] = -1;
            vf[offset + 1] = 0;
            vb[offset + 1] = 0;
            // Diagonals whose path has left the grid are not searched again.
            int fStart = 0, fEnd = 0, bStart = 0, bEnd = 0;

            for (int d = 0; d < maxD; d++)
            {
                for (int k = -d + fStart; k <= d - fEnd; k += 2)
                {
                    int x = (k == -d || (k != d && vf[offset + k - 1] < vf[offset + k + 1])) ? vf[offset + k + 1] : vf[offset + k - 1] + 1;
                    int y = x - k;
                    while (x < n && y < m && equal(aLo + x, bLo + y)) { x++; y++; }
                    vf[offset + k] = x;
                    if (x > n) fEnd += 2;
                    else if (y > m) fStart += 2;
                    else if (odd)
                    {
                        int kb = offset + delta - k;
                        if (kb >= 0 && kb < vb.Length && vb[kb] != -1 && x >= n - vb[kb])
                        {
                            splitX = x;
                            splitY = y;
                            return true;
                        }
                    }
                }
                for (int k = -d + bStart; k <= d - bEnd; k += 2)
                {
                    int x = (k == -d || (k != d && vb[offset + k - 1] < vb[offset + k + 1])) ? vb[offset + k + 1] : vb[offset + k - 1] + 1;
                    int y = x - k;
                    while (x < n && y < m && equal(aHi - 1 - x, bHi - 1 - y)) { x++; y++; }
                    vb[offset + k] = x;
                    if (x > n) bEnd += 2;
                    else if (y > m) bStart += 2;
                    else if (!odd)
                    {
                        int kf = offset + delta - k;
                        if (kf >= 0 && kf < vf.Length && vf[kf] != -1 && vf[kf] >= n - x)
                        {
                            splitX = vf[kf];
                            splitY = vf[kf] - (delta - k);
                            return true;
                        }
                    }
                }
            }
            splitX = splitY = 0;
            return false;
        }

        /// <summary>
        /// Turns the matches into spans. Between two runs of matched rows, as many rows as both
        /// sides have are paired as Replace; the rest of the longer side follows as DeleteSource
        /// or AddDestination.
        /// </summary>
        private ArrayList buildReport()
        {
            var spans = new ArrayList();
            int i = 0, j = 0;
            while (i < source.Length || j < dest.Length)
            {
                if (i < source.Length && matchOfSource[i] == j)
                {
                    int length = 0;
                    while (i + length < source.Length && matchOfSource[i + length] == j + length) length++;
                    spans.Add(new DiffResultSpan(DiffResultSpanStatus.NoChange, i, j, length));
                    i += length;
                    j += length;
                    continue;
                }
                int nextI = i;
                while (nextI < source.Length && matchOfSource[nextI] < 0) nextI++;
                int nextJ = nextI < source.Length ? matchOfSource[nextI] : dest.Length;
                int deleted = nextI - i, added = nextJ - j, replaced = Math.Min(deleted, added);
                if (replaced > 0) spans.Add(new DiffResultSpan(DiffResultSpanStatus.Replace, i, j, replaced));
                if (deleted > replaced) spans.Add(new DiffResultSpan(DiffResultSpanStatus.DeleteSource, i + replaced, -1, deleted - replaced));
                if (added > replaced) spans.Add(new DiffResultSpan(DiffResultSpanStatus.AddDestination, -1, j + replaced, added - replaced));
                i = nextI;
                j = nextJ;
            }
            return spans;
        }
    }
}
