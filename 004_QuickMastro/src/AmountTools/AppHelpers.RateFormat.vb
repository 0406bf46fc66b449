Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>
    ''' Display form of a VAT rate the report grids show: the number with two decimals in the
    ''' current culture, as the callers' CStr wrote it ("10,5" gives "10,50" in an Italian culture);
    ''' text that is not a number comes back unchanged.
    ''' </summary>
    Public Function FormatRate(ByVal rate As String) As String
        Dim d As Decimal
        If Decimal.TryParse(Trim(rate), Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, d) Then
            Return d.ToString("0.00", Globalization.CultureInfo.CurrentCulture)
        End If
        Return rate
    End Function
End Module
End Namespace
