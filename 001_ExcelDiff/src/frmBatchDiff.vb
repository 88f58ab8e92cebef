' Lets the user build two lists of file paths, one per text box, by dropping files or typing, and
' runs a batch comparison over them in line order. Each text change recounts the non-blank lines
' in both boxes, and the action buttons stay enabled only while both counts are equal and
' non-zero. runBatchDiff checks that every path exists, may ask for confirmation, and passes both
' lists to clsUtl.FuncBatchDiff before closing the form. The window size is saved to settings on
' close and restored on the next open. UpdateDateTimeComparer orders paths by last write time,
' newest first.
Namespace ExcelDiff
Public Class FrmBatchDiff

    ''' <summary>
    ''' setMaxSize runs before the saved size is applied, so the minimum size it records is the
    ''' designer size, not the restored one.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        ' ヘルプファイルを設定
        Me.HelpProvider1.HelpNamespace = My.Resources.helpFileName

        '最大化時のサイズを設定
        setMaxSize()

        ' サイズを復元する
        Me.Size = My.Settings.FrmBatchDiff_size
    End Sub

    ''' <summary>
    ''' The size saved here is read back in New.
    ''' </summary>
    Private Sub FrmBatchDiff_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' サイズを保存する
        My.Settings.FrmBatchDiff_size = Me.Size
    End Sub

    'このフォームを開く
    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        'このフォームを開く
        runBatchDiff()
    End Sub

    '比較実行ボタン押下
    Private Sub cmdDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiff.Click
        'このフォームを開く
        runBatchDiff(True)
    End Sub

    'ドラッグ開始時の処理
    Private Sub txtFileList_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtFileList1.DragEnter, txtFileList2.DragEnter
        'ファイルがドラッグされている最の処理
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim fileArray() As String

            ' The drop is allowed only if every dragged item is an existing file. If any item is a
            ' folder or missing, Effect keeps its default and the drop is refused.
            fileArray = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            For Each fileName As String In fileArray
                'ファイル以外が含まれる場合、処理を行わない
                If System.IO.File.Exists(fileName) = False Then
                    Return
                End If
            Next

            'マウスカーソルを変更
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    'ドロップ時の処理
    Private Sub txtFileList_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtFileList1.DragDrop, txtFileList2.DragDrop
        ' Dropped paths are sorted and appended, each followed by CRLF, so repeated drops add to
        ' the list. For example, dropping b.xls and a.xls appends "a.xls" CRLF "b.xls" CRLF.
        Dim strFilePath As String

        'ドロップされたすべてのファイル(ファイルパスの配列)の取得
        Dim strFileArray() As String = e.Data.GetData(DataFormats.FileDrop)

        'sort
        Array.Sort(strFileArray)

        'ファイル取得
        strFilePath = ""
        For Each strFilePath_tmp As String In strFileArray
            strFilePath &= strFilePath_tmp & vbCrLf
        Next

        'テキストボックスに書き込み
        DirectCast(sender, TextBox).Text &= strFilePath

    End Sub

    ''' <summary>
    ''' One handler serves both list boxes, so either box can select all of its text with Ctrl+A.
    ''' </summary>
    Private Sub txtFileList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFileList1.KeyDown, txtFileList2.KeyDown
        Dim txt As TextBox
        txt = CType(sender, TextBox)

        '･Ctrl+Aで全選択
        If e.Control And e.KeyCode = Keys.A Then
            txt.SelectAll()
        End If

    End Sub

    'テキストボックスの値が書き換わった場合
    Private Sub txtFileList_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileList1.TextChanged, txtFileList2.TextChanged
        ' Both boxes are recounted whichever one changed, because the buttons depend on comparing
        ' the two counts. File existence is not checked here; runBatchDiff does that.
        Dim lin(1) As Object
        Dim i_line As Long
        Dim cntLine(1) As Long
        Dim temp_file_path(1) As String
        Dim file_path As String

        temp_file_path(0) = Me.txtFileList1.Text
        temp_file_path(1) = Me.txtFileList2.Text

        'validate file
        For i_file As Long = 0 To 1

            '行単位にも分割
            lin(i_file) = temp_file_path(i_file).Split(vbLf)

            cntLine(i_file) = 0

            '行単位でファイルチェック
            For i_line = 0 To UBound(lin(i_file))

                file_path = Trim(lin(i_file)(i_line))
                ' Lines end in vbLf (CRLF on Windows, LF alone under Mono); splitting on vbLf leaves
                ' the vbCr of each CRLF, and Trim removes only spaces, so it is stripped here.
                file_path = file_path.Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "")

                ' Blank lines, including the empty piece after a trailing newline, are not
                ' counted. For example, "a" CRLF "b" CRLF splits into three pieces but counts as
                ' 2.
                If (String.IsNullOrEmpty(file_path)) Then

                Else
                    cntLine(i_file) += 1
                End If
            Next
        Next

        '片方が未入力でないかつ、ファイルリスト数が一緒かチェック
        If cntLine(0) <> 0& And cntLine(0) = cntLine(1) Then
            Me.cmdDiff.Enabled = True
            Me.cmdOpen.Enabled = True
        Else
            Me.cmdDiff.Enabled = False
            Me.cmdOpen.Enabled = False
        End If


    End Sub

    'このフォームを開く
    Private Function runBatchDiff(Optional ByVal diffMode As Boolean = False) As Boolean
        ' cmdOpen calls this with diffMode False and cmdDiff with True, and the flag is passed
        ' unchanged to FuncBatchDiff.
        Dim tf(1) As Object
        Dim TxtFileList(1) As TextBox
        Dim i_line As Long
        Dim cntLine(1) As Long
        Dim bufFilePath(1) As String
        Dim file_path As String
        Dim ArrayListFilePath(1) As ArrayList
        Dim option_data As clsOption

        TxtFileList(0) = txtFileList1
        TxtFileList(1) = txtFileList2

        For i_file As Long = 0 To 1
            bufFilePath(i_file) = TxtFileList(i_file).Text

            '配列
            ArrayListFilePath(i_file) = New ArrayList

            tf(i_file) = bufFilePath(i_file).Split(vbLf)

            cntLine(i_file) = 0

            '行単位でファイルチェック
            For i_line = 0 To UBound(tf(i_file))

                file_path = Trim(tf(i_file)(i_line))
                file_path = file_path.Replace(vbCrLf, "").Replace(vbCr, "").Replace(vbLf, "")

                If (String.IsNullOrEmpty(file_path)) Then

                Else
                    'ファイル存在を判定
                    If My.Computer.FileSystem.FileExists(file_path) Then
                        'コピー
                        ArrayListFilePath(i_file).Add(file_path)
                        cntLine(i_file) += 1
                    Else
                        MsgBox(clsMsg.GetErrText(My.Resources.msg_NotFoundFollowingFiles, {file_path}), MsgBoxStyle.Critical)
                        ' The missing path is highlighted at its first occurrence in its box so
                        ' the user can correct it.
                        TxtFileList(i_file).SelectionStart = TxtFileList(i_file).Text.IndexOf(file_path)
                        TxtFileList(i_file).SelectionLength = file_path.Length
                        ' Nothing is run if any single path is missing.
                        Return False
                    End If
                End If

            Next
        Next

        '行数が同じであるかチェック
        If cntLine(0) <> cntLine(1) Then
            MsgBox(My.Resources.msg_DiffFileCount, MsgBoxStyle.Critical)
            Return False
        End If

        '初期データ(clsOption)を作成
        option_data = clsOptionList.GetInstance().CurrentObjOption

        '自動保存の警告を表示する必要がある場合
        If Not option_data.Pdf_ResultFileOpen AndAlso (cntLine(0) > option_data.Pdf_SaveResultCnt And option_data.Pdf_SaveResultCnt <> 0) Then
            If MsgBoxResult.No = MsgBox(String.Format(My.Resources.msg_BatchDiffExecute, cntLine(0)), MsgBoxStyle.YesNo + MsgBoxStyle.Question) Then
                Return False
            End If
        End If

        'Batch実行
        clsUtl.FuncBatchDiff(ArrayListFilePath, diffMode, Me.ProgressBar1, Me.TextBox1)
        Me.Close()
    End Function

    ''' -------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 最大化時のサイズを設定します。
    ''' </summary>
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------------------------
    Private Sub setMaxSize()

        'ウィンドウの最大化したときの最大サイズを設定する
        Dim maxSize As System.Drawing.Size
        '適当に大きなサイズを設定しておいても同じことだと思います
        maxSize.Width = 100000000
        maxSize.Height = 100000000
        Dim minSize As System.Drawing.Size
        ' The form cannot be shrunk below the size it has when this runs, while the maximum is set
        ' far beyond any real screen.
        minSize.Width = Me.Width
        minSize.Height = Me.Height
        Me.MaximumSize = maxSize
        Me.MinimumSize = minSize
    End Sub

End Class

''' <summary>
''' ファイルの更新日時で比較するクラス
''' </summary>
Public Class UpdateDateTimeComparer
    Implements System.Collections.IComparer
    ''' <summary>
    ''' Paths are compared by last write time in descending order. For example, a file written at
    ''' 10:00 against one written at 9:00 returns -1, so the newer file sorts first, and equal times
    ''' return 0.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim xfname As String = CType(x, String)
        Dim yfname As String = CType(y, String)

        Dim xtime As DateTime = System.IO.File.GetLastWriteTime(xfname)
        Dim ytime As DateTime = System.IO.File.GetLastWriteTime(yfname)

        If xtime > ytime Then
            Return -1
        ElseIf xtime = ytime Then
            Return 0
        Else
            Return 1
        End If
    End Function
End Class
End Namespace
