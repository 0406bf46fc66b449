Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>A grid amount as the Decimal the tax-rate totals add up, rounded to the cent.</summary>
    Public Function format_Import_Simbol(amount As Double) As Decimal
        Return Math.Round(CDec(amount), 2)
    End Function
End Module
End Namespace
