Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>A stored dd/MM/yyyy (or ddMMyyyy) date as a Date; text that is no such date gives Date.MinValue
    ''' when emptyAsMinValue, else today.</summary>
    Public Function dmyDateFormat(ByVal text As String, ByVal emptyAsMinValue As Boolean) As Date
        Dim d As Date
        If Date.TryParseExact(If(text, "").Trim, {"dd/MM/yyyy", "ddMMyyyy", "d/M/yyyy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        Return If(emptyAsMinValue, Date.MinValue, Today)
    End Function

    ''' <summary>Reads sex ("M"/"F") and date of birth (dd/MM/yyyy) from a 16-character Italian fiscal code.
    ''' The birthplace code (characters 12-15) names a town only through the cadastral register, which the
    ''' program does not hold: birthTown stays empty, and birthProvince is "EE" for a place abroad (Z code).
    ''' Returns False when the code has no such shape.</summary>
    Public Function TryReadEntry(ByVal fiscalCode As String, ByRef sex As String, ByRef birthDate As String, ByRef birthTown As String, ByRef birthProvince As String) As Boolean
        Const months As String = "ABCDEHLMPRST"
        Const omocodia As String = "LMNPQRSTUV"
        Dim cf As String = UCase(Trim(If(fiscalCode, "")))
        If cf.Length <> 16 Then Return False
        Dim digits As Char() = cf.ToCharArray()
        For Each i As Integer In {6, 7, 9, 10, 12, 13, 14}
            If omocodia.IndexOf(digits(i)) >= 0 Then digits(i) = ChrW(48 + omocodia.IndexOf(digits(i)))
        Next
        cf = New String(digits)
        Dim yy, dd As Integer
        Dim mm As Integer = months.IndexOf(cf(8)) + 1
        If mm = 0 OrElse Not Integer.TryParse(cf.Substring(6, 2), yy) OrElse Not Integer.TryParse(cf.Substring(9, 2), dd) Then Return False
        sex = If(dd > 40, "F", "M")
        If dd > 40 Then dd -= 40
        Dim year As Integer = If(2000 + yy > Today.Year, 1900 + yy, 2000 + yy)
        If dd < 1 OrElse dd > Date.DaysInMonth(year, mm) Then Return False
        birthDate = New Date(year, mm, dd).ToString("dd/MM/yyyy")
        birthTown = ""
        birthProvince = If(cf(11) = "Z"c, "EE", "")
        Return True
    End Function
End Module
End Namespace
