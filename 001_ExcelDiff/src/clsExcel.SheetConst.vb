' For each entry in sheetConst, compares the sheet-name lists of its two files and collects every
' sheet that appears in only one of them, tagged with a localized comment saying which file lacks
' it. If anything was collected, a new sheet is added at the end of the result workbook, holding a
' message line and a bordered table of book name, sheet name, comment and full path. The result
' culture is switched before any resource string is read and restored before returning, so the
' collected comments and headings come out in the requested language.
Namespace ExcelDiff
Partial Public Class clsExcel

    '*******************************************************************************
    'Purpose: 片方のファイルにしか存在しないシートを一つのシートに設定する
    '
    'Inputs:  sheetConst - 比較するファイルとシートの一覧
    '         resultExcelApl As Object - 結果出力用のエクセルアプリケーション
    '         excelBookTemp As Object - 結果出力用のブック
    '         lang As eResultSheetLang - 結果出力の言語
    '
    'Outputs: <none>
    '
    'Returns: True - 片方にしか存在しないシートがあった場合
    '         False - すべてのシートが両方に存在した場合
    '*******************************************************************************
    Public Function CellSetSheetConst(ByRef sheetConst() As FrmMainChild.structsheetConst, ByRef resultExcelApl As Object, ByRef excelBookTemp As Object, ByVal lang As eResultSheetLang) As Boolean
        Dim retErrOfFunction As Boolean = False
        Dim totolErrsize As Integer
        Dim rowErrorEnd As Integer
        Dim foundFlag As Boolean
        Dim errorshtFileInfo() As structSheetConstInfo = Nothing
        Dim rowError As Integer
        Dim rowDataBeginTmp As Integer
        Dim i As Integer
        Dim sheetNameA As String
        Dim sheetNameB As String
        Dim Nosheet As String
        Dim iCroll As Integer
        Dim borderIdx As Integer

        ' Load switch of culture 
        setCulterResultFile(lang)
        retErrOfFunction = False
        ' totolErrsize holds the last used index of errorshtFileInfo, so -1 means no entries yet
        ' and the array is still Nothing.
        totolErrsize = -1

        '   For sheetA
        For i = 0 To UBound(sheetConst)
            ' Each entry's FILE1 list is checked only against the FILE2 list of the same entry,
            ' never against other entries.
            For Each sheetNameA In sheetConst(i).file(enumSpecifyFile.FILE1).sheetArray
                foundFlag = False

                '       Write comment where the sheet exist in A but doesn't exist in B 
                For Each sheetNameB In sheetConst(i).file(enumSpecifyFile.FILE2).sheetArray
                    ' Uses the = operator, so whether names match by case follows the project's
                    ' Option Compare setting.
                    If sheetNameA = sheetNameB Then
                        foundFlag = True
                        Exit For
                    End If
                Next

                If Not foundFlag Then
                    'add new error
                    ReDim Preserve errorshtFileInfo(totolErrsize + 1)
                    errorshtFileInfo(totolErrsize + 1).fileName = sheetConst(i).file(enumSpecifyFile.FILE1).fileName
                    errorshtFileInfo(totolErrsize + 1).sheetName = sheetNameA
                    errorshtFileInfo(totolErrsize + 1).comment = My.Resources.result_NoExistFile2
                    totolErrsize = totolErrsize + 1
                    retErrOfFunction = True
                End If
            Next sheetNameA

            '   For sheetB
            For Each sheetNameB In sheetConst(i).file(enumSpecifyFile.FILE2).sheetArray
                foundFlag = False
                '       Write comment where the sheet exist in B but doesn't exist in A 
                For Each sheetNameA In sheetConst(i).file(enumSpecifyFile.FILE1).sheetArray
                    If sheetNameA = sheetNameB Then
                        foundFlag = True
                        Exit For
                    End If
                Next

                If Not foundFlag Then
                    'add new error
                    ReDim Preserve errorshtFileInfo(totolErrsize + 1)
                    errorshtFileInfo(totolErrsize + 1).fileName = sheetConst(i).file(enumSpecifyFile.FILE2).fileName
                    errorshtFileInfo(totolErrsize + 1).sheetName = sheetNameB
                    errorshtFileInfo(totolErrsize + 1).comment = My.Resources.result_NoExistFile1
                    totolErrsize = totolErrsize + 1
                    retErrOfFunction = True
                End If
            Next sheetNameB
        Next i

        ' Row cursor on the output sheet, advanced as each block is written.
        rowDataBeginTmp = 1

        ' Skipping this when nothing was collected also avoids calling UBound on a Nothing array
        ' below.
        If totolErrsize <> -1 Then
            'Add New Sheet
            Nosheet = My.Resources.result_SheetComp
            excelBookTemp.sheets.add().name = Nosheet
            ' A new sheet is created before the active one, so it is then moved after the current
            ' last sheet.
            excelBookTemp.sheets(Nosheet).move(, excelBookTemp.sheets(excelBookTemp.sheets.count))

            With excelBookTemp.sheets(Nosheet)
                ' Paints the whole sheet, not just the table, before any cells are written.
                .cells.Interior.ColorIndex = 2
                .cells.Interior.Pattern = 1

                .cells(rowDataBeginTmp, 1).value = My.Resources.result_MsgNotFindSheet

                ' Leaves one empty row, so the table header lands on row 3.
                rowDataBeginTmp = rowDataBeginTmp + 2

                '   Edit File A
                rowError = rowDataBeginTmp

                .cells(rowDataBeginTmp, 2).value = My.Resources.result_BookName
                .cells(rowDataBeginTmp, 3).value = My.Resources.result_SheetName
                .cells(rowDataBeginTmp, 4).value = My.Resources.result_Comment
                .cells(rowDataBeginTmp, 5).value = My.Resources.result_FileName
                rowDataBeginTmp = rowDataBeginTmp + 1
                '  Add row error to sheet result
                For iCroll = 0 To UBound(errorshtFileInfo)
                    ' Column B shows only the file name without its directory, while column E
                    ' keeps the full path.
                    .cells(rowDataBeginTmp, 2).value = My.Computer.FileSystem.GetName(errorshtFileInfo(iCroll).fileName)
                    .cells(rowDataBeginTmp, 3).value = errorshtFileInfo(iCroll).sheetName
                    .cells(rowDataBeginTmp, 4).value = errorshtFileInfo(iCroll).comment
                    .cells(rowDataBeginTmp, 5).value = errorshtFileInfo(iCroll).fileName
                    rowDataBeginTmp = rowDataBeginTmp + 1
                Next
                '  Set size column
                rowErrorEnd = rowDataBeginTmp - 1
                .Columns("B:B").ColumnWidth = 15
                .Columns("C:C").ColumnWidth = 25
                .Columns("D:D").ColumnWidth = 35
                .Columns("E:E").ColumnWidth = 80

                ' Draw borders around and inside the whole table
                With .range(.cells(rowError, 2), .cells(rowErrorEnd, 5))
                    ' Border indexes 5 and 6 are cleared, then the loop gives indexes 7 through 12
                    ' the same style, weight and color.
                    .Borders(5).LineStyle = -4142
                    .Borders(6).LineStyle = -4142
                    For borderIdx = 0 To 5
                        With .Borders(7 + borderIdx)
                            .LineStyle = 1
                            .Weight = 2
                            .ColorIndex = -4105
                        End With
                    Next
                End With

                ' Fill the header row
                With .range(.cells(rowError, 2), .cells(rowError, 5)).Interior
                    ' Only the header row gets the fill, over the same B to E span as the table.
                    .ColorIndex = 15
                    .Pattern = 1
                End With
            End With

        End If

        ' Return culture of machine 
        setCulterOriginal()

        ' Matches totolErrsize <> -1, so True exactly when the output sheet was added.
        Return retErrOfFunction

    End Function

End Class
End Namespace
