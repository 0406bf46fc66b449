Namespace QuickMastro
Partial Public Class clsFaIndiciReturn
    ''' <summary>Orders entries by sOrdina (account code, then date, then registration number), as the ledger balances list them.</summary>
    Public Shared Function OrdinaPrima(a As clsFaIndiciReturn, b As clsFaIndiciReturn) As Integer
        Return String.CompareOrdinal(a.sOrdina, b.sOrdina)
    End Function
End Class
End Namespace
