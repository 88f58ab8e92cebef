' Checks a four-part key against a product ID. pid2Key derives the expected key from the ID by
' mapping each character through a fixed table and sampling the result. IsCorrect then compares
' the derived groups with the supplied keys in order.
Namespace ExcelDiff
Public Class clsLicenseV3

    Public Shared Function IsCorrect(ByRef pId As String, ParamArray key() As String) As Boolean
        Dim ret As Boolean = False

        Dim keyFromPid As String = pid2Key(pId)
        ' An empty result means the ID held a character outside the table, so validation fails at
        ' once.
        If keyFromPid = "" Then
            Return ret
        End If

        ' The derived key is dash-separated, so splitting it gives the groups that are matched
        ' against key(0) to key(3).
        Dim pIdKeys As String() = keyFromPid.Split("-"c)
        For i As Integer = 0 To 3
            If pIdKeys(i) <> key(i) Then
                Return ret
            End If
        Next
        Return True

    End Function

    Public Shared Function pid2Key(ByVal pid As String) As String
        Dim dic As New Dictionary(Of String, String)  'ハッシュテーブルの宣言
        Dim keyString As String = ""
        Dim key1String As String
        Dim key2String As String
        Dim cnt As Integer = 0
        Dim retString As String = ""

        dic("A") = "Pi2KC"
        dic("B") = "A4cBD"
        dic("C") = "3LmNf"
        dic("D") = "BNj5H"
        dic("E") = "De1R1"
        dic("F") = "Q9Li6"
        dic("G") = "7WwT4"
        dic("H") = "Ck6V2"
        dic("I") = "vNM8U"
        dic("J") = "VFk9u"
        dic("K") = "Zk5PI"
        dic("L") = "1ReMi"
        dic("M") = "LjI2F"
        dic("N") = "Ty8Uf"
        dic("O") = "3uLMg"
        dic("P") = "AG9ik"
        dic("Q") = "I9fWL"
        dic("R") = "RDg6C"
        dic("S") = "2cBRR"
        dic("T") = "E4PIB"
        dic("U") = "UiD56"
        dic("V") = "3LmF7"
        dic("W") = "SkT78"
        dic("X") = "Kt7R3"
        dic("Y") = "8RmDd"
        dic("Z") = "eDB9E"
        dic("1") = "LdJ6Y"
        dic("2") = "5BMbU"
        dic("3") = "aDG5Y"
        dic("4") = "y7LDM"
        dic("5") = "DjI5B"
        dic("6") = "AL5fC"
        dic("7") = "fL9Dr"
        dic("8") = "3DzWe"
        dic("9") = "Qx8Xu"
        dic("0") = "XdV6z"

        ' Hyphens and underscores are stripped first, so they are never looked up and do not
        ' change the derived key.
        pid = pid.Replace("-", "").Replace("_", "")

        '引数のpidの各文字をディクショナリに置き換えてkeyStringに追加する
        For rowCnt As Integer = 1 To Len(pid)
            ' Any other character missing from the table, including lowercase letters, aborts with
            ' an empty string.
            If dic.ContainsKey(Mid(pid, rowCnt, 1)) Then
                keyString = keyString & dic(Mid(pid, rowCnt, 1))
            Else
                Return retString
            End If
        Next
        key1String = ""
        cnt = 0
        key2String = ""
        For rowCnt As Integer = 1 To Len(keyString)
            ' Every third character of the expanded string is picked. For example, a 10-character
            ' ID expands to 50 characters, and picks at positions 3, 6, …, 48 give 16 characters.
            If rowCnt Mod 3 = 0 Then
                cnt += 1
                key1String = key1String & keyString(rowCnt - 1)
                ' Each fourth pick closes a group, and groups after the first are joined with "-".
                If cnt Mod 4 = 0 Then
                    If key2String = "" Then
                        key2String = key1String
                    Else
                        key2String = key2String & "-" & key1String
                    End If
                    key1String = ""
                End If
            End If
            ' Stopping at 16 picks caps the key at four groups. A shorter ID gives fewer groups,
            ' and picks that never fill a group of four are dropped.
            If cnt = 16 Then
                Exit For
            End If
        Next

        Return key2String
    End Function
End Class
End Namespace
