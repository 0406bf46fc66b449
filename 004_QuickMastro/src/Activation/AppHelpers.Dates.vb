Imports System.Globalization

Namespace AmountTools
Partial Module AppHelpers
    Private ReadOnly DateFormats As String() = {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yy", "dd-MM-yyyy", "dd.MM.yyyy", "yyyyMMdd"}

    ''' <summary>
    ''' Reads a date written day first (dd/mm/yyyy, as the masks and the session keep it). Throws
    ''' FormatException when the text is no such date. Every caller passes False (or nothing) as
    ''' the second argument, and it changes nothing.
    ''' </summary>
    Public Function ParseDate(ByVal text As String, Optional ByVal flag As Boolean = False) As Date
        Dim d As Date
        Dim t As String = If(text, "").Trim
        If Date.TryParseExact(t, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Throw New FormatException("Not a date: " & t)
    End Function

    ''' <summary>
    ''' True when the text is a date inside the open accounting period (SessionState.AppState
    ''' CurrencyCode to CurrencySymbol, both dd/mm/yyyy); callers reject the date otherwise.
    ''' </summary>
    Public Function IsValidCode(ByVal text As String) As Boolean
        Dim d, fromDate, toDate As Date
        Try
            d = ParseDate(text)
            fromDate = ParseDate(SessionState.AppState.CurrencyCode)
            toDate = ParseDate(SessionState.AppState.CurrencySymbol)
        Catch ex As FormatException
            Return False
        End Try
        Return d >= fromDate AndAlso d <= toDate
    End Function
End Module
End Namespace
