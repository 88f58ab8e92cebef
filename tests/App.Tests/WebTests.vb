' 登録後の更新確認（FrmUserEntry → clsWeb.UpdateAccess）が更新サーバー（127.0.0.1 の代役）に問い合わせること
Public Class WebTests

    <Fact>
    Public Sub UpdateAccess_QueriesTheUpdateServer()
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        Using server As New UpdateServer.UpdateServer(port, "999")
            Dim settings As Configuration.ApplicationSettingsBase =
                GetType(clsLicense).Assembly.GetType("My.MySettings").GetProperty("Default").GetValue(Nothing)
            settings("UpdateServerUrl") = "http://127.0.0.1:" & port & "/cgi-bin/ExcelDiff.cgi"
            ' notShow：新しい版があっても何も表示しない
            clsWeb.UpdateAccess(eMsgFlag.notShow)
            Assert.Contains(server.Queries, Function(q) q.StartsWith("/cgi-bin/ExcelDiff.cgi?Type=Update&PCName=" & Environment.MachineName))
        End Using
    End Sub

End Class
