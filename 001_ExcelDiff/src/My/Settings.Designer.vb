Option Strict On
Option Explicit On

' My.Settings（Settings.settings から）：ユーザー設定
Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        ' SaveMySettingsOnExit のとき終了時に保存する
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
#If _MyType = "WindowsForms" Then
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property ProductEntry() As Boolean
            Get
                Return CType(Me("ProductEntry"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ProductEntry") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property ProductVer() As Integer
            Get
                Return CType(Me("ProductVer"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ProductVer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ProductId() As String
            Get
                Return CType(Me("ProductId"), String)
            End Get
            Set(ByVal value As String)
                Me("ProductId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LicenseKey() As String
            Get
                Return CType(Me("LicenseKey"), String)
            End Get
            Set(ByVal value As String)
                Me("LicenseKey") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property InstallDate() As Date
            Get
                Return CType(Me("InstallDate"), Date)
            End Get
            Set(ByVal value As Date)
                Me("InstallDate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property ExcelVer() As Double
            Get
                Return CType(Me("ExcelVer"), Double)
            End Get
            Set(ByVal value As Double)
                Me("ExcelVer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("568, 259")>
        Public Property FrmOpen_size() As Global.System.Drawing.Size
            Get
                Return CType(Me("FrmOpen_size"), Global.System.Drawing.Size)
            End Get
            Set(ByVal value As Global.System.Drawing.Size)
                Me("FrmOpen_size") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("648, 367")>
        Public Property FrmBatchDiff_size() As Global.System.Drawing.Size
            Get
                Return CType(Me("FrmBatchDiff_size"), Global.System.Drawing.Size)
            End Get
            Set(ByVal value As Global.System.Drawing.Size)
                Me("FrmBatchDiff_size") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property cmbFile1_items() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cmbFile1_items"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("cmbFile1_items") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property cmbFile2_items() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cmbFile2_items"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("cmbFile2_items") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property cmbFilter_item() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("cmbFilter_item"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As Global.System.Collections.Specialized.StringCollection)
                Me("cmbFilter_item") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property chkSubFolder_Checked() As Boolean
            Get
                Return CType(Me("chkSubFolder_Checked"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("chkSubFolder_Checked") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property chkSkipHiddenFiles_Checked() As Boolean
            Get
                Return CType(Me("chkSkipHiddenFiles_Checked"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("chkSkipHiddenFiles_Checked") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property chkIgnoreUpdateProject_Checked() As Boolean
            Get
                Return CType(Me("chkIgnoreUpdateProject_Checked"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("chkIgnoreUpdateProject_Checked") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property chkLinkSheetPage_Checked() As Boolean
            Get
                Return CType(Me("chkLinkSheetPage_Checked"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("chkLinkSheetPage_Checked") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://update.product.example/cgi-bin/ExcelDiff_V5.cgi")>
        Public ReadOnly Property UpdateServerUrl() As String
            Get
                Return CType(Me("UpdateServerUrl"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("ftp://errors.example/")>
        Public ReadOnly Property ErrorUploadUrl() As String
            Get
                Return CType(Me("ErrorUploadUrl"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property ErrorUploadUser() As String
            Get
                Return CType(Me("ErrorUploadUser"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property ErrorUploadPassword() As String
            Get
                Return CType(Me("ErrorUploadPassword"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
