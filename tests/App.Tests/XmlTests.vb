' プロジェクトファイル（.edf）の保存・読み込み（FrmMainChild.saveProject / readProject の clsXml）
Public Class XmlTests

    <Fact>
    Public Sub ProjectV4_RoundTripsAndIsNotReadAsV3()
        Dim path As String = IO.Path.GetTempFileName()
        Try
            Dim data As New structChildDataV4
            ' ReDim x(0) makes a one-element array and fileData(1) makes two. Only index 1 is
            ' filled, so index 0 goes through the round trip with default values.
            ReDim data.pageData(0)
            data.pageData(0).pageName = "Page1"
            ReDim data.pageData(0).fileData(1)
            data.pageData(0).fileData(1).fileName = "b.xlsx"
            data.pageData(0).fileData(1).rangeType = eRangeType.address
            data.pageData(0).fileData(1).rangeStr.startStr = "A1"
            data.pageData(0).fileData(1).tilteCheck.row = True
            ' Write serializes the whole structure, including the nested page and file arrays, to
            ' the temp file.
            clsXml.Write(data, path)

            ' readProject は先に V3 として読み、失敗したら V4 として読み直す
            Dim v3 As New clsFileInfo
            ' ThrowsAny also accepts exceptions derived from InvalidOperationException. A V4 file
            ' must fail as V3, or readProject would never fall back to V4.
            Assert.ThrowsAny(Of InvalidOperationException)(Sub() clsXml.Read(v3, path))

            Dim back As New structChildDataV4
            ' Reading into a fresh structure means every matched value below came from the file.
            clsXml.Read(back, path)
            Assert.Equal("Page1", back.pageData(0).pageName)
            Assert.Equal("b.xlsx", back.pageData(0).fileData(1).fileName)
            Assert.Equal(eRangeType.address, back.pageData(0).fileData(1).rangeType)
            Assert.Equal("A1", back.pageData(0).fileData(1).rangeStr.startStr)
            ' tilteCheck is spelled as the structure declares it, so the nested Boolean is checked
            ' through that name.
            Assert.True(back.pageData(0).fileData(1).tilteCheck.row)
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

End Class
