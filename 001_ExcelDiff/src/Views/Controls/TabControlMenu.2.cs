/*
 * Extends a tab control so that it paints its own tab headers, shows a header context menu on
 * right-click and lets tabs be multi-selected with Ctrl+left-click. Each page is a TabPageProject.
 * A page places a ProjectPageViewControl inside itself and exposes that control's model. The page
 * subscribes to the model's three project files' error events and to the model's property changes.
 * An error change repaints the headers in red. A model whose Selected turns true makes its page
 * the selected tab. Both handlers move their work onto the control's thread with Invoke when they
 * are raised from another thread.
 */
using System;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using ExcelDiff.Models;

namespace ExcelDiff.Views.Controls
{
    public class TabControlMenu : TabControl
    {

        public ContextMenuStrip HeaderMenu { get; set; }

        public TabControlMenu()
        {
            // OwnerDrawFixed makes the control raise DrawItem for each tab header, and
            // TabControlMenu_DrawItem handles it.
            this.DrawMode = TabDrawMode.OwnerDrawFixed;
            this.DrawItem += new System.Windows.Forms.DrawItemEventHandler(this.TabControlMenu_DrawItem);
        }
        public TabPageProject SelectedTabProject
        {
            // A null SelectedTab casts to null. A selected page of another TabPage type makes the
            // cast throw.
            get { return (TabPageProject)SelectedTab; }
        }

        public TabPageProject[] TabPagesProject
        {
            get { return TabPages.OfType<TabPageProject>().ToArray(); }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (e.Button == System.Windows.Forms.MouseButtons.Right)
            {
                // A right-click on a tab that is already multi-selected keeps the group, so the
                // menu can act on all of it. A click on any other tab, or on empty header space
                // (index -1), clears every multi-select flag.
                int index = getClickTabIndex(e.Location);
                var clickedTab = index >= 0 ? TabPages[index] as TabPageProject : null;
                if (clickedTab == null || !clickedTab.MultiSelected)
                {
                    TabPagesProject.ToList().ForEach(a => a.MultiSelected = false);
                }
                // Repaints so that cleared blue highlights disappear before the menu opens.
                Refresh();
                SelectedIndex = index;
                if (HeaderMenu != null)
                {
                    HeaderMenu.Show(this, e.Location);
                }
            }
            else if(e.Button == System.Windows.Forms.MouseButtons.Left)
            {
                if ((ModifierKeys & Keys.Control) == Keys.Control)
                {
                    int index = getClickTabIndex(e.Location);
                    if (index >= 0)
                    {
                        // The index comes from hit-testing all TabPages, so it addresses the same
                        // page in TabPagesProject only when every page is a TabPageProject.
                        TabPagesProject[index].MultiSelected = !TabPagesProject[index].MultiSelected;
                        Refresh();
                    }
                }
                else
                {
                    TabPagesProject.ToList().ForEach(a => a.MultiSelected = false);
                }
            }
            base.OnMouseUp(e);
        }

        private int getClickTabIndex(Point location)
        {
            // Linear hit test over the header rectangles. It returns the first tab whose rectangle
            // contains the point, or -1 when none does.
            for (int i = 0; i < this.TabCount; i++)
            {
                Rectangle r = this.GetTabRect(i);
                if (r.Contains(location))
                {
                    return i;
                }
            }
            return -1;
        }

        private void TabControlMenu_DrawItem(Object sender, System.Windows.Forms.DrawItemEventArgs e)
        {
            var tag = this.TabPages[e.Index] as TabPageProject;
            if (tag == null) return;

            Brush _backgroundBrush, _forgroundBrush;

            Rectangle _tabBounds = this.GetTabRect(e.Index);
            // Colour precedence: an error (red) wins over multi-selection (blue), which wins over
            // the normal look.
            if (tag.HasError == true)
            {
                _backgroundBrush = new System.Drawing.SolidBrush(System.Drawing.Color.Red);
                _forgroundBrush = new System.Drawing.SolidBrush(Color.White);
            }
            else if (tag.MultiSelected == true)
            {
                _backgroundBrush = new System.Drawing.SolidBrush(Color.Blue);
                _forgroundBrush = new System.Drawing.SolidBrush(Color.White);
            }
            else
            {
                _backgroundBrush = new System.Drawing.SolidBrush(System.Drawing.SystemColors.Control);
                if (Convert.ToBoolean(e.State & DrawItemState.Selected))
                {
                    _forgroundBrush = new System.Drawing.SolidBrush(System.Drawing.SystemColors.ControlText);
                    // Enlarges the selected tab by 2 px on every side so it paints over its
                    // border. For example, an 80x20 tab at (10,0) becomes 84x24 at (8,-2).
                    _tabBounds.Inflate(2, 2);
                }
                else
                {
                    _forgroundBrush = new System.Drawing.SolidBrush(Color.Gray);
                }
            }

            if (this.Alignment == TabAlignment.Left || this.Alignment == TabAlignment.Right)
            {
                // For vertical tabs, the origin moves to the tab centre and the Graphics is
                // rotated 90° for right or 270° for left. The rectangle is then rebuilt with width
                // and height swapped and centred on the origin, so the text runs along the tab.
                // Example: a 20x80 tab at (0,10) has its centre at (10,50) and becomes the
                // rectangle (-40,-10,80,20).
                float angle = 90;
                if (this.Alignment == TabAlignment.Left)
                    angle = 270;

                PointF p = new PointF
                (
                    (float)(_tabBounds.Left + _tabBounds.Width / 2),
                    (float)(_tabBounds.Top + _tabBounds.Height / 2)
                );
                e.Graphics.TranslateTransform(p.X, p.Y);
                e.Graphics.RotateTransform(angle);
                _tabBounds = new Rectangle
                (
                    -(_tabBounds.Height / 2),
                    -(_tabBounds.Width / 2),
                    _tabBounds.Height,
                    _tabBounds.Width
                );
            }

            e.Graphics.FillRectangle(_backgroundBrush, _tabBounds);
            var _headerFormat = new StringFormat();
            _headerFormat.Alignment = StringAlignment.Center;
            _headerFormat.LineAlignment = StringAlignment.Center;

            e.Graphics.DrawString(tag.Text, e.Font, _forgroundBrush, _tabBounds, _headerFormat);
            // Clears the translate and rotate so they do not carry into any later drawing on this
            // Graphics.
            e.Graphics.ResetTransform();
            // The brushes are created on every paint and released here.
            _backgroundBrush.Dispose();
            _forgroundBrush.Dispose();
        }
    }

    public class TabPageProject : TabPage
    {
        private ProjectPageViewControl projectPageControl = new ProjectPageViewControl();
        public ProjectPageModel Model {
            get { return projectPageControl.Model; }
            set
            {
                // Assigning null is ignored, so a model cannot be cleared through this setter.
                if (value != null)
                {
                    Text = value.PageName;
                    // Detaches the handlers from the previous model before replacing it. This
                    // stops an old model from refreshing or selecting this page, and avoids
                    // duplicate handlers when the same model is assigned again.
                    if (projectPageControl.Model != null)
                    {
                        projectPageControl.Model.ProjectFile1.HasErrorChanged -= ProjectFile_HasErrorChanged;
                        projectPageControl.Model.ProjectFile2.HasErrorChanged -= ProjectFile_HasErrorChanged;
                        projectPageControl.Model.ProjectFile3.HasErrorChanged -= ProjectFile_HasErrorChanged;
                        projectPageControl.Model.PropertyChanged -= Model_PropertyChanged;
                    }
                    projectPageControl.Model = value;
                    if(value != null)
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
            if(e.PropertyName == "Selected")
            {
                // Only a change to true acts; deselection is ignored.
                if (!Model.Selected)
                    return;
                var tab = Parent as TabControlMenu;
                // Requires Parent to be a TabControlMenu whose pages are all TabPageProject. Cast
                // throws on other page types, and First throws if no page holds this model.
                var selectTab = tab.TabPages.Cast<TabPageProject>().Where(a => a.Model == Model).First();
                // The property change may be raised off the UI thread. Invoke runs the selection
                // synchronously on the tab control's thread.
                if (tab.InvokeRequired)
                {
                    tab.Invoke(new MethodInvoker(() =>
                    {
                        if(tab.SelectedTab != selectTab)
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

        /// <summary>
        /// Repaints the parent, so the header colour updates, and then this page. Parent must be a
        /// TabControlMenu.
        /// </summary>
        private void ProjectFile_HasErrorChanged(bool obj)
        {
            if (this.InvokeRequired)
            {
                this.Invoke(new MethodInvoker(() => { ((TabControlMenu)Parent).Refresh(); Refresh(); }));
            }
            else
            {
                ((TabControlMenu)Parent).Refresh();
                Refresh();
            }
        }

        public bool HasError
        {
            // HasError and MultiSelected both read the model, so a page needs a non-null Model
            // before it is drawn or clicked.
            get { return Model.HasError;}
        }

        public bool MultiSelected
        {
            get { return Model.MultiSelected; }
            set { Model.MultiSelected = value; }
        }

        public TabPageProject()
        {
            // Fill docking makes the view cover the whole page and resize with it.
            this.projectPageControl.Dock = DockStyle.Fill;
            this.Controls.Add(projectPageControl);
        }
    }
}
