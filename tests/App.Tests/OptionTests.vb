' オプションの保存・読み込み（clsOption.Write / clsOptionList.read の clsXml）
Public Class OptionTests

    <Fact>
    Public Sub Option_RoundTripsThroughXml()
        ' GetTempFileName creates an empty file, so Write saves over an existing path; Finally
        ' removes it even when an assertion fails.
        Dim path As String = IO.Path.GetTempFileName()
        Try
            Dim opt As New clsOption()
            opt.Pdf_ResultFormat = eResultFormat.xlsm
            opt.Pdf_SameSheet = eSameSheet.onlyMergeCell
            opt.Pdf_ResultFileName = eResultFileName.FileNameDependResult
            opt.Pdf_chkFont = "True"
            opt.Pdf_TxtIgnoreUserString = "[0-9]+"
            opt.Col_CellColor1 = &HFF112233
            ' Index 4 of the password array is set so the round trip covers an array element as
            ' well as scalar properties.
            opt.Gen_TxtBookPasswork(4) = "pw5"
            opt.Write(path)
            Assert.Equal(path, opt.OptionFileName)

            Dim back As New clsOption()
            ' The values are read into a fresh instance, so any value that matches must have come
            ' from the file and not from the writing object.
            clsXml.Read(back, path)
            Assert.Equal(CInt(eResultFormat.xlsm), back.Pdf_ResultFormat)
            Assert.Equal(CInt(eSameSheet.onlyMergeCell), back.Pdf_SameSheet)
            Assert.Equal(eResultFileName.FileNameDependResult, back.Pdf_ResultFileName)
            ' Pdf_chkFont is set as the text "True"; CBool turns the text that comes back into a
            ' Boolean.
            Assert.True(CBool(back.Pdf_chkFont))
            Assert.Equal("[0-9]+", back.Pdf_TxtIgnoreUserString)
            ' An unsuffixed hex literal that fits in 32 bits is an Integer in VB, so &HFF112233 is
            ' negative; this checks that a colour with the high byte set survives as the same
            ' signed value.
            Assert.Equal(&HFF112233, back.Col_CellColor1)
            Assert.Equal("pw5", back.Gen_TxtBookPasswork(4))
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

End Class
