/*
 * Tests that feed LogicMatching and LogicMatching3 row sources made by rows() and check the result
 * two ways: text renders each RefData as one row number per file, with 0 where that file lacks the
 * row, and the band list from GetAddsDels or GetAddsDels3Way. Row numbers count from 1, because
 * index 0 of every source is the header. In the two-way results every asserted third number is 0.
 */
using ExcelDiff.Models;
using ExcelDiffCmn.Enums;
using System;
using System.Collections.Generic;
using System.Linq;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>Row matching of two and three files; element 0 of every list is the header.</summary>
    public class MatchingTests
    {
        /// <summary>
        /// Builds a function rather than a list, so each call yields a fresh sequence; the leading
        /// null fills the header slot.
        /// </summary>
        private static Func<IEnumerable<string>> rows(params string[] values) => () => new string[] { null }.Concat(values);

        /// <summary>
        /// Skip(1) drops the header entry, so the expected arrays list only data rows.
        /// </summary>
        internal static string[] text(RefData[] refs) => refs.Skip(1).Select(a => a.ToString()).ToArray();

        [Fact]
        public void TwoWayMatchingPairsEqualRowsAndLeavesAnInsertedRowAlone()
        {
            // File 2 gains "x" as its row 2, which has no partner in file 1 and gets 0 there; a, b
            // and c pair as 1-1, 2-3 and 3-4.
            var refs = LogicMatching.Matching(rows("a", "b", "c"), rows("a", "x", "b", "c"));

            Assert.Equal(new[] { "1, 1, 0", "0, 2, 0", "2, 3, 0", "3, 4, 0" }, text(refs));
            // The row only in file 2 is a band of its own kind for the result colouring.
            Assert.Equal(new[] { Tuple.Create(2, 2, DiffCellType.NoExist_Add) }, refs.GetAddsDels().ToArray());
        }

        [Fact]
        public void TwoWayMatchingOfHeadersOnlyGivesNothingAndOneEmptySideGivesSingleRows()
        {
            // With only headers on both sides the result is null, not an empty array.
            Assert.Null(LogicMatching.Matching(rows(), rows()));
            // Against an empty file, each row of the other file stands alone.
            Assert.Equal(new[] { "1, 0, 0", "2, 0, 0" }, text(LogicMatching.Matching(rows("a", "b"), rows())));
        }

        [Fact]
        public void TwoWayTitleMatchingFollowsTheKeysAndPlacesAFile2OnlyKeyAfterItsPredecessor()
        {
            // Rows pair by key: k1 is 1-2 and k3 is 3-1. k4 (file 2, row 3) follows k1, its
            // predecessor in file 2, and k2 is file 1 only. The two content functions return "",
            // so only keys decide.
            var refs = LogicMatching.MatchingTitle(rows("k1", "k2", "k3"), rows("k3", "k1", "k4"), a => "", a => "");

            Assert.Equal(new[] { "1, 2, 0", "0, 3, 0", "2, 0, 0", "3, 1, 0" }, text(refs));
            // k4's row gives a NoExist_Add band and k2's row an Add_NoExist band, each a single
            // row.
            Assert.Equal(new[] { Tuple.Create(2, 2, DiffCellType.NoExist_Add), Tuple.Create(3, 3, DiffCellType.Add_NoExist) },
                refs.GetAddsDels().ToArray());
        }

        [Fact]
        public void TwoWayTitleMatchingPairsRepeatedKeysByRowContents()
        {
            // Row contents indexed by row number; index 0 is the header.
            var line1 = new[] { "", "a", "c" };
            var line2 = new[] { "", "a", "b", "c" };
            // Every key is "k", so the contents decide: "a" pairs 1-1, "c" pairs 2-3, and file 2's
            // "b" stands alone.
            var refs = LogicMatching.MatchingTitle(rows("k", "k"), rows("k", "k", "k"), a => line1[a], a => line2[a]);

            Assert.Equal(new[] { "1, 1, 0", "0, 2, 0", "2, 3, 0" }, text(refs));
        }

        [Fact]
        public void ThreeWayMatchingAlignsAllFilesAndReportsBandsPerPair()
        {
            // The files are passed as the pairs 1-2, 1-3 and 2-3, in that argument order.
            Func<IEnumerable<string>> f1 = rows("a", "b", "c"), f2 = rows("a", "c"), f3 = rows("a", "c", "d");
            var refs = LogicMatching3.Matching(f1, f2, f1, f3, f2, f3);

            // "b" exists only in file 1 and "d" only in file 3; "a" and "c" align across all
            // three.
            Assert.Equal(new[] { "1, 1, 1", "2, 0, 0", "3, 2, 2", "0, 0, 3" }, text(refs));
            // Each band carries two cell types, and the assert expects row 4's band before row
            // 2's.
            Assert.Equal(new[]
            {
                Tuple.Create(4, 4, DiffCellType.NoExist_NoExist, DiffCellType.NoExist_Add),
                Tuple.Create(2, 2, DiffCellType.Add_NoExist, DiffCellType.NoExist_NoExist),
            }, refs.GetAddsDels3Way().ToArray());
        }

        [Fact]
        public void ThreeWayTitleMatchingPairsKeysAcrossTheFiles()
        {
            // Each key occurs in two of the three files: k1 at 1 and 2 of files 1 and 3, k2 at 2
            // and 1 of files 1 and 2, k3 at 2 and 1 of files 2 and 3.
            var refs = LogicMatching3.MatchingTitle(rows("k1", "k2"), rows("k2", "k3"), rows("k3", "k1"),
                a => "", a => "", a => "", a => "", a => "", a => "");

            Assert.Equal(new[] { "1, 0, 2", "2, 1, 0", "0, 2, 1" }, text(refs));
        }
    }
}
