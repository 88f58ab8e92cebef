' Lets the user pick title rows or columns inside a sheet area, and checks stored title lists
' against that area. GetRange turns the area settings into a worksheet range: the whole area, the
' print area, explicit addresses, cells found by value, or the current selection. TitleSelect
' shows that range, asks for a title selection, checks each picked row or column with CheckTitle,
' and returns them as comma-separated text. CheckCondition takes such text back, rebuilds one cell
' per entry and checks it against the same range.
Namespace ExcelDiff
Partial Public Class clsExcel

#Region "TitleSelect"
    ''' <summary>
    ''' Any exception from the range lookup, the prompt or CheckTitle reaches the caller after both
    ''' ranges are released. On success only resTitle.row is filled for a row title, and only
    ''' resTitle.column for a column title.
    ''' </summary>
    Public Function TitleSelect(ByVal fileName As String, _
                                ByVal areaTypeName As eAreaType, _
                                ByVal areaName As String, _
                                ByVal rangeTypeName As eRangeType, _
                                ByVal rangeName As rangeStr, _
                                ByVal titleTypeName As titleType _
                                ) As typeTitleStr

        Dim range As Object = Nothing

        Dim resTitle As New typeTitleStr
        Dim titleRange As Object = Nothing

        Try

            '范围
            range = GetRange(fileName, areaTypeName, areaName, rangeTypeName, rangeName)

            'Select sheet
            range.select()

            Dim titleStr As String
            ' The prompt uses the row label for a column title and the column label for a row
            ' title.
            If titleTypeName = titleType.titleIsColumn Then
                titleStr = My.Resources.const_Row
            Else
                titleStr = My.Resources.const_Column
            End If

            titleRange = Me.rangeSelectSub(fileName, areaTypeName, areaName, _
                                                              clsMsg.GetErrText(My.Resources.msg_SelectTitle, titleStr), _
                                                              True)
            Dim recordRange As String = titleRange.address

            '检查行列
            If titleTypeName = titleType.titleIsRow Then

                ' Every picked column or row is checked before any text is built, so a failing
                ' check stops before resTitle is filled.
                For Each col In titleRange.columns()
                    CheckTitle(range, col, titleTypeName)
                    ReleaseObj(col)
                Next

            Else
                For Each row In titleRange.rows()
                    CheckTitle(range, row, titleTypeName)
                    ReleaseObj(row)
                Next
            End If

            '获取行列值
            If titleTypeName = titleType.titleIsRow Then
                ' Columns become letters, so picking B1:C1 gives "B,C"; rows become their numbers,
                ' so picking A3:A4 gives "3,4".
                For Each col In titleRange.columns
                    Dim colstr As String = getColumnStr(col)
                    If resTitle.row <> "" Then
                        resTitle.row &= "," & colstr
                    Else
                        resTitle.row = colstr
                    End If
                    ReleaseObj(col)
                Next
            Else
                For Each row In titleRange.rows()
                    If resTitle.column <> "" Then
                        resTitle.column &= "," & row.row
                    Else
                        resTitle.column = row.row
                    End If
                    ReleaseObj(row)
                Next
            End If

        Finally
            ReleaseObj(titleRange)
            ReleaseObj(range)
        End Try

        Return resTitle
    End Function

    ''' <summary>
    ''' Returns the letters between the first and second dollar sign: "$AB$1:$AB$5" becomes
    ''' "$AB$1$AB$5", InStr from position 2 finds the dollar at 4, and Mid(r, 2, 2) gives "AB".
    ''' </summary>
    Private Function getColumnStr(ByVal range As Object) As String
        Dim r As String = range.address()
        r = Replace(r, ":", "")
        Dim i As Integer = InStr(2, r, "$", CompareMethod.Text)
        Return Mid(r, 2, i - 2)
    End Function

#End Region

#Region "GetRange"

    Public Function GetRange(ByVal fileName As String, _
                             ByVal areaTypeName As eAreaType, _
                             ByVal areaName As String, _
                             ByVal rangeTypeName As eRangeType, _
                             ByVal rangeName As rangeStr _
                             ) As Object

        Dim range As Object
        Dim startRange As String
        Dim endRange As String

        'Check Range name
        isRangeExist(fileName, areaTypeName, areaName, rangeTypeName, rangeName)

        ' Each case sets startRange and endRange. The selection case returns at once, so it skips
        ' both the A1:A2 fallback and the widening below.
        Select Case rangeTypeName
            Case eRangeType.all
                Dim rangeA As rangeStr = getRangeAuto(fileName, areaTypeName, areaName, eAutoCell.CellIsAll)
                startRange = rangeA.startStr
                endRange = rangeA.endStr
            Case eRangeType.print
                Dim rangeP As rangeStr = getRangeAuto(fileName, areaTypeName, areaName, eAutoCell.CellIsPrint)
                startRange = rangeP.startStr
                endRange = rangeP.endStr
            Case eRangeType.address
                startRange = rangeName.startStr
                endRange = rangeName.endStr
            Case eRangeType.value
                startRange = findAddressFromValue(fileName, areaTypeName, areaName, startEndType.typeStart, rangeName.startStr)
                endRange = findAddressFromValue(fileName, areaTypeName, areaName, startEndType.typeEnd, rangeName.endStr)
            Case Else
                Dim selection As Object = Me.excelBook.Item(fileName).activeSheet.selection()
                Return selection
        End Select


        ' If either end is missing, a fixed A1:A2 range is used instead of failing.
        If String.IsNullOrEmpty(startRange) Or String.IsNullOrEmpty(endRange) Then
            startRange = "A1"
            endRange = "A2"
        End If


        'GetRange
        range = Me.excelBook.Item(fileName).ActiveSheet.range(startRange & ":" & endRange)


        '合并单元格
        If range.count = 1 Then
            ' A single-cell range is joined with the cell below it, so B3 becomes B3 plus B4 and
            ' this path never returns just one cell.
            range = Me.excelApl.union(range, range.offset(1, 0))
        End If

        GetRange = range

    End Function

#End Region

#Region "CheckCondition"

    ''' <summary>
    ''' Checks lists in the form TitleSelect returns. titleRow holds column letters, rebuilt as
    ''' row-1 cells such as "C1"; titleColumn holds row numbers, rebuilt as column-A cells such as
    ''' "A3".
    ''' </summary>
    Public Sub CheckCondition(ByVal fileName As String, _
                              ByVal areaTypeName As eAreaType, _
                              ByVal areaName As String, _
                              ByVal rangeTypeName As eRangeType, _
                              ByVal rangeName As rangeStr, _
                              ByVal titleRow As String, _
                              ByVal titleColumn As String)
        Dim range As Object = Nothing

        Try

            'Get selection range
            range = GetRange(fileName, areaTypeName, areaName, rangeTypeName, rangeName)

            '检查行1、行2、行3
            If titleRow <> "" Then
                ' Any failure in this loop, including a malformed entry, is rethrown as the
                ' row-title exception; a failure in GetRange is not wrapped.
                Try
                    For Each t In titleRow.Split(",")
                        CheckTitle(range, Me.excelApl.range(t & "1"), titleType.titleIsRow)
                    Next
                Catch ex As Exception
                    Throw New titleRowIllegalException(My.Resources.ERR_titleIllegal, _
                                                       My.Resources.const_Row)
                End Try
            End If

            '检查列A、列B、列G列
            If titleColumn <> "" Then
                ' Same wrapping as above, using the column-title exception.
                Try
                    For Each c In titleColumn.Split(",")
                        CheckTitle(range, Me.excelApl.range("A" & c), titleType.titleIsColumn)
                    Next
                Catch ex As Exception
                    Throw New titleColumnIllegalException(My.Resources.ERR_titleIllegal, _
                  My.Resources.const_Column)
                End Try
            End If

        Finally
            ' Released whether the checks pass or throw.
            ReleaseObj(range)
        End Try

    End Sub

#End Region


End Class
End Namespace
