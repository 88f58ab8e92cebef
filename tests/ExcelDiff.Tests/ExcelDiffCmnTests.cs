/*
 * Covers the shared ExcelDiffCmn helpers: enum display names taken from resources under the
 * current UI culture, and result captions for each result-sheet language. It also covers the
 * CommandLineArgs writer and parser, license key rejection, the Reg install-date store, and the
 * name-increment and InsertWithKey extensions. Resource lookups follow Thread.CurrentUICulture, so
 * withUICulture sets the culture around each localized check. roundTrip calls the private
 * getArgsString by reflection and feeds the split result back to the constructor, so each
 * command-line test checks that what is written reads back the same.
 */
using ExcelDiffCmn;
using ExcelDiffCmn.Enums;
using ExcelDiffCmn.Extentions;
using ExcelDiffCmn.Properties;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Threading;
using Xunit;

namespace ExcelDiff.Tests
{
    public class ExcelDiffCmnTests
    {
        /// <summary>Runs the action with the given UI culture and puts the old one back.</summary>
        private static void withUICulture(CultureInfo culture, Action action)
        {
            var old = Thread.CurrentThread.CurrentUICulture;
            Thread.CurrentThread.CurrentUICulture = culture;
            // The finally restores the culture even when an assertion inside the action throws, so
            // later code on the thread does not see the wrong language.
            try { action(); } finally { Thread.CurrentThread.CurrentUICulture = old; }
        }

        [Fact]
        public void ConverterShowsTheResourceTextOrTheMemberName()
        {
            withUICulture(CultureInfo.InvariantCulture, () =>
            {
                // The invariant culture selects the neutral English resources, and both
                // EnumUtil.ToString and the TypeDescriptor converter return the same text.
                Assert.Equal("Sheet name", EnumUtil.ToString(AreaType.SheetName));
                Assert.Equal("Print area", TypeDescriptor.GetConverter(typeof(RangeType)).ConvertToString(RangeType.Print));
                // CellFormats has the converter but no EnumDisplayName on its members.
                Assert.Equal("OriginalCell", new EnumDisplayNameConverter(typeof(CellFormats)).ConvertToString(CellFormats.OriginalCell));
            });
            // ja-JP selects the Japanese resources for the same key.
            withUICulture(CultureInfo.GetCultureInfo("ja-JP"), () => Assert.Equal("シート名", EnumUtil.ToString(AreaType.SheetName)));
        }

        [Fact]
        public void DisplayNameReadsBackToTheMemberAndAnUnknownNameThrows()
        {
            withUICulture(CultureInfo.InvariantCulture, () =>
            {
                // ToDisplayName and ToEnum must invert each other.
                Assert.Equal(RangeType.Print, RangeType.Print.ToDisplayName().ToEnum<RangeType>());
                Assert.Equal(AreaType.CellName, "Cell name".ToEnum<AreaType>());
                // The lookup is case-sensitive. "cell name" matches no display name, and ToEnum
                // throws ApplicationException instead of returning a default.
                Assert.Throws<ApplicationException>(() => "cell name".ToEnum<AreaType>());
            });
        }

        [Fact]
        public void EveryDisplayNameKeyHasEnglishAndJapaneseText()
        {
            // Scans every enum in the ExcelDiffCmn assembly for public members that carry
            // EnumDisplayNameAttribute and collects their resource keys.
            var keys = typeof(EnumDisplayNameAttribute).Assembly.GetTypes().Where(t => t.IsEnum)
                .SelectMany(t => t.GetFields(BindingFlags.Public | BindingFlags.Static))
                .Select(f => f.GetCustomAttribute<EnumDisplayNameAttribute>()?.ResourceKey)
                .Where(k => k != null).ToList();
            // Requiring exactly 30 keys makes the test fail whenever a member gains or loses the
            // attribute, so the check below always sees every key.
            Assert.Equal(30, keys.Count);
            foreach (var key in keys)
            {
                var english = Resources.ResourceManager.GetString(key, CultureInfo.InvariantCulture);
                var japanese = Resources.ResourceManager.GetString(key, CultureInfo.GetCultureInfo("ja-JP"));
                Assert.False(string.IsNullOrEmpty(english), key);
                Assert.False(string.IsNullOrEmpty(japanese), key);
                // ResourceManager falls back to the neutral text when a Japanese entry is missing,
                // so inequality shows that a real translation exists.
                Assert.NotEqual(english, japanese);
            }
        }

        [Fact]
        public void ResultCaptionsFollowTheResultSheetLanguage()
        {
            // ToCulture maps the result-sheet language to a culture, and result_File is a format
            // string that takes the file number.
            withUICulture(ResultSheetLang.Jap.ToCulture(), () =>
            {
                Assert.Equal("ファイル2", string.Format(Resources.result_File, 2));
                Assert.Equal("指定なし", Resources.result_NoSpec);
            });
            withUICulture(ResultSheetLang.Eng.ToCulture(), () => Assert.Equal("File 2", string.Format(Resources.result_File, 2)));
        }

        /// <summary>
        /// Writes the arguments with the class's own getArgsString and splits them the way the
        /// program's command line is split: a quoted part is one argument without its quotes.
        /// </summary>
        private static CommandLineArgs roundTrip(CommandLineArgs written)
        {
            // getArgsString is a private instance method, so it is reached through reflection with
            // NonPublic | Instance.
            var line = (string)typeof(CommandLineArgs).GetMethod("getArgsString", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(written, null);
            // The first alternative takes a quoted run without its quotes, and the second takes
            // any run of non-space characters. A quoted path that contains a space therefore stays
            // one argument.
            var args = Regex.Matches(line, "\"([^\"]*)\"|(\\S+)").Cast<Match>()
                .Select(m => m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value).ToArray();
            return new CommandLineArgs(args);
        }

        [Fact]
        public void CommandLineReadsBackSwitchesAndTargets()
        {
            var written = new CommandLineArgs
            {
                ProcessType = ProcessType.ExeDiff,
                ExitOnFinishProcess = true,
                OptionName = "Opt1",
                ResultFileName = "result.xlsx",
                ResultFileOpenOption = false,
                TargetFile = new[] { "/tmp/my books/a.xlsx", "/tmp/b.csv", "/tmp/c d.xlsm" },
            };
            var read = roundTrip(written);
            Assert.Equal(ProcessType.ExeDiff, read.ProcessType);
            Assert.True(read.ExitOnFinishProcess);
            Assert.Equal("Opt1", read.OptionName);
            Assert.Equal("result.xlsx", read.ResultFileName);
            Assert.False(read.ResultFileOpenOption);
            Assert.Equal(written.TargetFile, read.TargetFile);
            // No project file was written, so ProjectFileName reads back as null.
            Assert.Null(read.ProjectFileName);
        }

        [Fact]
        public void CommandLineReadsBackAProjectFile()
        {
            var read = roundTrip(new CommandLineArgs { ProcessType = ProcessType.MakeProject, ProjectFileName = "/tmp/my projects/p.edf" });
            Assert.Equal(ProcessType.MakeProject, read.ProcessType);
            Assert.Equal("/tmp/my projects/p.edf", read.ProjectFileName);
            // With no targets given, TargetFile reads back as three empty strings.
            // ExitOnFinishProcess defaults to false and ResultFileOpenOption to true.
            Assert.Equal(new[] { "", "", "" }, read.TargetFile);
            Assert.False(read.ExitOnFinishProcess);
            Assert.True(read.ResultFileOpenOption);
        }

        [Fact]
        public void CommandLineWithoutSwitchOpensTheTargets()
        {
            var read = roundTrip(new CommandLineArgs { TargetFile = new[] { "a.xlsx", "b.xlsx", "" } });
            // With no ProcessType set, the arguments read back as SetOpen, and the empty third
            // target survives the round trip.
            Assert.Equal(ProcessType.SetOpen, read.ProcessType);
            Assert.Equal(new[] { "a.xlsx", "b.xlsx", "" }, read.TargetFile);
        }

        [Theory]
        [InlineData("")]
        [InlineData("ABCDE-12345-FGHIJ-67890")]
        public void ProductLicenseRefusesAKey(string key)
        {
            // Both keys must be refused with ArgumentException when the object is constructed.
            Assert.Throws<ArgumentException>(() => new ProductLicense(key));
        }

        [Fact]
        public void RegKeepsTheInstallDateAndHasNoLicenceKey()
        {
            // The test host runs with HOME set to obj/testhome (see the .csproj); never touch the
            // real user's registry.
            Assert.EndsWith("testhome", Environment.GetEnvironmentVariable("HOME"));

            // No license key is stored under the test HOME, so IsProduct is false.
            Assert.Null(Reg.GetLicenseKey());
            Assert.False(Reg.IsProduct());

            Reg.SetInstallDate(new DateTime(2020, 4, 5, 13, 30, 0));
            // Only the date is kept; the time of day that was set is dropped when the value is
            // read back.
            Assert.Equal(new DateTime(2020, 4, 5), Reg.GetInstallDate());
        }

        [Fact]
        public void NextNamesSkipTheNamesInUse()
        {
            // The trailing number is raised until the name is free. "Page0" tries Page1, which is
            // taken, and ends at Page2. A free name comes back unchanged.
            Assert.Equal("Page2", "Page0".GetNextIncrement(new[] { "Page1" }));
            Assert.Equal("New Project1", "New Project1".GetNextIncrement(new string[0]));
            Assert.Equal("New Project3", "New Project1".GetNextIncrement(new[] { "New Project1", "New Project2" }));
            // The first copy has no number, then numbering goes on from 2: with Copy and Copy2
            // taken, the result is Copy3.
            Assert.Equal("Opt - Copy", "Opt".GetNextIncrementCopy(new[] { "Opt" }));
            Assert.Equal("Opt - Copy3", "Opt".GetNextIncrementCopy(new[] { "Opt", "Opt - Copy", "Opt - Copy2" }));
        }

        [Fact]
        public void InsertWithKeyGoesAfterTheFirstMatchElseToTheFront()
        {
            var list = new List<int> { 1, 2, 2 };
            // In {1, 2, 2}, the first match is at index 1, so 9 goes in at index 2. The 0 has no
            // match and goes to the front, which gives {0, 1, 2, 9, 2}.
            list.InsertWithKey(9, a => a == 2);
            list.InsertWithKey(0, a => a == 7);
            Assert.Equal(new[] { 0, 1, 2, 9, 2 }, list);
        }
    }
}
