/*
 * A tab page that hosts one ProjectPageViewControl filling the page and exposes the page model
 * through it. Setting Model titles the tab with the model's PageName. It also moves the
 * subscriptions to the three files' HasErrorChanged events and the model's PropertyChanged from
 * the old model to the new one. Error changes repaint the parent tab strip, and a model whose
 * Selected turns true makes the parent select this page. Both handlers use Invoke when raised off
 * the control's thread, and both require the parent to be a TabControlMenu.
 */
using ExcelDiff.Models;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

namespace ExcelDiff.Views.Controls
{
    [System.ComponentModel.DesignerCategory("Code")]
    public class TabPageProject : TabPage
    {
        public ProjectPageModel Model
        {
            get
            {
                return projectPageControl.Model;
            }
            set
            {
                // A null value is ignored, leaving the current model and its subscriptions in
                // place.
                if (value != null)
                {
                    this.Text = value.PageName;
                    if (projectPageControl.Model != null)
                    {
                        projectPageControl.Model.ProjectFile1.HasErrorChanged -= ProjectFile_HasErrorChanged;
                        projectPageControl.Model.ProjectFile2.HasErrorChanged -= ProjectFile_HasErrorChanged;
                        projectPageControl.Model.ProjectFile3.HasErrorChanged -= ProjectFile_HasErrorChanged;
                        projectPageControl.Model.PropertyChanged -= Model_PropertyChanged;
                    }

                    // This assignment also rebinds the file panels through
                    // ProjectPageViewControl's Model setter.
                    projectPageControl.Model = value;

                    if (value != null)
                    {
                        projectPageControl.Model.ProjectFile1.HasErrorChanged += ProjectFile_HasErrorChanged;
                        projectPageControl.Model.ProjectFile2.HasErrorChanged += ProjectFile_HasErrorChanged;
                        projectPageControl.Model.ProjectFile3.HasErrorChanged += ProjectFile_HasErrorChanged;
                        projectPageControl.Model.PropertyChanged += Model_PropertyChanged;
                    }
                }
            }
        }

        private void Model_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == nameof(Model.Selected))
            {
                // Only a change to true selects the tab; becoming false leaves the selection as it
                // is.
                if (!Model.Selected)
                {
                    return;
                }
                var tab = this.Parent as TabControlMenu;
                // Cast throws if any page in the parent is not a TabPageProject.
                var selectTab = tab.TabPages.Cast<TabPageProject>().Where(a => a.Model == this.Model).First();
                // Off the UI thread the selection is done through Invoke; the SelectedTab check
                // skips reassigning a tab that is already selected.
                if (tab.InvokeRequired)
                {
                    tab.Invoke(new MethodInvoker(() =>
                    {
                        if (tab.SelectedTab != selectTab)
                        {
                            tab.SelectedTab = selectTab;
                        }
                    }));
                }
                else
                {
                    if (tab.SelectedTab != selectTab)
                    {
                        tab.SelectedTab = selectTab;
                    }
                }
            }
        }

        private ProjectPageViewControl projectPageControl = new ProjectPageViewControl();
        public TabPageProject()
        {
            this.projectPageControl.Dock = DockStyle.Fill;

            this.Controls.Add(projectPageControl);
        }

        /// <summary>
        /// The bool argument is not read; any change repaints the parent so the header colour
        /// reflects the new HasError.
        /// </summary>
        private void ProjectFile_HasErrorChanged(bool obj)
        {
            if (this.InvokeRequired)
            {
                this.Invoke(new MethodInvoker(() =>
                {
                    ((TabControlMenu)this.Parent).Refresh();
                    this.Refresh();
                }));
            }
            else
            {
                ((TabControlMenu)this.Parent).Refresh();
                this.Refresh();
            }
        }

        /// <summary>
        /// Both HasError and MultiSelected read through the model, so they require Model to be set.
        /// </summary>
        public bool HasError
        {
            get
            {
                return Model.HasError;
            }
        }

        public bool MultiSelected
        {
            get
            {
                return Model.MultiSelected;
            }

            set
            {
                Model.MultiSelected = value;
            }
        }


    }
}
