/*
 * Runs the batch comparison on CSV lists written to a fresh temporary folder and checks how the
 * batch model validates its lists. The constructor points the shared current option set's result
 * folder at that folder's "out" directory and turns result opening off. Dispose puts both values
 * back and deletes the folder, so other tests that share the option set see it unchanged.
 */
using ExcelDiff.Models;
using ExcelDiff.Properties;
using ExcelDiff.Views;
using ExcelDiff.Views.Controls;
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>
    /// File > Batch comparison (BatchForm's Compare runs BatchModel.ExecDiff): the Nth line of each
    /// list is compared with the Nth of the others, and each changed pair leaves its result workbook
    /// in the option set's result folder.
    /// </summary>
    [Collection("options")]
    public class BatchTests : IDisposable
    {
        /// <summary>
        /// A new GUID per instance; xUnit builds one instance per test, so every test gets its own
        /// folder.
        /// </summary>
        private readonly string dir = Path.Combine(Path.GetTempPath(), "bat-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// The constructor saves this set's result folder and open flag into folder and open, and
        /// Dispose restores them from there.
        /// </summary>
        private readonly OptionModel option = OptionListModel.GetInstance().CurrentItem;
        private readonly string folder;
        private readonly bool open;

        public BatchTests()
        {
            // Created before ResultFolder points at it, so the batch has an existing place to
            // write its results.
            Directory.CreateDirectory(Path.Combine(dir, "out"));
            (folder, open) = (option.ResultFolder, option.ResultFileOpen);
            option.ResultFolder = Path.Combine(dir, "out");
            option.ResultFileOpen = false;
        }

        public void Dispose()
        {
            (option.ResultFolder, option.ResultFileOpen) = (folder, open);
            Directory.Delete(dir, true);
        }

        /// <summary>
        /// Writes the text as a file in the test folder and returns its full path, for the batch
        /// lists.
        /// </summary>
        private string csv(string name, string text)
        {
            var path = Path.Combine(dir, name);
            File.WriteAllText(path, text);
            return path;
        }

        [Fact]
        public void Batch_ComparesLineByLine_AndWritesAResultForEachChangedPair()
        {
            // Lines pair by position: x1/x2 differ in v (a against b), y1/y2 differ in the key (1
            // against 2), and z1/z2 are equal. So all three pairs open a project form, but only
            // two leave a result file.
            var lists = new[] {
                new[] { csv("x1.csv", "k,v\r\n1,a\r\n"), csv("y1.csv", "k,v\r\n1,a\r\n"), csv("z1.csv", "k,v\r\n1,a\r\n") },
                new[] { csv("x2.csv", "k,v\r\n1,b\r\n"), csv("y2.csv", "k,v\r\n2,a\r\n"), csv("z2.csv", "k,v\r\n1,a\r\n") } };
            using (var main = new MainForm()) {
                // Lines typed into Mono's text box end with LF; the program's own lists use CRLF.
                var model = new BatchModel { FileString1 = string.Join("\n", lists[0]), FileString2 = string.Join("\r\n", lists[1]) };
                var run = model.ExecDiff(main);
                CompareTests.pump(run);
                Assert.Equal(3, main.ProjectForms.Count());
                // Each result file name begins with the first list's file name, up to its first
                // underscore; z1 is absent because its pair is unchanged.
                Assert.Equal(new[] { "x1", "y1" }, Directory.GetFiles(Path.Combine(dir, "out")).Select(a => Path.GetFileName(a).Split('_')[0]).OrderBy(a => a));
            }
        }

        [Fact]
        public void Lists_OfUnequalLength_OrAnEmptyThirdListIn3Way_AreRefused()
        {
            // Two lines against one trips the count check on the second list.
            var model = new BatchModel { FileString1 = "a\nb", FileString2 = "c" };
            model.Validate();
            Assert.Equal(Resources.errFileCountDiff, model["FileString2"]);

            // The counts now match, so the only error left is the third list, which is still empty
            // and must be filled once ThreeWay is on.
            model.FileString2 = "c\r\nd";
            model.ThreeWay = true;
            model.Validate();
            Assert.Equal(Resources.err_ValueIsEmpty, model.Error.Trim());
        }
    }
}
