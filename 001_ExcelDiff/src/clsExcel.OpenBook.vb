' Builds the summary sheet of a comparison result workbook and opens the workbooks that a
' comparison reads. makeResultSheet copies a template sheet, fills a two-column block that
' describes both compared ranges with hyperlinks to them, and hands back through offset the row
' where the caller continues. openExcel keeps opened books in excelBook keyed by source path, with
' an MD5 of the file in excelBookHash, and reopens a book when that hash changes. openExcelSub
' does the actual open, trying the configured passwords before a plain open. getRGB turns a .NET
' ARGB value into the integer that Excel's Color property takes.
Namespace ExcelDiff
Partial Public Class clsExcel

    '------------------------------------------------------------------------------------
    'Private変数
    '------------------------------------------------------------------------------------
    'エクセル関連の変数

    '------------------------------------------------------------------------------------
    '結果ファイル作成関連
    '------------------------------------------------------------------------------------
    '   結果ファイル生成関連の関数群
    '------------------------------------------------------------------------------------
    '結果シートの生成
    Private Function makeResultSheet(ByRef excelBookTemp As Object, ByRef diff As clsDiff.typeDiffResult, ByRef offset As Long, ByRef Lang As eResultSheetLang) As Object

        Dim appTemp As Object = excelBookTemp.Application
        Dim arrayResult(,) As String
        Dim arrayResultIndex As Integer
        Dim resultSheet As Object
        Dim stw As System.Diagnostics.Stopwatch
        Dim linkCell As Object
        Dim fileName As String
        Dim hyperLinks As Object
        Dim diffIndex As Long
        Dim sheetName As String

        'エクセルのブックに操作対象のブックを追加
        excelBookTemp = appTemp.workbooks(excelBookTemp.name)

        '結果ファイル用にロケールを整える
        setCulterResultFile(Lang)

        '実行時間計測開始
        stw = New Stopwatch
        Call clsUtl.DebugPrint(3, "結果シート生成", stw, clsUtl.enumStartStop.startMode)

        ' Copies the template sheet "PageName" in front of itself; Excel names the copy "PageName
        ' (2)", and the next statement finds the copy by that name before renaming it to the tab
        ' name.
        appTemp.workbooks(excelBookTemp.name).sheets("PageName").Copy(Before:=appTemp.workbooks(excelBookTemp.name).sheets("PageName"))

        '目次ページの作成
        resultSheet = appTemp.workbooks(excelBookTemp.name).worksheets("PageName (2)")
        resultSheet.name = diff.tabName

        ' Holds 20 rows by 2 columns, but the loop fills only six rows, three per compared file.
        ' Only the filled top part is written to the sheet.
        ReDim arrayResult(19, 1)

        arrayResultIndex = 0
        For diffIndex = 0 To 1
            ' Str puts a leading space before a positive number, so the file number is passed as "
            ' 1" or " 2".
            arrayResult(arrayResultIndex, 0) = clsMsg.GetErrText(My.Resources.result_File, Str(diffIndex + 1))
            fileName = diff.diffResult(diffIndex).diffInfo.fileName

            sheetName = diff.diffResult(diffIndex).diffInfo.sheetName

            ' Excel names the only sheet of an opened CSV after the file's base name, so that name
            ' replaces the stored sheet name.
            If clsExt.IsCsv(fileName) = True Then
                sheetName = System.IO.Path.GetFileNameWithoutExtension(fileName)
            End If

            ' Produces text such as "C:\a.xlsx#Sheet1!A1:D10", which is also used as the
            ' hyperlink's display text.
            arrayResult(arrayResultIndex, 1) = fileName & "#" & sheetName & "!" & diff.diffResult(diffIndex).diffInfo.rangeName.startStr & ":" & diff.diffResult(diffIndex).diffInfo.rangeName.endStr

            arrayResultIndex = arrayResultIndex + 1

            'URLの設定
            linkCell = resultSheet.cells(arrayResultIndex + 1, 3)
            hyperLinks = resultSheet.Hyperlinks
            hyperLinks.Add(Anchor:=linkCell, address:=fileName, SubAddress:=sheetName & "!" & diff.diffResult(diffIndex).diffInfo.rangeName.startStr & ":" & diff.diffResult(diffIndex).diffInfo.rangeName.endStr, TextToDisplay:=arrayResult(arrayResultIndex - 1, 1))
            ReleaseObj(linkCell)
            ReleaseObj(hyperLinks)

            'タイトル行列の設定
            arrayResult(arrayResultIndex, 0) = My.Resources.result_TitleCol
            arrayResult(arrayResultIndex, 1) = diff.diffResult(diffIndex).diffInfo.titleStr.row
            ' An empty title setting is shown as the "not specified" resource text.
            If arrayResult(arrayResultIndex, 1) = "" Then
                arrayResult(arrayResultIndex, 1) = My.Resources.result_NoSpec
            End If
            arrayResultIndex = arrayResultIndex + 1

            arrayResult(arrayResultIndex, 0) = My.Resources.result_TitleRow
            arrayResult(arrayResultIndex, 1) = diff.diffResult(diffIndex).diffInfo.titleStr.column
            If arrayResult(arrayResultIndex, 1) = "" Then
                arrayResult(arrayResultIndex, 1) = My.Resources.result_NoSpec
            End If

            arrayResultIndex = arrayResultIndex + 1
        Next

        resultSheet.cells(1, 1).value = My.Resources.result_ExcelDiffInfo

        ' After the loop arrayResultIndex is 6, so this writes B2:C7 from the first six rows of
        ' the array.
        resultSheet.range(resultSheet.cells(2, 2), resultSheet.cells(arrayResultIndex + 1, 3)) = arrayResult
        ' With arrayResultIndex at 6, this heading goes in row 9 of column A.
        resultSheet.cells(arrayResultIndex + 3, 1) = My.Resources.result_ExcelDiffComparison

        ' Here offset becomes 10, the row after the heading, and the caller receives it because
        ' the parameter is ByRef.
        offset = arrayResultIndex + 4

        '実行時間計測終了
        Call clsUtl.DebugPrint(3, "結果シート生成", stw, clsUtl.enumStartStop.endMode)

        ' Switches back to the culture that was replaced at the start for the result-file text.
        Call setCulterOriginal()
        Return resultSheet

    End Function

    ''' <summary>
    ''' Excel stores red in the low byte and blue in the third byte, and the alpha byte is dropped.
    ''' For example, ARGB &amp;HFF102030 gives R=&amp;H10, G=&amp;H20, B=&amp;H30 and returns
    ''' &amp;H302010.
    ''' </summary>
    Private Function getRGB(ByVal argb As Integer) As Integer
        Dim rgba, rgbr, rgbg, rgbb As Integer
        Dim color As Color

        color = Drawing.Color.FromArgb(argb)

        rgbb = color.B
        rgbg = color.G
        rgbr = color.R

        rgba = rgbb << 16
        rgba = rgba + (rgbg << 8)
        rgba = rgba + rgbr

        Return rgba
    End Function
    '<summary>
    'Excelブックを開く
    '</summary>
    Private Sub openExcel(ByVal fileName As String)
        Dim option_ As clsOption = clsOptionList.GetInstance.CurrentObjOption
        Dim openFileName As String
        Dim stopFlag As Boolean

        ' An empty name is rejected first with its own message, so the existence check only ever
        ' sees a non-empty path.
        If fileName = "" Then
            Throw New fileNotExistException(My.Resources.ERR_fileNameIsEmpty, Nothing)
        End If

        If System.IO.File.Exists(fileName) = False Then
            Throw New fileNotExistException(My.Resources.ERR_fileNotExist, fileName)
        End If

        ' Waits for the Excel application before excelApl is used below.
        Call waitExcelAplStartUp()

        openFileName = fileName
        ' True means a cached book for this path is reused as it is. Every branch that needs a
        ' fresh open sets it to False.
        stopFlag = True

        '最初に開く人
        If excelBook Is Nothing Then
            ' On the very first call there is no cache yet, so the file is always opened.
            stopFlag = False
            ' When a copy is required, Excel opens a temporary copy, while the source path stays
            ' the cache key and the file that gets hashed.
            If isFileNeedCopy(fileName) = True Then
                Dim tmpName As String

                ' GetTempFileName creates an empty .tmp file. For a CSV that file is removed and a
                ' sibling path ending in .csv is used so Excel reads the copy as CSV.
                tmpName = System.IO.Path.GetTempFileName
                If clsExt.IsCsv(fileName) = True Then
                    Call deleteFile(tmpName)
                    tmpName = System.IO.Path.GetDirectoryName(tmpName) & "\" & System.IO.Path.GetFileNameWithoutExtension(tmpName) & ".csv"
                End If

                ' File.Copy without overwrite fails if the destination exists, so the placeholder
                ' is deleted first.
                Call deleteFile(tmpName)
                System.IO.File.Copy(fileName, tmpName)
                openFileName = tmpName
            End If

            '二度目以降
        Else

            ' The path is not cached yet, so it is opened the same way as on the first call.
            If excelBook.ContainsKey(fileName) = False Then
                stopFlag = False
                If isFileNeedCopy(fileName) = True Then
                    Dim tmpName As String

                    tmpName = System.IO.Path.GetTempFileName
                    If clsExt.IsCsv(fileName) = True Then
                        Call deleteFile(tmpName)
                        tmpName = System.IO.Path.GetDirectoryName(tmpName) & "\" & System.IO.Path.GetFileNameWithoutExtension(tmpName) & ".csv"
                    End If
                    Call deleteFile(tmpName)
                    System.IO.File.Copy(fileName, tmpName)
                    openFileName = tmpName
                End If
            ElseIf excelBookHash(fileName) <> clsUtl.GetMD5(fileName) Or excelBookHash(fileName) = "" Then
                ' The file changed since it was cached, or no hash was stored, so the old book is
                ' closed without saving, released and dropped before reopening.
                excelBook(fileName).Close(False)
                ReleaseObj(excelBook(fileName))
                excelBook.Remove(fileName)

                stopFlag = False
                If isFileNeedCopy(fileName) = True Then
                    Dim tmpName As String

                    tmpName = System.IO.Path.GetTempFileName
                    If clsExt.IsCsv(fileName) = True Then
                        Call deleteFile(tmpName)
                        tmpName = System.IO.Path.GetDirectoryName(tmpName) & "\" & System.IO.Path.GetFileNameWithoutExtension(tmpName) & ".csv"
                    End If
                    Call deleteFile(tmpName)
                    System.IO.File.Copy(fileName, tmpName)
                    openFileName = tmpName
                End If
            End If

        End If

        If stopFlag = False Then
            Try
                Dim ret As Object
                ' The fast CSV reader receives the original path, not the temporary copy.
                If clsExt.IsCsv(fileName) = True And option_.Gen_ChkHighSpeedCsvReading = True Then
                    ret = Me.openCsv(fileName)
                Else
                    ret = Me.openExcelSub(openFileName)
                End If
                If excelBook Is Nothing Then
                    ' The caches are created only once an open succeeds.
                    excelBook = New Dictionary(Of String, Object)
                End If
                If excelBookHash Is Nothing Then
                    excelBookHash = New Dictionary(Of String, Object)
                End If

                excelBookHash(fileName) = clsUtl.GetMD5(fileName)
                excelBook(fileName) = ret

            Catch ex As Exception
                ' The error is rethrown as rangeCancelException only when Err.Number is set.
                ' Otherwise the failure passes silently and nothing is cached.
                If Err.Number <> 0 Then
                    Throw New rangeCancelException(Err.Description, Nothing)
                End If
            Finally
                ' Runs on success and on failure, so an Excel window made visible while opening is
                ' hidden again.
                If excelApl.Visible = True Then
                    excelApl.Visible = False
                End If
            End Try
        End If
    End Sub

    '<summary>
    'Excelブックを開く
    '</summary>
    '<param name="openFileName">開くファイル</param>
    Private Function openExcelSub(ByVal openFileName As String) As Object
        Dim option_ As clsOption
        Dim useOpenPassword As Boolean
        Dim ret As Object = Nothing
        option_ = clsOptionList.GetInstance.CurrentObjOption
        useOpenPassword = False
        ' -1 means the UpdateLinks argument is left out of the Open call.
        Dim updateLinks As Long = -1

        '外部リンク更新オプション
        With clsOptionList.GetInstance.CurrentObjOption
            ' Maps the two options to a value: remote setting 0 gives 0 or 1, any other remote
            ' setting gives 2 or 3, and the higher value of each pair is chosen unless external
            ' references are set to notUpdate.
            If .Gen_ChkUpdateLinks = True Then
                If .Gen_CmbReferToRemote = 0 Then
                    If .Gen_CmbReferToExternal = eLinkUpdateType.notUpdate Then
                        updateLinks = 0
                    Else
                        updateLinks = 1
                    End If
                Else
                    If .Gen_CmbReferToExternal = eLinkUpdateType.notUpdate Then
                        updateLinks = 2
                    Else
                        updateLinks = 3
                    End If
                End If
            End If
        End With

        'パスワード付きファイルかどうか
        Dim passIndex As Integer
        Dim bookPasswork As String

        ' Tries each non-empty password in order. The first one that opens the book stops the
        ' loop, and a failed attempt moves on to the next password.
        For passIndex = 0 To UBound(option_.Gen_TxtBookPasswork)
            bookPasswork = option_.Gen_TxtBookPasswork(passIndex)

            If bookPasswork <> "" Then
                Try
                    If updateLinks = -1 Then
                        ret = excelApl.Workbooks.Open(fileName:=openFileName, ReadOnly:=True, Format:=5, password:=bookPasswork, IgnoreReadOnlyRecommended:=True)
                    Else
                        ret = excelApl.Workbooks.Open(fileName:=openFileName, UpdateLinks:=updateLinks, ReadOnly:=True, Format:=5, password:=bookPasswork, IgnoreReadOnlyRecommended:=True)
                    End If
                    useOpenPassword = True
                Catch ex As Exception
                    '開けなかった場合は次のパスワードを試す
                    Continue For
                End Try
                Exit For
            End If
        Next

        ' Reached when no password is configured or none of them opened the book.
        If useOpenPassword = False Then
            '通常のパスワード無しオープン処理
            Try
                If updateLinks = -1 Then
                    ret = excelApl.Workbooks.Open(fileName:=openFileName, ReadOnly:=True, Format:=5, IgnoreReadOnlyRecommended:=True)
                Else
                    ret = excelApl.Workbooks.Open(fileName:=openFileName, UpdateLinks:=updateLinks, ReadOnly:=True, Format:=5, IgnoreReadOnlyRecommended:=True)
                End If
            Catch ex As Exception
                ' As in openExcel, a failure is rethrown only when Err.Number is set, and
                ' otherwise ret stays Nothing.
                If Err.Number <> 0 Then
                    Throw New rangeCancelException(Err.Description, Nothing)
                End If
            End Try
        End If

        ' Returns Nothing when every open attempt failed without raising a rethrown error.
        Return ret
    End Function
End Class
End Namespace
