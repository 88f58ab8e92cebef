' 製品登録（clsLicense.SetLicense から）
Namespace LibExcelDiff
    Public Class License

        ''' <summary>
        ''' My.Settings に入れたライセンス（ProductVer・ProductId・LicenseKey）をその版の確認で確かめて保存する。
        ''' 合わなければ ProductEntry を False に戻して例外を投げる。
        ''' </summary>
        Public Shared Sub SetProductEntry()
            Dim s As Global.My.MySettings = Global.My.Settings
            Dim pid As String = If(s.ProductId, "")
            ' A missing key is treated as empty. A key with fewer than four hyphen-separated parts
            ' is refused without running any check.
            Dim keys() As String = If(s.LicenseKey, "").Split("-"c)
            Dim ok As Boolean = False
            If keys.Length >= 4 Then
                ' Only ProductVer 3 and 4 have a check, so any other version leaves ok False and
                ' is refused.
                If s.ProductVer = 3 Then
                    ok = ExcelDiff.clsLicenseV3.IsCorrect(pid, keys)
                ElseIf s.ProductVer = 4 Then
                    ok = ExcelDiff.clsLicenseV4.IsCorrect(pid, keys)
                End If
            End If
            If Not ok Then
                ' Save runs only after a successful check, so this method never saves the reset
                ' flag itself.
                s.ProductEntry = False
                Throw New ApplicationException(Global.My.Resources.msg_LicenseInvalid)
            End If
            s.Save()
        End Sub

    End Class
End Namespace
