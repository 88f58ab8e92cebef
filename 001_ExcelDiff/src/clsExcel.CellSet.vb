' Colors a result worksheet to show where two aligned sheets differ, and fills it with their
' values, row numbers and column numbers. CellSet walks the aligned row and column maps of both
' sides, where a map entry of 0 means that side has no matching row or column. It gathers the
' affected Excel ranges into unions and hands them to setColorIfChanged, or runs workbook macros
' on them through the application's Run method. Each aligned row takes two result rows after
' sheetRowOffset, with the first side above the second, and aligned column c sits in sheet column
' c+1. A cell pass, a row pass, a column pass and a second row pass run in that order; comments,
' header format, sizes, pasted text and the display mode are applied after them.
Option Strict Off
Option Explicit On

Namespace ExcelDiff
Partial Public Class clsExcel

    '''=========================================================================
    ''' <summary>
    '''   差分情報で色づけする
    ''' </summary>
    ''' <param name="diff">(INP)差分情報</param>
    ''' <param name="resultExcelApl">(I/O)差分表示エクセルアプリケーション</param>
    ''' <param name="excelBookTemp">(I/O)差分表示エクセルブック</param>
    ''' <returns>差分情報で色づけするエクセルシート</returns>
    '''=========================================================================
    Public Function CellSet(ByRef diff As clsDiff.typeDiffResult, ByRef resultExcelApl As Object, ByRef excelBookTemp As Object) As Object

        Dim resultExcelWks As Object = Nothing                           ' 結果格納シート
        ' Both sides share one aligned layout, so the first side's map bounds serve for both; the
        ' loops also index the second side's maps up to these bounds and start at 1, so index 0 of
        ' every map is never read.
        Dim rowMax As Integer = UBound(diff.diffResult(0).diffRef.y)     ' 最終行インデックス
        Dim colMax As Integer = UBound(diff.diffResult(0).diffRef.x)     ' 最終列インデックス
        ' Parallel lists: Target1RowTop holds each distinct bucketed row height, and
        ' Target1RowHeight holds, at the same index, the union of result rows that get that
        ' height. The column pair below works the same way for widths. Each starts with one slot
        ' and grows 20 slots at a time.
        Dim Target1RowTop(0) As Integer                                  ' 行の高さ集合
        Dim Target1RowHeight(0) As Object                                ' 高さごとの行範囲集合
        Dim Target1ColTop(0) As Integer                                  ' 列の幅集合
        Dim Target1ColWidth(0) As Object                                 ' 幅ごとの列範囲集合
        Dim Target1ToRowString As String = Nothing                       ' 出力するセル文字列
        Dim TargetRowNumString As String = Nothing                       ' 出力する行番号文字列
        Dim TargetColNumString As String = Nothing                       ' 出力する列番号文字列
        ' Slots 0 and colMax+1 are never filled. Joining with tabs therefore gives an empty first
        ' field, and aligned column c's text lands in field c+1, which lines up with sheet column
        ' c+1.
        Dim Target1ColString(colMax + 1) As String                       ' 出力する列文字列(一方の行)
        Dim Target2ColString(colMax + 1) As String                       ' 出力する列文字列(他方の行)
        ' Slots 0 and rowMax+1 stay empty, so the joined grid text starts and ends with an empty
        ' line; every filled slot holds two lines, side 0 first.
        Dim Target1RowString(rowMax + 1) As String                       ' 出力する行文字列
        Dim Target1RowNumString() As String                              ' 出力する行番号集合
        Dim Target1ColNumString() As String                              ' 出力する列番号集合
        Dim excelRange As Object = Nothing                               ' 範囲オブジェト
        Dim excelUnionRange As Object = Nothing                          ' 範囲オブジェト(統合)
        Dim excelUnionDelRange As Object = Nothing                       ' 範囲オブジェト(統合)

        Dim blncellSetAll As Boolean                                     ' すべてセルに色づけされた
        Dim rowDoneFlg As Boolean                                        ' 行が色づけされた
        Dim cellSetCommmentOnly As Boolean                               ' セルのプロパティをコメントにする
        Dim cellSetIfEndFlgTemp As Boolean                               ' 2つのセルに違いがある
        Dim targetWidth As Integer                                       ' 幅(サイズ制約前)
        Dim targetHight As Integer                                       ' 高さ(サイズ制約前)
        Dim listWidthIndex As Integer                                    ' リストインデックス
        Dim listHightIndex As Integer                                    ' リストインデックス
        Dim index1 As Integer                                            ' 高さリストの件数
        Dim index2 As Integer                                            ' 幅リストの件数
        Dim sheetRowOffset As Integer                                    ' 結果シートの行オフセット
        Dim firstRow As Integer                                          ' 分割する行
        Dim cell1Obj As Object                                           ' 一方のセル
        Dim cell2Obj As Object                                           ' 他方のセル
        Dim cell1Val As String = ""                                      ' 一方のセル値
        Dim cell2Val As String = ""                                      ' 他方のセル値
        Dim cell1Opt As String = ""                                      ' 一方のセルオプション
        Dim cell2Opt As String = ""                                      ' 他方のセルオプション
        Dim hideCellVisible As Boolean                                   ' 非表示セルも表示する場合
        Dim isFlgAddChg1 As Boolean                                      ' 一方のセルが見つかった
        Dim isFlgAddChg2 As Boolean                                      ' 他方のセルが見つかった
        Dim cell1Comment As String                                       ' 一方のセルのコメント置き場
        Dim cell2Comment As String                                       ' 他方のセルのコメント置き場
        Dim cellPosition As structPropertyChange                         ' コメントセルのポジション
        ' Filled only by the cell pass and attached to cells after all coloring is finished.
        Dim commentCollection As New System.Collections.ObjectModel.Collection(Of structPropertyChange)

        ' Two-element arrays let side 0 and side 1 be read with the same expression. Under Option
        ' Strict Off, each element is indexed late-bound as a grid by (source row, source column).
        Dim sheetArr() As Object = {diff.diffResult(0).targetString, diff.diffResult(1).targetString}   ' シート名
        Dim sheetOptArr() As Object = {diff.diffResult(0).targetStringOpt, diff.diffResult(1).targetStringOpt}  ' シート名オプション
        Dim sheetObjArr() As Object = {diff.diffResult(0).targetObject, diff.diffResult(1).targetObject}       ' シートオブジェト
        Dim sheetRowArr() As Object = {diff.diffResult(0).diffRef.y, diff.diffResult(1).diffRef.y}             ' 行リスト
        Dim sheetColArr() As Object = {diff.diffResult(0).diffRef.x, diff.diffResult(1).diffRef.x}             ' 列リスト
        Dim sw As New Stopwatch

        Dim opt As clsOption = clsOptionList.GetInstance().CurrentObjOption

        With FrmProgress
            ' Progress share for the whole call. On the no-change path all 50 is added at once.
            ' Otherwise each of the four loops adds a quarter; for example, the cell loop adds
            ' 50/4/(rowMax*colMax) per cell, so it totals 12.5.
            Dim perValue As Double = 50 ' 1で何パーセント増えるか

            blncellSetAll = False
            rowDoneFlg = False

            '---定数定義---
            hideCellVisible = opt.Pdf_CellHighWidth    ' 縦横セル非表示の表示をするか否か
            cellSetCommmentOnly = opt.Pdf_chkCellProperty
            ' When both file names are CSV, hidden-size handling and property comments are turned
            ' off whatever the options say.
            If clsExt.IsCsv(diff.diffResult(0).diffInfo.fileName) And clsExt.IsCsv(diff.diffResult(1).diffInfo.fileName) Then
                hideCellVisible = False
                cellSetCommmentOnly = False
            End If

            isFlgAddChg1 = False
            isFlgAddChg2 = False
            cellSetIfEndFlgTemp = False
            sheetRowOffset = 0

            ' With no changes and a mode other than mergeCell, no ranges, text or size lists are
            ' built; blncellSetAll stays False, so the later output steps take their no-difference
            ' branches.
            If diff.noChangeFlag = True And opt.Pdf_SameSheet <> eSameSheet.mergeCell Then
                .updateProgress(perValue)
                If opt.Pdf_SameSheet = eSameSheet.onlyMergeCell Then
                    ' For onlyMergeCell the function leaves before any sheet is made and returns
                    ' Nothing.
                    Exit Function
                End If
                resultExcelWks = makeResultSheet(excelBookTemp, diff, sheetRowOffset, opt.Pdf_ResultSheetLang)
            Else

                ' 結果格納用に一枚目をコピー
                resultExcelWks = makeResultSheet(excelBookTemp, diff, sheetRowOffset, opt.Pdf_ResultSheetLang)

                clsUtl.DebugPrint(3, "出力データ生成", sw, clsUtl.enumStartStop.startMode)

                '//セルに色付け

                For rowIndex As Integer = 1 To rowMax
                    ' Cell pass: compares every aligned position and builds both text lines for
                    ' each aligned row as it goes.
                    For colIndex As Integer = 1 To colMax

                        .updateProgress(perValue / 4 / (rowMax * colMax))

                        ' 1番目のセル
                        If sheetRowArr(0)(rowIndex) <> 0 And sheetColArr(0)(colIndex) <> 0 Then

                            isFlgAddChg1 = True
                            ' Source row and column come from the maps, so cells are compared at
                            ' aligned positions rather than at equal sheet addresses.
                            cell1Val = sheetArr(0)(sheetRowArr(0)(rowIndex), sheetColArr(0)(colIndex))
                            cell1Opt = sheetOptArr(0)(sheetRowArr(0)(rowIndex), sheetColArr(0)(colIndex))
                            '
                            If String.IsNullOrEmpty(cell1Val) Then
                                ' An empty value also clears its option string. Two empty cells
                                ' therefore compare equal here even if their option strings
                                ' differed.
                                cell1Val = ""
                                cell1Opt = ""
                            End If
                            ' The value is wrapped in quotes with inner quotes doubled, so a"b
                            ' becomes "a""b"; tabs, line breaks and quotes inside a value stay
                            ' within one field of the delimited text.
                            Target1ColString(colIndex) = Chr(34) & cell1Val.Replace("""", """""") & Chr(34)
                        Else
                            isFlgAddChg1 = False
                            ' A missing counterpart gives an empty field, unlike an empty cell,
                            ' which gives a quoted empty string.
                            Target1ColString(colIndex) = ""
                        End If

                        ' 2番目のセル
                        If sheetRowArr(1)(rowIndex) <> 0 And sheetColArr(1)(colIndex) <> 0 Then

                            isFlgAddChg2 = True
                            cell2Val = sheetArr(1)(sheetRowArr(1)(rowIndex), sheetColArr(1)(colIndex))
                            cell2Opt = sheetOptArr(1)(sheetRowArr(1)(rowIndex), sheetColArr(1)(colIndex))
                            '
                            If String.IsNullOrEmpty(cell2Val) Then
                                cell2Val = ""
                                cell2Opt = ""
                            End If
                            Target2ColString(colIndex) = Chr(34) & cell2Val.Replace("""", """""") & Chr(34)
                        Else
                            isFlgAddChg2 = False
                            Target2ColString(colIndex) = ""
                        End If

                        ' Only positions present on both sides are compared here; a row or column
                        ' that exists on one side only is colored by the row and column passes
                        ' below.
                        If isFlgAddChg1 And isFlgAddChg2 Then

                            ' The comparison uses option strings, not values. A difference marks
                            ' both stacked cells; for example, aligned row 3, column 4 with offset
                            ' 0 covers rows 5 to 6 of sheet column 5.
                            If Not cell1Opt.Equals(cell2Opt) Then

                                blncellSetAll = True
                                cellSetIfEndFlgTemp = True

                                With resultExcelWks
                                    excelRange = .Range(.Cells(sheetRowOffset + 2 * rowIndex - 1, colIndex + 1), _
                                                        .Cells(sheetRowOffset + 2 * rowIndex, colIndex + 1))
                                End With

                                If excelUnionRange Is Nothing Then
                                    excelUnionRange = excelRange
                                Else
                                    excelUnionRange = resultExcelApl.Union(excelUnionRange, excelRange)
                                End If

                            Else
                                ' Reset for each pair so diffCellProperty sees whether this
                                ' particular pair's option strings differed.
                                cellSetIfEndFlgTemp = False
                            End If

                            ' コメント出力
                            If cellSetCommmentOnly = True Then

                                ' The cell objects are read from the same aligned source positions
                                ' as the values above.
                                cell1Obj = sheetObjArr(0)(sheetRowArr(0)(rowIndex), sheetColArr(0)(colIndex))
                                cell2Obj = sheetObjArr(1)(sheetRowArr(1)(rowIndex), sheetColArr(1)(colIndex))
                                cell1Comment = ""
                                cell2Comment = ""

                                ' When diffCellProperty returns True, the two comment strings are
                                ' queued for the upper and lower result cell, and the pair joins
                                ' the coloring union, even if the option strings matched.
                                If diffCellProperty(cell1Obj, cell2Obj, cellSetIfEndFlgTemp, cell1Comment, cell2Comment) Then

                                    With resultExcelWks
                                        ' Each comment goes on a single cell: the upper row for
                                        ' side 0's text and the lower row for side 1's.
                                        cellPosition.range = .Range(.Cells(sheetRowOffset + 2 * rowIndex - 1, colIndex + 1), _
                                                                    .Cells(sheetRowOffset + 2 * rowIndex - 1, colIndex + 1))
                                        cellPosition.text = cell1Comment
                                        commentCollection.Add(cellPosition)

                                        cellPosition.range = .Range(.Cells(sheetRowOffset + 2 * rowIndex, colIndex + 1), _
                                                                    .Cells(sheetRowOffset + 2 * rowIndex, colIndex + 1))
                                        cellPosition.text = cell2Comment
                                        commentCollection.Add(cellPosition)

                                        blncellSetAll = True

                                        ' 連続する領域をまとめる
                                        excelRange = .Range(.Cells(sheetRowOffset + 2 * rowIndex - 1, colIndex + 1), _
                                                            .Cells(sheetRowOffset + 2 * rowIndex, colIndex + 1))
                                    End With
                                    If excelUnionRange Is Nothing Then
                                        excelUnionRange = excelRange
                                    Else
                                        excelUnionRange = resultExcelApl.Union(excelUnionRange, excelRange)
                                    End If
                                End If
                            End If
                        End If

                    Next colIndex
                    ' 1列まとめて2行を保存
                    Target1RowString(rowIndex) = String.Join(vbTab, Target1ColString) & vbCr & String.Join(vbTab, Target2ColString)
                Next rowIndex
                ' Builds the whole grid text once, but pastes it only near the end. The cell-level
                ' union goes to setColorIfChanged with the SetColorChangeCell macro name, and may
                ' be Nothing when no pair differed.
                Target1ToRowString = String.Join(vbCr, Target1RowString)

                ' 色づけを行う
                setColorIfChanged(resultExcelApl, excelBookTemp, opt.Pdf_SameSheet, rowDoneFlg, rowMax, colMax, sheetRowOffset, "SetColorChangeCell", excelUnionRange)

                clsUtl.DebugPrint(3, "出力データ生成", sw, clsUtl.enumStartStop.endMode)

                ' //行

                clsUtl.DebugPrint(3, "縦方向", sw, clsUtl.enumStartStop.startMode)

                ' 色づけListを初期化
                excelRange = Nothing
                excelUnionRange = Nothing
                excelUnionDelRange = Nothing

                ' Row number list: slot 2r-1 gets side 0's source row and slot 2r gets side 1's,
                ' with 0 where that side has no row. Slot 0 and the last two slots stay empty.
                ReDim Target1RowNumString(rowMax * 2 + 2)

                ' //出力データ生成(行)
                index1 = 0

                For rowIndex As Integer = 1 To rowMax
                    .updateProgress(perValue / 4 / rowMax)
                    Target1RowNumString(2 * rowIndex - 1) = sheetRowArr(0)(rowIndex)
                    Target1RowNumString(2 * rowIndex) = sheetRowArr(1)(rowIndex)

                    '２行で１行を構成
                    If sheetRowArr(0)(rowIndex) = 0 Or sheetRowArr(1)(rowIndex) = 0 Then

                        ' A row missing on either side is colored across both stacked rows and
                        ' columns 2 to colMax+1. A 0 on side 0 counts as added; otherwise it
                        ' counts as deleted.
                        blncellSetAll = True

                        With resultExcelWks
                            excelRange = .Range(.Cells(sheetRowOffset + 2 * rowIndex - 1, 2), _
                                                .Cells(sheetRowOffset + 2 * rowIndex, colMax + 1))
                        End With

                        ' 色づけListの追加
                        If sheetRowArr(0)(rowIndex) = 0 Then
                            '追加行用
                            If excelUnionRange Is Nothing Then
                                excelUnionRange = excelRange
                            Else
                                excelUnionRange = resultExcelApl.Union(excelUnionRange, excelRange)
                            End If
                        Else
                            '削除行用
                            If excelUnionDelRange Is Nothing Then
                                excelUnionDelRange = excelRange
                            Else
                                excelUnionDelRange = resultExcelApl.Union(excelUnionDelRange, excelRange)
                            End If
                        End If
                    Else
                        ' Cleared so the height step below builds a fresh range for rows present
                        ' on both sides.
                        excelRange = Nothing
                    End If

                    ' 出力データ生成(行の高さ)
                    If hideCellVisible = True Then
                        ' 行の高さ取得
                        If sheetRowArr(0)(rowIndex) = 0 Then
                            ' The height is read from whichever side has the row; side 1 is used
                            ' only when side 0's map entry is 0. Assigning to an Integer rounds
                            ' the height.
                            targetHight = diff.diffResult(1).targetObject(sheetRowArr(1)(rowIndex), 1).Rows.RowHeight
                        Else
                            targetHight = diff.diffResult(0).targetObject(sheetRowArr(0)(rowIndex), 1).Rows.RowHeight
                        End If
                        ' Heights of 409 or more are stored as 408.
                        If targetHight >= 409 Then
                            targetHight = 408
                        End If
                        ' A hidden row (height 0) gets defaultHight only when Pdf_HideCellVisible
                        ' is set; otherwise 0 passes the bucketing unchanged and is recorded as a
                        ' height of 0.
                        If (opt.Pdf_HideCellVisible = True) AndAlso (targetHight = 0) Then
                            targetHight = defaultHight
                        End If

                        ' Rows already at defaultHight are not recorded, so only rows that need a
                        ' size change reach SetRowHeight.
                        If targetHight <> defaultHight Then

                            '高さをある程度まとめる
                            If 5 > targetHight Then
                                If (targetHight <> 0) Then
                                    targetHight = 5
                                End If
                            Else
                                ' Bucketing limits the number of distinct heights: a nonzero value
                                ' below 5 becomes 5, and anything else is rounded down to a
                                ' multiple of 5. For example, 17 gives 15 and 3 gives 5.
                                targetHight = CInt(targetHight \ 5) * 5
                            End If

                            ' レンジが取得できていない場合ここで取得
                            If excelRange Is Nothing Then
                                With resultExcelWks
                                    ' The range covers both stacked rows, so each aligned row
                                    ' keeps one height for side 0 and side 1.
                                    excelRange = .Range(.Cells(sheetRowOffset + 2 * rowIndex - 1, 2), _
                                                        .Cells(sheetRowOffset + 2 * rowIndex, colMax + 1))
                                End With
                            End If

                            ' リストのインデックスを取得
                            listHightIndex = Array.IndexOf(Target1RowTop, targetHight)

                            ' Array.IndexOf also scans unfilled slots, which hold 0, so a height
                            ' of 0 can match an unused slot. The Is Nothing check below then
                            ' appends a real entry instead of merging into that empty slot.
                            If listHightIndex = -1 Then
                                ' Both lists grow together whenever the next index would pass the
                                ' end, so index i always pairs a height with its range.
                                If index1 + 1 > (Target1RowTop.Length - 1) Then
                                    ' サイズを再定義
                                    ReDim Preserve Target1RowTop(index1 + 20)
                                    ReDim Preserve Target1RowHeight(index1 + 20)
                                End If

                                Target1RowTop(index1) = targetHight
                                Target1RowHeight(index1) = excelRange

                                index1 = index1 + 1
                            Else

                                If Target1RowHeight(listHightIndex) Is Nothing Then
                                    If index1 + 1 > (Target1RowTop.Length - 1) Then
                                        ' サイズを再定義
                                        ReDim Preserve Target1RowTop(index1 + 20)
                                        ReDim Preserve Target1RowHeight(index1 + 20)
                                    End If

                                    Target1RowTop(index1) = targetHight
                                    Target1RowHeight(index1) = excelRange

                                    index1 = index1 + 1
                                Else
                                    ' An existing height bucket absorbs this row through the
                                    ' application's Union.
                                    Target1RowHeight(listHightIndex) = resultExcelApl.Union(Target1RowHeight(listHightIndex), excelRange)
                                End If
                            End If
                        End If
                    End If
                Next rowIndex
                ' Row numbers are joined one per line, matching the two-lines-per-row layout of
                ' the grid text.
                TargetRowNumString = String.Join(vbCr, Target1RowNumString)

                ' 色づけListの削減
                ReDim Preserve Target1RowTop(index1 - 1)
                ' Both lists are cut to index1 entries before the macro call; when nothing was
                ' recorded they become empty arrays. The added and deleted unions are then colored
                ' with SetColorAddCell, passing 2 for added and 1 for deleted.
                ReDim Preserve Target1RowHeight(index1 - 1)

                ' 色づけを行う(縦方向追加)
                Call setColorIfChanged(resultExcelApl, excelBookTemp, opt.Pdf_SameSheet, rowDoneFlg, rowMax, colMax, sheetRowOffset, "SetColorAddCell", excelUnionRange, 2)

                ' 色づけを行う(縦方向削除)
                Call setColorIfChanged(resultExcelApl, excelBookTemp, opt.Pdf_SameSheet, rowDoneFlg, rowMax, colMax, sheetRowOffset, "SetColorAddCell", excelUnionDelRange, 1)

                clsUtl.DebugPrint(3, "縦方向", sw, clsUtl.enumStartStop.endMode)

                ' //列

                clsUtl.DebugPrint(3, "横方向", sw, clsUtl.enumStartStop.startMode)

                ' 色づけListを初期化
                excelRange = Nothing
                excelUnionRange = Nothing
                excelUnionDelRange = Nothing

                ' //出力データ生成(列)
                ReDim Target1ColNumString(colMax)
                ' Column number list: slot c-1 holds the pair of source columns "side0,side1", for
                ' example "3,0" for a column found only on side 0. The final slot stays empty.
                index2 = 0

                For colIndex As Integer = 1 To colMax
                    .updateProgress(perValue / 4 / colMax)

                    ' The pair is built with string concatenation, so a missing side shows as 0.
                    Target1ColNumString(colIndex - 1) = sheetColArr(0)(colIndex) & "," & sheetColArr(1)(colIndex)

                    '２列で１列を構成
                    If sheetColArr(0)(colIndex) = 0 Or sheetColArr(1)(colIndex) = 0 Then

                        blncellSetAll = True

                        With resultExcelWks
                            ' A column missing on either side is colored down all 2*rowMax stacked
                            ' rows of that column. A 0 on side 0 means added; otherwise it means
                            ' deleted.
                            excelRange = .Range(.Cells(sheetRowOffset + 1, colIndex + 1), _
                                                .Cells(sheetRowOffset + 2 * rowMax, colIndex + 1))
                        End With

                        ' 色づけListの追加
                        If sheetColArr(0)(colIndex) = 0 Then
                            '追加列用
                            If excelUnionRange Is Nothing Then
                                excelUnionRange = excelRange
                            Else
                                excelUnionRange = resultExcelApl.Union(excelUnionRange, excelRange)
                            End If
                        Else
                            '削除列用
                            If excelUnionDelRange Is Nothing Then
                                excelUnionDelRange = excelRange
                            Else
                                excelUnionDelRange = resultExcelApl.Union(excelUnionDelRange, excelRange)
                            End If
                        End If

                    Else
                        excelRange = Nothing
                    End If

                    ' 出力データ生成(列幅)
                    If hideCellVisible = True Then
                        ' 列の幅取得
                        If sheetColArr(0)(colIndex) = 0 Then
                            ' The width is read from row 1 of whichever side has the column; side
                            ' 1 is used only when side 0's entry is 0.
                            targetWidth = diff.diffResult(1).targetObject(1, sheetColArr(1)(colIndex)).ColumnWidth
                        Else
                            targetWidth = diff.diffResult(0).targetObject(1, sheetColArr(0)(colIndex)).ColumnWidth
                        End If
                        ' Widths of 255 or more are stored as 255.
                        If 255 <= targetWidth Then
                            targetWidth = 255
                        End If
                        ' A hidden column gets 8 only when Pdf_HideCellVisible is set. A width of
                        ' 8 is then skipped below, like defaultHight for rows.
                        If (opt.Pdf_HideCellVisible = True) AndAlso (targetWidth = 0) Then
                            targetWidth = 8
                        End If

                        If targetWidth <> 8 Then
                            ' 幅をある程度まとめる
                            If 5 > targetWidth Then
                                If (targetWidth <> 0) Then
                                    targetWidth = 5
                                End If
                            Else
                                ' Same bucketing as for rows; for example, 12 gives 10 and 2 gives
                                ' 5.
                                targetWidth = CInt(targetWidth \ 5) * 5
                            End If

                            ' レンジが取得できていない場合ここで取得
                            If excelRange Is Nothing Then
                                ' For columns present on both sides, one cell in sheet row 1
                                ' stands for the column, without sheetRowOffset. A missing column
                                ' keeps the full span built above.
                                excelRange = resultExcelWks.Cells(1, colIndex + 1)
                            End If

                            ' リストのインデックスを取得
                            listWidthIndex = Array.IndexOf(Target1ColTop, targetWidth)

                            ' Same lookup and append rules as for row heights, using index2 as the
                            ' fill count.
                            If listWidthIndex = -1 Then
                                If index2 + 1 > (Target1ColTop.Length - 1) Then
                                    ' サイズを再定義
                                    ReDim Preserve Target1ColTop(index2 + 20)
                                    ReDim Preserve Target1ColWidth(index2 + 20)
                                End If

                                Target1ColTop(index2) = targetWidth
                                Target1ColWidth(index2) = excelRange

                                index2 = index2 + 1
                            Else

                                If Target1ColWidth(listWidthIndex) Is Nothing Then
                                    If index2 + 1 > (Target1ColTop.Length - 1) Then
                                        ' サイズを再定義
                                        ReDim Preserve Target1ColTop(index2 + 20)
                                        ReDim Preserve Target1ColWidth(index2 + 20)
                                    End If

                                    Target1ColTop(index2) = targetWidth
                                    Target1ColWidth(index2) = excelRange

                                    index2 = index2 + 1
                                Else
                                    Target1ColWidth(listWidthIndex) = resultExcelApl.Union(Target1ColWidth(listWidthIndex), excelRange)
                                End If
                            End If

                        End If
                    End If
                Next colIndex

                ' Column numbers are joined into a single tab-separated line, matching the tab
                ' layout of the grid text.
                TargetColNumString = String.Join(vbTab, Target1ColNumString)

                ' 色づけListの削減
                ReDim Preserve Target1ColTop(index2 - 1)
                ' Trimmed like the height lists; the added and deleted column unions are then
                ' colored with SetColorAddCell, passing 2 and 1.
                ReDim Preserve Target1ColWidth(index2 - 1)

                ' 色づけを行う(横方向追加)
                Call setColorIfChanged(resultExcelApl, excelBookTemp, opt.Pdf_SameSheet, rowDoneFlg, rowMax, colMax, sheetRowOffset, "SetColorAddCell", excelUnionRange, 2)

                ' 色づけを行う(横方向削除)
                Call setColorIfChanged(resultExcelApl, excelBookTemp, opt.Pdf_SameSheet, rowDoneFlg, rowMax, colMax, sheetRowOffset, "SetColorAddCell", excelUnionDelRange, 1)

                clsUtl.DebugPrint(3, "横方向", sw, clsUtl.enumStartStop.endMode)

                '縦方向の2回目ループ
                clsUtl.DebugPrint(3, "縦方向２", sw, clsUtl.enumStartStop.startMode)
                ' 色づけListを初期化
                excelRange = Nothing
                excelUnionRange = Nothing
                excelUnionDelRange = Nothing

                For rowIndex As Integer = 1 To rowMax
                    .updateProgress(perValue / 4 / rowMax)

                    ' Second row pass: for a row missing on one side, only the stacked row that
                    ' belongs to that side is marked. A gap on side 0 marks the upper row 2r-1; a
                    ' gap on side 1 marks the lower row 2r.
                    If sheetRowArr(0)(rowIndex) = 0 Then

                        blncellSetAll = True

                        With resultExcelWks
                            ' Spans columns 2 to colMax+1 of the upper row only.
                            excelRange = .Range(.Cells(sheetRowOffset + 2 * rowIndex - 1, 2), _
                                                .Cells(sheetRowOffset + 2 * rowIndex - 1, colMax + 1))
                        End With

                        ' 色づけListの追加
                        If excelUnionRange Is Nothing Then
                            excelUnionRange = excelRange
                        Else
                            excelUnionRange = resultExcelApl.Union(excelUnionRange, excelRange)
                        End If
                    ElseIf sheetRowArr(1)(rowIndex) = 0 Then

                        blncellSetAll = True

                        With resultExcelWks
                            ' Spans columns 2 to colMax+1 of the lower row only.
                            excelRange = .Range(.Cells(sheetRowOffset + 2 * rowIndex, 2), _
                                                .Cells(sheetRowOffset + 2 * rowIndex, colMax + 1))
                        End With

                        ' 色づけListの追加
                        If excelUnionDelRange Is Nothing Then
                            excelUnionDelRange = excelRange
                        Else
                            excelUnionDelRange = resultExcelApl.Union(excelUnionDelRange, excelRange)
                        End If
                    End If
                Next rowIndex
                ' The side 0 gaps go straight to the SetColorDelCell macro with 1. The side 1 gaps
                ' go through setColorIfChanged with the same macro name and value.
                If excelUnionRange Is Nothing = False Then
                    'まとめて行については色づけ
                    resultExcelApl.run("'" & excelBookTemp.name & "'" & "!SetColorDelCell", excelUnionRange, 1)
                End If
                Call setColorIfChanged(resultExcelApl, excelBookTemp, opt.Pdf_SameSheet, rowDoneFlg, rowMax, colMax, sheetRowOffset, "SetColorDelCell", excelUnionDelRange, 1)

                clsUtl.DebugPrint(3, "縦方向２", sw, clsUtl.enumStartStop.endMode)

            End If

            ' セルのコメント処理
            For cnt As Integer = 0 To commentCollection.Count - 1
                ' Comments are attached only after all coloring is done; each text is prefixed
                ' with ExcelDiff: and a line break.
                commentCollection(cnt).range.AddComment.Text("ExcelDiff:" & vbCrLf & commentCollection(cnt).text)
            Next

            clsUtl.DebugPrint(3, "ヘッダ書式", sw, clsUtl.enumStartStop.startMode)

            ' The header macro receives whether anything was marked, together with the row offset.
            resultExcelApl.run("'" & excelBookTemp.name & "'" & "!SetColorHeader", blncellSetAll, sheetRowOffset)
            clsUtl.DebugPrint(3, "ヘッダ書式", sw, clsUtl.enumStartStop.endMode)

            ' Sizes and screen division are applied only when something was marked or the mode is
            ' mergeCell.
            If blncellSetAll = True Or opt.Pdf_SameSheet = eSameSheet.mergeCell Then

                ' //行・列の幅設定

                ' 非表示セルの処理を行う場合
                If hideCellVisible = True Then

                    clsUtl.DebugPrint(3, "行・列の幅設定", sw, clsUtl.enumStartStop.startMode)

                    ' The range lists and size lists are passed as parallel arrays; entry i of the
                    ' ranges gets size i.
                    resultExcelApl.run("'" & excelBookTemp.name & "'" & "!SetRowHeight", Target1RowHeight, Target1RowTop)
                    resultExcelApl.run("'" & excelBookTemp.name & "'" & "!SetColumnWidth", Target1ColWidth, Target1ColTop)

                    clsUtl.DebugPrint(3, "行・列の幅設定", sw, clsUtl.enumStartStop.endMode)
                End If

                '項目に行分割

                If opt.Pdf_ScreenDivision = True Then

                    ' 分割した行を取得
                    Dim fileTitleTmp As String = diff.diffResult(0).diffInfo.titleLong.row
                    ' The first comma-separated field of each side's titleLong.row is compared
                    ' with Val, and the larger one is used; for example, fields 3 and 5 give 5. A
                    ' result of 0 becomes 1.
                    Dim firstRowTmp1 As String = fileTitleTmp.Split(",")(0)
                    Dim fileTitleTmp2 As String = diff.diffResult(1).diffInfo.titleLong.row
                    Dim firstRowTmp2 As String = fileTitleTmp2.Split(",")(0)
                    If Val(firstRowTmp1) > Val(firstRowTmp2) Then
                        firstRow = CInt(diff.diffResult(0).diffInfo.titleLong.row.Split(",")(0))
                    Else
                        firstRow = CInt(diff.diffResult(1).diffInfo.titleLong.row.Split(",")(0))
                    End If
                    If firstRow = 0 Then
                        firstRow = 1
                    End If

                    ' ScreenDivision receives that row and sheetRowOffset+2.
                    resultExcelApl.run("'" & excelBookTemp.name & "'" & "!ScreenDivision", firstRow, sheetRowOffset + 2)
                End If

            End If

            clsUtl.DebugPrint(3, "出力する", sw, clsUtl.enumStartStop.startMode)

            ' Pasting happens after all coloring and sizing. The grid and the row numbers are
            ' pasted with the last argument 1, and the column numbers with 2.
            If blncellSetAll = True Or opt.Pdf_SameSheet = eSameSheet.mergeCell Then
                ' 行追加
                cellPaste(resultExcelWks, Target1ToRowString, sheetRowOffset, 1)
                cellPaste(resultExcelWks, TargetRowNumString, sheetRowOffset, 1)
                cellPaste(resultExcelWks, TargetColNumString, sheetRowOffset, 2)

                ' Exactly one display macro runs for the three listed modes; any other mode runs
                ' none.
                Select Case opt.Pdf_ResultSheetDispMode
                    Case ResultSheetDisplayMode.BaseMode
                        resultExcelApl.run("'" & excelBookTemp.name & "'" & "!CmdFile1DataDisp")
                    Case ResultSheetDisplayMode.ChangeMode
                        resultExcelApl.run("'" & excelBookTemp.name & "'" & "!CmdFile2DataDisp")
                    Case ResultSheetDisplayMode.DiffMode
                        resultExcelApl.run("'" & excelBookTemp.name & "'" & "!CmdDiffDataDisp")
                End Select

            ElseIf opt.Pdf_SameSheet = eSameSheet.noMergeCell Then
                ' 差分なしの場合はシートに差分なしと表示し終了
                Call setCulterResultFile(opt.Pdf_ResultSheetLang)

                ' The message resource is read after setCulterResultFile switches to the
                ' result-sheet language, and the original culture is restored right after.
                resultExcelWks.cells(sheetRowOffset + 1, 2).value = My.Resources.msg_NotFoundDiff

                Call setCulterOriginal() '言語設定を元に戻す
            ElseIf opt.Pdf_SameSheet = eSameSheet.onlyMergeCell Then

                ' DisplayAlerts is set to False so deleting the sheet does not prompt; this method
                ' does not turn it back on.
                resultExcelApl.DisplayAlerts = False

                'シート削除
                resultExcelWks.Delete()

            End If

            clsUtl.DebugPrint(3, "出力する", sw, clsUtl.enumStartStop.endMode)

            ' MoveCell is skipped for onlyMergeCell, since that result sheet was either deleted
            ' above or never made.
            If opt.Pdf_SameSheet <> eSameSheet.onlyMergeCell Then
                ' 表示位置を戻す
                resultExcelApl.run("'" & excelBookTemp.name & "'" & "!MoveCell", "A1")
            End If

            ' Returns the result sheet; only the early exit for an unchanged onlyMergeCell
            ' comparison returns Nothing instead.
            Return resultExcelWks

        End With

    End Function

End Class
End Namespace
