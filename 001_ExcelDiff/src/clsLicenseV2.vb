' Compares the given key strings one by one, in order, with a fixed four-entry list and stops at
' the first mismatch.
Namespace ExcelDiff
Public Class clsLicenseV2

    Public Shared Function IsCorrect(ParamArray key() As String) As Boolean
        Dim ret As Boolean = True
        Dim baseKey() As String = New String(3) {"KEY1", "KEY2", "KEY3", "KEY4"}
        Dim match As Boolean = True
        '各項目毎にbaseKeyと比較して一緒ならtrue
        For i As Integer = 0 To UBound(key)
            If key(i) <> baseKey(i) Then
                match = False
                Exit For
            End If
        Next i
        Return match
    End Function

End Class
End Namespace
