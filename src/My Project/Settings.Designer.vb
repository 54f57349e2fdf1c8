Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The program's settings: the connection string points at this machine's SQL Server (the stand-in in
    ''' stubs/ during tries and tests); the user-scoped values are saved when the program ends.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14330;Initial Catalog=dalvivio;User ID=sa;Password=dalvivio")>
        Public ReadOnly Property ConnectionString() As String
            Get
                Return CType(Me("ConnectionString"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DALVIVIO")>
        Public ReadOnly Property SoftwareType() As String
            Get
                Return CType(Me("SoftwareType"), String)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property MailClient() As String
            Get
                Return CType(Me("MailClient"), String)
            End Get
            Set(ByVal value As String)
                Me("MailClient") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DokumentDir() As String
            Get
                Return CType(Me("DokumentDir"), String)
            End Get
            Set(ByVal value As String)
                Me("DokumentDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property PreViewDir() As String
            Get
                Return CType(Me("PreViewDir"), String)
            End Get
            Set(ByVal value As String)
                Me("PreViewDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property SaveDir() As String
            Get
                Return CType(Me("SaveDir"), String)
            End Get
            Set(ByVal value As String)
                Me("SaveDir") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.DALVIVIO.My.MySettings
            Get
                Return Global.DALVIVIO.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
