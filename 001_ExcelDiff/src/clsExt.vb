' Classifies a file name by its extension, lowercased first so the checks ignore case.
Option Explicit On

Namespace ExcelDiff
Public Class clsExt

    ''' <summary>
    ''' 拡張子がExcel形式をサチック
    ''' </summary>
    Public Shared Function IsExcel(ByVal fileName As String) As Boolean
        ' The Like pattern accepts any extension that starts with ".xl", such as .xls, .xlsx or
        ' .xlsm.
        If getExt(fileName) Like ".xl*" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' 拡張子がCSV形式をサチック
    ''' </summary>
    Public Shared Function IsCsv(ByVal fileName As String) As Boolean
        If getExt(fileName) = ".csv" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function IsEdf(ByVal fileName As String) As Boolean
        If getExt(fileName) = ".edf" Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Shared Function getExt(fileName) As String
        Return System.IO.Path.GetExtension(fileName).ToLower
    End Function

End Class
End Namespace
