' 範囲指定の解析（clsExcel.RangeAddressSelect 等）とファイル種別の判定（比較対象の振り分け）で使う補助
Public Class StringTests

    <Fact>
    Public Sub StartAndEndAddress_DropDollarSigns()
        ' The range is split at the colon, and the dollar signs are removed from each half.
        Assert.Equal("A1", clsString.GetStartAddress("$A$1:$C$5"))
        Assert.Equal("C5", clsString.GetEndAddress("$A$1:$C$5"))
    End Sub

    <Fact>
    Public Sub StartAndEndAddress_WithoutColonAreEmpty()
        ' With no colon there is no range, so both return an empty string instead of repeating the
        ' single address.
        Assert.Equal("", clsString.GetStartAddress("B2"))
        Assert.Equal("", clsString.GetEndAddress("B2"))
    End Sub

    <Fact>
    Public Sub ColumnAndRowSpecs_AreToldApart()
        ' "A:C" は列指定、"1:3" は行指定
        Assert.True(clsString.IsEnglishStr("AC"))
        ' One digit is enough to make the text fail the all-letters test.
        Assert.False(clsString.IsEnglishStr("A1"))
        Assert.True(clsString.IsNumberStr("13"))
        ' The minus sign makes "-1" fail the all-digits test, so a negative number is not taken as
        ' a row spec.
        Assert.False(clsString.IsNumberStr("-1"))
    End Sub

    <Fact>
    Public Sub FileKinds_IgnoreCase()
        ' Only the extension decides, and a full path with folders and a drive is accepted.
        Assert.True(clsExt.IsCsv("C:\data\LIST.CSV"))
        Assert.True(clsExt.IsExcel("book.XLSM"))
        Assert.False(clsExt.IsExcel("book.csv"))
    End Sub

End Class
