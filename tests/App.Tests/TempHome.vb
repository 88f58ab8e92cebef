' 設定・レジストリ（Mono は ~/.mono/registry）に触れるテスト用の一時 HOME
Public NotInheritable Class TempHome
    Implements IDisposable

    Private ReadOnly oldHome As String = Environment.GetEnvironmentVariable("HOME")
    Public ReadOnly Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "apptests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        IO.Directory.CreateDirectory(Path)
        Environment.SetEnvironmentVariable("HOME", Path)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("HOME", oldHome)
        Try
            IO.Directory.Delete(Path, True)
        Catch
        End Try
    End Sub
End Class
