' Compares two folders file by file and lists each file as present only in the first, only in the
' second, identical, or different, inside an MDI child window. SetDiffData collects both trees
' through getFilesMostDeep using the Filter, Hidden and SubFolder settings. It keys each file by
' its path relative to its root, then hands matched or unmatched pairs to getDiffDetailData, which
' hashes pairs and fills one ListView row per file. The two folder text boxes are the shared state
' from which getFullPath rebuilds absolute paths for the menu, Enter and double-click actions.
' Filter, Hidden and SubFolder must be set before SetDiffData runs, because the file search reads
' them.
Imports System.IO

Imports Microsoft.VisualBasic.FileIO

Namespace ExcelDiff
<System.Reflection.Obfuscation(Exclude:=True, ApplyToMembers:=True)> _
Public Class FrmMainChildFolder

    ' フォルダ内検索をするか否か
    Private mSubFolder As Boolean
    ''' <summary>
    ''' Read by getFilesMostDeep: when True, the search recurses into every subdirectory of each
    ''' root; when False, only the root folder itself is listed.
    ''' </summary>
    Public Property SubFolder() As Boolean
        Get
            Return mSubFolder
        End Get
        Set(ByVal Value As Boolean)
            mSubFolder = Value
        End Set
    End Property

    ' 隠しファイルを比較するか否か
    Private mHidden As Boolean
    ''' <summary>
    ''' Read by getFilesMostDeep: when True, files carrying the Hidden attribute are left out of the
    ''' list; when False, every pattern match is kept.
    ''' </summary>
    Public Property Hidden() As Boolean
        Get
            Return mHidden
        End Get
        Set(ByVal Value As Boolean)
            mHidden = Value
        End Set
    End Property

    ' ファイルの絞り込み文字列
    Private mFilter As String
    ''' <summary>
    ''' getFilesMostDeep splits this on ";" and uses each trimmed part as a Directory.GetFiles
    ''' search pattern, so "*.xls; *.csv" runs two searches and merges their results.
    ''' </summary>
    Public Property Filter() As String
        Get
            Return mFilter
        End Get
        Set(ByVal Value As String)
            mFilter = Value
        End Set
    End Property

    '呼び出し元のコマンドテキストボックス格納
    Private txtFolder() As TextBox = New TextBox(1) {}

    '呼び出し元のエクセル操作クラス
    Dim objExcel As clsExcel

    '定数
    Dim CONST_FILE1_ONLY As String = My.Resources.const_File1Only
    ''' <summary>
    ''' These resource texts are written into the result column by getDiffDetailData, and the menu,
    ''' batch and path code recognise a row's category only by an exact match against them.
    ''' </summary>
    Dim CONST_FILE2_ONLY As String = My.Resources.const_File2Only
    Dim CONST_SAME_FILE As String = My.Resources.const_FileSame
    Dim CONST_DIFF_FILE As String = My.Resources.const_FileDifferent

    'ListViewを2クリックした場合に動作するインスタンス

    Private listViewItemSorter As clsListViewItemComparer

    ''' <summary>
    ''' InitializeComponent must run first, since the help namespace and the txtFolder entries refer
    ''' to controls it creates.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化
        Me.HelpProvider1.HelpNamespace = My.Resources.helpFileName

        ' Index 0 and 1 let getFullPath pick the root folder from a file number, so folder 1 is
        ' always index 0.
        txtFolder(0) = txtFolder1
        txtFolder(1) = txtFolder2

    End Sub

    ''' <summary>
    ''' すでに表示されている場合に呼ばれる
    ''' </summary>
    Public Sub UpdateFolder(ByRef prg As ToolStripProgressBar)

        '再表示
        SetDiffData(prg, False, txtFolder(0).Text, txtFolder(1).Text)

    End Sub


    ''' <summary>
    ''' 差分情報をセットする
    ''' </summary>
    Public Sub SetDiffData(ByRef prg As ToolStripProgressBar _
                            , ByRef cancelFlag As Boolean _
                            , ByVal folder1 As String _
                            , ByVal folder2 As String)

        ' BeginUpdate holds redraw until EndUpdate at the end, and Clear lets a refresh replace
        ' every earlier row.
        ListView1.BeginUpdate()
        ListView1.Items.Clear()

        'ファイル一覧取得
        Dim fileList() As Dictionary(Of String, String)

        ' dirs(0) and dirs(1) stay aligned with fileList(0) and fileList(1) and with the txtFolder
        ' indexes used later by getFullPath.
        Dim dirs() As String = {folder1, folder2}

        'フォーム属性を設定
        Me.MdiParent = FrmMainParent
        txtFolder1.Text = folder1
        txtFolder2.Text = folder2

        ' The title takes the second-to-last "\" segment, e.g. "C:\a\b\" splits into "C:", "a",
        ' "b", "" and shows "b", so a path with no backslash at all cannot be titled.
        Dim folder1Text() As String = dirs(0).Split("\"c)
        Dim folder2Text() As String = dirs(1).Split("\"c)

        'フォームのタイトル
        Me.Text = folder1Text(folder1Text.Length - 2) & " - " & folder2Text(folder2Text.Length - 2)

        ' One dictionary per folder maps a relative path to its absolute path, so a file can be
        ' matched across folders by key alone.
        ReDim fileList(1)
        For i As Integer = 0 To 1

            '指定されたパス
            Dim rootUri As Uri = New Uri(dirs(i))

            fileList(i) = New Dictionary(Of String, String)

            Dim cfileList() As String = getFilesMostDeep(cancelFlag, dirs(i))

            ' MakeRelativeUri gives the key, e.g. root "C:\a\" and file "C:\a\sub\x.xls" give
            ' "sub/x.xls"; a root without a trailing "\" would put its own last folder name into
            ' every key, and Dictionary.Add throws on a repeated key.
            For Each strPath As String In cfileList

                '今回見つけたファイルのURI
                Dim strUri As Uri = New Uri(strPath)

                '同じフォルダ、同じファイル名であるものを検索する
                '同じフォルダから指定されたフォルダを取り除く
                fileList(i).Add(rootUri.MakeRelativeUri(strUri).OriginalString, strPath)

            Next strPath
        Next

        ' The maximum is the sum of both dictionaries because the comparison below steps once for
        ' every entry of each.
        prg.Step = 1
        prg.Minimum = 0
        prg.Maximum = fileList(0).Count + fileList(1).Count

        'ファイルの比較
        Dim fileNum As Long

        ' Pass 0 covers every folder-1 file, paired or alone; pass 1 only adds folder-2 files with
        ' no folder-1 key, so a shared file yields exactly one row.
        For fileNum = 0 To 1

            Dim kv As KeyValuePair(Of String, String)

            For Each kv In fileList(fileNum)

                ' lPath is the relative key used for matching; oPath is the absolute path handed
                ' to getDiffDetailData.
                Dim lPath As String = kv.Key
                Dim oPath As String = kv.Value

                ' The row shows only the bare name; the directory column carries the relative
                ' folder, and getFullPath joins them back together.
                Dim strFilename As String = System.IO.Path.GetFileName(oPath)

                'プログレスバーインクリメント
                prg.PerformStep()

                'ユーザー操作があるまで実行
                Application.DoEvents()

                ' DoEvents lets pending UI input run, which is the only moment a change to the
                ' ByRef flag can be seen; Exit For ends just this pass, and the next pass stops at
                ' its first entry because the flag stays set.
                If cancelFlag = True Then
                    Exit For
                End If

                'ファイルを調べる
                'ファイルが1にも2にもある場合

                Dim detail As clsFileDiffDetail = Nothing

                ' In pass 0 the partner path comes from folder 2's dictionary under the same key,
                ' or "" when absent, which getDiffDetailData reads as folder 1 only.
                If fileNum = 0 Then

                    'ファイル1とファイル2に存在する
                    If fileList(1).ContainsKey(lPath) Then
                        '相手方の相対パス
                        detail = getDiffDetailData(dirs(0), oPath, fileList(1).Item(lPath))
                    Else
                        ' ファイル1だけにある
                        detail = getDiffDetailData(dirs(0), oPath, "")
                    End If

                Else

                    ' A folder-2 file whose key exists in folder 1 was already listed in pass 0,
                    ' so detail stays Nothing and no row is added.
                    If Not fileList(0).ContainsKey(lPath) Then

                        ' ファイル2だけにある
                        detail = getDiffDetailData(dirs(1), "", oPath)

                    End If
                End If

                Dim item As ListViewItem

                If Not detail Is Nothing Then
                    item = ListView1.Items.Add(strFilename)

                    'ImageListにListViewItemと同じキーが存在する必要がある
                    '    ItemとImageListのキーが一致しない場合　例外が発生する
                    item.ImageKey = detail.iconStr
                    ' The sub-item order of name, directory, result, kind, two dates and two sizes
                    ' is relied on by getFullPath (columns 0 and 1), the menu and batch code
                    ' (column 2) and the sorter modes set in Load.
                    item.SubItems.AddRange(New String() {detail.directory, detail.diffResult, detail.kind, detail.lastWriteTime(0), detail.lastWriteTime(1), detail.size(0), detail.size(1)})
                End If

            Next kv
        Next fileNum

        ' Resetting to zero clears the bar once every row is listed or the passes were cut short.
        prg.Value = 0

        ListView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' フォルダ内のエクセルを差分表示する
    ''' </summary>
    Public Sub ExecuteDiff()

        ' Passes True, the same mode chosen by Ctrl+Enter, Ctrl+double-click and the
        ' compare-all-pages menu item.
        runBatchDiff(True)

    End Sub

#Region "内部処理"
    Private Sub FrmMainChildFolder_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Setting the icon on each activation keeps the folder-diff icon on this child whenever it
        ' becomes active.
        Me.Icon = My.Resources.FolderDiff
    End Sub

    Private Sub FrmMainChildFolder_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'フォーカスを設定する
        Me.ListView1.Focus()

    End Sub

    ''' <summary>
    ''' objExcel is taken from the parent form on load, so the macro export uses the parent's Excel
    ''' helper.
    ''' </summary>
    Private Sub FrmMainChildFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objExcel = FrmMainParent.objExcel
        listViewItemSorter = New clsListViewItemComparer
        ' One mode per ListView column, in the order SetDiffData fills them: four text columns,
        ' the two date columns, then the two size columns.
        listViewItemSorter.ColumnModes = New clsListViewItemComparer.ComparerMode() {clsListViewItemComparer.ComparerMode.String, _
            clsListViewItemComparer.ComparerMode.String, _
            clsListViewItemComparer.ComparerMode.String, _
            clsListViewItemComparer.ComparerMode.String, _
            clsListViewItemComparer.ComparerMode.DateTime, _
            clsListViewItemComparer.ComparerMode.DateTime, _
            clsListViewItemComparer.ComparerMode.Integer, _
            clsListViewItemComparer.ComparerMode.Integer}
        ListView1.ListViewItemSorter = listViewItemSorter
    End Sub

    ''' <summary>
    ''' The path comes from the text of whichever control opened the context menu, i.e. the folder
    ''' text box under the mouse.
    ''' </summary>
    Private Sub エクスプローラで開くXToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles エクスプローラで開くXToolStripMenuItem.Click
        Dim menu As ContextMenuStrip
        Dim contText As String

        menu = CType(エクスプローラで開くXToolStripMenuItem.Owner, ContextMenuStrip)
        contText = menu.SourceControl.Text

        If txtFolder1.Focused Then
            startExplorer(contText)
        Else
            startExplorer(contText)
        End If

    End Sub

    ''' <summary>
    ''' The strip is found through the Explorer item's Owner, so this relies on both items sitting
    ''' on the same context menu.
    ''' </summary>
    Private Sub コピーCToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles コピーCToolStripMenuItem.Click

        Dim menu As ContextMenuStrip
        Dim contText As String

        menu = CType(エクスプローラで開くXToolStripMenuItem.Owner, ContextMenuStrip)
        contText = menu.SourceControl.Text

        If txtFolder1.Focused Then
            System.Windows.Forms.Clipboard.SetDataObject(contText, True)
        Else
            System.Windows.Forms.Clipboard.SetDataObject(contText, True)
        End If
    End Sub

    '幅をクリックした場合の処理

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' The comparer keeps the chosen column, and Sort then reorders the rows using that
        ' column's mode from ColumnModes.
        listViewItemSorter.Column = e.Column
        ' Perform the sort with these new sort options.
        ListView1.Sort()
    End Sub

    ''' <summary>
    ''' Enter acts on the selected rows like a double-click, with Ctrl held passing True to
    ''' runBatchDiff.
    ''' </summary>
    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                runBatchDiff(True)
            Else
                runBatchDiff(False)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only ModifierKeys at the moment of the click decides the mode: Ctrl gives True, anything
    ''' else False.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            runBatchDiff(True)
        Else
            runBatchDiff(False)
        End If
    End Sub

    ''' <param name="sender">コンテキストメニューを右クリックした場合でもトリガーされる</param>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        ' file1MenuItem holds what must go off when a selected row exists only in folder 1: the
        ' compare actions and every action on the missing folder-2 file; file2MenuItem is the
        ' mirror case.
        Dim file1MenuItem() As ToolStripMenuItem = {Me.全ページを比較ToolStripMenuItem, Me.比較プロジェクトを開くToolStripMenuItem, Me.関連付けで開くファイル2ToolStripMenuItem, Me.エクスプローラで開くファイル2ToolStripMenuItem, Me.パスをコピーファイル2ToolStripMenuItem, Me.マクロ出力ファイル2ToolStripMenuItem}
        Dim file2MenuItem() As ToolStripMenuItem = {Me.全ページを比較ToolStripMenuItem, Me.比較プロジェクトを開くToolStripMenuItem, Me.関連付けで開くファイル1ToolStripMenuItem, Me.エクスプローラで開くファイル1ToolStripMenuItem, Me.パスをコピーファイル1ToolStripMenuItem, Me.マクロ出力ファイル1ToolStripMenuItem}

        '一旦有効にする
        For Each m As ToolStripMenuItem In file1MenuItem
            ' Everything is re-enabled on each opening, so state left from the previous selection
            ' never carries over.
            m.Enabled = True
        Next
        For Each m As ToolStripMenuItem In file2MenuItem
            m.Enabled = True
        Next

        Dim onlyFile1 As Boolean = False
        Dim onlyFile2 As Boolean = False

        '選択されているファイルがエクセルかを判定する
        'フォルダー内ファイル一覧繰り返し
        'ファイル名判定

        '無効にするファイル一覧
        'FILE1ONLY、FILE2ONLYの場合は以下部分を無効にする
        'diff画面
        'マクロ出力ファイル

        For Each item As ListViewItem In ListView1.Items
            If (item.Selected) Then

                ' Any selected row whose extension lacks ".xl" turns both macro export items off,
                ' e.g. ".xlsm" passes and ".csv" does not.
                If Not System.IO.Path.GetExtension(item.SubItems(0).Text).ToLower Like "*.xl*" Then

                    マクロ出力ファイル1ToolStripMenuItem.Enabled = False
                    マクロ出力ファイル2ToolStripMenuItem.Enabled = False

                End If

                If item.SubItems(2).Text = CONST_FILE1_ONLY Then

                    ' The flag only avoids repeating the disable loop; once one folder-1-only row
                    ' is seen, the items stay off for this opening.
                    If onlyFile1 = False Then
                        '有効にする一覧を無効にする
                        For Each m As ToolStripMenuItem In file1MenuItem
                            m.Enabled = False
                        Next
                    End If

                    onlyFile1 = True

                ElseIf item.SubItems(2).Text = CONST_FILE2_ONLY Then
                    If onlyFile2 = False Then
                        '有効にする一覧を無効にする
                        For Each m As ToolStripMenuItem In file2MenuItem
                            m.Enabled = False
                        Next
                    End If

                    onlyFile2 = True

                End If
            End If
        Next

        '隣接するメニューも設定
        If 関連付けで開くファイル1ToolStripMenuItem.Enabled = False And 関連付けで開くファイル2ToolStripMenuItem.Enabled = False Then
            関連付けで開くToolStripMenuItem.Enabled = False
        Else
            関連付けで開くToolStripMenuItem.Enabled = True
        End If

        ' Each parent submenu stays enabled while at least one of its file-1 or file-2 children is
        ' enabled, and goes off only when both are.
        If エクスプローラで開くファイル1ToolStripMenuItem.Enabled = False And エクスプローラで開くファイル2ToolStripMenuItem.Enabled = False Then
            エクスプローラで開くToolStripMenuItem.Enabled = False
        Else
            エクスプローラで開くToolStripMenuItem.Enabled = True
        End If

        If パスをコピーファイル1ToolStripMenuItem.Enabled = False And パスをコピーファイル2ToolStripMenuItem.Enabled = False Then
            パスをコピーToolStripMenuItem.Enabled = False
        Else
            パスをコピーToolStripMenuItem.Enabled = True
        End If

        If マクロ出力ファイル1ToolStripMenuItem.Enabled = False And マクロ出力ファイル2ToolStripMenuItem.Enabled = False Then
            マクロ出力ToolStripMenuItem.Enabled = False
        Else
            マクロ出力ToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Passes True, matching Ctrl+Enter and Ctrl+double-click.
    ''' </summary>
    Private Sub 全ページを比較ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 全ページを比較ToolStripMenuItem.Click
        runBatchDiff(True)
    End Sub

    ''' <summary>
    ''' Uses the default mode False, the same as plain Enter or double-click.
    ''' </summary>
    Private Sub 比較プロジェクトを開くToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 比較プロジェクトを開くToolStripMenuItem.Click
        runBatchDiff()
    End Sub

    Private Sub 関連付けで開くファイル1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 関連付けで開くファイル1ToolStripMenuItem.Click, 関連付けで開くファイル2ToolStripMenuItem.Click
        ' Each item's Tag is expected to be 1 or 2, so subtracting 1 gives the txtFolder index;
        ' the path is built from the focused row, not from every selected row.
        Dim fileNum As Integer = CInt(CType(sender, ToolStripMenuItem).Tag - 1)
        System.Diagnostics.Process.Start(getFullPath(fileNum, ListView1.FocusedItem))
    End Sub

    Private Sub エクスプローラで開くファイル1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles エクスプローラで開くファイル1ToolStripMenuItem.Click, エクスプローラで開くファイル2ToolStripMenuItem.Click
        Dim fileNum As Integer = CInt(CType(sender, ToolStripMenuItem).Tag - 1)
        Dim path As String = getFullPath(fileNum, ListView1.FocusedItem)
        ' The "/select," switch opens Explorer on the file's folder with the file highlighted.
        System.Diagnostics.Process.Start("EXPLORER.EXE", "/select," + path)
    End Sub

    Private Sub マクロ出力ファイル1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles マクロ出力ファイル1ToolStripMenuItem.Click, マクロ出力ファイル2ToolStripMenuItem.Click

        ' The dialog starts in the file's own folder, and a cancelled dialog leaves before any
        ' export is attempted.
        Dim fileNum As Integer = CInt(CType(sender, ToolStripMenuItem).Tag - 1)
        Dim filePath As String = getFullPath(fileNum, ListView1.FocusedItem)
        Dim exportPath As String

        'フォルダ選択ダイアログを開く
        Using f As New FolderBrowserDialog

            f.Description = My.Resources.msg_selectExportFolder
            f.SelectedPath = System.IO.Path.GetDirectoryName(filePath)
            f.ShowNewFolderButton = True

            'フォルダが選択されなかった時は、何もしない
            If f.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            exportPath = f.SelectedPath

        End Using

        Try

            ' On failure the help topic for macro export is opened before the error text is shown.
            objExcel.ExportMacro(filePath, exportPath)

            'エクスプローラーで表示
            System.Diagnostics.Process.Start("EXPLORER.EXE", "/n, " + exportPath)

        Catch ex As Exception

            ' ヘルプ
            System.Windows.Forms.Help.ShowHelp(New Control, My.Resources.helpFileName, System.Windows.Forms.HelpNavigator.Topic, "/_RESOURCE/help/05.menu/04.tool.html#Export_Macro_code")

            MsgBox(clsMsg.GetErrTextEx(ex))
        End Try

    End Sub

    ''' <summary>
    ''' Fills at most two paths from the selected rows: a one-side row gives one path, a row in both
    ''' folders gives both when room is left; e.g. a folder-1-only row X then a shared row Y gives
    ''' X's path and Y's folder-1 path.
    ''' </summary>
    Private Sub 他のパスと比較ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 他のパスと比較ToolStripMenuItem.Click

        Dim path() As String = New String(1) {"", ""}

        'Element1にすでにパスが入っている場合Element2にパスを入れる

        'Fileを開く
        '1つのファイルとの差分　または　ファイル1ONLY、ファイル2ONLY、自動判定から判断
        Dim i As Integer = 0
        For Each item As ListViewItem In ListView1.Items
            ' Two slots are full once i reaches 2, so later selected rows are ignored.
            If (i > 1) Then Exit For
            If (item.Selected) Then
                If item.SubItems(2).Text = CONST_FILE1_ONLY Then
                    path(i) = getFullPath(0, item)
                    i = i + 1
                ElseIf item.SubItems(2).Text = CONST_FILE2_ONLY Then
                    path(i) = getFullPath(1, item)
                    i = i + 1
                Else
                    path(i) = getFullPath(0, item)
                    i = i + 1
                    If i <= 1 Then
                        path(i) = getFullPath(1, item)
                        i = i + 1
                    End If
                End If
            End If
        Next item

        Dim openForm As FrmOpen
        openForm = New FrmOpen

        ' The Finally block disposes the modal dialog even if setting its fields or showing it
        ' throws.
        Try
            openForm.cmbFile1.Text = path(0)
            openForm.cmbFile2.Text = path(1)
            openForm.ShowDialog(Me)
        Finally
            If Not openForm Is Nothing Then
                openForm.Dispose()
            End If
        End Try
    End Sub

    Private Sub パスをコピーファイル1ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles パスをコピーファイル1ToolStripMenuItem.Click, パスをコピーファイル2ToolStripMenuItem.Click
        Dim fileNum As Integer = CInt(CType(sender, ToolStripMenuItem).Tag - 1)
        System.Windows.Forms.Clipboard.SetDataObject(getFullPath(fileNum, ListView1.FocusedItem), True)
    End Sub

    ''' <summary>
    ''' Selecting every item also makes all of them targets for runBatchDiff and the menu checks.
    ''' </summary>
    Private Sub 全てを選択ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 全てを選択ToolStripMenuItem.Click
        For Each item As ListViewItem In ListView1.Items
            item.Selected = True
        Next item
    End Sub

    Private Sub 選択の解除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 選択の解除ToolStripMenuItem.Click
        For Each item As ListViewItem In ListView1.Items
            item.Selected = False
        Next item
    End Sub

    '選択されているファイルの比較表示を行う
    Private Sub runBatchDiff(Optional ByVal diffMode As Boolean = False)

        ' The cursor in place before the wait cursor is put back once the hand-off returns.
        Dim preCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Dim fileName(1) As ArrayList
        fileName(0) = New ArrayList
        fileName(1) = New ArrayList

        'ファイル名のリストを作成する
        For Each item As ListViewItem In ListView1.Items
            ' Only same or different rows have files on both sides, so the two lists stay
            ' parallel: entry k of each refers to the same row.
            If (item.Selected) AndAlso _
               ((item.SubItems(2).Text = CONST_SAME_FILE) Or _
               (item.SubItems(2).Text = CONST_DIFF_FILE)) Then
                fileName(0).Add(getFullPath(0, item))
                fileName(1).Add(getFullPath(1, item))
            End If
        Next item

        clsUtl.FuncBatchDiff(fileName, diffMode, Nothing, Nothing)

        Cursor.Current = preCursor

        ' The window closes after every batch hand-off, whether or not any row qualified.
        Me.Close()
    End Sub

    '指定された位置とListViewItemからフルパスを組み立てる
    Private Function getFullPath(ByVal num As Integer, ByVal item As ListViewItem) As String
        ' Joins root text, directory column without ".\" and file name, e.g. "C:\a\" + ".\sub\" +
        ' "x.xls" gives "C:\a\sub\x.xls", so the root text must end with "\".
        Dim path As String
        path = txtFolder(num).Text + item.SubItems(1).Text.Replace(".\", "") + item.SubItems(0).Text
        Return path
    End Function

    '指定されたフォルダをエクスプローラで開く
    Private Sub startExplorer(ByVal folder As String)
        ' The "/e," switch opens Explorer showing the given folder.
        System.Diagnostics.Process.Start("explorer.exe", "/e," & folder)
    End Sub

    ''' <summary>
    ''' Returns this folder's matches first and then each subfolder's, depth first; cancelFlag is
    ''' checked only on entry to each call, so a cancel takes effect at the next folder.
    ''' </summary>
    Private Function getFilesMostDeep(ByRef cancelFlag As Boolean, ByVal stRootPath As String) As String()

        Dim alFiles As System.Collections.Specialized.StringCollection = New System.Collections.Specialized.StringCollection()

        'キャンセルされた場合
        If cancelFlag = True Then
            Return Nothing
        End If

        Dim extensions() As String = Split(mFilter, ";")

        For i As Integer = 0 To extensions.Length - 1

            Dim file As String
            ' Each ";"-separated pattern is trimmed and searched on its own. A three-character
            ' extension pattern such as "*.xls" also matches ".xlsx", so a file that an earlier
            ' pattern returned is skipped.
            For Each file In System.IO.Directory.GetFiles(stRootPath, extensions(i).Trim)
                If alFiles.Contains(file) Then Continue For
                If mHidden = True Then
                    Dim fi As System.IO.FileInfo = New System.IO.FileInfo(file)
                    If (fi.Attributes And System.IO.FileAttributes.Hidden) <> System.IO.FileAttributes.Hidden Then
                        alFiles.Add(file)
                    End If
                Else
                    alFiles.Add(file)
                End If
            Next file
        Next i

        ' A subfolder call that saw the cancel returns Nothing and is skipped, so the files
        ' gathered so far are still returned.
        If mSubFolder = True Then

            Dim dir As String
            For Each dir In System.IO.Directory.GetDirectories(stRootPath)
                Dim al As String() = getFilesMostDeep(cancelFlag, dir)
                If al IsNot Nothing Then
                    alFiles.AddRange(al)
                End If
            Next dir
        End If

        ' With no files Count - 1 is -1, which gives a zero-length array, so CopyTo and the
        ' caller's loop still work.
        Dim ar(alFiles.Count - 1) As String
        alFiles.CopyTo(ar, 0)

        Return ar

    End Function

    ''' <summary>
    ''' Exactly one of file1 and file2 may be "", and rootFolder is the root of the side that
    ''' exists; SetDiffData always passes at least one path.
    ''' </summary>
    Private Function getDiffDetailData(ByVal rootFolder As String, ByVal file1 As String, ByVal file2 As String) As clsFileDiffDetail

        Dim f() As String = {file1, file2}

        Dim fileData As clsFileDiffDetail = New clsFileDiffDetail
        fileData.lastWriteTime = New String(1) {}
        fileData.size = New String(1) {}

        Dim fileNum As Integer
        ' The existing file is used for the directory and kind columns, since a one-sided row has
        ' only one file to describe.
        If String.IsNullOrEmpty(f(0)) Then
            fileNum = 1
        Else
            fileNum = 0
        End If

        Dim str As String = System.IO.Path.GetDirectoryName(f(fileNum)) & "\"
        ' For example "C:\a\sub\x.xls" under root "C:\a\" gives "C:\a\sub\" and then "sub\".
        ' Replace removes every occurrence of the root text, not only a leading one. Under Mono the
        ' directory comes back with "/" ("/a/sub\" under root "/a\"), so the root is also removed in that form.
        str = str.Replace(rootFolder, "").Replace(rootFolder.Replace("\", "/"), "")
        ' Prefixing ".\" means a file directly under the root shows ".\", which getFullPath strips
        ' again when rebuilding the path.
        fileData.directory = ".\" & str

        Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(f(fileNum))
        ' Extension keeps its dot, e.g. ".xls", and is what the kind column shows.
        fileData.kind = fi.Extension

        ' Each side gets a short-date write time and a byte length; a missing side or an IO or
        ' permission error leaves both cells "", so one unreadable file still yields a row.
        For i As Integer = 0 To 1
            Try
                If f(i) <> "" Then
                    Dim f2 As FileInfo = My.Computer.FileSystem.GetFileInfo(f(i))
                    fileData.lastWriteTime(i) = f2.LastWriteTime.ToString("d")
                    fileData.size(i) = f2.Length.ToString
                Else
                    fileData.lastWriteTime(i) = ""
                    fileData.size(i) = ""
                End If
            Catch ex As IO.IOException
                fileData.lastWriteTime(i) = ""
                fileData.size(i) = ""
            Catch ex As UnauthorizedAccessException
                fileData.lastWriteTime(i) = ""
                fileData.size(i) = ""
            End Try
        Next

        ' ファイル1、ファイル2のどちらか一方存在する場合は存在しているファイルで比較する
        If f(0) = "" Then
            fileNum = 1
        Else
            fileNum = 0
        End If

        ' The first two branches classify one-sided pairs by which path is empty; only when both
        ' exist are the files read and hashed.
        If String.IsNullOrEmpty(f(0)) And Not String.IsNullOrEmpty(f(1)) Then

            fileData.iconStr = "file2Only"
            fileData.diffResult = CONST_FILE2_ONLY

        ElseIf Not String.IsNullOrEmpty(f(0)) And String.IsNullOrEmpty(f(1)) Then
            fileData.iconStr = "file1Only"
            fileData.diffResult = CONST_FILE1_ONLY
        ElseIf Not String.IsNullOrEmpty(f(0)) And Not String.IsNullOrEmpty(f(1)) Then

            ' Equal MD5 strings mark the pair as the same even when their write times differ,
            ' since only content is hashed.
            Dim h() As String = {clsUtl.GetMD5(f(0)), clsUtl.GetMD5(f(1))}

            If h(0) = h(1) Then
                fileData.iconStr = "fileSame"
                fileData.diffResult = CONST_SAME_FILE
            Else
                fileData.iconStr = "fileDiff"
                fileData.diffResult = CONST_DIFF_FILE
            End If

        End If

        Return fileData

    End Function


#End Region

    '差分ファイルの詳細
    Private Class clsFileDiffDetail
        ''' <summary>
        ''' Holds one row's data: lastWriteTime and size are two-element arrays, index 0 for folder
        ''' 1 and 1 for folder 2, with "" for a missing side.
        ''' </summary>
        Public directory As String
        Public diffResult As String
        ''' <summary>
        ''' Must name an ImageList key ("file1Only", "file2Only", "fileSame" or "fileDiff"), because
        ''' SetDiffData assigns it as the row's ImageKey.
        ''' </summary>
        Public iconStr As String
        Public kind As String
        Public lastWriteTime() As String
        Public size() As String
    End Class

End Class
End Namespace
