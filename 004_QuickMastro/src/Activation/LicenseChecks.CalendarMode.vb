Namespace Activation
Partial Module LicenseChecks
    ''' <summary>Calendar handling mode of the register import ("Invertito" accepts only the registers
    ''' whose field 5 is "I"); empty is the normal mode.</summary>
    Public mod_gestione_calendario As String = ""
End Module
End Namespace
