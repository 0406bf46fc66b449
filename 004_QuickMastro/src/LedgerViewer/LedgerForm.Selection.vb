Namespace LedgerViewer
Partial Class LedgerForm
    ''' <summary>True when the search filled in an account or a group: the ledger has something to list.</summary>
    Public Function HasSelection() As Boolean
        Return Trim(AccountCode) <> "" OrElse Trim(FirstAccount) <> ""
    End Function
End Class
End Namespace
