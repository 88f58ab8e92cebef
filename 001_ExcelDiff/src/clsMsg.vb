' Builds error texts by substituting numbered placeholders str1, str2 and so on, and shows them in
' a message box. Only Option Explicit is on here, so GetErrTextEx reads message and replaceStr
' late-bound at run time.
Option Explicit On
Namespace ExcelDiff
Public Class clsMsg

    Public Sub New()
    End Sub

    Public Shared Sub showErrMsg(ByVal ex As Object, ByVal msgStyle As MsgBoxStyle)
        Dim msg As String = clsMsg.GetErrTextEx(ex)

        ' Nothing is shown when the text comes out empty.
        If msg = "" Then Exit Sub

        MsgBox(msg, msgStyle)

    End Sub

    Public Shared Function GetErrTextEx(ByVal ex) As String
        Dim str As String = ex.message

        If TypeOf ex Is ExcelDiffException Then
            If ex.replaceStr IsNot Nothing Then
                ' 置き換え文字列の設定がある場合
                Dim myReplace() As String = ex.replaceStr

                Dim j As Integer
                ' Entry j replaces placeholder str(j+1), e.g. the message "str1 not found" with
                ' {"a.xlsx"} becomes "a.xlsx not found".
                For j = 0 To myReplace.Length - 1
                    str = Replace(str, "str" & CStr(j + 1), myReplace(j))
                Next j
            End If
        Else
            ' Any other object is cast to Exception, which throws if it isn't one.
            str = CType(ex, Exception).Message
        End If
        Return str
    End Function
    Public Shared Function GetErrText(ByVal str As String, ByVal ParamArray myReplace() As String) As String


        ' When called with no replacement arguments, the ParamArray is an empty array, so the loop
        ' does nothing and str comes back unchanged.
        If myReplace IsNot Nothing Then
            ' 置き換え文字列の設定がある場合

            Dim i As Integer
            For i = 0 To myReplace.Length - 1
                str = Replace(str, "str" & CStr(i + 1), myReplace(i))
            Next i

        End If
        Return str
    End Function


End Class
End Namespace
