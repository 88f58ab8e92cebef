/*
 * Shows one project's pages as tabs and runs comparisons over them. A ProjectModel sits in a
 * BindingSource, and its property and page-collection events drive the tabs, the enabled controls
 * and the window title; events raised off the UI thread are marshalled back to it. The page menu
 * commands change the model, and the tabs follow through the collection event rather than being
 * edited directly. Compare gets a progress object from the parent MainForm if there is one,
 * otherwise from the form's own progress panel, whose start and end events show or hide that
 * panel.
 */
using ExcelDiff.Extentions;
using ExcelDiff.Models;
using ExcelDiff.Properties;
using ExcelDiff.Views.Controls;

using ExcelDiffCmn.Extentions;

using LibMessage;

using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace ExcelDiff.Views
{
    public partial class ProjectForm : Form
    {
        /// <summary>
        /// Null when the form has no parent form or the parent is not a MainForm;
        /// getProgressDiffInfo then falls back to the local progress panel.
        /// </summary>
        private MainForm mainForm => this.ParentForm as MainForm;

        /// <summary>
        /// Holds the current ProjectModel as its DataSource; the form's Text is bound through it,
        /// so swapping the model also retargets the title binding.
        /// </summary>
        BindingSource bs = new BindingSource();
        ExcelManager excelManager = ExcelManager.GetInstance();


        /// <summary>
        /// The setter unhooks the old model's events before hooking the new one, so a replaced
        /// model no longer updates this form; assigning the same instance does nothing and the tabs
        /// are not rebuilt.
        /// </summary>
        public ProjectModel Model
        {
            get => bs.DataSource as ProjectModel;
            set
            {
                if (bs.DataSource != value)
                {
                    if (bs.DataSource != null)
                    {
                        (bs.DataSource as ProjectModel).PropertyChanged -= Model_PropertyChanged;
                        (bs.DataSource as ProjectModel).Pages.CollectionChanged -= Pages_CollectionChanged;
                    }
                    bs.DataSource = value;
                    if (bs.DataSource != null)
                    {
                        (bs.DataSource as ProjectModel).PropertyChanged += Model_PropertyChanged;
                        (bs.DataSource as ProjectModel).Pages.CollectionChanged += Pages_CollectionChanged;
                    }
                    OnModelChanged();
                }
            }
        }

        private void Model_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {

            if (e.PropertyName == nameof(ProjectModel.IsExecuting))
            {
                // When raised on another thread, Invoke runs the update on the UI thread and waits
                // for it; the return stops the update from running a second time on the wrong
                // thread.
                if (this.InvokeRequired)
                {
                    this.Invoke(new MethodInvoker(() =>
                    {
                        SetEnable(!Model.IsExecuting);
                    }));
                    return;
                }
                this.SetEnable(!Model.IsExecuting);

            }
            else if (e.PropertyName == nameof(ProjectModel.DisplayName))
            {
                // Mono's bindings do not follow INotifyPropertyChanged, so the title is pushed here.
                if (this.InvokeRequired) this.BeginInvoke(new MethodInvoker(() => bs.ResetBindings(false)));
                else bs.ResetBindings(false);
            }
        }

        /// <summary>
        /// Enables or disables the tabs and all three buttons together, so while a diff runs no
        /// page can be switched or edited and no second compare can start from the buttons.
        /// </summary>
        public void SetEnable(bool value)
        {
            tabControl1.Enabled = value;
            btnClose.Enabled = value;
            btnCompareAll.Enabled = value;
            btnCompareSheet.Enabled = value;
        }

        public ExcelDiff.Views.Controls.TabPageProject[] TabPagesProject => this.tabControl1.TabPagesProject;

        /// <summary>
        /// InitializeComponent must come first because the Model setter and the title binding touch
        /// its controls; setViewMode(false) then collapses the progress panel if it is open.
        /// </summary>
        public ProjectForm()
        {
            this.InitializeComponent();
            this.initializeBindings();
            this.setViewMode(false);
        }


        /// <summary>
        /// The form's height grows or shrinks by the progress panel's height, so the page area
        /// keeps its size; for example, a 400-pixel form with an 80-pixel panel becomes 480 when
        /// shown and 400 again when hidden. The Panel2Collapsed checks make repeated calls change
        /// nothing.
        /// </summary>
        private void setViewMode(bool diffMode)
        {
            if (diffMode)
            {
                // プログレス表示状態に
                if (this.splitContainer1.Panel2Collapsed)
                {
                    this.splitContainer1.Panel2Collapsed = false;
                    this.Size = new Size(this.Width, this.Height + this.diffProgressPanel1.Height);
                }
            }
            else
            {
                //　パネル非表示状態に
                if (!this.splitContainer1.Panel2Collapsed)
                {
                    this.splitContainer1.Panel2Collapsed = true;
                    this.Size = new Size(this.Width, this.Height - this.diffProgressPanel1.Height);
                }
            }
        }

        private void initializeBindings()
        {
            // Starts with an empty model; OnModelChanged then leaves the tab control with no
            // pages.
            Model = new ProjectModel();
            this.DataBindings.Add(nameof(this.Text), bs, nameof(ProjectModel.DisplayName), false, DataSourceUpdateMode.OnPropertyChanged);

        }


        /// <summary>
        /// The model is assigned before the page is added, so the new page's tab is created by the
        /// collection-change handler, not by OnModelChanged.
        /// </summary>
        public void NewProject()
        {
            this.Model = new ProjectModel();
            this.Model.AddPageModel(new ProjectPageModel(), 0);
        }

        private void Pages_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (this.InvokeRequired)
            {
                this.Invoke(new MethodInvoker(() =>
                {
                    pagesCollectionChanged(e);
                }));
                return;
            }
            pagesCollectionChanged(e);
        }

        /// <summary>
        /// On Add, items go in at consecutive indices from NewStartingIndex, so two pages added at
        /// index 2 land at 2 and 3; a page added to an empty tab control is marked Selected. Remove
        /// takes out the single tab at OldStartingIndex. Reset and every other action throw, so the
        /// page list may only be changed by adding or removing.
        /// </summary>
        private void pagesCollectionChanged(NotifyCollectionChangedEventArgs e)
        {
            switch (e.Action)
            {
                case NotifyCollectionChangedAction.Add:
                    var insertIndex = e.NewStartingIndex;
                    foreach (var item in e.NewItems.Cast<ProjectPageModel>())
                    {
                        if (this.tabControl1.TabPages.Count == 0)
                        {
                            item.Selected = true;
                        }
                        this.tabControl1.TabPages.Insert(insertIndex++, new TabPageProject
                        {
                            Model = item,
                        });
                    }
                    break;
                case NotifyCollectionChangedAction.Remove:
                    this.tabControl1.TabPages.RemoveAt(e.OldStartingIndex);
                    break;
                case NotifyCollectionChangedAction.Reset:
                default:
                    throw new ApplicationException();
            }
        }

        /// <summary>
        /// Rebuilds one tab per page, in page order. If no page is Selected, the first one is
        /// flagged; otherwise the first tab whose page is Selected becomes current.
        /// </summary>
        private void OnModelChanged()
        {
            this.tabControl1.TabPages.Clear();
            var pages = this.Model.Pages.Select((v, i) => new TabPageProject { Model = v, }).ToArray();
            this.tabControl1.TabPages.AddRange(pages);

            if (this.Model.Pages.Any())
            {
                if (!this.Model.Pages.Any(a => a.Selected))
                {
                    this.Model.Pages.First().Selected = true;
                }
                else
                {
                    this.tabControl1.SelectedTab = this.tabControl1.TabPages.Cast<TabPageProject>().Where(a => a.Model.Selected).First();
                }
            }
        }



        /// <summary>
        /// The new page goes right after the current tab; with no tab selected SelectedIndex is -1,
        /// so it goes in at index 0.
        /// </summary>
        private void menuInsert_Click(object sender, EventArgs e)
        {
            var pageName = "Page0".GetNextIncrement(this.Model.Pages.Select(a => a.PageName));

            var page = new ProjectPageModel();
            page.PageName = pageName;
            this.Model.AddPageModel(page, this.tabControl1.SelectedIndex + 1);
        }

        /// <summary>
        /// Refuses to remove the last tab, so a project always keeps at least one page.
        /// </summary>
        private void menuDelete_Click(object sender, EventArgs e)
        {
            if (this.tabControl1.TabPages.Count <= 1)
            {
                MyMessage.ShowWar(Resources.msg_AllDelSheet);
                return;
            }

            this.Model.RemovePageModel(this.tabControl1.SelectedIndex);
        }

        private void menuRename_Click(object sender, EventArgs e)
        {
            // A cancelled or empty input leaves the name unchanged.
            var pageName = MyMessage.InputBox(Resources.msg_InputPageName, this.tabControl1.SelectedTab.Text);

            if (string.IsNullOrEmpty(pageName)) return;

            if (this.checkPageName(pageName))
            {
                this.tabControl1.SelectedTab.Text = pageName;
                // The page model keeps the name that the result sheet and the project file use.
                this.tabControl1.SelectedTabProject.Model.PageName = pageName;
            }
        }


        /// <summary>
        /// Enforces Excel's worksheet-name rules: at most 31 characters and none of : \ ? [ ] / *.
        /// The duplicate test is case-insensitive and includes the current tab, so renaming "Page1"
        /// to "PAGE1", or to its own name, is rejected.
        /// </summary>
        private bool checkPageName(string pageName)
        {
            foreach (TabPageProject tabPage in this.tabControl1.TabPages)
            {
                if (tabPage.Text.ToUpper() == pageName.ToUpper())
                {
                    MyMessage.ShowWar(Resources.msg_SameName);
                    return false;
                }
            }

            if (pageName.Length > 31)
            {
                MyMessage.ShowWar(Resources.msg_lenOver);
                return false;
            }

            var invalidChars = @":\?[]/*";

            foreach (var item in invalidChars)
            {
                if (pageName.Contains(item))
                {
                    MyMessage.ShowWar(Resources.msg_invalidCharacter, item);
                    return false;
                }

            }


            return true;
        }

        private void menuCopy_Click(object sender, EventArgs e)
        {
            // The copy's name is derived from the current tab's text, checked against all existing
            // page names.
            var pageName = this.tabControl1.SelectedTab.Text.GetNextIncrementCopy(this.Model.Pages.Select(a => a.PageName));

            var page = this.Model.Pages[this.tabControl1.SelectedIndex].Clone();
            page.PageName = pageName;

            // Inserted at the current index, so the copy lands before the original and pushes it
            // one tab to the right.
            this.Model.AddPageModel(page, this.tabControl1.SelectedIndex);
        }

        private void menuSelectAllPages_Click(object sender, EventArgs e)
        {
            // The tab control is owner-drawn, so Refresh is needed to repaint the tabs with the
            // new multi-selection marks.
            this.tabControl1.TabPagesProject.ToList().ForEach(a => a.MultiSelected = true);
            this.tabControl1.Refresh();
        }


        private void ProjectForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            this.Model.Close();
        }


        private async void btnCompareSheet_Click(object sender, EventArgs e)
        {
            await this.Compare(true);
        }

        private async void btnCompareAll_Click(object sender, EventArgs e)
        {
            await this.Compare(false);
        }

        /// <summary>
        /// The progress counts are set for a single project, 1 of 1. Exceptions are shown and not
        /// rethrown, so the async void button handlers cannot crash the UI, and the finally block
        /// reports the end with the error flag whether the diff succeeded or threw.
        /// </summary>
        internal async Task Compare(bool selectedPageFlag)
        {
            var progInfo = this.getProgressDiffInfo();

            var errorFlag = false;
            try
            {
                progInfo.ProjectTotalCount = 1;
                progInfo.ProjectCount = 1;
                progInfo.ProjectName = Model.ProjectName;
                await Model.DiffAsync(selectedPageFlag, progInfo);
            }
            catch (Exception ex)
            {
                MyMessage.ShowException(ex);
                errorFlag = true;

            }
            finally
            {
                progInfo.EndAction.Report(errorFlag);
            }

        }

        private ProgressDiffInfo getProgressDiffInfo()
        {
            if (mainForm != null) return mainForm.CreateProgressDiffInfo();
            return this.diffProgressPanel1.CreateProgressDiffInfo();

        }
        private void tabControl1_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Exactly one page model stays Selected: the one behind the current tab.
            // Mono raises this while TabPages.Clear empties the control, with no tab selected.
            if (this.tabControl1.SelectedTabProject == null) return;
            this.TabPagesProject.ToList().ForEach(a => { a.Model.Selected = false; });
            this.tabControl1.SelectedTabProject.Model.Selected = true;
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// The close button is disabled during a run, but the window can still be closed directly;
        /// this cancels that close while the model is executing.
        /// </summary>
        private void ProjectForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (Model.IsExecuting)
            {
                MyMessage.ShowInfo(Resources.msgProcessExecuting);
                e.Cancel = true;
            }
        }

        private void splitContainer1_SplitterMoved(object sender, SplitterEventArgs e)
        {

        }

        private void diffProgressPanel1_DiffStartEvent(object sender, ProgressDiffInfo e)
        {
            this.setViewMode(true);
        }

        /// <summary>
        /// The form closes after a diff only when it finished without error and ExitOnFinishProcess
        /// was set.
        /// </summary>
        private void diffProgressPanel1_DiffEndEvent(object sender, bool error)
        {
            this.setViewMode(false);
            if (error == false && this.ExitOnFinishProcess)
            {
                this.Close();
            }
        }



        /// <summary>
        /// When true, the form closes itself after a comparison that ends without error.
        /// </summary>
        public bool ExitOnFinishProcess { get; set; }


        private void ProjectForm_Load(object sender, EventArgs e)
        {
            this.Icon = this.Icon.Clone() as Icon;
        }
    }

}
