namespace ExcelDiff.Views.Controls
{
    partial class ProjectFileViewControl
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(ProjectFileViewControl));
            this.btnIgnoreRange = new System.Windows.Forms.Button();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.Label2 = new System.Windows.Forms.Label();
            this.txtRangeStart = new System.Windows.Forms.TextBox();
            this.txtRangeEnd = new System.Windows.Forms.TextBox();
            this.GrpFile = new System.Windows.Forms.GroupBox();
            this.btnArea = new System.Windows.Forms.Button();
            this.imageList2 = new System.Windows.Forms.ImageList(this.components);
            this.chkIgnoreRange = new System.Windows.Forms.CheckBox();
            this.chkTitleRow = new System.Windows.Forms.CheckBox();
            this.chkTitleCol = new System.Windows.Forms.CheckBox();
            this.txtIgnoreRange = new System.Windows.Forms.TextBox();
            this.txtTitleRow = new System.Windows.Forms.TextBox();
            this.txtAreaName = new System.Windows.Forms.TextBox();
            this.txtTitleCol = new System.Windows.Forms.TextBox();
            this.btnTitleRow = new System.Windows.Forms.Button();
            this.cmbFile = new System.Windows.Forms.ComboBox();
            this.btnRange = new System.Windows.Forms.Button();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.btnFile = new System.Windows.Forms.Button();
            this.btnTitleCol = new System.Windows.Forms.Button();
            this.btnExcel = new System.Windows.Forms.Button();
            this.cmbArea = new System.Windows.Forms.ComboBox();
            this.cmbRange = new System.Windows.Forms.ComboBox();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.TableLayoutPanel1.SuspendLayout();
            this.GrpFile.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnIgnoreRange
            // 
            resources.ApplyResources(this.btnIgnoreRange, "btnIgnoreRange");
            this.btnIgnoreRange.CausesValidation = false;
            this.btnIgnoreRange.Name = "btnIgnoreRange";
            this.btnIgnoreRange.UseVisualStyleBackColor = true;
            this.btnIgnoreRange.Click += new System.EventHandler(this.btnIgnoreRange_Click);
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.CausesValidation = false;
            this.TableLayoutPanel1.Controls.Add(this.Label2, 1, 0);
            this.TableLayoutPanel1.Controls.Add(this.txtRangeStart, 0, 0);
            this.TableLayoutPanel1.Controls.Add(this.txtRangeEnd, 2, 0);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // Label2
            // 
            resources.ApplyResources(this.Label2, "Label2");
            this.Label2.CausesValidation = false;
            this.Label2.Name = "Label2";
            // 
            // txtRangeStart
            // 
            resources.ApplyResources(this.txtRangeStart, "txtRangeStart");
            this.txtRangeStart.Name = "txtRangeStart";
            // 
            // txtRangeEnd
            // 
            resources.ApplyResources(this.txtRangeEnd, "txtRangeEnd");
            this.txtRangeEnd.Name = "txtRangeEnd";
            // 
            // GrpFile
            // 
            this.GrpFile.BackColor = System.Drawing.SystemColors.Control;
            this.GrpFile.CausesValidation = false;
            this.GrpFile.Controls.Add(this.btnArea);
            this.GrpFile.Controls.Add(this.chkIgnoreRange);
            this.GrpFile.Controls.Add(this.chkTitleRow);
            this.GrpFile.Controls.Add(this.chkTitleCol);
            this.GrpFile.Controls.Add(this.txtIgnoreRange);
            this.GrpFile.Controls.Add(this.txtTitleRow);
            this.GrpFile.Controls.Add(this.txtAreaName);
            this.GrpFile.Controls.Add(this.txtTitleCol);
            this.GrpFile.Controls.Add(this.btnIgnoreRange);
            this.GrpFile.Controls.Add(this.TableLayoutPanel1);
            this.GrpFile.Controls.Add(this.btnTitleRow);
            this.GrpFile.Controls.Add(this.cmbFile);
            this.GrpFile.Controls.Add(this.btnRange);
            this.GrpFile.Controls.Add(this.btnFile);
            this.GrpFile.Controls.Add(this.btnTitleCol);
            this.GrpFile.Controls.Add(this.btnExcel);
            this.GrpFile.Controls.Add(this.cmbArea);
            this.GrpFile.Controls.Add(this.cmbRange);
            resources.ApplyResources(this.GrpFile, "GrpFile");
            this.GrpFile.Name = "GrpFile";
            this.GrpFile.TabStop = false;
            // 
            // btnArea
            // 
            resources.ApplyResources(this.btnArea, "btnArea");
            this.btnArea.CausesValidation = false;
            this.btnArea.ImageList = this.imageList2;
            this.btnArea.Name = "btnArea";
            this.btnArea.UseVisualStyleBackColor = true;
            this.btnArea.Click += new System.EventHandler(this.btnArea_Click);
            // 
            // imageList2
            // 
            this.imageList2.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList2.ImageStream")));
            this.imageList2.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList2.Images.SetKeyName(0, "SheetSelect.ico");
            this.imageList2.Images.SetKeyName(1, "cellSelect.ico");
            // 
            // chkIgnoreRange
            // 
            resources.ApplyResources(this.chkIgnoreRange, "chkIgnoreRange");
            this.chkIgnoreRange.Name = "chkIgnoreRange";
            this.chkIgnoreRange.UseVisualStyleBackColor = true;
            // 
            // chkTitleRow
            // 
            resources.ApplyResources(this.chkTitleRow, "chkTitleRow");
            this.chkTitleRow.Name = "chkTitleRow";
            this.chkTitleRow.UseVisualStyleBackColor = true;
            // 
            // chkTitleCol
            // 
            resources.ApplyResources(this.chkTitleCol, "chkTitleCol");
            this.chkTitleCol.Name = "chkTitleCol";
            this.chkTitleCol.UseVisualStyleBackColor = true;
            // 
            // txtIgnoreRange
            // 
            resources.ApplyResources(this.txtIgnoreRange, "txtIgnoreRange");
            this.txtIgnoreRange.Name = "txtIgnoreRange";
            // 
            // txtTitleRow
            // 
            resources.ApplyResources(this.txtTitleRow, "txtTitleRow");
            this.txtTitleRow.Name = "txtTitleRow";
            // 
            // txtAreaName
            // 
            resources.ApplyResources(this.txtAreaName, "txtAreaName");
            this.txtAreaName.Name = "txtAreaName";
            // 
            // txtTitleCol
            // 
            resources.ApplyResources(this.txtTitleCol, "txtTitleCol");
            this.txtTitleCol.Name = "txtTitleCol";
            // 
            // btnTitleRow
            // 
            resources.ApplyResources(this.btnTitleRow, "btnTitleRow");
            this.btnTitleRow.CausesValidation = false;
            this.btnTitleRow.Name = "btnTitleRow";
            this.btnTitleRow.UseVisualStyleBackColor = true;
            this.btnTitleRow.Click += new System.EventHandler(this.btnTitleRow_Click);
            // 
            // cmbFile
            // 
            this.cmbFile.AllowDrop = true;
            resources.ApplyResources(this.cmbFile, "cmbFile");
            this.cmbFile.FormattingEnabled = true;
            this.cmbFile.Name = "cmbFile";
            this.cmbFile.DragDrop += new System.Windows.Forms.DragEventHandler(this.cmbFile_DragDrop);
            this.cmbFile.DragEnter += new System.Windows.Forms.DragEventHandler(this.cmbFile_DragEnter);
            this.cmbFile.MouseEnter += new System.EventHandler(this.cmbFile_MouseEnter);
            this.cmbFile.MouseLeave += new System.EventHandler(this.cmbFile_MouseLeave);
            // 
            // btnRange
            // 
            resources.ApplyResources(this.btnRange, "btnRange");
            this.btnRange.CausesValidation = false;
            this.btnRange.ImageList = this.imageList1;
            this.btnRange.Name = "btnRange";
            this.btnRange.UseVisualStyleBackColor = true;
            this.btnRange.Click += new System.EventHandler(this.btnRange_Click);
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList1.Images.SetKeyName(0, "nothing.png");
            this.imageList1.Images.SetKeyName(1, "nothing.png");
            this.imageList1.Images.SetKeyName(2, "rangeAddress.ico");
            this.imageList1.Images.SetKeyName(3, "rangeValue.ico");
            // 
            // btnFile
            // 
            resources.ApplyResources(this.btnFile, "btnFile");
            this.btnFile.CausesValidation = false;
            this.btnFile.Name = "btnFile";
            this.btnFile.UseVisualStyleBackColor = true;
            this.btnFile.Click += new System.EventHandler(this.btnFile_Click);
            // 
            // btnTitleCol
            // 
            resources.ApplyResources(this.btnTitleCol, "btnTitleCol");
            this.btnTitleCol.CausesValidation = false;
            this.btnTitleCol.Name = "btnTitleCol";
            this.btnTitleCol.UseVisualStyleBackColor = true;
            this.btnTitleCol.Click += new System.EventHandler(this.btnTitleCol_Click);
            // 
            // btnExcel
            // 
            resources.ApplyResources(this.btnExcel, "btnExcel");
            this.btnExcel.CausesValidation = false;
            this.btnExcel.Name = "btnExcel";
            this.btnExcel.UseVisualStyleBackColor = true;
            this.btnExcel.Click += new System.EventHandler(this.btnExcel_Click);
            // 
            // cmbArea
            // 
            this.cmbArea.CausesValidation = false;
            this.cmbArea.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbArea.FormattingEnabled = true;
            resources.ApplyResources(this.cmbArea, "cmbArea");
            this.cmbArea.Name = "cmbArea";
            // 
            // cmbRange
            // 
            this.cmbRange.CausesValidation = false;
            this.cmbRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbRange.FormattingEnabled = true;
            resources.ApplyResources(this.cmbRange, "cmbRange");
            this.cmbRange.Name = "cmbRange";
            // 
            // $this
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.GrpFile);
            this.Name = "ProjectFileViewControl";
            this.TableLayoutPanel1.ResumeLayout(false);
            this.TableLayoutPanel1.PerformLayout();
            this.GrpFile.ResumeLayout(false);
            this.GrpFile.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.GroupBox GrpFile;
        internal System.Windows.Forms.Button btnIgnoreRange;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Button btnTitleRow;
        internal System.Windows.Forms.ComboBox cmbFile;
        internal System.Windows.Forms.Button btnRange;
        internal System.Windows.Forms.Button btnFile;
        internal System.Windows.Forms.Button btnTitleCol;
        internal System.Windows.Forms.Button btnExcel;
        internal System.Windows.Forms.ComboBox cmbArea;
        internal System.Windows.Forms.ComboBox cmbRange;


        private System.Windows.Forms.TextBox txtRangeStart;
        private System.Windows.Forms.TextBox txtRangeEnd;
        private System.Windows.Forms.TextBox txtIgnoreRange;
        private System.Windows.Forms.TextBox txtTitleRow;
        private System.Windows.Forms.TextBox txtTitleCol;
        private System.Windows.Forms.CheckBox chkIgnoreRange;
        private System.Windows.Forms.CheckBox chkTitleRow;
        private System.Windows.Forms.CheckBox chkTitleCol;
        private System.Windows.Forms.ImageList imageList2;
        private System.Windows.Forms.ImageList imageList1;
        internal System.Windows.Forms.Button btnArea;
        private System.Windows.Forms.TextBox txtAreaName;
        private System.Windows.Forms.ToolTip toolTip1;
    }
}
