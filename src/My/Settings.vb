Namespace My

    ''' <summary>
    ''' The settings are kept by the provider in stubs/Settings, because Mono's own loses the default
    ''' of a setting that a session did not read.
    ''' </summary>
    <Global.System.Configuration.SettingsProvider(GetType(Global.WinHost.UserSettingsProvider))> _
    Partial Friend NotInheritable Class MySettings

    End Class
End Namespace
