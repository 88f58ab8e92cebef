' Writes a message to the application log under a timestamp line, translating the program's own
' log level into a TraceEventType.
Option Explicit On
Option Strict On
Namespace ExcelDiff
Public Class clsLog
    Public Sub New()
    End Sub

    Public Shared Sub WriteEventLog(ByVal message As String, ByRef lev As eLogType)
        Dim traces_lev As System.Diagnostics.TraceEventType

        Select Case lev
            Case eLogType.Inf
                traces_lev = TraceEventType.Information
            Case eLogType.War
                traces_lev = TraceEventType.Warning
            Case eLogType.Err
                traces_lev = TraceEventType.Error
        End Select

        ' The entry's first line is the current local time in the current culture's format, and
        ' the message follows on the next line.
        My.Application.Log.WriteEntry(DateTime.Now.ToString + vbNewLine + message, traces_lev)

    End Sub

End Class
End Namespace
