Namespace My

    ' Settings of the program, read from the applicationSettings section of its .config file.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default] As MySettings = CType(Synchronized(New MySettings()), MySettings)

        ' Scheme and host (e.g. http://127.0.0.1:8730) put in place of those of the service
        ' endpoints chosen in Form_Main.SetEndPoint. Empty: the endpoints stay as written there.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property EndpointBase As String
            Get
                Return CType(Me("EndpointBase"), String)
            End Get
        End Property

        ' Folder put in front of the working drive letter (on Linux the drive is "/", so the
        ' working paths "<drive>:\..." land under this folder). Empty: the drive alone.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property DriveRoot As String
            Get
                Return CType(Me("DriveRoot"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings As Global.InvioRicSOGEI.My.MySettings
            Get
                Return Global.InvioRicSOGEI.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
