' Checks a 16-character license key. The key is expanded through a character table into a
' four-group code. Each group is compared with the expected parts the caller passes in, and the
' key's last character must then read as version 4. IsCorrect runs the check, pid2Key builds the
' code and GetVersion reads the version digit; any failed step returns False.
Option Explicit On
Option Strict On

Namespace ExcelDiff
Public Class clsLicenseV4

    ''' <summary>
    ''' The caller must pass at least four expected parts in key, because indexes 0 to 3 are read
    ''' once the generated code is split.
    ''' </summary>
    Public Shared Function IsCorrect(ByRef pId As String, ByVal ParamArray key() As String) As Boolean
        ' 引数 pId
        '   入力されたライセンスキー

        Dim license As Boolean = False

        ' This parses as (Length = 16) = False, so any key that is not exactly 16 characters long
        ' is rejected before conversion.
        If pId.Length = 16 = False Then
            Return False
        End If

        If pId.Contains("-") Then
            Return False
        End If

        ' ライセンスキー→データベース保存キーへ変換
        Dim strSaveDbKey As String = CStr(pid2Key(pId))

        ' pid2Key returns an empty string when a character is not in its table, so such keys fail
        ' here.
        If strSaveDbKey = "" Then
            Return license
        End If

        ' A complete code splits into four groups of four characters, built from the 16 characters
        ' picked in pid2Key.
        Dim cp() As String = strSaveDbKey.Split("-".ToCharArray)

        For i As Integer = 0 To 3
            If cp(i) <> key(i) Then
                Return license
            End If
        Next

        ' The version is checked only after all four parts match; GetVersion throws if the last
        ' character isn't a digit.
        Dim version As Integer = GetVersion(pId)

        If version <> 4 Then
            Return False
        End If

        license = True

        Return license

    End Function

    Public Shared Function GetVersion(ByRef pId As String) As Integer
        ' Right takes the last character, so a key ending in 4 yields 4; CLng throws
        ' InvalidCastException on a non-numeric character.
        Dim v As Integer = CInt(CLng(Microsoft.VisualBasic.Right(pId, 1)))

        Return v
    End Function


    ''' <summary>
    ''' Maps each character of the key to a five-character string from the table and concatenates
    ''' them. It then keeps every third character of the result, grouping the kept characters into
    ''' at most four blocks of four joined by hyphens.
    ''' </summary>
    Private Shared Function pid2Key(ByVal pid As String) As String

        ' keyの生成(4*4=16文字)
        Dim ReturnKey As String = ""

        Dim key As New System.Collections.Generic.Dictionary(Of String, String)
        key.Add("A", "9i2KC")
        key.Add("B", "A4cED")
        key.Add("C", "3LmNC")
        key.Add("D", "ONj5H")
        key.Add("E", "DL1R1")
        key.Add("F", "Q9LW6")
        key.Add("G", "7MwT4")
        key.Add("H", "CkNV2")
        key.Add("I", "vNO8U")
        key.Add("J", "VFk9P")
        key.Add("K", "Zk5JI")
        key.Add("L", "1ReHi")
        key.Add("M", "LjY2F")
        key.Add("N", "Ty8UQ")
        key.Add("O", "3uLqg")
        key.Add("P", "AGcik")
        key.Add("Q", "I9fNL")
        key.Add("R", "Rkg6C")
        key.Add("S", "2cBtR")
        key.Add("T", "E4PIy")
        key.Add("U", "UiDk6")
        key.Add("V", "3LmG7")
        key.Add("W", "Skg78")
        key.Add("X", "Vt7R3")
        key.Add("Y", "8vmDd")
        key.Add("Z", "eDI9E")
        key.Add("a", "09fJk")
        key.Add("b", "jfaKl")
        key.Add("c", "Odfvj")
        key.Add("d", "0Dfje")
        key.Add("e", "CMnb7")
        key.Add("f", "PjLfa")
        key.Add("g", "8OLcd")
        key.Add("h", "kf82D")
        key.Add("i", "FVfk6")
        key.Add("j", "ZLKzW")
        key.Add("k", "56iIL")
        key.Add("l", "QIfj4")
        key.Add("m", "NmKJD")
        key.Add("n", "FR3hP")
        key.Add("o", "NlKDF")
        key.Add("p", "PoDKc")
        key.Add("q", "jJIl4")
        key.Add("r", "9OfkF")
        key.Add("s", "BCXm7")
        key.Add("t", "RYE8I")
        key.Add("u", "HifuK")
        key.Add("v", "RtYi6")
        key.Add("w", "UCFuj")
        key.Add("x", "FioA7")
        key.Add("y", "EuIDF")
        key.Add("z", "QTW9F")
        key.Add("1", "LdH6Y")
        key.Add("2", "9BMbU")
        key.Add("3", "aTG5Y")
        key.Add("4", "y7tDM")
        key.Add("5", "Djy5B")
        key.Add("6", "JeriL")
        key.Add("7", "FladP")
        key.Add("8", "fidCi")
        key.Add("9", "KfIdf")
        key.Add("0", "Fjfd1")


        ' '-','_'を削除
        pid = pid.Replace("-", "").Replace("_", "")

        ' pid→keyへ変換
        Dim s1 As String
        ' Any character outside the table ends the conversion and returns the still-empty
        ' ReturnKey.
        Dim keytemp As String = ""
        For i As Integer = 1 To Len(pid)
            If key.ContainsKey(Mid(pid, i, 1)) = True Then
                keytemp = keytemp & key.Item(Mid(pid, i, 1))
            Else
                Return ReturnKey
            End If
        Next

        ' keyの生成(4*4=16文字)
        s1 = ""
        Dim stocksCnt As Integer = 0

        Dim stocks As String = ""

        For i As Integer = 1 To Len(keytemp)
            ' This picks positions 3, 6, 9 and so on. Sixteen picks end at position 48, so with
            ' five characters per input character only the first 10 input characters shape the
            ' code; e.g. the first group comes from positions 3, 6, 9 and 12, all within input
            ' characters 1 to 3.
            If i Mod 3 = 0 Then
                stocksCnt += 1
                s1 &= keytemp(i - 1)

                ' Every fourth pick closes a group; picks still left in s1 when the loop ends are
                ' dropped.
                If stocksCnt Mod 4 = 0 Then
                    If stocks = "" Then
                        stocks = s1
                    Else
                        stocks &= "-" & s1
                    End If
                    s1 = ""
                End If
            End If
            ' Stops once 16 characters are picked, so a 16-character key (80 expanded characters)
            ' gives exactly four groups.
            If stocksCnt = 16 Then Exit For

        Next i
        ReturnKey = stocks

        Return ReturnKey
    End Function
End Class
End Namespace
