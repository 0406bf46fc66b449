' Fills the invoice grid `flexFatture` from three sources: articles picked in a price-list dialog,
' a bulk discount on rows above a minimum amount, and fixed-width records copied from an import
' form. Each writes cells by fixed column index. Article selection also keeps `RateTable` in step,
' row for row. Table reads go through a current-area cursor (`sx_Select`, `sx_Seek`,
' `sx_GetString`, `sx_Skip`), so code that switches to another area must reselect the article area
' before reading it again. Both import paths stop at a row cap near 1480 and close their tables
' when they finish. The discount and record-import paths then recalculate the totals.
Imports Apollo.ApolloAPI
Imports DGVPrinterHelper
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports System.Math
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports System.Net.Mime.MediaTypeNames
Imports App.PriceLists
Imports AmountTools
Imports ConversionImport
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Lets the user pick one or more articles for grid row nRiga and expands each into a header
    ''' row followed by child rows read from the article area. It returns the row the grid cursor
    ''' should move to next. The `_suppressWarnings` flag blocks re-entry while this runs: a nested
    ''' call skips the body and returns the Integer default, 0.
    ''' </summary>
    Private Function SelectInvoiceRow(nRiga As Integer, bResetCodice As Boolean) As Integer
        If _suppressWarnings = False Then
            _suppressWarnings = True
            '-----------------------------------------
            Dim cOldRow As Integer
            Dim cCodArti As String = ""
            Dim cDesArti As String
            Dim cCodListino As String
            Dim cStockArticolo As String
            Dim cOkStock As String
            Dim cTipoVendita As String
            Dim nImportoIva As Short
            Dim nValoreIva As Decimal
            Dim nPrezzoArticolo As Decimal
            Dim cAliquota As String = ""
            Dim cCodiceCliente As String
            Dim cCodColore As String
            Dim cValore As String
            Dim cIvaPredf As String
            Dim cRigaSupp As String = ""
            Dim iRowSupp As Integer = 0
            Dim nQtaRicevute As Integer
            Dim nQtaScaricate As Decimal
            Dim nCoeffQta As Decimal
            Dim bSelezionati As Boolean
            Dim iArticolo As Integer
            'Prendo il codice se esiste
            Dim cCodice As String
            cOldRow = nRiga
            ' The code is trimmed for the blank test. If it is blank, the raw cell text is read
            ' back so the dialog still gets the cell's untrimmed content.
            cCodice = flexFatture.TextMatrix(nRiga, 0)
            cCodice = Trim(cCodice)
            If Trim(cCodice) = "" Then
                cCodice = flexFatture.TextMatrix(nRiga, 0)
            End If
            Dim cFrmList As New PriceListForm
            With cFrmList
                .DecimalPlaces = ActionKind
                ' Pads or cuts the code to exactly 13 characters, so "AB1" becomes "AB1" plus ten
                ' spaces and a 15-character code loses its last two.
                AppState.CurrentCode = Mid(Trim(cCodice) + Space(13), 1, 13)
                AppState.CurrentDescription = StringTable.GetString2(30560)
                AppState.SelectAll = False
                cCodiceCliente = Trim(txtCliente.Text)
                ' With a customer code filled in, the dialog opens with its customer price-list
                ' frame shown and ticked for that customer and its account description.
                If cCodiceCliente <> "" Then
                    .FrameListino.Visible = True
                    .chkListino.Checked = True
                    .txtCodCliente.Text = cCodiceCliente
                    .lblDeskCliente.Text = mskDeskConto.Text
                End If
                ' Replacing the starting code with the string-table value 30560 discards the
                ' cell's code as the dialog's starting filter.
                If bResetCodice = True Then
                    AppState.CurrentCode = StringTable.GetString2(30560)
                End If
                .AccountCode = AppState.CurrentCode
                .Description2 = AppState.CurrentDescription
                .AllSelected = AppState.SelectAll
                .FoundCode = ""
                .EnableMultiFrame()
                .UpdateGroupFilter()
                ' The dialog is shown only on this branch. It first filters on the raw cell code,
                ' then falls back to the 30560 value when that filter matches no rows.
                If .Description2 = StringTable.GetString2(30560) Then
                    AppState.CurrentCode = cCodice
                    .AccountCode = cCodice
                    .UpdateGroupFilter()
                    'Se lista vuota prendo tutti gli articoli (fine della lista)
                    If .FlexConti.RowCount() = 0 Then
                        AppState.CurrentCode = StringTable.GetString2(30560)
                        .AccountCode = StringTable.GetString2(30560)
                        .UpdateGroupFilter()
                    End If
                    .ShowDialog()
                End If
                ' The dialog's result is kept in a Short and compared with `Keys.Escape` after the
                ' dialog has been closed and disposed.
                nImportoIva = .ResultCode
                ' A single choice gives one article with a count of 1 and takes its rate from
                ' `FoundCode`. A multiple choice takes its count from `DisplayOrder` and reads
                ' each article's code from `AppState.ColumnHeaders` inside the loop.
                If .ConfirmOnSelect = False Then
                    cCodArti = Mid(Trim(.AccountCode) + Space(13), 1, 13)
                    cAliquota = .FoundCode
                    nQtaRicevute = 1
                    bSelezionati = False
                Else
                    bSelezionati = True
                    nQtaRicevute = .DisplayOrder
                End If
            End With
            cFrmList.Close()
            cFrmList.Dispose()
            ' On Escape the cell is set to string 480 and the original row is returned, before any
            ' table is opened.
            If nImportoIva = Keys.Escape Then
                flexFatture.TextMatrix(nRiga, 0) = StringTable.GetString2(480)
                _suppressWarnings = False
                Return nRiga
            End If
            ' `iRowSupp` is the running write position; `nRiga` marks the header row of the
            ' article being expanded.
            iRowSupp = nRiga
            flexFatture.TextMatrix(iRowSupp, 0) = cCodArti
            ' Opens the two areas read below: the article area, and the area selected through
            ' `BatchRunner.Counter64` for customer prices. Both are closed after the loop.
            BatchRunner.RunPrimaryIndexedBatch("", True)
            BatchRunner.OpenReportExtraColumnAFTable("", True)

            ' With multiple selection, `nRiga` is moved to the current write position on each
            ' pass. Each article's first row is therefore written as a header directly after the
            ' previous article's rows.
            For iArticolo = 1 To nQtaRicevute
                'Vado alla riga di partenza
                If bSelezionati = True Then
                    cCodArti = AppState.ColumnHeaders(iArticolo)
                    nRiga = iRowSupp
                End If
                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ' An article code not found in the article area is skipped without writing a row.
                If sx_Seek(cCodArti) = 0 Then Continue For
                cCodColore = sx_GetString(StringTable.GetString2(31190)).Trim
                ' Articles whose field 31190 starts with the 31202 value are written by
                ' `ImportRows` instead of the loop below.
                If Mid(cCodColore, 1, 2) = StringTable.GetString2(31202) Then
                    ImportRows(cCodArti, iRowSupp, nRiga, cRigaSupp)
                    Continue For
                End If
                Do
                    ' More than 1480 written rows stops this article with a critical message, but
                    ' the remaining selected articles are still tried.
                    If iRowSupp > 1480 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Exit Do
                    End If
                    sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    cValore = sx_GetString(StringTable.GetString2(31266))
                    ' Records for one article are contiguous after the seek. Reading stops at the
                    ' first record whose field 31266 differs from the selected code.
                    If cCodArti <> cValore Then
                        Exit Do
                    End If
                    cStockArticolo = sx_GetString(StringTable.GetString2(31282))
                    nPrezzoArticolo = sx_GetDouble(StringTable.GetString2(28878))
                    cIvaPredf = sx_GetString(StringTable.GetString2(30308)).Trim
                    cOkStock = sx_GetString(StringTable.GetString2(31298))
                    cDesArti = AppHelpers.CleanText(sx_GetString(StringTable.GetString2(31320)))
                    cCodListino = sx_GetString(StringTable.GetString2(31342))
                    ' `Str(Val(...))` turns the field into a number string with a leading space
                    ' for non-negative values, e.g. "3" becomes " 3". Any negative result is
                    ' replaced by string 16796 just below.
                    cTipoVendita = Str(Val(sx_GetString(StringTable.GetString2(29026))))
                    cCodColore = sx_GetString(StringTable.GetString2(31190))
                    nValoreIva = sx_GetDouble(StringTable.GetString2(45670))
                    nQtaScaricate = sx_GetDouble(StringTable.GetString2(45692))
                    nCoeffQta = sx_GetDouble(StringTable.GetString2(45714))

                    If Val(cTipoVendita) < 0 Then
                        cTipoVendita = StringTable.GetString2(16796)
                    End If

                    ' The customer key is a prefix plus `CurrencyIso` when a currency is set,
                    ' otherwise the customer text box. A non-blank default VAT box overrides the
                    ' article's own VAT code.
                    sx_Select(CShort(BatchRunner.Counter64))
                    If CurrencyIso <> "" Then
                        cCodiceCliente = StringTable.GetString2(31362) & CurrencyIso
                    Else
                        cCodiceCliente = txtCliente.Text
                    End If
                    If Trim(txtCodIVAPredf.Text) <> "" Then
                        cIvaPredf = txtCodIVAPredf.Text
                    End If
                    ' A matching customer-plus-article record replaces the article's price with
                    ' the customer's price from field 31378.
                    If sx_Seek(cCodiceCliente & cCodArti) Then
                        nPrezzoArticolo = sx_GetDouble(StringTable.GetString2(31378))
                    End If
                    ' Verifica Colore
                    If Mid(cCodColore, 1, 2) = StringTable.GetString2(31394) Then
                        ' `cValore`, which was read as the record's code, is what goes into column
                        ' 0 of the header row. This branch replaces it with the 30530 value.
                        cValore = StringTable.GetString2(30530)
                    End If
                    sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    ' Only the header row gets real data. Every later row of the same article is
                    ' filled with placeholder values from the string table.
                    If iRowSupp = nRiga Then
                        RateTable(iRowSupp, 1) = cCodArti
                        RateTable(iRowSupp, 2) = AmountFormatter.NormalizeDecimalText(nValoreIva)
                        RateTable(iRowSupp, 3) = AmountFormatter.NormalizeDecimalText(nQtaScaricate)
                        ' imposto nella prima riga il codice articolo padre - colore(cValore)
                        flexFatture.TextMatrix(iRowSupp, 0) = cValore
                        flexFatture.TextMatrix(iRowSupp, 2) = StringTable.GetString2(16796)
                        If Mid(cCodColore, 1, 2) = StringTable.GetString2(31394) Then
                            flexFatture.TextMatrix(iRowSupp, 2) = ""
                            cTipoVendita = StringTable.GetString2(1580)
                        End If
                        flexFatture.TextMatrix(iRowSupp, 3) = cDesArti
                        ' Column 4 shows the price with `AppState.PaymentTermsDays` decimals,
                        ' while column 5 always uses two. For example, with 3 decimals the price
                        ' 12.5 appears as 12.500 and 12.50.
                        flexFatture.TextMatrix(iRowSupp, 4) = AmountFormatter.FormatDecimal(nPrezzoArticolo, AppState.PaymentTermsDays)
                        flexFatture.TextMatrix(iRowSupp, 5) = AmountFormatter.FormatDecimal(nPrezzoArticolo, 2)
                        flexFatture.TextMatrix(iRowSupp, 6) = cIvaPredf
                        flexFatture.TextMatrix(iRowSupp, 7) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(iRowSupp, 11) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(iRowSupp, 12) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(iRowSupp, 13) = cTipoVendita
                        ' When the VAT code's numeric value is 0, column 7 takes the rate from the
                        ' dialog. In a multiple selection that rate is still the empty string set
                        ' at declaration.
                        If Val(cIvaPredf) = 0 Then
                            flexFatture.TextMatrix(iRowSupp, 7) = cAliquota
                        End If
                    Else
                        ' Child rows also blank the `RateTable` entries, so `RateTable` carries
                        ' article data only on header rows.
                        RateTable(iRowSupp, 1) = StringTable.GetString2(30530)
                        RateTable(iRowSupp, 2) = StringTable.GetString2(1580)
                        RateTable(iRowSupp, 3) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(iRowSupp, 0) = StringTable.GetString2(30530)
                        flexFatture.TextMatrix(iRowSupp, 2) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(iRowSupp, 3) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(iRowSupp, 4) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(iRowSupp, 5) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(iRowSupp, 6) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(iRowSupp, 7) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(iRowSupp, 9) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(iRowSupp, 10) = StringTable.GetString2(1580)
                        flexFatture.TextMatrix(iRowSupp, 11) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(iRowSupp, 12) = StringTable.GetString2(480)
                        flexFatture.TextMatrix(iRowSupp, 13) = StringTable.GetString2(480)
                    End If
                    ' Columns 1 and 8 are written on every row, header or child, from the current
                    ' record.
                    flexFatture.TextMatrix(iRowSupp, 1) = cStockArticolo
                    flexFatture.TextMatrix(iRowSupp, 8) = cCodListino
                    ' EOF is tested after the increment, so iRowSupp moves past the last written
                    ' row.
                    sx_Skip(1)
                    iRowSupp = iRowSupp + 1
                    If sx_Eof() Then Exit Do
                Loop
                ' With setting 0 or 4 the cursor goes to the row after the last written row. Any
                ' other value returns it to the starting row.
                If CDbl(AppState.RecentFiles(ActionKind)) = 4 Or CDbl(AppState.RecentFiles(ActionKind)) = 0 Then
                    ' Both branches also reset the cursor column to the code column.
                    flexFatture.NextCurrentRow() = iRowSupp
                    flexFatture.NextCurrentCol() = 0
                Else
                    flexFatture.NextCurrentRow() = cOldRow
                    flexFatture.NextCurrentCol() = 0
                End If
            Next iArticolo
            ' Each area must be selected before `sx_Close`, because the close acts on the current
            ' area.
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            sx_Close()
            sx_Select(CShort(BatchRunner.Counter64))
            sx_Close()
            '-----------------------------------------
            _suppressWarnings = False
            ' Returns the row chosen by the last article's cursor placement, not necessarily
            ' nRiga.
            Return flexFatture.NextCurrentRow
        End If
    End Function

    ''' <summary>
    ''' Writes the discount percentage into column 11 of every coded row whose column 5 value
    ''' reaches the minimum amount, then recalculates the totals.
    ''' </summary>
    Private Sub ApplyDiscountToRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSconto.Click
        ' A blank or non-numeric minimum gives 0 through `Val`, so every coded row with a
        ' non-negative value qualifies.
        Dim dImporto As Decimal = Val(txtImpMinSconto.Text)
        Dim dValoreRiga As Decimal
        Dim iContaRighe As Integer
        Dim cPerc As String
        Dim cCodIVA As String
        Dim cScontoRiga As String
        Dim bOkSconto As Boolean
        ' The percentage passes through `Val` before normalising, so text such as "10abc" becomes
        ' 10 and a blank box gives 0.
        cPerc = Val(txtAliqSconto.Text)
        cCodIVA = AmountFormatter.NormalizeDecimalText(cPerc)
        With flexFatture
            For iContaRighe = 0 To .RowCount() - 1
                If Trim(.TextMatrix(iContaRighe, 0)) <> "" Then
                    ' Column 5 is rounded to two decimals before the comparison. With a minimum of
                    ' 100, a value of 99.996 rounds to 100.00 and gets the discount.
                    dValoreRiga = Val(AmountFormatter.RoundToDecimals(.TextMatrix(iContaRighe, 5), 2))
                    cScontoRiga = Trim(.TextMatrix(iContaRighe, 11))
                    bOkSconto = False
                    ' With the checkbox ticked, rows that already have a column 11 discount keep
                    ' it. With it clear, every qualifying row is overwritten.
                    If chkScontoNonApplicato.Checked = True And cScontoRiga <> "" Then
                        bOkSconto = True
                    End If
                    If dValoreRiga >= dImporto And bOkSconto = False Then
                        .TextMatrix(iContaRighe, 11) = cCodIVA
                    End If
                End If
            Next iContaRighe
        End With
        ' Runs once after all rows are updated, so totals reflect every changed discount.
        RecalculateTotals(False)
    End Sub

    ''' <summary>
    ''' Copies records loaded in the import form into the grid, starting at the first row with an
    ''' empty code. It then runs the invoice adjustments and totals and moves the cursor to the next
    ''' empty row.
    ''' </summary>
    Private Sub FillGridFromRecords(ByRef Ctrl As ImportForm, cQuantita_ As Integer, cTipoPag_Front As String, Optional ByVal cSubCodTP As String = "S", Optional ByVal cDescr As String = "")
        Dim iRowsFatture As Integer
        Dim cesSelecRow_ As Short
        Dim cValore As String
        Dim oContaLista As Object
        Dim iContaLista As Integer
        Dim iContaRighe As Integer
        Dim cCodArti As String
        Dim cDesArti As String
        Dim Percentuale As String
        Dim PercentualeProm As String
        Dim Scaglione As String
        Dim tipoScaglione As String
        Dim valScaglione As String
        Dim Prezzo As Decimal
        Dim MargineP As String
        Dim MargineU As String
        Dim numMargine As String
        Dim Ivato As String
        Dim ScontoPercFisso As String
        Dim ChiaveList As String
        Dim i As Integer
        Dim VsDettaglioLotti As String
        Dim Lotti_costo(1480) As String
        Dim Lotti_qta(1480) As Decimal
        Dim Lotti_giac(1480) As Integer
        Dim Result As Short
        Dim iValoreIvatoNew As String
        Dim cRowInCollection As String
        Dim PercSconto As Integer
        ' `CopyLoadedData` returns the record count and fills the arrays from index 1 upward.
        ' `Lotti_costo` holds each record as one fixed-width string, `Lotti_qta` the price and
        ' `Lotti_giac` an integer value.
        Result = Ctrl.CopyLoadedData(VsDettaglioLotti, cCodArti, cDesArti, Lotti_costo, Lotti_qta, Lotti_giac)
        cRowInCollection = cQuantita_.ToString(StringTable.GetString2(894))
        cValore = cRowInCollection
        cesSelecRow_ = CShort(flexFatture.RowCount())
        ' Writing starts at the first row with an empty code. If there is none, the import stops
        ' as it does at the row cap.
        For oContaLista = 0 To flexFatture.RowCount() - 1
            If Trim(flexFatture.TextMatrix(oContaLista, 0)) = "" Then
                cesSelecRow_ = oContaLista
                Exit For
            End If
        Next
        If cesSelecRow_ >= flexFatture.RowCount() Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & CStr(1480) & StringTable.GetString2(91358), MsgBoxStyle.Information, StringTable.GetString2(1720))
            sx_CloseAll()
            Return
        End If
        ' A multiplier of 1 leaves the column 2 value at positions 161-167 unchanged.
        PercSconto = 1
        For i = 1 To Result
            ChiaveList = Lotti_costo(i)
            ' Fixed-width layout: code at 1-13, description at 14-83, then the numeric fields at
            ' the offsets read below. A record with a blank code writes nothing and uses no grid
            ' row.
            Ivato = Trim(Mid(ChiaveList, 1, 13))
            Percentuale = Trim(Mid(ChiaveList, 14, 70))
            valScaglione = ""
            Scaglione = ""
            iValoreIvatoNew = ""
            tipoScaglione = ""
            ScontoPercFisso = StringTable.GetString2(1580)
            PercentualeProm = ""
            MargineP = ""
            numMargine = ""
            MargineU = StringTable.GetString2(1580)
            Prezzo = 0
            If Ivato <> "" Then
                Prezzo = Lotti_qta(i)
                ' `Val` reads the leading number of each slice and ignores trailing text, so "
                ' 125.5xx" gives 125.5, shown as 125.50.
                valScaglione = AmountFormatter.FormatDecimal(Val(Mid(ChiaveList, 84, 16)), 2)
                ' A non-zero number at 100-109 is truncated to an integer, e.g. 12.7 becomes "12",
                ' and the margin at 137-152 is formatted to two decimals. A zero or non-numeric
                ' slice is copied as raw text, with the margin slice untrimmed.
                If Val(Mid(ChiaveList, 100, 10)) <> 0 Then
                    Scaglione = Int(Val(Mid(ChiaveList, 100, 10)))
                    MargineP = AmountFormatter.FormatDecimal(Val(Mid(ChiaveList, 137, 16)), 2)
                Else
                    Scaglione = Trim(Mid(ChiaveList, 100, 10))
                    MargineP = Mid(ChiaveList, 137, 16)
                End If
                iValoreIvatoNew = AmountFormatter.NormalizeDecimalText(Val(Mid(ChiaveList, 161, 7)) * PercSconto)
                tipoScaglione = Trim(Mid(ChiaveList, 115, 5))
                ' The single-character flags at 120 and 160 map to one of two string-table values:
                ' an exact match with the 1580 value keeps that value, and anything else becomes
                ' the 16796 value.
                If Mid(ChiaveList, 120, 1) = StringTable.GetString2(1580) Then
                    ScontoPercFisso = StringTable.GetString2(1580)
                Else
                    ScontoPercFisso = StringTable.GetString2(16796)
                End If
                ' Formatted with `AppState.PaymentTermsDays` decimals, matching column 4 as
                ' written by `SelectInvoiceRow`.
                PercentualeProm = AmountFormatter.FormatDecimal(Val(Mid(ChiaveList, 121, 16)), AppState.PaymentTermsDays)
                numMargine = Trim(Mid(ChiaveList, 153, 7))
                If Mid(ChiaveList, 160, 1) = StringTable.GetString2(1580) Then
                    MargineU = StringTable.GetString2(1580)
                Else
                    MargineU = StringTable.GetString2(16796)
                End If
                flexFatture.TextMatrix(cesSelecRow_, 0) = Ivato
                flexFatture.TextMatrix(cesSelecRow_, 1) = Percentuale
                flexFatture.TextMatrix(cesSelecRow_, 5) = valScaglione
                flexFatture.TextMatrix(cesSelecRow_, 6) = Scaglione
                ' A non-blank default VAT box overwrites the value just written to column 6.
                If Trim(txtCodIVAPredf.Text) <> "" Then
                    flexFatture.TextMatrix(cesSelecRow_, 6) = txtCodIVAPredf.Text
                End If
                flexFatture.TextMatrix(cesSelecRow_, 7) = MargineP
                flexFatture.TextMatrix(cesSelecRow_, 2) = iValoreIvatoNew
                flexFatture.TextMatrix(cesSelecRow_, 3) = tipoScaglione
                flexFatture.TextMatrix(cesSelecRow_, 4) = PercentualeProm
                flexFatture.TextMatrix(cesSelecRow_, 9) = ScontoPercFisso
                flexFatture.TextMatrix(cesSelecRow_, 10) = MargineU
                ' A zero price leaves column 11 empty rather than writing 0.00.
                If Prezzo <> 0 Then
                    flexFatture.TextMatrix(cesSelecRow_, 11) = AmountFormatter.FormatDecimal(Prezzo, 2)
                Else
                    flexFatture.TextMatrix(cesSelecRow_, 11) = ""
                End If
                ' Column 13 is filled only when column 2 holds a non-zero number. `Str` adds a
                ' leading space for non-negative values.
                If Val(flexFatture.TextMatrix(cesSelecRow_, 2)) <> 0 Then
                    flexFatture.TextMatrix(cesSelecRow_, 13) = Str(Lotti_giac(i))
                Else
                    flexFatture.TextMatrix(cesSelecRow_, 13) = ""
                End If
                ' The cap check follows the increment, so the last row written has index 1479.
                cesSelecRow_ = cesSelecRow_ + 1
                ' After the 1480th written row, all tables are closed and the method returns.
                ' ApplyInvoiceAdjustments and RecalculateTotals are run before returning.
                If cesSelecRow_ >= 1480 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & CStr(1480) & StringTable.GetString2(91358), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    sx_CloseAll()
                    ApplyInvoiceAdjustments()
                    RecalculateTotals(False)
                    Return
                End If
            End If
        Next
        ' Closes only the current area, whereas the early exits above close all areas.
        sx_Close()
        iRowsFatture = cesSelecRow_ - 1
        ' Formatta Fatture
        ApplyInvoiceAdjustments()
        RecalculateTotals(False)

        ' Looks for the first empty-code row after the import. If every row is filled, the cursor
        ' stays on row 0.
        iContaRighe = 0
        For iContaLista = 0 To flexFatture.RowCount() - 1
            If Trim(flexFatture.TextMatrix(iContaLista, 0)) = "" Then
                iContaRighe = iContaLista
                Exit For
            End If
        Next
        flexFatture.Row = iContaRighe
        flexFatture.Col = 0
    End Sub
End Class
End Namespace
