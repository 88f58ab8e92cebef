using System;

namespace ExcelDiff.Views
{
    partial class ProjectForm : System.Windows.Forms.Form
    {
        //フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        //Windows フォーム デザイナーで必要です。
        private System.ComponentModel.IContainer components;

        //メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
        //Windows フォーム デザイナーを使用して変更できます。  
        //コード エディターを使って変更しないでください。
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(ProjectForm));
            this.btnClose = new System.Windows.Forms.Button();
            this.btnCompareAll = new System.Windows.Forms.Button();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.btnCompareSheet = new System.Windows.Forms.Button();
            this.pageMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.menuInsert = new System.Windows.Forms.ToolStripMenuItem();
            this.menuDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.menuRename = new System.Windows.Forms.ToolStripMenuItem();
            this.menuCopy = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
            this.menuSelectAllPages = new System.Windows.Forms.ToolStripMenuItem();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.tabControl1 = new ExcelDiff.Views.Controls.TabControlMenu();
            this.tabPage1 = new System.Windows.Forms.TabPage();
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.diffProgressPanel1 = new ExcelDiff.Views.Controls.DiffProgressPanel();
            this.TableLayoutPanel1.SuspendLayout();
            this.pageMenu.SuspendLayout();
            this.Panel1.SuspendLayout();
            this.tabControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnClose
            // 
            this.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnClose, "btnClose");
            this.btnClose.Name = "btnClose";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnCompareAll
            // 
            resources.ApplyResources(this.btnCompareAll, "btnCompareAll");
            this.btnCompareAll.Name = "btnCompareAll";
            this.btnCompareAll.UseVisualStyleBackColor = true;
            this.btnCompareAll.Click += new System.EventHandler(this.btnCompareAll_Click);
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.btnClose, 2, 0);
            this.TableLayoutPanel1.Controls.Add(this.btnCompareAll, 1, 0);
            this.TableLayoutPanel1.Controls.Add(this.btnCompareSheet, 0, 0);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // btnCompareSheet
            // 
            resources.ApplyResources(this.btnCompareSheet, "btnCompareSheet");
            this.btnCompareSheet.Name = "btnCompareSheet";
            this.btnCompareSheet.UseVisualStyleBackColor = true;
            this.btnCompareSheet.Click += new System.EventHandler(this.btnCompareSheet_Click);
            // 
            // ContextMenuStrip1
            // 
            this.pageMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuInsert,
            this.menuDelete,
            this.menuRename,
            this.menuCopy,
            this.ToolStripMenuItem1,
            this.menuSelectAllPages});
            this.pageMenu.Name = "ContextMenuStrip1";
            resources.ApplyResources(this.pageMenu, "pageMenu");
            // 
            // menuInsert
            // 
            resources.ApplyResources(this.menuInsert, "menuInsert");
            this.menuInsert.Name = "menuInsert";
            this.menuInsert.Click += new System.EventHandler(this.menuInsert_Click);
            // 
            // menuDelete
            // 
            resources.ApplyResources(this.menuDelete, "menuDelete");
            this.menuDelete.Name = "menuDelete";
            this.menuDelete.Click += new System.EventHandler(this.menuDelete_Click);
            // 
            // menuRename
            // 
            resources.ApplyResources(this.menuRename, "menuRename");
            this.menuRename.Name = "menuRename";
            this.menuRename.Click += new System.EventHandler(this.menuRename_Click);
            // 
            // menuCopy
            // 
            resources.ApplyResources(this.menuCopy, "menuCopy");
            this.menuCopy.Name = "menuCopy";
            this.menuCopy.Click += new System.EventHandler(this.menuCopy_Click);
            // 
            // ToolStripMenuItem1
            // 
            this.ToolStripMenuItem1.Name = "ToolStripMenuItem1";
            resources.ApplyResources(this.ToolStripMenuItem1, "ToolStripMenuItem1");
            // 
            // menuSelectAllPages
            // 
            this.menuSelectAllPages.Name = "menuSelectAllPages";
            resources.ApplyResources(this.menuSelectAllPages, "menuSelectAllPages");
            this.menuSelectAllPages.Click += new System.EventHandler(this.menuSelectAllPages_Click);
            // 
            // Panel1
            // 
            resources.ApplyResources(this.Panel1, "Panel1");
            this.Panel1.CausesValidation = false;
            this.Panel1.Controls.Add(this.tabControl1);
            this.Panel1.Controls.Add(this.TableLayoutPanel1);
            this.Panel1.Name = "Panel1";
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.tabPage1);
            resources.ApplyResources(this.tabControl1, "tabControl1");
            this.tabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed;
            this.tabControl1.HeaderMenu = this.pageMenu;
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.SelectedIndexChanged += new System.EventHandler(this.tabControl1_SelectedIndexChanged);
            // 
            // tabPage1
            // 
            resources.ApplyResources(this.tabPage1, "tabPage1");
            this.tabPage1.Name = "tabPage1";
            this.tabPage1.UseVisualStyleBackColor = true;
            // 
            // splitContainer1
            // 
            resources.ApplyResources(this.splitContainer1, "splitContainer1");
            this.splitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2;
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.Panel1);
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add(this.diffProgressPanel1);
            this.splitContainer1.SplitterMoved += new System.Windows.Forms.SplitterEventHandler(this.splitContainer1_SplitterMoved);
            // 
            // diffProgressPanel1
            // 
            resources.ApplyResources(this.diffProgressPanel1, "diffProgressPanel1");
            this.diffProgressPanel1.Name = "diffProgressPanel1";
            this.diffProgressPanel1.DiffStartEvent += new System.Action<object, ExcelDiff.Models.ProgressDiffInfo>(this.diffProgressPanel1_DiffStartEvent);
            this.diffProgressPanel1.DiffEndEvent += new System.Action<object, bool>(this.diffProgressPanel1_DiffEndEvent);
            // 
            // ProjectForm
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitContainer1);
            this.DoubleBuffered = true;
            this.Name = "ProjectForm";
            this.ShowInTaskbar = false;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.ProjectForm_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.ProjectForm_FormClosed);
            this.Load += new System.EventHandler(this.ProjectForm_Load);
            this.TableLayoutPanel1.ResumeLayout(false);
            this.pageMenu.ResumeLayout(false);
            this.Panel1.ResumeLayout(false);
            this.tabControl1.ResumeLayout(false);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit();
            this.splitContainer1.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        internal System.Windows.Forms.Button btnClose;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal System.Windows.Forms.ToolStripSeparator ToolStripMenuItem1;
        internal System.Windows.Forms.ToolStripMenuItem menuCopy;
        internal System.Windows.Forms.ContextMenuStrip pageMenu;
        internal System.Windows.Forms.ToolStripMenuItem menuInsert;
        internal System.Windows.Forms.ToolStripMenuItem menuDelete;
        internal System.Windows.Forms.ToolStripMenuItem menuRename;
        internal System.Windows.Forms.ToolStripMenuItem menuSelectAllPages;
        internal System.Windows.Forms.Panel Panel1;
        ExcelDiff.Views.Controls.TabControlMenu tabControl1;
        private System.Windows.Forms.TabPage tabPage1;
        public System.Windows.Forms.Button btnCompareSheet;
        public System.Windows.Forms.Button btnCompareAll;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private Controls.DiffProgressPanel diffProgressPanel1;
    }
}
