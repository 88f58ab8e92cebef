' Pairs the rows and then the columns of two cell grids, index 0 for the first file and 1 for the
' second, so matching entries can be laid out side by side. ExecuteDiff normalises the text with
' setOption. It aligns rows either by key values in title columns (seekDiffRef) or by a line diff
' of whole rows (seekDiffRefNoTitle), and merges the pairing into one display order with
' makeTitleRef. It then transposes both grids with reverseArray2 and repeats those steps for
' columns. Pairings live in ref arrays where -1 means undecided, 0 means no partner and a positive
' value is the partner's index; ambiguous candidates are scored by getAgreeRatio over collections
' cached by getSameItemArray and chosen greedily by decideRef.
Imports System.Text.RegularExpressions
Namespace ExcelDiff
Public Class clsDiff
    '空白セルの定数文字
    Private Const BlankCellString As String = "ExcelDiffBlankCell"
    '空白セルの重要度（実数をPdf_TxtAgreeRatio未満に設定）
    Private Const BlankCellImportance As Double = 0.7
    ''' <summary>
    ''' Assigned only inside ExecuteDiff; every helper that reports progress or calls IsAbort
    ''' dereferences it, so they must run after ExecuteDiff has set it.
    ''' </summary>
    Private refProg As FrmProgress
    ''' <summary>
    ''' Captured once in the constructor from the option list's current option and read by all
    ''' helpers.
    ''' </summary>
    Private objOption As clsOption
    ''' <summary>
    ''' Used as the value of Pdf_DiffType in seekDiffRef: notDiff decides pairs one first-file row
    ''' at a time, existDiff gathers every candidate of a key group before deciding.
    ''' </summary>
    Public Enum diffResult
        notDiff = 0
        existDiff = 1
    End Enum
    ''' <summary>
    ''' Chooses which ignore-add/move option initRefMemory consults: y for the row pass, x for the
    ''' column pass that runs on transposed grids.
    ''' </summary>
    Private Enum enumDirection
        x = 0
        y = 1
    End Enum
    ''' <summary>
    ''' Per-file caches filled by getSameItemArray; x is indexed by key column and y by row number,
    ''' with slot 0 reserved for comma-joined multi-number keys.
    ''' </summary>
    Private Structure typeCountDict
        Dim x() As Collections.Specialized.NameValueCollection
        Dim y() As Collections.Specialized.NameValueCollection
    End Structure
    ''' <summary>
    ''' Only titleLong is read here; its row and column members are comma-separated sheet numbers
    ''' where 0 means no title.
    ''' </summary>
    Public Structure clsDiffInfo
        Dim fileName As String                  'ファイル名
        Dim areaType As eAreaType               'エリアタイプ
        Dim areaName As String                  'エリア名
        Dim sheetName As String                 'シート名
        Dim rangeType As eRangeType             'レンジタイプ
        Dim rangeName As rangeStr               'レンジ文字列
        Dim titleStr As typeTitleStr            '使用タイトル文字列(配列なら"")
        Dim titleLong As clsExcel.typeTitleLong '使用タイトル列・行番号(配列なら""・0)

    End Structure
    ''' <summary>
    ''' Result of makeTitleRef: position k of the first file's array and of the second file's array
    ''' give the rows (or columns) shown together at display position k, with 0 for an empty side.
    ''' </summary>
    Public Structure typeDiffRef
        Dim x() As Integer
        Dim y() As Integer
    End Structure
    ''' <summary>
    ''' One candidate pairing: agreeRatio is on a 0 to 10000 scale from getAgreeRatio, and diffIndex
    ''' is the distance between the two indices, used as the final tie-breaker.
    ''' </summary>
    Public Structure structTitleAgree
        Dim file1Index As Integer
        Dim file2Index As Integer
        Dim agreeRatio As Integer
        Dim diffIndex As Integer
    End Structure
    Public Structure typeDiffResultSub
        Dim diffInfo As clsDiffInfo
        Dim diffRef As typeDiffRef
        Dim targetString As System.Array    '差分処理対象配列
        Dim targetObject As Object          '差分処理対象オブジェクト
        Dim targetStringOpt As System.Array 'オプション設定後の差分処理対象配列
    End Structure
    ''' <summary>
    ''' diffResult is expected to hold exactly two entries, indexed 0 and 1, because every loop here
    ''' runs over 0 To 1.
    ''' </summary>
    Public Structure typeDiffResult
        Dim NoChangeFlag As Boolean             '完全一致のときだけ真
        Dim tabName As String                   'タブ名
        Dim tabIndex As Integer                 'タブインデックス
        Dim resultBook As Object                '差分処理後のシートオブジェクト
        Dim diffResult() As typeDiffResultSub
    End Structure
    Public Sub New()
        objOption = clsOptionList.GetInstance.CurrentObjOption
    End Sub
    ''' <summary>
    ''' Runs the row pass, then the column pass, and stores both alignments in
    ''' diff.diffResult(i).diffRef; throws tooBigException when the merged result would not fit the
    ''' chosen workbook format.
    ''' </summary>
    Public Function ExecuteDiff(ByRef diff As typeDiffResult) As Boolean
        Dim rtn As Boolean                          '戻り値
        Dim i As Integer
        Dim maxRows As Integer
        Dim maxColumns As Integer
        Dim targetRow As Integer
        Dim blankFlag(1) As Boolean
        Dim file()(,) As Object
        Dim findTitle() As String = New String(1) {}
        Dim ref()() As Integer
        Dim diffRef()() As Integer
        Dim sw As Stopwatch = New Stopwatch()

        ' Must be set before any helper call, since seekDiffRef, makeTitleRef and the others
        ' report progress through it.
        refProg = My.Forms.FrmProgress
        ' This local shadows the field but reads the same CurrentObjOption, so SetResultFormat
        ' below affects the shared option object.
        Dim objOption As clsOption = clsOptionList.GetInstance.CurrentObjOption

        Dim debugLevel As Integer = 3

        ' Each two-slot array holds the first file at index 0 and the second at index 1.
        ReDim file(1)
        ReDim ref(1)
        ReDim diffRef(1)

        ' Must come first: it fills targetStringOpt, which the loop below reads.
        setOption(diff)

        '参照先
        clsUtl.DebugPrint(debugLevel, "Ｙ軸参照先", sw, clsUtl.enumStartStop.startMode)
        For i = 0 To 1
            ' Works on the normalised copy, a 1-based grid indexed (row, column).
            file(i) = diff.diffResult(i).targetStringOpt
            '選択列
            For Each no As String In diff.diffResult(i).diffInfo.titleLong.row.Split(","c)
                ' Each entry of titleLong.row is a sheet column number, shifted to a 1-based grid
                ' column; e.g. title column 5 in an area starting at column 3 becomes 3. Zero
                ' entries are skipped.
                If CDbl(no) <> 0 Then
                    If findTitle(i) = "" Then
                        findTitle(i) = CStr(no - diff.diffResult(i).targetObject(1, 1).column + 1)
                    Else
                        findTitle(i) = findTitle(i) & "," & (no - diff.diffResult(i).targetObject(1, 1).column + 1)
                    End If
                End If

            Next
        Next

        ' Only the first file's title decides the method; with no title the rows are matched by a
        ' line diff, and blankFlag records whether that diff found no change.
        If Not String.IsNullOrEmpty(findTitle(0)) Then
            seekDiffRef(file, findTitle, ref, enumDirection.y)
            blankFlag(0) = False
        Else
            'タイトル行が無い場合
            blankFlag(0) = seekDiffRefNoTitle(file, ref, enumDirection.y)
        End If


        ' Turns the pairing in ref into one merged display order in diffRef.
        makeTitleRef(file, ref, diffRef)


        '*****Aエリアの行数を調べる****
        maxRows = ((diffRef(0).Length - 1) * 2) + 10
        ' The estimate is twice the merged row count plus 10; e.g. 1000 merged rows (array length
        ' 1001) give 2010. Above 65536 an Auto format is switched to xlsm.
        If objOption.Pdf_ResultFormat = eResultFormat.Auto AndAlso maxRows > 65536 Then
            objOption.SetResultFormat(eResultFormat.xlsm)
        End If
        ' The row limit of the output format: 65536 for xls and 1048576 otherwise.
        If objOption.GetResultFormat = eResultFormat.xls Then
            maxColumns = 65536
        Else
            maxColumns = 1048576
        End If

        ' Thrown before diffRef is stored, so diff keeps no partial result.
        If maxRows > maxColumns Then
            Throw New tooBigException(My.Resources.ERR_tooBig, My.Resources.const_Columns, CStr(maxRows), CStr(maxColumns))
        End If
        diff.diffResult(0).diffRef.y = diffRef(0)
        diff.diffResult(1).diffRef.y = diffRef(1)
        clsUtl.DebugPrint(debugLevel, "Ｙ軸参照先", sw, clsUtl.enumStartStop.endMode)
        ' Cleared so the column pass builds its own title list.
        ReDim findTitle(1)


        'データ反転
        clsUtl.DebugPrint(debugLevel, "データ反転", sw, clsUtl.enumStartStop.startMode)
        For i = 0 To 1
            ' Transposes and reverses: old column c becomes row c, and old row r becomes column
            ' rowCount+1-r, so the row-pass code can align columns.
            file(i) = reverseArray2(file(i))

            '選択列
            For Each no As String In diff.diffResult(i).diffInfo.titleLong.column.Split(","c)
                If CDbl(no) <> 0 Then
                    '回転表示したデータと回転前の処理対象エリアを比べ両者が合致している列を探す
                    targetRow = no - diff.diffResult(i).targetObject(1, 1).row
                    If findTitle(i) = "" Then
                        ' Maps the title row to its column after reversal; e.g. 10 rows starting
                        ' at sheet row 5 with a title at row 6 give targetRow 1 and column 10-1 =
                        ' 9, which is where reverseArray2 puts old row 2.
                        findTitle(i) = CStr(UBound(file(i), 2) - targetRow)
                    Else
                        findTitle(i) = findTitle(i) & "," & CStr(UBound(file(i), 2) - targetRow)
                    End If
                End If
            Next
        Next
        clsUtl.DebugPrint(debugLevel, "データ反転", sw, clsUtl.enumStartStop.endMode)
        'データ比較
        clsUtl.DebugPrint(debugLevel, "Ｘ軸参照先", sw, clsUtl.enumStartStop.startMode)
        If Not String.IsNullOrEmpty(findTitle(0)) Then
            seekDiffRef(file, findTitle, ref, enumDirection.x)
            blankFlag(1) = False
        Else
            'タイトル行が無い場合
            blankFlag(1) = seekDiffRefNoTitle(file, ref, enumDirection.x)
        End If
        '*****Bエリアの列数を調べる****
        makeTitleRef(file, ref, diffRef)
        ' Here the count is the merged column count, diffRef length minus the unused index 0.
        maxRows = (diffRef(0).Length - 1) + 1
        ' Column limits: 256 for xls and 16384 otherwise; above 256, an Auto format is switched to
        ' xlsm.
        If objOption.Pdf_ResultFormat = eResultFormat.Auto AndAlso maxRows > 256 Then
            objOption.SetResultFormat(eResultFormat.xlsm)
        End If
        If objOption.GetResultFormat = eResultFormat.xls Then
            maxColumns = 256
        Else
            maxColumns = 16384
        End If

        If maxRows > maxColumns Then
            Throw New tooBigException(My.Resources.ERR_tooBig, My.Resources.const_Rows, CStr(maxRows), CStr(maxColumns))
        End If
        diff.diffResult(0).diffRef.x = diffRef(0)
        diff.diffResult(1).diffRef.x = diffRef(1)
        clsUtl.DebugPrint(debugLevel, "Ｘ軸参照先", sw, clsUtl.enumStartStop.endMode)
        ' Only in value-based mode is NoChangeFlag set: true only when both passes ran without a
        ' title and each line diff reported a single unchanged span. Otherwise the caller's value
        ' is left as it was.
        If Not CBool(objOption.Pdf_chkCellProperty) Then
            '従来通り、値ベースで比較します。
            If blankFlag(0) And blankFlag(1) Then
                diff.NoChangeFlag = True
            Else
                diff.NoChangeFlag = False
            End If
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Aligns rows with no key columns: each row becomes one tab-joined text line, the two line
    ''' lists are diffed, unchanged and replaced spans are paired by position, and rows in the other
    ''' spans get no partner. Returns True only when the diff report is one unchanged span.
    ''' </summary>
    Private Function seekDiffRefNoTitle(ByRef file()(,) As Object, _
                               ByRef ref()() As Integer, _
                               direction As enumDirection) As Boolean
        Const debugLevel As Integer = 4
        Dim sw As Stopwatch = New Stopwatch()

        Dim agreeRatio As Integer

        Dim nameValueCount() As typeCountDict

        Dim i As Integer

        Dim prevStique() As String

        Dim difEngine As DiffEngine

        Dim dList() As DiffList_ArrayList

        Dim strTemp() As ArrayList
        Dim mergeResult As ArrayList
        Dim resultSpan As DiffResultSpan
        Dim drawCounts0() As ArrayList
        Dim AgreeData() As structTitleAgree
        Dim AgreeDataNum As Integer
        Dim FiRowNum As Integer
        Dim FiColumnNum As Integer
        Dim SerRowNum As Integer
        Dim SerColumnNum As Integer
        Dim RowNum As Integer
        Dim ColumnNum As Integer
        Dim DCountCardinal As Integer
        Dim NoChangeFlag As Boolean

        ' In ignore-add/move mode initRefMemory has already paired rows by position; the progress
        ' step is still reported so the total matches the other path.
        If initRefMemory(file, ref, direction) Then
            refProg.UpdateProgress(12.5)
            NoChangeFlag = False
            Return NoChangeFlag
        End If

        ' Cache arrays are sized so that a row or column number can be used directly as the slot
        ' index.
        ReDim nameValueCount(1)

        For i = 0 To 1
            ReDim nameValueCount(i).x(UBound(file(i), 2))
            ReDim nameValueCount(i).y(UBound(file(i), 1))
        Next

        clsUtl.DebugPrint(debugLevel, "メモリ出力", sw, clsUtl.enumStartStop.startMode)

        '比較用データ設定
        ReDim strTemp(1)
        For i = 0 To 1
            strTemp(i) = New ArrayList()
            For RowNum = 1 To UBound(file(i), 1)
                ' Sized one larger than the column count, so the last slot stays Nothing and every
                ' line gets one trailing tab; this is the same for both files, so comparisons are
                ' unaffected.
                ReDim prevStique(UBound(file(i), 2))
                For ColumnNum = 1 To UBound(file(i), 2)
                    ' Empty cells become "" so they still take a tab-separated position.
                    If file(i)(RowNum, ColumnNum) Is Nothing Then
                        prevStique(ColumnNum - 1) = ""
                    Else
                        'ヘッダー、フッター内で改行コードを使用するとエラー
                        prevStique(ColumnNum - 1) = file(i)(RowNum, ColumnNum).ToString.Replace(vbLf, "@").Replace(vbCrLf, "@").Replace(vbCr, "@")
                    End If

                Next
                strTemp(i).Add(New TextLine(String.Join(vbTab, prevStique)))
            Next

        Next

        clsUtl.DebugPrint(debugLevel, "メモリ出力", sw, clsUtl.enumStartStop.endMode)

        '比較
        clsUtl.DebugPrint(debugLevel, "ファイル比較", sw, clsUtl.enumStartStop.startMode)
        difEngine = New DiffEngine()
        ReDim dList(1)
        For i = 0 To 1
            dList(i) = New DiffList_ArrayList(strTemp(i))
        Next

        ' The diff engine compares whole lines, so one changed cell makes the entire row differ.
        difEngine.ProcessDiff(dList(0), dList(1), DiffEngineLevel.SlowPerfect)
        clsUtl.DebugPrint(debugLevel, "ファイル比較", sw, clsUtl.enumStartStop.endMode)
        '比較結果
        clsUtl.DebugPrint(debugLevel, "一致率計算", sw, clsUtl.enumStartStop.startMode)
        ReDim drawCounts0(1)

        drawCounts0(0) = New ArrayList
        drawCounts0(1) = New ArrayList

        mergeResult = difEngine.DiffReport()
        FiRowNum = 1
        FiColumnNum = 1
        ' Span indices are 0-based while ref is 1-based, hence the +1 throughout.
        For i = 0 To mergeResult.Count - 1
            resultSpan = CType(mergeResult.Item(i), DiffResultSpan)

            ' The report is abandoned at the first span that starts past the last row of either
            ' grid; rows it would have covered stay -1 and become 0 at the end.
            If resultSpan.SourceIndex + 1 > UBound(file(0), 1) Or resultSpan.DestIndex + 1 > UBound(file(1), 1) Then
                Exit For
            End If
            Select Case resultSpan.Status
                Case DiffResultSpanStatus.NoChange, DiffResultSpanStatus.Replace
                    ' The grids count as identical only when the whole report is a single
                    ' unchanged span.
                    If resultSpan.Status = DiffResultSpanStatus.NoChange AndAlso mergeResult.Count = 1 Then
                        NoChangeFlag = True
                    End If
                    ' Pairs rows one to one; e.g. SourceIndex 2, DestIndex 4 and Length 3 pair
                    ' first-file rows 3 to 5 with second-file rows 5 to 7, in both directions.
                    DCountCardinal = resultSpan.DestIndex + 1
                    For SerRowNum = 1 + resultSpan.SourceIndex To resultSpan.SourceIndex + resultSpan.Length
                        ref(0)(SerRowNum) = DCountCardinal
                        DCountCardinal = DCountCardinal + 1
                    Next
                    DCountCardinal = resultSpan.SourceIndex + 1
                    For SerColumnNum = 1 + resultSpan.DestIndex To resultSpan.DestIndex + resultSpan.Length
                        ref(1)(SerColumnNum) = DCountCardinal
                        DCountCardinal = DCountCardinal + 1
                    Next

                Case DiffResultSpanStatus.DeleteSource
                    ' Rows in a trailing deleted span are collected for similarity scoring instead
                    ' of being marked 0; earlier deleted rows get no partner.
                    If i = mergeResult.Count - 1 Then
                        For SerRowNum = 1 + resultSpan.SourceIndex To resultSpan.SourceIndex + resultSpan.Length
                            drawCounts0(0).Add(SerRowNum)
                        Next
                    Else
                        For SerRowNum = 1 + resultSpan.SourceIndex To resultSpan.SourceIndex + resultSpan.Length
                            ref(0)(SerRowNum) = 0
                        Next
                    End If
                Case DiffResultSpanStatus.AddDestination
                    ' Trailing added rows are collected for the same scoring; earlier added rows
                    ' get no partner.
                    If i = mergeResult.Count - 1 Then
                        For SerColumnNum = 1 + resultSpan.DestIndex To resultSpan.DestIndex + resultSpan.Length
                            drawCounts0(1).Add(SerColumnNum)
                        Next
                    Else
                        For SerColumnNum = 1 + resultSpan.DestIndex To resultSpan.DestIndex + resultSpan.Length
                            ref(1)(SerColumnNum) = 0
                        Next
                    End If

            End Select
        Next

        ' Sized to the product of the two candidate counts plus one, so each scored pair fits;
        ' unused slots keep agreeRatio 0, which decideRef treats as the end.
        ReDim AgreeData(drawCounts0(0).Count * drawCounts0(1).Count)
        AgreeDataNum = 0
        If drawCounts0(0).Count = 0 And drawCounts0(1).Count = 0 Then
            refProg.UpdateProgress(12.5)
        End If
        For Each FiRowNum In drawCounts0(0) 'file1
            For Each FiColumnNum In drawCounts0(1) 'file2
                ' Each pair adds an equal share, so the whole nested loop adds 12.5 in total.
                refProg.UpdateProgress(12.5 / (drawCounts0(0).Count * drawCounts0(1).Count))
                ' Scores the two rows by how many cell values they share.
                agreeRatio = getAgreeRatio(file, New Integer() {FiRowNum, FiColumnNum}, nameValueCount)

                ' Only pairs strictly above the configured threshold become candidates.
                If agreeRatio > objOption.Pdf_TxtAgreeRatio Then
                    AgreeData(AgreeDataNum).agreeRatio = agreeRatio
                    AgreeData(AgreeDataNum).file1Index = FiRowNum
                    AgreeData(AgreeDataNum).file2Index = FiColumnNum
                    AgreeData(AgreeDataNum).diffIndex = Math.Abs(FiRowNum - FiColumnNum)
                    AgreeDataNum += 1
                End If

            Next
        Next

        ' decideRef also resets AgreeData and AgreeDataNum through ByRef.
        decideRef(AgreeData, ref, AgreeDataNum)
        ' Any row still undecided after matching is marked as having no partner.
        For RowNum = 0 To 1
            For ColumnNum = 1 To UBound(ref(RowNum))
                If ref(RowNum)(ColumnNum) = -1 Then
                    ref(RowNum)(ColumnNum) = 0
                End If
            Next
        Next
        clsUtl.DebugPrint(debugLevel, "一致率計算", sw, clsUtl.enumStartStop.endMode)

        Return NoChangeFlag
    End Function

    ''' <summary>
    ''' Sizes ref(i) to the grid's row count (index 0 unused) and fills it with -1. When the ignore
    ''' option for this direction is on, it instead pairs row j with row j, using 0 where the other
    ''' grid is shorter, and returns True.
    ''' </summary>
    Private Function initRefMemory(ByRef file()(,) As Object, ByRef ref()() As Integer, direction As enumDirection) As Boolean
        Dim rtn As Boolean
        rtn = False

        ' Row pass checks the row option and column pass the column option; the other pass still
        ' matches normally.
        If (objOption.Pdf_IgnoreAddMoveRow And direction = enumDirection.y) Or (objOption.Pdf_IgnoreAddMoveColumn And direction = enumDirection.x) Then
            ' 行・列の追加・移動を無視する場合は、同数の行・列として参照先を埋める
            rtn = True
        End If

        For i As Integer = 0 To 1
            Dim j As Integer
            Dim opposite As Integer
            If i = 0 Then
                opposite = 1
            Else
                opposite = 0
            End If
            ' Preserve keeps element 0 from an earlier pass; elements 1 onward are all overwritten
            ' below.
            ReDim Preserve ref(i)(UBound(file(i), 1))
            For j = 1 To UBound(ref(i))
                If rtn Then
                    ' E.g. 5 rows against 3 give ref(0) = 1,2,3,0,0 and ref(1) = 1,2,3.
                    If UBound(file(opposite), 1) >= j Then
                        ref(i)(j) = j
                    Else
                        ref(i)(j) = 0
                    End If
                Else
                    ref(i)(j) = -1
                End If
            Next
        Next

        Return rtn
    End Function

    ''' <summary>
    ''' Aligns rows by key: each first-file row's values in the title columns form a key, rows with
    ''' the same key in both grids are looked up, and a unique match on both sides is paired
    ''' directly. Repeated keys are resolved by similarity scoring, and a key absent from the second
    ''' file leaves its rows unpaired.
    ''' </summary>
    Private Sub seekDiffRef(ByRef file()(,) As Object, _
                            ByRef title() As String, _
                            ByRef ref()() As Integer,
                            direction As enumDirection)
        'findTitle = 比較対象タイトル情報
        Dim findTitle As String
        Dim i As Integer
        Dim j As Integer

        Dim nameValueCount() As typeCountDict

        Dim drawNums() As Array
        Dim mn As Integer
        Dim NameValue As Collections.Specialized.NameValueCollection
        Dim AgreeData() As structTitleAgree
        Dim agreeRatio As Integer
        Dim SerRowNum As Integer
        Dim SerColumnNum As Integer
        Dim ColumnNum As Integer
        Dim RowNum As Integer
        Dim SerRowNum0 As String
        Dim ChangeRowNum As Integer
        Dim ChangeColumnNum As Integer
        Dim ChangeNum As Integer
        Dim Num(1) As Integer
        ReDim nameValueCount(1)

        For i = 0 To 1
            ReDim nameValueCount(i).x(UBound(file(i), 2))
            ReDim nameValueCount(i).y(UBound(file(i), 1))
        Next
        ' Its return value is not needed: in ignore-add/move mode every entry is already decided,
        ' so the -1 test below skips all matching.
        initRefMemory(file, ref, direction)

        For j = 1 To UBound(file(0), 1)
            refProg.UpdateProgress(12.5 / UBound(file(0), 1))
            findTitle = ""
            For Each no As String In title(0).Split(","c)
                If String.IsNullOrEmpty(findTitle) Then
                    ' Built exactly as getSameItemArray builds its keys, so the lookup finds this
                    ' row. An empty first cell drops the comma; e.g. cells "" and "X" give "X",
                    ' while "A01" and "X" give "A01,X".
                    findTitle = file(0)(j, CInt(no))
                Else
                    findTitle = findTitle & "," & file(0)(j, CInt(no))
                End If
            Next
            ' An all-blank key is replaced by the placeholder so blank rows still group under one
            ' key.
            If String.IsNullOrEmpty(findTitle) Then
                findTitle = BlankCellString
            End If

            ' Rows already decided by an earlier key group are skipped, so each key group is
            ' handled once.
            If ref(0)(j) = -1 Then
                'ID検索
                ReDim drawNums(1)
                ReDim Num(1)
                For mn = 0 To 1
                    ' Cached lookup from key to every row number having it, built once per file
                    ' for its title columns.
                    NameValue = getSameItemArray(file, mn, enumDirection.x, title(mn), nameValueCount)
                    ' GetValues returns Nothing for a missing key, so the count must be derived by
                    ' hand.
                    drawNums(mn) = NameValue.GetValues(findTitle) '配列が空でないかを一度精査せざるを得ない
                    If drawNums(mn) Is Nothing Then
                        Num(mn) = 0
                    Else
                        Num(mn) = UBound(drawNums(mn)) + 1
                    End If
                Next

                If Num(0) <> 0 Then
                    ' The key occurs only in the first file, so all its rows get no partner.
                    If Num(1) = 0 Then
                        For Each SerRowNum0 In drawNums(0)
                            If ref(0)(Integer.Parse(SerRowNum0)) = -1 Then
                                ref(0)(Integer.Parse(SerRowNum0)) = 0
                            End If
                        Next
                    Else
                        ' At least one side repeats the key, so pairs are chosen by similarity
                        ' rather than by key alone.
                        If Num(0) > 1 Or Num(1) > 1 Then
                            ReDim AgreeData(0)
                            ChangeNum = 0
                            If objOption.Pdf_DiffType = diffResult.existDiff Then
                                ReDim Preserve AgreeData(UBound(drawNums(0)) * UBound(drawNums(1)))
                            End If
                            For Each SerRowNum In drawNums(0)
                                If ref(0)(SerRowNum) = -1 Then
                                    ' notDiff resizes and decides per first-file row. decideRef
                                    ' resets ChangeNum to 0 through ByRef, so each row starts
                                    ' fresh and earlier rows take their best partner first.
                                    If objOption.Pdf_DiffType = diffResult.notDiff Then
                                        '従来処理 データの並び順が維持される（順序非考慮）
                                        ReDim Preserve AgreeData(UBound(drawNums(1)))
                                    End If
                                    For Each SerColumnNum In drawNums(1)
                                        ' Second-file rows already paired are not offered again.
                                        If ref(1)(SerColumnNum) = -1 Then
                                            agreeRatio = getAgreeRatio(file, {SerRowNum, SerColumnNum}, nameValueCount)

                                            If agreeRatio > objOption.Pdf_TxtAgreeRatio Then
                                                If ChangeNum > UBound(AgreeData) Then
                                                    ReDim Preserve AgreeData(ChangeNum + 5)
                                                End If
                                                AgreeData(ChangeNum).agreeRatio = agreeRatio
                                                AgreeData(ChangeNum).file1Index = SerRowNum
                                                AgreeData(ChangeNum).file2Index = SerColumnNum
                                                AgreeData(ChangeNum).diffIndex = Math.Abs(SerRowNum - SerColumnNum)
                                                ChangeNum = ChangeNum + 1
                                            End If
                                        End If
                                    Next
                                    If objOption.Pdf_DiffType = diffResult.notDiff Then
                                        decideRef(AgreeData, ref, ChangeNum)
                                    End If
                                End If
                            Next
                            If objOption.Pdf_DiffType = diffResult.existDiff Then
                                decideRef(AgreeData, ref, ChangeNum)
                            End If


                            ' Rows of this key group that found no partner become 0, so later rows
                            ' with the same key are not processed again.
                            For ChangeRowNum = 0 To 1
                                For Each ChangeColumnNum In drawNums(ChangeRowNum)
                                    If ref(ChangeRowNum)(ChangeColumnNum) = -1 Then
                                        ref(ChangeRowNum)(ChangeColumnNum) = 0
                                    End If
                                Next
                            Next
                        ElseIf Num(0) = Num(1) Then
                            ' Exactly one row on each side has the key: pair them directly.
                            ref(0)(j) = drawNums(1)(0)
                            ref(1)(drawNums(1)(0)) = j
                        End If
                    End If
                End If

            End If
        Next

        ' Marks every row left undecided as having no partner.
        For RowNum = 0 To 1
            For ColumnNum = 1 To UBound(ref(RowNum))
                If ref(RowNum)(ColumnNum) = -1 Then
                    ref(RowNum)(ColumnNum) = 0
                End If
            Next
        Next

    End Sub

    '--------------------------------------------------------------------------------
    ' seekDiffRefを行った後　位置関係が狂っているため再調整する。
    '--------------------------------------------------------------------------------
    Private Sub makeTitleRef(ByRef file() As Object, ByRef ref()() As Integer, ByRef diffRef()() As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer

        ' Both arrays get one slot per first-file row; every slot from 0 is overwritten below, so
        ' earlier contents do not matter.
        ReDim Preserve diffRef(0)(UBound(file(0), 1))
        ReDim Preserve diffRef(1)(UBound(file(0), 1))

        For i = 0 To UBound(file(0), 1)
            diffRef(0)(i) = i
            diffRef(1)(i) = ref(0)(i)
        Next

        For j = 1 To UBound(file(1), 1)
            refProg.UpdateProgress(12.5 / UBound(file(1), 1))

            ' Only second-file rows with no partner need an extra display slot.
            If ref(1)(j) = 0 Then
                ReDim Preserve diffRef(0)(UBound(diffRef(0)) + 1)
                ReDim Preserve diffRef(1)(UBound(diffRef(1)) + 1)

                ' The last second-file row is appended at the end.
                If j = UBound(file(1), 1) Then
                    'new行数が合わない場合
                    diffRef(0)(UBound(diffRef(0))) = 0
                    diffRef(1)(UBound(diffRef(1))) = j
                Else
                    ' Row 1 goes to the front: every entry from position 1 shifts up one, copying
                    ' from the top down so nothing is overwritten before it is moved.
                    If j = 1 Then
                        k = UBound(diffRef(0))
                        Do
                            diffRef(0)(k) = diffRef(0)(k - 1)
                            diffRef(1)(k) = diffRef(1)(k - 1)
                            k = k - 1
                        Loop While k <> 1

                        diffRef(0)(1) = 0
                        diffRef(1)(1) = j
                    Else
                        l = 0
                        ' Finds the slot holding second-file row j-1 so row j is placed right
                        ' after it.
                        For k = 1 To UBound(diffRef(1))
                            If j - 1 = diffRef(1)(k) Then
                                l = k + 1
                                Exit For
                            End If
                        Next

                        ' Shifts the tail up one from the end to open slot l.
                        For k = UBound(diffRef(0)) To l + 1 Step -1
                            diffRef(0)(k) = diffRef(0)(k - 1)
                            diffRef(1)(k) = diffRef(1)(k - 1)
                        Next
                        diffRef(0)(l) = 0
                        diffRef(1)(l) = j
                    End If
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Returns a String grid whose row i is old column i with old rows in reverse order; row and
    ''' column 0 stay Nothing.
    ''' </summary>
    Private Function reverseArray2(targetArray As Object) As Object
        Dim rowCounts As Integer
        Dim ColumnCounts As Integer
        Dim i As Integer
        Dim dimArray(,) As String
        Dim displayVal As Integer

        ColumnCounts = UBound(targetArray, 2)
        rowCounts = UBound(targetArray, 1)
        ReDim dimArray(ColumnCounts, rowCounts)

        For i = ColumnCounts To 1 Step -1
            refProg.IsAbort()
            For displayVal = 1 To rowCounts
                ' E.g. with 3 rows, old row 1 lands in column 3 and old row 3 in column 1.
                dimArray(i, Math.Abs(rowCounts + 1 - displayVal)) = targetArray(displayVal, i)
            Next
        Next
        reverseArray2 = dimArray
    End Function

    ''' <summary>
    ''' Fills targetStringOpt for both files: a plain copy when no text option is on, otherwise a
    ''' copy with every cell from index 1 normalised by setOptionSub.
    ''' </summary>
    Private Sub setOption(ByRef diff As typeDiffResult)
        Dim i As Integer

        'オプション設定なし
        If Not objOption.Pdf_ChkIgnoreUserString And _
        Not objOption.Pdf_IgnoreSpaceHome And _
        Not objOption.Pdf_IgnoreSpaceEnd And _
        Not objOption.Pdf_IgnoreTypeOfLf And _
        Not objOption.Pdf_IgnoreLfTop And _
        Not objOption.Pdf_IgnoreLfTail And _
        Not objOption.Pdf_IgnoreUpperLower And _
        Not objOption.Pdf_IgnoreHanZen Then
            For i = 0 To 1
                ' Array.Clone is shallow, but the copy's cells can be reassigned without touching
                ' targetString.
                diff.diffResult(i).targetStringOpt = CType(diff.diffResult(i).targetString.Clone(), System.Array)
            Next
            Return
        End If

        For i = 0 To 1
            Dim j As Integer
            Dim k As Integer
            diff.diffResult(i).targetStringOpt = CType(diff.diffResult(i).targetString.Clone(), System.Array)

            For j = 1 To UBound(diff.diffResult(i).targetStringOpt, 2)
                refProg.IsAbort()
                For k = 1 To UBound(diff.diffResult(i).targetStringOpt, 1)
                    ' Each cell is read as a String, normalised in place through ByRef and written
                    ' back.
                    Dim retStr As String = diff.diffResult(i).targetStringOpt(k, j)
                    setOptionSub(retStr)
                    diff.diffResult(i).targetStringOpt(k, j) = retStr
                Next
            Next
        Next

    End Sub
    ''' <summary>
    ''' Applies the enabled normalisations in a fixed order that matters. E.g. with both line-ending
    ''' options, "abc" + CR + LF becomes "abc" + LF and then "abc"; with only the tail option, just
    ''' the LF is removed, leaving the CR.
    ''' </summary>
    Private Sub setOptionSub(ByRef targetString As String)
        Dim objRegExp As Regex

        ' Empty and Nothing cells are left unchanged.
        If String.IsNullOrEmpty(targetString) Then
            Exit Sub
        End If

        'ユーザーフィルタ文字列
        If objOption.Pdf_ChkIgnoreUserString Then
            ' The user pattern is compiled for each cell; an invalid pattern throws
            ' ArgumentException.
            objRegExp = New Regex(objOption.Pdf_TxtIgnoreUserString)
            targetString = objRegExp.Replace(targetString, "")
        End If

        '先頭 末尾空白
        If objOption.Pdf_IgnoreSpaceHome And objOption.Pdf_IgnoreSpaceEnd Then
            ' Trim removes all whitespace, including line breaks, so it also removes leading or
            ' trailing newlines before the newline options run.
            targetString = targetString.Trim()
        Else
            If objOption.Pdf_IgnoreSpaceHome Then
                targetString = targetString.TrimStart()
            End If
            If objOption.Pdf_IgnoreSpaceEnd Then
                targetString = targetString.TrimEnd()
            End If
        End If

        '改行コード
        If objOption.Pdf_IgnoreTypeOfLf Then
            targetString = System.Text.RegularExpressions.Regex.Replace(targetString, "\r\n?", vbLf)
        End If

        '上部改行
        If objOption.Pdf_IgnoreLfTop Then
            ' Without RegexOptions.Multiline, ^ and $ anchor to the whole string, so only newlines
            ' at the very start or end are removed.
            targetString = System.Text.RegularExpressions.Regex.Replace(targetString, "^\n+", "")
        End If

        '下部改行
        If objOption.Pdf_IgnoreLfTail Then
            targetString = System.Text.RegularExpressions.Regex.Replace(targetString, "\n+$", "")
        End If

        '大文字小文字
        If objOption.Pdf_IgnoreUpperLower Then
            targetString = targetString.ToUpper
        End If

        '全角半角
        If objOption.Pdf_IgnoreHanZen Then
            ' Converts full-width characters to half-width so the two forms compare equal.
            targetString = StrConv(targetString, VbStrConv.Narrow)
        End If

    End Sub
    ''' <summary>
    ''' Sorts candidates by ratio (highest first), then by first-file index within equal ratios,
    ''' then by distance within equal first-file indices, and pairs them greedily. A pair is taken
    ''' only if both indices are still -1, so each row keeps its best remaining match.
    ''' </summary>
    Private Sub decideRef(ByRef agreeData() As structTitleAgree, _
                          ByRef ref() As Array, ByRef agreeDataNum As Integer)

        ' Sorts the whole array, including unused slots with ratio 0, which end up last.
        SortAgreeRatio(agreeData, 0, agreeData.Length - 1)

        Dim File1Member As Integer

        Dim OBindex() As Integer
        ReDim OBindex(0)
        OBindex(0) = 0

        Dim DifferentCount As Integer
        DifferentCount = 0

        '同一一致率グループにfile1で調整をかける。
        For File1Member = 0 To agreeData.Length - 2
            If agreeData(File1Member).agreeRatio <> agreeData(File1Member + 1).agreeRatio Then
                SortFile1(agreeData, OBindex(DifferentCount), File1Member) 'From To
                ' OBindex grows ten slots at a time.
                If DifferentCount >= UBound(OBindex) Then
                    ReDim Preserve OBindex(DifferentCount + 10)
                End If
                DifferentCount = DifferentCount + 1
                OBindex(DifferentCount) = File1Member + 1
            End If
        Next


        Dim grouping As Integer
        Dim grouping2 As Integer
        Dim FirstCount As Boolean
        Dim Group As Integer
        grouping = 0
        grouping2 = 0
        FirstCount = False
        '同一file1グループにdiffIndexで調整をかける。
        For Group = 0 To DifferentCount - 1
            grouping = OBindex(Group)
            FirstCount = False
            For grouping2 = OBindex(Group) To OBindex(Group + 1) - 1
                If agreeData(grouping2).file1Index <> agreeData(grouping2 + 1).file1Index Then

                    FirstCount = True
                    SortDiffIndex(agreeData, grouping, grouping2) 'From To
                    grouping = grouping2 + 1
                End If
            Next
            If Not FirstCount Then
                SortDiffIndex(agreeData, grouping, grouping2 - 1) 'From To
            End If
        Next

        'refの調整
        For i As Integer = 0 To UBound(agreeData)
            ' Stops at the first ratio 0, which marks the unused slots.
            If agreeData(i).agreeRatio = 0 Then
                Exit For
            End If
            ' Earlier entries win; later candidates using an already paired row are skipped.
            If ref(0)(agreeData(i).file1Index) = -1 Then
                If ref(1)(agreeData(i).file2Index) = -1 Then
                    ref(0)(agreeData(i).file1Index) = agreeData(i).file2Index
                    ref(1)(agreeData(i).file2Index) = agreeData(i).file1Index

                End If
            End If

        Next
        ' Resets the caller's array and counter through ByRef so the next batch starts empty.
        agreeData = Nothing
        ReDim agreeData(0)
        agreeDataNum = 0
    End Sub
    ''' <summary>
    ''' Compares row num(0) of the first grid with row num(1) of the second as multisets of cell
    ''' values: matched occurrences divided by the larger cell count, scaled to 10000. E.g.
    ''' {a,b,b,blank} against {a,b,c,d} matches a once and b once, giving 2/4 = 5000.
    ''' </summary>
    Private Function getAgreeRatio(ByRef file() As Array, num() As Integer, ByRef countDict() As typeCountDict) As Integer
        Dim progress As FrmProgress = My.Forms.FrmProgress
        Dim sameItems() As Collections.Specialized.NameValueCollection
        Dim percentCalc As Double
        Dim members() As Integer
        Dim objList As ArrayList
        Dim key1 As String
        Dim key2 As String
        Dim MaxArray() As Double
        Dim arrLen As Integer

        ReDim sameItems(1)
        ReDim MaxArray(1)
        percentCalc = 0
        ReDim members(1)

        ' In direction y, each collection maps a cell value in the row to the column numbers
        ' holding it.
        For i As Integer = 0 To 1
            sameItems(i) = getSameItemArray(file, i, enumDirection.y, num(i), countDict)
        Next

        '同じ内容が複数あった場合の処理
        objList = New ArrayList()
        For Each key1 In sameItems(1).AllKeys
            '実行中のプログラムに制御を戻します
            progress.IsAbort()
            ' Both branches count the same way, so blank cells weigh as much as any other value.
            If key1 <> BlankCellString Then
                members(1) = members(1) + UBound(sameItems(1).GetValues(key1)) + 1
            Else
                members(1) = members(1) + UBound(sameItems(1).GetValues(key1)) + 1
            End If
            objList.Add(key1)
        Next

        For Each key2 In sameItems(0).AllKeys
            '実行中のプログラムに制御を戻します
            progress.IsAbort()
            If key2 <> BlankCellString Then
                members(0) = members(0) + UBound(sameItems(0).GetValues(key2)) + 1
            Else
                members(0) = members(0) + UBound(sameItems(0).GetValues(key2)) + 1
            End If

            ' For a value present in both rows, the smaller occurrence count is added to the
            ' matches.
            If objList.Contains(key2) Then


                MaxArray(0) = UBound(sameItems(0).GetValues(key2)) + 1
                MaxArray(1) = UBound(sameItems(1).GetValues(key2)) + 1

                If MaxArray(0) = MaxArray(1) Then
                    percentCalc = percentCalc + MaxArray(1)
                ElseIf MaxArray(0) < MaxArray(1) Then
                    percentCalc = percentCalc + MaxArray(0)
                ElseIf MaxArray(0) > MaxArray(1) Then
                    percentCalc = percentCalc + MaxArray(1)
                End If

                objList.Remove(key2)
            End If
        Next
        If members(0) > members(1) Then
            arrLen = members(0)
        Else
            arrLen = members(1)
        End If
        ' With no cells on either side, the rows count as fully equal.
        If arrLen = 0 Then
            Return 10000
        End If
        ' CInt rounds; e.g. 2 matches out of 3 give 6666.67, stored as 6667.
        Return CInt(percentCalc / arrLen * 10000)
    End Function
    ''' <summary>
    ''' Builds once and caches, per file and direction, a collection mapping cell text to the
    ''' indices having it. Direction x keys each row by the given column(s); direction y keys each
    ''' column by the given row(s). Later calls with the same number return the cached collection.
    ''' </summary>
    Private Function getSameItemArray(ByRef file() As Array, _
                            fileNum As Integer, xyType As enumDirection, nums As String, _
                            ByRef countDict() As typeCountDict) As Collections.Specialized.NameValueCollection
        Dim i As Integer
        Dim targetColumn As String
        Dim nameValue As String
        Dim nameValueTitle As String
        Dim sameItems As Collections.Specialized.NameValueCollection


        ' Created with its default comparer, which ignores letter case, so keys that differ only
        ' in case share an entry.
        sameItems = New Collections.Specialized.NameValueCollection()

        ' A comma-separated list is cached in slot 0 whatever its numbers are, so each file must
        ' always use the same list in a given direction.
        If nums.Contains(",") = True Then
            If xyType = enumDirection.x Then
                If countDict(fileNum).x(0) Is Nothing Then
                    countDict(fileNum).x(0) = New Collections.Specialized.NameValueCollection()
                    For i = 1 To UBound(file(fileNum), 1)
                        refProg.IsAbort()
                        nameValue = ""
                        For Each no As String In nums.Split(","c)
                            targetColumn = no

                            If String.IsNullOrEmpty(nameValue) Then
                                ' Blank first values drop the comma, matching how seekDiffRef
                                ' builds its lookup key.
                                nameValue = file(fileNum)(i, targetColumn)
                            Else
                                nameValue = nameValue & "," & file(fileNum)(i, targetColumn)
                            End If
                        Next
                        If String.IsNullOrEmpty(nameValue) Then
                            nameValue = BlankCellString
                        End If
                        ' Add appends to an existing key, so GetValues returns every row number
                        ' with that key, in ascending order.
                        countDict(fileNum).x(0).Add(nameValue, CStr(i))
                    Next
                End If
                sameItems = countDict(fileNum).x(0)
            Else

                If countDict(fileNum).y(0) Is Nothing Then
                    countDict(fileNum).y(0) = New Collections.Specialized.NameValueCollection()
                    For i = 1 To UBound(file(fileNum), 2)
                        '実行中のプログラムに制御を戻します
                        refProg.IsAbort()

                        nameValueTitle = ""
                        For Each no As String In nums.Split(","c)
                            targetColumn = no
                            If String.IsNullOrEmpty(nameValueTitle) Then
                                nameValueTitle = file(fileNum)(targetColumn, i)
                            Else
                                nameValueTitle = nameValueTitle & "," & file(fileNum)(targetColumn, i)
                            End If
                        Next

                        If String.IsNullOrEmpty(nameValueTitle) Then
                            nameValueTitle = BlankCellString
                        End If
                        countDict(fileNum).y(0).Add(nameValueTitle, CStr(i))
                    Next
                End If
                sameItems = countDict(fileNum).y(0)
            End If
        Else


            If xyType = enumDirection.x Then
                ' A single number is cached in its own slot, so each row or column keeps a
                ' separate collection.
                If countDict(fileNum).x(CInt(nums)) Is Nothing Then
                    countDict(fileNum).x(CInt(nums)) = New Collections.Specialized.NameValueCollection()
                    For i = 1 To UBound(file(fileNum), 1)
                        '実行中のプログラムに制御を戻します
                        refProg.IsAbort()
                        nameValue = file(fileNum)(i, nums)
                        If String.IsNullOrEmpty(nameValue) Then
                            nameValue = BlankCellString
                        End If
                        countDict(fileNum).x(CInt(nums)).Add(nameValue, CStr(i))

                    Next
                End If
                sameItems = countDict(fileNum).x(CInt(nums))
            Else
                If countDict(fileNum).y(CInt(nums)) Is Nothing Then
                    countDict(fileNum).y(CInt(nums)) = New Collections.Specialized.NameValueCollection()
                    For i = 1 To UBound(file(fileNum), 2)
                        '実行中のプログラムに制御を戻します
                        refProg.IsAbort()
                        nameValueTitle = file(fileNum)(nums, i)
                        If String.IsNullOrEmpty(nameValueTitle) Then
                            nameValueTitle = BlankCellString
                        End If
                        countDict(fileNum).y(CInt(nums)).Add(nameValueTitle, CStr(i))
                    Next
                End If
                sameItems = countDict(fileNum).y(CInt(nums))
            End If
        End If
        Return sameItems
    End Function

    ''' <summary>
    ''' Quicksort on diffIndex in ascending order over positions l to r inclusive, using the middle
    ''' element as pivot.
    ''' </summary>
    Private Sub SortDiffIndex(ByRef d() As structTitleAgree, ByVal l As Object, ByVal r As Object)
        Dim i&, j&
        Dim x As structTitleAgree
        Dim y As structTitleAgree
        ' The pivot is copied, so the swaps below do not change the comparison value.
        x = d((l + r) \ 2) ' 中間位置にある値をキーとする 
        i = l
        j = r
        Do
            refProg.IsAbort()
            Do While d(i).diffIndex < x.diffIndex : i = i + 1 : Loop 'キーより大きい値を探す 
            Do While x.diffIndex < d(j).diffIndex : j = j - 1 : Loop 'キーより小さい値を探す 
            ' Stops when the scans cross; left holds values no larger and right values no smaller
            ' than the pivot.
            If i >= j Then Exit Do       '交換する値が無い時は終了 
            y = d(i) : d(i) = d(j) : d(j) = y ' 交換する 
            i += 1 : j -= 1
        Loop

        '分割した左右を再帰的にソート 
        If l < i - 1 Then SortDiffIndex(d, l, i - 1)
        If r > j + 1 Then SortDiffIndex(d, j + 1, r)
    End Sub

    ''' <summary>
    ''' The same quicksort as SortDiffIndex, ordering by file1Index in ascending order.
    ''' </summary>
    Private Sub SortFile1(ByRef d() As structTitleAgree, ByVal l As Object, ByVal r As Object)
        Dim i&, j&
        Dim x As structTitleAgree
        Dim y As structTitleAgree
        x = d((l + r) \ 2) ' 中間位置にある値をキーとする 
        i = l
        j = r
        Do
            refProg.IsAbort()
            Do While d(i).file1Index < x.file1Index : i = i + 1 : Loop 'キーより大きい値を探す 
            Do While x.file1Index < d(j).file1Index : j = j - 1 : Loop 'キーより小さい値を探す 
            If i >= j Then Exit Do       '交換する値が無い時は終了 
            y = d(i) : d(i) = d(j) : d(j) = y ' 交換する 
            i += 1 : j -= 1

        Loop

        '分割した左右を再帰的にソート 
        If l < i - 1 Then SortFile1(d, l, i - 1)
        If r > j + 1 Then SortFile1(d, j + 1, r)

    End Sub
    ''' <summary>
    ''' The same quicksort with comparisons reversed, ordering by agreeRatio from highest to lowest.
    ''' </summary>
    Private Sub SortAgreeRatio(ByRef d() As structTitleAgree, ByVal l As Object, ByVal r As Object)
        Dim i&, j&
        Dim x As structTitleAgree
        Dim y As structTitleAgree
        x = d((l + r) \ 2) ' 中間位置にある値をキーとする 
        i = l
        j = r
        Do
            refProg.IsAbort()
            ' Moves right past entries with a higher ratio than the pivot.
            Do While d(i).agreeRatio > x.agreeRatio : i = i + 1 : Loop 'キーより大きい値を探す 
            Do While x.agreeRatio > d(j).agreeRatio : j = j - 1 : Loop 'キーより小さい値を探す 
            If i >= j Then Exit Do       '交換する値が無い時は終了 
            y = d(i) : d(i) = d(j) : d(j) = y ' 交換する 
            i += 1 : j -= 1

        Loop

        '分割した左右を再帰的にソート 
        If l < i - 1 Then SortAgreeRatio(d, l, i - 1)
        If r > j + 1 Then SortAgreeRatio(d, j + 1, r)

    End Sub
End Class
End Namespace
