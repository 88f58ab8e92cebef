Option Explicit On

Imports System.IO

Namespace ExcelDiff
''' <summary>
''' Turns any thrown object into a fixed-format text report, shows it in a modal error dialog, and
''' then appends the same text to a log file in the application's base directory.
''' </summary>
Public Class clsException

    ''' <summary>
    ''' throwEx must not be Nothing, because GetType below is called outside any Try.
    ''' </summary>
    Public Shared Sub ShowException(throwEx As Object)
        ' Assigned only after the dialog closes, once the report has already been shown to the
        ' user.
        Dim path As String

        '------------------------------------------------------------------------------
        'メッセージの取得
        '------------------------------------------------------------------------------
        Dim message As String = ""
        ' throwEx is late-bound. Each property is read in its own Try, so a missing or failing
        ' member leaves only that field empty.
        Try
            ' If throwEx has no Message member, late binding throws here, and the Catch leaves
            ' message as the empty string so the report can still be built.
            message = throwEx.Message
        Catch ex As Exception
        End Try

        '------------------------------------------------------------------------------
        '例外発生元データの取得
        '------------------------------------------------------------------------------
        Dim source As String = ""
        Try
            source = throwEx.Source
        Catch ex As Exception
        End Try

        '------------------------------------------------------------------------------
        'スタックトレースの取得
        '------------------------------------------------------------------------------
        Dim stackTrace As String = ""
        Try
            ' StackTrace is Nothing for an exception object that was never thrown. LTrim in the
            ' report then gives an empty string for that field.
            stackTrace = throwEx.StackTrace
        Catch ex As Exception
        End Try

        '------------------------------------------------------------------------------
        '表示する内容作成
        '------------------------------------------------------------------------------
        Dim errorString As String = "----------------------------------------------------------------" & vbCrLf & _
                                    "Version" & vbTab & ":" & My.Application.Info.Version.ToString & vbCrLf & _
                                    "PID" & vbTab & ":" & My.Settings.ProductId & vbCrLf & _
                                    "PCN" & vbTab & ":" & Environment.MachineName & vbCrLf & _
                                    "Date" & vbTab & ":" & Now & vbCrLf & _
                                    "OSVer" & vbTab & ":" & clsOs.GetOsVersion.ToString & vbCrLf & _
                                    "OS64" & vbTab & ":" & clsOs.Is64BitOs.ToString & vbCrLf & _
                                    "ExcelVer" & vbTab & ":" & My.Settings.ExcelVer & vbCrLf & _
                                    "exType" & vbTab & ":" & throwEx.GetType.FullName & vbCrLf & _
                                    "Message" & vbTab & ":" & Replace(message, vbCrLf, "") & vbCrLf & _
                                    "Source" & vbTab & ":" & LTrim(source) & vbCrLf & _
                                    "StckTrc" & vbTab & ":" & LTrim(stackTrace) & vbCrLf & _
                                    "----------------------------------------------------------------"

        '------------------------------------------------------------------------------
        'ダイアログの準備
        '------------------------------------------------------------------------------
        Dim dialog As New FrmError
        ' Line breaks were stripped from the message so that each field stays on a single line of
        ' the report. The text is set on the default FrmError instance, which is the same instance
        ' the ShowDialog call below displays.
        FrmError.txtErrorDetail.Text = errorString

        '------------------------------------------------------------------------------
        'ダイアログ表示
        '------------------------------------------------------------------------------
        FrmError.ShowDialog()
        ' ShowDialog blocks, so the log is written only after the dialog closes. New reports are
        ' appended to ExcelDiff.err in UTF-8.
        path = AppDomain.CurrentDomain.BaseDirectory
        ' The True argument opens the file in append mode, creating it if it is absent. Reports
        ' therefore pile up one after another, each framed by its dashed lines. No Try surrounds
        ' this write, so an I/O failure propagates to the caller after the dialog has already been
        ' shown.
        Dim st As New StreamWriter(path & "\ExcelDiff.err", True, System.Text.Encoding.UTF8)
        st.WriteLine(errorString)
        ' Close flushes the buffered UTF-8 text to disk and releases the file, so the next report
        ' can open it again for appending.
        st.Close()
    End Sub
End Class
End Namespace
