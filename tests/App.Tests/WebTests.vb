' 登録後の更新確認（FrmUserEntry → clsWeb.UpdateAccess）が更新サーバー（127.0.0.1 の代役）に問い合わせること
Public Class WebTests

    ''' <summary>
    ''' Binding to port 0 lets the operating system choose a free port, and stopping the listener
    ''' releases it for the test server.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
    End Function

    <Fact>
    Public Sub UpdateAccess_QueriesTheUpdateServer()
        Dim port As Integer = FreePort()
        Using server As New UpdateServer.UpdateServer(port, "999")
            Dim settings As Configuration.ApplicationSettingsBase =
                GetType(clsLicense).Assembly.GetType("My.MySettings").GetProperty("Default").GetValue(Nothing)
            ' The setting is set by name through the indexer, which points the client at the local
            ' server instead of the configured URL.
            settings("UpdateServerUrl") = "http://127.0.0.1:" & port & "/cgi-bin/ExcelDiff.cgi"
            ' notShow：新しい版があっても何も表示しない
            clsWeb.UpdateAccess(eMsgFlag.notShow)
            ' Only the start of the query is checked, up to the machine name; any parameters after
            ' it are not checked.
            Assert.Contains(server.Queries, Function(q) q.StartsWith("/cgi-bin/ExcelDiff.cgi?Type=Update&PCName=" & Environment.MachineName))
        End Using
    End Sub

    ' エラー報告（FrmError の OK）が設定のアカウントで FTP サーバー（127.0.0.1 の pyftpdlib）に届き、手元のファイルは消えること
    <Fact>
    Public Sub ErrorReport_IsUploadedAndTheLocalFileDeleted()
        Dim port As Integer = FreePort()
        ' A new GUID-named folder keeps files from earlier runs out of the single-file check
        ' below.
        Dim received As String = Path.Combine(Path.GetTempPath(), "ftp" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(received)
        ' -w gives write access, -d sets the folder that uploads land in, and -u/-P set the
        ' account that the settings below are given.
        Dim ftp As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", $"-m pyftpdlib -i 127.0.0.1 -p {port} -w -d ""{received}"" -u reporter -P report-pass") With {
            .UseShellExecute = False, .RedirectStandardError = True})
        Try
            ' The server process starts without waiting, so this tries to connect up to 50 times,
            ' 100 ms apart (about 5 seconds), and stops at the first connect that succeeds.
            For i As Integer = 1 To 50
                Try
                    Using New Net.Sockets.TcpClient("127.0.0.1", port)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Dim settings As Configuration.ApplicationSettingsBase =
                GetType(clsLicense).Assembly.GetType("My.MySettings").GetProperty("Default").GetValue(Nothing)
            settings("ErrorUploadUrl") = "ftp://127.0.0.1:" & port & "/"
            settings("ErrorUploadUser") = "reporter"
            settings("ErrorUploadPassword") = "report-pass"
            Using form As New FrmError()
                form.txtErrorDetail.Text = "report body"
                ' OK ボタンの Click ハンドラー（フォームを表示せずに呼ぶ）
                GetType(FrmError).GetMethod("OK_Button_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form.OK_Button, EventArgs.Empty})
            End Using

            ' Assert.Single fails unless exactly one .err file arrived, and returns its path.
            Dim sent As String = Assert.Single(Directory.GetFiles(received, "*.err"))
            Assert.Contains("report body", File.ReadAllText(sent))
            ' No .err file left in UserAppDataPath shows that the local copy was deleted after the
            ' upload.
            Assert.Empty(Directory.GetFiles(GetType(clsLicense).Assembly.GetType("My.MyApplication").GetProperty("UserAppDataPath").GetValue(Nothing), "*.err"))
        Finally
            ' Kill sits in Finally, so the FTP process stops even when an assertion fails.
            ftp.Kill()
        End Try
    End Sub

End Class
