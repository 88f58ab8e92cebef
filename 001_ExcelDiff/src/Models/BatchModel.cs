/*
 * Holds the batch screen's three newline-separated file lists and turns them into comparison sets.
 * Each FileString setter raises change notifications for both the raw string and its derived
 * FileNames array. Validate checks that the lists are filled and agree in count before they are
 * used. ExecOpen and ExecDiff share openAndDiffAync: it reads each set into a ProjectModel and
 * shows it in a ProjectForm under the main form, then, when diffing, runs each model's diff in
 * turn while reporting progress. ThreeWay decides whether the third list takes part in validation
 * and pairing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using ExcelDiff.Exceptions;
using ExcelDiff.Models.Base;
using ExcelDiff.Properties;
using ExcelDiff.Views;
using ExcelDiffCmn;
using ExcelDiffCmn.Extentions;
using LibMessage;

namespace ExcelDiff.Models
{
    public class BatchModel : PropertyChangedErrorInfoBase
    {
        /// <summary>
        /// Backing fields start as empty strings, so FileNames can be read before any input is set.
        /// </summary>
        private string xFileString1 = "";
        private string xFileString2 = "";
        private string xFileString3 = "";
        private bool xThreeWay;

        public string FileString1
        {
            get => xFileString1;
            set
            {
                // Ordinal comparison skips notifications when the text is unchanged; FileNames1 is
                // announced too because it is computed from this string, and the FileString2 and
                // FileString3 setters follow the same pattern.
                if (string.Equals(xFileString1, value, StringComparison.Ordinal)) return;
                xFileString1 = value;
                OnPropertyChanged("FileNames1");
                OnPropertyChanged("FileString1");
            }
        }

        public string FileString2
        {
            get => xFileString2;
            set
            {
                if (string.Equals(xFileString2, value, StringComparison.Ordinal)) return;
                xFileString2 = value;
                OnPropertyChanged("FileNames2");
                OnPropertyChanged("FileString2");
            }
        }

        public string FileString3
        {
            get => xFileString3;
            set
            {
                if (string.Equals(xFileString3, value, StringComparison.Ordinal)) return;
                xFileString3 = value;
                OnPropertyChanged("FileNames3");
                OnPropertyChanged("FileString3");
            }
        }

        public bool ThreeWay
        {
            get => xThreeWay;
            set
            {
                if (xThreeWay == value) return;
                xThreeWay = value;
                OnPropertyChanged("ThreeWay");
            }
        }

        /// <summary>
        /// Lines are split on CRLF or LF (Mono's text box ends lines with LF), so the Nth line of
        /// each list forms one comparison set.
        /// </summary>
        public string[] FileNames1 => FileString1.Replace("\r\n", "\n").Split2("\n");

        public string[] FileNames2 => FileString2.Replace("\r\n", "\n").Split2("\n");

        public string[] FileNames3 => FileString3.Replace("\r\n", "\n").Split2("\n");

        /// <summary>
        /// Stops at the first failing rule, so at most one kind of error is recorded per call; the
        /// emptiness errors go under the key "Dummy" rather than a field name.
        /// </summary>
        public override void Validate()
        {
            ClearErrorAll();
            try
            {
                if (string.IsNullOrEmpty(FileString1))
                {
                    SetError("Dummy", Resources.err_ValueIsEmpty);
                    return;
                }

                if (string.IsNullOrEmpty(FileString2))
                {
                    SetError("Dummy", Resources.err_ValueIsEmpty);
                    return;
                }

                // The third list has to be non-empty only in three-way mode; otherwise its
                // contents are ignored.
                if (ThreeWay && string.IsNullOrEmpty(FileString3))
                {
                    SetError("Dummy", Resources.err_ValueIsEmpty);
                    return;
                }

                // A count mismatch marks both lists, since either one may be the list that is off;
                // for example, 3 lines against 2 fails here.
                if (FileNames1.Count() != FileNames2.Count())
                {
                    SetError("FileString1", Resources.errFileCountDiff);
                    SetError("FileString2", Resources.errFileCountDiff);
                    return;
                }

                // Checked last, so it marks only the third list and then falls through to the
                // finally block.
                if (ThreeWay && FileNames1.Count() != FileNames3.Count()) SetError("FileString3", Resources.errFileCountDiff);
            }
            finally
            {
                // Listeners are notified of the resulting error state, including when it clears.
                OnHasErrorChanged(HasError);
            }
        }

        /// <summary>
        /// Opens every set without diffing; any exception is shown to the user rather than
        /// rethrown.
        /// </summary>
        public async Task ExecOpen(MainForm mainForm)
        {
            try
            {
                await openAndDiffAync(mainForm, false);
            }
            catch (Exception ex)
            {
                MyMessage.ShowException(ex);
            }
        }

        /// <summary>
        /// Errors from reading reach this catch; errors during diffing are already caught and
        /// reported inside openAndDiffAync.
        /// </summary>
        public async Task ExecDiff(MainForm mainForm)
        {
            try
            {
                await openAndDiffAync(mainForm, true);
            }
            catch (Exception ex)
            {
                MyMessage.ShowException(ex);
            }
        }

        /// <summary>
        /// As a precondition, Validate has matched the list counts, because the Nth entries of each
        /// list are indexed together; with ThreeWay off, the third path is passed as an empty
        /// string.
        /// </summary>
        private async Task openAndDiffAync(MainForm mainForm, bool diff)
        {
            var list = FileNames1.Select((v, i) => new
            {
                File1 = FileNames1[i],
                File2 = FileNames2[i],
                File3 = ThreeWay ? FileNames3[i] : ""
            });
            var models = new List<ProjectModel>();
            foreach (var element in list)
            {
                var model = new ProjectModel();
                // Sets are read one after another, each awaited before its form is created, and
                // each gets a fresh progress object from the main form.
                await model.ReadAsync(new[] { element.File1, element.File2, element.File3 }, mainForm.CreateProgressInfo());
                models.Add(model);
                var form = new ProjectForm();
                using (new WaitCursor())
                {
                    form.Model = model;
                    form.MdiParent = mainForm;
                    form.Show();
                    form.WindowState = FormWindowState.Normal;
                }

                // With more than five sets, Close is called on each model right after its form is
                // shown.
                if (list.Count() > 5) model.Close();
            }

            if (!diff) return;

            var diffProgInfo = mainForm.CreateProgressDiffInfo();
            diffProgInfo.ProjectTotalCount = models.Count();
            // Totals are fixed before the loop; for example, three models with 4, 2 and 5 pages
            // give ProjectTotalCount 3 and PageTotalCount 11.
            diffProgInfo.PageTotalCount = models.SelectMany(a => a.Pages).Count();
            var errorFlag = false;
            try
            {
                var diffModels = models.Select((v, i) => new
                {
                    Model = v,
                    Index = i
                });
                foreach (var item in diffModels)
                {
                    // The index is zero-based, so one is added for the displayed count.
                    diffProgInfo.ProjectCount = item.Index + 1;
                    diffProgInfo.ProjectName = item.Model.ProjectName;
                    diffProgInfo.ChangeProject();
                    // The first page is selected before diffing; a model with no pages makes First
                    // throw, which ends the loop through the catch below.
                    item.Model.Pages.First().Selected = true;
                    await item.Model.DiffAsync(false, diffProgInfo);
                    // Each model is closed after its own diff completes and before the next one
                    // starts.
                    item.Model.Close();
                }
            }
            catch (Exception ex)
            {
                // An exception stops the remaining diffs, is shown, and flags the run as failed.
                MyMessage.ShowException(ex);
                errorFlag = true;
            }
            finally
            {
                // Runs whether or not diffing failed, so the progress display always gets its end
                // signal along with the error flag.
                diffProgInfo.EndAction.Report(errorFlag);
            }
        }
    }
}
