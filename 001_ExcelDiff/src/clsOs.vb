Namespace ExcelDiff
    ''' <summary>OS の情報（エラー報告用）</summary>
    Public Class clsOs

        Public Shared Function GetOsVersion() As Version
            ' Sent as text in the update query's OSVer value.
            Return Environment.OSVersion.Version
        End Function

        Public Shared Function Is64BitOs() As Boolean
            ' True on a 64-bit OS even when this process itself runs as 32-bit.
            Return Environment.Is64BitOperatingSystem
        End Function

    End Class
End Namespace
