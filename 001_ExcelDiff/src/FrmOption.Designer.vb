Namespace ExcelDiff
Partial Class FrmOption
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOption))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdApply = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.cmbResultFileName = New System.Windows.Forms.ComboBox
        Me.cmbResultFormat = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.cmbFormatCells = New System.Windows.Forms.ComboBox
        Me.cmbSheetConst = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.cmbResultSheetDispMode = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.cmbResultSheetLang = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbSameSheet = New System.Windows.Forms.ComboBox
        Me.CmdResultFolderSelect = New System.Windows.Forms.Button
        Me.UpdwnSaveResultCnt = New System.Windows.Forms.NumericUpDown
        Me.TxtResultFolder = New System.Windows.Forms.TextBox
        Me.ChkResultFileOpen = New System.Windows.Forms.CheckBox
        Me.ChkScreenDivision = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.chkCellHighWidth = New System.Windows.Forms.CheckBox
        Me.ChkHideCellVisible = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CmdColorInit = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CmdColorStrings = New System.Windows.Forms.Button
        Me.CmdColorCell = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkHyperlink = New System.Windows.Forms.CheckBox
        Me.ChkIgnoreLfTop = New System.Windows.Forms.CheckBox
        Me.ChkIgnoreLfTail = New System.Windows.Forms.CheckBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.CmbDiffSheetDetect = New System.Windows.Forms.ComboBox
        Me.ChkIgnoreUserString = New System.Windows.Forms.CheckBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.TxtIgnoreUserString = New System.Windows.Forms.TextBox
        Me.chkFontSize = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.chkFont = New System.Windows.Forms.CheckBox
        Me.ChkIgnoreTypeOfLf = New System.Windows.Forms.CheckBox
        Me.ChkIgnoreSpaceHome = New System.Windows.Forms.CheckBox
        Me.chkFormulaRowColAddDell = New System.Windows.Forms.CheckBox
        Me.CmbDiffType = New System.Windows.Forms.ComboBox
        Me.chkFormula = New System.Windows.Forms.CheckBox
        Me.CmbSheetDetect = New System.Windows.Forms.ComboBox
        Me.chkTorikeshi = New System.Windows.Forms.CheckBox
        Me.ChkIgnoreSpaceEnd = New System.Windows.Forms.CheckBox
        Me.chkFontColor = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkCellColor = New System.Windows.Forms.CheckBox
        Me.chkIgnoreUpLow = New System.Windows.Forms.CheckBox
        Me.chkCellProperty = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.ChkIgnoreHanZen = New System.Windows.Forms.CheckBox
        Me.lblSeparate4 = New System.Windows.Forms.Label
        Me.UpdwnAgreeRatio = New System.Windows.Forms.NumericUpDown
        Me.Label23 = New System.Windows.Forms.Label
        Me.ChkIgnoreAddMoveRow = New System.Windows.Forms.CheckBox
        Me.lblSeparate3 = New System.Windows.Forms.Label
        Me.ChkIgnoreAddMoveColumn = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.lblSeparate2 = New System.Windows.Forms.Label
        Me.lblSeparate1 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label39 = New System.Windows.Forms.Label
        Me.ChkHighSpeedCsvReading = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.txtBookPassword1 = New System.Windows.Forms.TextBox
        Me.txtBookPassword2 = New System.Windows.Forms.TextBox
        Me.txtBookPassword3 = New System.Windows.Forms.TextBox
        Me.txtBookPassword4 = New System.Windows.Forms.TextBox
        Me.txtBookPassword5 = New System.Windows.Forms.TextBox
        Me.txtSheetPassword1 = New System.Windows.Forms.TextBox
        Me.txtSheetPassword2 = New System.Windows.Forms.TextBox
        Me.txtSheetPassword3 = New System.Windows.Forms.TextBox
        Me.txtSheetPassword4 = New System.Windows.Forms.TextBox
        Me.txtSheetPassword5 = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.CmbReferToExternal = New System.Windows.Forms.ComboBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.ChkHighSpeedSheetNameReading = New System.Windows.Forms.CheckBox
        Me.CmbReferToRemote = New System.Windows.Forms.ComboBox
        Me.ChkUpdateLinks = New System.Windows.Forms.CheckBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.btnSelectFileEnd = New System.Windows.Forms.Button
        Me.txtFileEnd = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.chkMacroExeEnd = New System.Windows.Forms.CheckBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.btnSelectFileStart = New System.Windows.Forms.Button
        Me.txtFileStart = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.chkMacroExeStart = New System.Windows.Forms.CheckBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.lvOption = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.新規作成NToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.コピーCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.名前の変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.エクスポートEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.インポートIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.UpdwnSaveResultCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UpdwnAgreeRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdOk, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdApply, 2, 0)
        Me.HelpProvider1.SetHelpKeyword(Me.TableLayoutPanel1, resources.GetString("TableLayoutPanel1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TableLayoutPanel1, CType(resources.GetObject("TableLayoutPanel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TableLayoutPanel1, resources.GetString("TableLayoutPanel1.HelpString"))
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.HelpProvider1.SetShowHelp(Me.TableLayoutPanel1, CType(resources.GetObject("TableLayoutPanel1.ShowHelp"), Boolean))
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProvider1.SetHelpKeyword(Me.Cancel_Button, resources.GetString("Cancel_Button.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Cancel_Button, CType(resources.GetObject("Cancel_Button.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Cancel_Button, resources.GetString("Cancel_Button.HelpString"))
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.HelpProvider1.SetShowHelp(Me.Cancel_Button, CType(resources.GetObject("Cancel_Button.ShowHelp"), Boolean))
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.HelpProvider1.SetHelpKeyword(Me.cmdOk, resources.GetString("cmdOk.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmdOk, CType(resources.GetObject("cmdOk.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmdOk, resources.GetString("cmdOk.HelpString"))
        Me.cmdOk.Name = "cmdOk"
        Me.HelpProvider1.SetShowHelp(Me.cmdOk, CType(resources.GetObject("cmdOk.ShowHelp"), Boolean))
        '
        'cmdApply
        '
        resources.ApplyResources(Me.cmdApply, "cmdApply")
        Me.HelpProvider1.SetHelpKeyword(Me.cmdApply, resources.GetString("cmdApply.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmdApply, CType(resources.GetObject("cmdApply.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmdApply, resources.GetString("cmdApply.HelpString"))
        Me.cmdApply.Name = "cmdApply"
        Me.HelpProvider1.SetShowHelp(Me.cmdApply, CType(resources.GetObject("cmdApply.ShowHelp"), Boolean))
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.cmbResultFileName)
        Me.TabPage3.Controls.Add(Me.cmbResultFormat)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.Label26)
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.cmbFormatCells)
        Me.TabPage3.Controls.Add(Me.cmbSheetConst)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Label28)
        Me.TabPage3.Controls.Add(Me.cmbResultSheetDispMode)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.Label45)
        Me.TabPage3.Controls.Add(Me.Label27)
        Me.TabPage3.Controls.Add(Me.cmbResultSheetLang)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.cmbSameSheet)
        Me.TabPage3.Controls.Add(Me.CmdResultFolderSelect)
        Me.TabPage3.Controls.Add(Me.UpdwnSaveResultCnt)
        Me.TabPage3.Controls.Add(Me.TxtResultFolder)
        Me.TabPage3.Controls.Add(Me.ChkResultFileOpen)
        Me.TabPage3.Controls.Add(Me.ChkScreenDivision)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.Label44)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.chkCellHighWidth)
        Me.TabPage3.Controls.Add(Me.ChkHideCellVisible)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage3, resources.GetString("TabPage3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage3, CType(resources.GetObject("TabPage3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage3, resources.GetString("TabPage3.HelpString"))
        Me.TabPage3.Name = "TabPage3"
        Me.HelpProvider1.SetShowHelp(Me.TabPage3, CType(resources.GetObject("TabPage3.ShowHelp"), Boolean))
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cmbResultFileName
        '
        resources.ApplyResources(Me.cmbResultFileName, "cmbResultFileName")
        Me.cmbResultFileName.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("cmbResultFileName.AutoCompleteCustomSource"), resources.GetString("cmbResultFileName.AutoCompleteCustomSource1")})
        Me.cmbResultFileName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResultFileName.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbResultFileName, resources.GetString("cmbResultFileName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbResultFileName, CType(resources.GetObject("cmbResultFileName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbResultFileName, resources.GetString("cmbResultFileName.HelpString"))
        Me.cmbResultFileName.Items.AddRange(New Object() {resources.GetString("cmbResultFileName.Items"), resources.GetString("cmbResultFileName.Items1"), resources.GetString("cmbResultFileName.Items2"), resources.GetString("cmbResultFileName.Items3")})
        Me.cmbResultFileName.Name = "cmbResultFileName"
        Me.HelpProvider1.SetShowHelp(Me.cmbResultFileName, CType(resources.GetObject("cmbResultFileName.ShowHelp"), Boolean))
        '
        'cmbResultFormat
        '
        resources.ApplyResources(Me.cmbResultFormat, "cmbResultFormat")
        Me.cmbResultFormat.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("cmbResultFormat.AutoCompleteCustomSource"), resources.GetString("cmbResultFormat.AutoCompleteCustomSource1")})
        Me.cmbResultFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResultFormat.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbResultFormat, resources.GetString("cmbResultFormat.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbResultFormat, CType(resources.GetObject("cmbResultFormat.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbResultFormat, resources.GetString("cmbResultFormat.HelpString"))
        Me.cmbResultFormat.Items.AddRange(New Object() {resources.GetString("cmbResultFormat.Items"), resources.GetString("cmbResultFormat.Items1"), resources.GetString("cmbResultFormat.Items2")})
        Me.cmbResultFormat.Name = "cmbResultFormat"
        Me.HelpProvider1.SetShowHelp(Me.cmbResultFormat, CType(resources.GetObject("cmbResultFormat.ShowHelp"), Boolean))
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label25, resources.GetString("Label25.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label25, CType(resources.GetObject("Label25.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label25, resources.GetString("Label25.HelpString"))
        Me.Label25.Name = "Label25"
        Me.HelpProvider1.SetShowHelp(Me.Label25, CType(resources.GetObject("Label25.ShowHelp"), Boolean))
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.Label26, resources.GetString("Label26.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label26, CType(resources.GetObject("Label26.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label26, resources.GetString("Label26.HelpString"))
        Me.Label26.Name = "Label26"
        Me.HelpProvider1.SetShowHelp(Me.Label26, CType(resources.GetObject("Label26.ShowHelp"), Boolean))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label22, resources.GetString("Label22.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label22, CType(resources.GetObject("Label22.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label22, resources.GetString("Label22.HelpString"))
        Me.Label22.Name = "Label22"
        Me.HelpProvider1.SetShowHelp(Me.Label22, CType(resources.GetObject("Label22.ShowHelp"), Boolean))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.Label24, resources.GetString("Label24.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label24, CType(resources.GetObject("Label24.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label24, resources.GetString("Label24.HelpString"))
        Me.Label24.Name = "Label24"
        Me.HelpProvider1.SetShowHelp(Me.Label24, CType(resources.GetObject("Label24.ShowHelp"), Boolean))
        '
        'cmbFormatCells
        '
        resources.ApplyResources(Me.cmbFormatCells, "cmbFormatCells")
        Me.cmbFormatCells.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("cmbFormatCells.AutoCompleteCustomSource"), resources.GetString("cmbFormatCells.AutoCompleteCustomSource1")})
        Me.cmbFormatCells.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormatCells.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbFormatCells, resources.GetString("cmbFormatCells.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbFormatCells, CType(resources.GetObject("cmbFormatCells.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbFormatCells, resources.GetString("cmbFormatCells.HelpString"))
        Me.cmbFormatCells.Items.AddRange(New Object() {resources.GetString("cmbFormatCells.Items"), resources.GetString("cmbFormatCells.Items1")})
        Me.cmbFormatCells.Name = "cmbFormatCells"
        Me.HelpProvider1.SetShowHelp(Me.cmbFormatCells, CType(resources.GetObject("cmbFormatCells.ShowHelp"), Boolean))
        '
        'cmbSheetConst
        '
        resources.ApplyResources(Me.cmbSheetConst, "cmbSheetConst")
        Me.cmbSheetConst.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("cmbSheetConst.AutoCompleteCustomSource"), resources.GetString("cmbSheetConst.AutoCompleteCustomSource1")})
        Me.cmbSheetConst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSheetConst.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbSheetConst, resources.GetString("cmbSheetConst.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbSheetConst, CType(resources.GetObject("cmbSheetConst.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbSheetConst, resources.GetString("cmbSheetConst.HelpString"))
        Me.cmbSheetConst.Items.AddRange(New Object() {resources.GetString("cmbSheetConst.Items"), resources.GetString("cmbSheetConst.Items1"), resources.GetString("cmbSheetConst.Items2")})
        Me.cmbSheetConst.Name = "cmbSheetConst"
        Me.HelpProvider1.SetShowHelp(Me.cmbSheetConst, CType(resources.GetObject("cmbSheetConst.ShowHelp"), Boolean))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.HelpProvider1.SetHelpKeyword(Me.Label12, resources.GetString("Label12.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label12, CType(resources.GetObject("Label12.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label12, resources.GetString("Label12.HelpString"))
        Me.Label12.Name = "Label12"
        Me.HelpProvider1.SetShowHelp(Me.Label12, CType(resources.GetObject("Label12.ShowHelp"), Boolean))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.HelpProvider1.SetHelpKeyword(Me.Label28, resources.GetString("Label28.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label28, CType(resources.GetObject("Label28.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label28, resources.GetString("Label28.HelpString"))
        Me.Label28.Name = "Label28"
        Me.HelpProvider1.SetShowHelp(Me.Label28, CType(resources.GetObject("Label28.ShowHelp"), Boolean))
        '
        'cmbResultSheetDispMode
        '
        resources.ApplyResources(Me.cmbResultSheetDispMode, "cmbResultSheetDispMode")
        Me.cmbResultSheetDispMode.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("cmbResultSheetDispMode.AutoCompleteCustomSource"), resources.GetString("cmbResultSheetDispMode.AutoCompleteCustomSource1")})
        Me.cmbResultSheetDispMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResultSheetDispMode.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbResultSheetDispMode, resources.GetString("cmbResultSheetDispMode.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbResultSheetDispMode, CType(resources.GetObject("cmbResultSheetDispMode.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbResultSheetDispMode, resources.GetString("cmbResultSheetDispMode.HelpString"))
        Me.cmbResultSheetDispMode.Items.AddRange(New Object() {resources.GetString("cmbResultSheetDispMode.Items"), resources.GetString("cmbResultSheetDispMode.Items1"), resources.GetString("cmbResultSheetDispMode.Items2"), resources.GetString("cmbResultSheetDispMode.Items3")})
        Me.cmbResultSheetDispMode.Name = "cmbResultSheetDispMode"
        Me.HelpProvider1.SetShowHelp(Me.cmbResultSheetDispMode, CType(resources.GetObject("cmbResultSheetDispMode.ShowHelp"), Boolean))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.HelpProvider1.SetHelpKeyword(Me.Label11, resources.GetString("Label11.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label11, CType(resources.GetObject("Label11.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label11, resources.GetString("Label11.HelpString"))
        Me.Label11.Name = "Label11"
        Me.HelpProvider1.SetShowHelp(Me.Label11, CType(resources.GetObject("Label11.ShowHelp"), Boolean))
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.HelpProvider1.SetHelpKeyword(Me.Label45, resources.GetString("Label45.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label45, CType(resources.GetObject("Label45.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label45, resources.GetString("Label45.HelpString"))
        Me.Label45.Name = "Label45"
        Me.HelpProvider1.SetShowHelp(Me.Label45, CType(resources.GetObject("Label45.ShowHelp"), Boolean))
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.HelpProvider1.SetHelpKeyword(Me.Label27, resources.GetString("Label27.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label27, CType(resources.GetObject("Label27.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label27, resources.GetString("Label27.HelpString"))
        Me.Label27.Name = "Label27"
        Me.HelpProvider1.SetShowHelp(Me.Label27, CType(resources.GetObject("Label27.ShowHelp"), Boolean))
        '
        'cmbResultSheetLang
        '
        resources.ApplyResources(Me.cmbResultSheetLang, "cmbResultSheetLang")
        Me.cmbResultSheetLang.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("cmbResultSheetLang.AutoCompleteCustomSource"), resources.GetString("cmbResultSheetLang.AutoCompleteCustomSource1")})
        Me.cmbResultSheetLang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResultSheetLang.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbResultSheetLang, resources.GetString("cmbResultSheetLang.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbResultSheetLang, CType(resources.GetObject("cmbResultSheetLang.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbResultSheetLang, resources.GetString("cmbResultSheetLang.HelpString"))
        Me.cmbResultSheetLang.Items.AddRange(New Object() {resources.GetString("cmbResultSheetLang.Items"), resources.GetString("cmbResultSheetLang.Items1"), resources.GetString("cmbResultSheetLang.Items2")})
        Me.cmbResultSheetLang.Name = "cmbResultSheetLang"
        Me.HelpProvider1.SetShowHelp(Me.cmbResultSheetLang, CType(resources.GetObject("cmbResultSheetLang.ShowHelp"), Boolean))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.HelpProvider1.SetHelpKeyword(Me.Label9, resources.GetString("Label9.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label9, CType(resources.GetObject("Label9.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label9, resources.GetString("Label9.HelpString"))
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        '
        'cmbSameSheet
        '
        resources.ApplyResources(Me.cmbSameSheet, "cmbSameSheet")
        Me.cmbSameSheet.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("cmbSameSheet.AutoCompleteCustomSource"), resources.GetString("cmbSameSheet.AutoCompleteCustomSource1")})
        Me.cmbSameSheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSameSheet.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbSameSheet, resources.GetString("cmbSameSheet.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbSameSheet, CType(resources.GetObject("cmbSameSheet.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbSameSheet, resources.GetString("cmbSameSheet.HelpString"))
        Me.cmbSameSheet.Items.AddRange(New Object() {resources.GetString("cmbSameSheet.Items"), resources.GetString("cmbSameSheet.Items1"), resources.GetString("cmbSameSheet.Items2")})
        Me.cmbSameSheet.Name = "cmbSameSheet"
        Me.HelpProvider1.SetShowHelp(Me.cmbSameSheet, CType(resources.GetObject("cmbSameSheet.ShowHelp"), Boolean))
        '
        'CmdResultFolderSelect
        '
        resources.ApplyResources(Me.CmdResultFolderSelect, "CmdResultFolderSelect")
        Me.HelpProvider1.SetHelpKeyword(Me.CmdResultFolderSelect, resources.GetString("CmdResultFolderSelect.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmdResultFolderSelect, CType(resources.GetObject("CmdResultFolderSelect.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmdResultFolderSelect, resources.GetString("CmdResultFolderSelect.HelpString"))
        Me.CmdResultFolderSelect.Name = "CmdResultFolderSelect"
        Me.HelpProvider1.SetShowHelp(Me.CmdResultFolderSelect, CType(resources.GetObject("CmdResultFolderSelect.ShowHelp"), Boolean))
        Me.CmdResultFolderSelect.UseVisualStyleBackColor = True
        '
        'UpdwnSaveResultCnt
        '
        resources.ApplyResources(Me.UpdwnSaveResultCnt, "UpdwnSaveResultCnt")
        Me.HelpProvider1.SetHelpKeyword(Me.UpdwnSaveResultCnt, resources.GetString("UpdwnSaveResultCnt.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.UpdwnSaveResultCnt, CType(resources.GetObject("UpdwnSaveResultCnt.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.UpdwnSaveResultCnt, resources.GetString("UpdwnSaveResultCnt.HelpString"))
        Me.UpdwnSaveResultCnt.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UpdwnSaveResultCnt.Name = "UpdwnSaveResultCnt"
        Me.HelpProvider1.SetShowHelp(Me.UpdwnSaveResultCnt, CType(resources.GetObject("UpdwnSaveResultCnt.ShowHelp"), Boolean))
        Me.UpdwnSaveResultCnt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TxtResultFolder
        '
        resources.ApplyResources(Me.TxtResultFolder, "TxtResultFolder")
        Me.HelpProvider1.SetHelpKeyword(Me.TxtResultFolder, resources.GetString("TxtResultFolder.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TxtResultFolder, CType(resources.GetObject("TxtResultFolder.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TxtResultFolder, resources.GetString("TxtResultFolder.HelpString"))
        Me.TxtResultFolder.Name = "TxtResultFolder"
        Me.HelpProvider1.SetShowHelp(Me.TxtResultFolder, CType(resources.GetObject("TxtResultFolder.ShowHelp"), Boolean))
        '
        'ChkResultFileOpen
        '
        resources.ApplyResources(Me.ChkResultFileOpen, "ChkResultFileOpen")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkResultFileOpen, resources.GetString("ChkResultFileOpen.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkResultFileOpen, CType(resources.GetObject("ChkResultFileOpen.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkResultFileOpen, resources.GetString("ChkResultFileOpen.HelpString"))
        Me.ChkResultFileOpen.Name = "ChkResultFileOpen"
        Me.HelpProvider1.SetShowHelp(Me.ChkResultFileOpen, CType(resources.GetObject("ChkResultFileOpen.ShowHelp"), Boolean))
        Me.ChkResultFileOpen.UseVisualStyleBackColor = True
        '
        'ChkScreenDivision
        '
        resources.ApplyResources(Me.ChkScreenDivision, "ChkScreenDivision")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkScreenDivision, resources.GetString("ChkScreenDivision.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkScreenDivision, CType(resources.GetObject("ChkScreenDivision.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkScreenDivision, resources.GetString("ChkScreenDivision.HelpString"))
        Me.ChkScreenDivision.Name = "ChkScreenDivision"
        Me.HelpProvider1.SetShowHelp(Me.ChkScreenDivision, CType(resources.GetObject("ChkScreenDivision.ShowHelp"), Boolean))
        Me.ChkScreenDivision.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.HelpProvider1.SetHelpKeyword(Me.Label7, resources.GetString("Label7.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label7, CType(resources.GetObject("Label7.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label7, resources.GetString("Label7.HelpString"))
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.HelpProvider1.SetHelpKeyword(Me.Label44, resources.GetString("Label44.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label44, CType(resources.GetObject("Label44.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label44, resources.GetString("Label44.HelpString"))
        Me.Label44.Name = "Label44"
        Me.HelpProvider1.SetShowHelp(Me.Label44, CType(resources.GetObject("Label44.ShowHelp"), Boolean))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.HelpProvider1.SetHelpKeyword(Me.Label8, resources.GetString("Label8.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label8, CType(resources.GetObject("Label8.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label8, resources.GetString("Label8.HelpString"))
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        '
        'chkCellHighWidth
        '
        resources.ApplyResources(Me.chkCellHighWidth, "chkCellHighWidth")
        Me.HelpProvider1.SetHelpKeyword(Me.chkCellHighWidth, resources.GetString("chkCellHighWidth.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkCellHighWidth, CType(resources.GetObject("chkCellHighWidth.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkCellHighWidth, resources.GetString("chkCellHighWidth.HelpString"))
        Me.chkCellHighWidth.Name = "chkCellHighWidth"
        Me.HelpProvider1.SetShowHelp(Me.chkCellHighWidth, CType(resources.GetObject("chkCellHighWidth.ShowHelp"), Boolean))
        Me.chkCellHighWidth.UseVisualStyleBackColor = True
        '
        'ChkHideCellVisible
        '
        resources.ApplyResources(Me.ChkHideCellVisible, "ChkHideCellVisible")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkHideCellVisible, resources.GetString("ChkHideCellVisible.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkHideCellVisible, CType(resources.GetObject("ChkHideCellVisible.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkHideCellVisible, resources.GetString("ChkHideCellVisible.HelpString"))
        Me.ChkHideCellVisible.Name = "ChkHideCellVisible"
        Me.HelpProvider1.SetShowHelp(Me.ChkHideCellVisible, CType(resources.GetObject("ChkHideCellVisible.ShowHelp"), Boolean))
        Me.ChkHideCellVisible.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.CmdColorInit)
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Controls.Add(Me.CmdColorStrings)
        Me.GroupBox1.Controls.Add(Me.CmdColorCell)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'CmdColorInit
        '
        resources.ApplyResources(Me.CmdColorInit, "CmdColorInit")
        Me.HelpProvider1.SetHelpKeyword(Me.CmdColorInit, resources.GetString("CmdColorInit.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmdColorInit, CType(resources.GetObject("CmdColorInit.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmdColorInit, resources.GetString("CmdColorInit.HelpString"))
        Me.CmdColorInit.Name = "CmdColorInit"
        Me.HelpProvider1.SetShowHelp(Me.CmdColorInit, CType(resources.GetObject("CmdColorInit.ShowHelp"), Boolean))
        Me.CmdColorInit.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        resources.ApplyResources(Me.DataGridView1, "DataGridView1")
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.HelpProvider1.SetHelpKeyword(Me.DataGridView1, resources.GetString("DataGridView1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.DataGridView1, CType(resources.GetObject("DataGridView1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.DataGridView1, resources.GetString("DataGridView1.HelpString"))
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.ShowEditingIcon = False
        Me.HelpProvider1.SetShowHelp(Me.DataGridView1, CType(resources.GetObject("DataGridView1.ShowHelp"), Boolean))
        Me.DataGridView1.ShowRowErrors = False
        '
        'Column1
        '
        resources.ApplyResources(Me.Column1, "Column1")
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.Column2, "Column2")
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'CmdColorStrings
        '
        resources.ApplyResources(Me.CmdColorStrings, "CmdColorStrings")
        Me.CmdColorStrings.BackColor = System.Drawing.Color.Blue
        Me.CmdColorStrings.ForeColor = System.Drawing.SystemColors.Control
        Me.HelpProvider1.SetHelpKeyword(Me.CmdColorStrings, resources.GetString("CmdColorStrings.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmdColorStrings, CType(resources.GetObject("CmdColorStrings.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmdColorStrings, resources.GetString("CmdColorStrings.HelpString"))
        Me.CmdColorStrings.Name = "CmdColorStrings"
        Me.HelpProvider1.SetShowHelp(Me.CmdColorStrings, CType(resources.GetObject("CmdColorStrings.ShowHelp"), Boolean))
        Me.CmdColorStrings.UseVisualStyleBackColor = False
        '
        'CmdColorCell
        '
        resources.ApplyResources(Me.CmdColorCell, "CmdColorCell")
        Me.CmdColorCell.BackColor = System.Drawing.Color.Red
        Me.CmdColorCell.ForeColor = System.Drawing.SystemColors.Control
        Me.HelpProvider1.SetHelpKeyword(Me.CmdColorCell, resources.GetString("CmdColorCell.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmdColorCell, CType(resources.GetObject("CmdColorCell.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmdColorCell, resources.GetString("CmdColorCell.HelpString"))
        Me.CmdColorCell.Name = "CmdColorCell"
        Me.HelpProvider1.SetShowHelp(Me.CmdColorCell, CType(resources.GetObject("CmdColorCell.ShowHelp"), Boolean))
        Me.CmdColorCell.UseVisualStyleBackColor = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage1, resources.GetString("TabPage1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage1, CType(resources.GetObject("TabPage1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage1, resources.GetString("TabPage1.HelpString"))
        Me.TabPage1.Name = "TabPage1"
        Me.HelpProvider1.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"), Boolean))
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.chkHyperlink)
        Me.Panel1.Controls.Add(Me.ChkIgnoreLfTop)
        Me.Panel1.Controls.Add(Me.ChkIgnoreLfTail)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.CmbDiffSheetDetect)
        Me.Panel1.Controls.Add(Me.ChkIgnoreUserString)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.TxtIgnoreUserString)
        Me.Panel1.Controls.Add(Me.chkFontSize)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.chkFont)
        Me.Panel1.Controls.Add(Me.ChkIgnoreTypeOfLf)
        Me.Panel1.Controls.Add(Me.ChkIgnoreSpaceHome)
        Me.Panel1.Controls.Add(Me.chkFormulaRowColAddDell)
        Me.Panel1.Controls.Add(Me.CmbDiffType)
        Me.Panel1.Controls.Add(Me.chkFormula)
        Me.Panel1.Controls.Add(Me.CmbSheetDetect)
        Me.Panel1.Controls.Add(Me.chkTorikeshi)
        Me.Panel1.Controls.Add(Me.ChkIgnoreSpaceEnd)
        Me.Panel1.Controls.Add(Me.chkFontColor)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.chkCellColor)
        Me.Panel1.Controls.Add(Me.chkIgnoreUpLow)
        Me.Panel1.Controls.Add(Me.chkCellProperty)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.ChkIgnoreHanZen)
        Me.Panel1.Controls.Add(Me.lblSeparate4)
        Me.Panel1.Controls.Add(Me.UpdwnAgreeRatio)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.ChkIgnoreAddMoveRow)
        Me.Panel1.Controls.Add(Me.lblSeparate3)
        Me.Panel1.Controls.Add(Me.ChkIgnoreAddMoveColumn)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.lblSeparate2)
        Me.Panel1.Controls.Add(Me.lblSeparate1)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel1, resources.GetString("Panel1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Panel1, CType(resources.GetObject("Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel1, resources.GetString("Panel1.HelpString"))
        Me.Panel1.Name = "Panel1"
        Me.HelpProvider1.SetShowHelp(Me.Panel1, CType(resources.GetObject("Panel1.ShowHelp"), Boolean))
        '
        'chkHyperlink
        '
        resources.ApplyResources(Me.chkHyperlink, "chkHyperlink")
        Me.HelpProvider1.SetHelpKeyword(Me.chkHyperlink, resources.GetString("chkHyperlink.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkHyperlink, CType(resources.GetObject("chkHyperlink.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkHyperlink, resources.GetString("chkHyperlink.HelpString"))
        Me.chkHyperlink.Name = "chkHyperlink"
        Me.HelpProvider1.SetShowHelp(Me.chkHyperlink, CType(resources.GetObject("chkHyperlink.ShowHelp"), Boolean))
        Me.chkHyperlink.UseVisualStyleBackColor = True
        '
        'ChkIgnoreLfTop
        '
        resources.ApplyResources(Me.ChkIgnoreLfTop, "ChkIgnoreLfTop")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkIgnoreLfTop, resources.GetString("ChkIgnoreLfTop.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkIgnoreLfTop, CType(resources.GetObject("ChkIgnoreLfTop.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkIgnoreLfTop, resources.GetString("ChkIgnoreLfTop.HelpString"))
        Me.ChkIgnoreLfTop.Name = "ChkIgnoreLfTop"
        Me.HelpProvider1.SetShowHelp(Me.ChkIgnoreLfTop, CType(resources.GetObject("ChkIgnoreLfTop.ShowHelp"), Boolean))
        Me.ChkIgnoreLfTop.UseVisualStyleBackColor = True
        '
        'ChkIgnoreLfTail
        '
        resources.ApplyResources(Me.ChkIgnoreLfTail, "ChkIgnoreLfTail")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkIgnoreLfTail, resources.GetString("ChkIgnoreLfTail.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkIgnoreLfTail, CType(resources.GetObject("ChkIgnoreLfTail.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkIgnoreLfTail, resources.GetString("ChkIgnoreLfTail.HelpString"))
        Me.ChkIgnoreLfTail.Name = "ChkIgnoreLfTail"
        Me.HelpProvider1.SetShowHelp(Me.ChkIgnoreLfTail, CType(resources.GetObject("ChkIgnoreLfTail.ShowHelp"), Boolean))
        Me.ChkIgnoreLfTail.UseVisualStyleBackColor = True
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.HelpProvider1.SetHelpKeyword(Me.Label30, resources.GetString("Label30.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label30, CType(resources.GetObject("Label30.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label30, resources.GetString("Label30.HelpString"))
        Me.Label30.Name = "Label30"
        Me.HelpProvider1.SetShowHelp(Me.Label30, CType(resources.GetObject("Label30.ShowHelp"), Boolean))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label13, resources.GetString("Label13.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label13, CType(resources.GetObject("Label13.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label13, resources.GetString("Label13.HelpString"))
        Me.Label13.Name = "Label13"
        Me.HelpProvider1.SetShowHelp(Me.Label13, CType(resources.GetObject("Label13.ShowHelp"), Boolean))
        '
        'CmbDiffSheetDetect
        '
        resources.ApplyResources(Me.CmbDiffSheetDetect, "CmbDiffSheetDetect")
        Me.CmbDiffSheetDetect.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("CmbDiffSheetDetect.AutoCompleteCustomSource"), resources.GetString("CmbDiffSheetDetect.AutoCompleteCustomSource1")})
        Me.CmbDiffSheetDetect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDiffSheetDetect.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.CmbDiffSheetDetect, resources.GetString("CmbDiffSheetDetect.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmbDiffSheetDetect, CType(resources.GetObject("CmbDiffSheetDetect.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmbDiffSheetDetect, resources.GetString("CmbDiffSheetDetect.HelpString"))
        Me.CmbDiffSheetDetect.Items.AddRange(New Object() {resources.GetString("CmbDiffSheetDetect.Items"), resources.GetString("CmbDiffSheetDetect.Items1")})
        Me.CmbDiffSheetDetect.Name = "CmbDiffSheetDetect"
        Me.HelpProvider1.SetShowHelp(Me.CmbDiffSheetDetect, CType(resources.GetObject("CmbDiffSheetDetect.ShowHelp"), Boolean))
        '
        'ChkIgnoreUserString
        '
        resources.ApplyResources(Me.ChkIgnoreUserString, "ChkIgnoreUserString")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkIgnoreUserString, resources.GetString("ChkIgnoreUserString.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkIgnoreUserString, CType(resources.GetObject("ChkIgnoreUserString.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkIgnoreUserString, resources.GetString("ChkIgnoreUserString.HelpString"))
        Me.ChkIgnoreUserString.Name = "ChkIgnoreUserString"
        Me.HelpProvider1.SetShowHelp(Me.ChkIgnoreUserString, CType(resources.GetObject("ChkIgnoreUserString.ShowHelp"), Boolean))
        Me.ChkIgnoreUserString.UseVisualStyleBackColor = True
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.HelpProvider1.SetHelpKeyword(Me.Label29, resources.GetString("Label29.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label29, CType(resources.GetObject("Label29.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label29, resources.GetString("Label29.HelpString"))
        Me.Label29.Name = "Label29"
        Me.HelpProvider1.SetShowHelp(Me.Label29, CType(resources.GetObject("Label29.ShowHelp"), Boolean))
        '
        'TxtIgnoreUserString
        '
        resources.ApplyResources(Me.TxtIgnoreUserString, "TxtIgnoreUserString")
        Me.HelpProvider1.SetHelpKeyword(Me.TxtIgnoreUserString, resources.GetString("TxtIgnoreUserString.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TxtIgnoreUserString, CType(resources.GetObject("TxtIgnoreUserString.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TxtIgnoreUserString, resources.GetString("TxtIgnoreUserString.HelpString"))
        Me.TxtIgnoreUserString.Name = "TxtIgnoreUserString"
        Me.HelpProvider1.SetShowHelp(Me.TxtIgnoreUserString, CType(resources.GetObject("TxtIgnoreUserString.ShowHelp"), Boolean))
        '
        'chkFontSize
        '
        resources.ApplyResources(Me.chkFontSize, "chkFontSize")
        Me.HelpProvider1.SetHelpKeyword(Me.chkFontSize, resources.GetString("chkFontSize.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkFontSize, CType(resources.GetObject("chkFontSize.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkFontSize, resources.GetString("chkFontSize.HelpString"))
        Me.chkFontSize.Name = "chkFontSize"
        Me.HelpProvider1.SetShowHelp(Me.chkFontSize, CType(resources.GetObject("chkFontSize.ShowHelp"), Boolean))
        Me.chkFontSize.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.HelpProvider1.SetHelpKeyword(Me.Label6, resources.GetString("Label6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label6, CType(resources.GetObject("Label6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label6, resources.GetString("Label6.HelpString"))
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        '
        'chkFont
        '
        resources.ApplyResources(Me.chkFont, "chkFont")
        Me.HelpProvider1.SetHelpKeyword(Me.chkFont, resources.GetString("chkFont.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkFont, CType(resources.GetObject("chkFont.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkFont, resources.GetString("chkFont.HelpString"))
        Me.chkFont.Name = "chkFont"
        Me.HelpProvider1.SetShowHelp(Me.chkFont, CType(resources.GetObject("chkFont.ShowHelp"), Boolean))
        Me.chkFont.UseVisualStyleBackColor = True
        '
        'ChkIgnoreTypeOfLf
        '
        resources.ApplyResources(Me.ChkIgnoreTypeOfLf, "ChkIgnoreTypeOfLf")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkIgnoreTypeOfLf, resources.GetString("ChkIgnoreTypeOfLf.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkIgnoreTypeOfLf, CType(resources.GetObject("ChkIgnoreTypeOfLf.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkIgnoreTypeOfLf, resources.GetString("ChkIgnoreTypeOfLf.HelpString"))
        Me.ChkIgnoreTypeOfLf.Name = "ChkIgnoreTypeOfLf"
        Me.HelpProvider1.SetShowHelp(Me.ChkIgnoreTypeOfLf, CType(resources.GetObject("ChkIgnoreTypeOfLf.ShowHelp"), Boolean))
        Me.ChkIgnoreTypeOfLf.UseVisualStyleBackColor = True
        '
        'ChkIgnoreSpaceHome
        '
        resources.ApplyResources(Me.ChkIgnoreSpaceHome, "ChkIgnoreSpaceHome")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkIgnoreSpaceHome, resources.GetString("ChkIgnoreSpaceHome.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkIgnoreSpaceHome, CType(resources.GetObject("ChkIgnoreSpaceHome.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkIgnoreSpaceHome, resources.GetString("ChkIgnoreSpaceHome.HelpString"))
        Me.ChkIgnoreSpaceHome.Name = "ChkIgnoreSpaceHome"
        Me.HelpProvider1.SetShowHelp(Me.ChkIgnoreSpaceHome, CType(resources.GetObject("ChkIgnoreSpaceHome.ShowHelp"), Boolean))
        Me.ChkIgnoreSpaceHome.UseVisualStyleBackColor = True
        '
        'chkFormulaRowColAddDell
        '
        resources.ApplyResources(Me.chkFormulaRowColAddDell, "chkFormulaRowColAddDell")
        Me.HelpProvider1.SetHelpKeyword(Me.chkFormulaRowColAddDell, resources.GetString("chkFormulaRowColAddDell.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkFormulaRowColAddDell, CType(resources.GetObject("chkFormulaRowColAddDell.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkFormulaRowColAddDell, resources.GetString("chkFormulaRowColAddDell.HelpString"))
        Me.chkFormulaRowColAddDell.Name = "chkFormulaRowColAddDell"
        Me.HelpProvider1.SetShowHelp(Me.chkFormulaRowColAddDell, CType(resources.GetObject("chkFormulaRowColAddDell.ShowHelp"), Boolean))
        Me.chkFormulaRowColAddDell.UseVisualStyleBackColor = True
        '
        'CmbDiffType
        '
        resources.ApplyResources(Me.CmbDiffType, "CmbDiffType")
        Me.CmbDiffType.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("CmbDiffType.AutoCompleteCustomSource"), resources.GetString("CmbDiffType.AutoCompleteCustomSource1")})
        Me.CmbDiffType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDiffType.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.CmbDiffType, resources.GetString("CmbDiffType.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmbDiffType, CType(resources.GetObject("CmbDiffType.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmbDiffType, resources.GetString("CmbDiffType.HelpString"))
        Me.CmbDiffType.Items.AddRange(New Object() {resources.GetString("CmbDiffType.Items"), resources.GetString("CmbDiffType.Items1")})
        Me.CmbDiffType.Name = "CmbDiffType"
        Me.HelpProvider1.SetShowHelp(Me.CmbDiffType, CType(resources.GetObject("CmbDiffType.ShowHelp"), Boolean))
        '
        'chkFormula
        '
        resources.ApplyResources(Me.chkFormula, "chkFormula")
        Me.HelpProvider1.SetHelpKeyword(Me.chkFormula, resources.GetString("chkFormula.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkFormula, CType(resources.GetObject("chkFormula.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkFormula, resources.GetString("chkFormula.HelpString"))
        Me.chkFormula.Name = "chkFormula"
        Me.HelpProvider1.SetShowHelp(Me.chkFormula, CType(resources.GetObject("chkFormula.ShowHelp"), Boolean))
        Me.chkFormula.UseVisualStyleBackColor = True
        '
        'CmbSheetDetect
        '
        resources.ApplyResources(Me.CmbSheetDetect, "CmbSheetDetect")
        Me.CmbSheetDetect.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("CmbSheetDetect.AutoCompleteCustomSource"), resources.GetString("CmbSheetDetect.AutoCompleteCustomSource1")})
        Me.CmbSheetDetect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSheetDetect.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.CmbSheetDetect, resources.GetString("CmbSheetDetect.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmbSheetDetect, CType(resources.GetObject("CmbSheetDetect.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmbSheetDetect, resources.GetString("CmbSheetDetect.HelpString"))
        Me.CmbSheetDetect.Items.AddRange(New Object() {resources.GetString("CmbSheetDetect.Items"), resources.GetString("CmbSheetDetect.Items1")})
        Me.CmbSheetDetect.Name = "CmbSheetDetect"
        Me.HelpProvider1.SetShowHelp(Me.CmbSheetDetect, CType(resources.GetObject("CmbSheetDetect.ShowHelp"), Boolean))
        '
        'chkTorikeshi
        '
        resources.ApplyResources(Me.chkTorikeshi, "chkTorikeshi")
        Me.HelpProvider1.SetHelpKeyword(Me.chkTorikeshi, resources.GetString("chkTorikeshi.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkTorikeshi, CType(resources.GetObject("chkTorikeshi.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkTorikeshi, resources.GetString("chkTorikeshi.HelpString"))
        Me.chkTorikeshi.Name = "chkTorikeshi"
        Me.HelpProvider1.SetShowHelp(Me.chkTorikeshi, CType(resources.GetObject("chkTorikeshi.ShowHelp"), Boolean))
        Me.chkTorikeshi.UseVisualStyleBackColor = True
        '
        'ChkIgnoreSpaceEnd
        '
        resources.ApplyResources(Me.ChkIgnoreSpaceEnd, "ChkIgnoreSpaceEnd")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkIgnoreSpaceEnd, resources.GetString("ChkIgnoreSpaceEnd.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkIgnoreSpaceEnd, CType(resources.GetObject("ChkIgnoreSpaceEnd.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkIgnoreSpaceEnd, resources.GetString("ChkIgnoreSpaceEnd.HelpString"))
        Me.ChkIgnoreSpaceEnd.Name = "ChkIgnoreSpaceEnd"
        Me.HelpProvider1.SetShowHelp(Me.ChkIgnoreSpaceEnd, CType(resources.GetObject("ChkIgnoreSpaceEnd.ShowHelp"), Boolean))
        Me.ChkIgnoreSpaceEnd.UseVisualStyleBackColor = True
        '
        'chkFontColor
        '
        resources.ApplyResources(Me.chkFontColor, "chkFontColor")
        Me.HelpProvider1.SetHelpKeyword(Me.chkFontColor, resources.GetString("chkFontColor.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkFontColor, CType(resources.GetObject("chkFontColor.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkFontColor, resources.GetString("chkFontColor.HelpString"))
        Me.chkFontColor.Name = "chkFontColor"
        Me.HelpProvider1.SetShowHelp(Me.chkFontColor, CType(resources.GetObject("chkFontColor.ShowHelp"), Boolean))
        Me.chkFontColor.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.HelpProvider1.SetHelpKeyword(Me.Label5, resources.GetString("Label5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label5, CType(resources.GetObject("Label5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label5, resources.GetString("Label5.HelpString"))
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'chkCellColor
        '
        resources.ApplyResources(Me.chkCellColor, "chkCellColor")
        Me.HelpProvider1.SetHelpKeyword(Me.chkCellColor, resources.GetString("chkCellColor.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkCellColor, CType(resources.GetObject("chkCellColor.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkCellColor, resources.GetString("chkCellColor.HelpString"))
        Me.chkCellColor.Name = "chkCellColor"
        Me.HelpProvider1.SetShowHelp(Me.chkCellColor, CType(resources.GetObject("chkCellColor.ShowHelp"), Boolean))
        Me.chkCellColor.UseVisualStyleBackColor = True
        '
        'chkIgnoreUpLow
        '
        resources.ApplyResources(Me.chkIgnoreUpLow, "chkIgnoreUpLow")
        Me.HelpProvider1.SetHelpKeyword(Me.chkIgnoreUpLow, resources.GetString("chkIgnoreUpLow.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkIgnoreUpLow, CType(resources.GetObject("chkIgnoreUpLow.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkIgnoreUpLow, resources.GetString("chkIgnoreUpLow.HelpString"))
        Me.chkIgnoreUpLow.Name = "chkIgnoreUpLow"
        Me.HelpProvider1.SetShowHelp(Me.chkIgnoreUpLow, CType(resources.GetObject("chkIgnoreUpLow.ShowHelp"), Boolean))
        Me.chkIgnoreUpLow.UseVisualStyleBackColor = True
        '
        'chkCellProperty
        '
        resources.ApplyResources(Me.chkCellProperty, "chkCellProperty")
        Me.HelpProvider1.SetHelpKeyword(Me.chkCellProperty, resources.GetString("chkCellProperty.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkCellProperty, CType(resources.GetObject("chkCellProperty.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkCellProperty, resources.GetString("chkCellProperty.HelpString"))
        Me.chkCellProperty.Name = "chkCellProperty"
        Me.HelpProvider1.SetShowHelp(Me.chkCellProperty, CType(resources.GetObject("chkCellProperty.ShowHelp"), Boolean))
        Me.chkCellProperty.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, resources.GetString("Label3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, resources.GetString("Label3.HelpString"))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label10, resources.GetString("Label10.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label10, CType(resources.GetObject("Label10.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label10, resources.GetString("Label10.HelpString"))
        Me.Label10.Name = "Label10"
        Me.HelpProvider1.SetShowHelp(Me.Label10, CType(resources.GetObject("Label10.ShowHelp"), Boolean))
        '
        'ChkIgnoreHanZen
        '
        resources.ApplyResources(Me.ChkIgnoreHanZen, "ChkIgnoreHanZen")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkIgnoreHanZen, resources.GetString("ChkIgnoreHanZen.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkIgnoreHanZen, CType(resources.GetObject("ChkIgnoreHanZen.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkIgnoreHanZen, resources.GetString("ChkIgnoreHanZen.HelpString"))
        Me.ChkIgnoreHanZen.Name = "ChkIgnoreHanZen"
        Me.HelpProvider1.SetShowHelp(Me.ChkIgnoreHanZen, CType(resources.GetObject("ChkIgnoreHanZen.ShowHelp"), Boolean))
        Me.ChkIgnoreHanZen.UseVisualStyleBackColor = True
        '
        'lblSeparate4
        '
        resources.ApplyResources(Me.lblSeparate4, "lblSeparate4")
        Me.lblSeparate4.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblSeparate4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.lblSeparate4, resources.GetString("lblSeparate4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblSeparate4, CType(resources.GetObject("lblSeparate4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblSeparate4, resources.GetString("lblSeparate4.HelpString"))
        Me.lblSeparate4.Name = "lblSeparate4"
        Me.HelpProvider1.SetShowHelp(Me.lblSeparate4, CType(resources.GetObject("lblSeparate4.ShowHelp"), Boolean))
        '
        'UpdwnAgreeRatio
        '
        resources.ApplyResources(Me.UpdwnAgreeRatio, "UpdwnAgreeRatio")
        Me.HelpProvider1.SetHelpKeyword(Me.UpdwnAgreeRatio, resources.GetString("UpdwnAgreeRatio.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.UpdwnAgreeRatio, CType(resources.GetObject("UpdwnAgreeRatio.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.UpdwnAgreeRatio, resources.GetString("UpdwnAgreeRatio.HelpString"))
        Me.UpdwnAgreeRatio.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpdwnAgreeRatio.Name = "UpdwnAgreeRatio"
        Me.HelpProvider1.SetShowHelp(Me.UpdwnAgreeRatio, CType(resources.GetObject("UpdwnAgreeRatio.ShowHelp"), Boolean))
        Me.UpdwnAgreeRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label23, resources.GetString("Label23.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label23, CType(resources.GetObject("Label23.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label23, resources.GetString("Label23.HelpString"))
        Me.Label23.Name = "Label23"
        Me.HelpProvider1.SetShowHelp(Me.Label23, CType(resources.GetObject("Label23.ShowHelp"), Boolean))
        '
        'ChkIgnoreAddMoveRow
        '
        resources.ApplyResources(Me.ChkIgnoreAddMoveRow, "ChkIgnoreAddMoveRow")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkIgnoreAddMoveRow, resources.GetString("ChkIgnoreAddMoveRow.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkIgnoreAddMoveRow, CType(resources.GetObject("ChkIgnoreAddMoveRow.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkIgnoreAddMoveRow, resources.GetString("ChkIgnoreAddMoveRow.HelpString"))
        Me.ChkIgnoreAddMoveRow.Name = "ChkIgnoreAddMoveRow"
        Me.HelpProvider1.SetShowHelp(Me.ChkIgnoreAddMoveRow, CType(resources.GetObject("ChkIgnoreAddMoveRow.ShowHelp"), Boolean))
        Me.ChkIgnoreAddMoveRow.UseVisualStyleBackColor = True
        '
        'lblSeparate3
        '
        resources.ApplyResources(Me.lblSeparate3, "lblSeparate3")
        Me.lblSeparate3.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblSeparate3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.lblSeparate3, resources.GetString("lblSeparate3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblSeparate3, CType(resources.GetObject("lblSeparate3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblSeparate3, resources.GetString("lblSeparate3.HelpString"))
        Me.lblSeparate3.Name = "lblSeparate3"
        Me.HelpProvider1.SetShowHelp(Me.lblSeparate3, CType(resources.GetObject("lblSeparate3.ShowHelp"), Boolean))
        '
        'ChkIgnoreAddMoveColumn
        '
        resources.ApplyResources(Me.ChkIgnoreAddMoveColumn, "ChkIgnoreAddMoveColumn")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkIgnoreAddMoveColumn, resources.GetString("ChkIgnoreAddMoveColumn.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkIgnoreAddMoveColumn, CType(resources.GetObject("ChkIgnoreAddMoveColumn.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkIgnoreAddMoveColumn, resources.GetString("ChkIgnoreAddMoveColumn.HelpString"))
        Me.ChkIgnoreAddMoveColumn.Name = "ChkIgnoreAddMoveColumn"
        Me.HelpProvider1.SetShowHelp(Me.ChkIgnoreAddMoveColumn, CType(resources.GetObject("ChkIgnoreAddMoveColumn.ShowHelp"), Boolean))
        Me.ChkIgnoreAddMoveColumn.UseVisualStyleBackColor = True
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label21, resources.GetString("Label21.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label21, CType(resources.GetObject("Label21.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label21, resources.GetString("Label21.HelpString"))
        Me.Label21.Name = "Label21"
        Me.HelpProvider1.SetShowHelp(Me.Label21, CType(resources.GetObject("Label21.ShowHelp"), Boolean))
        '
        'lblSeparate2
        '
        resources.ApplyResources(Me.lblSeparate2, "lblSeparate2")
        Me.lblSeparate2.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblSeparate2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.lblSeparate2, resources.GetString("lblSeparate2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblSeparate2, CType(resources.GetObject("lblSeparate2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblSeparate2, resources.GetString("lblSeparate2.HelpString"))
        Me.lblSeparate2.Name = "lblSeparate2"
        Me.HelpProvider1.SetShowHelp(Me.lblSeparate2, CType(resources.GetObject("lblSeparate2.ShowHelp"), Boolean))
        '
        'lblSeparate1
        '
        resources.ApplyResources(Me.lblSeparate1, "lblSeparate1")
        Me.lblSeparate1.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblSeparate1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.lblSeparate1, resources.GetString("lblSeparate1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblSeparate1, CType(resources.GetObject("lblSeparate1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblSeparate1, resources.GetString("lblSeparate1.HelpString"))
        Me.lblSeparate1.Name = "lblSeparate1"
        Me.HelpProvider1.SetShowHelp(Me.lblSeparate1, CType(resources.GetObject("lblSeparate1.ShowHelp"), Boolean))
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.HelpProvider1.SetHelpKeyword(Me.TabControl1, resources.GetString("TabControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabControl1, CType(resources.GetObject("TabControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabControl1, resources.GetString("TabControl1.HelpString"))
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, CType(resources.GetObject("TabControl1.ShowHelp"), Boolean))
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage2, resources.GetString("TabPage2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage2, CType(resources.GetObject("TabPage2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage2, resources.GetString("TabPage2.HelpString"))
        Me.TabPage2.Name = "TabPage2"
        Me.HelpProvider1.SetShowHelp(Me.TabPage2, CType(resources.GetObject("TabPage2.ShowHelp"), Boolean))
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        resources.ApplyResources(Me.TabPage5, "TabPage5")
        Me.TabPage5.Controls.Add(Me.Panel2)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage5, resources.GetString("TabPage5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage5, CType(resources.GetObject("TabPage5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage5, resources.GetString("TabPage5.HelpString"))
        Me.TabPage5.Name = "TabPage5"
        Me.HelpProvider1.SetShowHelp(Me.TabPage5, CType(resources.GetObject("TabPage5.ShowHelp"), Boolean))
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.Label39)
        Me.Panel2.Controls.Add(Me.ChkHighSpeedCsvReading)
        Me.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel2.Controls.Add(Me.Label41)
        Me.Panel2.Controls.Add(Me.Label50)
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Controls.Add(Me.Label43)
        Me.Panel2.Controls.Add(Me.CmbReferToExternal)
        Me.Panel2.Controls.Add(Me.Label49)
        Me.Panel2.Controls.Add(Me.Label48)
        Me.Panel2.Controls.Add(Me.Label42)
        Me.Panel2.Controls.Add(Me.ChkHighSpeedSheetNameReading)
        Me.Panel2.Controls.Add(Me.CmbReferToRemote)
        Me.Panel2.Controls.Add(Me.ChkUpdateLinks)
        Me.Panel2.Controls.Add(Me.Label46)
        Me.Panel2.Controls.Add(Me.Label47)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel2, resources.GetString("Panel2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Panel2, CType(resources.GetObject("Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel2, resources.GetString("Panel2.HelpString"))
        Me.Panel2.Name = "Panel2"
        Me.HelpProvider1.SetShowHelp(Me.Panel2, CType(resources.GetObject("Panel2.ShowHelp"), Boolean))
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label39, resources.GetString("Label39.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label39, CType(resources.GetObject("Label39.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label39, resources.GetString("Label39.HelpString"))
        Me.Label39.Name = "Label39"
        Me.HelpProvider1.SetShowHelp(Me.Label39, CType(resources.GetObject("Label39.ShowHelp"), Boolean))
        '
        'ChkHighSpeedCsvReading
        '
        resources.ApplyResources(Me.ChkHighSpeedCsvReading, "ChkHighSpeedCsvReading")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkHighSpeedCsvReading, resources.GetString("ChkHighSpeedCsvReading.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkHighSpeedCsvReading, CType(resources.GetObject("ChkHighSpeedCsvReading.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkHighSpeedCsvReading, resources.GetString("ChkHighSpeedCsvReading.HelpString"))
        Me.ChkHighSpeedCsvReading.Name = "ChkHighSpeedCsvReading"
        Me.HelpProvider1.SetShowHelp(Me.ChkHighSpeedCsvReading, CType(resources.GetObject("ChkHighSpeedCsvReading.ShowHelp"), Boolean))
        Me.ChkHighSpeedCsvReading.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.LightGray
        Me.TableLayoutPanel2.Controls.Add(Me.Label58, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label51, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label52, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label53, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label54, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label55, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label56, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.txtBookPassword1, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtBookPassword2, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtBookPassword3, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.txtBookPassword4, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.txtBookPassword5, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.txtSheetPassword1, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtSheetPassword2, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtSheetPassword3, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.txtSheetPassword4, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.txtSheetPassword5, 2, 5)
        Me.HelpProvider1.SetHelpKeyword(Me.TableLayoutPanel2, resources.GetString("TableLayoutPanel2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TableLayoutPanel2, CType(resources.GetObject("TableLayoutPanel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TableLayoutPanel2, resources.GetString("TableLayoutPanel2.HelpString"))
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.HelpProvider1.SetShowHelp(Me.TableLayoutPanel2, CType(resources.GetObject("TableLayoutPanel2.ShowHelp"), Boolean))
        '
        'Label58
        '
        resources.ApplyResources(Me.Label58, "Label58")
        Me.HelpProvider1.SetHelpKeyword(Me.Label58, resources.GetString("Label58.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label58, CType(resources.GetObject("Label58.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label58, resources.GetString("Label58.HelpString"))
        Me.Label58.Name = "Label58"
        Me.HelpProvider1.SetShowHelp(Me.Label58, CType(resources.GetObject("Label58.ShowHelp"), Boolean))
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.HelpProvider1.SetHelpKeyword(Me.Label51, resources.GetString("Label51.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label51, CType(resources.GetObject("Label51.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label51, resources.GetString("Label51.HelpString"))
        Me.Label51.Name = "Label51"
        Me.HelpProvider1.SetShowHelp(Me.Label51, CType(resources.GetObject("Label51.ShowHelp"), Boolean))
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.HelpProvider1.SetHelpKeyword(Me.Label52, resources.GetString("Label52.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label52, CType(resources.GetObject("Label52.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label52, resources.GetString("Label52.HelpString"))
        Me.Label52.Name = "Label52"
        Me.HelpProvider1.SetShowHelp(Me.Label52, CType(resources.GetObject("Label52.ShowHelp"), Boolean))
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.HelpProvider1.SetHelpKeyword(Me.Label53, resources.GetString("Label53.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label53, CType(resources.GetObject("Label53.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label53, resources.GetString("Label53.HelpString"))
        Me.Label53.Name = "Label53"
        Me.HelpProvider1.SetShowHelp(Me.Label53, CType(resources.GetObject("Label53.ShowHelp"), Boolean))
        '
        'Label54
        '
        resources.ApplyResources(Me.Label54, "Label54")
        Me.HelpProvider1.SetHelpKeyword(Me.Label54, resources.GetString("Label54.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label54, CType(resources.GetObject("Label54.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label54, resources.GetString("Label54.HelpString"))
        Me.Label54.Name = "Label54"
        Me.HelpProvider1.SetShowHelp(Me.Label54, CType(resources.GetObject("Label54.ShowHelp"), Boolean))
        '
        'Label55
        '
        resources.ApplyResources(Me.Label55, "Label55")
        Me.HelpProvider1.SetHelpKeyword(Me.Label55, resources.GetString("Label55.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label55, CType(resources.GetObject("Label55.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label55, resources.GetString("Label55.HelpString"))
        Me.Label55.Name = "Label55"
        Me.HelpProvider1.SetShowHelp(Me.Label55, CType(resources.GetObject("Label55.ShowHelp"), Boolean))
        '
        'Label56
        '
        resources.ApplyResources(Me.Label56, "Label56")
        Me.HelpProvider1.SetHelpKeyword(Me.Label56, resources.GetString("Label56.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label56, CType(resources.GetObject("Label56.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label56, resources.GetString("Label56.HelpString"))
        Me.Label56.Name = "Label56"
        Me.HelpProvider1.SetShowHelp(Me.Label56, CType(resources.GetObject("Label56.ShowHelp"), Boolean))
        '
        'txtBookPassword1
        '
        resources.ApplyResources(Me.txtBookPassword1, "txtBookPassword1")
        Me.HelpProvider1.SetHelpKeyword(Me.txtBookPassword1, resources.GetString("txtBookPassword1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtBookPassword1, CType(resources.GetObject("txtBookPassword1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtBookPassword1, resources.GetString("txtBookPassword1.HelpString"))
        Me.txtBookPassword1.Name = "txtBookPassword1"
        Me.HelpProvider1.SetShowHelp(Me.txtBookPassword1, CType(resources.GetObject("txtBookPassword1.ShowHelp"), Boolean))
        '
        'txtBookPassword2
        '
        resources.ApplyResources(Me.txtBookPassword2, "txtBookPassword2")
        Me.HelpProvider1.SetHelpKeyword(Me.txtBookPassword2, resources.GetString("txtBookPassword2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtBookPassword2, CType(resources.GetObject("txtBookPassword2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtBookPassword2, resources.GetString("txtBookPassword2.HelpString"))
        Me.txtBookPassword2.Name = "txtBookPassword2"
        Me.HelpProvider1.SetShowHelp(Me.txtBookPassword2, CType(resources.GetObject("txtBookPassword2.ShowHelp"), Boolean))
        '
        'txtBookPassword3
        '
        resources.ApplyResources(Me.txtBookPassword3, "txtBookPassword3")
        Me.HelpProvider1.SetHelpKeyword(Me.txtBookPassword3, resources.GetString("txtBookPassword3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtBookPassword3, CType(resources.GetObject("txtBookPassword3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtBookPassword3, resources.GetString("txtBookPassword3.HelpString"))
        Me.txtBookPassword3.Name = "txtBookPassword3"
        Me.HelpProvider1.SetShowHelp(Me.txtBookPassword3, CType(resources.GetObject("txtBookPassword3.ShowHelp"), Boolean))
        '
        'txtBookPassword4
        '
        resources.ApplyResources(Me.txtBookPassword4, "txtBookPassword4")
        Me.HelpProvider1.SetHelpKeyword(Me.txtBookPassword4, resources.GetString("txtBookPassword4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtBookPassword4, CType(resources.GetObject("txtBookPassword4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtBookPassword4, resources.GetString("txtBookPassword4.HelpString"))
        Me.txtBookPassword4.Name = "txtBookPassword4"
        Me.HelpProvider1.SetShowHelp(Me.txtBookPassword4, CType(resources.GetObject("txtBookPassword4.ShowHelp"), Boolean))
        '
        'txtBookPassword5
        '
        resources.ApplyResources(Me.txtBookPassword5, "txtBookPassword5")
        Me.HelpProvider1.SetHelpKeyword(Me.txtBookPassword5, resources.GetString("txtBookPassword5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtBookPassword5, CType(resources.GetObject("txtBookPassword5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtBookPassword5, resources.GetString("txtBookPassword5.HelpString"))
        Me.txtBookPassword5.Name = "txtBookPassword5"
        Me.HelpProvider1.SetShowHelp(Me.txtBookPassword5, CType(resources.GetObject("txtBookPassword5.ShowHelp"), Boolean))
        '
        'txtSheetPassword1
        '
        resources.ApplyResources(Me.txtSheetPassword1, "txtSheetPassword1")
        Me.HelpProvider1.SetHelpKeyword(Me.txtSheetPassword1, resources.GetString("txtSheetPassword1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSheetPassword1, CType(resources.GetObject("txtSheetPassword1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSheetPassword1, resources.GetString("txtSheetPassword1.HelpString"))
        Me.txtSheetPassword1.Name = "txtSheetPassword1"
        Me.HelpProvider1.SetShowHelp(Me.txtSheetPassword1, CType(resources.GetObject("txtSheetPassword1.ShowHelp"), Boolean))
        '
        'txtSheetPassword2
        '
        resources.ApplyResources(Me.txtSheetPassword2, "txtSheetPassword2")
        Me.HelpProvider1.SetHelpKeyword(Me.txtSheetPassword2, resources.GetString("txtSheetPassword2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSheetPassword2, CType(resources.GetObject("txtSheetPassword2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSheetPassword2, resources.GetString("txtSheetPassword2.HelpString"))
        Me.txtSheetPassword2.Name = "txtSheetPassword2"
        Me.HelpProvider1.SetShowHelp(Me.txtSheetPassword2, CType(resources.GetObject("txtSheetPassword2.ShowHelp"), Boolean))
        '
        'txtSheetPassword3
        '
        resources.ApplyResources(Me.txtSheetPassword3, "txtSheetPassword3")
        Me.HelpProvider1.SetHelpKeyword(Me.txtSheetPassword3, resources.GetString("txtSheetPassword3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSheetPassword3, CType(resources.GetObject("txtSheetPassword3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSheetPassword3, resources.GetString("txtSheetPassword3.HelpString"))
        Me.txtSheetPassword3.Name = "txtSheetPassword3"
        Me.HelpProvider1.SetShowHelp(Me.txtSheetPassword3, CType(resources.GetObject("txtSheetPassword3.ShowHelp"), Boolean))
        '
        'txtSheetPassword4
        '
        resources.ApplyResources(Me.txtSheetPassword4, "txtSheetPassword4")
        Me.HelpProvider1.SetHelpKeyword(Me.txtSheetPassword4, resources.GetString("txtSheetPassword4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSheetPassword4, CType(resources.GetObject("txtSheetPassword4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSheetPassword4, resources.GetString("txtSheetPassword4.HelpString"))
        Me.txtSheetPassword4.Name = "txtSheetPassword4"
        Me.HelpProvider1.SetShowHelp(Me.txtSheetPassword4, CType(resources.GetObject("txtSheetPassword4.ShowHelp"), Boolean))
        '
        'txtSheetPassword5
        '
        resources.ApplyResources(Me.txtSheetPassword5, "txtSheetPassword5")
        Me.HelpProvider1.SetHelpKeyword(Me.txtSheetPassword5, resources.GetString("txtSheetPassword5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSheetPassword5, CType(resources.GetObject("txtSheetPassword5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSheetPassword5, resources.GetString("txtSheetPassword5.HelpString"))
        Me.txtSheetPassword5.Name = "txtSheetPassword5"
        Me.HelpProvider1.SetShowHelp(Me.txtSheetPassword5, CType(resources.GetObject("txtSheetPassword5.ShowHelp"), Boolean))
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.HelpProvider1.SetHelpKeyword(Me.Label41, resources.GetString("Label41.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label41, CType(resources.GetObject("Label41.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label41, resources.GetString("Label41.HelpString"))
        Me.Label41.Name = "Label41"
        Me.HelpProvider1.SetShowHelp(Me.Label41, CType(resources.GetObject("Label41.ShowHelp"), Boolean))
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.HelpProvider1.SetHelpKeyword(Me.Label50, resources.GetString("Label50.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label50, CType(resources.GetObject("Label50.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label50, resources.GetString("Label50.HelpString"))
        Me.Label50.Name = "Label50"
        Me.HelpProvider1.SetShowHelp(Me.Label50, CType(resources.GetObject("Label50.ShowHelp"), Boolean))
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.Label40, resources.GetString("Label40.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label40, CType(resources.GetObject("Label40.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label40, resources.GetString("Label40.HelpString"))
        Me.Label40.Name = "Label40"
        Me.HelpProvider1.SetShowHelp(Me.Label40, CType(resources.GetObject("Label40.ShowHelp"), Boolean))
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label43, resources.GetString("Label43.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label43, CType(resources.GetObject("Label43.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label43, resources.GetString("Label43.HelpString"))
        Me.Label43.Name = "Label43"
        Me.HelpProvider1.SetShowHelp(Me.Label43, CType(resources.GetObject("Label43.ShowHelp"), Boolean))
        '
        'CmbReferToExternal
        '
        resources.ApplyResources(Me.CmbReferToExternal, "CmbReferToExternal")
        Me.CmbReferToExternal.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.CmbReferToExternal, resources.GetString("CmbReferToExternal.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmbReferToExternal, CType(resources.GetObject("CmbReferToExternal.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmbReferToExternal, resources.GetString("CmbReferToExternal.HelpString"))
        Me.CmbReferToExternal.Items.AddRange(New Object() {resources.GetString("CmbReferToExternal.Items"), resources.GetString("CmbReferToExternal.Items1")})
        Me.CmbReferToExternal.Name = "CmbReferToExternal"
        Me.HelpProvider1.SetShowHelp(Me.CmbReferToExternal, CType(resources.GetObject("CmbReferToExternal.ShowHelp"), Boolean))
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label49.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.Label49, resources.GetString("Label49.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label49, CType(resources.GetObject("Label49.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label49, resources.GetString("Label49.HelpString"))
        Me.Label49.Name = "Label49"
        Me.HelpProvider1.SetShowHelp(Me.Label49, CType(resources.GetObject("Label49.ShowHelp"), Boolean))
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.HelpProvider1.SetHelpKeyword(Me.Label48, resources.GetString("Label48.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label48, CType(resources.GetObject("Label48.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label48, resources.GetString("Label48.HelpString"))
        Me.Label48.Name = "Label48"
        Me.HelpProvider1.SetShowHelp(Me.Label48, CType(resources.GetObject("Label48.ShowHelp"), Boolean))
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.HelpProvider1.SetHelpKeyword(Me.Label42, resources.GetString("Label42.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label42, CType(resources.GetObject("Label42.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label42, resources.GetString("Label42.HelpString"))
        Me.Label42.Name = "Label42"
        Me.HelpProvider1.SetShowHelp(Me.Label42, CType(resources.GetObject("Label42.ShowHelp"), Boolean))
        '
        'ChkHighSpeedSheetNameReading
        '
        resources.ApplyResources(Me.ChkHighSpeedSheetNameReading, "ChkHighSpeedSheetNameReading")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkHighSpeedSheetNameReading, resources.GetString("ChkHighSpeedSheetNameReading.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkHighSpeedSheetNameReading, CType(resources.GetObject("ChkHighSpeedSheetNameReading.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkHighSpeedSheetNameReading, resources.GetString("ChkHighSpeedSheetNameReading.HelpString"))
        Me.ChkHighSpeedSheetNameReading.Name = "ChkHighSpeedSheetNameReading"
        Me.HelpProvider1.SetShowHelp(Me.ChkHighSpeedSheetNameReading, CType(resources.GetObject("ChkHighSpeedSheetNameReading.ShowHelp"), Boolean))
        Me.ChkHighSpeedSheetNameReading.UseVisualStyleBackColor = True
        '
        'CmbReferToRemote
        '
        resources.ApplyResources(Me.CmbReferToRemote, "CmbReferToRemote")
        Me.CmbReferToRemote.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.CmbReferToRemote, resources.GetString("CmbReferToRemote.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CmbReferToRemote, CType(resources.GetObject("CmbReferToRemote.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CmbReferToRemote, resources.GetString("CmbReferToRemote.HelpString"))
        Me.CmbReferToRemote.Items.AddRange(New Object() {resources.GetString("CmbReferToRemote.Items"), resources.GetString("CmbReferToRemote.Items1")})
        Me.CmbReferToRemote.Name = "CmbReferToRemote"
        Me.HelpProvider1.SetShowHelp(Me.CmbReferToRemote, CType(resources.GetObject("CmbReferToRemote.ShowHelp"), Boolean))
        '
        'ChkUpdateLinks
        '
        resources.ApplyResources(Me.ChkUpdateLinks, "ChkUpdateLinks")
        Me.HelpProvider1.SetHelpKeyword(Me.ChkUpdateLinks, resources.GetString("ChkUpdateLinks.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ChkUpdateLinks, CType(resources.GetObject("ChkUpdateLinks.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ChkUpdateLinks, resources.GetString("ChkUpdateLinks.HelpString"))
        Me.ChkUpdateLinks.Name = "ChkUpdateLinks"
        Me.HelpProvider1.SetShowHelp(Me.ChkUpdateLinks, CType(resources.GetObject("ChkUpdateLinks.ShowHelp"), Boolean))
        Me.ChkUpdateLinks.UseVisualStyleBackColor = True
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label46, resources.GetString("Label46.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label46, CType(resources.GetObject("Label46.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label46, resources.GetString("Label46.HelpString"))
        Me.Label46.Name = "Label46"
        Me.HelpProvider1.SetShowHelp(Me.Label46, CType(resources.GetObject("Label46.ShowHelp"), Boolean))
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label47.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.Label47, resources.GetString("Label47.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label47, CType(resources.GetObject("Label47.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label47, resources.GetString("Label47.HelpString"))
        Me.Label47.Name = "Label47"
        Me.HelpProvider1.SetShowHelp(Me.Label47, CType(resources.GetObject("Label47.ShowHelp"), Boolean))
        '
        'TabPage4
        '
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Controls.Add(Me.TextBox3)
        Me.TabPage4.Controls.Add(Me.TextBox2)
        Me.TabPage4.Controls.Add(Me.Label35)
        Me.TabPage4.Controls.Add(Me.Label34)
        Me.TabPage4.Controls.Add(Me.btnSelectFileEnd)
        Me.TabPage4.Controls.Add(Me.txtFileEnd)
        Me.TabPage4.Controls.Add(Me.Label36)
        Me.TabPage4.Controls.Add(Me.chkMacroExeEnd)
        Me.TabPage4.Controls.Add(Me.Label37)
        Me.TabPage4.Controls.Add(Me.Label38)
        Me.TabPage4.Controls.Add(Me.btnSelectFileStart)
        Me.TabPage4.Controls.Add(Me.txtFileStart)
        Me.TabPage4.Controls.Add(Me.Label33)
        Me.TabPage4.Controls.Add(Me.chkMacroExeStart)
        Me.TabPage4.Controls.Add(Me.Label31)
        Me.TabPage4.Controls.Add(Me.Label32)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage4, resources.GetString("TabPage4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage4, CType(resources.GetObject("TabPage4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage4, resources.GetString("TabPage4.HelpString"))
        Me.TabPage4.Name = "TabPage4"
        Me.HelpProvider1.SetShowHelp(Me.TabPage4, CType(resources.GetObject("TabPage4.ShowHelp"), Boolean))
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me.TextBox3, resources.GetString("TextBox3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TextBox3, CType(resources.GetObject("TextBox3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TextBox3, resources.GetString("TextBox3.HelpString"))
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.TextBox3, CType(resources.GetObject("TextBox3.ShowHelp"), Boolean))
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpProvider1.SetHelpKeyword(Me.TextBox2, resources.GetString("TextBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TextBox2, CType(resources.GetObject("TextBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TextBox2, resources.GetString("TextBox2.HelpString"))
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.TextBox2, CType(resources.GetObject("TextBox2.ShowHelp"), Boolean))
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.HelpProvider1.SetHelpKeyword(Me.Label35, resources.GetString("Label35.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label35, CType(resources.GetObject("Label35.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label35, resources.GetString("Label35.HelpString"))
        Me.Label35.Name = "Label35"
        Me.HelpProvider1.SetShowHelp(Me.Label35, CType(resources.GetObject("Label35.ShowHelp"), Boolean))
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.HelpProvider1.SetHelpKeyword(Me.Label34, resources.GetString("Label34.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label34, CType(resources.GetObject("Label34.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label34, resources.GetString("Label34.HelpString"))
        Me.Label34.Name = "Label34"
        Me.HelpProvider1.SetShowHelp(Me.Label34, CType(resources.GetObject("Label34.ShowHelp"), Boolean))
        '
        'btnSelectFileEnd
        '
        resources.ApplyResources(Me.btnSelectFileEnd, "btnSelectFileEnd")
        Me.HelpProvider1.SetHelpKeyword(Me.btnSelectFileEnd, resources.GetString("btnSelectFileEnd.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSelectFileEnd, CType(resources.GetObject("btnSelectFileEnd.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSelectFileEnd, resources.GetString("btnSelectFileEnd.HelpString"))
        Me.btnSelectFileEnd.Name = "btnSelectFileEnd"
        Me.HelpProvider1.SetShowHelp(Me.btnSelectFileEnd, CType(resources.GetObject("btnSelectFileEnd.ShowHelp"), Boolean))
        Me.btnSelectFileEnd.UseVisualStyleBackColor = True
        '
        'txtFileEnd
        '
        resources.ApplyResources(Me.txtFileEnd, "txtFileEnd")
        Me.HelpProvider1.SetHelpKeyword(Me.txtFileEnd, resources.GetString("txtFileEnd.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtFileEnd, CType(resources.GetObject("txtFileEnd.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtFileEnd, resources.GetString("txtFileEnd.HelpString"))
        Me.txtFileEnd.Name = "txtFileEnd"
        Me.HelpProvider1.SetShowHelp(Me.txtFileEnd, CType(resources.GetObject("txtFileEnd.ShowHelp"), Boolean))
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.HelpProvider1.SetHelpKeyword(Me.Label36, resources.GetString("Label36.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label36, CType(resources.GetObject("Label36.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label36, resources.GetString("Label36.HelpString"))
        Me.Label36.Name = "Label36"
        Me.HelpProvider1.SetShowHelp(Me.Label36, CType(resources.GetObject("Label36.ShowHelp"), Boolean))
        '
        'chkMacroExeEnd
        '
        resources.ApplyResources(Me.chkMacroExeEnd, "chkMacroExeEnd")
        Me.HelpProvider1.SetHelpKeyword(Me.chkMacroExeEnd, resources.GetString("chkMacroExeEnd.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkMacroExeEnd, CType(resources.GetObject("chkMacroExeEnd.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkMacroExeEnd, resources.GetString("chkMacroExeEnd.HelpString"))
        Me.chkMacroExeEnd.Name = "chkMacroExeEnd"
        Me.HelpProvider1.SetShowHelp(Me.chkMacroExeEnd, CType(resources.GetObject("chkMacroExeEnd.ShowHelp"), Boolean))
        Me.chkMacroExeEnd.UseVisualStyleBackColor = True
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label37, resources.GetString("Label37.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label37, CType(resources.GetObject("Label37.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label37, resources.GetString("Label37.HelpString"))
        Me.Label37.Name = "Label37"
        Me.HelpProvider1.SetShowHelp(Me.Label37, CType(resources.GetObject("Label37.ShowHelp"), Boolean))
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.Label38, resources.GetString("Label38.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label38, CType(resources.GetObject("Label38.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label38, resources.GetString("Label38.HelpString"))
        Me.Label38.Name = "Label38"
        Me.HelpProvider1.SetShowHelp(Me.Label38, CType(resources.GetObject("Label38.ShowHelp"), Boolean))
        '
        'btnSelectFileStart
        '
        resources.ApplyResources(Me.btnSelectFileStart, "btnSelectFileStart")
        Me.HelpProvider1.SetHelpKeyword(Me.btnSelectFileStart, resources.GetString("btnSelectFileStart.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSelectFileStart, CType(resources.GetObject("btnSelectFileStart.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSelectFileStart, resources.GetString("btnSelectFileStart.HelpString"))
        Me.btnSelectFileStart.Name = "btnSelectFileStart"
        Me.HelpProvider1.SetShowHelp(Me.btnSelectFileStart, CType(resources.GetObject("btnSelectFileStart.ShowHelp"), Boolean))
        Me.btnSelectFileStart.UseVisualStyleBackColor = True
        '
        'txtFileStart
        '
        resources.ApplyResources(Me.txtFileStart, "txtFileStart")
        Me.HelpProvider1.SetHelpKeyword(Me.txtFileStart, resources.GetString("txtFileStart.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtFileStart, CType(resources.GetObject("txtFileStart.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtFileStart, resources.GetString("txtFileStart.HelpString"))
        Me.txtFileStart.Name = "txtFileStart"
        Me.HelpProvider1.SetShowHelp(Me.txtFileStart, CType(resources.GetObject("txtFileStart.ShowHelp"), Boolean))
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.HelpProvider1.SetHelpKeyword(Me.Label33, resources.GetString("Label33.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label33, CType(resources.GetObject("Label33.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label33, resources.GetString("Label33.HelpString"))
        Me.Label33.Name = "Label33"
        Me.HelpProvider1.SetShowHelp(Me.Label33, CType(resources.GetObject("Label33.ShowHelp"), Boolean))
        '
        'chkMacroExeStart
        '
        resources.ApplyResources(Me.chkMacroExeStart, "chkMacroExeStart")
        Me.HelpProvider1.SetHelpKeyword(Me.chkMacroExeStart, resources.GetString("chkMacroExeStart.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkMacroExeStart, CType(resources.GetObject("chkMacroExeStart.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkMacroExeStart, resources.GetString("chkMacroExeStart.HelpString"))
        Me.chkMacroExeStart.Name = "chkMacroExeStart"
        Me.HelpProvider1.SetShowHelp(Me.chkMacroExeStart, CType(resources.GetObject("chkMacroExeStart.ShowHelp"), Boolean))
        Me.chkMacroExeStart.UseVisualStyleBackColor = True
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.HelpProvider1.SetHelpKeyword(Me.Label31, resources.GetString("Label31.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label31, CType(resources.GetObject("Label31.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label31, resources.GetString("Label31.HelpString"))
        Me.Label31.Name = "Label31"
        Me.HelpProvider1.SetShowHelp(Me.Label31, CType(resources.GetObject("Label31.ShowHelp"), Boolean))
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.Label32, resources.GetString("Label32.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label32, CType(resources.GetObject("Label32.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label32, resources.GetString("Label32.HelpString"))
        Me.Label32.Name = "Label32"
        Me.HelpProvider1.SetShowHelp(Me.Label32, CType(resources.GetObject("Label32.ShowHelp"), Boolean))
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.HelpProvider1.SetHelpKeyword(Me.Label14, resources.GetString("Label14.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label14, CType(resources.GetObject("Label14.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label14, resources.GetString("Label14.HelpString"))
        Me.Label14.Name = "Label14"
        Me.HelpProvider1.SetShowHelp(Me.Label14, CType(resources.GetObject("Label14.ShowHelp"), Boolean))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HelpProvider1.SetHelpKeyword(Me.Label15, resources.GetString("Label15.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label15, CType(resources.GetObject("Label15.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label15, resources.GetString("Label15.HelpString"))
        Me.Label15.Name = "Label15"
        Me.HelpProvider1.SetShowHelp(Me.Label15, CType(resources.GetObject("Label15.ShowHelp"), Boolean))
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox1, resources.GetString("CheckBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox1, CType(resources.GetObject("CheckBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox1, resources.GetString("CheckBox1.HelpString"))
        Me.CheckBox1.Name = "CheckBox1"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox1, CType(resources.GetObject("CheckBox1.ShowHelp"), Boolean))
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        resources.ApplyResources(Me.NumericUpDown1, "NumericUpDown1")
        Me.HelpProvider1.SetHelpKeyword(Me.NumericUpDown1, resources.GetString("NumericUpDown1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NumericUpDown1, CType(resources.GetObject("NumericUpDown1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NumericUpDown1, resources.GetString("NumericUpDown1.HelpString"))
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.HelpProvider1.SetShowHelp(Me.NumericUpDown1, CType(resources.GetObject("NumericUpDown1.ShowHelp"), Boolean))
        Me.NumericUpDown1.Value = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox2, resources.GetString("CheckBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox2, CType(resources.GetObject("CheckBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox2, resources.GetString("CheckBox2.HelpString"))
        Me.CheckBox2.Name = "CheckBox2"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox2, CType(resources.GetObject("CheckBox2.ShowHelp"), Boolean))
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.HelpProvider1.SetHelpKeyword(Me.Label16, resources.GetString("Label16.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label16, CType(resources.GetObject("Label16.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label16, resources.GetString("Label16.HelpString"))
        Me.Label16.Name = "Label16"
        Me.HelpProvider1.SetShowHelp(Me.Label16, CType(resources.GetObject("Label16.ShowHelp"), Boolean))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.HelpProvider1.SetHelpKeyword(Me.Label17, resources.GetString("Label17.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label17, CType(resources.GetObject("Label17.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label17, resources.GetString("Label17.HelpString"))
        Me.Label17.Name = "Label17"
        Me.HelpProvider1.SetShowHelp(Me.Label17, CType(resources.GetObject("Label17.ShowHelp"), Boolean))
        '
        'NumericUpDown2
        '
        resources.ApplyResources(Me.NumericUpDown2, "NumericUpDown2")
        Me.HelpProvider1.SetHelpKeyword(Me.NumericUpDown2, resources.GetString("NumericUpDown2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NumericUpDown2, CType(resources.GetObject("NumericUpDown2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NumericUpDown2, resources.GetString("NumericUpDown2.HelpString"))
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.HelpProvider1.SetShowHelp(Me.NumericUpDown2, CType(resources.GetObject("NumericUpDown2.ShowHelp"), Boolean))
        Me.NumericUpDown2.Value = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'CheckBox3
        '
        resources.ApplyResources(Me.CheckBox3, "CheckBox3")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox3, resources.GetString("CheckBox3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox3, CType(resources.GetObject("CheckBox3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox3, resources.GetString("CheckBox3.HelpString"))
        Me.CheckBox3.Name = "CheckBox3"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox3, CType(resources.GetObject("CheckBox3.ShowHelp"), Boolean))
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        resources.ApplyResources(Me.CheckBox4, "CheckBox4")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox4, resources.GetString("CheckBox4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox4, CType(resources.GetObject("CheckBox4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox4, resources.GetString("CheckBox4.HelpString"))
        Me.CheckBox4.Name = "CheckBox4"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox4, CType(resources.GetObject("CheckBox4.ShowHelp"), Boolean))
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'NumericUpDown3
        '
        resources.ApplyResources(Me.NumericUpDown3, "NumericUpDown3")
        Me.HelpProvider1.SetHelpKeyword(Me.NumericUpDown3, resources.GetString("NumericUpDown3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.NumericUpDown3, CType(resources.GetObject("NumericUpDown3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.NumericUpDown3, resources.GetString("NumericUpDown3.HelpString"))
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.HelpProvider1.SetShowHelp(Me.NumericUpDown3, CType(resources.GetObject("NumericUpDown3.ShowHelp"), Boolean))
        Me.NumericUpDown3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox5
        '
        resources.ApplyResources(Me.CheckBox5, "CheckBox5")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox5, resources.GetString("CheckBox5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox5, CType(resources.GetObject("CheckBox5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox5, resources.GetString("CheckBox5.HelpString"))
        Me.CheckBox5.Name = "CheckBox5"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox5, CType(resources.GetObject("CheckBox5.ShowHelp"), Boolean))
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.HelpProvider1.SetHelpKeyword(Me.Label18, resources.GetString("Label18.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label18, CType(resources.GetObject("Label18.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label18, resources.GetString("Label18.HelpString"))
        Me.Label18.Name = "Label18"
        Me.HelpProvider1.SetShowHelp(Me.Label18, CType(resources.GetObject("Label18.ShowHelp"), Boolean))
        '
        'CheckBox6
        '
        resources.ApplyResources(Me.CheckBox6, "CheckBox6")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox6, resources.GetString("CheckBox6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox6, CType(resources.GetObject("CheckBox6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox6, resources.GetString("CheckBox6.HelpString"))
        Me.CheckBox6.Name = "CheckBox6"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox6, CType(resources.GetObject("CheckBox6.ShowHelp"), Boolean))
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.HelpProvider1.SetHelpKeyword(Me.Label19, resources.GetString("Label19.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label19, CType(resources.GetObject("Label19.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label19, resources.GetString("Label19.HelpString"))
        Me.Label19.Name = "Label19"
        Me.HelpProvider1.SetShowHelp(Me.Label19, CType(resources.GetObject("Label19.ShowHelp"), Boolean))
        '
        'CheckBox7
        '
        resources.ApplyResources(Me.CheckBox7, "CheckBox7")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox7, resources.GetString("CheckBox7.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox7, CType(resources.GetObject("CheckBox7.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox7, resources.GetString("CheckBox7.HelpString"))
        Me.CheckBox7.Name = "CheckBox7"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox7, CType(resources.GetObject("CheckBox7.ShowHelp"), Boolean))
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("ComboBox1.AutoCompleteCustomSource"), resources.GetString("ComboBox1.AutoCompleteCustomSource1")})
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.ComboBox1, resources.GetString("ComboBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ComboBox1, CType(resources.GetObject("ComboBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ComboBox1, resources.GetString("ComboBox1.HelpString"))
        Me.ComboBox1.Items.AddRange(New Object() {resources.GetString("ComboBox1.Items"), resources.GetString("ComboBox1.Items1")})
        Me.ComboBox1.Name = "ComboBox1"
        Me.HelpProvider1.SetShowHelp(Me.ComboBox1, CType(resources.GetObject("ComboBox1.ShowHelp"), Boolean))
        '
        'CheckBox8
        '
        resources.ApplyResources(Me.CheckBox8, "CheckBox8")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox8, resources.GetString("CheckBox8.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox8, CType(resources.GetObject("CheckBox8.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox8, resources.GetString("CheckBox8.HelpString"))
        Me.CheckBox8.Name = "CheckBox8"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox8, CType(resources.GetObject("CheckBox8.ShowHelp"), Boolean))
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.HelpProvider1.SetHelpKeyword(Me.Label20, resources.GetString("Label20.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label20, CType(resources.GetObject("Label20.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label20, resources.GetString("Label20.HelpString"))
        Me.Label20.Name = "Label20"
        Me.HelpProvider1.SetShowHelp(Me.Label20, CType(resources.GetObject("Label20.ShowHelp"), Boolean))
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.HelpProvider1.SetHelpKeyword(Me.TextBox1, resources.GetString("TextBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TextBox1, CType(resources.GetObject("TextBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TextBox1, resources.GetString("TextBox1.HelpString"))
        Me.TextBox1.Name = "TextBox1"
        Me.HelpProvider1.SetShowHelp(Me.TextBox1, CType(resources.GetObject("TextBox1.ShowHelp"), Boolean))
        '
        'CheckBox9
        '
        resources.ApplyResources(Me.CheckBox9, "CheckBox9")
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBox9, resources.GetString("CheckBox9.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBox9, CType(resources.GetObject("CheckBox9.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CheckBox9, resources.GetString("CheckBox9.HelpString"))
        Me.CheckBox9.Name = "CheckBox9"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox9, CType(resources.GetObject("CheckBox9.ShowHelp"), Boolean))
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'lvOption
        '
        resources.ApplyResources(Me.lvOption, "lvOption")
        Me.lvOption.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvOption.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lvOption.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.HelpProvider1.SetHelpKeyword(Me.lvOption, resources.GetString("lvOption.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lvOption, CType(resources.GetObject("lvOption.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lvOption, resources.GetString("lvOption.HelpString"))
        Me.lvOption.HideSelection = False
        Me.lvOption.MultiSelect = False
        Me.lvOption.Name = "lvOption"
        Me.HelpProvider1.SetShowHelp(Me.lvOption, CType(resources.GetObject("lvOption.ShowHelp"), Boolean))
        Me.lvOption.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvOption.TileSize = New System.Drawing.Size(188, 25)
        Me.lvOption.UseCompatibleStateImageBehavior = False
        Me.lvOption.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.HelpProvider1.SetHelpKeyword(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.HelpString"))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規作成NToolStripMenuItem, Me.コピーCToolStripMenuItem, Me.削除ToolStripMenuItem, Me.名前の変更ToolStripMenuItem, Me.ToolStripMenuItem1, Me.エクスポートEToolStripMenuItem, Me.インポートIToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.ShowHelp"), Boolean))
        '
        '新規作成NToolStripMenuItem
        '
        resources.ApplyResources(Me.新規作成NToolStripMenuItem, "新規作成NToolStripMenuItem")
        Me.新規作成NToolStripMenuItem.Name = "新規作成NToolStripMenuItem"
        '
        'コピーCToolStripMenuItem
        '
        resources.ApplyResources(Me.コピーCToolStripMenuItem, "コピーCToolStripMenuItem")
        Me.コピーCToolStripMenuItem.Name = "コピーCToolStripMenuItem"
        '
        '削除ToolStripMenuItem
        '
        resources.ApplyResources(Me.削除ToolStripMenuItem, "削除ToolStripMenuItem")
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        '
        '名前の変更ToolStripMenuItem
        '
        resources.ApplyResources(Me.名前の変更ToolStripMenuItem, "名前の変更ToolStripMenuItem")
        Me.名前の変更ToolStripMenuItem.Name = "名前の変更ToolStripMenuItem"
        '
        'ToolStripMenuItem1
        '
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        '
        'エクスポートEToolStripMenuItem
        '
        resources.ApplyResources(Me.エクスポートEToolStripMenuItem, "エクスポートEToolStripMenuItem")
        Me.エクスポートEToolStripMenuItem.Name = "エクスポートEToolStripMenuItem"
        '
        'インポートIToolStripMenuItem
        '
        resources.ApplyResources(Me.インポートIToolStripMenuItem, "インポートIToolStripMenuItem")
        Me.インポートIToolStripMenuItem.Name = "インポートIToolStripMenuItem"
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'ComboBox2
        '
        resources.ApplyResources(Me.ComboBox2, "ComboBox2")
        Me.ComboBox2.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("ComboBox2.AutoCompleteCustomSource"), resources.GetString("ComboBox2.AutoCompleteCustomSource1")})
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.ComboBox2, resources.GetString("ComboBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ComboBox2, CType(resources.GetObject("ComboBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ComboBox2, resources.GetString("ComboBox2.HelpString"))
        Me.ComboBox2.Items.AddRange(New Object() {resources.GetString("ComboBox2.Items"), resources.GetString("ComboBox2.Items1")})
        Me.ComboBox2.Name = "ComboBox2"
        Me.HelpProvider1.SetShowHelp(Me.ComboBox2, CType(resources.GetObject("ComboBox2.ShowHelp"), Boolean))
        '
        'FrmOption
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.lvOption)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOption"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.UpdwnSaveResultCnt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.UpdwnAgreeRatio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
