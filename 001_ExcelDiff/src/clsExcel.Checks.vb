' Checks and helpers behind the Excel comparison, all working through the late-bound Excel
' application in Me.excelApl and the open workbooks in Me.excelBook, which is keyed by file name.
' They trim a sheet's used range to its real data, confirm that a sheet or name exists, and
' confirm that a start and end range exist by address or by cell value. They also test a file's
' state before it is opened, and run macros in the result or source workbooks. The validators call
' openExcel and areaActive first, so ActiveSheet refers to the requested area, and they report
' failures as exceptions built from resource messages.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.XML
Imports System.Runtime.InteropServices
Imports System.Collections.Generic

Namespace ExcelDiff
Partial Public Class clsExcel

    ' --------------------------
    '   データが格納されている範囲を取得する
    '  Macro等でUserが操作した場合も対応
    ' --------------------------
    Private Function getUsedRange() As Object
        ' Returns a Range from A1 to the last row and the last column that hold a non-blank value.
        ' This is narrower than the SpecialCells(11) last cell, which can still point past cells
        ' that were cleared. It returns Nothing when reading the values gives Nothing.
        Dim excel_Range_all As Object = Nothing
        Dim excel_range_Temp As Object

        Try
            excel_range_Temp = Nothing
            With Me.excelApl.cells
                Dim work As String
                ' Reading .value of a multi-cell range gives a 1-based 2-D Object array. A single
                ' cell gives a scalar value.
                work = .SpecialCells(11).address
                '使用されていない最後のAddressを取得 シートのA1からその最後までを指定
                excel_Range_all = Me.excelApl.range("A1", work).value

                If excel_Range_all Is Nothing Then
                    ' Exit Try still runs the Finally block and leaves excel_range_Temp as
                    ' Nothing.
                    Exit Try
                End If

                '使用されている最後の行番号と列番号を求める
                Dim x As Long
                Dim y As Long
                Dim flag As Boolean = False
                Dim y_max As Integer = 0
                Dim x_max As Integer = 0
                ' A scalar skips both scans, so y_max and x_max stay 0 and are forced to 1 below,
                ' which gives A1.
                If excel_Range_all.GetType().Name = "Object[,]" Then
                    '行
                    For y = UBound(excel_Range_all, 1) To 1 Step -1
                        '列
                        For x = UBound(excel_Range_all, 2) To 1 Step -1
                            ' The row scan starts at the bottom and checks each row right to left,
                            ' stopping at the first non-blank cell. CStr turns an empty cell into
                            ' "".
                            If CStr(excel_Range_all(y, x)) <> "" Then
                                flag = True
                            End If
                            If flag = True Then Exit For
                        Next x
                        If flag = True Then Exit For
                    Next y
                    ' After a match, Exit For leaves y on that row. If nothing is found, the loop
                    ' runs out with y = 0. For a 5x3 array whose lowest value is in row 3, y_max
                    ' is 3.
                    y_max = y

                    flag = False
                    ' The column scan only looks at rows 1 to y_max, because rows below are blank.
                    ' Continuing the example, if the rightmost value in rows 1 to 3 is in column
                    ' 2, then x_max is 2 and the range is A1:B3.
                    For x = UBound(excel_Range_all, 2) To 1 Step -1
                        For y = y_max To 1 Step -1
                            If CStr(excel_Range_all(y, x)) <> "" Then
                                flag = True
                            End If
                            If flag = True Then Exit For
                        Next y
                        If flag = True Then Exit For
                    Next x
                    x_max = x
                End If

                ' An all-blank sheet falls back to the single cell A1.
                If y_max = 0 Then y_max = 1
                If x_max = 0 Then x_max = 1

                'Matrix分のRangeを設定
                excel_range_Temp = Me.excelApl.range("A1", Me.excelApl.cells(y_max, x_max))
            End With
        Finally
            ' Runs on every exit path, including Exit Try. It releases only the value array; the
            ' returned Range is left to the caller.
            ReleaseObj(excel_Range_all)
        End Try
        Return excel_range_Temp
    End Function

    ''' --------------------------
    '''   シート名が存在するか確認する
    '''  
    ''' --------------------------
    Private Sub isAreaExist(ByVal fileName As String, ByVal areaTypeName As eAreaType, ByVal AreaName As String)
        ' Returns normally when the sheet, or the workbook-level name, exists. Otherwise it throws
        ' AreaNotExistException with a message that depends on the area type. openExcel runs first
        ' so that excelBook(fileName) is loaded.
        Dim myBook As Object = Nothing
        Dim myArea As Object = Nothing
        Dim isExist As Boolean

        Try

            openExcel(fileName)

            ' An empty name is rejected before any lookup, including for CSV files.
            If AreaName = "" Then
                If areaTypeName = eAreaType.sheetName Then
                    Throw New AreaNotExistException(My.Resources.ERR_sheetIsEmpty, Nothing)
                Else
                    Throw New AreaNotExistException(My.Resources.ERR_cellNameIsEmpty, Nothing)
                End If
            End If

            ' A CSV file gets no lookup, so any non-empty AreaName is accepted.
            If clsExt.IsCsv(fileName) = True Then
                isExist = True
            Else
                If areaTypeName = eAreaType.sheetName Then
                    Dim sheets As Object = Me.excelBook(fileName).Worksheets
                    For i As Object = 1 To sheets.count
                        ' Sheet names are compared with plain String equality, which is
                        ' case-sensitive under the default Option Compare Binary.
                        If sheets(i).name = AreaName Then
                            isExist = True
                            Exit For
                        End If
                    Next
                    ReleaseObj(sheets)
                Else
                    For Each myArea In Me.excelBook(fileName).Names
                        ' Names containing "!" are sheet-scoped, such as Sheet1!Area, and are
                        ' skipped. Only workbook-level names can match.
                        If InStr(myArea.name, "!") = 0 Then
                            If myArea.name = AreaName Then
                                isExist = True
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            If isExist = False Then
                If areaTypeName = eAreaType.sheetName Then
                    Throw New AreaNotExistException(My.Resources.ERR_sheetIsNotExist, AreaName)
                Else
                    Throw New AreaNotExistException(My.Resources.ERR_cellNameNotExist, AreaName)
                End If
            End If
        Finally
            ReleaseObj(myBook)
            ReleaseObj(myArea)
        End Try
        Return
    End Sub

    ''' --------------------------
    '''   Rangeが存在するか確認する
    '''  
    ''' --------------------------
    Private Sub isRangeExist(ByVal fileName As String, ByVal areaTypeName As eAreaType, ByVal areaName As String, ByVal rangeTypeName As eRangeType, ByVal rangeName As rangeStr)
        ' Makes the area active, then validates the range. By address, it selects the start, the
        ' end and then start:end. By value, it searches for both values. Each failure is reported
        ' as an exception that names the failing part.
        Dim err_First As Exception
        Dim err_End As Exception
        Dim err_All As Exception
        Dim startAddr As String
        Dim endAddr As String

        ' ActiveSheet is used below, so the requested sheet or name must be activated first.
        areaActive(fileName, areaTypeName, areaName)

        Select Case rangeTypeName
            Case eRangeType.address

                If rangeName.startStr = "" Then
                    Throw New rangeStartNotExistException(My.Resources.ERR_rangeIsEmpty, My.Resources.const_Begining, My.Resources.const_Address)
                End If
                If rangeName.endStr = "" Then
                    Throw New rangeEndNotExistException(My.Resources.ERR_rangeIsEmpty, My.Resources.const_End, My.Resources.const_Address)
                End If

                '----------------
                ' 指定範囲存在チェック
                '----------------
                '開始点
                Try
                    ' Select raises for an address Excel cannot parse, and that failure is the
                    ' existence test. It also moves the selection on the sheet.
                    Me.excelBook(fileName).ActiveSheet.range(rangeName.startStr).Select()
                Catch ex As Exception
                    err_First = ex
                    Throw New rangeStartNotExistException(My.Resources.ERR_rangeIsNotExist, My.Resources.const_Begining, My.Resources.const_Address, rangeName.startStr)
                End Try

                '終点点
                Try
                    Me.excelBook(fileName).ActiveSheet.range(rangeName.endStr).Select()
                Catch ex As Exception
                    err_End = ex
                    Throw New rangeEndNotExistException(My.Resources.ERR_rangeIsNotExist, My.Resources.const_End, My.Resources.const_Address, rangeName.endStr)
                End Try

                '全範囲
                Try
                    ' With start "A1" and end "C5" this selects "A1:C5", which catches pairs that
                    ' are valid alone but not together.
                    Me.excelBook(fileName).ActiveSheet.range(rangeName.startStr & ":" & rangeName.endStr).Select()
                Catch ex As Exception
                    err_All = ex
                    Throw New rangeNotExistException(My.Resources.ERR_rangeIsNotExist1, My.Resources.const_Address, rangeName.startStr, rangeName.endStr)
                End Try

            ' Either search throws rangeStartNotExistException or rangeEndNotExistException when
            ' its value is not found on the active sheet.
            Case eRangeType.value
                If rangeName.startStr = "" Then
                    Throw New rangeStartNotExistException(My.Resources.ERR_rangeIsEmpty, My.Resources.const_Begining, My.Resources.const_Value)
                End If
                If rangeName.endStr = "" Then
                    Throw New rangeEndNotExistException(My.Resources.ERR_rangeIsEmpty, My.Resources.const_End, My.Resources.const_Value)
                End If
                '開始点
                startAddr = findAddressFromValue(fileName, areaTypeName, areaName, startEndType.typeStart, rangeName.startStr)
                '終点付近から検索
                endAddr = findAddressFromValue(fileName, areaTypeName, areaName, startEndType.typeEnd, rangeName.endStr)

        End Select

    End Sub

    ''' --------------------------
    '''   値から、Addressを取得する
    '''  
    ''' --------------------------
    Private Function findAddressFromValue(ByVal fileName As String, ByVal areaTypeName As eAreaType, ByVal areaName As String, ByVal startEnd As startEndType, ByVal value As String) As String
        ' Returns the address one row below a start match, or one row above an end match, so the
        ' label cell itself is left out. A match at B4 gives B5 for typeStart and B3 for typeEnd.
        Dim offsetCnt As Integer

        openExcel(fileName)
        areaActive(fileName, areaTypeName, areaName)


        ' Any other startEnd value leaves offsetCnt at 0, and the match's own address is returned.
        If startEnd = startEndType.typeStart Then
            offsetCnt = 1
        End If
        If startEnd = startEndType.typeEnd Then
            offsetCnt = -1
        End If
        With Me.excelBook(fileName).ActiveSheet
            Try
                ' A1 is checked first so it wins over other matches. It gets the same row offset
                ' as other matches. Error values in A1 make the comparison raise, which is ignored.
                If .cells(1, 1).value = value Then
                    ' For typeEnd, offset(-1, 0) from A1 falls off the sheet and raises. The Catch
                    ' swallows this, and the search continues with Find.
                    Return .cells(1, 1).offset(offsetCnt, 0).Address
                End If
            Catch ex As Exception

            End Try
        End With

        ' The Find arguments are LookIn -4163 (values), LookAt 1 (whole cell), SearchOrder 2 (by
        ' columns), and MatchCase False. When nothing matches, Find gives Nothing, and the .offset
        ' call below raises into the Catch.
        With Me.excelBook(fileName).ActiveSheet.cells.Find(value, , -4163, 1, 2, , False, False, False)
            Try
                findAddressFromValue = .offset(offsetCnt, 0).Address
                Return findAddressFromValue
            Catch ex As Exception
                If startEnd = startEndType.typeStart Then
                    '見つかりませんでした
                    Throw New rangeStartNotExistException(My.Resources.ERR_rangeIsNotExist, My.Resources.const_Begining, My.Resources.const_Value, value)
                ElseIf startEnd = startEndType.typeEnd Then
                    '見つかりませんでした
                    Throw New rangeEndNotExistException(My.Resources.ERR_rangeIsNotExist, My.Resources.const_End, My.Resources.const_Value, value)
                End If
            End Try
        End With

    End Function

    ''' --------------------------
    '''  コピーする為、読み取り専用処理を解除して削除する
    ''' --------------------------
    Private Sub deleteFile(ByVal stFilePath As String)

        ' Deletes the file if it exists and does nothing otherwise. FileInfo.Delete refuses a
        ' read-only file, so that attribute is cleared first.
        Dim oFileInfo As System.IO.FileInfo = New System.IO.FileInfo(stFilePath)

        If oFileInfo.Exists Then

            '読み取り専用属性がある？
            If (oFileInfo.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then

                '読み取り専用属性を解除
                oFileInfo.Attributes = System.IO.FileAttributes.Normal

            End If

            oFileInfo.Delete()
        End If

    End Sub

    ''' --------------------------
    '''   sheetExcelオープンが必要か？
    ''' --------------------------
    Private Function isFileNeedCopy(ByVal fileName As String) As Boolean
        ' Every branch returns True. It can still throw fileNotExistException from
        ' isAnotherProcUsed when no open workbook shares the file name and the file is missing.
        isFileNeedCopy = False
        '他のプロセスでファイルが使用されていない
        '2回目以降のsheet処理中に対象fileがオープンされている
        If isSameNameFileOpen(fileName) = True Then
            '2回目以降の処理 
            isFileNeedCopy = True
        Else
            If isAnotherProcUsed(fileName) = True Then
                isFileNeedCopy = True
            Else

                isFileNeedCopy = True
            End If
        End If
    End Function

    ''' --------------------------
    '''   すでにsheetExcelオープンされているか？
    ''' --------------------------
    Private Function isSameNameFileOpen(ByVal fileName As String) As Boolean
        ' Matches on the file name alone, ignoring folders, so C:\a\x.xlsx and D:\b\x.xlsx count
        ' as the same open book.
        Dim key As String

        isSameNameFileOpen = False
        If Not Me.excelBook Is Nothing Then
            For Each key In Me.excelBook.Keys
                If Path.GetFileName(fileName) = Path.GetFileName(key) Then
                    Return True
                End If
            Next
        End If
    End Function

    ''' --------------------------
    '''   他のプロセスでファイルが使用されていないか？
    ''' --------------------------
    Private Function isAnotherProcUsed(ByVal fileName As String) As Boolean
        ' Returns True only when the file cannot be opened with an exclusive read-write lock. A
        ' missing file throws. A file already in excelBook, or a read-only file, returns False
        ' without being probed.
        Dim fp As Integer
        Dim fileInfo As System.IO.FileInfo
        Dim ex As Exception

        isAnotherProcUsed = False
        If File.Exists(fileName) = False Then
            Throw New fileNotExistException(My.Resources.ERR_fileNotExist, fileName)
        End If

        If isFileOpened(fileName) = True Then Exit Function

        fileInfo = New System.IO.FileInfo(fileName)

        If Not (fileInfo.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
            '書込属性OKなら
            fp = FreeFile()
            Try
                ' LockReadWrite fails if any other handle is open on the file, including one held
                ' by Excel.
                FileOpen(fp, fileName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
            Catch ex
                isAnotherProcUsed = True
            Finally
                ' Runs whether or not the open succeeded, so the probe never keeps the file
                ' locked.
                FileClose(fp)
            End Try
        End If
    End Function

    ''' --------------------------
    '''  sheetExcel既にオープンしていればTrue　していなければFalse
    ''' --------------------------
    Private Function isFileOpened(ByVal fileName As String) As Boolean
        ' Needs an exact key match, full path included, unlike the name-only check in
        ' isSameNameFileOpen.
        isFileOpened = False
        If Not excelBook Is Nothing Then
            If excelBook.ContainsKey(fileName) = True Then Return True
        End If
    End Function

    ''' --------------------------
    '''   設計書記述の差分があればSheet全体に着色する
    ''' --------------------------
    Private Sub setColorIfChanged(ByRef resultExcelApl As Object, ByRef excelBookTemp As Object, ByRef mPdf_SameSheet As eSameSheet, ByRef designFlag As Boolean, ByRef y_max As Integer, ByRef x_max As Integer, ByRef offset As Integer, ByRef macroName As String, ByRef myRange As Object, Optional ByVal arg1 As Object = Nothing)
        '相違ない場合は処理を行わない
        If Not (myRange Is Nothing) Or (mPdf_SameSheet = eSameSheet.mergeCell) Then
            ' Runs when a difference range exists, or when the sheets are in the mergeCell case.
            ' FuncFormatDesign in the temporary workbook runs once while designFlag is False.
            ' Because designFlag is ByRef, the caller's flag stops it from running again on later
            ' calls.
            If designFlag = False Then
                resultExcelApl.run("'" & excelBookTemp.name & "'" & "!FuncFormatDesign", y_max, x_max, offset)
                designFlag = True
            End If
            ' In the mergeCell case with no range, only the formatting above is applied.
            If myRange Is Nothing Then Exit Sub
            ' The macro is addressed as 'BookName'!Macro, and the quotes let book names with
            ' spaces resolve. arg1 is passed as a second macro argument only when it is supplied.
            If arg1 Is Nothing Then
                resultExcelApl.run("'" & excelBookTemp.name & "'!" & macroName, myRange)
            Else
                resultExcelApl.run("'" & excelBookTemp.name & "'!" & macroName, myRange, arg1)
            End If
        End If
    End Sub

    ''' --------------------------
    '''   指定されたSheetを比較対象とするか否か
    ''' --------------------------
    Private Function isSheetDiffTarget(ByVal fileName As String, ByVal sheetName As String) As Boolean
        ' Every sheet is treated as a comparison target, whatever the arguments.
        isSheetDiffTarget = True
    End Function

    ''' --------------------------
    '''   マクロ実行
    ''' --------------------------
    Private Function askMacroExe(ByVal macroName As String, ByVal fileName As String, ByVal sheetName As String, ByRef target As Dictionary(Of String, Boolean)) As Object
        ' Runs the macro in the workbook for fileName, passing sheetName, and returns its result.
        ' It returns Nothing when the macro is skipped or fails.
        Dim result As Object = Nothing
        Dim flag As Boolean = False
        ' target is ByRef, so a dictionary created here goes back to the caller and keeps per-file
        ' results across calls.
        If target Is Nothing Then
            target = New Dictionary(Of String, Boolean)
        End If
        If target.ContainsKey(fileName) = False Then
            flag = True
        Else
            ' A file with no entry is tried. A file whose earlier run failed is marked False and
            ' is skipped from then on; for example, a workbook without the macro fails once and is
            ' not retried.
            If target(fileName) = True Then
                flag = True
            End If
        End If
        If flag = True Then
            Try
                result = Me.excelApl.run("'" & Me.excelBook(fileName).Name & "'" & "!" & macroName, sheetName)
                target.Item(fileName) = True
            Catch ex As Exception
                target.Item(fileName) = False
            End Try
        End If
        Return result
    End Function

End Class
End Namespace
