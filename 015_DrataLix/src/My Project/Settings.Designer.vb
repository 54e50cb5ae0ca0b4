Namespace My

    ' Application settings (App.config): the update server's HTTP folder and FTP address.
    ' Their defaults are the vendor's addresses.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.vendor.example/Install/AutoUpdate/")> _
        Public ReadOnly Property UpdateHttp() As String
            Get
                Return CType(Me("UpdateHttp"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("ftp://ftp.vendor.example")> _
        Public ReadOnly Property UpdateFtp() As String
            Get
                Return CType(Me("UpdateFtp"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.DrataLix.My.MySettings
            Get
                Return Global.DrataLix.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
