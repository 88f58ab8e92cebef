Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = false
            Me.EnableVisualStyles = true
            Me.SaveMySettingsOnExit = true
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ExcelDiff.FrmMainParent
        End Sub

        Public Shared ReadOnly Property UserAppDataPath() As String
            Get
                Return GetFileSystemPath(Environment.SpecialFolder.ApplicationData)
            End Get
        End Property

        Public Shared ReadOnly Property CommonAppDataPath() As String
            Get
                Return GetFileSystemPath(Environment.SpecialFolder.CommonApplicationData)
            End Get
        End Property

        Public Shared ReadOnly Property LocalUserAppDataPath() As String
            Get
                Return GetFileSystemPath(Environment.SpecialFolder.LocalApplicationData)
            End Get
        End Property

        Public Shared ReadOnly Property CommonAppDataRegistry() As Microsoft.Win32.RegistryKey
            Get
                Return GetRegistryPath(Microsoft.Win32.Registry.LocalMachine)
            End Get
        End Property

        Public Shared ReadOnly Property UserAppDataRegistry() As Microsoft.Win32.RegistryKey
            Get
                Return GetRegistryPath(Microsoft.Win32.Registry.CurrentUser)
            End Get
        End Property

        Private Shared Function GetFileSystemPath(ByVal folder As Environment.SpecialFolder) As String
            Dim path As String = String.Format("{0}\{1}\{2}", Environment.GetFolderPath(folder), My.Application.Info.CompanyName, My.Application.Info.ProductName)
            SyncLock GetType(System.Windows.Forms.Application)
                If Not IO.Directory.Exists(path) Then
                    IO.Directory.CreateDirectory(path)
                End If
            End SyncLock
            Return path
        End Function

        Private Shared Function GetRegistryPath(ByVal key As Microsoft.Win32.RegistryKey) As Microsoft.Win32.RegistryKey
            Dim root As String
            If key Is Microsoft.Win32.Registry.LocalMachine Then
                root = "SOFTWARE"
            Else
                root = "Software"
            End If
            Dim subKey As String = String.Format("{0}\{1}\{2}", root, My.Application.Info.CompanyName, My.Application.Info.ProductName)
            Return key.CreateSubKey(subKey)
        End Function
    End Class
End Namespace
