' 行・列の対応付け（clsDiff.ExecuteDiff、LibDiffEngine による行の差分）
Public Class DiffTests

    ''' <summary>Excel の Range.Value と同じく添字 1 から（0 は空き）の表</summary>
    Private Shared Function table(ParamArray rows As String()()) As Object(,)
        ' Upper bounds equal the counts, so four rows of two give t(0 To 4, 0 To 2); every later
        ' row must be at least as wide as the first.
        Dim t(rows.Length, rows(0).Length) As Object
        For r As Integer = 1 To rows.Length
            For c As Integer = 1 To rows(0).Length
                t(r, c) = rows(r - 1)(c - 1)
            Next
        Next
        Return t
    End Function

    <Fact>
    Public Sub RowsChangedRemovedAndAdded_AreAligned()
        ' GetResultFormat は Excel のバージョンを見る（Excel の代役）
        FrmMainParent.objExcel = New clsExcel()
        ' 起動時と同じく標準オプションを選ぶ（テストホストの HOME は空なので標準オプションだけ）
        Dim list As clsOptionList = clsOptionList.GetInstance()
        list.CurrentItemName = list.Dic.Keys.First()
        Dim diff As New clsDiff.typeDiffResult
        ReDim diff.diffResult(1)
        ' 2 行目は変更（a→A）、3 行目（2,b）は削除、4 行目（4,d）は追加
        diff.diffResult(0).targetString = table({"id", "name"}, {"1", "a"}, {"2", "b"}, {"3", "c"})
        diff.diffResult(1).targetString = table({"id", "name"}, {"1", "A"}, {"3", "c"}, {"4", "d"})
        For i As Integer = 0 To 1
            diff.diffResult(i).diffInfo.titleLong.row = "0"
            diff.diffResult(i).diffInfo.titleLong.column = "0"
        Next

        Call New clsDiff().ExecuteDiff(diff)

        ' 結果の行 k には、ファイル1 の行 y(0)(k) とファイル2 の行 y(1)(k) が並ぶ（0 は相手なし）
        Assert.Equal({0, 1, 2, 3, 4, 0}, diff.diffResult(0).diffRef.y)
        Assert.Equal({0, 1, 2, 0, 3, 4}, diff.diffResult(1).diffRef.y)
        ' Both columns pair one to one in each file, with none added or removed.
        Assert.Equal({0, 1, 2}, diff.diffResult(0).diffRef.x)
        Assert.Equal({0, 1, 2}, diff.diffResult(1).diffRef.x)
        ' The changed, removed and added rows make the flag false.
        Assert.False(diff.NoChangeFlag)
    End Sub

End Class
