' Shared helpers for the user interface: a recursive control list, a shell icon lookup through
' SHGetFileInfo, a stopwatch-based timing helper, an MD5 hex string of a file, and the batch diff
' loop. FuncBatchDiff works the main parent form directly, opening one FrmMainChild for each file
' pair. It reads the current profile from the clsOptionList singleton to decide whether to show
' the warning list. The native structure and flag enum follow the shell's layout, so their field
' order and sizes must not change.
Namespace ExcelDiff
    ''' <summary>便利関数クラス</summary>
    Public Class clsUtl

        ''' <summary>
        ''' Field order and fixed string sizes follow the native SHFILEINFO layout; Marshal.SizeOf
        ''' of this structure is passed as cbFileInfo.
        ''' </summary>
        Private Structure SHFILEINFO
            ''' <summary>ハンドル</summary>
            Public hIcon As IntPtr
            Public iIcon As IntPtr
            ''' <summary>属性</summary>
            Public dwAttributes As Integer
            ''' <summary>表示名</summary>
            <System.Runtime.InteropServices.MarshalAs( _
            System.Runtime.InteropServices.UnmanagedType.ByValTStr, _
            SizeConst:=MAX_PATH)> _
            Public szDisplayName As String
            ''' <summary>ファイルの種類を表す文字列</summary>
            <System.Runtime.InteropServices.MarshalAs( _
            System.Runtime.InteropServices.UnmanagedType.ByValTStr, _
            SizeConst:=80)> _
            Public szTypeName As String
        End Structure

        ''' <summary>
        ''' When the Icon flag is set, a nonzero return means success. The icon handle itself comes
        ''' back in psfi.hIcon and has to be released with DestroyIcon.
        ''' </summary>
        Private Declare Function SHGetFileInfo Lib "shell32.dll" _
            Alias "SHGetFileInfo" _
            (ByVal pszPath As String, _
             ByVal dwFileAttributes As Integer, _
             ByRef psfi As SHFILEINFO, _
             ByVal cbFileInfo As Integer, _
             ByVal uFlags As Integer) As IntPtr

        Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

        ''' <summary>アイコンサイズを変えたい時は、すべて変わるので注意！</summary>
        Public Enum enumIconSize
            large
            ''' <summary> small </summary>
            small
        End Enum
        Public Enum enumStartStop
            ''' <summary> start </summary>
            startMode
            ''' <summary> end </summary>
            endMode
        End Enum

        ''' <summary>
        ''' Character length of szDisplayName, the classic Windows path limit.
        ''' </summary>
        Private Const MAX_PATH As Integer = 260

        ''' <summary>
        ''' Values passed as uFlags and combined with Or. LargeIcon is zero, so it adds nothing to
        ''' the mask.
        ''' </summary>
        Private Enum SHGFIFlags
            Icon = &H100
            DisplayName = &H200
            TypeName = &H400
            Attributes = &H800
            IconLocation = &H1000
            ExeType = &H2000
            SysIconIndex = &H4000
            LinkOverlay = &H8000
            Selected = &H10000
            AttrSpecified = &H20000
            LargeIcon = &H0         '大きいアイコン 
            SmallIcon = &H1         '小さいアイコン 
            OpenIcon = &H2          '開状態のアイコン 
            ShellIconSize = &H4
            PIDL = &H8
            UseFileAttributes = &H10
            AddOverlays = &H20
            OverlayIndex = &H40
        End Enum

        ''' <summary>
        ''' Walks the tree depth-first: each child comes before its own descendants, so a panel
        ''' precedes the controls inside it. top itself is not in the result.
        ''' </summary>
        Public Shared Function GetAllControls(ByVal top As Control) As Control()
            Dim ctlList As New ArrayList


            For Each ctl As Control In top.Controls
                ctlList.Add(ctl)

                ctlList.AddRange(GetAllControls(ctl))
            Next

            Return CType(ctlList.ToArray(GetType(Control)), Control())
        End Function

        ''' <summary>拡張子からアイコンを取得する</summary>
        ''' <param name="pathName">ファイルパス</param>
        ''' <param name="iconSize">アイコンのサイズ</param>
        Public Shared Function GetIconFile(ByVal pathName As String, ByVal iconSize As enumIconSize) As System.Drawing.Icon
            Dim icon As System.Drawing.Icon = Nothing

            'SHGetFileInfo関数を使ってアイコンを取得する

            If pathName.Chars(pathName.Length - 1) <> "\" Then
                pathName = pathName & "\"
            End If
            '構造体の初期化
            Dim shfi As New SHFILEINFO()
            'ハンドルを取得
            Dim hImg As IntPtr
            If iconSize = enumIconSize.large Then
                ' Because LargeIcon is zero, this call asks only for Icon and gets the shell's
                ' default large size.
                hImg = SHGetFileInfo(pathName, 0, shfi, Runtime.InteropServices.Marshal.SizeOf(shfi), SHGFIFlags.LargeIcon Or SHGFIFlags.Icon)
            Else
                hImg = SHGetFileInfo(pathName, 0, shfi, Runtime.InteropServices.Marshal.SizeOf(shfi), SHGFIFlags.SmallIcon Or SHGFIFlags.Icon)
            End If

            'アイコンが取得できたか調べる
            If Not hImg.Equals(IntPtr.Zero) Then
                'アイコンを取得する
                icon = CType(System.Drawing.Icon.FromHandle(shfi.hIcon).Clone(), System.Drawing.Icon)
                ' The icon is cloned before DestroyIcon frees the native handle, so the returned
                ' Icon stays usable. If the call failed, Nothing is returned.
                DestroyIcon(shfi.hIcon)
            End If

            Return icon
        End Function

        ''' <summary>
        ''' In start mode sw is replaced by a new running Stopwatch, which is why it is passed
        ''' ByRef. In end mode it is stopped and the seconds are ticks divided by
        ''' Stopwatch.Frequency: 5,000,000 ticks at 10,000,000 per second gives 0.5.
        ''' </summary>
        Public Shared Sub DebugPrint(ByVal lev As Integer, ByVal str As String, ByRef sw As Stopwatch, ByVal mode As enumStartStop)
            Dim str2 As String
            If mode = enumStartStop.startMode Then
                sw = System.Diagnostics.Stopwatch.StartNew()
                str = str & "(S)"
                str2 = ""
            Else
                sw.Stop()
                str = str & "(E)"
                str2 = ":" & CDbl(sw.ElapsedTicks) / CDbl(Stopwatch.Frequency)
            End If

            ' The range 0 To lev is inclusive, so lev + 1 tabs are prefixed; lev 0 gives one tab.
            For cnt As Integer = 0 To lev
                str = vbTab & str
            Next

        End Sub

        Public Shared Function GetMD5(ByVal fileName As String) As String
            Dim strMD5 As String = Nothing
            Dim s As Byte

            Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()

            If My.Computer.FileSystem.FileExists(fileName) Then
                Dim data As Byte()
                Dim fs As System.IO.FileStream
                Dim tmpFN As String = Nothing
                Try
                    fs = New System.IO.FileStream(fileName, _
                      System.IO.FileMode.Open, _
                      System.IO.FileAccess.Read)
                Catch ex As Exception
                    ' If opening the file throws for any reason, it is hashed from a copy.
                    ' GetTempFileName creates an empty file, so Kill removes it first; otherwise
                    ' File.Copy, called without overwrite, would fail.
                    tmpFN = System.IO.Path.GetTempFileName
                    Kill(tmpFN)
                    System.IO.File.Copy(fileName, tmpFN)
                    fs = New System.IO.FileStream(tmpFN, _
                  System.IO.FileMode.Open, _
                  System.IO.FileAccess.Read)
                End Try

                data = md5Obj.ComputeHash(fs)
                fs.Close()
                ' The temporary copy is deleted only after the stream is closed, since an open
                ' stream blocks deletion.
                If tmpFN IsNot Nothing Then
                    System.IO.File.Delete(tmpFN)
                End If
                For Each s In data
                    strMD5 = strMD5 & Hex(s.ToString)
                Next
            Else
                ' A missing file shows a message and returns Nothing instead of throwing.
                MsgBox("入力されたファイルは存在しません")
                Return Nothing
            End If

            Return strMD5
        End Function

        ''' <summary>ファイル一括比較</summary>
        ''' <param name="fileList">一括比較するファイルの一覧</param>
        ''' <param name="diffMode">早回しする場合true</param>
        ''' <param name="progBar">オプション：プログレスバー</param>
        ''' <param name="textBox">オプション：現在処理中のファイル番号を表示するためのテキストボックス</param>
        ''' <remarks>ProgressBarだけです。MainFormからしか呼ばないから。</remarks>
        Public Shared Sub FuncBatchDiff(ByVal fileList() As ArrayList, ByVal diffMode As Boolean, Optional ByRef progBar As ProgressBar = Nothing, Optional ByRef textBox As TextBox = Nothing)
            ' fileList(0) holds the left-hand paths and fileList(1) the right-hand paths at
            ' matching indexes; the row count comes from fileList(0) only. Three pairs give
            ' Minimum 1 and Maximum 3.
            If progBar IsNot Nothing Then
                progBar.Visible = True
                progBar.Minimum = 1
                progBar.Maximum = fileList(0).Count
                progBar.Value = progBar.Minimum
            End If

            If textBox IsNot Nothing Then
                textBox.Visible = True
            End If

            For cntRow As Long = 0 To fileList(0).Count - 1
                If textBox IsNot Nothing Then
                    ' The counter text comes from progBar, such as "1/3" before the first of three
                    ' pairs.
                    textBox.Text = progBar.Value & "/" & progBar.Maximum
                End If
                Dim itemArray(1) As String
                For cntCol As Long = 0 To 1
                    itemArray(cntCol) = fileList(cntCol).Item(cntRow)
                Next

                With My.Forms.FrmMainParent
                    .ToolStripStatusLabel1.Visible = True
                    .ToolStripStatusLabel1.Text = clsMsg.GetErrText(My.Resources.msg_OpeningFile, itemArray(0))
                    .ToolStripProgressBar1.Visible = True
                    .ToolStripProgressBar1.Value = 0
                End With
                ' DoEvents lets the status bar repaint before the child form begins the long
                ' comparison.
                Windows.Forms.Application.DoEvents()

                Try
                    Dim errFm As New FrmErrorList
                    Dim noErrCnt As Integer = 0
                    Dim retCnt As Integer
                    Dim frmChild As New FrmMainChild()
                    frmChild.MdiParent = My.Forms.FrmMainParent
                    retCnt = frmChild.SetDiffData(My.Forms.FrmMainParent.ToolStripProgressBar1, errFm, noErrCnt, itemArray(0), itemArray(1))
                    ' A return of 0 disposes both forms and jumps past the rest of the row; the
                    ' progress bar still advances below.
                    If retCnt = 0 Then
                        frmChild.Dispose()
                        frmChild = Nothing
                        errFm.Dispose()
                        GoTo BigDiffNext
                    Else
                        If noErrCnt <> 0 Then
                            'オプション：警告一覧のpdfを出力しない
                            Dim pdf_SheetConst As eSheetConst = CType(clsOptionList.GetInstance.CurrentObjOption.Pdf_SheetConst, eSheetConst)
                            If pdf_SheetConst = eSheetConst.showMessage Then
                                errFm.ShowDialog()
                            End If

                        End If
                        errFm.Dispose()

                        frmChild.Show()
                        Windows.Forms.Application.DoEvents()

                        If diffMode = True Then
                            ' My.Forms.FrmProgress is the default instance. Using disposes it
                            ' after each pair, and My.Forms creates a new one on the next access.
                            Using progForm As FrmProgress = My.Forms.FrmProgress
                                With progForm
                                    ReDim .diffProgressData(0)
                                    With .diffProgressData(0)
                                        .diffForm = frmChild
                                        .tabType = eTabType.allTab
                                    End With
                                    .ShowDialog()

                                    ' The child is marked as saved before it is closed and
                                    ' disposed, so fast mode leaves no child window open.
                                    frmChild.fileStatus = eFileStatus.savedFile
                                    frmChild.Close()
                                    frmChild.Dispose()
                                    ' cntRow starts at 0, so Excel restarts after the 20th, 40th
                                    ' and later pairs, when cntRow is 19, 39 and so on.
                                    If (cntRow + 1) Mod 20 = 0 Then
                                        My.Forms.FrmMainParent.objExcel.RestartExcelApl()
                                    End If

                                    ' abortFlag is read after the dialog closes and ends the whole
                                    ' batch, skipping this row's progress increment.
                                    If .abortFlag Then
                                        Exit For ' ユーザ操作により中断された場合、diff処理ループを終了する
                                    End If
                                End With
                            End Using
                        End If

                    End If
BigDiffNext:
                Catch ex As fileNotExistException ' ファイル不存在
                    ' A missing file, like any other exception, shows a message and stops the
                    ' remaining pairs.
                    MsgBox(clsMsg.GetErrTextEx(ex))
                    Exit For
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit For
                End Try

                If Not (progBar Is Nothing) Then
                    progBar.Increment(1)
                End If
                Windows.Forms.Application.DoEvents()
            Next

            ' The status bar and the optional controls are hidden after the loop, whether it
            ' finished, was aborted or stopped on an error.
            With My.Forms.FrmMainParent
                .ToolStripStatusLabel1.Visible = False
                .ToolStripStatusLabel1.Text = ""
                .ToolStripProgressBar1.Visible = False
                .ToolStripProgressBar1.Value = 0
            End With

            If progBar IsNot Nothing Then
                progBar.Visible = False
            End If

            If textBox IsNot Nothing Then
                textBox.Visible = False
            End If
        End Sub
    End Class
End Namespace
