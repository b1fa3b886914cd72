Option Strict On
Option Explicit On

Namespace My

    'The user settings (port, baud rate, protocol folder) and the application settings (passwords, FTP logins).
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        'My.Application saves the settings at its shutdown (SaveMySettingsOnExit).
        Private Shared addedHandler As Boolean

        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then My.Settings.Save()
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    addedHandler = True
                    AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                End If
                Return defaultInstance
            End Get
        End Property

        'Every user setting is saved with its value: one that still holds its default is given it
        'again, which marks it as set (else Mono writes it with no value).
        Public Overrides Sub Save()
            For Each value As Global.System.Configuration.SettingsPropertyValue In Me.PropertyValues
                If value.Property.Attributes.ContainsKey(GetType(Global.System.Configuration.UserScopedSettingAttribute)) Then value.PropertyValue = value.PropertyValue
            Next
            MyBase.Save()
        End Sub

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property dynComPort() As String
            Get
                Return CType(Me("dynComPort"), String)
            End Get
            Set(value As String)
                Me("dynComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("19200")> _
        Public Property dynBaudrate() As String
            Get
                Return CType(Me("dynBaudrate"), String)
            End Get
            Set(value As String)
                Me("dynBaudrate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property dynPfad() As String
            Get
                Return CType(Me("dynPfad"), String)
            End Get
            Set(value As String)
                Me("dynPfad") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("service")> _
        Public ReadOnly Property PasswordService() As String
            Get
                Return CType(Me("PasswordService"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("admin")> _
        Public ReadOnly Property PasswordAdmin() As String
            Get
                Return CType(Me("PasswordAdmin"), String)
            End Get
        End Property

        'The FTP logins, of the update servers and of the protocol upload: their values stand in
        'ShieldControl.exe.config (App.config) alone.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property FtpUser() As String
            Get
                Return CType(Me("FtpUser"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property FtpPassword() As String
            Get
                Return CType(Me("FtpPassword"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property FtpUploadUser() As String
            Get
                Return CType(Me("FtpUploadUser"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property FtpUploadPassword() As String
            Get
                Return CType(Me("FtpUploadPassword"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ShieldControl.My.MySettings
            Get
                Return Global.ShieldControl.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
