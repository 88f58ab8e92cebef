/*
 * Shows one project page as up to three side-by-side file panels, each bound to one of the page
 * model's three file entries. A button toggles between two-way and three-way layout, and a context
 * menu swaps pairs of files. Setting Model moves the property-change subscription to the new model
 * and rebinds all three panels. The button only flips the model's ThreeWay flag, and the layout is
 * redone when the model reports that change back through its event. The swap handlers put clones
 * of the file entries into the model, reset each entry's Index to its slot, and rebind the panels
 * directly.
 */
using ExcelDiff.Extentions;
using ExcelDiff.Models;
using System;
using System.Windows.Forms;

namespace ExcelDiff.Views.Controls
{
    [System.ComponentModel.DesignerCategory("Code")]
    public class ProjectPageViewControl : UserControl
    {
        /// <summary>
        /// Null until Model is first set; the other methods read it without a null check, so Model
        /// must be set before the button or menu is used.
        /// </summary>
        private ProjectPageModel model;
        private System.ComponentModel.IContainer components;
        private SplitContainer splitContainer1;
        private SplitContainer splitContainer2;
        private ProjectFileViewControl projectPageFileViewControl1;
        private ProjectFileViewControl projectPageFileViewControl2;
        private ProjectFileViewControl projectPageFileViewControl3;
        private TableLayoutPanel tableLayoutPanel1;
        private Button btnWay;
        private ContextMenuStrip contextMenuStrip1;
        private ToolStripMenuItem menuSwithFile1ToFile2;
        private ToolStripMenuItem menuSwithFile2ToFile3;
        private ToolStripMenuItem menuSwithFile3ToFile1;

        public ProjectPageModel Model
        {
            get
            {
                return model;
            }
            set
            {
                // Assigning the instance already held does nothing, so the panels are not rebound.
                if (model != value)
                {
                    if (model != null)
                    {
                        // Unsubscribes from the old model so its ThreeWay changes no longer drive
                        // this control's layout.
                        model.PropertyChanged -= Model_PropertyChanged;
                    }

                    model = value;

                    if (model != null)
                    {
                        model.PropertyChanged += Model_PropertyChanged;
                    }

                    onModelChanged();
                }
            }
        }

        private void Model_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // Only ThreeWay notifications matter here; all other property changes are ignored.
            if (e.PropertyName == nameof(model.ThreeWay))
            {
                setWay();
            }
        }

        public ProjectPageViewControl()
        {
            InitializeComponent();
        }

        private void onModelChanged()
        {
            projectPageFileViewControl1.SetModel(model.ProjectFile1);
            projectPageFileViewControl2.SetModel(model.ProjectFile2);
            projectPageFileViewControl3.SetModel(model.ProjectFile3);
            setWay();
        }

        /// <summary>
        /// In three-way mode the outer splitter gives file 1 a third of the width (width 900 gives
        /// 300), and the inner splitter halves the rest between files 2 and 3. In two-way mode
        /// panel 3 is collapsed, the outer split is halved, and the swaps that involve file 3 are
        /// disabled.
        /// </summary>
        private void setWay()
        {
            if (model.ThreeWay)
            {
                btnWay.Text = "<<";
                menuSwithFile2ToFile3.Enabled = true;
                menuSwithFile3ToFile1.Enabled = true;
                splitContainer2.Panel2Collapsed = false;
                splitContainer2.SplitterDistance = splitContainer2.Width / 2;
                splitContainer1.SplitterDistance = splitContainer1.Width / 3;
            }
            else
            {
                btnWay.Text = ">>";
                menuSwithFile2ToFile3.Enabled = false;
                menuSwithFile3ToFile1.Enabled = false;
                splitContainer2.Panel2Collapsed = true;
                splitContainer1.SplitterDistance = splitContainer1.Width / 2;
            }
        }

        private void btnWay_Click(object sender, EventArgs e)
        {
            // The layout is not changed here; setWay runs through Model_PropertyChanged when the
            // model reports the ThreeWay change.
            model.ThreeWay = !model.ThreeWay;
        }

        private void menuSwithFile1ToFile2_Click(object sender, EventArgs e)
        {
            //1 と 2 の入れ替え
            ProjectFileModel file1 = model.ProjectFile1.Clone();
            // Index is reset after each swap so slot 1, 2 and 3 always hold Index 0, 1 and 2;
            // onModelChanged then rebinds the panels to the swapped entries.
            model.ProjectFile1 = model.ProjectFile2.Clone();
            model.ProjectFile1.Index = 0;
            model.ProjectFile2 = file1;
            model.ProjectFile2.Index = 1;
            onModelChanged();
        }
        private void menuSwithFile2ToFile3_Click(object sender, EventArgs e)
        {
            // 2 と 3 の入れ替え
            ProjectFileModel file2 = model.ProjectFile2.Clone();
            model.ProjectFile2 = model.ProjectFile3.Clone();
            model.ProjectFile2.Index = 1;
            model.ProjectFile3 = file2;
            model.ProjectFile3.Index = 2;
            onModelChanged();
        }

        private void menuSwithFile3ToFile1_Click(object sender, EventArgs e)
        {
            // 3 と 1 の入れ替え
            ProjectFileModel file3 = model.ProjectFile3.Clone();
            model.ProjectFile3 = model.ProjectFile1.Clone();
            model.ProjectFile3.Index = 2;
            model.ProjectFile1 = file3;
            model.ProjectFile1.Index = 0;
            onModelChanged();
        }

        protected override void Dispose(bool disposing)
        {
            // components owns the context menu, so disposing it also releases the menu.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ProjectPageViewControl));
            this.splitContainer1 = new SplitContainer();
            this.splitContainer2 = new SplitContainer();
            this.tableLayoutPanel1 = new TableLayoutPanel();
            this.btnWay = new Button();
            this.contextMenuStrip1 = new ContextMenuStrip(this.components);
            this.menuSwithFile1ToFile2 = new ToolStripMenuItem();
            this.menuSwithFile2ToFile3 = new ToolStripMenuItem();
            this.menuSwithFile3ToFile1 = new ToolStripMenuItem();
            this.projectPageFileViewControl1 = new ProjectFileViewControl();
            this.projectPageFileViewControl2 = new ProjectFileViewControl();
            this.projectPageFileViewControl3 = new ProjectFileViewControl();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer2)).BeginInit();
            this.splitContainer2.Panel1.SuspendLayout();
            this.splitContainer2.Panel2.SuspendLayout();
            this.splitContainer2.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitContainer1
            // 
            resources.ApplyResources(this.splitContainer1, "splitContainer1");
            this.splitContainer1.Name = "splitContainer1";
            this.splitContainer1.Panel1.Controls.Add(this.projectPageFileViewControl1);
            this.splitContainer1.Panel2.Controls.Add(this.splitContainer2);
            this.splitContainer1.TabStop = false;
            // 
            // splitContainer2
            // 
            resources.ApplyResources(this.splitContainer2, "splitContainer2");
            this.splitContainer2.Name = "splitContainer2";
            this.splitContainer2.Panel1.Controls.Add(this.projectPageFileViewControl2);
            this.splitContainer2.Panel2.Controls.Add(this.projectPageFileViewControl3);
            this.splitContainer2.TabStop = false;
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(this.tableLayoutPanel1, "tableLayoutPanel1");
            this.tableLayoutPanel1.Controls.Add(this.splitContainer1, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.btnWay, 1, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            // 
            // btnWay
            // 
            resources.ApplyResources(this.btnWay, "btnWay");
            this.btnWay.Name = "btnWay";
            this.btnWay.UseVisualStyleBackColor = true;
            this.btnWay.Click += new EventHandler(this.btnWay_Click);
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new ToolStripItem[] {
            this.menuSwithFile1ToFile2,
            this.menuSwithFile2ToFile3,
            this.menuSwithFile3ToFile1});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            resources.ApplyResources(this.contextMenuStrip1, "contextMenuStrip1");
            // 
            // menuSwithFile1ToFile2
            // 
            this.menuSwithFile1ToFile2.Name = "menuSwithFile1ToFile2";
            resources.ApplyResources(this.menuSwithFile1ToFile2, "menuSwithFile1ToFile2");
            this.menuSwithFile1ToFile2.Click += new EventHandler(this.menuSwithFile1ToFile2_Click);
            // 
            // menuSwithFile2ToFile3
            // 
            this.menuSwithFile2ToFile3.Name = "menuSwithFile2ToFile3";
            resources.ApplyResources(this.menuSwithFile2ToFile3, "menuSwithFile2ToFile3");
            this.menuSwithFile2ToFile3.Click += new EventHandler(this.menuSwithFile2ToFile3_Click);
            // 
            // menuSwithFile3ToFile1
            // 
            this.menuSwithFile3ToFile1.Name = "menuSwithFile3ToFile1";
            resources.ApplyResources(this.menuSwithFile3ToFile1, "menuSwithFile3ToFile1");
            this.menuSwithFile3ToFile1.Click += new EventHandler(this.menuSwithFile3ToFile1_Click);
            // 
            // projectPageFileViewControl1
            // 
            resources.ApplyResources(this.projectPageFileViewControl1, "projectPageFileViewControl1");
            this.projectPageFileViewControl1.Name = "projectPageFileViewControl1";
            this.projectPageFileViewControl1.Title = "File 1 Info";
            // 
            // projectPageFileViewControl2
            // 
            resources.ApplyResources(this.projectPageFileViewControl2, "projectPageFileViewControl2");
            this.projectPageFileViewControl2.Name = "projectPageFileViewControl2";
            this.projectPageFileViewControl2.Title = "File 2 Info";
            // 
            // projectPageFileViewControl3
            // 
            resources.ApplyResources(this.projectPageFileViewControl3, "projectPageFileViewControl3");
            this.projectPageFileViewControl3.Name = "projectPageFileViewControl3";
            this.projectPageFileViewControl3.Title = "File 3 Info";
            // 
            // ProjectPageViewControl
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ContextMenuStrip = this.contextMenuStrip1;
            this.Controls.Add(this.tableLayoutPanel1);
            this.DoubleBuffered = true;
            this.Name = "ProjectPageViewControl";
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit();
            this.splitContainer1.ResumeLayout(false);
            this.splitContainer2.Panel1.ResumeLayout(false);
            this.splitContainer2.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer2)).EndInit();
            this.splitContainer2.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
