Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>
    ''' True when a VAT code names a rate, so its rows carry tax: the stock report (StockReports)
    ''' takes a row's tax only for such codes, as it adds tax totals only for codes with Val &lt;&gt; 0.
    ''' </summary>
    Public Function IsTaxableCode(ByVal code As String) As Boolean
        Return Val(Trim(code)) <> 0
    End Function
End Module
End Namespace
