Namespace My
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default] As MySettings = CType(Synchronized(New MySettings()), MySettings)

        <Global.System.Configuration.ApplicationScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("https://vendor.example/versions/securedelete-version.txt")>
        Public ReadOnly Property VersionUrl As String
            Get
                Return CStr(Me("VersionUrl"))
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings As Global.SecureDelete.My.MySettings
            Get
                Return Global.SecureDelete.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
