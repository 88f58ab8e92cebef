' Builds and manages the Excel side of a diff run. MakeResultBook prunes old result files, picks a
' free dated file name, creates the book through makeInitData and passes colours and formats to
' the book's own macros. openFileExceptExcel opens any file through Excel's dialog and saves it as
' a temporary workbook. The excelBook and excelBookHash dictionaries are shared with the rest of
' the class and keyed by that temp path. A BackgroundWorker starts the Excel application;
' ReleaseObj, moveOutExcel and moveInExcel handle COM cleanup and moving the window off-screen and
' back.
Option Explicit On
Imports System.ComponentModel
Imports System.IO

Namespace ExcelDiff
Partial Public Class clsExcel

    'エクセルアプリ

    'エクセルブック
    'エクセルブックハッシュ

    Public Function [MakeResultBook](ByRef excelAplTemp As Object, ByVal resultFileName As String, ByVal targetFileName As String) As Object
        Dim ret As Object
        Dim objOptionTemp As clsOption = clsOptionList.GetInstance.CurrentObjOption
        Dim resultFolderName As String = objOptionTemp.GetResultFolderName(False)
        ' An existing file at the requested path is deleted first so the book is written fresh; a
        ' failed delete is ignored and left to makeInitData.
        If My.Computer.FileSystem.FileExists(resultFileName) Then
            Try
                Kill(resultFileName)
            Catch ex As Exception
            End Try
        End If
        ' An empty name means the name is generated here and saved into the result folder.
        If String.IsNullOrEmpty(resultFileName) Then
            If objOptionTemp.Pdf_SaveResultCnt <> 0 Then
                If (Not My.Computer.FileSystem.DirectoryExists(resultFolderName)) Then
                    My.Computer.FileSystem.CreateDirectory(resultFolderName)
                End If
                Dim files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
                files = My.Computer.FileSystem.GetFiles(resultFolderName, FileIO.SearchOption.SearchTopLevelOnly, New String() {"*.xl*"})
                If objOptionTemp.Pdf_SaveResultCnt <> 0 Then
                    ' Keeps at most Pdf_SaveResultCnt-1 old files so the new one brings the total
                    ' to the limit. With a limit of 3 and 5 files, 5-(3-1)=3 of them are deleted.
                    If files.Count > objOptionTemp.Pdf_SaveResultCnt - 1 Then
                        Dim allFileTemp() As String = New String(files.Count - 1) {}
                        Dim allFileDateTemp() As String = New String(files.Count - 1) {}
                        Dim fileIdx As Integer = 0
                        For Each fileTemp As String In files
                            allFileTemp(fileIdx) = fileTemp
                            ' The zero-padded, largest-first timestamp text sorts in time order,
                            ' so a string sort puts the oldest files first.
                            allFileDateTemp(fileIdx) = My.Computer.FileSystem.GetFileInfo(fileTemp).LastWriteTime.ToString("yyyy/MM/dd HH:mm:ss")
                            fileIdx += 1
                        Next
                        ' Sorts the paths together with their dates, so the deletion loop below
                        ' starts at the oldest file.
                        Array.Sort(allFileDateTemp, allFileTemp)
                        Dim removeCntAllTemp As Integer = files.Count - (objOptionTemp.Pdf_SaveResultCnt - 1)
                        Dim removeCntTemp As Integer = 0
                        For Each fileTemp As String In allFileTemp
                            Try
                                ' A locked file is skipped but still counted, so the loop never
                                ' deletes more than removeCntAllTemp files.
                                Kill(fileTemp)
                            Catch ex As IOException
                            End Try
                            removeCntTemp += 1
                            If removeCntTemp >= removeCntAllTemp Then
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If


            Dim fileExt As String
            If objOptionTemp.GetResultFormat() = eResultFormat.xls Then
                fileExt = ".xls"
            Else
                fileExt = ".xlsm"
            End If
            Dim fileName As String
            If objOptionTemp.Pdf_ResultFileName = eResultFileName.Fixed Or objOptionTemp.Pdf_ResultFileName = eResultFileName.FixedResult Then
                fileName = "ExcelDiff"
            Else
                fileName = targetFileName
            End If
            Dim cnt As Long = 1
            Do While True
                ' Produces folder\name_<date stamp>_cnt.ext, for example ExcelDiff_<stamp>_1.xlsm,
                ' then _2 if that name is taken.
                resultFileName = resultFolderName & "\" & fileName & "_" & Replace(Now.ToString("yyyy/MM/dd"), "/", "") & "_" & cnt & fileExt
                Dim resultFileNameForExcel As String = resultFolderName & "\=_" & fileName & "_" & Replace(Now.ToString("yyyy/MM/dd"), "/", "") & "_" & cnt & fileExt
                ' A name is also treated as taken when the same name with the "=_" prefix exists.
                If (Not File.Exists(resultFileName) And Not File.Exists(resultFileNameForExcel)) Then
                    Exit Do
                End If
                cnt += 1
            Loop
        End If
        Try
            Dim folderName As String
            folderName = System.IO.Path.GetDirectoryName(resultFileName)
            If Not Directory.Exists(folderName) Then
                Directory.CreateDirectory(folderName)
            End If
            ' Any failure here, including in makeInitData, is reported as a missing-file error for
            ' the result path.
            ret = makeInitData(excelAplTemp, resultFileName)
        Catch ex As Exception
            Throw New fileNotExistException(My.Resources.ERR_fileNotExist, New String() {resultFileName})
        End Try

        Dim cellColor1 As Integer = getRGB(objOptionTemp.Col_CellColor1)
        Dim FontColor1 As Integer = getRGB(objOptionTemp.Col_FontColor1)
        Dim cellColor2 As Integer = getRGB(objOptionTemp.Col_CellColor2)
        Dim FontColor2 As Integer = getRGB(objOptionTemp.Col_FontColor2)
        Dim cellColor3 As Integer = getRGB(objOptionTemp.Col_CellColor3)
        Dim FontColor3 As Integer = getRGB(objOptionTemp.Col_FontColor3)
        Dim cellColor4 As Integer = getRGB(objOptionTemp.Col_CellColor4)
        Dim FontColor4 As Integer = getRGB(objOptionTemp.Col_FontColor4)
        Dim cellColor5 As Integer = getRGB(objOptionTemp.Col_CellColor5)
        Dim FontColor5 As Integer = getRGB(objOptionTemp.Col_FontColor5)
        ' The colours are passed to the macro in the order 5,1,3,2,4, which must match the
        ' parameter order of SetColorTempSheet.
        excelAplTemp.run("'" & ret.name & "'!SetColorTempSheet", cellColor5, FontColor5, cellColor1, FontColor1, cellColor3, FontColor3, cellColor2, FontColor2, cellColor4, FontColor4)
        If objOptionTemp.Pdf_CellFormats = eCellFormats.text Then
            excelAplTemp.run("'" & ret.name & "'!SetCellFormatsText")
        End If
        excelAplTemp.visible = False
        Return ret
    End Function


    'フォームに設定された差分対象範囲をチェック
    Public Sub CheckTitle(ByRef diffRange As Object, ByRef selectRange As Object, ByVal titleTypeName As titleType)

        ' For column titles the selected row must lie within the diff range's rows; otherwise the
        ' selected column must lie within its columns. Either bound being crossed throws.
        If titleTypeName = titleType.titleIsColumn Then
            '差分範囲の見出し行。
            Dim diffStartRow As Long = diffRange.Rows(1).row

            '差分範囲の見出し行。
            Dim diffEndRow As Long = _
            diffRange.Rows(diffRange.rows.count).row

            '選択範囲の見出し行が差分範囲内かチェック
            If diffStartRow > selectRange.Row Or diffEndRow < selectRange.Row Then
                'NG
                Throw New titleColumnRangeOutException(My.Resources.ERR_title_RageOut, New String() {My.Resources.const_Row})
            End If
        Else
            '差分範囲の見出し行。
            Dim diffStartColumn As Long = diffRange.Columns(1).Column

            '差分範囲の見出し行。
            Dim diffEndColumn As Long = _
            diffRange.Columns(diffRange.Columns.count).Column

            '選択範囲の見出し行が差分範囲内かチェック
            If diffStartColumn > selectRange.Column Or diffEndColumn < selectRange.Column Then
                'NG
                Throw New titleRowRangeOutException(My.Resources.ERR_title_RageOut, New String() {My.Resources.const_Column})

            End If
        End If

    End Sub

    Public Function [GetRanage2](ByVal address As String) As Object
        ' Resolves the address through the application's range, so it is read against the
        ' currently active sheet.
        Return excelApl.range(address)
    End Function


    'Excel差分プラグインのselectedRange.rangeを閉じる
    Public Sub [ExcelDiffGetRange](ByVal fileName As String, ByVal sheetName As String, ByRef rangeType As eRangeType, ByRef startAddress As String, ByRef endAddress As String)
        ' Always reports the whole sheet with no addresses, whatever file or sheet is given.
        rangeType = eRangeType.all
        startAddress = ""
        endAddress = ""
    End Sub

    'Excel差分プラグインのselectedRange.rangeを閉じる
    Public Sub [ExcelDiffGetTitleRow](ByVal fileName As String, ByVal sheetName As String, ByRef check As Boolean, ByRef row As String)
        ' Always reports no title row.
        check = False
        row = ""
    End Sub

    'Excel差分プラグインのselectedRange.rangeを閉じる
    Public Sub [ExcelDiffGetTitleColumn](ByVal fileName As String, ByVal sheetName As String, ByRef check As Boolean, ByRef column As String)
        ' Always reports no title column.
        check = False
        column = ""
    End Sub


    'エクセル以外をエクセルを開く
    Public Function openFileExceptExcel(ByVal fileName As String) As String
        Dim objOptionTemp As clsOption = clsOptionList.GetInstance.CurrentObjOption
        Dim ret As String
        Dim resultFormatTemp As eResultFormat = objOptionTemp.GetResultFormat
        Dim excelBookTemp As Object = Nothing
        Try
            Dim tempFileName As String = System.IO.Path.GetTempFileName
            ' The app is shown only while the open dialog runs; Finally hides it again even if an
            ' error occurs.
            excelApl.visible = True
            excelApl.Dialogs(1).Show(fileName)
            excelApl.visible = False
            excelBookTemp = excelApl.activeWorkbook
            ' If the active book is not the requested file, the dialog is treated as cancelled or
            ' failed.
            If excelBookTemp.fullName <> fileName Then
                Throw New wizardCancelException(My.Resources.msg_FailReadFile, Nothing)
            End If
            ' The save format code follows the configured result format, so the temp copy matches
            ' what the result book will use.
            If resultFormatTemp = eResultFormat.xls Then
                excelBookTemp.saveAs(tempFileName, -4143)
            Else
                excelBookTemp.saveAs(tempFileName, 52)
            End If
            ret = tempFileName

            If excelBook Is Nothing Then
                excelBook = New Dictionary(Of String, Object)
            End If
            If excelBookHash Is Nothing Then
                excelBookHash = New Dictionary(Of String, Object)
            End If
            ' The hash and book are stored under the temp path, and the dictionaries are created
            ' on first use.
            excelBookHash(tempFileName) = clsUtl.GetMD5(tempFileName)
            excelBook(tempFileName) = excelBookTemp

        Catch ex As Exception
            ' Every error, including the cancel thrown above, comes out as a wizardCancelException
            ' carrying the caught error's description.
            Throw New wizardCancelException(Err.Description, Nothing)
        Finally
            If excelApl.Visible = True Then
                excelApl.Visible = False
            End If
        End Try
        Return ret
    End Function


    ''' <summary>
    ''' COMオブジェクト解放処理
    ''' </summary>
    ''' <param name="objCom">解放するオブジェクト</param>
    ''' <remarks>
    ''' 解放するオブジェクトの参照を越えた位置から本メソッドを呼び出し　→　事後処理において、必ず呼び出し元のオブジェクト変数は「Nothing」を設定すること
    ''' </remarks>
    Public Shared Sub ReleaseObj(ByRef objCom As Object)
        ' Releases repeatedly until the reference count reaches zero. Errors are swallowed, and
        ' the caller's variable is always set to Nothing through ByRef.
        Try
            If Not objCom Is Nothing Then
                If Runtime.InteropServices.Marshal.IsComObject(objCom) Then
                    Dim lngCnt As Integer
                    Do
                        lngCnt = Runtime.InteropServices.Marshal.ReleaseComObject(objCom)
                    Loop While lngCnt > 0
                End If
            End If
        Catch
        Finally
            objCom = Nothing
        End Try
    End Sub

    '1.エクセルアプリ初期化ステータス
    Private Sub bgw_DoWork(ByVal sender As Object, _
                           ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles bgw.DoWork
        ' Excel is created on the worker thread so startup does not block the caller.
        excelApl = CreateExcelApl()
    End Sub

    Private Sub bgw_RunWorkerCompleted(ByVal sender As Object, _
                                       ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles bgw.RunWorkerCompleted

        If Not e.Error Is Nothing Then

            ' A failed startup ends the whole application after the message.
            MsgBox(My.Resources.ERR_StartExcel, MsgBoxStyle.Critical)
            'アプリケーションの終了
            End

        End If

        'エクセルバージョン確認
        If GetVersion() = eExcel.Unkown Then
            MsgBox(My.Resources.noSupportExcel, MsgBoxStyle.Critical)
            End
        End If

        ' Val keeps only the leading number, so a version text of "16.0" is stored as 16.
        My.Settings.ExcelVer = Val(excelApl.version)

    End Sub

    ''' <summary>
    ''' Returns only after bgw stops reporting busy, which means DoWork has finished assigning
    ''' excelApl.
    ''' </summary>
    Private Sub waitExcelAplStartUp()
        Do
        Loop While bgw.IsBusy

    End Sub

    Public Shared Sub moveOutExcel(ByRef resultExcelApl As Object)
        Try
            ' Each coordinate is saved before the window is moved, so moveInExcel can restore it.
            ' The positions are kept in Shared fields, so only one saved position exists for all
            ' instances.
            tempTop = resultExcelApl.top
            resultExcelApl.top = -4096
            tempLeft = resultExcelApl.Left
            resultExcelApl.Left = -4096
        Catch ex As Exception

        End Try
    End Sub


    Public Shared Sub moveInExcel(ByRef resultExcelApl As Object)
        Try
            ' Restores whatever moveInExcel finds in tempTop/tempLeft, so it should follow a
            ' matching moveOutExcel call.
            resultExcelApl.top = tempTop
            resultExcelApl.Left = tempLeft
        Catch ex As Exception
        End Try
    End Sub

End Class


End Namespace
