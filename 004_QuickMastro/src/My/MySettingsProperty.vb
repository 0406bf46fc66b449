' Exposes the default settings object as My.Settings, and HideModuleName lets callers omit the
' module name.
Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                ' Hands back the Default instance instead of building a new settings object on
                ' each read.
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
