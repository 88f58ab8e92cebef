/*
 * Drives comparisons through the program's forms and models, with real workbooks built through one
 * NetOffice Excel instance in a per-test temporary folder. book() writes the input workbooks,
 * read() loads them into a ProjectModel, and compare() calls the project form's private Compare
 * and opens the result workbook for checks on values, fill colours and sheet names. pump() keeps
 * the WinForms message loop running until a task ends, which the progress panel, timers and modal
 * dialogs rely on. Dispose resets the option colours, quits Excel and deletes the folder.
 */
using ExcelDiff.Models;
using ExcelDiff.Views;
using NetOffice.ExcelApi;
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>
    /// Comparisons as the program runs them: workbooks read into a project, compared from the project
    /// form, and the result workbook read back; cancel from the progress panel; files dropped on the
    /// main window and on the open form.
    /// </summary>
    [Collection("options")]
    public class CompareTests : IDisposable
    {
        private readonly string dir = Path.Combine(Path.GetTempPath(), "cmp-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// A single Excel instance per test, used both to write inputs and to open results; Dispose
        /// quits it.
        /// </summary>
        private readonly NetOffice.ExcelApi.Application excel = new NetOffice.ExcelApi.Application();
        /// <summary>
        /// A property rather than a field, so each use reads whatever set is current at that
        /// moment.
        /// </summary>
        private OptionModel option => OptionListModel.GetInstance().CurrentItem;

        public CompareTests() => Directory.CreateDirectory(dir);

        public void Dispose()
        {
            // Copies the defaults of a fresh colour model into the shared option set, undoing
            // changes such as Change1.Cell = Orange.
            option.OptionColor.Copy(new OptionColorModel());
            excel.Quit();
            Directory.Delete(dir, true);
        }

        /// <summary>
        /// Splits each line on commas into a 2D array whose width comes from the first line, so
        /// every line must have that many fields. rows("ID,Name", "1,apple") gives a 2×2 array of
        /// strings.
        /// </summary>
        private static object[,] rows(params string[] lines)
        {
            var cells = lines.Select(a => a.Split(',')).ToArray();
            var values = new object[cells.Length, cells[0].Length];
            for (int r = 0; r < cells.Length; r++) for (int c = 0; c < cells[r].Length; c++) values[r, c] = cells[r][c];
            return values;
        }

        /// <summary>A workbook with the given sheets (name, rows "a,b,c").</summary>
        private string book(string name, params (string sheet, object[,] values)[] sheets)
        {
            // Adds one sheet after the last for each given sheet beyond the first, so sheets 1 to
            // n exist for the loop below.
            var wb = excel.Workbooks.Add();
            for (int i = 1; i < sheets.Length; i++) wb.Worksheets.Add(After: wb.Worksheets[wb.Worksheets.Count]);
            // Pairs each sheet with its zero-based index; Excel's collection is one-based, hence i
            // + 1.
            foreach (var s in sheets.Select((v, i) => new { v, i })) {
                var ws = (Worksheet)wb.Worksheets[s.i + 1];
                ws.Name = s.v.sheet;
                // Resizes A1 to the array's rows × columns and writes the whole array in one
                // assignment.
                ws.Range("A1").Resize(s.v.values.GetLength(0), s.v.values.GetLength(1)).Value = s.v.values;
            }
            var path = Path.Combine(dir, name);
            wb.SaveAs(path);
            // The workbook is closed once saved, so the program reads it from the file path alone.
            wb.Close();
            return path;
        }

        /// <summary>
        /// Processes window messages every 10 ms until the task ends, so work that needs the UI
        /// thread (progress updates, timer ticks, dialogs) can run. GetAwaiter().GetResult() then
        /// rethrows the task's own exception rather than an AggregateException.
        /// </summary>
        internal static void pump(Task task)
        {
            while (!task.IsCompleted) { System.Windows.Forms.Application.DoEvents(); Thread.Sleep(10); }
            task.GetAwaiter().GetResult();
        }

        /// <summary>
        /// An empty string in place of the third file leaves the project two-way.
        /// </summary>
        internal static ProjectModel read(params string[] files)
        {
            var project = new ProjectModel();
            pump(project.ReadAsync(files, new ProgressInfo(null, null, new Progress<bool>())));
            return project;
        }

        /// <summary>
        /// Ticks the title-column option with column A for every file of the page, so rows pair by
        /// the ID in column A.
        /// </summary>
        private static void titleColumnA(ProjectPageModel page)
        {
            foreach (var f in page.GetProjectPageFiles()) { f.CheckTitleColumn = true; f.TitleColumn = "A"; }
        }

        /// <summary>Compares from the project form, as its compare buttons do, into the given result file.</summary>
        private Workbook compare(ProjectForm form, string result)
        {
            // The result goes to the test folder, and ResultFileOpenOption is off so the program
            // does not open it; the test opens it with its own Excel instance.
            form.Model.ResultFileName = Path.Combine(dir, result);
            form.Model.ResultFileOpenOption = false;
            // Calls the form's private Compare through reflection and waits for the task it
            // returns.
            pump((Task)typeof(ProjectForm).GetMethod("Compare", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { false }));
            return excel.Workbooks.Open(form.Model.ResultFileName);
        }

        /// <summary>
        /// Reads a private instance field by name; an unknown name makes GetField return null, and
        /// the GetValue call then throws.
        /// </summary>
        internal static T field<T>(object o, string name) => (T)o.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(o);

        /// <summary>
        /// Excel reports Interior.Color as an OLE colour value, so expected colours are converted
        /// the same way before comparing.
        /// </summary>
        private static int ole(Color c) => ColorTranslator.ToOle(c);

        /// <summary>The panel is shown only while a comparison runs, so its Cancel button is clicked directly.</summary>
        private static void clickCancel(Views.Controls.DiffProgressPanel panel) =>
            typeof(Button).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(panel.Controls.OfType<Button>().Single(), new object[] { EventArgs.Empty });

        /// <summary>
        /// In S1, ID 2 exists only in a, ID 3 changes Qty from 30 to 35, and ID 4 exists only in b;
        /// S2 is the same in both files.
        /// </summary>
        [Fact]
        public void TwoWay_ProjectFormComparesAllPages_ResultSheetPerChangedPageInTheOptionColours()
        {
            var a = book("a.xlsx", ("S1", rows("ID,Name,Qty", "1,apple,10", "2,banana,20", "3,cherry,30")), ("S2", rows("K,V", "x,1")));
            var b = book("b.xlsx", ("S1", rows("ID,Name,Qty", "1,apple,10", "3,cherry,35", "4,date,40")), ("S2", rows("K,V", "x,1")));
            option.OptionColor.Change1.Cell = Color.Orange;
            // Blank third file: a two-way project with pages S1 and S2.
            using (var form = new ProjectForm { Model = read(a, b, "") }) {
                var s1 = form.Model.Pages.Single(p => p.PageName == "S1");
                titleColumnA(s1);
                s1.Selected = true;

                // Page > Rename: the name typed in the input box becomes the page's name.
                var timer = new System.Windows.Forms.Timer { Interval = 50 };
                // Rename shows a modal input box, and PerformClick below does not return until it
                // closes. This timer ticks inside that modal loop, finds the box by its label,
                // types the name and accepts.
                timer.Tick += (s, e) => {
                    var box = System.Windows.Forms.Application.OpenForms.Cast<Form>()
                        .FirstOrDefault(f => f.Controls.OfType<Label>().Any(l => l.Text == Properties.Resources.msg_InputPageName));
                    // The box may not be open yet at this tick; the timer keeps polling until it
                    // appears.
                    if (box == null) return;
                    // Stopped before the click, so the closed dialog is not searched for again.
                    timer.Stop();
                    box.Controls.OfType<TextBox>().First().Text = "Fruit";
                    box.AcceptButton.PerformClick();
                };
                timer.Start();
                field<ToolStripMenuItem>(form, "menuRename").PerformClick();
                timer.Dispose();
                Assert.Equal("Fruit", s1.PageName);

                // Page > Insert adds a page after the current tab, and its tab stands at the same place; Delete takes it out.
                var tabs = field<Views.Controls.TabControlMenu>(form, "tabControl1");
                // Tab 0 is current, so the new page lands between Fruit and S2, and the tab texts
                // must follow the page order.
                field<ToolStripMenuItem>(form, "menuInsert").PerformClick();
                Assert.Equal(form.Model.Pages.Select(p => p.PageName), tabs.TabPages.Cast<TabPage>().Select(t => t.Text));
                Assert.Equal(3, tabs.TabCount);
                // Selects the inserted page so Delete removes it rather than Fruit or S2.
                tabs.SelectedIndex = 1;
                field<ToolStripMenuItem>(form, "menuDelete").PerformClick();
                Assert.Equal(new[] { "Fruit", "S2" }, form.Model.Pages.Select(p => p.PageName));

                // A right-click on an unmarked tab clears the marks and selects it; one beside the tabs selects none, and
                // the next right-click still opens the menu.
                void rightClick(Point at) => typeof(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic | BindingFlags.Instance)
                    .Invoke(tabs, new object[] { new MouseEventArgs(MouseButtons.Right, 1, at.X, at.Y, 0) });
                // Shown so the tab strip is laid out and GetTabRect gives the positions the clicks
                // below use.
                form.Show();
                tabs.SelectedIndex = 0;
                tabs.TabPagesProject[0].MultiSelected = true;
                var tab1 = tabs.GetTabRect(1);
                // Two pixels inside tab 1: it becomes selected and tab 0 loses its multi-select
                // mark.
                rightClick(new Point(tab1.X + 2, tab1.Y + 2));
                Assert.Equal((1, false), (tabs.SelectedIndex, tabs.TabPagesProject[0].MultiSelected));
                // The right edge at tab height lies beside the tabs; the second right-click checks
                // that the menu still opens after the first.
                rightClick(new Point(tabs.Width - 2, tab1.Y + 2));
                rightClick(new Point(tabs.Width - 2, tab1.Y + 2));
                Assert.Equal(-1, tabs.SelectedIndex);
                // The header menu opened by the right-clicks is closed, and tab 0 is selected
                // again before comparing.
                tabs.HeaderMenu.Close();
                tabs.SelectedIndex = 0;

                var result = compare(form, "r2.xlsm");
                // The unchanged page S2 gets no sheet under the default "write only changed pages".
                Assert.Equal(new[] { "Fruit", "ExcelDiff_msg" }, result.Worksheets.Cast<Worksheet>().Select(s => s.Name));
                // The renamed page's sheet carries its new name.
                var ws = (Worksheet)result.Worksheets["Fruit"];
                object v(string cell) => ws.Range(cell).Value;
                int fill(string cell) => Convert.ToInt32(ws.Range(cell).Interior.Color);
                // From B13, two lines per row pair (file 1, file 2); rows pair on the ID column.
                Assert.Equal(new object[] { "ID", "1", "1", "2", null, "3", "3", null, "4" },
                    new[] { "B13", "B15", "B16", "B17", "B18", "B19", "B20", "B21", "B22" }.Select(v).ToArray());
                // D is Qty: 30 (file 1) and 35 (file 2) on the ID 3 lines; C22 is Name on the line
                // for ID 4, which exists only in file 2.
                Assert.Equal(new object[] { "30", "35", "date" }, new[] { "D19", "D20", "C22" }.Select(v).ToArray());
                var colours = option.OptionColor;
                // D19 is file 1's changed Qty, D20 is file 2's, C17 is banana present only in file
                // 1, C18 is its missing counterpart, C22 is date present only in file 2, and C19
                // is unchanged cherry.
                Assert.Equal(ole(Color.Orange), fill("D19"));
                Assert.Equal(ole(colours.Change2.Cell), fill("D20"));
                Assert.Equal(ole(colours.Add1.Cell), fill("C17"));
                Assert.Equal(ole(colours.NoExist.Cell), fill("C18"));
                Assert.Equal(ole(colours.Add2.Cell), fill("C22"));
                Assert.Equal(ole(Color.White), fill("C19"));
                // The sheet tab takes the orange set as Change1's cell colour.
                Assert.Equal(ole(Color.Orange), Convert.ToInt32(ws.Tab.Color));
            }
        }

        [Fact]
        public void ThreeWay_ProjectFormCompare_ThreeLinesPerRowColouredPerFile()
        {
            // In a, b and c: ID 1 is apricot only in c, ID 2 is missing from b, and ID 4 exists
            // only in b.
            var a = book("a.xlsx", ("S", rows("ID,Name", "1,apple", "2,banana", "3,cherry")));
            var b = book("b.xlsx", ("S", rows("ID,Name", "1,apple", "3,cherry", "4,date")));
            var c = book("c.xlsx", ("S", rows("ID,Name", "1,apricot", "2,banana", "3,cherry")));
            using (var form = new ProjectForm { Model = read(a, b, c) }) {
                var page = form.Model.Pages.Single();
                // A non-empty third file makes the page three-way.
                Assert.True(page.ThreeWay);
                titleColumnA(page);
                var ws = (Worksheet)compare(form, "r3.xlsm").Worksheets["S"];
                // Convert.ToString turns an empty cell into "", so missing lines compare as empty
                // strings.
                string v(int row, int column) => Convert.ToString(ws.Cells[row, column].Value);
                int fill(int row, int column) => Convert.ToInt32(ws.Cells[row, column].Interior.Color);
                // Data from row 17, three lines (files 1, 2, 3) per row triple.
                Assert.Equal(new[] { "Name", "Name", "Name", "apple", "apple", "apricot", "banana", "", "banana", "cherry", "cherry", "cherry", "", "date", "" },
                    Enumerable.Range(17, 15).Select(r => v(r, 3)).ToArray());
                var colours = option.OptionColor;
                // Only file 3 differs from the others in row 1; banana is missing in file 2.
                Assert.Equal(new[] { ole(Color.White), ole(colours.Change2.Cell), ole(colours.Change3.Cell) }, new[] { fill(20, 3), fill(21, 3), fill(22, 3) });
                // Rows 23–25 are ID 2: present in files 1 and 3, missing in file 2.
                Assert.Equal(new[] { ole(colours.Add1.Cell), ole(colours.NoExist.Cell), ole(colours.Add3.Cell) }, new[] { fill(23, 3), fill(24, 3), fill(25, 3) });
                // Row 30 is file 2's line for ID 4, the only file that has it.
                Assert.Equal(ole(colours.Add2.Cell), fill(30, 3));
            }
        }

        /// <summary>
        /// Cancel is clicked before DiffAsync even starts, on a form that is never shown; the run
        /// must throw, write no result file and end with IsExecuting false.
        /// </summary>
        [Fact]
        public void CancelOnTheProgressPanel_StopsTheComparisonAndKeepsNoResult()
        {
            var a = book("a.xlsx", ("S", rows("ID", "1")));
            var b = book("b.xlsx", ("S", rows("ID", "2")));
            var project = read(a, b, "");
            project.ResultFileName = Path.Combine(dir, "cancelled.xlsm");
            project.ResultFileOpenOption = false;
            using (var form = new ProjectForm()) {
                var panel = field<Views.Controls.DiffProgressPanel>(form, "diffProgressPanel1");
                // The progress info comes from the panel, and the cancel click below reaches the
                // run through it.
                var info = panel.CreateProgressDiffInfo();
                clickCancel(panel);
                Assert.Throws<OperationCanceledException>(() => pump(project.DiffAsync(false, info)));
            }
            Assert.False(File.Exists(project.ResultFileName));
            Assert.False(project.IsExecuting);
        }

        [Fact]
        public void CancelDuringARunningComparison_StopsItBeforeAllPagesAreWritten()
        {
            // Six sheets of 2,000 rows, so the run lasts long enough for a cancel to land partway
            // through.
            var values = new object[2000, 3];
            for (int r = 0; r < 2000; r++) { values[r, 0] = r.ToString(); values[r, 1] = "x" + r; values[r, 2] = "y" + r; }
            var sheets = Enumerable.Range(1, 6).Select(i => ("P" + i, values)).ToArray();
            var a = book("a.xlsx", sheets);
            // All six sheet tuples share this one array, so after a is saved the change shows up
            // on every page of b (row 8, column C).
            values[7, 2] = "changed";
            var b = book("b.xlsx", sheets);
            var project = read(a, b, "");
            project.ResultFileName = Path.Combine(dir, "cancelled.xlsm");
            project.ResultFileOpenOption = false;
            using (var form = new ProjectForm()) {
                var panel = field<Views.Controls.DiffProgressPanel>(form, "diffProgressPanel1");
                form.Show();
                var info = panel.CreateProgressDiffInfo();
                // The click comes through the message loop once the first page is written, as the user's does.
                var timer = new System.Windows.Forms.Timer { Interval = 20 };
                // The tick runs inside pump's message processing, on the UI thread, as a real
                // click would.
                timer.Tick += (s, e) => {
                    if (info.PageCount < 2) return;
                    timer.Stop();
                    clickCancel(panel);
                };
                timer.Start();
                Assert.Throws<OperationCanceledException>(() => pump(project.DiffAsync(false, info)));
                timer.Dispose();
            }
            // Pages compared before the cancel are kept, beside the message sheet.
            if (File.Exists(project.ResultFileName)) Assert.True(excel.Workbooks.Open(project.ResultFileName).Worksheets.Count < sheets.Length + 1);
            // After the cancel, the project must also report that no run is executing.
            Assert.False(project.IsExecuting);
        }

        [Fact]
        public void FilesDroppedOnTheMainWindow_ProjectsOpenAndTheRestFillTheOpenForm()
        {
            // A project file (.edf) is dropped between two workbooks to check how each kind of
            // file is routed.
            var a = book("a.xlsx", ("S", rows("ID", "1")));
            var b = book("b.xlsx", ("S", rows("ID", "2")));
            var c = book("c.xlsx", ("S", rows("ID", "3")));
            var edf = Path.Combine(dir, "p.edf");
            // A saved project with one page named P, so the project form it opens can be
            // recognised.
            var saved = new ProjectModel();
            saved.AddPageModel(new ProjectPageModel { PageName = "P" });
            saved.Write(edf);
            // Builds drag arguments carrying the paths as a file drop, as Explorer supplies them.
            DragEventArgs drop(params string[] files) => new DragEventArgs(new DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy);

            var list = OptionListModel.GetInstance();
            // The current option set is saved here and restored after the form is closed.
            var current = list.CurrentItem;
            using (var main = new MainForm()) {
                // Calls the main window's private drop handler directly with the three paths.
                typeof(MainForm).GetMethod("MainForm_DragDrop", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(main, new object[] { main, drop(a, edf, b) });
                Assert.Equal("P", main.ProjectForms.Single().Model.Pages.Single().PageName);
                var open = main.MdiChildren.OfType<OpenForm>().Single();
                // The two workbooks fill boxes 1 and 2 in the order they were dropped, skipping
                // the project file between them; box 3 stays empty.
                Assert.Equal(new[] { a, b, "" }, new[] { open.Model.TargetName1, open.Model.TargetName2, open.Model.TargetName3 });

                // A further file dropped on the open form takes the free third box.
                typeof(OpenForm).GetMethod("OpenDialog_DragDrop", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(open, new object[] { open, drop(c) });
                // Both the model and the visible combo box must hold c.
                Assert.Equal(c, open.Model.TargetName3);
                Assert.Equal(c, field<ComboBox>(open, "cmbTarget3").Text);
                // Project and open forms are closed before the main window is disposed.
                foreach (var f in main.MdiChildren) f.Close();
            }
            // The main window's option box is bound to the current option; other tests keep theirs.
            list.CurrentItem = current;
        }

        [Fact]
        public void FilePickedWithTheButton_ReachesTheProjectAlsoWhenTheBoxHistoryHoldsIt()
        {
            var a = book("a.xlsx", ("S", rows("ID", "1")));
            var b = book("b.xlsx", ("S", rows("ID", "2")));
            var c = book("c.xlsx", ("S", rows("ID", "3")));
            var settings = Properties.Settings.Default;
            var saved = new[] { "cmbTarget1_Text", "cmbTarget2_Text", "cmbTarget3_Text", "cmbTarget1_list", "cmbTarget2_list", "cmbTarget3_list" }.ToDictionary(n => n, n => settings[n]);
            // As on a fresh install: the program records today as the start of its trial.
            ExcelDiffCmn.Reg.SetInstallDate(DateTime.MinValue);
            // The finally block restores the saved combo box texts and histories even if an
            // assertion fails.
            try {
                using (var main = new MainForm()) {
                    ProgramStartTests.showThroughLicenseDialog(main, "btnStart");
                    // Box 3's history is set before the Open window is created, so the new
                    // window's box offers c.
                    settings.cmbTarget3_list = new System.Collections.Specialized.StringCollection { c };
                    field<ToolStripMenuItem>(main, "mbtnOpen").PerformClick();
                    // The test host's own command line opens a first Open window; the menu opens the last.
                    var open = main.MdiChildren.OfType<OpenForm>().Last();
                    field<ComboBox>(open, "cmbTarget1").Text = a;
                    field<ComboBox>(open, "cmbTarget2").Text = b;
                    // Box 3 shows c.xlsx from its history, and is cleared; then c.xlsx is picked again.
                    var box3 = field<ComboBox>(open, "cmbTarget3");
                    // Selecting the history entry and then clearing the text sets up the case
                    // where the picked file equals a history item.
                    box3.SelectedIndex = 0;
                    box3.Text = "";
                    OptionTests.answer(c);
                    field<Button>(open, "btnSelect3").PerformClick();
                    // The picked path must end up in the box even though it matches the history
                    // entry.
                    Assert.Equal(c, box3.Text);
                    field<Button>(open, "btnOk").PerformClick();
                    // Waits up to about 10 seconds (1,000 × 10 ms) for the project form to become
                    // visible.
                    for (int i = 0; i < 1000 && !main.ProjectForms.Any(f => f.Visible); i++) { System.Windows.Forms.Application.DoEvents(); Thread.Sleep(10); }
                    var page = main.ProjectForms.Single().Model.Pages.Single();
                    // The third file reached the project, which makes its page three-way with c as
                    // file 3.
                    Assert.True(page.ThreeWay);
                    Assert.Equal(c, page.ProjectFile3.GetFileNameAbs());
                    foreach (var f in main.MdiChildren) f.Close();
                }
            } finally {
                // Writes every saved setting back under its own name.
                foreach (var value in saved) settings[value.Key] = value.Value;
            }
        }
    }
}
