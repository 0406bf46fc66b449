Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>
    ''' True when the text is a date inside the open accounting period (SessionState.AppState
    ''' CurrencyCode to CurrencySymbol, both dd/mm/yyyy); callers reject the date otherwise.
    ''' </summary>
    Public Function IsValidCode(ByVal text As String) As Boolean
        Dim d As Date = ParseDate(text)
        If d = Date.MinValue Then Return False
        Return d >= ParseDate(SessionState.AppState.CurrencyCode) AndAlso d <= ParseDate(SessionState.AppState.CurrencySymbol)
    End Function
End Module
End Namespace
