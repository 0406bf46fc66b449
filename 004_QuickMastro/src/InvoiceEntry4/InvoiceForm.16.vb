' Resets the invoice entry form to a blank new-document state and loads lookup lists from a keyed
' table. ResetForm clears cached customer fields, per-row arrays and totals, and fills the
' goods-appearance and transport-reason combos from the string table. It also takes the currency
' label, exchange value and rounding flag from AppState according to OperationMode, and sets four
' default due dates. LoadPaymentMethods fills parallel description and code arrays, which
' SelectPaymentByName later searches to match _documentStatus. Each table scan opens the cursor
' with OpenReportExtraColumnAMTable, reads it through the sx_ helpers and closes it with sx_Close.
Imports Apollo.ApolloAPI
Imports RalveTra
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared by ResetForm together with _hasPendingChanges, so a reset form starts with both
    ''' flags off.
    ''' </summary>
    Dim _isRecordLoaded As Boolean
    ' variabili nuovo flex

    Private Sub ResetForm()
        _customerAddress = ""
        _customerCity = ""
        _customerProvince = ""
        _customerZip = ""
        _customerCountry = ""
        _customerEmail = ""

        _selectedNote = ""
        btnAllegatoAnagrafica.Visible = False
        txtDichiarazioneIntento.Text = ""
        txtDataDichiarazione.Text = ""
        txtScadenzaDichiarazione.Text = ""
        txtDichiaraImportoMax.Text = ""

        CustomerCode2 = ""
        _hasPendingChanges = False
        _isRecordLoaded = False

        _lastDeliveryNumber = ""
        _lastCustomerCode = ""

        ' The Do...Loop While tests after the body, so indices 0 through 1480 inclusive are
        ' cleared, which is 1481 rows in columns 1 to 3; column 0 is not touched.
        Dim cacheIndex As Integer
        cacheIndex = 0
        Do
            _gridCache(cacheIndex, 1) = ""
            _gridCache(cacheIndex, 2) = ""
            _gridCache(cacheIndex, 3) = ""
            cacheIndex = cacheIndex + 1
        Loop While cacheIndex <= 1480

        txtPesoLordo.Text = ""
        txtPesoNetto.Text = ""
        'aggiunge aspetto beni
        cmbAspettoBeni.Items.Clear() : cmbAspettoBeni.Items.Add(StringTable.GetString2(95370)) : cmbAspettoBeni.Items.Add(StringTable.GetString2(95388)) : cmbAspettoBeni.Items.Add(StringTable.GetString2(95406)) : cmbAspettoBeni.Items.Add(StringTable.GetString2(95420))
        cmbAspettoBeni.Items.Add(StringTable.GetString2(95434)) : cmbAspettoBeni.Items.Add(StringTable.GetString2(95450)) : cmbAspettoBeni.Items.Add(StringTable.GetString2(95464)) : cmbAspettoBeni.Items.Add(StringTable.GetString2(95484)) : cmbAspettoBeni.Items.Add(StringTable.GetString2(95502))
        cmbAspettoBeni.Items.Add(StringTable.GetString2(95534)) : cmbAspettoBeni.Items.Add(StringTable.GetString2(95550)) : cmbAspettoBeni.Items.Add(StringTable.GetString2(95584))
        'aggiunge Causali Trasporto
        cmbCausaliTrasporto.Items.Clear() : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95618)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95636)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95654)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95678))
        cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95710)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95740)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95762)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95796))
        cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95834)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95872)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95900)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95930))
        cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95948)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(95996)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(96048)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(96086))
        cmbCausaliTrasporto.Items.Add(StringTable.GetString2(96130)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(96178)) : cmbCausaliTrasporto.Items.Add(StringTable.GetString2(96204))

        ' Selecting index 0 needs at least one item, which the adds above provide.
        cmbCausaliTrasporto.SelectedIndex = 0
        cmbAspettoBeni.SelectedIndex = 0

        _isBusy = False

        'aggiunge paese estero
        Dim currencyIso As String
        Dim roundingEnabled As Boolean
        Dim changeValue As Integer

        ' These defaults stay in force when OperationMode is not 1 to 4: the string-table label,
        ' an exchange value of 1 and rounding off.
        currencyIso = StringTable.GetString2(96226)
        changeValue = 1
        roundingEnabled = False

        ' Each mode reads a different trio of AppState properties for label, value and rounding
        ' flag.
        Select Case OperationMode
            Case 1
                currencyIso = AppState.HeaderLabel
                changeValue = AppState.ScaleFactorY
                roundingEnabled = AppState.ShowTotals
            Case 2
                currencyIso = AppState.FooterLabel
                changeValue = AppState.ScaleFactorX
                roundingEnabled = AppState.ShowPrices
            Case 3
                currencyIso = AppState.SubtotalLabel
                changeValue = AppState.ZoomLevel
                roundingEnabled = AppState.IsCompact
            Case 4
                currencyIso = AppState.TotalLabel
                changeValue = AppState.PrintScale
                roundingEnabled = AppState.ShowFooter
        End Select

        txtChange_ISO.Text = currencyIso
        ' Str puts a leading space before non-negative numbers, so a value of 1 shows as " 1".
        txtChange_Val.Text = Str(changeValue)
        _isRoundingEnabled = roundingEnabled

        Dim upperBound As Integer
        Dim index As Integer
        ' The UBound loops start at 1, so element 0 of each array keeps its contents.
        upperBound = UBound(_codeValues)
        For index = 1 To upperBound
            _codeValues(index) = ""
            _codeMarkers(index) = ""
        Next

        _isDirtyGrid = False
        upperBound = UBound(_buyerNumbers)
        For index = 1 To upperBound
            _buyerNumbers(index) = ""
            _buyerDates(index) = ""
        Next

        _buyerNumbersChanged = False
        _isInstallmentsSet = False
        ' The bound of 300 is fixed here, so _rowCodes and _documentAmounts must have at least 301
        ' elements.
        For index = 1 To 300
            _rowCodes(index) = ""
            _documentAmounts(index) = ""
        Next
        upperBound = UBound(_remarks)
        For index = 1 To upperBound
            _remarks(index) = ""
        Next

        cmdPromemoria.Visible = False

        upperBound = UBound(_contiNames)
        For index = 1 To upperBound
            _contiNames(index) = ""
        Next

        txtAliqRata0.Text = ""
        txtAliqRata1.Text = ""
        txtAliqRata2.Text = ""
        txtAliqRata3.Text = ""
        CeeCodeBox.Text = StringTable.GetString2(360)
        txtCliente.Text = ""
        optFattura.Checked = True
        optNota.Checked = False
        ' The due dates below run CDate on this text, so LastRunStamp must hold a parseable date
        ' or the conversion throws.
        txtDataDoc.Text = AppState.LastRunStamp
        txtNOTE1.Text = ""
        txtNOTE2.Text = ""
        txtNOTE3.Text = ""
        mskDeskContoExtra.Text = ""
        ' These boxes get ten blanks rather than empty text.
        _txtIndirizzo_0.Text = Space(10)
        _txtIndirizzo_1.Text = Space(10)
        _txtIndirizzo_2.Text = Space(10)
        txtCodFiscale.Text = Space(10)
        txtPIVA.Text = Space(10)
        mskDeskConto.Text = Space(10)
        txtNonImponibile.Text = StringTable.GetString2(1580)
        txtImponibileRivalsa.Text = StringTable.GetString2(1580)
        txtIVA.Text = StringTable.GetString2(1580)
        txtImponibile.Text = StringTable.GetString2(1580)

        txtTotFattura.Text = StringTable.GetString2(1580)
        txtRitenuta.Text = StringTable.GetString2(1580)
        txtContributi.Text = StringTable.GetString2(1580)
        txtRivalsa.Text = StringTable.GetString2(1580)
        txtNetto.Text = StringTable.GetString2(1580)
        txtAliqRitAcc.Text = StringTable.GetString2(1580)
        txtAliqRivalsa.Text = StringTable.GetString2(1580)
        txtAliqContrib.Text = StringTable.GetString2(1580)
        txtTotSconto.Text = StringTable.GetString2(1580)
        ' Payment methods are reloaded on every reset, which rebuilds both the combo and the
        ' arrays that SelectPaymentByName searches.
        LoadPaymentMethods()

        cmbVettore.Items.Clear() : cmbVettore.Text = ""
        ' Opens the table cursor that the seek and skip loop below reads; it is closed after the
        ' loop.
        Data.BatchRunner.OpenReportExtraColumnAMTable("", True)
        Dim carrierKey As String
        carrierKey = Mid(StringTable.GetString2(93348) + Space(5), 1, 5)
        ' The seek positions on the first matching record, and the loop adds carriers only while
        ' the trimmed key field still equals the same value, so just that consecutive group is
        ' read.
        If sx_Seek(StringTable.GetString2(93348)) Then
            Do Until sx_Eof() Or sx_GetString(StringTable.GetString2(31266)).Trim <> StringTable.GetString2(93348)
                cmbVettore.Items.Add(sx_GetString(StringTable.GetString2(79066)).Trim)
                sx_Skip(1)
            Loop
        End If
        sx_Close()
        txtDataSped.Text = AppState.CurrentDateTimeText
        ' The shipping time comes from the current clock, formatted with a string-table pattern,
        ' while the date comes from AppState.
        txtOraSpediz.Text = Date.Now.ToString(StringTable.GetString2(111004))
        txtModalitaTrasporto.Text = ""
        txtFirmaDestinatario.Text = ""

        'carica date scadenza di default
        chkScade0.Checked = False
        ' Due dates fall at 30, 60, 90 and 120 days after the document date; DateAdd handles month
        ' rollover, so 30 days after the 20th of a 30-day month gives the 20th of the next month.
        txtScade0.Text = DateAdd(DateInterval.Day, 30, CDate(txtDataDoc.Text)).ToString
        txtRataScad0.Text = StringTable.GetString2(31134)
        chkScade1.Checked = False
        txtScade1.Text = DateAdd(DateInterval.Day, 60, CDate(txtDataDoc.Text)).ToString
        txtRataScad1.Text = StringTable.GetString2(31134)
        chkScade2.Checked = False
        txtScade2.Text = DateAdd(DateInterval.Day, 90, CDate(txtDataDoc.Text)).ToString
        txtRataScad2.Text = StringTable.GetString2(31134)
        chkScade3.Checked = False
        txtScade3.Text = DateAdd(DateInterval.Day, 120, CDate(txtDataDoc.Text)).ToString
        txtRataScad3.Text = StringTable.GetString2(31134)

    End Sub

    ''' <summary>
    ''' Fills cmbPagamento and the parallel _paymentDescriptions and _paymentCodes arrays from the
    ''' consecutive table records that share the seek key, then closes the cursor.
    ''' </summary>
    Private Sub LoadPaymentMethods()
        cmbPagamento.Items.Clear() : cmbPagamento.Text = ""
        Data.BatchRunner.OpenReportExtraColumnAMTable("", True)

        If sx_Seek(StringTable.GetString2(79058)) Then

            Dim paymentIndex As Integer, description As String

            ' The arrays are filled from index 0, so after the loop _paymentCount equals the
            ' number of records read.
            paymentIndex = 0
            Do Until sx_Eof() Or sx_GetString(StringTable.GetString2(31266)).Trim <> StringTable.GetString2(79058)
                description = Trim(sx_GetString(StringTable.GetString2(79066)))
                cmbPagamento.Items.Add(description)

                ' The same index links a description to its code, and SelectPaymentByName relies
                ' on that pairing.
                _paymentDescriptions(paymentIndex) = description
                _paymentCodes(paymentIndex) = sx_GetString(StringTable.GetString2(93328)).Trim
                paymentIndex = paymentIndex + 1
                sx_Skip(1)
            Loop
            _paymentCount = paymentIndex
        End If
        sx_Close()
    End Sub

    ''' <summary>
    ''' Linear search for the first description equal to _documentStatus; on a match it sets the
    ''' code box and combo text and runs the combo's validation handler with a non-cancelled event,
    ''' and with no match nothing changes.
    ''' </summary>
    Private Sub SelectPaymentByName()
        Dim paymentIndex As Object
        For paymentIndex = 0 To _paymentCount - 1
            If _paymentDescriptions(paymentIndex) = _documentStatus Then
                txtCodPagamento.Text = _paymentCodes(paymentIndex)
                cmbPagamento.Text = _documentStatus
                ValidatePaymentSelection(cmbPagamento, New System.ComponentModel.CancelEventArgs(False))
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the row data and rebuilds the grid only after the user confirms.
    ''' </summary>
    Private Sub ClearDataOnConfirm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAzzera.Click

        Dim upperBound As Integer
        ' DefaultButton2 makes No the default, so pressing Enter does not clear the data.
        If (MsgBoxOverrides.MsgBox(StringTable.GetString2(28640), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes) Then
            Dim i
            ' This repeats the array clearing in ResetForm but leaves the header fields, totals
            ' and combos as they are.
            For i = 1 To UBound(_codeValues)
                _codeValues(i) = ""
                _codeMarkers(i) = ""
            Next

            _isDirtyGrid = False
            For i = 1 To UBound(_buyerNumbers)
                _buyerNumbers(i) = ""
                _buyerDates(i) = ""
            Next
            _buyerNumbersChanged = False
            _isInstallmentsSet = False
            For i = 1 To 300
                _rowCodes(i) = ""
                _documentAmounts(i) = ""
            Next
            upperBound = UBound(_remarks)
            For i = 1 To upperBound
                _remarks(i) = ""
            Next
            ' RowCount is dropped to zero before being restored to 600, so the grid is rebuilt
            ' from no rows instead of keeping the existing ones.
            With flexFatture
                .RowCount = 0
                .RowCount = 600
            End With
        End If

    End Sub


End Class
End Namespace
