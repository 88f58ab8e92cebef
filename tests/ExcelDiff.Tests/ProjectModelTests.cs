/*
 * Tests that ProjectModel writes .edf project files, reads them back and imports the V4 XML
 * format, each test working in its own temporary directory. A project's Status is New before its
 * first write and Saved after Write or Read. It becomes Updated after a page is edited or after a
 * V4 file is imported. One test cancels ReadAsync before it starts and checks that nothing is
 * loaded. The "options" collection makes xUnit run these tests one at a time with the other
 * classes in that collection.
 */
using ExcelDiff.Models;
using ExcelDiffCmn.Enums;
using System;
using System.IO;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>Project files (.edf) written and read back, and a project of the old V4 format imported.</summary>
    [Collection("options")]
    public class ProjectModelTests : IDisposable
    {
        /// <summary>
        /// A GUID in "N" format (32 hex digits, no dashes) gives each test its own folder. xUnit
        /// builds a new instance for every test, so each test gets its own folder, and Dispose
        /// deletes it recursively.
        /// </summary>
        private readonly string dir = Path.Combine(Path.GetTempPath(), "edf-" + Guid.NewGuid().ToString("N"));

        public ProjectModelTests() => Directory.CreateDirectory(dir);

        public void Dispose() => Directory.Delete(dir, true);

        [Fact]
        public void AProjectWrittenReadsBackAndSaveAsMovesItToTheNewFile()
        {
            var project = new ProjectModel();
            var page = new ProjectPageModel { PageName = "Sheet1" };
            page.ProjectFile1.FileName = "a.xlsx";
            page.ProjectFile1.AreaType = AreaType.CellName;
            page.ProjectFile1.AreaName = "Area";
            page.ProjectFile1.RangeType = RangeType.Value;
            page.ProjectFile1.RangeStart = "from";
            page.ProjectFile1.RangeEnd = "to";
            page.ProjectFile2.FileName = "b.xlsx";
            page.ProjectFile2.CheckTitleColumn = true;
            page.ProjectFile2.TitleColumn = "A,C";
            project.AddPageModel(page);
            // Adding a page to a project that has never been written leaves it New, not Updated.
            Assert.Equal(FileStatus.New, project.Status);

            var path = Path.Combine(dir, "p.edf");
            project.Write(path);
            // Write both saves the file and moves the status to Saved.
            Assert.Equal(FileStatus.Saved, project.Status);

            var read = ProjectModel.Read(path);
            Assert.Equal(FileStatus.Saved, read.Status);
            // ProjectName is only the file-name part of the path read, so "p.edf" rather than the
            // full path.
            Assert.Equal("p.edf", read.ProjectName);
            var file1 = read.Pages.Single().ProjectFile1;
            // Comparing two object arrays checks all seven fields in one assertion. The enum
            // values are boxed and compared by Equals.
            Assert.Equal(new object[] { "Sheet1", "a.xlsx", AreaType.CellName, "Area", RangeType.Value, "from", "to" },
                new object[] { read.Pages[0].PageName, file1.FileName, file1.AreaType, file1.AreaName, file1.RangeType, file1.RangeStart, file1.RangeEnd });
            Assert.Equal("A,C", read.Pages[0].ProjectFile2.TitleColumn);
            // An edit to a page read back marks the project as changed.
            read.Pages[0].ProjectFile2.TitleColumn = "B";
            // The edit is made on a nested file model, yet the project's Status changes, so the
            // change travels up from file to page to project.
            Assert.Equal(FileStatus.Updated, read.Status);

            var other = Path.Combine(dir, "q.edf");
            read.Write(other);
            // Writing to a second path acts as Save As: FileName and ProjectName follow the new
            // file.
            Assert.Equal(other, read.FileName);
            Assert.Equal("q.edf", read.ProjectName);
            Assert.True(File.Exists(other));
        }

        [Fact]
        public void AV4ProjectIsImportedAndMarkedToBeSavedInTheCurrentFormat()
        {
            var path = Path.Combine(dir, "old.edf");
            // The element names are given exactly as the V4 reader expects them, including
            // tilteCheck. The second file leaves out the range, title and ignore elements.
            File.WriteAllText(path, @"<?xml version=""1.0""?>
<structChildDataV4>
  <pageData>
    <structFrmDiffInfoV4>
      <pageName>Data</pageName>
      <fileData>
        <structFrmDifInfoFileV4>
          <fileName>old1.xls</fileName><areaType>sheetName</areaType><areaName>Data</areaName><rangeType>address</rangeType>
          <rangeStr><startStr>B2</startStr><endStr>D9</endStr></rangeStr>
          <tilteCheck><row>true</row><column>false</column></tilteCheck>
          <titleType><row>B</row><column></column></titleType>
          <chkIgnoreRange>true</chkIgnoreRange><txtIgnoreRange>C:C</txtIgnoreRange>
        </structFrmDifInfoFileV4>
        <structFrmDifInfoFileV4>
          <fileName>old2.xls</fileName><areaType>cellName</areaType><areaName>Names</areaName><rangeType>value</rangeType>
        </structFrmDifInfoFileV4>
      </fileData>
    </structFrmDiffInfoV4>
  </pageData>
</structChildDataV4>");

            var project = ProjectModel.Read(path);

            // An imported project counts as Updated, and FileName stays on the old path, so the
            // next Write stores it in the current format in place.
            Assert.Equal(FileStatus.Updated, project.Status);
            Assert.Equal(path, project.FileName);
            var page = project.Pages.Single();
            Assert.Equal("Data", page.PageName);
            var f1 = page.ProjectFile1;
            // In the V4 format, tilteCheck/row=true becomes CheckTitleColumn=true and
            // titleType/row "B" becomes TitleColumn "B". tilteCheck/column=false becomes
            // CheckTitleRow=false.
            Assert.Equal(new object[] { "old1.xls", AreaType.SheetName, RangeType.Address, "B2", "D9", true, "B", false, true, "C:C" },
                new object[] { f1.FileName, f1.AreaType, f1.RangeType, f1.RangeStart, f1.RangeEnd, f1.CheckTitleColumn, f1.TitleColumn, f1.CheckTitleRow, f1.CheckIgnoreRange, f1.IgnoreRange });
            // Only the three fields present in the second V4 file are checked.
            Assert.Equal(new object[] { AreaType.CellName, "Names", RangeType.Value },
                new object[] { page.ProjectFile2.AreaType, page.ProjectFile2.AreaName, page.ProjectFile2.RangeType });
        }
    
        /// <summary>
        /// Records every reported value synchronously and in order. Progress&lt;T&gt; posts to a
        /// captured context instead, so its values could arrive after the assertions.
        /// </summary>
        private class Reports<T> : IProgress<T>
        {
            public List<T> Values = new List<T>();
            public void Report(T value) => Values.Add(value);
        }

        [Fact]
        public void ReadingStopsOnceTheCancelButtonCancelledAndReportsTheEndAsAnError()
        {
            var cts = new CancellationTokenSource();
            // The token is cancelled before ReadAsync is called, so the read must stop at its
            // first check.
            cts.Cancel();
            var end = new Reports<bool>();
            var project = new ProjectModel();

            // Wait() wraps a task's failure in an AggregateException, so the cancellation is found
            // through InnerException.
            var ex = Assert.Throws<AggregateException>(() => project.ReadAsync(new[] { "a.xlsx", "b.xlsx", "" }, new ProgressInfo(cts, null, end)).Wait());

            // IsAssignableFrom also accepts TaskCanceledException, which derives from
            // OperationCanceledException.
            Assert.IsAssignableFrom<OperationCanceledException>(ex.InnerException);
            // The end reporter receives exactly one value, true.
            Assert.Equal(new[] { true }, end.Values);
            Assert.Empty(project.Pages);
        }
    }
}
