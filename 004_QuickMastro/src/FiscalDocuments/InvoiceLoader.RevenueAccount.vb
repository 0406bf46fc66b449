Namespace FiscalDocuments
Partial Module InvoiceLoader
    Partial Public Class InvoiceLine
        ''' <summary>Revenue account the e-invoice import picked for the line.</summary>
        Public RevenueAccount As String = ""
    End Class
End Module
End Namespace
