' Reads one XML fiscal document from disk into an InvoiceDocument, with its InvoiceLine items and
' an optional VatDetail per line. LoadInvoice loads the file, finds the root element in a
' namespace taken from StringTable, and reaches each value through two nested late-bound
' CallByName lookups whose member names and arguments also come from StringTable. Numeric text is
' parsed with the invariant culture. The three classes only hold data, and the loader must create
' the line list before adding to it. A missing required value or unparsable text throws, so no
' partial document is returned.
Imports System.Globalization
Imports Resources2

Namespace FiscalDocuments
Module InvoiceLoader
    Public Invoices As New List(Of InvoiceDocument)
    ''' <summary>
    ''' XDocument.Load throws on a missing file or malformed XML before any object is built. On
    ''' success, the returned document has a non-null line list, which is empty when the body yields
    ''' no items.
    ''' </summary>
    Public Function LoadInvoice(ByVal filePath As String) As InvoiceDocument
        ' Carica XDocument
        Dim doc As XDocument = XDocument.Load(filePath)
        ' recupera namespace documento
        Dim ns As XNamespace = StringTable.GetString2(1175360)
        ' Carica elemento principale
        Dim root As Object = doc.Element(ns + StringTable.GetString2(2012))
        ' Each value takes two late-bound steps: the inner CallByName invokes a member on root
        ' with a StringTable argument, and the outer one reads a member of that result. If the
        ' inner step yields Nothing, the outer step throws.
        Dim identifier As String = CStr(CallByName(CallByName(root, StringTable.GetString2(1175508), CallType.Get, StringTable.GetString2(397386)), StringTable.GetString2(1175530), CallType.Get))
        ' body is fetched once and reused for every header value and for the item loop below.
        Dim body As Object = CallByName(root, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175562))

        Dim result As InvoiceDocument
        Dim invoice = New InvoiceDocument()
        invoice.SetIdentifier(identifier)

        ' Both identification values stay as text and are not parsed.
        invoice.IvaIdPaese = CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175578)), StringTable.GetString2(1175530), CallType.Get))
        invoice.IvaIdCodice = CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175602)), StringTable.GetString2(1175530), CallType.Get))

        ' With the invariant culture a dot is the decimal separator, so "1234.50" gives 1234.50.
        ' Commas count as group separators, so "1234,50" gives 123450.
        invoice.Imponibile = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(387678)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        invoice.Iva = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175628)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)

        invoice.TotaleResi = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175638)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        invoice.TotaleAnnulli = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175662)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        ' Date.Parse is given no culture here, so the date text is read using the current thread
        ' culture, unlike the decimal values.
        invoice.DataEmissione = Date.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175692)), StringTable.GetString2(1175530), CallType.Get)))

        invoice.ImponibileNonRiscosso = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175722)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        invoice.NonRiscossoFattura = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175768)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        invoice.NonRiscossoPrestazione = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175808)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        invoice.NonRiscossoCessione = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175856)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        invoice.NonRiscossoOmaggio = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175898)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)

        ' The count is parsed as Decimal and then passed to Convert.ToInt32, which rounds half to
        ' even. For example "3" gives 3, "2.5" gives 2 and "3.5" gives 4.
        invoice.NumeroDocCommerciali = Convert.ToInt32(Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(2972)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture))
        invoice.PagatoContanti = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(3016)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        invoice.PagatoElettronico = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(3048)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        invoice.ScontoApagare = Decimal.Parse(CStr(CallByName(CallByName(body, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(1175938)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
        ' result and invoice refer to the same object, so the header values set above are kept.
        result = invoice

        ' The list must exist before GetLines().Add is called in the loop. Without this call
        ' GetLines returns Nothing and the first Add throws.
        result.SetLines(New List(Of InvoiceLine))
        ' Each item returned by the late-bound call is cast to XElement. Items are added in the
        ' order they are enumerated.
        For Each item As XElement In CallByName(body, StringTable.GetString2(1175968), CallType.Get, StringTable.GetString2(1175988))
            Dim line As InvoiceLine
            Dim taxes As Object
            ' Natura uses ?. so a missing element sets it to Nothing, replacing its "" default.
            ' The other three elements are read without a null check, so a missing one throws
            ' NullReferenceException.
            Dim newLine As InvoiceLine = New InvoiceLine() With {
                .Natura = item.Element(StringTable.GetString2(2710))?.Value,
                .ImponibileVendite = Decimal.Parse(item.Element(StringTable.GetString2(1176022)).Value, CultureInfo.InvariantCulture),
                .Resi = Decimal.Parse(item.Element(StringTable.GetString2(1022060)).Value, CultureInfo.InvariantCulture),
                .Annulli = Decimal.Parse(item.Element(StringTable.GetString2(1022072)).Value, CultureInfo.InvariantCulture)
            }
            line = newLine
            ' The tax element is optional. When it is absent, the line's GetVatDetail stays
            ' Nothing, so callers must check for it.
            taxes = item.Element(StringTable.GetString2(266118))
            If taxes IsNot Nothing Then
                ' target is the same object as line, so the VAT detail set on it is carried by the
                ' line added below.
                Dim target As InvoiceLine = line
                Dim vat As VatDetail = New VatDetail()
                vat.AliquotaIVA = Decimal.Parse(CStr(CallByName(CallByName(taxes, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(2912)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
                vat.Imposta = Decimal.Parse(CStr(CallByName(CallByName(taxes, StringTable.GetString2(1175544), CallType.Get, StringTable.GetString2(2938)), StringTable.GetString2(1175530), CallType.Get)), CultureInfo.InvariantCulture)
                target.SetVatDetail(vat)
            End If
            ' The line is added to the list that was created with SetLines above.
            result.GetLines().Add(line)
        Next
        Return result
    End Function

    ''' <summary>
    ''' LoadInvoice fills the identifier, the lines and the Iva… through ScontoApagare properties.
    ''' The public fields keep their initial values unless other code sets them.
    ''' </summary>
    Public Class InvoiceDocument

        Private identifierValue As String
        ''' <summary>
        ''' This is Nothing until SetLines is called, and GetLines returns the same list instance,
        ''' not a copy.
        ''' </summary>
        Private linesValue As List(Of InvoiceLine)

        Public CustomerName As String
        Public CustomerTaxCode As String
        Public IsActive As Boolean = True
        Public Notes As String = ""
        Public IsReverseCharge As Boolean = False
        Public Reference As String = ""
        Public Description As String = ""
        Public Amount As Double = 0
        ''' <summary>
        ''' -1 is the initial value until a record id is assigned.
        ''' </summary>
        Public RecordId As Long = -1

        Public Function GetIdentifier() As String
            Return identifierValue
        End Function

        Public Sub SetIdentifier(ByVal value As String)
            identifierValue = value
        End Sub

        Public Property IvaIdPaese() As String
        Public Property IvaIdCodice() As String
        Public Property Imponibile() As Decimal
        Public Property Iva() As Decimal
        Public Property TotaleResi() As Decimal
        Public Property TotaleAnnulli() As Decimal
        Public Property DataEmissione() As Date
        Public Property ImponibileNonRiscosso() As Decimal
        Public Property NonRiscossoFattura() As Decimal
        Public Property NonRiscossoPrestazione() As Decimal
        Public Property NonRiscossoCessione() As Decimal
        Public Property NonRiscossoOmaggio() As Decimal
        Public Property NumeroDocCommerciali() As Integer
        Public Property PagatoContanti() As Decimal
        Public Property PagatoElettronico() As Decimal
        Public Property ScontoApagare() As Decimal

        Public Function GetLines() As List(Of InvoiceLine)
            Return linesValue
        End Function

        Public Sub SetLines(ByVal value As List(Of InvoiceLine))
            linesValue = value
        End Sub

    End Class
    ''' <summary>
    ''' LoadInvoice fills Natura and the three amounts, and attaches a VatDetail only when the item
    ''' has a tax element.
    ''' </summary>
    Public Class InvoiceLine
        Private vatDetailValue As VatDetail

        Public Description As String = ""
        Public Unit As String = ""
        Public Code As String = ""
        Public Remark As String = ""

        ''' <summary>
        ''' The "" default is overwritten by the loader, with Nothing when the element is missing.
        ''' </summary>
        Public Property Natura() As String = ""
        Public Property ImponibileVendite() As Decimal = Decimal.Zero
        Public Property Resi() As Decimal = Decimal.Zero
        Public Property Annulli() As Decimal = Decimal.Zero

        Public Function GetVatDetail() As VatDetail
            Return vatDetailValue
        End Function

        Public Sub SetVatDetail(ByVal value As VatDetail)
            vatDetailValue = value
        End Sub
    End Class
    ''' <summary>
    ''' Both values default to zero. The loader sets them from text parsed with the invariant
    ''' culture.
    ''' </summary>
    Public Class VatDetail
        Public Property AliquotaIVA() As Decimal = Decimal.Zero
        Public Property Imposta() As Decimal = Decimal.Zero
    End Class
End Module
End Namespace
