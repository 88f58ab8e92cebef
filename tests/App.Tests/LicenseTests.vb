' ライセンス確認が形の崩れた製品 ID を受け付けないこと（キーは作らない：正しいキーは使わない）
Public Class LicenseTests

    <Fact>
    Public Sub V3_RefusesIdWithCharacterOutsideTable()
        ' 小文字は表にないので、キーが導けず拒否される
        Assert.False(clsLicenseV3.IsCorrect("abcd1234ef", "AAAA", "BBBB", "CCCC", "DDDD"))
    End Sub

    <Fact>
    Public Sub V4_RefusesIdOfWrongLength()
        ' "ABCDEFGH4" has nine characters, and V4 must reject it on length alone, so the dummy key
        ' groups never need to be valid.
        Assert.False(clsLicenseV4.IsCorrect("ABCDEFGH4", "AAAA", "BBBB", "CCCC", "DDDD"))
    End Sub

    <Fact>
    Public Sub V4_RefusesIdWithHyphen()
        ' The ID is split into groups by hyphens, and V4 must refuse it rather than strip the
        ' separators and accept it.
        Assert.False(clsLicenseV4.IsCorrect("ABCD-EFGH-IJK-4", "AAAA", "BBBB", "CCCC", "DDDD"))
    End Sub

    <Fact>
    Public Sub SetProductEntry_RefusesMalformedIdAndClearsEntry()
        ' 設定はテストホストの HOME（obj/testhome）の下
        Assert.ThrowsAny(Of Exception)(
            Sub() clsLicense.SetLicense(4, "NOT-A-VALID-ID", "AAAA-BBBB-CCCC-DDDD"))
        ' SetLicense は ProductEntry を True にしてから確認する。確認に落ちたら False に戻っていること
        Dim t As Type = GetType(clsLicense).Assembly.GetType("My.MySettings")
        ' My.MySettings is found by name through reflection, and its shared Default instance is
        ' read with a Nothing target.
        Dim settings As Object = t.GetProperty("Default").GetValue(Nothing)
        ' This check runs after the throw, so it confirms that the failed validation rolled
        ' ProductEntry back, not only that an exception escaped.
        Assert.False(CBool(t.GetProperty("ProductEntry").GetValue(settings)))
    End Sub

End Class
