Namespace Activation
Partial Module LicenseChecks
    ''' <summary>Whether the licensed program may run the feature named featureName (a menu/job code).
    ''' Only a licensed copy may: without a licence every feature is refused, and with showMessage the
    ''' refusal is told to the user.</summary>
    Public Function IsFeatureEnabled(ByVal featureName As String, Optional ByVal showMessage As Boolean = True) As Boolean
        If IsLicensed Then Return True
        If showMessage Then QuickMastro.MsgBoxOverrides.MsgBox(TrialMessage, MsgBoxStyle.Exclamation, AppName)
        Return False
    End Function
End Module
End Namespace
