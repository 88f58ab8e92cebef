namespace ExcelDiff.Views
{
    partial class OptionDialog
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // The shared option list and its sets outlive the dialog: their handlers are removed.
                this.optionList.PropertyChanged -= this.optionList_PropertyChanged;
                this.Model = null;
            }
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(OptionDialog));
            this.listBox1 = new System.Windows.Forms.ListBox();
            this.TableLayoutPanel3 = new System.Windows.Forms.TableLayoutPanel();
            this.btnCopy = new System.Windows.Forms.Button();
            this.btnAdd = new System.Windows.Forms.Button();
            this.btnExport = new System.Windows.Forms.Button();
            this.btnRename = new System.Windows.Forms.Button();
            this.btnDelete = new System.Windows.Forms.Button();
            this.btnImport = new System.Windows.Forms.Button();
            this.TabControl1 = new System.Windows.Forms.TabControl();
            this.TabPage1 = new System.Windows.Forms.TabPage();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.flowLayoutPanel1 = new System.Windows.Forms.FlowLayoutPanel();
            this.chkFont = new System.Windows.Forms.CheckBox();
            this.chkFontColor = new System.Windows.Forms.CheckBox();
            this.chkFontSize = new System.Windows.Forms.CheckBox();
            this.chkTorikeshi = new System.Windows.Forms.CheckBox();
            this.chkFormula = new System.Windows.Forms.CheckBox();
            this.chkCellColor = new System.Windows.Forms.CheckBox();
            this.chkMerged = new System.Windows.Forms.CheckBox();
            this.chkComment = new System.Windows.Forms.CheckBox();
            this.chkHyperlink = new System.Windows.Forms.CheckBox();
            this.chkNumber = new System.Windows.Forms.CheckBox();
            this.chkExpandMergedCell = new System.Windows.Forms.CheckBox();
            this.chkSkipHideSheet = new System.Windows.Forms.CheckBox();
            this.chkIgnoreLfTop = new System.Windows.Forms.CheckBox();
            this.chkIgnoreLfTail = new System.Windows.Forms.CheckBox();
            this.Label13 = new System.Windows.Forms.Label();
            this.chkIgnoreUserString = new System.Windows.Forms.CheckBox();
            this.label1 = new System.Windows.Forms.Label();
            this.Label29 = new System.Windows.Forms.Label();
            this.txtIgnoreUserString = new System.Windows.Forms.TextBox();
            this.chkIgnoreTypeOfLf = new System.Windows.Forms.CheckBox();
            this.chkIgnoreSpaceHome = new System.Windows.Forms.CheckBox();
            this.cmbBlankTitleCell = new System.Windows.Forms.ComboBox();
            this.cmbSheetDetect = new System.Windows.Forms.ComboBox();
            this.chkIgnoreSpaceEnd = new System.Windows.Forms.CheckBox();
            this.chkIgnoreUpLow = new System.Windows.Forms.CheckBox();
            this.chkCellProperty = new System.Windows.Forms.CheckBox();
            this.Label10 = new System.Windows.Forms.Label();
            this.chkIgnoreHanZen = new System.Windows.Forms.CheckBox();
            this.lblSeparate4 = new System.Windows.Forms.Label();
            this.Label23 = new System.Windows.Forms.Label();
            this.chkIgnoreAddMoveRow = new System.Windows.Forms.CheckBox();
            this.lblSeparate3 = new System.Windows.Forms.Label();
            this.chkIgnoreAddMoveColumn = new System.Windows.Forms.CheckBox();
            this.Label21 = new System.Windows.Forms.Label();
            this.lblSeparate2 = new System.Windows.Forms.Label();
            this.lblSeparate1 = new System.Windows.Forms.Label();
            this.TabPage3 = new System.Windows.Forms.TabPage();
            this.chkReflectHeight = new System.Windows.Forms.CheckBox();
            this.cmbResultFileName = new System.Windows.Forms.ComboBox();
            this.cmbResultFormat = new System.Windows.Forms.ComboBox();
            this.Label25 = new System.Windows.Forms.Label();
            this.Label26 = new System.Windows.Forms.Label();
            this.Label22 = new System.Windows.Forms.Label();
            this.Label24 = new System.Windows.Forms.Label();
            this.cmbFormatCells = new System.Windows.Forms.ComboBox();
            this.Label12 = new System.Windows.Forms.Label();
            this.Label11 = new System.Windows.Forms.Label();
            this.Label45 = new System.Windows.Forms.Label();
            this.Label27 = new System.Windows.Forms.Label();
            this.cmbResultSheetLang = new System.Windows.Forms.ComboBox();
            this.Label9 = new System.Windows.Forms.Label();
            this.cmbSameSheet = new System.Windows.Forms.ComboBox();
            this.CmdResultFolderSelect = new System.Windows.Forms.Button();
            this.numSaveResultCnt = new System.Windows.Forms.NumericUpDown();
            this.txtResultFolder = new System.Windows.Forms.TextBox();
            this.chkResultFileOpen = new System.Windows.Forms.CheckBox();
            this.Label7 = new System.Windows.Forms.Label();
            this.Label44 = new System.Windows.Forms.Label();
            this.Label8 = new System.Windows.Forms.Label();
            this.chkReflectWidth = new System.Windows.Forms.CheckBox();
            this.chkHideCellVisible = new System.Windows.Forms.CheckBox();
            this.TabPage2 = new System.Windows.Forms.TabPage();
            this.CmdColorInit = new System.Windows.Forms.Button();
            this.tableLayoutPanel4 = new System.Windows.Forms.TableLayoutPanel();
            this.txtChanged1 = new System.Windows.Forms.TextBox();
            this.txtChanged2 = new System.Windows.Forms.TextBox();
            this.txtChanged3 = new System.Windows.Forms.TextBox();
            this.txtAdded1 = new System.Windows.Forms.TextBox();
            this.txtAdded2 = new System.Windows.Forms.TextBox();
            this.txtAdded3 = new System.Windows.Forms.TextBox();
            this.txtNoExist = new System.Windows.Forms.TextBox();
            this.label14 = new System.Windows.Forms.Label();
            this.label15 = new System.Windows.Forms.Label();
            this.label16 = new System.Windows.Forms.Label();
            this.label17 = new System.Windows.Forms.Label();
            this.label18 = new System.Windows.Forms.Label();
            this.label19 = new System.Windows.Forms.Label();
            this.label20 = new System.Windows.Forms.Label();
            this.btnCellChanged1 = new System.Windows.Forms.Button();
            this.btnFontChanged1 = new System.Windows.Forms.Button();
            this.label48 = new System.Windows.Forms.Label();
            this.label57 = new System.Windows.Forms.Label();
            this.btnCellChanged2 = new System.Windows.Forms.Button();
            this.btnCellChanged3 = new System.Windows.Forms.Button();
            this.btnCellAdded2 = new System.Windows.Forms.Button();
            this.btnCellAdded1 = new System.Windows.Forms.Button();
            this.btnCellAdded3 = new System.Windows.Forms.Button();
            this.btnCellNoExist = new System.Windows.Forms.Button();
            this.btnFontChanged2 = new System.Windows.Forms.Button();
            this.btnFontChanged3 = new System.Windows.Forms.Button();
            this.btnFontAdded1 = new System.Windows.Forms.Button();
            this.btnFontAdded2 = new System.Windows.Forms.Button();
            this.btnFontAdded3 = new System.Windows.Forms.Button();
            this.btnFontNoExist = new System.Windows.Forms.Button();
            this.TabPage5 = new System.Windows.Forms.TabPage();
            this.Panel2 = new System.Windows.Forms.Panel();
            this.Label39 = new System.Windows.Forms.Label();
            this.TableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.Label58 = new System.Windows.Forms.Label();
            this.Label51 = new System.Windows.Forms.Label();
            this.Label52 = new System.Windows.Forms.Label();
            this.Label53 = new System.Windows.Forms.Label();
            this.Label54 = new System.Windows.Forms.Label();
            this.Label55 = new System.Windows.Forms.Label();
            this.Label56 = new System.Windows.Forms.Label();
            this.txtBookPassword1 = new System.Windows.Forms.TextBox();
            this.txtBookPassword2 = new System.Windows.Forms.TextBox();
            this.txtBookPassword3 = new System.Windows.Forms.TextBox();
            this.txtBookPassword4 = new System.Windows.Forms.TextBox();
            this.txtBookPassword5 = new System.Windows.Forms.TextBox();
            this.txtSheetPassword1 = new System.Windows.Forms.TextBox();
            this.txtSheetPassword2 = new System.Windows.Forms.TextBox();
            this.txtSheetPassword3 = new System.Windows.Forms.TextBox();
            this.txtSheetPassword4 = new System.Windows.Forms.TextBox();
            this.txtSheetPassword5 = new System.Windows.Forms.TextBox();
            this.Label41 = new System.Windows.Forms.Label();
            this.Label50 = new System.Windows.Forms.Label();
            this.Label40 = new System.Windows.Forms.Label();
            this.Label43 = new System.Windows.Forms.Label();
            this.cmbReferToExternal = new System.Windows.Forms.ComboBox();
            this.Label49 = new System.Windows.Forms.Label();
            this.Label42 = new System.Windows.Forms.Label();
            this.cmbReferToRemote = new System.Windows.Forms.ComboBox();
            this.chkUpdateLinks = new System.Windows.Forms.CheckBox();
            this.TableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.Cancel_Button = new System.Windows.Forms.Button();
            this.cmdOk = new System.Windows.Forms.Button();
            this.cmdApply = new System.Windows.Forms.Button();
            this.ContextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.menuAdd = new System.Windows.Forms.ToolStripMenuItem();
            this.menuDelete = new System.Windows.Forms.ToolStripMenuItem();
            this.menuCopy = new System.Windows.Forms.ToolStripMenuItem();
            this.menuRename = new System.Windows.Forms.ToolStripMenuItem();
            this.ToolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
            this.menuExport = new System.Windows.Forms.ToolStripMenuItem();
            this.MenuImport = new System.Windows.Forms.ToolStripMenuItem();
            this.TableLayoutPanel3.SuspendLayout();
            this.TabControl1.SuspendLayout();
            this.TabPage1.SuspendLayout();
            this.Panel1.SuspendLayout();
            this.flowLayoutPanel1.SuspendLayout();
            this.TabPage3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numSaveResultCnt)).BeginInit();
            this.TabPage2.SuspendLayout();
            this.tableLayoutPanel4.SuspendLayout();
            this.TabPage5.SuspendLayout();
            this.Panel2.SuspendLayout();
            this.TableLayoutPanel2.SuspendLayout();
            this.TableLayoutPanel1.SuspendLayout();
            this.ContextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // listBox1
            // 
            resources.ApplyResources(this.listBox1, "listBox1");
            this.listBox1.FormattingEnabled = true;
            this.listBox1.Name = "listBox1";
            this.listBox1.ContextMenuStrip = this.ContextMenuStrip1;
            // 
            // TableLayoutPanel3
            // 
            resources.ApplyResources(this.TableLayoutPanel3, "TableLayoutPanel3");
            this.TableLayoutPanel3.Controls.Add(this.btnCopy, 2, 0);
            this.TableLayoutPanel3.Controls.Add(this.btnAdd, 0, 0);
            this.TableLayoutPanel3.Controls.Add(this.btnExport, 0, 1);
            this.TableLayoutPanel3.Controls.Add(this.btnRename, 3, 0);
            this.TableLayoutPanel3.Controls.Add(this.btnDelete, 1, 0);
            this.TableLayoutPanel3.Controls.Add(this.btnImport, 2, 1);
            this.TableLayoutPanel3.Name = "TableLayoutPanel3";
            // 
            // btnCopy
            // 
            resources.ApplyResources(this.btnCopy, "btnCopy");
            this.btnCopy.Image = global::ExcelDiff.Properties.Resources.page_copy;
            this.btnCopy.Name = "btnCopy";
            this.btnCopy.UseVisualStyleBackColor = true;
            this.btnCopy.Click += new System.EventHandler(this.btnCopy_Click);
            // 
            // btnAdd
            // 
            resources.ApplyResources(this.btnAdd, "btnAdd");
            this.btnAdd.Image = global::ExcelDiff.Properties.Resources.add;
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.UseVisualStyleBackColor = true;
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // btnExport
            // 
            this.TableLayoutPanel3.SetColumnSpan(this.btnExport, 2);
            resources.ApplyResources(this.btnExport, "btnExport");
            this.btnExport.Image = global::ExcelDiff.Properties.Resources.export;
            this.btnExport.Name = "btnExport";
            this.btnExport.UseVisualStyleBackColor = true;
            this.btnExport.Click += new System.EventHandler(this.btnExport_Click);
            // 
            // btnRename
            // 
            resources.ApplyResources(this.btnRename, "btnRename");
            this.btnRename.Image = global::ExcelDiff.Properties.Resources.textfield_rename;
            this.btnRename.Name = "btnRename";
            this.btnRename.UseVisualStyleBackColor = true;
            this.btnRename.Click += new System.EventHandler(this.btnRename_Click);
            // 
            // btnDelete
            // 
            resources.ApplyResources(this.btnDelete, "btnDelete");
            this.btnDelete.Image = global::ExcelDiff.Properties.Resources.delete;
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.UseVisualStyleBackColor = true;
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnImport
            // 
            this.TableLayoutPanel3.SetColumnSpan(this.btnImport, 2);
            resources.ApplyResources(this.btnImport, "btnImport");
            this.btnImport.Image = global::ExcelDiff.Properties.Resources.import;
            this.btnImport.Name = "btnImport";
            this.btnImport.UseVisualStyleBackColor = true;
            this.btnImport.Click += new System.EventHandler(this.btnImport_Click);
            // 
            // TabControl1
            // 
            resources.ApplyResources(this.TabControl1, "TabControl1");
            this.TabControl1.Controls.Add(this.TabPage1);
            this.TabControl1.Controls.Add(this.TabPage3);
            this.TabControl1.Controls.Add(this.TabPage2);
            this.TabControl1.Controls.Add(this.TabPage5);
            this.TabControl1.Name = "TabControl1";
            this.TabControl1.SelectedIndex = 0;
            // 
            // TabPage1
            // 
            this.TabPage1.Controls.Add(this.Panel1);
            resources.ApplyResources(this.TabPage1, "TabPage1");
            this.TabPage1.Name = "TabPage1";
            this.TabPage1.UseVisualStyleBackColor = true;
            // 
            // Panel1
            // 
            resources.ApplyResources(this.Panel1, "Panel1");
            this.Panel1.Controls.Add(this.flowLayoutPanel1);
            this.Panel1.Controls.Add(this.chkExpandMergedCell);
            this.Panel1.Controls.Add(this.chkSkipHideSheet);
            this.Panel1.Controls.Add(this.chkIgnoreLfTop);
            this.Panel1.Controls.Add(this.chkIgnoreLfTail);
            this.Panel1.Controls.Add(this.Label13);
            this.Panel1.Controls.Add(this.chkIgnoreUserString);
            this.Panel1.Controls.Add(this.label1);
            this.Panel1.Controls.Add(this.Label29);
            this.Panel1.Controls.Add(this.txtIgnoreUserString);
            this.Panel1.Controls.Add(this.chkIgnoreTypeOfLf);
            this.Panel1.Controls.Add(this.chkIgnoreSpaceHome);
            this.Panel1.Controls.Add(this.cmbBlankTitleCell);
            this.Panel1.Controls.Add(this.cmbSheetDetect);
            this.Panel1.Controls.Add(this.chkIgnoreSpaceEnd);
            this.Panel1.Controls.Add(this.chkIgnoreUpLow);
            this.Panel1.Controls.Add(this.chkCellProperty);
            this.Panel1.Controls.Add(this.Label10);
            this.Panel1.Controls.Add(this.chkIgnoreHanZen);
            this.Panel1.Controls.Add(this.lblSeparate4);
            this.Panel1.Controls.Add(this.Label23);
            this.Panel1.Controls.Add(this.chkIgnoreAddMoveRow);
            this.Panel1.Controls.Add(this.lblSeparate3);
            this.Panel1.Controls.Add(this.chkIgnoreAddMoveColumn);
            this.Panel1.Controls.Add(this.Label21);
            this.Panel1.Controls.Add(this.lblSeparate2);
            this.Panel1.Controls.Add(this.lblSeparate1);
            this.Panel1.Name = "Panel1";
            // 
            // flowLayoutPanel1
            // 
            this.flowLayoutPanel1.Controls.Add(this.chkFont);
            this.flowLayoutPanel1.Controls.Add(this.chkFontColor);
            this.flowLayoutPanel1.Controls.Add(this.chkFontSize);
            this.flowLayoutPanel1.Controls.Add(this.chkTorikeshi);
            this.flowLayoutPanel1.Controls.Add(this.chkFormula);
            this.flowLayoutPanel1.Controls.Add(this.chkCellColor);
            this.flowLayoutPanel1.Controls.Add(this.chkMerged);
            this.flowLayoutPanel1.Controls.Add(this.chkComment);
            this.flowLayoutPanel1.Controls.Add(this.chkHyperlink);
            this.flowLayoutPanel1.Controls.Add(this.chkNumber);
            resources.ApplyResources(this.flowLayoutPanel1, "flowLayoutPanel1");
            this.flowLayoutPanel1.Name = "flowLayoutPanel1";
            // 
            // chkFont
            // 
            resources.ApplyResources(this.chkFont, "chkFont");
            this.chkFont.Name = "chkFont";
            this.chkFont.UseVisualStyleBackColor = true;
            // 
            // chkFontColor
            // 
            resources.ApplyResources(this.chkFontColor, "chkFontColor");
            this.chkFontColor.Name = "chkFontColor";
            this.chkFontColor.UseVisualStyleBackColor = true;
            // 
            // chkFontSize
            // 
            resources.ApplyResources(this.chkFontSize, "chkFontSize");
            this.chkFontSize.Name = "chkFontSize";
            this.chkFontSize.UseVisualStyleBackColor = true;
            // 
            // chkTorikeshi
            // 
            resources.ApplyResources(this.chkTorikeshi, "chkTorikeshi");
            this.chkTorikeshi.Name = "chkTorikeshi";
            this.chkTorikeshi.UseVisualStyleBackColor = true;
            // 
            // chkFormula
            // 
            resources.ApplyResources(this.chkFormula, "chkFormula");
            this.chkFormula.Name = "chkFormula";
            this.chkFormula.UseVisualStyleBackColor = true;
            // 
            // chkCellColor
            // 
            resources.ApplyResources(this.chkCellColor, "chkCellColor");
            this.chkCellColor.Name = "chkCellColor";
            this.chkCellColor.UseVisualStyleBackColor = true;
            // 
            // chkMerged
            // 
            resources.ApplyResources(this.chkMerged, "chkMerged");
            this.chkMerged.Name = "chkMerged";
            this.chkMerged.UseVisualStyleBackColor = true;
            // 
            // chkComment
            // 
            resources.ApplyResources(this.chkComment, "chkComment");
            this.chkComment.Name = "chkComment";
            this.chkComment.UseVisualStyleBackColor = true;
            // 
            // chkHyperlink
            // 
            resources.ApplyResources(this.chkHyperlink, "chkHyperlink");
            this.chkHyperlink.Name = "chkHyperlink";
            this.chkHyperlink.UseVisualStyleBackColor = true;
            // 
            // chkNumber
            // 
            resources.ApplyResources(this.chkNumber, "chkNumber");
            this.chkNumber.Name = "chkNumber";
            this.chkNumber.UseVisualStyleBackColor = true;
            // 
            // chkExpandMergedCell
            // 
            resources.ApplyResources(this.chkExpandMergedCell, "chkExpandMergedCell");
            this.chkExpandMergedCell.Name = "chkExpandMergedCell";
            this.chkExpandMergedCell.UseVisualStyleBackColor = true;
            // 
            // chkSkipHideSheet
            // 
            resources.ApplyResources(this.chkSkipHideSheet, "chkSkipHideSheet");
            this.chkSkipHideSheet.Name = "chkSkipHideSheet";
            this.chkSkipHideSheet.UseVisualStyleBackColor = true;
            // 
            // chkIgnoreLfTop
            // 
            resources.ApplyResources(this.chkIgnoreLfTop, "chkIgnoreLfTop");
            this.chkIgnoreLfTop.Name = "chkIgnoreLfTop";
            this.chkIgnoreLfTop.UseVisualStyleBackColor = true;
            // 
            // chkIgnoreLfTail
            // 
            resources.ApplyResources(this.chkIgnoreLfTail, "chkIgnoreLfTail");
            this.chkIgnoreLfTail.Name = "chkIgnoreLfTail";
            this.chkIgnoreLfTail.UseVisualStyleBackColor = true;
            // 
            // Label13
            // 
            resources.ApplyResources(this.Label13, "Label13");
            this.Label13.ForeColor = System.Drawing.SystemColors.MenuHighlight;
            this.Label13.Name = "Label13";
            // 
            // chkIgnoreUserString
            // 
            resources.ApplyResources(this.chkIgnoreUserString, "chkIgnoreUserString");
            this.chkIgnoreUserString.Name = "chkIgnoreUserString";
            this.chkIgnoreUserString.UseVisualStyleBackColor = true;
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // Label29
            // 
            resources.ApplyResources(this.Label29, "Label29");
            this.Label29.Name = "Label29";
            // 
            // txtIgnoreUserString
            // 
            resources.ApplyResources(this.txtIgnoreUserString, "txtIgnoreUserString");
            this.txtIgnoreUserString.Name = "txtIgnoreUserString";
            // 
            // chkIgnoreTypeOfLf
            // 
            resources.ApplyResources(this.chkIgnoreTypeOfLf, "chkIgnoreTypeOfLf");
            this.chkIgnoreTypeOfLf.Name = "chkIgnoreTypeOfLf";
            this.chkIgnoreTypeOfLf.UseVisualStyleBackColor = true;
            // 
            // chkIgnoreSpaceHome
            // 
            resources.ApplyResources(this.chkIgnoreSpaceHome, "chkIgnoreSpaceHome");
            this.chkIgnoreSpaceHome.Name = "chkIgnoreSpaceHome";
            this.chkIgnoreSpaceHome.UseVisualStyleBackColor = true;
            // 
            // cmbBlankTitleCell
            // 
            this.cmbBlankTitleCell.AutoCompleteCustomSource.AddRange(new string[] {
            resources.GetString("cmbBlankTitleCell.AutoCompleteCustomSource"),
            resources.GetString("cmbBlankTitleCell.AutoCompleteCustomSource1")});
            this.cmbBlankTitleCell.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbBlankTitleCell.FormattingEnabled = true;
            this.cmbBlankTitleCell.Items.AddRange(new object[] {
            resources.GetString("cmbBlankTitleCell.Items"),
            resources.GetString("cmbBlankTitleCell.Items1")});
            resources.ApplyResources(this.cmbBlankTitleCell, "cmbBlankTitleCell");
            this.cmbBlankTitleCell.Name = "cmbBlankTitleCell";
            // 
            // cmbSheetDetect
            // 
            this.cmbSheetDetect.AutoCompleteCustomSource.AddRange(new string[] {
            resources.GetString("cmbSheetDetect.AutoCompleteCustomSource"),
            resources.GetString("cmbSheetDetect.AutoCompleteCustomSource1")});
            this.cmbSheetDetect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbSheetDetect.FormattingEnabled = true;
            this.cmbSheetDetect.Items.AddRange(new object[] {
            resources.GetString("cmbSheetDetect.Items"),
            resources.GetString("cmbSheetDetect.Items1")});
            resources.ApplyResources(this.cmbSheetDetect, "cmbSheetDetect");
            this.cmbSheetDetect.Name = "cmbSheetDetect";
            // 
            // chkIgnoreSpaceEnd
            // 
            resources.ApplyResources(this.chkIgnoreSpaceEnd, "chkIgnoreSpaceEnd");
            this.chkIgnoreSpaceEnd.Name = "chkIgnoreSpaceEnd";
            this.chkIgnoreSpaceEnd.UseVisualStyleBackColor = true;
            // 
            // chkIgnoreUpLow
            // 
            resources.ApplyResources(this.chkIgnoreUpLow, "chkIgnoreUpLow");
            this.chkIgnoreUpLow.Name = "chkIgnoreUpLow";
            this.chkIgnoreUpLow.UseVisualStyleBackColor = true;
            // 
            // chkCellProperty
            // 
            resources.ApplyResources(this.chkCellProperty, "chkCellProperty");
            this.chkCellProperty.Name = "chkCellProperty";
            this.chkCellProperty.UseVisualStyleBackColor = true;
            // 
            // Label10
            // 
            resources.ApplyResources(this.Label10, "Label10");
            this.Label10.ForeColor = System.Drawing.SystemColors.MenuHighlight;
            this.Label10.Name = "Label10";
            // 
            // chkIgnoreHanZen
            // 
            resources.ApplyResources(this.chkIgnoreHanZen, "chkIgnoreHanZen");
            this.chkIgnoreHanZen.Name = "chkIgnoreHanZen";
            this.chkIgnoreHanZen.UseVisualStyleBackColor = true;
            // 
            // lblSeparate4
            // 
            this.lblSeparate4.BackColor = System.Drawing.SystemColors.ControlText;
            this.lblSeparate4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.lblSeparate4, "lblSeparate4");
            this.lblSeparate4.Name = "lblSeparate4";
            // 
            // Label23
            // 
            resources.ApplyResources(this.Label23, "Label23");
            this.Label23.ForeColor = System.Drawing.SystemColors.MenuHighlight;
            this.Label23.Name = "Label23";
            // 
            // chkIgnoreAddMoveRow
            // 
            resources.ApplyResources(this.chkIgnoreAddMoveRow, "chkIgnoreAddMoveRow");
            this.chkIgnoreAddMoveRow.Name = "chkIgnoreAddMoveRow";
            this.chkIgnoreAddMoveRow.UseVisualStyleBackColor = true;
            // 
            // lblSeparate3
            // 
            this.lblSeparate3.BackColor = System.Drawing.SystemColors.ControlText;
            this.lblSeparate3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.lblSeparate3, "lblSeparate3");
            this.lblSeparate3.Name = "lblSeparate3";
            // 
            // chkIgnoreAddMoveColumn
            // 
            resources.ApplyResources(this.chkIgnoreAddMoveColumn, "chkIgnoreAddMoveColumn");
            this.chkIgnoreAddMoveColumn.Name = "chkIgnoreAddMoveColumn";
            this.chkIgnoreAddMoveColumn.UseVisualStyleBackColor = true;
            // 
            // Label21
            // 
            resources.ApplyResources(this.Label21, "Label21");
            this.Label21.ForeColor = System.Drawing.SystemColors.MenuHighlight;
            this.Label21.Name = "Label21";
            // 
            // lblSeparate2
            // 
            this.lblSeparate2.BackColor = System.Drawing.SystemColors.ControlText;
            this.lblSeparate2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.lblSeparate2, "lblSeparate2");
            this.lblSeparate2.Name = "lblSeparate2";
            // 
            // lblSeparate1
            // 
            this.lblSeparate1.BackColor = System.Drawing.SystemColors.ControlText;
            this.lblSeparate1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.lblSeparate1, "lblSeparate1");
            this.lblSeparate1.Name = "lblSeparate1";
            // 
            // TabPage3
            // 
            resources.ApplyResources(this.TabPage3, "TabPage3");
            this.TabPage3.Controls.Add(this.chkReflectHeight);
            this.TabPage3.Controls.Add(this.cmbResultFileName);
            this.TabPage3.Controls.Add(this.cmbResultFormat);
            this.TabPage3.Controls.Add(this.Label25);
            this.TabPage3.Controls.Add(this.Label26);
            this.TabPage3.Controls.Add(this.Label22);
            this.TabPage3.Controls.Add(this.Label24);
            this.TabPage3.Controls.Add(this.cmbFormatCells);
            this.TabPage3.Controls.Add(this.Label12);
            this.TabPage3.Controls.Add(this.Label11);
            this.TabPage3.Controls.Add(this.Label45);
            this.TabPage3.Controls.Add(this.Label27);
            this.TabPage3.Controls.Add(this.cmbResultSheetLang);
            this.TabPage3.Controls.Add(this.Label9);
            this.TabPage3.Controls.Add(this.cmbSameSheet);
            this.TabPage3.Controls.Add(this.CmdResultFolderSelect);
            this.TabPage3.Controls.Add(this.numSaveResultCnt);
            this.TabPage3.Controls.Add(this.txtResultFolder);
            this.TabPage3.Controls.Add(this.chkResultFileOpen);
            this.TabPage3.Controls.Add(this.Label7);
            this.TabPage3.Controls.Add(this.Label44);
            this.TabPage3.Controls.Add(this.Label8);
            this.TabPage3.Controls.Add(this.chkReflectWidth);
            this.TabPage3.Controls.Add(this.chkHideCellVisible);
            this.TabPage3.Name = "TabPage3";
            this.TabPage3.UseVisualStyleBackColor = true;
            // 
            // chkReflectHeight
            // 
            resources.ApplyResources(this.chkReflectHeight, "chkReflectHeight");
            this.chkReflectHeight.Name = "chkReflectHeight";
            this.chkReflectHeight.UseVisualStyleBackColor = true;
            // 
            // cmbResultFileName
            // 
            this.cmbResultFileName.AutoCompleteCustomSource.AddRange(new string[] {
            resources.GetString("cmbResultFileName.AutoCompleteCustomSource"),
            resources.GetString("cmbResultFileName.AutoCompleteCustomSource1")});
            this.cmbResultFileName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbResultFileName.FormattingEnabled = true;
            this.cmbResultFileName.Items.AddRange(new object[] {
            resources.GetString("cmbResultFileName.Items"),
            resources.GetString("cmbResultFileName.Items1"),
            resources.GetString("cmbResultFileName.Items2"),
            resources.GetString("cmbResultFileName.Items3")});
            resources.ApplyResources(this.cmbResultFileName, "cmbResultFileName");
            this.cmbResultFileName.Name = "cmbResultFileName";
            // 
            // cmbResultFormat
            // 
            this.cmbResultFormat.AutoCompleteCustomSource.AddRange(new string[] {
            resources.GetString("cmbResultFormat.AutoCompleteCustomSource"),
            resources.GetString("cmbResultFormat.AutoCompleteCustomSource1")});
            this.cmbResultFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbResultFormat.FormattingEnabled = true;
            this.cmbResultFormat.Items.AddRange(new object[] {
            resources.GetString("cmbResultFormat.Items"),
            resources.GetString("cmbResultFormat.Items1"),
            resources.GetString("cmbResultFormat.Items2")});
            resources.ApplyResources(this.cmbResultFormat, "cmbResultFormat");
            this.cmbResultFormat.Name = "cmbResultFormat";
            // 
            // Label25
            // 
            resources.ApplyResources(this.Label25, "Label25");
            this.Label25.ForeColor = System.Drawing.SystemColors.MenuHighlight;
            this.Label25.Name = "Label25";
            // 
            // Label26
            // 
            this.Label26.BackColor = System.Drawing.SystemColors.ControlText;
            this.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.Label26, "Label26");
            this.Label26.Name = "Label26";
            // 
            // Label22
            // 
            resources.ApplyResources(this.Label22, "Label22");
            this.Label22.ForeColor = System.Drawing.SystemColors.MenuHighlight;
            this.Label22.Name = "Label22";
            // 
            // Label24
            // 
            this.Label24.BackColor = System.Drawing.SystemColors.ControlText;
            this.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.Label24, "Label24");
            this.Label24.Name = "Label24";
            // 
            // cmbFormatCells
            // 
            this.cmbFormatCells.AutoCompleteCustomSource.AddRange(new string[] {
            resources.GetString("cmbFormatCells.AutoCompleteCustomSource"),
            resources.GetString("cmbFormatCells.AutoCompleteCustomSource1")});
            this.cmbFormatCells.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbFormatCells.FormattingEnabled = true;
            this.cmbFormatCells.Items.AddRange(new object[] {
            resources.GetString("cmbFormatCells.Items"),
            resources.GetString("cmbFormatCells.Items1"),
            resources.GetString("cmbFormatCells.Items2")});
            resources.ApplyResources(this.cmbFormatCells, "cmbFormatCells");
            this.cmbFormatCells.Name = "cmbFormatCells";
            // 
            // Label12
            // 
            resources.ApplyResources(this.Label12, "Label12");
            this.Label12.Name = "Label12";
            // 
            // Label11
            // 
            resources.ApplyResources(this.Label11, "Label11");
            this.Label11.Name = "Label11";
            // 
            // Label45
            // 
            resources.ApplyResources(this.Label45, "Label45");
            this.Label45.Name = "Label45";
            // 
            // Label27
            // 
            resources.ApplyResources(this.Label27, "Label27");
            this.Label27.Name = "Label27";
            // 
            // cmbResultSheetLang
            // 
            this.cmbResultSheetLang.AutoCompleteCustomSource.AddRange(new string[] {
            resources.GetString("cmbResultSheetLang.AutoCompleteCustomSource"),
            resources.GetString("cmbResultSheetLang.AutoCompleteCustomSource1")});
            this.cmbResultSheetLang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbResultSheetLang.FormattingEnabled = true;
            this.cmbResultSheetLang.Items.AddRange(new object[] {
            resources.GetString("cmbResultSheetLang.Items"),
            resources.GetString("cmbResultSheetLang.Items1"),
            resources.GetString("cmbResultSheetLang.Items2")});
            resources.ApplyResources(this.cmbResultSheetLang, "cmbResultSheetLang");
            this.cmbResultSheetLang.Name = "cmbResultSheetLang";
            // 
            // Label9
            // 
            resources.ApplyResources(this.Label9, "Label9");
            this.Label9.Name = "Label9";
            // 
            // cmbSameSheet
            // 
            this.cmbSameSheet.AutoCompleteCustomSource.AddRange(new string[] {
            resources.GetString("cmbSameSheet.AutoCompleteCustomSource"),
            resources.GetString("cmbSameSheet.AutoCompleteCustomSource1")});
            this.cmbSameSheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbSameSheet.FormattingEnabled = true;
            this.cmbSameSheet.Items.AddRange(new object[] {
            resources.GetString("cmbSameSheet.Items"),
            resources.GetString("cmbSameSheet.Items1"),
            resources.GetString("cmbSameSheet.Items2")});
            resources.ApplyResources(this.cmbSameSheet, "cmbSameSheet");
            this.cmbSameSheet.Name = "cmbSameSheet";
            // 
            // CmdResultFolderSelect
            // 
            resources.ApplyResources(this.CmdResultFolderSelect, "CmdResultFolderSelect");
            this.CmdResultFolderSelect.Name = "CmdResultFolderSelect";
            this.CmdResultFolderSelect.UseVisualStyleBackColor = true;
            // 
            // numSaveResultCnt
            // 
            resources.ApplyResources(this.numSaveResultCnt, "numSaveResultCnt");
            this.numSaveResultCnt.Maximum = new decimal(new int[] {
            10000,
            0,
            0,
            0});
            this.numSaveResultCnt.Name = "numSaveResultCnt";
            this.numSaveResultCnt.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // txtResultFolder
            // 
            resources.ApplyResources(this.txtResultFolder, "txtResultFolder");
            this.txtResultFolder.Name = "txtResultFolder";
            // 
            // chkResultFileOpen
            // 
            resources.ApplyResources(this.chkResultFileOpen, "chkResultFileOpen");
            this.chkResultFileOpen.Name = "chkResultFileOpen";
            this.chkResultFileOpen.UseVisualStyleBackColor = true;
            // 
            // Label7
            // 
            resources.ApplyResources(this.Label7, "Label7");
            this.Label7.Name = "Label7";
            // 
            // Label44
            // 
            resources.ApplyResources(this.Label44, "Label44");
            this.Label44.Name = "Label44";
            // 
            // Label8
            // 
            resources.ApplyResources(this.Label8, "Label8");
            this.Label8.Name = "Label8";
            // 
            // chkReflectWidth
            // 
            resources.ApplyResources(this.chkReflectWidth, "chkReflectWidth");
            this.chkReflectWidth.Name = "chkReflectWidth";
            this.chkReflectWidth.UseVisualStyleBackColor = true;
            // 
            // chkHideCellVisible
            // 
            resources.ApplyResources(this.chkHideCellVisible, "chkHideCellVisible");
            this.chkHideCellVisible.Name = "chkHideCellVisible";
            this.chkHideCellVisible.UseVisualStyleBackColor = true;
            // 
            // TabPage2
            // 
            this.TabPage2.Controls.Add(this.CmdColorInit);
            this.TabPage2.Controls.Add(this.tableLayoutPanel4);
            resources.ApplyResources(this.TabPage2, "TabPage2");
            this.TabPage2.Name = "TabPage2";
            this.TabPage2.UseVisualStyleBackColor = true;
            // 
            // CmdColorInit
            // 
            resources.ApplyResources(this.CmdColorInit, "CmdColorInit");
            this.CmdColorInit.Name = "CmdColorInit";
            this.CmdColorInit.UseVisualStyleBackColor = true;
            this.CmdColorInit.Click += new System.EventHandler(this.CmdColorInit_Click);
            // 
            // tableLayoutPanel4
            // 
            resources.ApplyResources(this.tableLayoutPanel4, "tableLayoutPanel4");
            this.tableLayoutPanel4.Controls.Add(this.txtChanged1, 1, 1);
            this.tableLayoutPanel4.Controls.Add(this.txtChanged2, 1, 2);
            this.tableLayoutPanel4.Controls.Add(this.txtChanged3, 1, 3);
            this.tableLayoutPanel4.Controls.Add(this.txtAdded1, 1, 4);
            this.tableLayoutPanel4.Controls.Add(this.txtAdded2, 1, 5);
            this.tableLayoutPanel4.Controls.Add(this.txtAdded3, 1, 6);
            this.tableLayoutPanel4.Controls.Add(this.txtNoExist, 1, 7);
            this.tableLayoutPanel4.Controls.Add(this.label14, 0, 1);
            this.tableLayoutPanel4.Controls.Add(this.label15, 0, 2);
            this.tableLayoutPanel4.Controls.Add(this.label16, 0, 3);
            this.tableLayoutPanel4.Controls.Add(this.label17, 0, 4);
            this.tableLayoutPanel4.Controls.Add(this.label18, 0, 5);
            this.tableLayoutPanel4.Controls.Add(this.label19, 0, 6);
            this.tableLayoutPanel4.Controls.Add(this.label20, 0, 7);
            this.tableLayoutPanel4.Controls.Add(this.btnCellChanged1, 2, 1);
            this.tableLayoutPanel4.Controls.Add(this.btnFontChanged1, 3, 1);
            this.tableLayoutPanel4.Controls.Add(this.label48, 2, 0);
            this.tableLayoutPanel4.Controls.Add(this.label57, 3, 0);
            this.tableLayoutPanel4.Controls.Add(this.btnCellChanged2, 2, 2);
            this.tableLayoutPanel4.Controls.Add(this.btnCellChanged3, 2, 3);
            this.tableLayoutPanel4.Controls.Add(this.btnCellAdded2, 2, 5);
            this.tableLayoutPanel4.Controls.Add(this.btnCellAdded1, 2, 4);
            this.tableLayoutPanel4.Controls.Add(this.btnCellAdded3, 2, 6);
            this.tableLayoutPanel4.Controls.Add(this.btnCellNoExist, 2, 7);
            this.tableLayoutPanel4.Controls.Add(this.btnFontChanged2, 3, 2);
            this.tableLayoutPanel4.Controls.Add(this.btnFontChanged3, 3, 3);
            this.tableLayoutPanel4.Controls.Add(this.btnFontAdded1, 3, 4);
            this.tableLayoutPanel4.Controls.Add(this.btnFontAdded2, 3, 5);
            this.tableLayoutPanel4.Controls.Add(this.btnFontAdded3, 3, 6);
            this.tableLayoutPanel4.Controls.Add(this.btnFontNoExist, 3, 7);
            this.tableLayoutPanel4.Name = "tableLayoutPanel4";
            // 
            // txtChanged1
            // 
            resources.ApplyResources(this.txtChanged1, "txtChanged1");
            this.txtChanged1.Name = "txtChanged1";
            this.txtChanged1.ReadOnly = true;
            this.txtChanged1.TabStop = false;
            // 
            // txtChanged2
            // 
            resources.ApplyResources(this.txtChanged2, "txtChanged2");
            this.txtChanged2.Name = "txtChanged2";
            this.txtChanged2.ReadOnly = true;
            this.txtChanged2.TabStop = false;
            // 
            // txtChanged3
            // 
            resources.ApplyResources(this.txtChanged3, "txtChanged3");
            this.txtChanged3.Name = "txtChanged3";
            this.txtChanged3.ReadOnly = true;
            this.txtChanged3.TabStop = false;
            // 
            // txtAdded1
            // 
            resources.ApplyResources(this.txtAdded1, "txtAdded1");
            this.txtAdded1.Name = "txtAdded1";
            this.txtAdded1.ReadOnly = true;
            this.txtAdded1.TabStop = false;
            // 
            // txtAdded2
            // 
            resources.ApplyResources(this.txtAdded2, "txtAdded2");
            this.txtAdded2.Name = "txtAdded2";
            this.txtAdded2.ReadOnly = true;
            this.txtAdded2.TabStop = false;
            // 
            // txtAdded3
            // 
            resources.ApplyResources(this.txtAdded3, "txtAdded3");
            this.txtAdded3.Name = "txtAdded3";
            this.txtAdded3.ReadOnly = true;
            this.txtAdded3.TabStop = false;
            // 
            // txtNoExist
            // 
            resources.ApplyResources(this.txtNoExist, "txtNoExist");
            this.txtNoExist.Name = "txtNoExist";
            this.txtNoExist.ReadOnly = true;
            this.txtNoExist.TabStop = false;
            // 
            // label14
            // 
            resources.ApplyResources(this.label14, "label14");
            this.label14.Name = "label14";
            // 
            // label15
            // 
            resources.ApplyResources(this.label15, "label15");
            this.label15.Name = "label15";
            // 
            // label16
            // 
            resources.ApplyResources(this.label16, "label16");
            this.label16.Name = "label16";
            // 
            // label17
            // 
            resources.ApplyResources(this.label17, "label17");
            this.label17.Name = "label17";
            // 
            // label18
            // 
            resources.ApplyResources(this.label18, "label18");
            this.label18.Name = "label18";
            // 
            // label19
            // 
            resources.ApplyResources(this.label19, "label19");
            this.label19.Name = "label19";
            // 
            // label20
            // 
            resources.ApplyResources(this.label20, "label20");
            this.label20.Name = "label20";
            // 
            // btnCellChanged1
            // 
            resources.ApplyResources(this.btnCellChanged1, "btnCellChanged1");
            this.btnCellChanged1.Name = "btnCellChanged1";
            this.btnCellChanged1.UseVisualStyleBackColor = true;
            this.btnCellChanged1.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnFontChanged1
            // 
            resources.ApplyResources(this.btnFontChanged1, "btnFontChanged1");
            this.btnFontChanged1.Name = "btnFontChanged1";
            this.btnFontChanged1.UseVisualStyleBackColor = true;
            this.btnFontChanged1.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // label48
            // 
            resources.ApplyResources(this.label48, "label48");
            this.label48.Name = "label48";
            // 
            // label57
            // 
            resources.ApplyResources(this.label57, "label57");
            this.label57.Name = "label57";
            // 
            // btnCellChanged2
            // 
            resources.ApplyResources(this.btnCellChanged2, "btnCellChanged2");
            this.btnCellChanged2.Name = "btnCellChanged2";
            this.btnCellChanged2.UseVisualStyleBackColor = true;
            this.btnCellChanged2.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnCellChanged3
            // 
            resources.ApplyResources(this.btnCellChanged3, "btnCellChanged3");
            this.btnCellChanged3.Name = "btnCellChanged3";
            this.btnCellChanged3.UseVisualStyleBackColor = true;
            this.btnCellChanged3.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnCellAdded2
            // 
            resources.ApplyResources(this.btnCellAdded2, "btnCellAdded2");
            this.btnCellAdded2.Name = "btnCellAdded2";
            this.btnCellAdded2.UseVisualStyleBackColor = true;
            this.btnCellAdded2.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnCellAdded1
            // 
            resources.ApplyResources(this.btnCellAdded1, "btnCellAdded1");
            this.btnCellAdded1.Name = "btnCellAdded1";
            this.btnCellAdded1.UseVisualStyleBackColor = true;
            this.btnCellAdded1.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnCellAdded3
            // 
            resources.ApplyResources(this.btnCellAdded3, "btnCellAdded3");
            this.btnCellAdded3.Name = "btnCellAdded3";
            this.btnCellAdded3.UseVisualStyleBackColor = true;
            this.btnCellAdded3.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnCellNoExist
            // 
            resources.ApplyResources(this.btnCellNoExist, "btnCellNoExist");
            this.btnCellNoExist.Name = "btnCellNoExist";
            this.btnCellNoExist.UseVisualStyleBackColor = true;
            this.btnCellNoExist.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnFontChanged2
            // 
            resources.ApplyResources(this.btnFontChanged2, "btnFontChanged2");
            this.btnFontChanged2.Name = "btnFontChanged2";
            this.btnFontChanged2.UseVisualStyleBackColor = true;
            this.btnFontChanged2.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnFontChanged3
            // 
            resources.ApplyResources(this.btnFontChanged3, "btnFontChanged3");
            this.btnFontChanged3.Name = "btnFontChanged3";
            this.btnFontChanged3.UseVisualStyleBackColor = true;
            this.btnFontChanged3.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnFontAdded1
            // 
            resources.ApplyResources(this.btnFontAdded1, "btnFontAdded1");
            this.btnFontAdded1.Name = "btnFontAdded1";
            this.btnFontAdded1.UseVisualStyleBackColor = true;
            this.btnFontAdded1.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnFontAdded2
            // 
            resources.ApplyResources(this.btnFontAdded2, "btnFontAdded2");
            this.btnFontAdded2.Name = "btnFontAdded2";
            this.btnFontAdded2.UseVisualStyleBackColor = true;
            this.btnFontAdded2.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnFontAdded3
            // 
            resources.ApplyResources(this.btnFontAdded3, "btnFontAdded3");
            this.btnFontAdded3.Name = "btnFontAdded3";
            this.btnFontAdded3.UseVisualStyleBackColor = true;
            this.btnFontAdded3.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // btnFontNoExist
            // 
            resources.ApplyResources(this.btnFontNoExist, "btnFontNoExist");
            this.btnFontNoExist.Name = "btnFontNoExist";
            this.btnFontNoExist.UseVisualStyleBackColor = true;
            this.btnFontNoExist.Click += new System.EventHandler(this.colorButton_Click);
            // 
            // TabPage5
            // 
            this.TabPage5.Controls.Add(this.Panel2);
            resources.ApplyResources(this.TabPage5, "TabPage5");
            this.TabPage5.Name = "TabPage5";
            this.TabPage5.UseVisualStyleBackColor = true;
            // 
            // Panel2
            // 
            resources.ApplyResources(this.Panel2, "Panel2");
            this.Panel2.Controls.Add(this.Label39);
            this.Panel2.Controls.Add(this.TableLayoutPanel2);
            this.Panel2.Controls.Add(this.Label41);
            this.Panel2.Controls.Add(this.Label50);
            this.Panel2.Controls.Add(this.Label40);
            this.Panel2.Controls.Add(this.Label43);
            this.Panel2.Controls.Add(this.cmbReferToExternal);
            this.Panel2.Controls.Add(this.Label49);
            this.Panel2.Controls.Add(this.Label42);
            this.Panel2.Controls.Add(this.cmbReferToRemote);
            this.Panel2.Controls.Add(this.chkUpdateLinks);
            this.Panel2.Name = "Panel2";
            // 
            // Label39
            // 
            resources.ApplyResources(this.Label39, "Label39");
            this.Label39.ForeColor = System.Drawing.SystemColors.MenuHighlight;
            this.Label39.Name = "Label39";
            // 
            // TableLayoutPanel2
            // 
            this.TableLayoutPanel2.BackColor = System.Drawing.Color.LightGray;
            resources.ApplyResources(this.TableLayoutPanel2, "TableLayoutPanel2");
            this.TableLayoutPanel2.Controls.Add(this.Label58, 0, 5);
            this.TableLayoutPanel2.Controls.Add(this.Label51, 1, 0);
            this.TableLayoutPanel2.Controls.Add(this.Label52, 2, 0);
            this.TableLayoutPanel2.Controls.Add(this.Label53, 0, 1);
            this.TableLayoutPanel2.Controls.Add(this.Label54, 0, 2);
            this.TableLayoutPanel2.Controls.Add(this.Label55, 0, 3);
            this.TableLayoutPanel2.Controls.Add(this.Label56, 0, 4);
            this.TableLayoutPanel2.Controls.Add(this.txtBookPassword1, 1, 1);
            this.TableLayoutPanel2.Controls.Add(this.txtBookPassword2, 1, 2);
            this.TableLayoutPanel2.Controls.Add(this.txtBookPassword3, 1, 3);
            this.TableLayoutPanel2.Controls.Add(this.txtBookPassword4, 1, 4);
            this.TableLayoutPanel2.Controls.Add(this.txtBookPassword5, 1, 5);
            this.TableLayoutPanel2.Controls.Add(this.txtSheetPassword1, 2, 1);
            this.TableLayoutPanel2.Controls.Add(this.txtSheetPassword2, 2, 2);
            this.TableLayoutPanel2.Controls.Add(this.txtSheetPassword3, 2, 3);
            this.TableLayoutPanel2.Controls.Add(this.txtSheetPassword4, 2, 4);
            this.TableLayoutPanel2.Controls.Add(this.txtSheetPassword5, 2, 5);
            this.TableLayoutPanel2.Name = "TableLayoutPanel2";
            // 
            // Label58
            // 
            resources.ApplyResources(this.Label58, "Label58");
            this.Label58.Name = "Label58";
            // 
            // Label51
            // 
            resources.ApplyResources(this.Label51, "Label51");
            this.Label51.Name = "Label51";
            // 
            // Label52
            // 
            resources.ApplyResources(this.Label52, "Label52");
            this.Label52.Name = "Label52";
            // 
            // Label53
            // 
            resources.ApplyResources(this.Label53, "Label53");
            this.Label53.Name = "Label53";
            // 
            // Label54
            // 
            resources.ApplyResources(this.Label54, "Label54");
            this.Label54.Name = "Label54";
            // 
            // Label55
            // 
            resources.ApplyResources(this.Label55, "Label55");
            this.Label55.Name = "Label55";
            // 
            // Label56
            // 
            resources.ApplyResources(this.Label56, "Label56");
            this.Label56.Name = "Label56";
            // 
            // txtBookPassword1
            // 
            resources.ApplyResources(this.txtBookPassword1, "txtBookPassword1");
            this.txtBookPassword1.Name = "txtBookPassword1";
            // 
            // txtBookPassword2
            // 
            resources.ApplyResources(this.txtBookPassword2, "txtBookPassword2");
            this.txtBookPassword2.Name = "txtBookPassword2";
            // 
            // txtBookPassword3
            // 
            resources.ApplyResources(this.txtBookPassword3, "txtBookPassword3");
            this.txtBookPassword3.Name = "txtBookPassword3";
            // 
            // txtBookPassword4
            // 
            resources.ApplyResources(this.txtBookPassword4, "txtBookPassword4");
            this.txtBookPassword4.Name = "txtBookPassword4";
            // 
            // txtBookPassword5
            // 
            resources.ApplyResources(this.txtBookPassword5, "txtBookPassword5");
            this.txtBookPassword5.Name = "txtBookPassword5";
            // 
            // txtSheetPassword1
            // 
            resources.ApplyResources(this.txtSheetPassword1, "txtSheetPassword1");
            this.txtSheetPassword1.Name = "txtSheetPassword1";
            // 
            // txtSheetPassword2
            // 
            resources.ApplyResources(this.txtSheetPassword2, "txtSheetPassword2");
            this.txtSheetPassword2.Name = "txtSheetPassword2";
            // 
            // txtSheetPassword3
            // 
            resources.ApplyResources(this.txtSheetPassword3, "txtSheetPassword3");
            this.txtSheetPassword3.Name = "txtSheetPassword3";
            // 
            // txtSheetPassword4
            // 
            resources.ApplyResources(this.txtSheetPassword4, "txtSheetPassword4");
            this.txtSheetPassword4.Name = "txtSheetPassword4";
            // 
            // txtSheetPassword5
            // 
            resources.ApplyResources(this.txtSheetPassword5, "txtSheetPassword5");
            this.txtSheetPassword5.Name = "txtSheetPassword5";
            // 
            // Label41
            // 
            resources.ApplyResources(this.Label41, "Label41");
            this.Label41.Name = "Label41";
            // 
            // Label50
            // 
            resources.ApplyResources(this.Label50, "Label50");
            this.Label50.Name = "Label50";
            // 
            // Label40
            // 
            this.Label40.BackColor = System.Drawing.SystemColors.ControlText;
            this.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.Label40, "Label40");
            this.Label40.Name = "Label40";
            // 
            // Label43
            // 
            resources.ApplyResources(this.Label43, "Label43");
            this.Label43.ForeColor = System.Drawing.SystemColors.MenuHighlight;
            this.Label43.Name = "Label43";
            // 
            // cmbReferToExternal
            // 
            this.cmbReferToExternal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbReferToExternal.FormattingEnabled = true;
            this.cmbReferToExternal.Items.AddRange(new object[] {
            resources.GetString("cmbReferToExternal.Items"),
            resources.GetString("cmbReferToExternal.Items1")});
            resources.ApplyResources(this.cmbReferToExternal, "cmbReferToExternal");
            this.cmbReferToExternal.Name = "cmbReferToExternal";
            // 
            // Label49
            // 
            this.Label49.BackColor = System.Drawing.SystemColors.ControlText;
            this.Label49.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            resources.ApplyResources(this.Label49, "Label49");
            this.Label49.Name = "Label49";
            // 
            // Label42
            // 
            resources.ApplyResources(this.Label42, "Label42");
            this.Label42.Name = "Label42";
            // 
            // cmbReferToRemote
            // 
            this.cmbReferToRemote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbReferToRemote.FormattingEnabled = true;
            this.cmbReferToRemote.Items.AddRange(new object[] {
            resources.GetString("cmbReferToRemote.Items"),
            resources.GetString("cmbReferToRemote.Items1")});
            resources.ApplyResources(this.cmbReferToRemote, "cmbReferToRemote");
            this.cmbReferToRemote.Name = "cmbReferToRemote";
            // 
            // chkUpdateLinks
            // 
            resources.ApplyResources(this.chkUpdateLinks, "chkUpdateLinks");
            this.chkUpdateLinks.Name = "chkUpdateLinks";
            this.chkUpdateLinks.UseVisualStyleBackColor = true;
            // 
            // TableLayoutPanel1
            // 
            resources.ApplyResources(this.TableLayoutPanel1, "TableLayoutPanel1");
            this.TableLayoutPanel1.Controls.Add(this.Cancel_Button, 1, 0);
            this.TableLayoutPanel1.Controls.Add(this.cmdOk, 0, 0);
            this.TableLayoutPanel1.Controls.Add(this.cmdApply, 2, 0);
            this.TableLayoutPanel1.Name = "TableLayoutPanel1";
            // 
            // Cancel_Button
            // 
            this.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.Cancel_Button, "Cancel_Button");
            this.Cancel_Button.Name = "Cancel_Button";
            this.Cancel_Button.Click += new System.EventHandler(this.Cancel_Button_Click);
            // 
            // cmdOk
            // 
            this.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.cmdOk, "cmdOk");
            this.cmdOk.Name = "cmdOk";
            this.cmdOk.Click += new System.EventHandler(this.cmdOk_Click);
            // 
            // cmdApply
            // 
            resources.ApplyResources(this.cmdApply, "cmdApply");
            this.cmdApply.Name = "cmdApply";
            this.cmdApply.Click += new System.EventHandler(this.cmdApply_Click);
            // 
            // ContextMenuStrip1
            // 
            this.ContextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuAdd,
            this.menuDelete,
            this.menuCopy,
            this.menuRename,
            this.ToolStripMenuItem1,
            this.menuExport,
            this.MenuImport});
            this.ContextMenuStrip1.Name = "ContextMenuStrip1";
            resources.ApplyResources(this.ContextMenuStrip1, "ContextMenuStrip1");
            // 
            // menuAdd
            // 
            this.menuAdd.Image = global::ExcelDiff.Properties.Resources.add;
            this.menuAdd.Name = "menuAdd";
            resources.ApplyResources(this.menuAdd, "menuAdd");
            this.menuAdd.Click += new System.EventHandler(this.menuAdd_Click);
            // 
            // menuDelete
            // 
            this.menuDelete.Image = global::ExcelDiff.Properties.Resources.delete;
            this.menuDelete.Name = "menuDelete";
            resources.ApplyResources(this.menuDelete, "menuDelete");
            this.menuDelete.Click += new System.EventHandler(this.menuDelete_Click);
            // 
            // menuCopy
            // 
            this.menuCopy.Image = global::ExcelDiff.Properties.Resources.page_copy;
            this.menuCopy.Name = "menuCopy";
            resources.ApplyResources(this.menuCopy, "menuCopy");
            this.menuCopy.Click += new System.EventHandler(this.menuCopy_Click);
            // 
            // menuRename
            // 
            this.menuRename.Image = global::ExcelDiff.Properties.Resources.textfield_rename;
            this.menuRename.Name = "menuRename";
            resources.ApplyResources(this.menuRename, "menuRename");
            this.menuRename.Click += new System.EventHandler(this.menuRename_Click);
            // 
            // ToolStripMenuItem1
            // 
            this.ToolStripMenuItem1.Name = "ToolStripMenuItem1";
            resources.ApplyResources(this.ToolStripMenuItem1, "ToolStripMenuItem1");
            // 
            // menuExport
            // 
            this.menuExport.Image = global::ExcelDiff.Properties.Resources.export;
            this.menuExport.Name = "menuExport";
            resources.ApplyResources(this.menuExport, "menuExport");
            this.menuExport.Click += new System.EventHandler(this.menuExport_Click);
            // 
            // MenuImport
            // 
            this.MenuImport.Image = global::ExcelDiff.Properties.Resources.import;
            this.MenuImport.Name = "MenuImport";
            resources.ApplyResources(this.MenuImport, "MenuImport");
            this.MenuImport.Click += new System.EventHandler(this.MenuImport_Click);
            // 
            // OptionDialog
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.Cancel_Button;
            this.Controls.Add(this.TableLayoutPanel1);
            this.Controls.Add(this.TabControl1);
            this.Controls.Add(this.TableLayoutPanel3);
            this.Controls.Add(this.listBox1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "OptionDialog";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.OptionDialog_Load);
            this.TableLayoutPanel3.ResumeLayout(false);
            this.TabControl1.ResumeLayout(false);
            this.TabPage1.ResumeLayout(false);
            this.Panel1.ResumeLayout(false);
            this.Panel1.PerformLayout();
            this.flowLayoutPanel1.ResumeLayout(false);
            this.flowLayoutPanel1.PerformLayout();
            this.TabPage3.ResumeLayout(false);
            this.TabPage3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numSaveResultCnt)).EndInit();
            this.TabPage2.ResumeLayout(false);
            this.tableLayoutPanel4.ResumeLayout(false);
            this.tableLayoutPanel4.PerformLayout();
            this.TabPage5.ResumeLayout(false);
            this.Panel2.ResumeLayout(false);
            this.Panel2.PerformLayout();
            this.TableLayoutPanel2.ResumeLayout(false);
            this.TableLayoutPanel2.PerformLayout();
            this.TableLayoutPanel1.ResumeLayout(false);
            this.ContextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.ListBox listBox1;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel3;
        internal System.Windows.Forms.Button btnCopy;
        internal System.Windows.Forms.Button btnAdd;
        internal System.Windows.Forms.Button btnExport;
        internal System.Windows.Forms.Button btnRename;
        internal System.Windows.Forms.Button btnDelete;
        internal System.Windows.Forms.Button btnImport;
        internal System.Windows.Forms.TabControl TabControl1;
        internal System.Windows.Forms.TabPage TabPage1;
        internal System.Windows.Forms.Panel Panel1;
        private System.Windows.Forms.FlowLayoutPanel flowLayoutPanel1;
        internal System.Windows.Forms.CheckBox chkFont;
        internal System.Windows.Forms.CheckBox chkCellColor;
        internal System.Windows.Forms.CheckBox chkFontColor;
        internal System.Windows.Forms.CheckBox chkTorikeshi;
        internal System.Windows.Forms.CheckBox chkFormula;
        internal System.Windows.Forms.CheckBox chkFontSize;
        internal System.Windows.Forms.CheckBox chkHyperlink;
        internal System.Windows.Forms.CheckBox chkNumber;
        internal System.Windows.Forms.CheckBox chkSkipHideSheet;
        internal System.Windows.Forms.CheckBox chkIgnoreLfTop;
        internal System.Windows.Forms.CheckBox chkIgnoreLfTail;
        internal System.Windows.Forms.Label Label13;
        internal System.Windows.Forms.CheckBox chkIgnoreUserString;
        internal System.Windows.Forms.Label Label29;
        internal System.Windows.Forms.TextBox txtIgnoreUserString;
        internal System.Windows.Forms.CheckBox chkIgnoreTypeOfLf;
        internal System.Windows.Forms.CheckBox chkIgnoreSpaceHome;
        internal System.Windows.Forms.ComboBox cmbSheetDetect;
        internal System.Windows.Forms.CheckBox chkIgnoreSpaceEnd;
        internal System.Windows.Forms.CheckBox chkIgnoreUpLow;
        internal System.Windows.Forms.CheckBox chkCellProperty;
        internal System.Windows.Forms.Label Label10;
        internal System.Windows.Forms.CheckBox chkIgnoreHanZen;
        internal System.Windows.Forms.Label lblSeparate4;
        internal System.Windows.Forms.Label Label23;
        internal System.Windows.Forms.CheckBox chkIgnoreAddMoveRow;
        internal System.Windows.Forms.Label lblSeparate3;
        internal System.Windows.Forms.CheckBox chkIgnoreAddMoveColumn;
        internal System.Windows.Forms.Label Label21;
        internal System.Windows.Forms.Label lblSeparate2;
        internal System.Windows.Forms.Label lblSeparate1;
        internal System.Windows.Forms.TabPage TabPage3;
        internal System.Windows.Forms.CheckBox chkReflectHeight;
        internal System.Windows.Forms.ComboBox cmbResultFileName;
        internal System.Windows.Forms.ComboBox cmbResultFormat;
        internal System.Windows.Forms.Label Label25;
        internal System.Windows.Forms.Label Label26;
        internal System.Windows.Forms.Label Label22;
        internal System.Windows.Forms.Label Label24;
        internal System.Windows.Forms.ComboBox cmbFormatCells;
        internal System.Windows.Forms.Label Label12;
        internal System.Windows.Forms.Label Label11;
        internal System.Windows.Forms.Label Label45;
        internal System.Windows.Forms.Label Label27;
        internal System.Windows.Forms.ComboBox cmbResultSheetLang;
        internal System.Windows.Forms.Label Label9;
        internal System.Windows.Forms.ComboBox cmbSameSheet;
        internal System.Windows.Forms.Button CmdResultFolderSelect;
        internal System.Windows.Forms.NumericUpDown numSaveResultCnt;
        internal System.Windows.Forms.TextBox txtResultFolder;
        internal System.Windows.Forms.CheckBox chkResultFileOpen;
        internal System.Windows.Forms.Label Label7;
        internal System.Windows.Forms.Label Label44;
        internal System.Windows.Forms.Label Label8;
        internal System.Windows.Forms.CheckBox chkReflectWidth;
        internal System.Windows.Forms.CheckBox chkHideCellVisible;
        internal System.Windows.Forms.TabPage TabPage2;
        internal System.Windows.Forms.Button CmdColorInit;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel4;
        private System.Windows.Forms.TextBox txtChanged1;
        private System.Windows.Forms.TextBox txtChanged2;
        private System.Windows.Forms.TextBox txtChanged3;
        private System.Windows.Forms.TextBox txtAdded1;
        private System.Windows.Forms.TextBox txtAdded2;
        private System.Windows.Forms.TextBox txtAdded3;
        private System.Windows.Forms.TextBox txtNoExist;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.Label label19;
        private System.Windows.Forms.Label label20;
        private System.Windows.Forms.Button btnCellChanged1;
        private System.Windows.Forms.Button btnFontChanged1;
        private System.Windows.Forms.Label label48;
        private System.Windows.Forms.Label label57;
        private System.Windows.Forms.Button btnCellChanged2;
        private System.Windows.Forms.Button btnCellChanged3;
        private System.Windows.Forms.Button btnCellAdded2;
        private System.Windows.Forms.Button btnCellAdded1;
        private System.Windows.Forms.Button btnCellAdded3;
        private System.Windows.Forms.Button btnCellNoExist;
        private System.Windows.Forms.Button btnFontChanged2;
        private System.Windows.Forms.Button btnFontChanged3;
        private System.Windows.Forms.Button btnFontAdded1;
        private System.Windows.Forms.Button btnFontAdded2;
        private System.Windows.Forms.Button btnFontAdded3;
        private System.Windows.Forms.Button btnFontNoExist;
        internal System.Windows.Forms.TabPage TabPage5;
        internal System.Windows.Forms.Panel Panel2;
        internal System.Windows.Forms.Label Label39;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel2;
        internal System.Windows.Forms.Label Label58;
        internal System.Windows.Forms.Label Label51;
        internal System.Windows.Forms.Label Label52;
        internal System.Windows.Forms.Label Label53;
        internal System.Windows.Forms.Label Label54;
        internal System.Windows.Forms.Label Label55;
        internal System.Windows.Forms.Label Label56;
        internal System.Windows.Forms.TextBox txtBookPassword1;
        internal System.Windows.Forms.TextBox txtBookPassword2;
        internal System.Windows.Forms.TextBox txtBookPassword3;
        internal System.Windows.Forms.TextBox txtBookPassword4;
        internal System.Windows.Forms.TextBox txtBookPassword5;
        internal System.Windows.Forms.TextBox txtSheetPassword1;
        internal System.Windows.Forms.TextBox txtSheetPassword2;
        internal System.Windows.Forms.TextBox txtSheetPassword3;
        internal System.Windows.Forms.TextBox txtSheetPassword4;
        internal System.Windows.Forms.TextBox txtSheetPassword5;
        internal System.Windows.Forms.Label Label41;
        internal System.Windows.Forms.Label Label50;
        internal System.Windows.Forms.Label Label40;
        internal System.Windows.Forms.Label Label43;
        internal System.Windows.Forms.ComboBox cmbReferToExternal;
        internal System.Windows.Forms.Label Label49;
        internal System.Windows.Forms.Label Label42;
        internal System.Windows.Forms.ComboBox cmbReferToRemote;
        internal System.Windows.Forms.CheckBox chkUpdateLinks;
        internal System.Windows.Forms.TableLayoutPanel TableLayoutPanel1;
        internal System.Windows.Forms.Button Cancel_Button;
        internal System.Windows.Forms.Button cmdOk;
        internal System.Windows.Forms.Button cmdApply;
        internal System.Windows.Forms.ContextMenuStrip ContextMenuStrip1;
        internal System.Windows.Forms.ToolStripMenuItem menuAdd;
        internal System.Windows.Forms.ToolStripMenuItem menuDelete;
        internal System.Windows.Forms.ToolStripMenuItem menuCopy;
        internal System.Windows.Forms.ToolStripMenuItem menuRename;
        internal System.Windows.Forms.ToolStripSeparator ToolStripMenuItem1;
        internal System.Windows.Forms.ToolStripMenuItem menuExport;
        internal System.Windows.Forms.ToolStripMenuItem MenuImport;
        internal System.Windows.Forms.CheckBox chkComment;
        internal System.Windows.Forms.CheckBox chkExpandMergedCell;
        internal System.Windows.Forms.CheckBox chkMerged;
        internal System.Windows.Forms.Label label1;
        internal System.Windows.Forms.ComboBox cmbBlankTitleCell;
    }
}
