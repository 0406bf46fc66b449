Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>
    ''' A rounded key or amount as the grids show it, by the rule of FiscalExport's own FormatCode: blank
    ''' gives "", else two decimals with thousands grouping and every dot turned into a comma.
    ''' </summary>
    Public Function FormatCode(ByVal a As String) As String
        a = Trim(a)
        If a = "" Then Return ""
        Return Replace(New QuickMastro.DateFormatter().Format(Val(a), "#,###,###,##0.00"), ".", ",")
    End Function
End Module
End Namespace
