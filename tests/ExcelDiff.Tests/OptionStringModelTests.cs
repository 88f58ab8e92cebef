/*
 * Tests that set OptionStringModel flags and compare what Convert makes of a sample text. Each
 * test first checks that GetCheck reports false while no flag is on.
 */
using ExcelDiff.Models;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>The string options applied to each cell text before comparing.</summary>
    public class OptionStringModelTests
    {
        /// <summary>
        /// The flag is set by name through reflection, so each row names its property with nameof.
        /// For example, IgnoreSpaceHome strips both ASCII and U+3000 spaces from the front and
        /// keeps the trailing space.
        /// </summary>
        [Theory]
        [InlineData(nameof(OptionStringModel.IgnoreSpaceHome), " \u3000a b ", "a b ")]
        [InlineData(nameof(OptionStringModel.IgnoreSpaceEnd), " a b\u3000 ", " a b")]
        [InlineData(nameof(OptionStringModel.IgnoreTypeOfLf), "a\r\nb\rc", "a\nb\nc")]
        [InlineData(nameof(OptionStringModel.IgnoreLfTop), "\r\n\na\n", "a\n")]
        [InlineData(nameof(OptionStringModel.IgnoreLfTail), "\na\r\n", "\na")]
        [InlineData(nameof(OptionStringModel.IgnoreUpperLower), "aBc", "ABC")]
        [InlineData(nameof(OptionStringModel.IgnoreHanZen), "ＡＢ１２ｱｲ", "AB12アイ")]
        public void EachFlagChangesOnlyWhatItNames(string flag, string input, string expected)
        {
            var model = new OptionStringModel();
            // A fresh model reports no active option.
            Assert.False(model.GetCheck());
            typeof(OptionStringModel).GetProperty(flag).SetValue(model, true);

            // Setting any single flag makes GetCheck true.
            Assert.True(model.GetCheck());
            Assert.Equal(expected, model.Convert(input));
        }

        [Fact]
        public void UserCharactersAreRemovedOnlyWhenTheFlagIsOnAndSpacesAndLineFeedsTrimTogether()
        {
            // Filling the character list alone leaves GetCheck false.
            var model = new OptionStringModel { IgnoreUserStringData = "-/" };
            Assert.False(model.GetCheck());
            model.IgnoreUserString = true;
            // With the flag on, every "/" and "-" is removed.
            Assert.Equal("20240101", model.Convert("2024/01-01"));

            model.IgnoreSpaceHome = true;
            model.IgnoreLfTop = true;
            // " \n x" needs both flags: a space, then a line feed, then another space must all go,
            // so the two trims must repeat until neither applies.
            Assert.Equal("x", model.Convert(" \n x"));
        }
    }
}
