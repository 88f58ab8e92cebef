namespace ExcelDiff.Views
{
    partial class OpenForm
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(OpenForm));
            this.label1 = new System.Windows.Forms.Label();
            this.cmbTarget1 = new System.Windows.Forms.ComboBox();
            this.cmbTarget2 = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.cmbTarget3 = new System.Windows.Forms.ComboBox();
            this.label3 = new System.Windows.Forms.Label();
            this.btnSelect1 = new System.Windows.Forms.Button();
            this.btnSelect2 = new System.Windows.Forms.Button();
            this.btnReverse1 = new System.Windows.Forms.Button();
            this.btnReverse2 = new System.Windows.Forms.Button();
            this.cmbFilter = new System.Windows.Forms.ComboBox();
            this.label4 = new System.Windows.Forms.Label();
            this.btnOk = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.btnSelect3 = new System.Windows.Forms.Button();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.chkSkipHidden = new System.Windows.Forms.CheckBox();
            this.chkSubFolders = new System.Windows.Forms.CheckBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.groupBox1.SuspendLayout();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // cmbTarget1
            // 
            this.cmbTarget1.AllowDrop = true;
            resources.ApplyResources(this.cmbTarget1, "cmbTarget1");
            this.cmbTarget1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTarget1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem;
            this.cmbTarget1.Cursor = System.Windows.Forms.Cursors.Default;
            this.cmbTarget1.FormattingEnabled = true;
            this.cmbTarget1.Name = "cmbTarget1";
            this.cmbTarget1.DragDrop += new System.Windows.Forms.DragEventHandler(this.cmbTarget1_DragDrop);
            this.cmbTarget1.DragEnter += new System.Windows.Forms.DragEventHandler(this.cmbTarget1_DragEnter);
            // 
            // cmbTarget2
            // 
            this.cmbTarget2.AllowDrop = true;
            resources.ApplyResources(this.cmbTarget2, "cmbTarget2");
            this.cmbTarget2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTarget2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem;
            this.cmbTarget2.Cursor = System.Windows.Forms.Cursors.Default;
            this.cmbTarget2.FormattingEnabled = true;
            this.cmbTarget2.Name = "cmbTarget2";
            this.cmbTarget2.DragDrop += new System.Windows.Forms.DragEventHandler(this.cmbTarget1_DragDrop);
            this.cmbTarget2.DragEnter += new System.Windows.Forms.DragEventHandler(this.cmbTarget1_DragEnter);
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // cmbTarget3
            // 
            this.cmbTarget3.AllowDrop = true;
            resources.ApplyResources(this.cmbTarget3, "cmbTarget3");
            this.cmbTarget3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTarget3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem;
            this.cmbTarget3.Cursor = System.Windows.Forms.Cursors.Default;
            this.cmbTarget3.FormattingEnabled = true;
            this.cmbTarget3.Name = "cmbTarget3";
            this.cmbTarget3.DragDrop += new System.Windows.Forms.DragEventHandler(this.cmbTarget1_DragDrop);
            this.cmbTarget3.DragEnter += new System.Windows.Forms.DragEventHandler(this.cmbTarget1_DragEnter);
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // btnSelect1
            // 
            resources.ApplyResources(this.btnSelect1, "btnSelect1");
            this.btnSelect1.Cursor = System.Windows.Forms.Cursors.Default;
            this.btnSelect1.Name = "btnSelect1";
            this.btnSelect1.UseVisualStyleBackColor = true;
            this.btnSelect1.Click += new System.EventHandler(this.btnSelect_Click);
            // 
            // btnSelect2
            // 
            resources.ApplyResources(this.btnSelect2, "btnSelect2");
            this.btnSelect2.Cursor = System.Windows.Forms.Cursors.Default;
            this.btnSelect2.Name = "btnSelect2";
            this.btnSelect2.UseVisualStyleBackColor = true;
            this.btnSelect2.Click += new System.EventHandler(this.btnSelect_Click);
            // 
            // btnReverse1
            // 
            this.btnReverse1.Cursor = System.Windows.Forms.Cursors.Default;
            this.btnReverse1.Image = global::ExcelDiff.Properties.Resources.reverse;
            resources.ApplyResources(this.btnReverse1, "btnReverse1");
            this.btnReverse1.Name = "btnReverse1";
            this.btnReverse1.UseVisualStyleBackColor = true;
            this.btnReverse1.Click += new System.EventHandler(this.btnReverse1_Click);
            // 
            // btnReverse2
            // 
            this.btnReverse2.Cursor = System.Windows.Forms.Cursors.Default;
            this.btnReverse2.Image = global::ExcelDiff.Properties.Resources.reverse;
            resources.ApplyResources(this.btnReverse2, "btnReverse2");
            this.btnReverse2.Name = "btnReverse2";
            this.btnReverse2.UseVisualStyleBackColor = true;
            this.btnReverse2.Click += new System.EventHandler(this.btnReverse2_Click);
            // 
            // cmbFilter
            // 
            resources.ApplyResources(this.cmbFilter, "cmbFilter");
            this.cmbFilter.Cursor = System.Windows.Forms.Cursors.Default;
            this.cmbFilter.FormattingEnabled = true;
            this.cmbFilter.Name = "cmbFilter";
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // btnOk
            // 
            resources.ApplyResources(this.btnOk, "btnOk");
            this.btnOk.Cursor = System.Windows.Forms.Cursors.Default;
            this.btnOk.Name = "btnOk";
            this.btnOk.UseVisualStyleBackColor = true;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Cursor = System.Windows.Forms.Cursors.Default;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnSelect3
            // 
            resources.ApplyResources(this.btnSelect3, "btnSelect3");
            this.btnSelect3.Cursor = System.Windows.Forms.Cursors.Default;
            this.btnSelect3.Name = "btnSelect3";
            this.btnSelect3.UseVisualStyleBackColor = true;
            this.btnSelect3.Click += new System.EventHandler(this.btnSelect_Click);
            // 
            // groupBox1
            // 
            resources.ApplyResources(this.groupBox1, "groupBox1");
            this.groupBox1.BackColor = System.Drawing.SystemColors.Control;
            this.groupBox1.Controls.Add(this.btnCancel);
            this.groupBox1.Controls.Add(this.cmbTarget1);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.btnOk);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.chkSkipHidden);
            this.groupBox1.Controls.Add(this.cmbTarget2);
            this.groupBox1.Controls.Add(this.chkSubFolders);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.cmbFilter);
            this.groupBox1.Controls.Add(this.cmbTarget3);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Controls.Add(this.btnSelect1);
            this.groupBox1.Controls.Add(this.btnReverse2);
            this.groupBox1.Controls.Add(this.btnSelect2);
            this.groupBox1.Controls.Add(this.btnReverse1);
            this.groupBox1.Controls.Add(this.btnSelect3);
            this.groupBox1.Cursor = System.Windows.Forms.Cursors.Default;
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.TabStop = false;
            // 
            // chkSkipHidden
            // 
            resources.ApplyResources(this.chkSkipHidden, "chkSkipHidden");
            this.chkSkipHidden.Cursor = System.Windows.Forms.Cursors.Default;
            this.chkSkipHidden.Name = "chkSkipHidden";
            this.chkSkipHidden.UseVisualStyleBackColor = true;
            // 
            // chkSubFolders
            // 
            resources.ApplyResources(this.chkSubFolders, "chkSubFolders");
            this.chkSubFolders.Cursor = System.Windows.Forms.Cursors.Default;
            this.chkSubFolders.Name = "chkSubFolders";
            this.chkSubFolders.UseVisualStyleBackColor = true;
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.SystemColors.Control;
            this.panel1.Controls.Add(this.groupBox1);
            this.panel1.Cursor = System.Windows.Forms.Cursors.SizeAll;
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Name = "panel1";
            this.panel1.MouseDown += new System.Windows.Forms.MouseEventHandler(this.panel1_MouseDown);
            this.panel1.MouseMove += new System.Windows.Forms.MouseEventHandler(this.panel1_MouseMove);
            this.panel1.MouseUp += new System.Windows.Forms.MouseEventHandler(this.panel1_MouseUp);
            // 
            // OpenForm
            // 
            this.AcceptButton = this.btnOk;
            this.AllowDrop = true;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.ControlDark;
            this.CancelButton = this.btnCancel;
            this.Controls.Add(this.panel1);
            this.Name = "OpenForm";
            this.ShowInTaskbar = false;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.OpenForm_FormClosing);
            this.Load += new System.EventHandler(this.OpenForm_Load);
            this.Shown += new System.EventHandler(this.OpenDialog_Shown);
            this.DragDrop += new System.Windows.Forms.DragEventHandler(this.OpenDialog_DragDrop);
            this.DragEnter += new System.Windows.Forms.DragEventHandler(this.OpenDialog_DragEnter);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.ComboBox cmbTarget1;
        private System.Windows.Forms.ComboBox cmbTarget2;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.ComboBox cmbTarget3;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button btnSelect1;
        private System.Windows.Forms.Button btnSelect2;
        private System.Windows.Forms.Button btnReverse1;
        private System.Windows.Forms.Button btnReverse2;
        private System.Windows.Forms.ComboBox cmbFilter;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.CheckBox chkSubFolders;
        private System.Windows.Forms.CheckBox chkSkipHidden;
        internal System.Windows.Forms.Button btnOk;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Button btnSelect3;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Panel panel1;
    }
}
