' Resets the invoice form to a blank new document and reloads its lookup lists. ResetForm clears
' the flags, per-line arrays and text boxes, refills the goods-appearance and transport-reason
' combos from the string table, and picks the currency text and exchange factor from ModeIndex. It
' then reads payment terms and carriers from a table opened through OpenReportExtraColumnAMTable
' and walked with the Apollo sx_ calls. LoadPaymentTerms fills the PaymentNames/PaymentCodes
' arrays that FindPaymentCode searches, so it must run first. HandleClearClick, once confirmed,
' clears only the per-line arrays and the grid.
Imports UC_FLEXGRID
Imports Resources2.StringTable
Imports SessionState.AppState
Imports Data.BatchRunner

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Detail buffer of 1481 rows (index 0 to 1480) by four columns; ResetForm blanks only columns
    ''' 1 to 3, so column 0 keeps whatever it held.
    ''' </summary>
    Dim _detailRows(1480, 3) As String


    Private Sub ResetForm()
        _isDirty = False
        _allocationChanged = False
        _hasNewInstallments = False


        _documentNote = ""
        _lastCustomerName = ""


        Dim rowIndex As Integer

        ' The upper bound matches the declared first dimension, so every row is visited.
        For rowIndex = 0 To 1480
            _detailRows(rowIndex, 1) = ""
            _detailRows(rowIndex, 2) = ""
            _detailRows(rowIndex, 3) = ""
        Next
        txtPesoLordo.Text = ""
        txtPesoNetto.Text = ""


        ' Clearing first keeps repeated resets from adding the same entries twice.
        cmbAspettoBeni.Items.Clear()
        cmbAspettoBeni.Items.Add(GetString2(95370))
        cmbAspettoBeni.Items.Add(GetString2(95388))
        cmbAspettoBeni.Items.Add(GetString2(95406))
        cmbAspettoBeni.Items.Add(GetString2(95420))
        cmbAspettoBeni.Items.Add(GetString2(95434))
        cmbAspettoBeni.Items.Add(GetString2(95450))
        cmbAspettoBeni.Items.Add(GetString2(95464))
        cmbAspettoBeni.Items.Add(GetString2(95484))
        cmbAspettoBeni.Items.Add(GetString2(95502))
        cmbAspettoBeni.Items.Add(GetString2(95534))
        cmbAspettoBeni.Items.Add(GetString2(95550))
        cmbAspettoBeni.Items.Add(GetString2(95584))

        cmbCausaliTrasporto.Items.Clear()
        cmbCausaliTrasporto.Items.Add(GetString2(95618))
        cmbCausaliTrasporto.Items.Add(GetString2(95636))
        cmbCausaliTrasporto.Items.Add(GetString2(95654))
        cmbCausaliTrasporto.Items.Add(GetString2(95678))
        cmbCausaliTrasporto.Items.Add(GetString2(95710))
        cmbCausaliTrasporto.Items.Add(GetString2(95740))
        cmbCausaliTrasporto.Items.Add(GetString2(95762))
        cmbCausaliTrasporto.Items.Add(GetString2(95796))
        cmbCausaliTrasporto.Items.Add(GetString2(95834))
        cmbCausaliTrasporto.Items.Add(GetString2(95872))
        cmbCausaliTrasporto.Items.Add(GetString2(95900))
        cmbCausaliTrasporto.Items.Add(GetString2(95930))
        cmbCausaliTrasporto.Items.Add(GetString2(95948))
        cmbCausaliTrasporto.Items.Add(GetString2(95996))
        cmbCausaliTrasporto.Items.Add(GetString2(96048))
        cmbCausaliTrasporto.Items.Add(GetString2(96086))
        cmbCausaliTrasporto.Items.Add(GetString2(96130))
        cmbCausaliTrasporto.Items.Add(GetString2(96178))
        cmbCausaliTrasporto.Items.Add(GetString2(96204))

        ' Index 0 is always valid here because both combos were just refilled with at least one
        ' entry.
        cmbCausaliTrasporto.SelectedIndex = 0
        cmbAspettoBeni.SelectedIndex = 0


        _hasUnsavedChanges = False
        ' These defaults stand when ModeIndex is not 1 to 4. In each listed case a label, a scale
        ' value and a flag are taken together. CInt rounds the scale to the nearest integer with
        ' ties to even, so 2.5 becomes 2.
        Dim valuta As String = GetString2(96226)
        Dim ValCambio As Integer = 1
        Dim ReverseCambio As Boolean = False
        Select Case ModeIndex
            Case 1
                valuta = HeaderLabel
                ValCambio = CInt(ScaleFactorY)
                ReverseCambio = ShowTotals
            Case 2
                valuta = FooterLabel
                ValCambio = CInt(ScaleFactorX)
                ReverseCambio = ShowPrices
            Case 3
                valuta = SubtotalLabel
                ValCambio = CInt(ZoomLevel)
                ReverseCambio = IsCompact
            Case 4
                valuta = TotalLabel
                ValCambio = CInt(PrintScale)
                ReverseCambio = ShowFooter
        End Select
        txtChange_ISO.Text = valuta
        ' Str puts a leading space before a non-negative number, so a factor of 1 shows as " 1".
        txtChange_Val.Text = Str(ValCambio)
        _hasDecimalAmounts = ReverseCambio

        Dim io As Integer
        ' Loops start at 1, so element 0 of each array is left untouched. Each companion array
        ' (ColumnKeys, ReferenceSeries, _installmentDates) is indexed with its partner's bound and
        ' must be at least as long.
        For io = 1 To UBound(ColumnValues)
            ColumnValues(io) = ""
            ColumnKeys(io) = ""
        Next
        _hasWithholding = False

        For io = 1 To UBound(ReferenceNumbers)
            ReferenceNumbers(io) = ""
            ReferenceSeries(io) = ""
        Next
        _confirmedChanged = False

        _hasSurcharge = False

        For io = 1 To UBound(ColumnNames)
            ColumnNames(io) = ""
            _installmentDates(io) = ""
        Next
        For io = 1 To UBound(_articleCodes)
            _articleCodes(io) = ""
        Next

        cmdPromemoria.Visible = False


        For io = 1 To UBound(_lineCodes)
            _lineCodes(io) = ""
        Next

        txtAliqRata0.Text = ""
        txtAliqRata1.Text = ""
        txtAliqRata2.Text = ""
        txtAliqRata3.Text = ""


        CeeCodeBox.Text = GetString2(360)
        txtCliente.Text = ""

        optFattura.Checked = True
        optNota.Checked = False

        ' The document date must be set before the due dates below, which parse it with CDate. A
        ' value CDate cannot read throws there.
        txtDataDoc.Text = LastRunStamp
        txtNOTE1.Text = "" : txtNOTE2.Text = "" : txtNOTE3.Text = ""
        mskDeskContoExtra.Text = "" 'LEAVE THIS EMPTY

        ' Ten spaces rather than an empty string are written into the address, tax code, VAT
        ' number and account fields.
        _txtIndirizzo_0.Text = Space(10)
        _txtIndirizzo_1.Text = Space(10)
        _txtIndirizzo_2.Text = Space(10)
        txtCodFiscale.Text = Space(10)
        txtPIVA.Text = Space(10)
        mskDeskConto.Text = Space(10)

        txtNonImponibile.Text = GetString2(1580)
        txtImponibileRivalsa.Text = GetString2(1580)
        txtIVA.Text = GetString2(1580)
        txtImponibile.Text = GetString2(1580)
        txtTotFattura.Text = GetString2(1580)
        txtRitenuta.Text = GetString2(1580)
        txtContributi.Text = GetString2(1580)
        txtRivalsa.Text = GetString2(1580)
        txtNetto.Text = GetString2(1580)
        txtAliqRitAcc.Text = GetString2(1580)
        txtAliqRivalsa.Text = GetString2(1580)
        txtAliqContrib.Text = GetString2(1580)
        txtTotSconto.Text = GetString2(1580)


        ' Each lookup runs OpenReportExtraColumnAMTable before it seeks and calls sx_Close afterwards, so the
        ' two lookups must run one after the other, not interleaved.
        LoadPaymentTerms()


        cmbVettore.Items.Clear()
        cmbVettore.Text = ""
        OpenReportExtraColumnAMTable("", True)

        ' Rows are read from the seek position for as long as the key field, trimmed, still equals
        ' the sought value. Each row's name field goes into the carrier list. The table is closed
        ' whether or not the seek found anything.
        If Apollo.ApolloAPI.sx_Seek(GetString2(93348)) Then
            While Apollo.ApolloAPI.sx_Eof() = 0 And Apollo.ApolloAPI.sx_GetString(GetString2(31266)).Trim = GetString2(93348)
                cmbVettore.Items.Add(Apollo.ApolloAPI.sx_GetString(GetString2(79066)).Trim)
                Apollo.ApolloAPI.sx_Skip(1)
            End While
        End If
        Apollo.ApolloAPI.sx_Close()


        Dim formatter As New QuickMastro.DateFormatter

        txtDataSped.Text = CurrentDateTimeText
        ' Shipping time comes from the current time of day, formatted with a format string from
        ' the string table.
        txtOraSpediz.Text = formatter.Format(TimeOfDay, GetString2(1614))



        txtModalitaTrasporto.Text = ""
        txtFirmaDestinatario.Text = ""


        chkScade0.Checked = False
        ' Four installments are set unchecked, due 30, 60, 90 and 120 days after the document
        ' date. A document date of day D gives due dates D+30 through D+120, each shown with
        ' ToString.
        txtScade0.Text = DateAdd(DateInterval.Day, 30, CDate(txtDataDoc.Text)).ToString
        txtRataScad0.Text = GetString2(31134)
        chkScade1.Checked = False
        txtScade1.Text = DateAdd(DateInterval.Day, 60, CDate(txtDataDoc.Text)).ToString
        txtRataScad1.Text = GetString2(31134)
        chkScade2.Checked = False
        txtScade2.Text = DateAdd(DateInterval.Day, 90, CDate(txtDataDoc.Text)).ToString
        txtRataScad2.Text = GetString2(31134)
        chkScade3.Checked = False
        txtScade3.Text = DateAdd(DateInterval.Day, 120, CDate(txtDataDoc.Text)).ToString
        txtRataScad3.Text = GetString2(31134)
    End Sub

    ''' <summary>
    ''' Fills the payment combo and, in step, the PaymentNames/PaymentCodes arrays from index 0.
    ''' Entry ix of both arrays describes the same row. PaymentCount is updated only when the seek
    ''' succeeds; otherwise it keeps its earlier value.
    ''' </summary>
    Private Sub LoadPaymentTerms()
        cmbPagamento.Items.Clear()
        cmbPagamento.Text = ""
        OpenReportExtraColumnAMTable("", True)

        If Apollo.ApolloAPI.sx_Seek(GetString2(79058)) Then
            Dim ix As Integer = 0
            While Apollo.ApolloAPI.sx_Eof() = 0 And Apollo.ApolloAPI.sx_GetString(GetString2(31266)).Trim = GetString2(79058)
                Dim v1 As String = Trim(Apollo.ApolloAPI.sx_GetString(GetString2(79066)))
                cmbPagamento.Items.Add(v1)
                PaymentNames(ix) = v1
                PaymentCodes(ix) = Apollo.ApolloAPI.sx_GetString(GetString2(93328)).Trim
                ix = ix + 1
                Apollo.ApolloAPI.sx_Skip(1)
            End While
            ' After three matching rows ix is 3, so FindPaymentCode scans indexes 0 to 2.
            PaymentCount = ix
        End If
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Finds the payment whose name equals ContributionNote and copies its code and name into the
    ''' form. With duplicate names the first wins, because of Exit For. When nothing matches, the
    ''' fields stay unchanged.
    ''' </summary>
    Private Sub FindPaymentCode()
        For ix = 0 To PaymentCount - 1
            If PaymentNames(ix) = ContributionNote Then
                txtCodPagamento.Text = PaymentCodes(ix)
                cmbPagamento.Text = ContributionNote
                ' Calls the same validation handler the combo uses, so dependent fields update as
                ' if the user had chosen the entry. CancelEventArgs(False) starts uncancelled.
                OnPaymentValidating(cmbPagamento, New System.ComponentModel.CancelEventArgs(False))
                Exit For
            End If
        Next
    End Sub

    Private Sub HandleClearClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAzzera.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter keeps the data.
        If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(28640), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = vbYes Then

            Dim io As Integer
            For io = 1 To UBound(ColumnValues)
                ColumnValues(io) = ""
                ColumnKeys(io) = ""
            Next
            _hasWithholding = False

            For io = 1 To UBound(ReferenceNumbers)
                ReferenceNumbers(io) = ""
                ReferenceSeries(io) = ""
            Next
            _confirmedChanged = False

            _hasSurcharge = False

            For io = 1 To UBound(ColumnNames)
                ColumnNames(io) = ""
                _installmentDates(io) = ""
            Next
            For io = 1 To UBound(_articleCodes)
                _articleCodes(io) = ""
            Next

            With flexFatture
                ' Setting RowCount to 0 first discards all existing rows. Setting it to 600 then
                ' recreates that many empty ones.
                .RowCount = 0 : .RowCount = 600
            End With
        End If
    End Sub
End Class
End Namespace
