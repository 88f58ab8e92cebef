// Stand-in for Excel, a host program that does not exist here. It declares the NetOffice.ExcelApi members that the
// C# program calls; its Application carries [ProgId("Excel.Application")], so the VB program's
// CreateObject("Excel.Application") makes the same class and its late-bound calls (named arguments) reach the same
// members, with Excel's names and parameter names. Workbooks are read and saved with ClosedXML. VBA does not run:
// Run records the call. Excel's own prompts ask through a plain WinForms input box.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using ClosedXML.Excel;
using NetOffice.ExcelApi.Enums;

namespace NetOffice.ExcelApi
{
    [ProgId("Excel.Application"), ComVisible(true)]
    public class Application : IDisposable
    {
        /// <summary>Guards all workbook state; calls come from several threads.</summary>
        internal static readonly object Sync = new object();
        internal Range Clipboard;
        internal Workbook active;

        /// <summary>Macro calls made through Run (VBA does not run here): macro name and arguments.</summary>
        public List<object[]> RunCalls { get; } = new List<object[]>();

        public Application() { Workbooks = new Workbooks(this); }

        /// <summary>
        /// These flags are only stored, and no code here reads them back. Excel, by contrast, shows
        /// or hides its window, suppresses prompts and events, and stops redrawing when they
        /// change.
        /// </summary>
        public bool Visible { get; set; }
        public bool DisplayAlerts { get; set; } = true;
        public bool IgnoreRemoteRequests { get; set; }
        public bool EnableEvents { get; set; } = true;
        public bool EnableAnimations { get; set; } = true;
        public bool ScreenUpdating { get; set; } = true;
        public XlWindowState WindowState { get; set; } = XlWindowState.xlNormal;
        public double Top { get; set; }
        public double Left { get; set; }
        public string Caption { get; set; } = "Microsoft Excel";
        /// <summary>
        /// This is a fixed string, whatever machine runs the code. Excel reports the version of the
        /// installed program.
        /// </summary>
        public string Version => "15.0";
        public Workbooks Workbooks { get; }
        public Workbook ActiveWorkbook { get { lock (Sync) return active; } }
        public object ActiveSheet => ActiveWorkbook?.ActiveSheet;
        public Range ActiveCell { get { var ws = ActiveSheet as Worksheet; return ws == null ? null : ws.Selection.Cells[1, 1]; } }
        public Window ActiveWindow => new Window(this);
        public Range Cells => (ActiveSheet as Worksheet)?.Cells;
        public Dialogs Dialogs => new Dialogs(this);
        public bool IsDisposed { get; private set; }

        public Range Range(object Cell1, object Cell2 = null) => ((Worksheet)ActiveSheet).Range(Cell1, Cell2);

        public Range Union(Range Arg1, Range Arg2, Range Arg3 = null, Range Arg4 = null, Range Arg5 = null, Range Arg6 = null,
            Range Arg7 = null, Range Arg8 = null, Range Arg9 = null, Range Arg10 = null, Range Arg11 = null, Range Arg12 = null,
            Range Arg13 = null, Range Arg14 = null, Range Arg15 = null, Range Arg16 = null, Range Arg17 = null, Range Arg18 = null,
            Range Arg19 = null, Range Arg20 = null, Range Arg21 = null, Range Arg22 = null, Range Arg23 = null, Range Arg24 = null,
            Range Arg25 = null, Range Arg26 = null, Range Arg27 = null, Range Arg28 = null, Range Arg29 = null, Range Arg30 = null)
        {
            var all = new[] { Arg1, Arg2, Arg3, Arg4, Arg5, Arg6, Arg7, Arg8, Arg9, Arg10, Arg11, Arg12, Arg13, Arg14, Arg15,
                Arg16, Arg17, Arg18, Arg19, Arg20, Arg21, Arg22, Arg23, Arg24, Arg25, Arg26, Arg27, Arg28, Arg29, Arg30 }.Where(a => a != null).ToList();
            if (all.Count == 0) return null;
            if (all.Any(a => a.Worksheet != all[0].Worksheet)) throw new COMException("Union of ranges on different sheets");
            return new Range(all[0].Worksheet, all.SelectMany(a => a.areas));
        }

        /// <summary>The cells common to both ranges, or null when they do not meet.</summary>
        public Range Intersect(Range Arg1, Range Arg2)
        {
            if (Arg1 == null || Arg2 == null || Arg1.Worksheet != Arg2.Worksheet) return null;
            var list = new List<Area>();
            foreach (var a in Arg1.areas)
                foreach (var b in Arg2.areas)
                {
                    var x = new Area(Math.Max(a.R1, b.R1), Math.Max(a.C1, b.C1), Math.Min(a.R2, b.R2), Math.Min(a.C2, b.C2));
                    if (x.R1 <= x.R2 && x.C1 <= x.C2) list.Add(x);
                }
            return list.Count == 0 ? null : new Range(Arg1.Worksheet, list);
        }

        /// <summary>Asks through a plain WinForms input box. Cancel gives False; Type 8 returns a Range parsed from the
        /// typed address, Type 0 a formula ("=" and the reference), others the typed text.</summary>
        public object InputBox(string Prompt, object Title = null, object Default = null, object Left = null, object Top = null,
            object HelpFile = null, object HelpContextID = null, object Type = null)
        {
            string text = null;
            using (var f = new Form { Text = Title as string ?? "Microsoft Excel", Width = 420, Height = 160, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterScreen })
            {
                var l = new Label { Text = Prompt, Left = 10, Top = 10, Width = 390 };
                var t = new TextBox { Text = Default as string ?? "", Left = 10, Top = 40, Width = 390 };
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Left = 240, Top = 75 };
                var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Left = 325, Top = 75 };
                f.Controls.AddRange(new Control[] { l, t, ok, cancel });
                f.AcceptButton = ok; f.CancelButton = cancel;
                if (f.ShowDialog() == DialogResult.OK) text = t.Text;
            }
            if (text == null) return false;
            int type = Type == null ? 2 : Convert.ToInt32(Type);
            if (type == 8) return RangeOf(text);
            if (type == 0) return "=" + text;
            // Type 1 (number) and Type 4 (logical) also come back as the typed string here. Excel
            // converts those types and asks again on invalid input.
            return text;
        }

        /// <summary>Converts R1C1 references (RnCm) to A1; ToAbsolute 1 gives $A$1, 4 gives A1 (also for A1 input).</summary>
        public object ConvertFormula(object Formula, object FromReferenceStyle, object ToReferenceStyle = null, object ToAbsolute = null, object RelativeTo = null)
        {
            // FromReferenceStyle, ToReferenceStyle and RelativeTo are ignored. Only absolute RnCm
            // references are matched, so bracketed relative ones such as R[1]C[2] pass through
            // unchanged, where Excel would convert them.
            int abs = ToAbsolute == null ? 1 : Convert.ToInt32(ToAbsolute);
            string s = Regex.Replace(Convert.ToString(Formula), @"R(\d+)C(\d+)", m =>
                Address.Cell(int.Parse(m.Groups[1].Value), int.Parse(m.Groups[2].Value), abs == 1 || abs == 2, abs == 1 || abs == 3));
            return abs == 4 ? s.Replace("$", "") : s;
        }

        /// <summary>Selects a defined name, a "Sheet!A1" reference, an address on the active sheet or a Range.</summary>
        public void GoTo(object Reference = null, object Scroll = null)
        {
            // Scroll is ignored: nothing scrolls here, unlike Excel, which can bring the target to
            // the top-left corner of the window.
            var r = Reference as Range ?? RangeOf(Convert.ToString(Reference));
            r.Select();
        }

        /// <summary>VBA does not run here: the call is recorded and nothing is returned.</summary>
        public object Run(object Macro = null, object Arg1 = null, object Arg2 = null, object Arg3 = null, object Arg4 = null, object Arg5 = null, object Arg6 = null, object Arg7 = null, object Arg8 = null, object Arg9 = null, object Arg10 = null, object Arg11 = null, object Arg12 = null, object Arg13 = null, object Arg14 = null, object Arg15 = null, object Arg16 = null, object Arg17 = null, object Arg18 = null, object Arg19 = null, object Arg20 = null, object Arg21 = null, object Arg22 = null, object Arg23 = null, object Arg24 = null, object Arg25 = null, object Arg26 = null, object Arg27 = null, object Arg28 = null, object Arg29 = null, object Arg30 = null)
        {
            lock (Sync) RunCalls.Add(new[] { Macro, Arg1, Arg2, Arg3, Arg4, Arg5, Arg6, Arg7, Arg8, Arg9, Arg10, Arg11, Arg12, Arg13, Arg14, Arg15, Arg16, Arg17, Arg18, Arg19, Arg20, Arg21, Arg22, Arg23, Arg24, Arg25, Arg26, Arg27, Arg28, Arg29, Arg30 });
            return null;
        }

        public void Quit()
        {
            // Workbooks are closed without saving and without any prompt. Excel asks about unsaved
            // changes when DisplayAlerts is on.
            lock (Sync) foreach (var wb in Workbooks.list.ToList()) wb.Close(false);
        }

        public void Dispose() { IsDisposed = true; }

        internal Range RangeOf(string reference)
        {
            var wb = ActiveWorkbook;
            var named = wb?.Names.Find(reference);
            if (named != null) return named.RefersToRange;
            int bang = reference.LastIndexOf('!');
            if (bang > 0 && wb != null)
                return ((Worksheet)wb.Worksheets[reference.Substring(0, bang).Trim('\'', '=')]).Range(reference.Substring(bang + 1));
            return Range(reference.TrimStart('='));
        }
    }

    public class Window
    {
        private readonly Application app;
        internal Window(Application app) { this.app = app; }
        /// <summary>
        /// This is an empty body; Excel brings the window to the front. ActiveWindow also builds a
        /// new Window object on each read.
        /// </summary>
        public void Activate() { }

        /// <summary>Freezes the rows above and the columns left of the active cell.</summary>
        public bool FreezePanes
        {
            get { var ws = app.ActiveSheet as Worksheet; return ws != null && (ws.xl.SheetView.SplitRow > 0 || ws.xl.SheetView.SplitColumn > 0); }
            set
            {
                lock (Application.Sync)
                {
                    var ws = (Worksheet)app.ActiveSheet;
                    var c = app.ActiveCell;
                    if (value) ws.xl.SheetView.Freeze(c.Row - 1, c.Column - 1);
                    else { ws.xl.SheetView.SplitRow = 0; ws.xl.SheetView.SplitColumn = 0; }
                }
            }
        }
    }

    public class Dialogs
    {
        private readonly Application app;
        internal Dialogs(Application app) { this.app = app; }
        public Dialog this[object Index] => new Dialog(app, Convert.ToInt32(Index));
    }

    public class Dialog
    {
        private readonly Application app;
        private readonly int index;
        internal Dialog(Application app, int index) { this.app = app; this.index = index; }

        /// <summary>Only xlDialogOpen (1) is served: it opens the named file.</summary>
        public bool Show(object Arg1 = null, object Arg2 = null, object Arg3 = null)
        {
            if (index != 1 || Arg1 == null) return false;
            app.Workbooks.Open(Convert.ToString(Arg1));
            return true;
        }
    }

    public class Workbooks : IEnumerable
    {
        private readonly Application app;
        internal readonly List<Workbook> list = new List<Workbook>();
        internal Workbooks(Application app) { this.app = app; }

        public int Count { get { lock (Application.Sync) return list.Count; } }

        /// <summary>By 1-based index or by name.</summary>
        public Workbook this[object Index]
        {
            get
            {
                lock (Application.Sync)
                {
                    if (Index is string s)
                        return list.FirstOrDefault(w => string.Equals(w.Name, s, StringComparison.OrdinalIgnoreCase))
                            ?? list.FirstOrDefault(w => string.Equals(w.FullName, s, StringComparison.OrdinalIgnoreCase))
                            ?? throw new COMException("Workbook not found: " + s);
                    return list[Convert.ToInt32(Index) - 1];
                }
            }
        }

        public IEnumerator GetEnumerator() { lock (Application.Sync) return list.ToList().GetEnumerator(); }

        /// <summary>Opens a workbook (xlsx/xlsm, or a .csv as one sheet named after the file). Passwords and link
        /// settings are accepted and not needed here.</summary>
        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null, object Format = null,
            object Password = null, object WriteResPassword = null, object IgnoreReadOnlyRecommended = null)
        {
            // ReadOnly, UpdateLinks and Format are not looked at. A workbook opened read-only can
            // still be saved over its file here, which Excel refuses.
            var path = Path.GetFullPath(Filename);
            if (!File.Exists(path)) throw new COMException("'" + Filename + "' could not be found.");
            XLWorkbook xl;
            if (Path.GetExtension(path).Equals(".csv", StringComparison.OrdinalIgnoreCase))
                xl = Csv.Read(path);
            else
                xl = new XLWorkbook(new MemoryStream(File.ReadAllBytes(path))); // ClosedXML keeps the stream for saving
            return Add(new Workbook(app, xl, path));
        }

        public Workbook Add(object Template = null)
        {
            lock (Application.Sync)
            {
                var xl = new XLWorkbook();
                xl.AddWorksheet("Sheet1");
                int n = 1;
                while (list.Any(w => w.Name == "Book" + n)) n++;
                return Add(new Workbook(app, xl, "Book" + n));
            }
        }

        private Workbook Add(Workbook wb)
        {
            lock (Application.Sync) { list.Add(wb); app.active = wb; }
            return wb;
        }

        public void Close() { lock (Application.Sync) foreach (var wb in list.ToList()) wb.Close(false); }

        internal void Remove(Workbook wb)
        {
            lock (Application.Sync)
            {
                list.Remove(wb);
                if (app.active == wb) app.active = list.LastOrDefault();
            }
        }
    }

    public class Workbook
    {
        internal readonly XLWorkbook xl;
        private readonly Dictionary<IXLWorksheet, Worksheet> sheets = new Dictionary<IXLWorksheet, Worksheet>();
        internal IXLWorksheet activeWs;

        internal Workbook(Application app, XLWorkbook xl, string fullName)
        {
            Application = app; this.xl = xl; FullName = fullName;
            activeWs = xl.Worksheets.FirstOrDefault(w => w.TabActive) ?? xl.Worksheets.FirstOrDefault();
        }

        public Application Application { get; }
        public object Parent => Application;
        public string FullName { get; private set; }
        public string Name => Path.GetFileName(FullName);
        public Sheets Worksheets => new Sheets(this);
        public Sheets Sheets => Worksheets;
        public Names Names => new Names(this);
        public Styles Styles => new Styles(this);
        public VBProject VBProject { get; } = new VBProject();
        public object ActiveSheet { get { lock (Application.Sync) return activeWs == null ? null : Wrap(activeWs); } }

        internal Worksheet Wrap(IXLWorksheet ws)
        {
            lock (Application.Sync)
            {
                if (!sheets.TryGetValue(ws, out var w)) sheets[ws] = w = new Worksheet(this, ws);
                return w;
            }
        }

        public void Activate() { lock (Application.Sync) Application.active = this; }

        public void Save() => SaveAs(FullName);

        /// <summary>Writes the workbook; FileFormat xlCSV (6) or a .csv name writes the active sheet as CSV.</summary>
        public void SaveAs(object Filename, object FileFormat = null)
        {
            lock (Application.Sync)
            {
                var path = Path.GetFullPath(Convert.ToString(Filename));
                // Any FileFormat number other than xlCSV writes the same xlsx package, whatever
                // the number or the file's extension. Excel writes the format that was asked for.
                bool csv = FileFormat != null ? Convert.ToInt32(FileFormat) == (int)XlFileFormat.xlCSV
                    : Path.GetExtension(path).Equals(".csv", StringComparison.OrdinalIgnoreCase);
                if (csv) Csv.Write(Wrap(activeWs), path);
                else
                {
                    var ms = new MemoryStream(); // ClosedXML reads the last saved stream again on the next save: keep it open
                    xl.SaveAs(ms);
                    File.WriteAllBytes(path, ms.ToArray());
                }
                FullName = path;
            }
        }

        public void Close(object SaveChanges = null, object Filename = null)
        {
            // When SaveChanges is omitted, a changed workbook closes without saving. Excel would
            // ask first if DisplayAlerts is on.
            if (SaveChanges != null && Convert.ToBoolean(SaveChanges)) { if (Filename != null) SaveAs(Filename); else Save(); }
            Application.Workbooks.Remove(this);
        }
    }

    public class Sheets : IEnumerable
    {
        private readonly Workbook wb;
        internal Sheets(Workbook wb) { this.wb = wb; }

        public int Count { get { lock (Application.Sync) return wb.xl.Worksheets.Count; } }

        /// <summary>A Worksheet by 1-based index or by name.</summary>
        public object this[object Index]
        {
            get
            {
                lock (Application.Sync)
                {
                    if (Index is string s)
                        return wb.xl.TryGetWorksheet(s, out var ws) ? wb.Wrap(ws) : throw new COMException("Sheet not found: " + s);
                    return wb.Wrap(wb.xl.Worksheet(Convert.ToInt32(Index)));
                }
            }
        }

        public IEnumerator GetEnumerator()
        {
            lock (Application.Sync) return wb.xl.Worksheets.OrderBy(w => w.Position).Select(wb.Wrap).ToList().GetEnumerator();
        }

        public object Add(object Before = null, object After = null, object Count = null, object Type = null)
        {
            lock (Application.Sync)
            {
                // Count and Type are ignored, so exactly one worksheet is added per call. Excel
                // adds Count sheets of the given type.
                int n = wb.xl.Worksheets.Count + 1;
                while (wb.xl.Worksheets.Contains("Sheet" + n)) n++;
                int pos = Before is Worksheet b ? b.Index : After is Worksheet a ? a.Index + 1 : wb.activeWs?.Position ?? 1;
                var ws = wb.xl.AddWorksheet("Sheet" + n, pos);
                wb.activeWs = ws;
                return wb.Wrap(ws);
            }
        }
    }

    /// <summary>Holds the Range method, so that Worksheet can also carry a settable "Range" property for VB's
    /// late-bound <c>sheet.Range(a, b) = values</c>.</summary>
    public abstract class WorksheetBase
    {
        /// <summary>An address ("A1", "A1:C3", "A:C", "3:7", comma lists, defined names) or the block between two
        /// cells (Range objects or addresses).</summary>
        public Range Range(object Cell1, object Cell2 = null)
        {
            var ws = (Worksheet)this;
            lock (Application.Sync)
            {
                Range a = Cell1 as Range ?? ws.Parse(Convert.ToString(Cell1));
                if (Cell2 == null) return a;
                Range b = Cell2 as Range ?? ws.Parse(Convert.ToString(Cell2));
                var all = a.areas.Concat(b.areas).ToList();
                return new Range(ws, new[] { new Area(all.Min(x => x.R1), all.Min(x => x.C1), all.Max(x => x.R2), all.Max(x => x.C2)) });
            }
        }
    }

    public class Worksheet : WorksheetBase
    {
        internal readonly IXLWorksheet xl;
        internal Range Selection;

        internal Worksheet(Workbook wb, IXLWorksheet xl) { Workbook = wb; this.xl = xl; Selection = new Range(this, new[] { new Area(1, 1, 1, 1) }); }

        internal Workbook Workbook { get; }
        public Application Application => Workbook.Application;
        public object Parent => Workbook;

        /// <summary>For VB's late-bound <c>sheet.Range(a, b) = values</c>, which sets the block's Value.</summary>
        [System.Runtime.CompilerServices.IndexerName("Range")]
        public Range this[object Cell1, object Cell2 = null]
        {
            get => Range(Cell1, Cell2);
            set => Range(Cell1, Cell2).Value = value?.pending ?? value?.Value;
        }

        public string Name { get { lock (Application.Sync) return xl.Name; } set { lock (Application.Sync) xl.Name = value; } }
        public int Index { get { lock (Application.Sync) return xl.Position; } }

        public XlSheetVisibility Visible
        {
            get { lock (Application.Sync) return xl.Visibility == XLWorksheetVisibility.Visible ? XlSheetVisibility.xlSheetVisible : xl.Visibility == XLWorksheetVisibility.Hidden ? XlSheetVisibility.xlSheetHidden : XlSheetVisibility.xlSheetVeryHidden; }
            set { lock (Application.Sync) xl.Visibility = value == XlSheetVisibility.xlSheetVisible ? XLWorksheetVisibility.Visible : value == XlSheetVisibility.xlSheetHidden ? XLWorksheetVisibility.Hidden : XLWorksheetVisibility.VeryHidden; }
        }

        public Range Cells => new Range(this, new[] { new Area(1, 1, Address.MaxRow, Address.MaxCol) });
        public Range Rows => new Range(this, Cells.areas, RangeMode.Rows);
        public Range Columns => new Range(this, Cells.areas, RangeMode.Columns);

        /// <summary>From the first to the last cell holding a value (A1 on an empty sheet).</summary>
        public Range UsedRange
        {
            get
            {
                lock (Application.Sync)
                {
                    // Only cells with contents count. Cells that carry formatting alone are left
                    // out, which Excel's UsedRange would include.
                    var u = xl.RangeUsed(XLCellsUsedOptions.AllContents);
                    if (u == null) return Range("A1");
                    return new Range(this, new[] { new Area(u.FirstRow().RowNumber(), u.FirstColumn().ColumnNumber(), u.LastRow().RowNumber(), u.LastColumn().ColumnNumber()) });
                }
            }
        }

        public PageSetup PageSetup => new PageSetup(this);
        public Hyperlinks Hyperlinks => new Hyperlinks(this);
        public Tab Tab => new Tab(this);

        public void Protect(object Password = null, object DrawingObjects = null, object Contents = null, object Scenarios = null, object UserInterfaceOnly = null)
        {
            lock (Application.Sync) if (!xl.Protection.IsProtected) xl.Protect(Password as string);
        }

        /// <summary>Pastes the clipboard's text at the selection as Excel reads text: tabs part the fields, CR, LF or
        /// CRLF the lines; a field in double quotes may hold tabs and line breaks ("" is one quote).</summary>
        public void Paste(object Destination = null, object Link = null)
        {
            string text = System.Windows.Forms.Clipboard.GetText();
            var at = (Destination as Range ?? Selection).Cells[1, 1];
            int r = 0, c = 0;
            var field = new StringBuilder();
            bool quoted = false;
            lock (Application.Sync)
            {
                void Put()
                {
                    var v = field.ToString();
                    Cell.Set(xl.Cell(at.Row + r, at.Column + c), v.Length == 0 ? null : double.TryParse(v, System.Globalization.NumberStyles.Float, null, out var d) ? (object)d : v);
                    field.Clear();
                }
                for (int i = 0; i < text.Length; i++)
                {
                    char ch = text[i];
                    if (quoted) { if (ch != '"') field.Append(ch); else if (i + 1 < text.Length && text[i + 1] == '"') field.Append(text[++i]); else quoted = false; }
                    else if (ch == '"' && field.Length == 0) quoted = true;
                    else if (ch == '\t') { Put(); c++; }
                    else if (ch == '\r' || ch == '\n') { Put(); if (ch == '\r' && i + 1 < text.Length && text[i + 1] == '\n') i++; r++; c = 0; }
                    else field.Append(ch);
                }
                if (text.Length > 0 && text[text.Length - 1] != '\n' && text[text.Length - 1] != '\r') Put();
            }
        }

        /// <summary>Copies the sheet before or after another one; the copy is named "Name (2)" as Excel does.</summary>
        public void Copy(object Before = null, object After = null)
        {
            lock (Application.Sync)
            {
                int n = 2;
                while (Workbook.xl.Worksheets.Contains(xl.Name + " (" + n + ")")) n++;
                var copy = xl.CopyTo(xl.Name + " (" + n + ")");
                // When neither Before nor After is given, the copy stays in the same workbook at
                // the position ClosedXML gave it. Excel would put the copy into a new workbook of
                // its own.
                copy.Position = Before is Worksheet b ? b.Index : After is Worksheet a ? a.Index + 1 : copy.Position;
                Workbook.activeWs = copy;
            }
        }

        public void Move(object Before = null, object After = null)
        {
            lock (Application.Sync)
            {
                // When neither Before nor After is given, the sheet stays where it is. Excel would
                // move it into a new workbook.
                int to = Before is Worksheet b ? b.Index : After is Worksheet a ? a.Index + 1 : xl.Position;
                xl.Position = to > xl.Position ? to - 1 : to;
            }
        }

        public void Delete()
        {
            lock (Application.Sync)
            {
                var wb = Workbook;
                xl.Delete();
                if (wb.activeWs == xl) wb.activeWs = wb.xl.Worksheets.FirstOrDefault();
            }
        }

        /// <summary>
        /// Replace is ignored, so no group of sheets is built. Excel's Select with Replace False
        /// adds the sheet to the current selection.
        /// </summary>
        public void Select(object Replace = null) => Activate();

        public void Activate()
        {
            lock (Application.Sync)
            {
                Workbook.activeWs = xl;
                xl.SetTabActive();
                Workbook.Activate();
            }
        }

        internal Range Parse(string address)
        {
            var named = Workbook.Names.Find(address);
            if (named != null) return named.RefersToRange;
            // Only the text after the last "!" of each comma-separated part is used. The sheet
            // named before it is dropped, and the range is always built on this sheet.
            return new Range(this, address.Split(',').Select(a => Address.Parse(a.Substring(a.LastIndexOf('!') + 1))));
        }
    }

    public class PageSetup
    {
        private readonly Worksheet ws;
        internal PageSetup(Worksheet ws) { this.ws = ws; }

        public string PrintArea
        {
            get { lock (Application.Sync) return string.Join(",", ws.xl.PageSetup.PrintAreas.Select(r => ws.Range(r.RangeAddress.ToString()).Address)); }
            set
            {
                lock (Application.Sync)
                {
                    ws.xl.PageSetup.PrintAreas.Clear();
                    if (!string.IsNullOrEmpty(value)) foreach (var a in value.Split(',')) ws.xl.PageSetup.PrintAreas.Add(a.Replace("$", ""));
                }
            }
        }
    }

    public class Tab
    {
        private readonly Worksheet ws;
        internal Tab(Worksheet ws) { this.ws = ws; }
        public object Color
        {
            get { lock (Application.Sync) return Colors.ToExcel(ws.xl.TabColor, 0); }
            set { lock (Application.Sync) ws.xl.SetTabColor(Colors.FromExcel(Convert.ToInt32(value))); }
        }
    }

    public class Hyperlinks : IEnumerable
    {
        private readonly Worksheet ws;
        private readonly Range cells;
        /// <summary>A sheet's links, or (with cells) only the links anchored in those cells, as Range.Hyperlinks.</summary>
        internal Hyperlinks(Worksheet ws, Range cells = null) { this.ws = ws; this.cells = cells; }
        private List<XLHyperlink> All()
        {
            lock (Application.Sync)
                return ws.xl.Hyperlinks.Where(h => cells == null || cells.areas.Any(a => h.Cell.Address.RowNumber >= a.R1 && h.Cell.Address.RowNumber <= a.R2
                    && h.Cell.Address.ColumnNumber >= a.C1 && h.Cell.Address.ColumnNumber <= a.C2)).ToList();
        }
        public int Count => All().Count;
        public IEnumerator GetEnumerator() => All().GetEnumerator();
        /// <summary>The Index-th link (from 1).</summary>
        public Hyperlink this[object Index] => new Hyperlink(All()[Convert.ToInt32(Index) - 1]);

        /// <summary>Links the anchor cell to a file (Address) and/or a place in a workbook (SubAddress).</summary>
        public object Add(object Anchor, string Address, object SubAddress = null, object ScreenTip = null, object TextToDisplay = null)
        {
            var cell = ((Range)Anchor).Cells[1, 1];
            lock (Application.Sync)
            {
                var c = ws.xl.Cell(cell.Row, cell.Column);
                string sub = SubAddress as string;
                var uri = string.IsNullOrEmpty(Address) ? null : new Uri(Address, UriKind.RelativeOrAbsolute);
                if (uri != null && !string.IsNullOrEmpty(sub))
                    uri = uri.IsAbsoluteUri ? new UriBuilder(uri) { Fragment = sub }.Uri : new Uri(Address + "#" + sub, UriKind.Relative);
                var link = uri == null ? new XLHyperlink(sub) : new XLHyperlink(uri);
                if (ScreenTip != null) link.Tooltip = Convert.ToString(ScreenTip);
                c.SetHyperlink(link);
                if (TextToDisplay != null) c.Value = Convert.ToString(TextToDisplay);
                else if (c.IsEmpty()) c.Value = string.IsNullOrEmpty(Address) ? sub : Address;
            }
            // The anchor cell's Range is returned. Excel returns the new Hyperlink object.
            return cell;
        }
    }

    public class Hyperlink
    {
        private readonly XLHyperlink link;
        internal Hyperlink(XLHyperlink link) { this.link = link; }
        /// <summary>The file or URL part ("" for a link inside the workbook).</summary>
        public string Address { get { lock (Application.Sync) return link.IsExternal ? link.ExternalAddress.OriginalString : ""; } }
    }

    public class Names : IEnumerable
    {
        private readonly Workbook wb;
        internal Names(Workbook wb) { this.wb = wb; }

        private List<Name> All()
        {
            lock (Application.Sync)
                return wb.xl.DefinedNames.Select(n => new Name(wb, n.Name, n.RefersTo))
                    .Concat(wb.xl.Worksheets.SelectMany(ws => ws.DefinedNames.Select(n => new Name(wb, ws.Name + "!" + n.Name, n.RefersTo)))).ToList();
        }

        public int Count => All().Count;
        public IEnumerator GetEnumerator() => All().GetEnumerator();
        /// <summary>
        /// A name that is not defined gives null in this stub, unlike Excel, which raises an error.
        /// </summary>
        public Name this[object Index] => Index is string s ? Find(s) : All()[Convert.ToInt32(Index) - 1];
        internal Name Find(string name) => All().FirstOrDefault(n => string.Equals(n.Name, name, StringComparison.OrdinalIgnoreCase));
    }

    /// <summary>Carries Name.Name (C# allows no member named like its class).</summary>
    public abstract class NameBase
    {
        public string Name { get; internal set; }
    }

    public class Name : NameBase
    {
        private readonly Workbook wb;
        internal Name(Workbook wb, string name, string refersTo) { this.wb = wb; base.Name = name; RefersTo = "=" + refersTo.TrimStart('='); }
        public string RefersTo { get; }

        /// <summary>The range the name points at (its first sheet reference).</summary>
        public Range RefersToRange
        {
            get
            {
                var refs = RefersTo.TrimStart('=').Split(',');
                int bang = refs[0].LastIndexOf('!');
                var ws = (Worksheet)wb.Worksheets[refs[0].Substring(0, bang).Trim('\'')];
                return new Range(ws, refs.Select(r => Address.Parse(r.Substring(r.LastIndexOf('!') + 1))));
            }
        }
    }

    public class Styles
    {
        private readonly Workbook wb;
        internal Styles(Workbook wb) { this.wb = wb; }
        public Style this[object Index] => new Style(wb, Convert.ToString(Index));
    }

    /// <summary>A named style. "Normal" is the workbook's default style; other styles and the Include* flags are
    /// accepted and not stored.</summary>
    public class Style
    {
        private readonly Workbook wb;
        private readonly string name;
        internal Style(Workbook wb, string name) { this.wb = wb; this.name = name; }
        public string Name => name;
        public bool IncludeNumber { get; set; } = true;
        public bool IncludeFont { get; set; } = true;
        public bool IncludeAlignment { get; set; } = true;
        public bool IncludeBorder { get; set; } = true;
        public bool IncludePatterns { get; set; } = true;
        public bool IncludeProtection { get; set; } = true;
        /// <summary>
        /// For any style other than "Normal", font changes go nowhere. In Excel they would change
        /// that named style.
        /// </summary>
        public Font Font => name == "Normal" ? new Font(() => new[] { wb.xl.Style }) : new Font(Enumerable.Empty<IXLStyle>, () => wb.xl.Style);
    }

    public class VBProject
    {
        /// <summary>Macros are not read here: the list is empty.</summary>
        public VBComponents VBComponents { get; } = new VBComponents();
    }

    public class VBComponents : IEnumerable
    {
        public int Count => 0;
        /// <summary>
        /// The collection is always empty, even for a workbook that holds macros, which Excel would
        /// list.
        /// </summary>
        public IEnumerator GetEnumerator() { yield break; }
    }

    internal static class Csv
    {
        /// <summary>One sheet named after the file; UTF-8 when the bytes are valid UTF-8, else Shift_JIS.</summary>
        public static XLWorkbook Read(string path)
        {
            var bytes = File.ReadAllBytes(path);
            string text;
            try { text = new UTF8Encoding(false, true).GetString(bytes).TrimStart('\uFEFF'); }
            catch (DecoderFallbackException) { text = Encoding.GetEncoding(932).GetString(bytes); }
            var xl = new XLWorkbook();
            var ws = xl.AddWorksheet(Path.GetFileNameWithoutExtension(path));
            int r = 1, c = 1;
            var field = new StringBuilder();
            bool inQuotes = false, wasQuoted = false;
            void Put()
            {
                var f = field.ToString();
                if (f.Length > 0)
                    Cell.Set(ws.Cell(r, c), !wasQuoted && double.TryParse(f, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out var d) ? (object)d : f);
                field.Clear(); wasQuoted = false;
            }
            for (int i = 0; i < text.Length; i++)
            {
                char ch = text[i];
                if (inQuotes)
                {
                    if (ch != '"') field.Append(ch);
                    else if (i + 1 < text.Length && text[i + 1] == '"') { field.Append('"'); i++; }
                    else inQuotes = false;
                }
                else if (ch == '"' && field.Length == 0) inQuotes = wasQuoted = true;
                else if (ch == ',') { Put(); c++; }
                else if (ch == '\n') { Put(); r++; c = 1; }
                else if (ch != '\r') field.Append(ch);
            }
            Put();
            return xl;
        }

        public static void Write(Worksheet ws, string path)
        {
            var u = ws.UsedRange;
            var sb = new StringBuilder();
            for (int r = u.Row; r < u.Row + u.Rows.Count; r++)
            {
                var line = new List<string>();
                for (int c = u.Column; c < u.Column + u.Columns.Count; c++)
                {
                    string s = ws.xl.Cell(r, c).GetFormattedString();
                    line.Add(s.IndexOfAny(new[] { ',', '"', '\n', '\r' }) >= 0 ? "\"" + s.Replace("\"", "\"\"") + "\"" : s);
                }
                sb.Append(string.Join(",", line)).Append("\r\n");
            }
            File.WriteAllText(path, sb.ToString(), new UTF8Encoding(false));
        }
    }
}
