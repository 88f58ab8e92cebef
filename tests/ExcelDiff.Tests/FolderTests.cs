using ExcelDiff.Models;
using ExcelDiff.Views;
using ExcelDiffCmn.Enums;
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>
    /// Folder compare as the open form starts it: two folders give a folder window listing every file
    /// of both with its state; the list sorts by the clicked column.
    /// </summary>
    public class FolderTests : IDisposable
    {
        private readonly string dir = Path.Combine(Path.GetTempPath(), "fld-" + Guid.NewGuid().ToString("N"));

        public FolderTests()
        {
            write("1/same.csv", "a");
            write("2/same.csv", "a");
            write("1/changed.csv", "a");
            write("2/changed.csv", "b");
            write("1/only1.csv", "a");
            write("2/only2.csv", "a");
            write("1/sub/deep.csv", "a");
            write("2/sub/deep.csv", "c");
            // A dot file is hidden under Mono; a .txt is outside the filter.
            write("1/.hidden.csv", "a");
            write("1/note.txt", "a");
            write("2/note.txt", "b");
        }

        public void Dispose() => Directory.Delete(dir, true);

        private void write(string name, string text)
        {
            var path = Path.Combine(dir, name);
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            File.WriteAllText(path, text);
        }

        /// <summary>Opens the two folders as the open form's OK does; returns the rows as "folder/name:state".</summary>
        private string[] open(MainForm main, bool subFolders, bool skipHidden)
        {
            var model = new OpenModel { Filter = "*.csv", IncludeSubFolders = subFolders, SkipHiddenFiles = skipHidden };
            model.SetTargetName(0, Path.Combine(dir, "1"));
            model.SetTargetName(1, Path.Combine(dir, "2"));
            model.SetTargetName(2, "");
            model.Validate();
            var show = model.ExeShowForm(main);
            CompareTests.pump(show);
            return CompareTests.field<ListView>((FolderForm)show.Result, "listView1").Items.Cast<ListViewItem>().Select(a => (FileDiffModel)a.Tag)
                .Select(a => Path.Combine(a.FolderName, a.FileName) + ":" + a.FileDiffType).OrderBy(a => a, StringComparer.Ordinal).ToArray();
        }

        [Fact]
        public void TwoFolders_ListSameChangedAndOneSideFiles_SubFoldersAndHiddenFilesAsOpted()
        {
            using (var main = new MainForm()) {
                Assert.Equal(new[] { "changed.csv:FileDiff", "only1.csv:File1Only", "only2.csv:File2Only", "same.csv:FileSame", Path.Combine("sub", "deep.csv") + ":FileDiff" },
                    open(main, true, true));
                Assert.Equal(new[] { ".hidden.csv:File1Only", "changed.csv:FileDiff", "only1.csv:File1Only", "only2.csv:File2Only", "same.csv:FileSame" },
                    open(main, false, false));
            }
        }

        [Fact]
        public void FolderWindow_RowsCarryTheStateIcon_AndAColumnClickSortsThenReverses()
        {
            using (var main = new MainForm()) {
                open(main, true, true);
                var rows = CompareTests.field<ListView>(main.FolderForms.Single(), "listView1");
                Assert.All(rows.Items.Cast<ListViewItem>(), a => Assert.Equal((int)((FileDiffModel)a.Tag).FileDiffType, a.ImageIndex));

                _ = rows.Handle; // Mono's list view sorts only once it has its window.
                string[] names() => rows.Items.Cast<ListViewItem>().Select(a => a.Text).ToArray();
                var click = typeof(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic | BindingFlags.Instance);
                // The list starts sorted on column 0, so its first click reverses the order.
                click.Invoke(rows, new object[] { new ColumnClickEventArgs(0) });
                var first = names();
                Assert.Equal(first.OrderBy(a => a, StringComparer.CurrentCulture).ToArray(), Enumerable.Reverse(first).ToArray());
                click.Invoke(rows, new object[] { new ColumnClickEventArgs(0) });
                Assert.Equal(Enumerable.Reverse(first), names());
            }
        }
    }
}
