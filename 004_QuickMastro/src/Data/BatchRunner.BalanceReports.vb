Namespace Data
Partial Module BatchRunner
    ''' <summary>Opens the bookings table the deposit check (BalanceReports) queries after the invoices; like the other named openers.</summary>
    Public Function RunLookupPass(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("RunLookupPass", mode, askUser) > 0
    End Function
End Module
End Namespace
