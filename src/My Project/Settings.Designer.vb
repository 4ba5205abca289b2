Namespace My

    ' The program's user settings, with their defaults. Saved on exit (SaveMySettingsOnExit) and
    ' wherever the forms call My.Settings.Save.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property DebugLevel() As Integer
            Get
                Return CType(Me("DebugLevel"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("DebugLevel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LogFileFolder() As String
            Get
                Return CType(Me("LogFileFolder"), String)
            End Get
            Set(ByVal value As String)
                Me("LogFileFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Key() As String
            Get
                Return CType(Me("Key"), String)
            End Get
            Set(ByVal value As String)
                Me("Key") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property RegisteredCompany() As String
            Get
                Return CType(Me("RegisteredCompany"), String)
            End Get
            Set(ByVal value As String)
                Me("RegisteredCompany") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property RegisteredEmail() As String
            Get
                Return CType(Me("RegisteredEmail"), String)
            End Get
            Set(ByVal value As String)
                Me("RegisteredEmail") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DefPublishFolder() As String
            Get
                Return CType(Me("DefPublishFolder"), String)
            End Get
            Set(ByVal value As String)
                Me("DefPublishFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property DefEPUBUseAITCSS() As Boolean
            Get
                Return CType(Me("DefEPUBUseAITCSS"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DefEPUBUseAITCSS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property DefEPUBIncludeIndex() As Boolean
            Get
                Return CType(Me("DefEPUBIncludeIndex"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DefEPUBIncludeIndex") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property EULA() As Boolean
            Get
                Return CType(Me("EULA"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("EULA") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property UpgradeSettings() As Boolean
            Get
                Return CType(Me("UpgradeSettings"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UpgradeSettings") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.renvotor.My.MySettings
            Get
                Return Global.renvotor.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
