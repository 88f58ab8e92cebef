using ExcelDiff.Models;
using ExcelDiff.Views;
using System;
using System.Collections.Generic;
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
    /// Tools > Options: an option set added, given a flag, renamed, exported and imported from the
    /// dialog.
    /// </summary>
    [Collection("options")]
    public class OptionTests : IDisposable
    {
        private readonly string dir = Path.Combine(Path.GetTempPath(), "opt-" + Guid.NewGuid().ToString("N"));
        private readonly OptionListModel list = OptionListModel.GetInstance();
        private readonly OptionModel first;

        public OptionTests()
        {
            Directory.CreateDirectory(dir);
            first = list.CurrentItem;
        }

        public void Dispose()
        {
            foreach (var name in new[] { "Nightly", "Hourly" }) list.Delete(name);
            list.CurrentItem = list.List.FirstOrDefault(a => a.Name == first.Name) ?? list.CurrentItem;
            Directory.Delete(dir, true);
        }

        /// <summary>
        /// Answers the next dialog (input box or file dialog): the text goes into its text box or
        /// file name box, then its accept (Save/Open) button is pressed.
        /// </summary>
        internal static void answer(string text) => Task.Run(() => {
            for (int i = 0; i < 400; i++) {
                Thread.Sleep(50);
                Form form;
                try { form = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && f.Modal && !(f is OptionDialog)); }
                catch (InvalidOperationException) { continue; }
                if (form == null) continue;
                form.Invoke((Action)(() => {
                    OptionListModelTests.all(form).First(c => c is TextBox || c is ComboBox box && box.DropDownStyle == ComboBoxStyle.DropDown).Text = text;
                    (form.AcceptButton ?? OptionListModelTests.all(form).OfType<Button>().First(b => b.Text.Contains("Save") || b.Text.Contains("Open"))).PerformClick();
                }));
                return;
            }
        });

        [Fact]
        public void OptionSet_AddedFlaggedRenamedExportedImported_InTheDialog()
        {
            var export = Path.Combine(dir, "weekly.xml");
            OptionDialog closed;
            using (var dlg = closed = new OptionDialog()) {
                dlg.Show();
                var sets = CompareTests.field<ListBox>(dlg, "listBox1");
                answer("Nightly");
                dlg.btnAdd.PerformClick();
                // The list box selects the new set through a posted call, which can arrive after one DoEvents.
                for (int i = 0; i < 200 && sets.SelectedItem != list.CurrentItem; i++) { Application.DoEvents(); Thread.Sleep(10); }
                Assert.Equal("Nightly", ((OptionModel)sets.SelectedItem).Name);

                // The check box writes into the shown set, and shows each set's own value.
                dlg.chkIgnoreUpLow.Checked = true;
                Assert.True(list.CurrentItem.OptionString.IgnoreUpperLower);
                sets.SelectedItem = first;
                Assert.False(dlg.chkIgnoreUpLow.Checked);
                sets.SelectedItem = list.List.Single(a => a.Name == "Nightly");
                Assert.True(dlg.chkIgnoreUpLow.Checked);

                answer("Hourly");
                dlg.menuRename.PerformClick();
                Application.DoEvents();
                answer(export);
                dlg.btnExport.PerformClick();
                dlg.btnDelete.PerformClick();
                Assert.DoesNotContain(list.List, a => a.Name == "Hourly");
                answer(export);
                dlg.btnImport.PerformClick();
                dlg.cmdOk.PerformClick();
            }
            list.ReLoad();
            Assert.True(list.List.Single(a => a.Name == "Hourly").OptionString.IgnoreUpperLower);
            Assert.DoesNotContain(list.List, a => a.Name == "Nightly");
            // The closed dialog no longer follows the list's selection.
            Assert.NotSame(list.CurrentItem, closed.Model);
        }
    }
}
