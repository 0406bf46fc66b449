Namespace Formatting
Partial Friend Module AmountFormatter
    ''' <summary>
    ''' Amount or quantity text as typed or shown in a grid ("1.234,567") as plain number text
    ''' rounded to the given decimals ("1234.57" for 2): the invoice-entry forms call it to fill
    ''' record fields and to take Val of grid cells.
    ''' </summary>
    Public Function RoundToDecimals(ByVal text As String, ByVal decimals As Short) As String
        Return FormatDecimal(Math.Round(CDec(Val(NormalizeDecimalText(text))), decimals), decimals)
    End Function
End Module
End Namespace
