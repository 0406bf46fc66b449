Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>True when the exercise has a previous one (ClientNote is the short year the balance lowers by one for the comparative load).</summary>
    Public Function IsPreviousYearEnabled() As Boolean
        Return Val(SessionState.AppState.ClientNote) > 0
    End Function
End Module
End Namespace
