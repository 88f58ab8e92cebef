' Collects two paths (files or folders) and a file filter, remembers them as most-recent-first
' histories in My.Settings, and then opens either a file comparison window or a folder comparison
' window before closing itself. The constructor fills the combo boxes from the saved histories,
' and FrmOpen_Shown preselects their first entries. btnOk_Click checks that both paths exist and
' are of the same kind, locks the form with wizardExecStyle while the comparison runs, and reports
' bad input through SetErrorProvider. Closing is controlled by the closeCancel flag, which
' FrmOpen_FormClosing reads and then resets.
Option Strict Off
Option Explicit On
Namespace ExcelDiff
<System.Reflection.Obfuscation(Exclude:=True, ApplyToMembers:=True)> _
Public Class FrmOpen
    'ユーザ操作の種類 
    Private Enum fileFolder
        ''' <summary>
        ''' Kind of a path, as found by btnOk_Click; none stays only when neither a file nor a
        ''' folder exists at that path.
        ''' </summary>
        none
        file
        folder
    End Enum

    Private Enum enumLastFormState
        optionRead
        optionSet
    End Enum

    ''' <summary>
    ''' Values 0 and 1 are used directly as indexes into cmbFile and fileHistory, so normal selects
    ''' the first path and diff the second.
    ''' </summary>
    Private Enum enumSetMode
        normal
        diff
    End Enum

    ''' <summary>
    ''' When set before the form loads, FrmOpen_Load clicks OK at once, so the comparison runs
    ''' without user input.
    ''' </summary>
    Public exeFlag As Boolean = False

    ''' <summary>
    ''' The two path combo boxes and their histories share the same index, 0 for the first path and
    ''' 1 for the second.
    ''' </summary>
    Private cmbFile(1) As ComboBox
    Private fileHistory(1) As Specialized.StringCollection
    Private toolTip1 As ToolTip
    ''' <summary>
    ''' One-shot veto for the next close: FrmOpen_FormClosing copies it into e.Cancel and then
    ''' clears it.
    ''' </summary>
    Private closeCancel As Boolean = False
    Private cancelFlag As Boolean = False
    Private closedFlag As Boolean = False
    ''' <summary>
    ''' Last control given an error icon, kept so that ClearErrorProvider can remove that icon on
    ''' the next OK.
    ''' </summary>
    Private errorObject As Object

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        cmbFile(0) = cmbFile1
        cmbFile(1) = cmbFile2
        ' A missing history is replaced by an empty collection. fileHistory holds these same
        ' settings collections, so edits made in btnOk_Click change the saved history.
        If My.Settings.cmbFile1_items Is Nothing Then
            My.Settings.cmbFile1_items = New System.Collections.Specialized.StringCollection()
        End If
        fileHistory(0) = My.Settings.cmbFile1_items
        If My.Settings.cmbFile2_items Is Nothing Then
            My.Settings.cmbFile2_items = New Specialized.StringCollection
        End If
        fileHistory(1) = My.Settings.cmbFile2_items

        Dim i As Integer
        For i = 0 To 1
            cmbFile(i).AutoCompleteMode = AutoCompleteMode.SuggestAppend
            cmbFile(i).AutoCompleteSource = AutoCompleteSource.FileSystem
            ' Items are copied into an array and added in one batch between BeginUpdate and
            ' EndUpdate, so the combo box redraws only once.
            If 0 < fileHistory(i).Count Then
                Dim items(fileHistory(i).Count - 1) As String
                fileHistory(i).CopyTo(items, 0)
                cmbFile(i).BeginUpdate()
                cmbFile(i).Items.AddRange(items)
                cmbFile(i).EndUpdate()
            End If
        Next i
        ' On first use the filter history gets two defaults; because each is inserted at index 0,
        ' "*.xl*; *.csv" ends up first and "*.*" second.
        If My.Settings.cmbFilter_item Is Nothing Then
            My.Settings.cmbFilter_item = New Specialized.StringCollection

            My.Settings.cmbFilter_item.Insert(0, "*.*")
            My.Settings.cmbFilter_item.Insert(0, "*.xl*; *.csv")
        End If
        Dim items2(My.Settings.cmbFilter_item.Count - 1) As String
        My.Settings.cmbFilter_item.CopyTo(items2, 0)
        cmbFilter.BeginUpdate()
        cmbFilter.Items.AddRange(items2)
        cmbFilter.EndUpdate()

        'clearToolTipsイベントハンドラーの登録
        Dim ctrls() As Control = clsUtl.GetAllControls(Me)
        Dim ctrl As Control
        For Each ctrl In ctrls
            ' Any control losing focus closes the balloon tooltip opened by showToolTips.
            AddHandler ctrl.LostFocus, AddressOf clearToolTips
        Next

        'Form Size
        setMaxSize()
        Me.Size = My.Settings.FrmOpen_size
    End Sub

    Private Sub FrmOpen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ''Form_Activateの代わり
        Dim i As Integer
        ' Preselection happens only when the first combo has history; an empty combo then shows
        ' its most recent entry, and a path already typed or passed in is kept.
        If 0 <> cmbFile(0).Items.Count Then
            For i = 0 To 1
                If String.IsNullOrEmpty(cmbFile(i).Text) Then
                    cmbFile(i).SelectedIndex = 0
                End If
            Next
        End If
        ' Index 0 is the most recently used filter, because btnOk_Click always inserts the filter
        ' it used at the front.
        cmbFilter.SelectedIndex = 0
    End Sub
    Private Sub FrmOpen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts in input mode, which hides the abort button and status strip and enables
        ' everything else.
        wizardExecStyle(False)
        If exeFlag = True Then
            btnOk.PerformClick()
            exeFlag = True
        End If
    End Sub

    Private Sub FrmOpen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        closedFlag = True
    End Sub
    ''
    ''$fn FrmOpen_FormClosing
    ''$brief フォームクローズイベント通知
    ''
    ''Form Closing()時に発生するイベントハンドラー（プライベート）
    Private Sub FrmOpen_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '結果を設定
        e.Cancel = closeCancel
        ' Cleared here so that a veto applies to one close attempt only.
        closeCancel = False
        'Form Size
        My.Settings.FrmOpen_size = Me.Size
    End Sub

    Private Sub cmdFileSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileSelect1.Click, btnFileSelect2.Click
        Dim index As Long
        Dim InitDir As String
        Dim tempFileName As String
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The clicked button decides which combo box receives the path: the first button fills
        ' cmbFile(0), the other fills cmbFile(1).
        If DirectCast(sender, Button).Name = btnFileSelect1.Name Then
            index = enumSetMode.normal
        Else
            index = enumSetMode.diff
        End If
        Using openDialog As New OpenFileDialog
            ' Repeats until the user cancels, picks a folder, or picks a file that exists; a
            ' missing file shows a message and reopens the dialog.
            Do
                'ダイアログに表示する初期のファイル名（フルパス）を指定
                openDialog.CheckFileExists = False

                'ディレクトリの設定
                InitDir = ""
                ' For an existing file the dialog opens in its parent folder; any other text, such
                ' as a folder path, is used as the start folder unchanged.
                If Not String.IsNullOrEmpty(cmbFile(index).Text) Then
                    If My.Computer.FileSystem.FileExists(cmbFile(index).Text) Then
                        Try
                            InitDir = My.Computer.FileSystem.GetParentPath(cmbFile(index).Text)
                        Catch ex As Exception
                            InitDir = cmbFile(index).Text
                        End Try
                    Else
                        InitDir = cmbFile(index).Text
                    End If
                End If
                openDialog.InitialDirectory = InitDir

                'ダイアログ表示
                openDialog.Filter = cmbFilter.Text & "|" & cmbFilter.Text & _
                                            "|" & My.Resources.FilterAllFiles
                openDialog.FilterIndex = 1

                '「このフォルダ選択」ボタン表示設定
                openDialog.FileName = "This Folder Select"
                If openDialog.ShowDialog() = DialogResult.Cancel Then
                    Exit Do
                End If

                '「このフォルダ選択」ボタンが押された場合
                tempFileName = My.Computer.FileSystem.GetName(openDialog.FileName)
                If tempFileName = "This Folder Select" Then
                    Try
                        cmbFile(index).Text = My.Computer.FileSystem.GetParentPath(openDialog.FileName)
                        Exit Do
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                        Continue Do
                    End Try
                End If

                If My.Computer.FileSystem.FileExists(openDialog.FileName) Then
                    cmbFile(index).Text = openDialog.FileName
                    Exit Do
                Else
                    MsgBox(clsMsg.GetErrText(My.Resources.ERR_fileNotExist, openDialog.FileName), MsgBoxStyle.Exclamation)
                End If
            Loop
        End Using
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    'ファイルのドラッグアンドドロップ
    Private Sub cmbFile_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cmbFile1.DragDrop, cmbFile2.DragDrop
        '0番目のファイル名を取得する
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        Dim files As Object = e.Data.GetData(DataFormats.FileDrop)

        ' Only the first path of a multi-item drop is used.
        cmb.Text = CStr(files(0))
    End Sub

    'コントロール内にドラッグされたとき呼び出される
    Private Sub cmbFile_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles cmbFile1.DragEnter, cmbFile2.DragEnter
        'ドラッグされているデータがファイルか調べる
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            'ファイルならドラッグされているとき
            'のカーソルにする
            e.Effect = DragDropEffects.Copy
        Else
            'ファイル以外は受け付けない
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        closeCancel = False
        Me.Close()
    End Sub


    Private Sub btnAbort_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        cancelFlag = True
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ClearErrorProvider()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim i As Integer
        ' Moves each path to the front of its history, removing an earlier copy so that it is not
        ' listed twice; for example, history a, b, c with b entered becomes b, a, c.
        For i = 0 To 1
            If fileHistory(i).Contains(cmbFile(i).Text) Then
                fileHistory(i).Remove(cmbFile(i).Text)
            End If
            fileHistory(i).Insert(0, cmbFile(i).Text)
        Next
        If My.Settings.cmbFilter_item.Contains(cmbFilter.Text) Then
            My.Settings.cmbFilter_item.Remove(cmbFilter.Text)
        End If
        My.Settings.cmbFilter_item.Insert(0, cmbFilter.Text)
        cancelFlag = False

        'Check Files
        Dim idx As Integer
        'fileFolder型で初期化
        Dim targetType(1) As fileFolder
        targetType(0) = fileFolder.none
        targetType(1) = fileFolder.none
        For idx = 0 To (cmbFile.Length - 1)
            If My.Computer.FileSystem.FileExists(cmbFile(idx).Text) Then
                targetType(idx) = fileFolder.file
            ElseIf My.Computer.FileSystem.DirectoryExists(cmbFile(idx).Text) Then
                ' A folder path gets a trailing backslash: for "C:\x", InStrRev gives 3 and Len
                ' gives 5, so "\" is appended, while "C:\x\" gives 5 and 5 and stays as it is.
                If InStrRev(cmbFile(idx).Text, "\", -1, CompareMethod.Binary) <> Len(cmbFile(idx).Text) Then
                    cmbFile(idx).Text = cmbFile(idx).Text + "\"
                End If
                targetType(idx) = fileFolder.folder
            Else
                ' The form stays open and editable, and the error icon marks the combo box whose
                ' path was not found.
                closeCancel = True
                wizardExecStyle(False)
                'ファイルかフォルダーが存在しない
                SetErrorProvider(My.Resources.ERR_fileOrFolderNotExist, My.Resources.ERR_fileOrFolderNotExist1, cmbFile(idx))
                Exit Sub
            End If
        Next
        ''二つの（ファイルorフォルダパス）が不一致
        If targetType(0) <> targetType(1) Then
            closeCancel = True
            wizardExecStyle(False)
            SetErrorProvider(My.Resources.ERR_diffTarget, My.Resources.ERR_diffTarget1, cmbFile(0))
            Exit Sub
        End If

        ' From here the form is locked, and only the abort button and progress bar stay usable
        ' while the comparison runs.
        wizardExecStyle(True)

        ''ファイルの場合
        If targetType(0) = fileFolder.file Then
            Using fErr As New FrmErrorList
                Dim c As Integer = 0
                Dim fTemp As FrmMainChild = New FrmMainChild
                Dim res As Integer = 0
                Try
                    res = fTemp.SetDiffData(ToolStripProgressBar1, fErr, c, cmbFile(0).Text, cmbFile(1).Text)
                Catch ex As fileNotExistException
                    clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)
                Catch ex As ExcelDiffException
                    clsMsg.showErrMsg(ex, MsgBoxStyle.Exclamation)
                Finally
                    ' A result of 0, whether returned or left by an exception, discards the
                    ' comparison window so that no empty window is shown.
                    If res = 0 Then
                        fTemp.Dispose()
                        fTemp = Nothing
                    End If
                End Try
                If fTemp IsNot Nothing Then
                    fTemp.Show()
                End If

                ' When c is nonzero after the comparison, the error list is shown only if the
                ' current option is set to showMessage.
                If c <> 0 Then
                    Select Case CType(clsOptionList.GetInstance().CurrentObjOption.Pdf_SheetConst, eSheetConst)
                        Case eSheetConst.showMessage
                            fErr.ShowDialog()
                    End Select
                End If
            End Using
        Else
            'フォルダ指定
            Dim ff As New FrmMainChildFolder
            ff.SubFolder = chkSubFolder.Checked
            ff.Hidden = chkSkipHiddenFiles.Checked
            ff.Filter = cmbFilter.Text
            ' cancelFlag, set by the abort button, is passed in together with the progress bar for
            ' the folder comparison.
            ff.SetDiffData(ToolStripProgressBar1, cancelFlag, cmbFile(0).Text, cmbFile(1).Text)
            ff.Show()
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
        closeCancel = False
        Me.Enabled = True

        Me.Close()
    End Sub

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cancelFlag = True
    End Sub

    Private Sub clearToolTips(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus, Me.Move, Me.Resize
        If toolTip1 IsNot Nothing Then
            toolTip1.ShowAlways = False
            toolTip1.RemoveAll()
        End If
    End Sub

    Private Sub GroupBox1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Resize
        'ToolStripProgressBar1のサイズを再計算
        Dim pbSize As Size = New Size()
        pbSize.Width = GroupBox1.Width
        pbSize.Height = ToolStripProgressBar1.Height
        ToolStripProgressBar1.Size = pbSize
    End Sub

    Private Sub wizardExecStyle(ByVal execFlag As Boolean)
        If execFlag Then
            Me.SizeGripStyle = Windows.Forms.SizeGripStyle.Hide
        Else
            Me.SizeGripStyle = Windows.Forms.SizeGripStyle.Show
        End If
        Dim child As Control
        ' Only direct children of the form are switched: in run mode everything except btnAbort
        ' and StatusStrip1 is disabled and those two are shown, and input mode does the reverse.
        For Each child In Me.Controls
            If Not child Is btnAbort And Not child Is StatusStrip1 Then
                If execFlag Then
                    child.Enabled = False
                Else
                    child.Enabled = True
                End If
            Else
                If execFlag Then
                    child.Visible = True
                Else
                    child.Visible = False
                End If
            End If
        Next
    End Sub

    ''
    ''$fn showToolTips
    ''$brief ツールチップ表示
    ''
    ''ユーザー操作に対する警告を発生した場合にメッセージ表示する
    Private Sub showToolTips(ByVal myTitle As String, ByVal myMessage As String, ByVal targetObj As Object)
        ' A single ToolTip is reused; earlier balloons are removed before the new one is shown
        ' over targetObj.
        If toolTip1 Is Nothing Then
            toolTip1 = New ToolTip
        Else
            toolTip1.ShowAlways = False
            toolTip1.RemoveAll()
        End If
        With toolTip1
            .IsBalloon = True
            .ShowAlways = True
            .ToolTipTitle = myTitle
            .ToolTipIcon = ToolTipIcon.Error
            .SetToolTip(cmbFile1, myMessage)
            .Show(myMessage, targetObj)
        End With
    End Sub


    Private Sub SetErrorProvider(ByVal myTitle As String, ByVal myMessage As String, ByVal targetObj As Object)
        errorObject = targetObj
        ' A negative padding draws the icon over the right edge of the control instead of beside
        ' it, and the title and message are shown on separate lines.
        ErrorProvider1.SetIconPadding(errorObject, -35)
        ErrorProvider1.SetError(errorObject, myTitle + vbCr + myMessage)
    End Sub

    Private Sub ClearErrorProvider()
        ' Only the last control marked by SetErrorProvider is cleared.
        If errorObject IsNot Nothing Then
            ErrorProvider1.SetError(errorObject, "")
        End If
    End Sub

    Private Sub setMaxSize()
        Dim formMaxSize As Size = New Size
        ' The very large maximum width lets the form widen freely while its height stays fixed.
        formMaxSize.Width = 100000000
        formMaxSize.Height = Me.Height
        Dim formMinSize As Size = New Size
        formMinSize.Width = Me.Width
        formMinSize.Height = Me.Height
        Me.MaximumSize = formMaxSize
        Me.MinimumSize = formMinSize
    End Sub
End Class
End Namespace
