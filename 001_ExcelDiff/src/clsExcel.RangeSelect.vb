' Reads CSV files into a fresh workbook, activates a named sheet or range (retrying sheet
' protection with configured passwords), lets the user pick a range through Excel's InputBox, and
' works out the start and end addresses of a print area or used range. rangeSelectSub calls
' areaActive first, so the user's selection is made on the sheet or range just activated. Excel is
' made visible only while user input is needed and hidden again afterwards. Failures are raised as
' the project's own exception types, and a cancelled selection is reported as
' rangeCancelException.
Imports ADODB
Imports System.Text
Imports ExcelDiff.clsConst
Imports System.Runtime.InteropServices

Namespace ExcelDiff
Partial Public Class clsExcel


    ''' <summary>
    ''' csvファイルを開く
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function openCsv(ByVal fileName As String) As Object

        Dim newBook As Object
        Dim cnt As Integer
        Dim i As Integer

        newBook = excelApl.Workbooks.add
        'ブック追加時にsheet追加するようなので先頭以外のsheetを全て削除
        Do While True
            ' Always deletes sheet 2: each pass removes one sheet, and Continue Do re-reads the
            ' count, so the loop exits only once the For has nothing to do and a single sheet
            ' remains.
            cnt = newBook.Worksheets.Count
            For i = 2 To cnt
                newBook.Worksheets(i).Delete()
                Continue Do
            Next
            Exit Do
        Loop

        ' .NET向け対応（CSV読み込み、ダブルクオーテーション"問題対応）
        ' CSVファイルの読み込み
        Dim tfp As Microsoft.VisualBasic.FileIO.TextFieldParser
        Dim str_csv() As String
        Dim linestr() As String
        Dim lines As System.Collections.Specialized.StringCollection

        ' The file is decoded as Shift_JIS, and TextFieldParser handles quoted fields and embedded
        ' commas, so ReadFields returns the values already unquoted.
        tfp = New Microsoft.VisualBasic.FileIO.TextFieldParser( _
            fileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
        tfp.TextFieldType = FileIO.FieldType.Delimited
        tfp.SetDelimiters(",")
        ' 前後の空白はトリムしない
        tfp.TrimWhiteSpace = False

        Dim csvRows As System.Collections.Specialized.StringCollection
        csvRows = New System.Collections.Specialized.StringCollection()

        Try
            ' valueの中にダブルクオーテーションがある場合の対応
            Do Until tfp.EndOfData

                lines = New System.Collections.Specialized.StringCollection()

                Dim arrLine() As String
                Dim i2 As Long
                arrLine = tfp.ReadFields()

                ' Each field is quoted again with its inner quotes doubled, e.g. ab"c becomes
                ' "ab""c". Fields are joined with tabs and rows with vbCr, giving tab-separated
                ' text.
                For i2 = 0 To UBound(arrLine)

                    ' 値がない場合は空文字とする
                    If String.IsNullOrEmpty(arrLine(i2)) Then
                        arrLine(i2) = ""
                    End If

                    ' 値をダブルクオーテーションで囲み、値の中のダブルクオーテーションはエスケープする
                    lines.Add("""" & arrLine(i2).Replace("""", """""") & """")

                Next

                ' タブ区切りで1行にまとめる
                ReDim linestr(lines.Count)
                lines.CopyTo(linestr, 0)
                csvRows.Add(String.Join(vbTab, linestr))
            Loop
        Catch
            ' A line the parser can't read stops the open: the new book is closed as well.
            newBook.Close(False)
            ReleaseObj(newBook)
            Throw
        Finally
            tfp.Close()
        End Try

        ReDim str_csv(csvRows.Count)
        csvRows.CopyTo(str_csv, 0)

        ' All the data goes to the first and only sheet, starting at row 1, column 1; areaActive
        ' relies on this by activating WorkSheets(1) for CSV files.
        cellPaste(newBook.worksheets(1), String.Join(vbCr, str_csv), 1, 1)

        ' The workbook stays open, and closing and releasing it is left to the caller.
        Return newBook
    End Function


    ''' <summary>
    ''' rangeオブジェクトの選択
    ''' </summary>
    ''' <param name="areaTypeName"></param>
    ''' <param name="areaName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function rangeSelectSub(ByVal fileName As String, ByVal areaTypeName As eAreaType, ByVal areaName As String, ByVal myPrompt As String, ByVal multiSelect As Boolean) As Object
        Dim selectAreas As Object = Nothing
        Dim address As String
        Dim e As Exception

        areaActive(fileName, areaTypeName, areaName)
        Me.excelApl.visible = True

        ' Type:=0 makes InputBox return a formula string rather than a Range, which is why the
        ' result is converted and parsed below.
        address = Me.excelApl.InputBox(prompt:=myPrompt, Type:=0)
        Me.excelApl.visible = False

        If address = "False" Then
            '選択範囲指定において実行ボタン押下/キャンセルボタン押下が判定できないため
            '苦肉の策（キャンセル時に「False」が帰ってくる）
            Throw New rangeCancelException

        Else
            ' -4150 and 1 are Excel's xlR1C1 and xlA1 styles, and 4 is xlRelative: "=R1C1:R5C3"
            ' becomes "=A1:C5" before the "=" is stripped.
            address = Me.excelApl.ConvertFormula(Formula:=address, fromReferenceStyle:=-4150, toReferenceStyle:=1, ToAbsolute:=4)
            address = Replace(address, "=", "")

            If address.Contains("!") Then
                '別シートの指定があった場合はエラー（シート名に!があった場合も弾かれる）
                Throw New sheetDiffException(My.Resources.ERR_sheetDiffer)
            End If

            ' Any address Excel cannot resolve on the active sheet is reported as
            ' selectRangeIllegalException.
            Try
                selectAreas = Me.excelApl.ActiveSheet.range(address)
            Catch ex As Exception
                e = ex
                Throw New selectRangeIllegalException(My.Resources.ERR_selectRangeIllegal)
            End Try

            If Not multiSelect Then
                '指定可能（単一）範囲選択においては複数セレクション禁止
                If selectAreas.Areas.count <> 1 Then
                    Throw New pluralRangeException(My.Resources.ERR_plural_range)
                End If
            End If

            ' Only the first area is checked against a whole-sheet selection in a 65536-row or a
            ' 1048576-row grid.
            If selectAreas.Areas(1).address = "$1:$65536" Or _
                selectAreas.Areas(1).address = "$1:$1048576" Then
                '全行選択の場合
                selectAreas = getUsedRange()
            End If
        End If

        Return selectAreas
    End Function

    ''' <summary>
    ''' 選択範囲を作業エリア上に作成
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <param name="areaTypeName"></param>
    ''' <param name="areaName"></param>
    ''' <remarks></remarks>
    Private Sub areaActive(ByVal fileName As String, ByVal areaTypeName As eAreaType, ByVal areaName As String)

        Dim pwd As String
        Dim isSucceed As Boolean
        Dim option1 As clsOption

        isAreaExist(fileName, areaTypeName, areaName)

        ' This line runs outside the Try, so a missing workbook key goes straight to the caller
        ' without the protection handling.
        excelBook.Item(fileName).activate

        Try
            Try
                ' SpecialCells(11) is xlCellTypeLastCell, and the handler below treats error 1004
                ' from these steps as a protected sheet. CSV workbooks built by openCsv keep their
                ' data on sheet 1, so areaName is not used for them.
                If areaTypeName = eAreaType.sheetName Then
                    If clsExt.IsCsv(fileName) Then
                        excelBook.Item(fileName).WorkSheets(1).activate
                    Else
                        excelBook.Item(fileName).WorkSheets(areaName).activate()
                    End If

                    '全選択
                    pwd = excelApl.cells.SpecialCells(11).address
                    Return
                End If

                excelApl.GoTo(Reference:=areaName)

                '全選択
                pwd = excelApl.cells.SpecialCells(11).address
                Return
            Catch ex As Exception

                ' Only error 1004 starts the password retry; any other error is swallowed, and the
                ' Sub returns normally.
                If Err.Number = 1004 Then
                    'セルは保護されています。シートを変更するにはシートの保護を解除してください。警告時
                    '指定パスワードから開けるか？

                    option1 = clsOptionList.GetInstance.CurrentObjOption

                    isSucceed = False
                    ' The configured non-empty passwords are tried in order, and the first Protect
                    ' call that does not throw counts as success. UserInterfaceOnly:=True keeps
                    ' the sheet protected for the user while code can still change it.
                    For i As Integer = 0 To UBound(option1.Gen_TxtSheetPasswork)
                        pwd = option1.Gen_TxtSheetPasswork(i)

                        If pwd <> "" Then

                            Try
                                excelApl.ActiveSheet.Protect(password:=pwd, UserInterfaceOnly:=True)
                                isSucceed = True
                                Exit For
                            Catch ex1 As Exception

                            End Try

                        End If
                    Next

                    ' If no password worked, the sheet is protected without a password and the
                    ' last-cell lookup is retried; a failure of that retry becomes
                    ' rangeCancelException.
                    If Not isSucceed Then
                        'ユーザー作成を考慮して設定
                        excelApl.visible = True
                        excelApl.ActiveSheet.Protect(UserInterfaceOnly:=True)
                        Try
                            '全選択
                            pwd = excelApl.cells.SpecialCells(11).address
                        Catch ex2 As Exception
                            Throw New rangeCancelException(Err.Description)
                        End Try
                        excelApl.visible = True
                    End If
                End If
                Return
            End Try
        Catch ex3 As Exception
            ' Exceptions raised inside the inner handler end up here and are rethrown as
            ' rangeCancelException with Err.Description when Err holds a number.
            If Err.Number <> 0 Then
                Throw New rangeCancelException(Err.Description)
            End If
            Return
        Finally
            ' This block also runs after each Return above, so Excel is hidden again on those
            ' exits.
            If excelApl.visible = True Then
                excelApl.visible = False
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 範囲を識別する開始・終了アドレスを取得する（「行指定なし」）
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <param name="areaTypeName"></param>
    ''' <param name="areaName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getRangeAuto(ByVal fileName As String, ByVal areaTypeName As eAreaType, ByVal areaName As String, ByVal mode As eAutoCell) As rangeStr
        Dim rng As rangeStr
        Dim checkArea As String
        Dim tmpAreas() As String

        checkArea = ""

        ' For CellIsPrint the sheet's PrintArea is preferred, and an empty print area or an error
        ' reading it falls back to the used range.
        If mode = eAutoCell.CellIsPrint Then
            '印刷範囲特定時
            Try
                checkArea = excelBook.Item(fileName).ActiveSheet.PageSetup.PrintArea
            Catch ex As Exception
                checkArea = ""
            End Try
        End If

        If checkArea = "" Then
            If getUsedRange() IsNot Nothing Then
                checkArea = getUsedRange.address
            Else
                Return Nothing
            End If
        End If

        ' The dollar signs are removed and the address is split on ":", e.g. "$A$1:$D$20" gives
        ' {"A1","D20"}; a single cell gives one part, and Nothing is returned.
        tmpAreas = Split(Replace(checkArea, "$", ""), ":")

        If tmpAreas.Length <= 1 Then
            Return Nothing
        End If

        ' Whole columns such as "$A:$C" start at row 1 and end at the last-cell row, e.g. last row
        ' 120 gives "A1:C120".
        If clsString.IsEnglishStr(tmpAreas(0)) And clsString.IsEnglishStr(tmpAreas(1)) Then
            '列指定ならば最大行を取得する
            checkArea = tmpAreas(0) & "1" & ":" & tmpAreas(1)
            checkArea = checkArea & excelApl.cells.SpecialCells(11).ROW
        ElseIf clsString.IsNumberStr(tmpAreas(0)) And clsString.IsNumberStr(tmpAreas(1)) Then
            '行指定ならば最大列を取得する
            checkArea = "A" & tmpAreas(0) & ":"
            ' Whole rows such as "3:10" start in column A and end at row 10 in the last-cell
            ' column, e.g. column 5 gives "A3:$E$10".
            checkArea = checkArea & excelApl.cells(tmpAreas(1), excelApl.cells.SpecialCells(11).Column).address
        End If

        ' Ordinary cell ranges such as "A1:D20" match neither case above and reach this point
        ' unchanged.
        rng.startStr = clsString.GetStartAddress(checkArea)
        rng.endStr = clsString.GetEndAddress(checkArea)
        Return rng
    End Function


End Class
End Namespace
