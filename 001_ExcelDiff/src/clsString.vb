' Provides versions of Left, Mid and Right that clip to the string's end instead of throwing when
' a length runs past it. Also holds letter and digit checks and a splitter for "A1:B2"-style range
' addresses. Inside this class, the address helpers resolve Left and Right to these shared
' versions.
Namespace ExcelDiff
    Public Class clsString
        Public Shared Function Left(ByVal stTarget As String, ByVal iLength As Integer) As String
            ' A length longer than the string returns the whole string, so Left("abc", 5) gives
            ' "abc".
            If iLength <= stTarget.Length Then
                Return stTarget.Substring(0, iLength)
            Else
                Return stTarget
            End If
        End Function

        Public Shared Function Mid(ByVal stTarget As String, ByVal iStart As Integer) As String
            ' iStart is 1-based like VB's Mid: Mid("abc", 2) gives "bc", and a start past the end
            ' gives "".
            If iStart <= stTarget.Length Then
                Return stTarget.Substring(iStart - 1)
            Else
                Return String.Empty
            End If
        End Function

        Public Shared Function Mid(ByVal stTarget As String, ByVal iStart As Integer, ByVal iLength As Integer) As String
            If iStart <= stTarget.Length Then
                ' When the span runs past the end, the tail from iStart is returned, so
                ' Mid("abcd", 3, 5) gives "cd".
                If (iStart + iLength - 1) <= stTarget.Length Then
                    Return stTarget.Substring(iStart - 1, iLength)
                Else
                    Return stTarget.Substring(iStart - 1)
                End If
            Else
                Return String.Empty
            End If
        End Function

        Public Shared Function Right(ByVal stTarget As String, ByVal iLength As Integer) As String
            If iLength <= stTarget.Length Then
                ' Right("abcd", 2) takes Substring(2), giving "cd".
                Return stTarget.Substring(stTarget.Length - iLength)
            Else
                Return stTarget
            End If
        End Function

        Public Shared Function IsEnglishStr(ByVal s As String) As Boolean
            Dim pos As Integer, ch As String
            Dim bool As Boolean = True
            For pos = 1 To Len(s)
                ch = Mid(s, pos, 1)
                ' Any character outside A–Z and a–z ends the scan with False. An empty string
                ' returns True because the loop body never runs.
                If (ch < "A" Or ch > "Z") And (ch < "a" Or ch > "z") Then
                    bool = False
                    Exit For
                End If
            Next
            Return bool
        End Function

        Public Shared Function IsNumberStr(ByVal s As String) As Boolean
            Dim pos As Integer, ch As String
            Dim bool As Boolean = True
            For pos = 1 To Len(s)
                ch = Mid(s, pos, 1)
                ' Any character outside "0" to "9" gives False, and an empty string gives True,
                ' just as in IsEnglishStr.
                If ch < "0" Or ch > "9" Then
                    bool = False
                    Exit For
                End If
            Next
            Return bool
        End Function

        Public Shared Function GetStartAddress(ByVal rangeStr As String) As String
            Dim loc As Integer
            ' Dollar signs are removed first, so "$A$1:$C$5" gives "A1" here and "C5" in
            ' GetEndAddress. A single cell with no colon returns "".
            rangeStr = Replace(rangeStr, "$", "")
            loc = InStr(1, rangeStr, ":")
            If loc = 0 Then
                Return ""
            Else
                Return Left(rangeStr, loc - 1)
            End If
        End Function

        Public Shared Function GetEndAddress(ByVal rangeStr As String) As String
            Dim loc As Integer
            rangeStr = Replace(rangeStr, "$", "")
            loc = InStr(1, rangeStr, ":")
            If loc = 0 Then
                Return ""
            Else
                ' The last Len minus loc characters are everything after the colon: for "A1:C5",
                ' loc is 3 and Right takes 2, giving "C5".
                Return Right(rangeStr, Len(rangeStr) - loc)
            End If
        End Function

    End Class

End Namespace
