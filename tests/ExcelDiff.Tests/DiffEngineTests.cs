/*
 * Tests the LibDiffEngine diff by turning each character of a string into one row, running
 * ProcessDiff at the SlowPerfect level and printing each DiffReport span as
 * Status(SourceIndex,DestIndex,Length). Fixed cases pin down span kinds and indices, including
 * empty inputs and case differences. A randomized test with a fixed seed checks structural rules
 * on every report: spans are contiguous, no span is empty, and both lists are covered. It also
 * checks that the matched rows reach the longest common subsequence length, which lcsLength
 * computes by dynamic programming.
 */
using LibDiffEngine;
using System;
using System.Collections;
using System.Linq;
using Xunit;

namespace ExcelDiff.Tests
{
    public class DiffEngineTests
    {
        /// <summary>
        /// Rows are compared as whole strings. DiffReport returns an ArrayList, so its items are
        /// cast back to DiffResultSpan.
        /// </summary>
        private static DiffResultSpan[] diff(string source, string dest)
        {
            // One character is one row.
            var engine = new DiffEngine();
            engine.ProcessDiff(new DiffList_TextData(source.Select(c => c.ToString()).ToArray()),
                               new DiffList_TextData(dest.Select(c => c.ToString()).ToArray()), DiffEngineLevel.SlowPerfect);
            return engine.DiffReport().Cast<DiffResultSpan>().ToArray();
        }

        /// <summary>
        /// Spans are joined with spaces, so an empty report gives "", which is what the empty-input
        /// case expects.
        /// </summary>
        private static string show(DiffResultSpan[] spans) => string.Join(" ", spans.Select(s => $"{s.Status}({s.SourceIndex},{s.DestIndex},{s.Length})"));

        [Fact]
        public void IdenticalListsOfTextLinesGiveOneNoChangeSpan()
        {
            // The VB caller's path: ArrayList of TextLine, and it reads a single NoChange span as "same".
            var rows = new ArrayList { new TextLine("a\tb"), new TextLine("c\td"), new TextLine("") };
            var copy = new ArrayList { new TextLine("a\tb"), new TextLine("c\td"), new TextLine("") };
            var engine = new DiffEngine();
            engine.ProcessDiff(new DiffList_ArrayList(rows), new DiffList_ArrayList(copy), DiffEngineLevel.SlowPerfect);
            ArrayList report = engine.DiffReport();
            Assert.Equal("NoChange(0,0,3)", show(report.Cast<DiffResultSpan>().ToArray()));
        }

        [Theory]
        [InlineData("abc", "axbc", "NoChange(0,0,1) AddDestination(-1,1,1) NoChange(1,2,2)")]
        [InlineData("abc", "ac", "NoChange(0,0,1) DeleteSource(1,-1,1) NoChange(2,1,1)")]
        [InlineData("abc", "axc", "NoChange(0,0,1) Replace(1,1,1) NoChange(2,2,1)")]
        [InlineData("abcd", "axyzd", "NoChange(0,0,1) Replace(1,1,2) AddDestination(-1,3,1) NoChange(3,4,1)")]
        [InlineData("", "ab", "AddDestination(-1,0,2)")]
        [InlineData("ab", "", "DeleteSource(0,-1,2)")]
        [InlineData("", "", "")]
        public void SpansDescribeTheEdit(string source, string dest, string expected)
        {
            Assert.Equal(expected, show(diff(source, dest)));
        }

        [Fact]
        public void RowsDifferingOnlyInCaseDoNotMatch()
        {
            // The comparison is case-sensitive: "a" against "A" is one Replace, not a match.
            Assert.Equal("Replace(0,0,1)", show(diff("a", "A")));
        }

        [Fact]
        public void MatchesAreALongestCommonSubsequenceAndSpansCoverBothLists()
        {
            // The fixed seed makes all 300 rounds produce the same strings on every run.
            var random = new Random(1234);
            for (int round = 0; round < 300; round++)
            {
                // Lengths run from 0 to 24 over the letters a to c, so rows repeat often and many
                // different matchings are possible.
                string a = new string(Enumerable.Range(0, random.Next(0, 25)).Select(_ => (char)('a' + random.Next(3))).ToArray());
                string b = new string(Enumerable.Range(0, random.Next(0, 25)).Select(_ => (char)('a' + random.Next(3))).ToArray());
                var spans = diff(a, b);

                // i and j mark how far the source and the destination are covered so far, and
                // every span must start exactly there.
                int i = 0, j = 0, matched = 0;
                foreach (var s in spans)
                {
                    Assert.True(s.Length > 0, $"{a}/{b}: {show(spans)}");
                    switch (s.Status)
                    {
                        case DiffResultSpanStatus.NoChange:
                            Assert.Equal((i, j), (s.SourceIndex, s.DestIndex));
                            Assert.Equal(a.Substring(i, s.Length), b.Substring(j, s.Length));
                            i += s.Length; j += s.Length; matched += s.Length;
                            break;
                        case DiffResultSpanStatus.Replace:
                            Assert.Equal((i, j), (s.SourceIndex, s.DestIndex));
                            i += s.Length; j += s.Length;
                            break;
                        case DiffResultSpanStatus.DeleteSource:
                            // A DeleteSource span has no destination row, so DestIndex must be -1.
                            // AddDestination mirrors this on the source side.
                            Assert.Equal((i, -1), (s.SourceIndex, s.DestIndex));
                            i += s.Length;
                            break;
                        case DiffResultSpanStatus.AddDestination:
                            Assert.Equal((-1, j), (s.SourceIndex, s.DestIndex));
                            j += s.Length;
                            break;
                    }
                }
                // Together the spans must cover both strings, with no gap and no overlap.
                Assert.Equal((a.Length, b.Length), (i, j));
                // The number of matched rows equals the LCS length, so SlowPerfect finds a largest
                // possible set of matches and not just a valid one.
                Assert.Equal(lcsLength(a, b), matched);
            }
        }

        /// <summary>
        /// t[i, j] holds the LCS length of the first i characters of a and the first j characters
        /// of b. For "abc" against "axc", t[3, 3] is 2, from a and c.
        /// </summary>
        private static int lcsLength(string a, string b)
        {
            var t = new int[a.Length + 1, b.Length + 1];
            for (int i = 1; i <= a.Length; i++)
                for (int j = 1; j <= b.Length; j++)
                    t[i, j] = a[i - 1] == b[j - 1] ? t[i - 1, j - 1] + 1 : Math.Max(t[i - 1, j], t[i, j - 1]);
            return t[a.Length, b.Length];
        }
    }
}
