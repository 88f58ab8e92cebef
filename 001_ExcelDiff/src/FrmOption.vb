' Builds the options dialog that lists the named option sets held by the shared clsOptionList and
' saves them all on OK or Apply. The constructor collects the password text boxes into arrays and
' fills the colour grid. It then subscribes one shared change handler to every check box, combo
' box, text box and numeric up-down. Finally it selects the option set named by the caller and
' clears updateFlag, so the dialog opens unmodified. OK and Apply both call AllOptionWrite and
' clear updateFlag; only OK then closes the form.
Namespace ExcelDiff
Partial Public Class FrmOption
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cmbResultSheetLang As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cmbResultSheetDispMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CmbSheetDetect As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents CmbDiffSheetDetect As System.Windows.Forms.ComboBox
    Friend WithEvents chkFormula As System.Windows.Forms.CheckBox
    Friend WithEvents chkFormulaRowColAddDell As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents chkMacroExeStart As System.Windows.Forms.CheckBox
    Friend WithEvents btnSelectFileEnd As System.Windows.Forms.Button
    Friend WithEvents txtFileEnd As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents chkMacroExeEnd As System.Windows.Forms.CheckBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents btnSelectFileStart As System.Windows.Forms.Button
    Friend WithEvents txtFileStart As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents ChkUpdateLinks As System.Windows.Forms.CheckBox
    Friend WithEvents CmbReferToRemote As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents CmbReferToExternal As System.Windows.Forms.ComboBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cmbResultFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents ChkIgnoreLfTop As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIgnoreLfTail As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIgnoreTypeOfLf As System.Windows.Forms.CheckBox
    Friend WithEvents ChkHighSpeedCsvReading As System.Windows.Forms.CheckBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents ChkHighSpeedSheetNameReading As System.Windows.Forms.CheckBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents chkHyperlink As System.Windows.Forms.CheckBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txtBookPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBookPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBookPassword3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBookPassword4 As System.Windows.Forms.TextBox
    Friend WithEvents txtBookPassword5 As System.Windows.Forms.TextBox
    Friend WithEvents txtSheetPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSheetPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSheetPassword3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSheetPassword4 As System.Windows.Forms.TextBox
    Friend WithEvents txtSheetPassword5 As System.Windows.Forms.TextBox
    Friend WithEvents cmbResultFileName As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ChkResultFileOpen As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFormatCells As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
#End Region

    ''' <summary>
    ''' VB array bounds are upper indexes, so each of these arrays holds five entries, indexes 0
    ''' through 4.
    ''' </summary>
    Dim mCol_CellColor(4) As Integer
    Dim mCol_FontColor(4) As Integer

    ''' <summary>
    ''' Filled in the constructor so the five book and five sheet password boxes can be reached by
    ''' index instead of by name.
    ''' </summary>
    Dim mTxtBookPassword(4) As TextBox
    Dim mTxtSheetPassword(4) As TextBox


    Private optionName As String = ""
    ''' <summary>
    ''' Set to False at the end of construction and after every save, then passed on through
    ''' updateEnableDisable.
    ''' </summary>
    Private updateFlag As Boolean = False
    Private disableChangeReadMemory As Boolean = False

    ''' <summary>
    ''' Shared option store from GetInstance. Its Dic keys fill lvOption, and AllOptionWrite saves
    ''' every set at once.
    ''' </summary>
    Private objOptionList As clsOptionList = clsOptionList.GetInstance()
#Region "初期化処理"

    Public Sub New(ByVal initItem As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        HelpProvider1.HelpNamespace = My.Resources.helpFileName

        ''----------------パスワード　初期化------------------------
        mTxtBookPassword(0) = txtBookPassword1
        ' Each array slot is bound to the matching numbered text box, so index 0 is
        ' txtBookPassword1, up to index 4 for txtBookPassword5.
        mTxtBookPassword(1) = txtBookPassword2
        mTxtBookPassword(2) = txtBookPassword3
        mTxtBookPassword(3) = txtBookPassword4
        mTxtBookPassword(4) = txtBookPassword5

        mTxtSheetPassword(0) = txtSheetPassword1
        mTxtSheetPassword(1) = txtSheetPassword2
        mTxtSheetPassword(2) = txtSheetPassword3
        mTxtSheetPassword(3) = txtSheetPassword4
        mTxtSheetPassword(4) = txtSheetPassword5

        ''----------------セルの色を初期化--------------------------
        DataGridView1.Rows.Add(My.Resources.const_ChangedCellOfFile1, My.Resources.const_Sample)
        ' Adds one grid row per cell category, five in all. Each row pairs the category caption
        ' with the same sample text.
        DataGridView1.Rows.Add(My.Resources.const_ChangedCellOfFile2, My.Resources.const_Sample)
        DataGridView1.Rows.Add(My.Resources.const_AddedCellOfFile1, My.Resources.const_Sample)
        DataGridView1.Rows.Add(My.Resources.const_AddedCellOfFile2, My.Resources.const_Sample)
        DataGridView1.Rows.Add(My.Resources.const_NonexistentCell, My.Resources.const_Sample)

        ''----------------更新フラグ思案--------------------------
        Dim objs() As Control = clsUtl.GetAllControls(Me)

        ' GetAllControls returns the form's controls, and each one is matched by type to the event
        ' that signals an edit. Controls of other types get no handler and so are not tracked.
        For Each obj As Control In objs
            If TypeOf obj Is CheckBox Then
                ' Check boxes, combo boxes, text boxes and up-downs all route to the one handler
                ' all_CheckedChanged, whatever event they raise.
                AddHandler CType(obj, CheckBox).CheckedChanged, AddressOf all_CheckedChanged
            ElseIf TypeOf obj Is ComboBox Then
                AddHandler CType(obj, ComboBox).SelectedIndexChanged, AddressOf all_CheckedChanged
            ElseIf TypeOf obj Is TextBox Then
                AddHandler CType(obj, TextBox).TextChanged, AddressOf all_CheckedChanged
            ElseIf TypeOf obj Is NumericUpDown Then
                AddHandler CType(obj, NumericUpDown).ValueChanged, AddressOf all_CheckedChanged
                ' Numeric up-downs alone also get a Validating handler, which runs when focus
                ' leaves the control.
                AddHandler CType(obj, NumericUpDown).Validating, AddressOf allNumericUpdown_Validating
            End If

        Next obj

        ''----------------オプションリストの取込み----------------
        Dim key As String
        ' Adds one list item per key in the shared dictionary, in the dictionary's enumeration
        ' order.
        For Each key In objOptionList.Dic.Keys
            lvOption.Items.Add(key)
        Next


        '開始時に選択されるリストをシーレクト
        Dim onFound As Boolean = False
        Dim itm As ListViewItem
        ' Scans for the first item whose text equals initItem, selects it and stops. Any later
        ' item with the same text is left unselected.
        For Each itm In lvOption.Items

            If itm.Text = initItem Then

                itm.Selected = True
                onFound = True
                Exit For

            End If
        Next
        ' When initItem is missing, no item is selected and a message naming initItem is shown.
        ' The constructor still finishes and the form can still open.
        If Not onFound Then

            MsgBox(clsMsg.GetErrText(My.Resources.msg_NotExistOptionItem, _
                New String() {initItem}))

        End If


        ' Cleared after the handlers are attached and an item is selected, so events raised during
        ' setup do not mark the form as modified.
        updateFlag = False
        updateEnableDisable()

    End Sub

    ''' <summary>
    ''' One handler serves both the OK and the Apply buttons. Both save every option set, but only
    ''' OK closes the form afterwards.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click, cmdApply.Click
        '全項目書き込み
        objOptionList.AllOptionWrite()

        updateFlag = False
        updateEnableDisable()

        ' sender is typed as Object, so Name is read through late binding. Comparing it with
        ' cmdOk.Name tells which of the two buttons was clicked.
        If sender.Name = cmdOk.Name Then
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Closes the form without calling AllOptionWrite, so no save happens on this path.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
#End Region


End Class
End Namespace
