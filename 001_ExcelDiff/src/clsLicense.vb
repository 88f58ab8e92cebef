Namespace ExcelDiff

Public Class clsLicense

    Public Shared Sub SetLicense(ByVal ver As Integer, ByVal productId As String, ByVal licenseKey As String)
        My.Settings.ProductEntry = True
        My.Settings.ProductVer = ver
        My.Settings.ProductId = productId
        My.Settings.LicenseKey = licenseKey
        ' Settings are assigned first; SetProductEntry checks them and clears ProductEntry again if they do not pass.
        LibExcelDiff.License.SetProductEntry()
    End Sub

End Class
End Namespace
