' Partial invoice-entry form whose header (supplier, date, document number and type) and line grid
' flexFatture are filled either by hand or from lookup and import dialogs. Articles, imported
' lists and supplier orders are written into the grid from its first row with a blank code column.
' ValidateAndCollectLines later rebuilds the non-blank rows into _invoiceLines. _isBusy is shared
' between handlers as a reentrancy guard, and DocumentNumbers/DocumentSeries record which orders
' were imported. Table reads through the sx_ calls run on one current table that each user opens
' and then closes with sx_Close.
Imports RalveTra.LibDocumentale
Imports RalveTra.Functions
Imports RalveTra.DocumentoCommerciale
Imports System.ComponentModel
Imports UC_FLEXGRID
Imports RalveTra
Imports Apollo.ApolloAPI
Imports Accounting
Imports AmountTools
Imports App.VatDetails
Imports ArticleCostEntry
Imports CodeEntry
Imports ConversionImport
Imports Data
Imports Dialogs
Imports Formatting
Imports SessionState

Namespace InvoiceEntry2
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents chkClientiForni As CheckBox

    ''' <summary>
    ''' Parallel slot arrays, with DocumentSeries(i) holding the series of the order in
    ''' DocumentNumbers(i); slots are filled from index 1 at the first blank entry, so index 0 stays
    ''' unused by the shown code.
    ''' </summary>
    Dim DocumentNumbers(300) As String
    Dim DocumentSeries(300) As String
    Dim _lotValues(3000) As String, _gridCache(2, 100) As String
    ''' <summary>
    ''' Filled from index 1 upward by ValidateAndCollectLines, one entry per grid row that has a
    ''' code, so entry n is the n-th non-blank row and not grid row n.
    ''' </summary>
    Dim _invoiceLines(999) As RecordExporter.StringLayoutTwo, _lineCodes(999) As String, _lineUnits(999) As String
    Dim _lineNotes(3000) As String
    Dim PrimaryPrefix As String = "", SecondaryPrefix As String = "", TertiaryPrefix As String = ""
    Dim LeadingPrefix As String = ""
    Dim DocumentStatus As String = ""
    Dim CurrentCellText As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    ''' <summary>
    ''' A documentType matching none of the four cases leaves all option buttons as they were;
    ''' surrounding spaces are ignored because of Trim.
    ''' </summary>
    Public Sub LoadDocumentHeader(ByVal documentType As String, ByVal supplierCode As String, ByVal supplierName As String, ByVal documentDate As String, ByVal extraInfo As String)
        txtFornitore.Text = supplierCode
        txtDataDoc.Text = documentDate
        txtDeskFornitore.Text = supplierName
        Select Case Trim(documentType)
            Case "ORDINE"
                _OptionNReg_0.Checked = True
            Case "VENDITA"
                _OptionNReg_1.Checked = True
            Case "PREVENTIVO"
                _OptionNReg_2.Checked = True
            Case "PREVIO"
                _OptionNReg_3.Checked = True
        End Select
        ' Set before fetching the number, so the flag is already in place while NextDocumentNumber
        ' runs.
        _importCancelled = True
        Dim mrNumFT As String = NextDocumentNumber()
        ' Closes the current sx_ table once the number has been fetched, before the number is
        ' shown in the box.
        sx_Close()
        InvoiceNumberBox.Text = mrNumFT

    End Sub
    Private Sub EditActiveControlText()
        Dim searchResult As String
        Dim chosenCode As String
        Dim searchText As String
        Dim vatForm As VatRateForm
        ' Reentrancy guard: a second call while the lookup dialog is open returns at once, and
        ' ConfirmAndClose sets the same flag so this lookup cannot start during closing.
        If _isBusy Then Exit Sub
        _isBusy = True
        vatForm = New VatRateForm
        searchText = Me.ActiveControl.Text
        searchText = Replace(searchText, Chr(77) + Chr(122) + Chr(122) + Chr(111), Chr(32))
        vatForm.IsClosing = False
        vatForm.SelectedCode = Trim(searchText)
        ' The literal "CERCA" works as a marker: the dialog below is shown only if PopulateForm
        ' leaves the description still equal to it, otherwise the populated code is taken without
        ' user interaction.
        vatForm.SelectedDescription = "CERCA"
        vatForm.PopulateForm()
        If vatForm.SelectedDescription = "CERCA" Then vatForm.ShowDialog()
        chosenCode = vatForm.SelectedCode
        searchResult = vatForm.SelectedDescription
        ' The active control always receives SelectedCode, even when the dialog was dismissed, so
        ' its text may be replaced by whatever the form last held.
        Me.ActiveControl.Text = chosenCode
        vatForm.Close()
        vatForm.Dispose()
        _isBusy = False
    End Sub

    Private Sub chkVariazNumDoc_CheckStateChanged(sender As Object, e As EventArgs) Handles chkVariazNumDoc.CheckStateChanged

        ' Changes made while the form is hidden, for example during initial loading, do not touch
        ' the number box's state.
        If Me.Visible Then
            If chkVariazNumDoc.Checked Then
                Me.InvoiceNumberBox.CtlEnabled = True
                Me.InvoiceNumberBox.ReadOnly = False
                ' Validation is tied to editability, so the number box is validated only while the
                ' user is allowed to change it.
                InvoiceNumberBox.CausesValidation = True
            Else
                Me.InvoiceNumberBox.CtlEnabled = False
                Me.InvoiceNumberBox.ReadOnly = True
                InvoiceNumberBox.CausesValidation = False
            End If
        End If
    End Sub

    Private Sub AssignSelectedValueToEmptyRow(sender As Object, e As EventArgs) Handles cmdAddArticolo.Click
        Dim rowIndex As Int32, articleForm As ArticleEntryForm, mrCodArt As String

        articleForm = New ArticleEntryForm
        articleForm.SelectedCode = "ART_DIV"
        articleForm.HideSelectButton()
        ' DocumentKind is passed as the article form's DecimalPlaces.
        articleForm.DecimalPlaces = DocumentKind
        articleForm.ShowDialog()
        mrCodArt = articleForm.SelectedCode
        flexFatture.Focus()
        ' An empty choice leaves the grid unchanged, and a full grid with no blank code cell also
        ' drops the chosen code silently.
        If Trim(mrCodArt) <> "" Then
            For rowIndex = 0 To flexFatture.RowCount - 1
                If Trim(flexFatture.TextMatrix(rowIndex, 0)) = "" Then
                    flexFatture.TextMatrix(rowIndex, 0) = mrCodArt
                    Exit For
                End If
            Next
        End If

    End Sub
    Private Sub cmdAddLotti_Click(sender As Object, e As EventArgs) Handles cmdAddLotti.Click
        Dim lotForm As ProductEntryForm
        lotForm = New ProductEntryForm
        lotForm._initialCode = ""
        lotForm._initialUnit = ""
        ' Modal lot entry opened with blank defaults; nothing from the dialog is read back into
        ' this form.
        lotForm.ShowDialog()
    End Sub
    Private Sub ConfirmAndClose(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If MsgBoxOverrides.MsgBox(CaricaMessaggio(6158, 0), MsgBoxStyle.YesNo Or MsgBoxStyle.Information, SessionState.AppState.ProductName) = MsgBoxResult.Yes Then
            _isBusy = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' On failure result is set to 99 and the method exits; on success result is left as the caller
    ''' passed it, so the caller must preset it.
    ''' </summary>
    Private Sub ValidateAndCollectLines(ByRef result As Int16)
        Dim cellCode As String
        Dim rowIndex As Integer, lineCount As Integer, spareCounter As Integer
        Dim warningForm As MessageDialog

        ' The grid is recalculated first so the amounts copied below reflect the latest edits.
        RecalculateGrid()

        If Not IsDate(txtDataDoc.Text) Then
            warningForm = New MessageDialog
            warningForm.lblTesto.Text = CaricaMessaggio(7152, 0)
            txtDataDoc.Focus()
            warningForm.ShowDialog()
            result = 99
            Exit Sub
        End If

        spareCounter = 0 : lineCount = 0 : rowIndex = 0
        With flexFatture
            ' Do...Loop While reads row 0 even on a one-row grid; the condition stops before index
            ' RowCount-1, so the last grid row is never copied.
            Do
                cellCode = Trim(.TextMatrix(rowIndex, 0))
                If Trim(cellCode) <> "" Then
                    lineCount = lineCount + 1
                    _invoiceLines(lineCount).Field1 = (.TextMatrix(rowIndex, 0))
                    _invoiceLines(lineCount).Field2 = .TextMatrix(rowIndex, 1)
                    ' Quantity rounded to the number of decimals configured in
                    ' AppState.ColumnWeights for the current DocumentKind.
                    _invoiceLines(lineCount).Field12 = AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 2), CShort(AppState.ColumnWeights(DocumentKind)))
                    _invoiceLines(lineCount).Field6 = .TextMatrix(rowIndex, 3)
                    _invoiceLines(lineCount).Field3 = AmountFormatter.NormalizeDecimalText(.TextMatrix(rowIndex, 5))
                    _invoiceLines(lineCount).Field4 = .TextMatrix(rowIndex, 6)
                    ' Field10 is normalized as a decimal amount only when Field4 has a non-zero
                    ' numeric value; otherwise the cell text is kept just trimmed.
                    If Val(_invoiceLines(lineCount).Field4) <> 0 Then
                        _invoiceLines(lineCount).Field10 = AmountFormatter.NormalizeDecimalText(.TextMatrix(rowIndex, 7))
                    Else
                        _invoiceLines(lineCount).Field10 = Trim(.TextMatrix(rowIndex, 7))
                    End If
                    ' The column-4 value is rounded using AppState.PaymentTermsDays as the decimal
                    ' count.
                    _invoiceLines(lineCount).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 4), CShort(AppState.PaymentTermsDays))
                    _invoiceLines(lineCount).Field9 = .TextMatrix(rowIndex, 8)
                End If
                rowIndex = rowIndex + 1
            Loop While rowIndex < .RowCount - 1
        End With
        ' A grid with no coded rows is rejected with the same 99 result as an invalid date.
        If lineCount = 0 Then
            MsgBoxOverrides.MsgBox(CaricaMessaggio(7198, 4), MsgBoxStyle.Critical, SessionState.AppState.ProductName)
            result = 99
            Exit Sub
        Else
        End If
    End Sub

    Private Sub LoadGroupItems()
        Dim previousGroup As String, groupName As String
        cmbGruppo.Items.Clear()
        previousGroup = ""
        BatchRunner.OpenReportExtraColumnAOTable("", True)
        sx_GoTop()
        Do While sx_Eof = 0
            groupName = sx_GetString(E_GRU)
            ' Only consecutive repeats are skipped, so the combo is free of duplicates only if the
            ' table returns rows grouped by E_GRU.
            If groupName <> previousGroup Then
                cmbGruppo.Items.Add(groupName)
                previousGroup = groupName
            End If
            sx_Skip(1)
        Loop
        sx_Close()
    End Sub

    Private Sub ImportArticlesFromList(sender As Object, e As EventArgs) Handles cmdImportaArticoli.Click
        frm_FT_ImportArticoli.ShowDialog()

        Dim qtyText As String, discountText As String
        Dim unitText As String
        Dim priceText As String, descText As String, codeText As String
        Dim targetRow As Integer
        Dim rowIndex As Integer
        ' Nothing is written unless the import dialog reports confirmation.
        If Not frm_FT_ImportArticoli.ImportConfirmed Then Exit Sub
        For rowIndex = 0 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(rowIndex, 0)) = "" Then
                targetRow = rowIndex
                Exit For
            End If
        Next
        ' Imported columns are reordered into the grid: list 5 goes to grid 2, 4 to 3, 2 to 4, and
        ' 3 to 5.
        For rowIndex = 0 To frm_FT_ImportArticoli.flexLista.RowCount - 1
            codeText = frm_FT_ImportArticoli.flexLista.TextMatrix(rowIndex, 0)
            descText = frm_FT_ImportArticoli.flexLista.TextMatrix(rowIndex, 1)
            discountText = Trim(frm_FT_ImportArticoli.flexLista.TextMatrix(rowIndex, 2))
            priceText = Trim(frm_FT_ImportArticoli.flexLista.TextMatrix(rowIndex, 3))
            unitText = Trim(frm_FT_ImportArticoli.flexLista.TextMatrix(rowIndex, 4))
            qtyText = Trim(frm_FT_ImportArticoli.flexLista.TextMatrix(rowIndex, 5))
            flexFatture.TextMatrix(targetRow, 0) = codeText
            flexFatture.TextMatrix(targetRow, 1) = descText
            flexFatture.TextMatrix(targetRow, 2) = Trim(qtyText)
            flexFatture.TextMatrix(targetRow, 3) = Trim(unitText)
            flexFatture.TextMatrix(targetRow, 4) = Trim(discountText)
            flexFatture.TextMatrix(targetRow, 5) = Trim(priceText)
            targetRow = targetRow + 1
            ' Example: with RowCount 50 and row 47 as the first blank row, a five-row list fills
            ' rows 47 to 49, then targetRow reaches 50, the warning appears and the last two list
            ' rows are not imported.
            If targetRow > flexFatture.RowCount - 1 Then
                MsgBoxOverrides.MsgBox("SUPERATO IL NUMERO DI RIGHE DEL DOC. NON POSSO ANDARE OLTRE. MAX= " + Str(flexFatture.RowCount - 1), vbCritical + vbOKOnly, SessionState.AppState.ProductName)
                Exit For
            End If
        Next rowIndex
        flexFatture.Row = 0
        RecalculateGrid()
    End Sub

    Private Sub ProcessSupplierSelection(sender As Object, e As EventArgs) Handles cmdImportOrdini.Click
        Dim docIndex As Integer, slotIndex As Integer
        Dim series As String
        Dim docType As String
        Dim captionPart As String
        Dim orderNumber As Integer
        Dim ordersForm As ImportForm
        ' A supplier code is required because the order list is loaded for that supplier.
        If Trim(txtFornitore.Text) = "" Then MsgBoxOverrides.MsgBox(CaricaMessaggio(7180, 4), vbInformation + vbOKOnly, SessionState.AppState.ProductName) : Exit Sub
        ordersForm = New ImportForm()
        ordersForm.OperationType = E_DGOEXT
        captionPart = CaricaMessaggio(7190, 0)
        docType = E_DGOEXT
        ordersForm._selectAllEnabled = True
        ordersForm.DialogFilter = InvoiceNumberBox.Text & Resources2.StringTable.GetString2(330)
        ordersForm.SequenceNumber = DocumentKind
        ordersForm.SelectedCode = Me.Name
        ordersForm.LoadCustomerGrid(Trim(txtFornitore.Text))
        ordersForm.Text = CaricaMessaggio(7286, 0) + captionPart + Trim(txtFornitore.Text) + Chr(32) + Trim(txtDeskFornitore.Text)
        ordersForm.ShowDialog()
        ' Two outcomes: a pending search not closed with code 27 loads one document through
        ' FillInvoiceRows; every other outcome walks the selected documents one by one.
        If ordersForm.IsSearchPending And ordersForm.DialogResultCode <> 27 Then
            ' visualizzo articoli
            _isDirty = True
            orderNumber = Val(ordersForm.InvoiceYear)
            series = ordersForm.DocumentNumber
            FillInvoiceRows(ordersForm, orderNumber, docType, CaricaMessaggio(7286, 106), series)
            ordersForm.Close()
            flexFatture.Focus()
            Exit Sub
        Else
            For docIndex = 0 To ordersForm._selectedDocuments.Count - 1
                ' The order number comes from the first five characters of each selected entry and
                ' the series from characters 9 and 10 of the entry at the same index in
                ' _excludedDocuments, so both lists must line up by position.
                orderNumber = Val(Mid(ordersForm._selectedDocuments.Item(docIndex), 1, 5))
                series = Mid(ordersForm._excludedDocuments.Item(docIndex), 9, 2)
                If orderNumber > 0 Then
                    ' Each order is recorded in the first free slot; if all 300 slots are taken
                    ' the order is not recorded, but its lines are still imported below.
                    For slotIndex = 1 To UBound(DocumentNumbers)
                        If Trim(DocumentNumbers(slotIndex)) = "" Then
                            DocumentNumbers(slotIndex) = orderNumber
                            DocumentSeries(slotIndex) = series
                            _hasAssignments = True
                            Exit For
                        End If
                    Next
                    ImportInvoiceLines(orderNumber, docType, Chr(67) + Chr(111) + Chr(109) + Chr(109), series)
                End If
            Next
            ' chiudo la finestra ordini
            ordersForm.Close()
            flexFatture.Focus()
            ' Once any order has been recorded the document is forced to invoice type and the
            ' credit-note option is disabled.
            If _hasAssignments Then
                optFattura.Checked = True
                optNota.Enabled = False
            End If
            Exit Sub
        End If
    End Sub
End Class
End Namespace
