' The sale a receipt is sent for: built by the invoice entry form (Invoicing3), read by DigitalReceiptForm.
Namespace InvoiceDataTypes
    ''' <summary>
    ''' Plain data with no logic: every amount is a Decimal starting at 0, and nothing checks that
    ''' the parts add up to TotalAmount.
    ''' </summary>
    Public Class InvoiceData
        ''' <summary>
        ''' Lines starts as an empty list, so a sale with no lines can be looped over without a
        ''' Nothing check.
        ''' </summary>
        Public Lines As New List(Of InvoiceModels.InvoiceLine)
        Public TotalAmount As Decimal
        Public VatAmount As Decimal
        Public TaxableAmount As Decimal
        Public CashAmount As Decimal
        Public ElectronicAmount As Decimal
        Public pagatoAltro As Decimal
        Public scontoTotale As Decimal
        Public scontoTotaleLordo As Decimal
        Public importoDetraibileDeducibile As Decimal
        Public scontoAbbuono As Decimal
    End Class
End Namespace

Namespace InvoiceModels
    ''' <summary>
    ''' LineTotal, NetAmount, TaxableAmount and TaxAmount are stored, not derived from Quantity and
    ''' UnitPrice, so the builder must set each one.
    ''' </summary>
    Public Class InvoiceLine
        Public Property Description As String
        Public Property Quantity As Decimal
        Public Property UnitPrice As Decimal
        Public Property PriceWithTax As Decimal
        Public Property LineTotal As Decimal
        Public Property NetAmount As Decimal
        Public Property TaxableAmount As Decimal
        Public Property TaxAmount As Decimal
        Public Property DiscountAmount As Decimal
        Public Property DiscountPercent As Decimal
        Public Property VatCode As String
        Public Property MainArticle As String
    End Class
End Namespace
