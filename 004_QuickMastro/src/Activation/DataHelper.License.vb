Namespace CodeValues
Partial Module DataHelper
    ''' <summary>
    ''' The start's "licence active" check after the licence dialog: the dialog must have left an
    ''' activation code, and the version date must not be past the 90-day grace period that the
    ''' licence loop allows (LicenseChecks.FailureCount is the days left to it).
    ''' </summary>
    Public Function CheckLicense() As Boolean
        Return Activation.LicenseChecks.ActivationCode.Trim <> "" AndAlso Activation.LicenseChecks.FailureCount >= -90
    End Function
End Module
End Namespace
