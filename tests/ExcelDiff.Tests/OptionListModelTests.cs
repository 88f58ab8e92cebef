using ExcelDiff.Models;
using ExcelDiffCmn.Enums;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using Xunit;

namespace ExcelDiff.Tests
{
    /// <summary>
    /// The option sets kept one file each in the option folder under the test run's own HOME.
    /// Names are asked with an input box, which a helper answers.
    /// </summary>
    [Collection("options")]
    public class OptionListModelTests
    {
        private static readonly string folder = Path.Combine(
            Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SYSALIO SYSTEMS", "ExcelDiff", "Option");

        private static string[] files() => Directory.GetFiles(folder).Select(Path.GetFileName).OrderBy(a => a, StringComparer.Ordinal).ToArray();

        /// <summary>
        /// Answers the next dialogs one after another: types the text into the dialog's text box (if
        /// any) and presses its OK button. Returns the texts the dialogs showed.
        /// </summary>
        internal static Task<List<string>> answer(params string[] texts) => Task.Run(() =>
        {
            var shown = new List<string>();
            Form last = null;
            foreach (var text in texts)
            {
                for (int i = 0; ; i++)
                {
                    if (i > 400) throw new TimeoutException();
                    Thread.Sleep(50);
                    Form form;
                    try { form = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && f != last); }
                    catch (InvalidOperationException) { continue; }
                    if (form == null) continue;
                    form.Invoke((Action)(() =>
                    {
                        var controls = all(form).ToList();
                        // Mono's message box draws its text: it is read from the form's field.
                        var message = form.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)?.GetValue(form);
                        shown.Add(message + "|" + string.Join("|", controls.Select(c => c.Text)));
                        var box = controls.OfType<TextBox>().FirstOrDefault();
                        if (box != null) box.Text = text;
                        if (form.AcceptButton is Button ok) ok.PerformClick(); else form.DialogResult = DialogResult.OK;
                    }));
                    last = form;
                    break;
                }
            }
            return shown;
        });

        internal static IEnumerable<Control> all(Control c) => c.Controls.Cast<Control>().SelectMany(a => new[] { a }.Concat(all(a)));

        [Fact]
        public void OptionsAreAddedCopiedRenamedAndDeletedAsFiles()
        {
            var list = OptionListModel.GetInstance();
            Assert.Equal(new[] { "option.xml" }, files());
            Assert.Equal(Properties.Resources.constOptionStandard, list.CurrentItem.Name);

            var dialogs = answer("Daily");
            list.Add();
            dialogs.Wait();
            Assert.Equal("Daily", list.CurrentItem.Name);
            Assert.Equal(new[] { "Daily.xml", "option.xml" }, files());

            // Settings written to the file read back.
            var daily = list.CurrentItem;
            daily.ResultFormat = ResultFormat.xls;
            daily.SheetDetectWay = SheetDetectWay.Index;
            daily.OptionString.IgnoreHanZen = true;
            daily.OptionColor.Add2.Cell = Color.FromArgb(10, 20, 30);
            list.Save();
            list.ReLoad();
            daily = list.CurrentItem;
            Assert.Equal(new object[] { "Daily", ResultFormat.xls, SheetDetectWay.Index, true, Color.FromArgb(10, 20, 30).ToArgb(), false },
                new object[] { daily.Name, daily.ResultFormat, daily.SheetDetectWay, daily.OptionString.IgnoreHanZen, daily.OptionColor.Add2.Cell.ToArgb(), daily.OptionColor.IsDefault() });

            dialogs = answer("Weekly");
            list.Copy("Daily");
            dialogs.Wait();
            Assert.Equal(ResultFormat.xls, list.CurrentItem.ResultFormat);
            Assert.Equal(new[] { "Daily.xml", "Weekly.xml", "option.xml" }, files());

            // A second copy under a name in use is refused with a message box (the second dialog;
            // without it the helper times out), and nothing is added.
            dialogs = answer("Weekly", null);
            list.Copy("Daily");
            dialogs.Wait();
            Assert.Single(list.List, a => a.Name == "Weekly");

            dialogs = answer("Monthly");
            list.Rename("Weekly");
            dialogs.Wait();
            Assert.Equal(new[] { "Daily.xml", "Monthly.xml", "option.xml" }, files());
            Assert.Equal("Monthly", list.CurrentItem.Name);

            // A rename to a name in use is refused with a message box, and the set is kept.
            dialogs = answer("Daily", null);
            list.Rename("Monthly");
            dialogs.Wait();
            Assert.Equal(new[] { "Daily.xml", "Monthly.xml", "option.xml" }, files());
            Assert.Single(list.List, a => a.Name == "Monthly");

            list.Delete("Monthly");
            Assert.Equal(new[] { "Daily.xml", "option.xml" }, files());
            Assert.DoesNotContain(list.List, a => a.Name == "Monthly");
        }
    }
}
