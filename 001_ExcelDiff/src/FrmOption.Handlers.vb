' Handles the events of the options dialog, which edits a list of named option sets held in
' objOptionList and shown in lvOption. Selecting a list entry fills every control from its
' clsOption through readMemoryOption. Changes to colors or checkboxes go back into the same
' clsOption at once through writeMemoryOption, and set updateFlag so that the Apply button is
' enabled. The flag disableChangeReadMemory is raised while readMemoryOption fills the controls.
' This stops all_CheckedChanged from writing half-loaded form state back into the option. The five
' display colors are kept in mCol_CellColor and mCol_FontColor, one entry per row of
' DataGridView1.
Namespace ExcelDiff
Partial Public Class FrmOption
    Inherits System.Windows.Forms.Form


	''' <summary>
	''' Shared by the cell-color and font-color buttons; each button's BackColor always mirrors the
	''' current grid row's entry, because DataGridView1_CurrentCellChanged keeps them in sync.
	''' </summary>
	Private Sub ColorButton_Click(ByVal sender As Object, ByVal e As EventArgs) _
	Handles CmdColorCell.Click, CmdColorStrings.Click
		
		Dim selectRow As Integer 'DataGridView1.CurrentRow.Index [ 2010/10/05 Add ]
		Dim wk_Color As Color

		' Row index picks the array slot, so row 2 edits mCol_CellColor(2), which is later saved
		' as Col_CellColor3.
		selectRow = DataGridView1.CurrentRow.Index

		' sender is typed Object, so BackColor is resolved at run time on whichever button was
		' clicked.
		ColorDialog1.Color = CType(sender.BackColor, Color)
		' Any result other than Cancel is taken as a confirmed choice.
		If ColorDialog1.ShowDialog <> DialogResult.Cancel Then
			sender.BackColor = ColorDialog1.Color
			' Both arrays are rewritten from the two buttons. The untouched button still holds the
			' row's stored color, so only the clicked one actually changes.
			mCol_CellColor(selectRow) = CmdColorCell.BackColor.ToArgb
			mCol_FontColor(selectRow) = CmdColorStrings.BackColor.ToArgb
			' Column 1 of the row previews the pair, as background and text color.
			DataGridView1.CurrentRow.Cells(1).Style.BackColor = Color.FromArgb(mCol_CellColor(selectRow))
			DataGridView1.CurrentRow.Cells(1).Style.ForeColor = Color.FromArgb(mCol_FontColor(selectRow))
            'クリックされたセルの背景色、文字色は青色（選択された部分の色）に変更する必要有り [ 2010/10/14 Add ]
            DataGridView1.CurrentRow.Cells(1).Style.SelectionBackColor = Color.FromArgb(mCol_CellColor(selectRow))
            ' Selection colors are set to the same values so the selected cell still previews its
            ' own colors instead of the grid's highlight.
            DataGridView1.CurrentRow.Cells(1).Style.SelectionForeColor = Color.FromArgb(mCol_FontColor(selectRow))

			' Marks the form as changed, enables Apply, and stores the new colors into the current
			' option straight away.
			updateFlag = True
			updateEnableDisable()
			writeMemoryOption(optionName)

		End If

	End Sub

	''' <summary>
	''' Resets all five color pairs, not only the selected row, to the values a newly constructed
	''' clsOption carries.
	''' </summary>
	Private Sub CmdColorInit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdColorInit.Click
		
        Dim selectRow As Integer
		' A fresh clsOption is used only as a source of its initial color properties and is never
		' added to objOptionList.
		Dim objOp As New clsOption

		selectRow = DataGridView1.CurrentRow.Index

		' Index n of the arrays pairs with property number n+1, for example index 0 with
		' Col_CellColor1.
		mCol_CellColor(0) = objOp.Col_CellColor1
		mCol_FontColor(0) = objOp.Col_FontColor1
		mCol_CellColor(1) = objOp.Col_CellColor2
		mCol_FontColor(1) = objOp.Col_FontColor2
		mCol_CellColor(2) = objOp.Col_CellColor3
		mCol_FontColor(2) = objOp.Col_FontColor3
		mCol_CellColor(3) = objOp.Col_CellColor4
		mCol_FontColor(3) = objOp.Col_FontColor4
		mCol_CellColor(4) = objOp.Col_CellColor5
		mCol_FontColor(4) = objOp.Col_FontColor5

        'クリックされたセルの背景色、文字色は青色（選択された部分の色）に変更する必要有り [ 2010/10/14 Add ]
		For i As Integer = 0 To UBound(mCol_CellColor)
			' Repaints every row's preview cell, including selection colors, from the reset
			' arrays.
			DataGridView1.Rows(i).Cells(1).Style.BackColor = Color.FromArgb(mCol_CellColor(i))
			DataGridView1.Rows(i).Cells(1).Style.ForeColor = Color.FromArgb(mCol_FontColor(i))
            DataGridView1.Rows(i).Cells(1).Style.SelectionBackColor = Color.FromArgb(mCol_CellColor(i))
            DataGridView1.Rows(i).Cells(1).Style.SelectionForeColor = Color.FromArgb(mCol_FontColor(i))
		Next

        'ラベルの色変更 [ 2010/10/05 Add ]
		CmdColorCell.BackColor = Color.FromArgb(mCol_CellColor(selectRow))
		CmdColorStrings.BackColor = Color.FromArgb(mCol_FontColor(selectRow))

		updateFlag = True
		updateEnableDisable()
		writeMemoryOption(optionName)

	End Sub

	''' <summary>
	''' Keeps the two color buttons showing the colors of whichever row became current, which
	''' ColorButton_Click relies on.
	''' </summary>
	Private Sub DataGridView1_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) _
	Handles DataGridView1.CurrentCellChanged
		Dim selectRow As Integer

		selectRow = DataGridView1.CurrentRow.Index

        ' ラベルの色(ExcelTopの差異セル一覧選択色）を更新する 2010/10/01 Add 
		CmdColorCell.BackColor = Color.FromArgb(mCol_CellColor(selectRow))
		CmdColorStrings.BackColor = Color.FromArgb(mCol_FontColor(selectRow))

    End Sub

	Private Sub CmdResultFolderSelect_Click(ByVal sender As Object, ByVal e As EventArgs) _
	Handles CmdResultFolderSelect.Click
		' The dialog starts in the folder already typed in TxtResultFolder if it exists. Otherwise
		' it starts in an ExcelDiff folder under the user's documents folder, and failing that in
		' the documents folder itself.
		Using objf As New FolderBrowserDialog()

			objf.Description = My.Resources.msg_SelectFolder
			objf.RootFolder = Environment.SpecialFolder.Desktop

			If My.Computer.FileSystem.DirectoryExists(TxtResultFolder.Text) Then
				objf.SelectedPath = TxtResultFolder.Text
			Else
				Dim sAlfDefault As String
				sAlfDefault = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\ExcelDiff"
				If My.Computer.FileSystem.DirectoryExists(sAlfDefault) Then
					objf.SelectedPath = sAlfDefault
				Else
					objf.SelectedPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
				End If

			End If
			objf.ShowNewFolderButton = True
			' The text box changes only when the user confirms with OK; cancelling leaves the
			' typed path as it was.
			If objf.ShowDialog(Me) = _
			DialogResult.OK Then
				TxtResultFolder.Text = objf.SelectedPath
			End If
		End Using

	End Sub

	''' <summary>フォーマットファイルの設定変更( 比較結果出力ファイルフォーマット )</summary>
	''' <remarks></remarks>
	''' <history>
	''' 2010/06/30  Excel2003以下は、xls形式のみ [ 2010/09/01 ]
	''' </history>
	Private Sub cmbResultFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
	Handles cmbResultFormat.SelectedIndexChanged, cmbResultFileName.SelectedIndexChanged

		' Excel below 2007 cannot take the xlsm format, so the format is put back to xls.
		' Setting it raises this event again, which then passes the check.
		If FrmMainParent.objExcel.GetVersion() < eExcel.Excel2007 Then
			'Excel2003以下は、xls形式のみ [ 2010/09/01 ]
			If Me.cmbResultFormat.SelectedIndex = eResultFormat.xlsm Then
				' Setting SelectedIndex below raises this handler again, and xls then passes the
				' check without a second message.
				MsgBox(My.Resources.msg_ExcelVerIsOld)
				Me.cmbResultFormat.SelectedIndex = eResultFormat.xls
			End If
		End If

	End Sub

	''' <summary>
	''' Change handler for option checkboxes; it has no Handles clause, so whatever wires it up
	''' decides which controls reach it.
	''' </summary>
	Private Sub all_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		
		' Skips the write while readMemoryOption is filling the controls. Otherwise the first
		' Checked assignment there would store the remaining, not-yet-loaded control values into
		' the option.
		If disableChangeReadMemory Then Exit Sub

		' The message shows only when chkCellProperty itself raised the event and has just become
		' checked; unchecking it or changing other boxes shows nothing.
		If chkCellProperty.Checked = True _
		AndAlso chkCellProperty.Name = sender.name Then
			MsgBox(My.Resources.msg_ProperyChecked, MsgBoxStyle.Information)
		End If

		updateFlag = True
		updateEnableDisable()
		writeMemoryOption(optionName)
	End Sub

	''' <summary>
	''' If the user clears a numeric box, the text is put back to the control's current Value, so
	''' the box is never left empty on leaving.
	''' </summary>
	Private Sub allNumericUpdown_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
		If sender.Text = "" Then
			sender.Text = sender.Value
		End If
	End Sub

	Private Sub lvOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) _
	Handles lvOption.SelectedIndexChanged
		' Takes the first selected item. With nothing selected, optionName keeps its previous
		' value.
		For Each itm As ListViewItem In lvOption.Items
			If itm.Selected Then
				optionName = itm.Text
				Exit For
			End If
		Next

		' Falls back to the first list entry only when no option name has ever been set.
		If optionName = "" Then optionName = lvOption.Items(0).Text

		' Loads the option only if it exists in the dictionary; for an unknown name the controls
		' keep their current values.
		If objOptionList.Dic.ContainsKey(optionName) Then readMemoryOption(optionName)

		updateEnableDisable()
	End Sub

	Private Sub 新規作成NToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 新規作成NToolStripMenuItem.Click

		Dim strNewOption As String
		' Cancelling the InputBox also returns an empty string, so both cancel and blank input end
		' here.
		strNewOption = InputBox(My.Resources.msg_SelectOptionName)

		If strNewOption = "" Then Exit Sub

		Dim blnCheck As Boolean
		' The list entry is added only when objOptionList accepts the new name.
		blnCheck = objOptionList.CreateOption(strNewOption)
		If blnCheck = False Then Exit Sub

		lvOption.Items.Add(strNewOption)

	End Sub

	Private Sub 削除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) _
	Handles 削除ToolStripMenuItem.Click
		If lvOption.SelectedItems.Count = 0 Then Exit Sub

		Dim DeleteName As String

		DeleteName = lvOption.SelectedItems(0).Text
		' The standard option is protected from deletion, checked by its resource name before any
		' prompt.
		If DeleteName = My.Resources.file_OptionStandard Then
			MsgBox(clsMsg.GetErrText(My.Resources.msg_CanNotDelete, DeleteName), MsgBoxStyle.Exclamation)
			Exit Sub
		End If

		Dim result As MsgBoxResult
		result = MsgBox(clsMsg.GetErrText(My.Resources.msg_ConfirmDelete, DeleteName), MsgBoxStyle.Question + MsgBoxStyle.OkCancel)
		If result <> MsgBoxResult.Ok Then Exit Sub

		Dim blnCheck As Boolean
		' The list item is removed only after objOptionList reports a successful delete, so list
		' and dictionary stay in step.
		blnCheck = objOptionList.DeleteOption(DeleteName)
		If blnCheck = False Then Exit Sub

		Dim itm As ListViewItem

		For Each itm In lvOption.Items
			If itm.Text = DeleteName Then
				itm.Remove()
				Exit For
			End If
		Next

		' Selecting the first entry raises SelectedIndexChanged, which loads that option into the
		' form.
		lvOption.Items.Item(0).Selected = True
	End Sub

	Private Sub コピーCToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) _
	Handles コピーCToolStripMenuItem.Click
		If lvOption.SelectedItems.Count = 0 Then Exit Sub

		Dim strCopy As String

		strCopy = lvOption.SelectedItems(0).Text

		Dim strNewOption As String
		' The second InputBox argument is the dialog title, so the title reads as the copy label
		' followed by the source option's name.
		strNewOption = InputBox(My.Resources.msg_SelectOptionName, My.Resources.const_Copy & strCopy)
		If strNewOption = "" Then Exit Sub

		Dim blnCheck As Boolean
		blnCheck = objOptionList.CopyOption(strCopy, strNewOption)
		If blnCheck = False Then Exit Sub

		lvOption.Items.Add(strNewOption)

	End Sub

	Private Sub 名前の変更ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) _
	Handles 名前の変更ToolStripMenuItem.Click

		If lvOption.SelectedItems.Count = 0 Then Exit Sub

		Dim strBeforeName As String, strAfterName As String
		strBeforeName = lvOption.SelectedItems(0).Text

		' The standard option cannot be renamed either.
		If strBeforeName = My.Resources.file_OptionStandard Then
			MsgBox(clsMsg.GetErrText(My.Resources.msg_reservedName, strBeforeName), MsgBoxStyle.Exclamation)
			Exit Sub
		End If


		' The third argument pre-fills the input with the current name; an emptied or cancelled
		' input aborts.
		strAfterName = InputBox(My.Resources.msg_SelectOptionName, , strBeforeName)
		If strAfterName = "" Then Exit Sub

		Dim blnCheck As Boolean
		blnCheck = objOptionList.RenameOption(strBeforeName, strAfterName)
		If blnCheck = False Then Exit Sub

		Dim itm As ListViewItem

		' Selection moves to the standard entry before the renamed item is removed, so a valid
		' option is selected afterwards.
		For Each itm In lvOption.Items
			If itm.Text = My.Resources.file_OptionStandard Then
				itm.Selected = True
			End If
		Next

		' The new name is appended at the end of the list rather than put in the old item's
		' position; the old item is removed afterwards.
		lvOption.Items.Add(strAfterName)

		For Each itm In lvOption.Items
			If itm.Text = strBeforeName Then
				itm.Remove()
				Exit For
			End If
		Next
	End Sub

	Private Sub エクスポートEToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) _
	Handles エクスポートEToolStripMenuItem.Click

		If lvOption.SelectedItems.Count = 0 Then Exit Sub

		Dim sfb As New SaveFileDialog
		Dim strExport As String
		Dim ret As Boolean

		strExport = lvOption.SelectedItems(0).Text

		' The standard option's suggested export file name becomes option.xml instead of its
		' display name.
		If strExport = My.Resources.file_OptionStandard Then strExport = "option"
		sfb.FileName = strExport & ".xml"
		sfb.Filter = My.Resources.FilterOption
		sfb.Title = My.Resources.msg_selectExportFolder
		sfb.RestoreDirectory = True
		sfb.OverwritePrompt = True
		sfb.CheckPathExists = True

		' Exports only when the user confirms a target file; the dialog has already asked about
		' overwriting.
		If sfb.ShowDialog() = DialogResult.OK Then
			ret = objOptionList.ExportOption(strExport, sfb.FileName)
		End If

	End Sub

	Private Sub btnSelectFileStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _
	btnSelectFileStart.Click, btnSelectFileEnd.Click
		Dim ofb As New OpenFileDialog()

		ofb.Filter = My.Resources.FilterExcel
		ofb.RestoreDirectory = True

		If ofb.ShowDialog() = DialogResult.OK Then
			' One handler serves both browse buttons, so the sender's Name decides which text box
			' gets the chosen path.
			Select Case sender.Name
				Case btnSelectFileStart.Name
					txtFileStart.Text = ofb.FileName

				Case btnSelectFileEnd.Name
					txtFileEnd.Text = ofb.FileName

			End Select

		End If
	End Sub

	''' <summary>
	''' Enables each dependent control from its parent checkbox, and enables Apply only after a
	''' change has been recorded in updateFlag.
	''' </summary>
	Private Sub updateEnableDisable()
		TxtIgnoreUserString.Enabled = ChkIgnoreUserString.Checked
		chkFont.Enabled = chkCellProperty.Checked
		chkFontSize.Enabled = chkCellProperty.Checked
		chkFontColor.Enabled = chkCellProperty.Checked
		chkCellColor.Enabled = chkCellProperty.Checked
		chkTorikeshi.Enabled = chkCellProperty.Checked
		chkFormula.Enabled = chkCellProperty.Checked
		chkHyperlink.Enabled = chkCellProperty.Checked
		CmbReferToExternal.Enabled = ChkUpdateLinks.Checked
		CmbReferToRemote.Enabled = ChkUpdateLinks.Checked

		txtFileStart.Enabled = chkMacroExeStart.Checked
		btnSelectFileStart.Enabled = chkMacroExeStart.Checked
		txtFileEnd.Enabled = chkMacroExeEnd.Checked
		btnSelectFileEnd.Enabled = chkMacroExeEnd.Checked

		cmdApply.Enabled = updateFlag

	End Sub

	''' <summary>
    ''' optionNameに対するメモリ上の設定を読込み、フォームに設定します。
	''' </summary>
	Private Sub readMemoryOption(ByVal optionName As String)
		' Raised for the whole load so that change events fired by the assignments below do not
		' write back; it is cleared at the end.
		disableChangeReadMemory = True

		Dim objOp As clsOption
		' The caller must make sure optionName exists in Dic; lvOption_SelectedIndexChanged checks
		' ContainsKey first.
		objOp = objOptionList.Dic.Item(optionName)

		' 精度PDF（1ページ目）
        ' テキスト比較パネル / 差異判定、差異シート判定部分
		CmbDiffType.SelectedIndex = objOp.Pdf_DiffType
		UpdwnAgreeRatio.Value = objOp.Pdf_TxtAgreeRatio
		CmbSheetDetect.SelectedIndex = objOp.Pdf_SheetDetect
		CmbDiffSheetDetect.SelectedIndex = objOp.Pdf_DiffSheetDetect

        ' テキスト比較パネル / 無視判定部分
		ChkIgnoreAddMoveRow.Checked = objOp.Pdf_IgnoreAddMoveRow
		ChkIgnoreAddMoveColumn.Checked = objOp.Pdf_IgnoreAddMoveColumn
		ChkIgnoreSpaceHome.Checked = objOp.Pdf_IgnoreSpaceHome
		ChkIgnoreSpaceEnd.Checked = objOp.Pdf_IgnoreSpaceEnd
		ChkIgnoreTypeOfLf.Checked = objOp.Pdf_IgnoreTypeOfLf
		ChkIgnoreLfTop.Checked = objOp.Pdf_IgnoreLfTop
		ChkIgnoreLfTail.Checked = objOp.Pdf_IgnoreLfTail
		chkIgnoreUpLow.Checked = objOp.Pdf_IgnoreUpperLower
		ChkIgnoreHanZen.Checked = objOp.Pdf_IgnoreHanZen
		ChkIgnoreUserString.Checked = objOp.Pdf_ChkIgnoreUserString
		TxtIgnoreUserString.Text = objOp.Pdf_TxtIgnoreUserString

        ' セル書式パネル
		chkCellProperty.Checked = objOp.Pdf_chkCellProperty
        chkFont.Checked = objOp.Pdf_chkFont
        chkFontSize.Checked = objOp.Pdf_chkFontSize
        chkFontColor.Checked = objOp.Pdf_chkFontColor
        chkCellColor.Checked = objOp.Pdf_chkCellColor
        chkTorikeshi.Checked = objOp.Pdf_chkTorikeshi
        chkFormula.Checked = objOp.Pdf_chkFormula
        chkHyperlink.Checked = objOp.Pdf_chkHyperlink
        chkFormulaRowColAddDell.Checked = objOp.Pdf_chkFormulaRowColAddDell

        ' 出力パネル / 比較結果出力エクセルファイル部分
        cmbResultFormat.SelectedIndex = objOp.Pdf_ResultFormat
        TxtResultFolder.Text = objOp.Pdf_ResultFolder
        cmbResultFileName.SelectedIndex = objOp.Pdf_ResultFileName
        UpdwnSaveResultCnt.Value = objOp.Pdf_SaveResultCnt
        ChkResultFileOpen.Checked = objOp.Pdf_ResultFileOpen

        ' 出力パネル / 出力後処理部分
        cmbResultSheetLang.SelectedIndex = objOp.Pdf_ResultSheetLang
        cmbResultSheetDispMode.SelectedIndex = objOp.Pdf_ResultSheetDispMode

        ' その他パネル / 若年齢層のためのモード(UI)再作成 [ 2010/07/12 Add ]
        cmbSameSheet.SelectedIndex = objOp.Pdf_SameSheet
        cmbSheetConst.SelectedIndex = objOp.Pdf_SheetConst
        cmbFormatCells.SelectedIndex = objOp.Pdf_CellFormats
        ChkScreenDivision.Checked = objOp.Pdf_ScreenDivision
        ChkHideCellVisible.Checked = objOp.Pdf_HideCellVisible

        chkCellHighWidth.Checked = objOp.Pdf_CellHighWidth

		' その他パネル / 記憶　読込み
		ChkHighSpeedCsvReading.Checked = objOp.Gen_ChkHighSpeedCsvReading
        ChkHighSpeedSheetNameReading.Checked = objOp.Gen_ChkHighSpeedSheetNameReading

        ' その他パネル / 外部参照(UI)再作成  2010/06/30  Add
        ChkUpdateLinks.Checked = objOp.Gen_ChkUpdateLinks
        CmbReferToExternal.SelectedIndex = objOp.Gen_CmbReferToExternal
        CmbReferToRemote.SelectedIndex = objOp.Gen_CmbReferToRemote

        ' その他パネル / 暗号化(UI)再作成  2010/07/08  Add
        Dim intcntLoop As Integer
        ' Five book and five sheet password boxes are filled, index 0 to 4 matching the option's
        ' password arrays.
        For intcntLoop = 0 To 4
            '暗号化
            mTxtBookPassword(intcntLoop).Text = objOp.Gen_TxtBookPasswork(intcntLoop)
            mTxtSheetPassword(intcntLoop).Text = objOp.Gen_TxtSheetPasswork(intcntLoop)
        Next

		' 表示色パネル
        mCol_CellColor(0) = objOp.Col_CellColor1
        mCol_CellColor(1) = objOp.Col_CellColor2
        mCol_CellColor(2) = objOp.Col_CellColor3
        mCol_CellColor(3) = objOp.Col_CellColor4
        mCol_CellColor(4) = objOp.Col_CellColor5


        mCol_FontColor(0) = objOp.Col_FontColor1
        mCol_FontColor(1) = objOp.Col_FontColor2
        mCol_FontColor(2) = objOp.Col_FontColor3
        mCol_FontColor(3) = objOp.Col_FontColor4
        mCol_FontColor(4) = objOp.Col_FontColor5

        '比較前処理マクロPDF（13ページ目）  2010/08/08 Add Start -------------------------------------
        chkMacroExeStart.Checked = objOp.Mcr_chkMacroExeStart
        chkMacroExeEnd.Checked = objOp.Mcr_chkMacroExeEnd
        txtFileStart.Text = objOp.Mcr_txtMacroExeStart
        txtFileEnd.Text = objOp.Mcr_txtMacroExeEnd
        '比較前処理マクロPDF（13ページ目）  2010/08/08 Add End  -------------------------------------

		objOp = Nothing

        ' 起動時にメモリに入っている値をコントロールに反映する  2010/07/07 Add
        Dim intCnt As Integer

        ' 色付与を元に戻す
        For intCnt = 0 To UBound(mCol_CellColor)
            ' Repaints every preview cell, including selection colors, for the newly loaded
            ' option.
            DataGridView1.Rows(intCnt).Cells(1).Style.BackColor = Color.FromArgb(mCol_CellColor(intCnt))
            DataGridView1.Rows(intCnt).Cells(1).Style.ForeColor = Color.FromArgb(mCol_FontColor(intCnt))
            'クリックされたセルの背景色、文字色は青色（選択された部分の色）に変更する必要有り [ 2010/10/14 Add ]
            DataGridView1.Rows(intCnt).Cells(1).Style.SelectionBackColor = Color.FromArgb(mCol_CellColor(intCnt))
            DataGridView1.Rows(intCnt).Cells(1).Style.SelectionForeColor = Color.FromArgb(mCol_FontColor(intCnt))
		Next

		Dim selectRow As Integer

		' Row 0 is used when the grid has no current row yet, for example before it has been
		' shown.
		selectRow = 0
		If DataGridView1.CurrentRow IsNot Nothing Then
			selectRow = DataGridView1.CurrentRow.Index
		End If

		CmdColorCell.BackColor = Color.FromArgb(mCol_CellColor(selectRow))
		CmdColorStrings.BackColor = Color.FromArgb(mCol_FontColor(selectRow))

		disableChangeReadMemory = False
	End Sub

	''' <summary>
    ''' optionNameに対するフォームの設定をメモリ上に記憶します。
	''' </summary>
	Private Sub writeMemoryOption(ByVal optionName As String)
        ' OptionListクラスよりOptionクラスを取得する
		Dim objOp As clsOption = objOptionList.Dic.Item(optionName)
        Dim intCnt As Integer

		With objOp
            ' 精度PDF（1ページ目） / オプション画面より来たデータを取得して反映させる
            ' テキスト比較パネル / 差異判定、差異シート判定部分
			.Pdf_DiffType = CmbDiffType.SelectedIndex
			.Pdf_TxtAgreeRatio = UpdwnAgreeRatio.Value
			.Pdf_SheetDetect = CmbSheetDetect.SelectedIndex
			.Pdf_DiffSheetDetect = CmbDiffSheetDetect.SelectedIndex

            ' テキスト比較パネル / 無視判定部分
			.Pdf_IgnoreAddMoveRow = ChkIgnoreAddMoveRow.Checked
            .Pdf_IgnoreAddMoveColumn = ChkIgnoreAddMoveColumn.Checked
            .Pdf_IgnoreSpaceHome = ChkIgnoreSpaceHome.Checked
            .Pdf_IgnoreSpaceEnd = ChkIgnoreSpaceEnd.Checked
            .Pdf_IgnoreTypeOfLf = ChkIgnoreTypeOfLf.Checked
            .Pdf_IgnoreLfTop = ChkIgnoreLfTop.Checked
            .Pdf_IgnoreLfTail = ChkIgnoreLfTail.Checked
            .Pdf_IgnoreUpperLower = chkIgnoreUpLow.Checked
			.Pdf_IgnoreHanZen = ChkIgnoreHanZen.Checked
			.Pdf_ChkIgnoreUserString = ChkIgnoreUserString.Checked
			.Pdf_TxtIgnoreUserString = TxtIgnoreUserString.Text

            ' セル書式パネル
			.Pdf_chkCellProperty = chkCellProperty.Checked
			.Pdf_chkFont = chkFont.Checked
			.Pdf_chkFontSize = chkFontSize.Checked
			.Pdf_chkFontColor = chkFontColor.Checked
			.Pdf_chkCellColor = chkCellColor.Checked
			.Pdf_chkTorikeshi = chkTorikeshi.Checked
			.Pdf_chkFormula = chkFormula.Checked
            .Pdf_chkHyperlink = chkHyperlink.Checked  ' ハイパーリンクチェック記憶（オプション）
			.Pdf_chkFormulaRowColAddDell = chkFormulaRowColAddDell.Checked

            ' 出力パネル / 比較結果出力エクセルファイル部分
            .Pdf_ResultFormat = cmbResultFormat.SelectedIndex
            .Pdf_ResultFolder = TxtResultFolder.Text
            .Pdf_ResultFileName = cmbResultFileName.SelectedIndex
            .Pdf_SaveResultCnt = UpdwnSaveResultCnt.Value
            .Pdf_ResultFileOpen = ChkResultFileOpen.Checked

            ' 出力パネル / 出力後処理部分
            .Pdf_ResultSheetLang = cmbResultSheetLang.SelectedIndex
            .Pdf_ResultSheetDispMode = cmbResultSheetDispMode.SelectedIndex

            ' その他パネル / 若年齢層のためのモード(UI)再作成 [ 2010/07/12 Add ]
            .Pdf_SameSheet = cmbSameSheet.SelectedIndex
            .Pdf_SheetConst = cmbSheetConst.SelectedIndex
            .Pdf_CellFormats = cmbFormatCells.SelectedIndex
            .Pdf_ScreenDivision = ChkScreenDivision.Checked
            .Pdf_HideCellVisible = ChkHideCellVisible.Checked

            .Pdf_CellHighWidth = chkCellHighWidth.Checked

            ' その他パネル / 記憶　読込み・出力
            .Gen_ChkHighSpeedCsvReading = ChkHighSpeedCsvReading.Checked
            .Gen_ChkHighSpeedSheetNameReading = ChkHighSpeedSheetNameReading.Checked

            ' その他パネル / 外部参照(UI)再作成  2010/06/30  Add
            .Gen_ChkUpdateLinks = ChkUpdateLinks.Checked
            .Gen_CmbReferToExternal = CmbReferToExternal.SelectedIndex
            .Gen_CmbReferToRemote = CmbReferToRemote.SelectedIndex

            ' その他パネル / 暗号化(UI)再作成  2010/07/08  Add
            For intCnt = 0 To 4
                '暗号化
                .Gen_TxtBookPasswork(intCnt) = mTxtBookPassword(intCnt).Text
                .Gen_TxtSheetPasswork(intCnt) = mTxtSheetPassword(intCnt).Text
            Next

            ' 表示色パネル
            .Col_CellColor1 = mCol_CellColor(0)
            .Col_CellColor2 = mCol_CellColor(1)
            .Col_CellColor3 = mCol_CellColor(2)
            .Col_CellColor4 = mCol_CellColor(3)
            .Col_CellColor5 = mCol_CellColor(4)

            .Col_FontColor1 = mCol_FontColor(0)
            .Col_FontColor2 = mCol_FontColor(1)
            .Col_FontColor3 = mCol_FontColor(2)
            .Col_FontColor4 = mCol_FontColor(3)
            .Col_FontColor5 = mCol_FontColor(4)

            '比較前処理マクロPDF（13ページ目）  2010/08/08 Add Start -------------------------------------
            .Mcr_chkMacroExeStart = chkMacroExeStart.Checked
            .Mcr_chkMacroExeEnd = chkMacroExeEnd.Checked
            .Mcr_txtMacroExeStart = txtFileStart.Text
            .Mcr_txtMacroExeEnd = txtFileEnd.Text
            '比較前処理マクロPDF（13ページ目）  2010/08/08 Add End  -------------------------------------

        End With
    End Sub

End Class
End Namespace
