Namespace LedgerViewer
Partial Class LedgerForm
    ''' <summary>Set by the search callers (InvoiceEntry7, Accounting2) from the search's exclude-opening box.
    ''' LedgerGridModule has no opening-entry rule to apply it to, so the loader does not read it.</summary>
    Public ExcludeOpening As Boolean

    ''' <summary>Clears every search filter the grid loader reads, so only the values set next apply.</summary>
    Public Sub ClearFilters()
        FilterCategory1 = False : FilterCategory2 = False : FilterCategory3 = False : FilterCategory4 = False
        FilterCategory5 = False : FilterCategory6 = False : FilterCategory7 = False
        FilterCauseA = False : FilterCauseB = False : FilterCauseC = False
        AlternateOrder = False : ExcludeOpening = False
        FirstAccount = "" : AccountCode = "" : FirstDate = "" : LastDate = ""
        AmountFrom = "" : AmountTo = "" : FilterCode = "" : FilterValue = ""
    End Sub
End Class
End Namespace
