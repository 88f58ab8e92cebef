Imports System.Net

Namespace ExcelDiff
    ''' <summary>更新確認（My.Settings.UpdateServerUrl に問い合わせる）</summary>
    Public Class clsWeb

        ''' <summary>
        ''' 最新版の番号を問い合わせ、新しい版があれば（msgFlag が notShow 以外のとき）知らせる。
        ''' 通信できないときは何もしない。
        ''' </summary>
        Public Shared Sub UpdateAccess(ByVal msgFlag As eMsgFlag)
            Dim ver As Version = My.Application.Info.Version
            ' The parts are joined with no separator, so 5.3.0 gives "530" and 1.12.3 gives
            ' "1123"; this number is later compared with the server's.
            Dim nowVersion As String = ver.Major & ver.Minor & ver.Build
            Try
                ' Each value that may contain reserved characters is escaped; nowVersion is digits
                ' only and needs none.
                Dim url As String = My.Settings.UpdateServerUrl & "?Type=Update" &
                    "&PCName=" & Uri.EscapeDataString(Environment.MachineName) &
                    "&OSVer=" & Uri.EscapeDataString(clsOs.GetOsVersion.ToString) &
                    "&ExcelDiffVer=" & nowVersion &
                    "&ExcelVer=" & Uri.EscapeDataString(My.Settings.ExcelVer.ToString) &
                    "&Today=" & Uri.EscapeDataString(DateTime.Today.ToString("yyyy/MM/dd"))
                Dim res As String
                Using client As New WebClient()
                    res = client.DownloadString(url)
                End Using
                ' 応答は "ExcelDiff/530" の形
                Dim latest As Long = 0
                ' Splits on LF only, so a trailing CR stays on each line and Trim strips it; the
                ' last matching line wins, and latest stays 0 if none matches.
                For Each line As String In res.Split(ControlChars.Lf)
                    Dim parts() As String = line.Split("/"c)
                    ' A number CLng cannot read, like a network failure, ends in the empty Catch,
                    ' so the user sees nothing.
                    If parts.Length > 1 AndAlso parts(0).Trim = "ExcelDiff" Then latest = CLng(parts(1).Trim)
                Next
                ' The query has already been sent by this point, so notShow still reports this
                ' machine's details but never shows a message.
                If msgFlag = eMsgFlag.notShow Then Return
                If latest > CLng(nowVersion) Then
                    If MsgBox(String.Format(My.Resources.msg_UpdateCheck, nowVersion, latest), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Process.Start(My.Resources.url_Homepage)
                    End If
                ElseIf msgFlag = eMsgFlag.ForceShow Then
                    ' Only ForceShow confirms that the running version is already the newest.
                    MsgBox(My.Resources.msg_UpdateCheckLatest, MsgBoxStyle.Information)
                End If
            Catch ex As Exception
            End Try
        End Sub

    End Class
End Namespace
