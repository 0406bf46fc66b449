Namespace Formatting
    ''' <summary>Fields of a receipt's records that keep the electronic-receipt service's answer (SaveInvoice writes them).</summary>
    Friend Module ReceiptFields
        Public Const TransactionId As String = "IDTRX"
        Public Const ProgressiveNumber As String = "PROGR_DC"
    End Module
End Namespace

Namespace Invoicing3
    Partial Friend Class InvoiceEntryForm
        ''' <summary>Field that holds a receipt's own number once it has been posted (Contabilizza succeeded).</summary>
        Private Const ReceiptReferenceField As String = "RIF_CONT"
    End Class
End Namespace
