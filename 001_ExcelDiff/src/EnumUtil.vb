' Converts between file-extension strings and eResultFormat values in both directions, throwing
' ApplicationException for anything it does not map.
Imports LibExcelDiff

Namespace ExcelDiff
Public Class EnumUtil

    Public Shared Function To_eResultFormat(ByRef target As String) As eResultFormat
        ' The leading dot is required, so "xls" without it throws.
        Select Case target
            Case ".xls"
                Return eResultFormat.xls
            Case ".xlsm"
                Return eResultFormat.xlsm
            Case Else
                Throw New ApplicationException(String.Format("Unkown extention {0}", target))
        End Select
    End Function

    Public Shared Function To_String(ByRef target As eResultFormat) As String
        Select Case target
            ' Auto becomes ".xls", so converting that string back yields xls, not Auto.
            Case eResultFormat.Auto, eResultFormat.xls
                Return ".xls"
            Case eResultFormat.xlsm
                Return ".xlsm"
            Case Else
                Throw New ApplicationException(String.Format("Unkown extention {0}", target))
        End Select
    End Function

End Class
End Namespace
