' Resets and fills an invoice form, and subtracts a document's line quantities from article
' fields. ResetForm clears the row arrays, fields and flags, picks labels by SearchMode, fills the
' payment and carrier lists from the AM table, and proposes four due dates from the document date.
' It relies on LoadPaymentTerms, which fills the parallel ReferenceCodes and _paymentCodes arrays
' that SelectPaymentTerm later searches. ApplyDocumentAdjustments walks DescriptionList and
' UnitList, finds each matching document in the area chosen by SearchMode, and decrements article
' fields in the AF area. OnResetClicked clears only the row arrays and the grid, and only after
' the user confirms.
Imports Apollo.ApolloAPI

Namespace Invoicing9
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Opens the AF area plus one document area chosen by SearchMode 1 to 4; any other SearchMode
    ''' opens and selects no document area. Entries whose unit differs from ClientNote only raise
    ''' one information message. For matching entries, consecutive records sharing the first
    ''' record's code are read, and each usable line of up to 16 per record decrements an article
    ''' field. A document number that cannot be found closes every area and ends the method at once,
    ''' so entries already handled stay changed.
    ''' </summary>
    Private Sub ApplyDocumentAdjustments()
        Dim NrQta As String
        Dim WrkCode As String
        Dim WrkRiga As String
        Dim WrkCampo As String
        Dim WrkCampoAlt As String

        Dim NovaQta As Decimal
        Dim QtaRiga As Decimal
        Dim QtaAttuale As Decimal

        Dim Qta_eco As String

        Dim WrkCodPrezzo As String
        Dim WkCntPrezzo As Integer

        Dim WrkBuffer As String

        Dim wFind As Boolean
        Dim i, j, k As Integer

        wFind = False

        Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True)
        Select Case SearchMode
            Case 1
                Data.BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                Data.BatchRunner.AcquireOrderLock("")
            Case 3
                Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                Data.BatchRunner.RunScanSequence("", True)
        End Select

        ' Only 300 entries are scanned, the same 300 slots that ResetForm and OnResetClicked
        ' clear.
        For j = 1 To 300
            ' Val turns a non-numeric description into 0 before formatting, so the key looked up
            ' is the formatted numeric value, never the raw text.
            NrQta = Val(DescriptionList(j)).ToString(Resources2.StringTable.GetString2(894))
            ' wFind makes this message appear at most once per call, however many entries carry
            ' another unit.
            If (NrQta <> "") And (UnitList(j) <> SessionState.AppState.ClientNote And wFind = False) Then

                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(95098), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                wFind = True
            End If
            If (NrQta <> "") And (UnitList(j) = SessionState.AppState.ClientNote) Then

                Select Case SearchMode
                    Case 1
                        sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                    Case 2
                        sx_Select(Data.BatchRunner.Setting68)
                    Case 3
                        sx_Select(Data.BatchRunner.QuaternaryCursor)
                    Case 4
                        sx_Select(Data.BatchRunner.ScanCursor)
                End Select

                ' sx_CloseAll here also closes the AF area opened at the start; while _isBusy is
                ' True the message is suppressed, but the method still exits.
                If sx_Seek(NrQta) = 0 Then
                    sx_CloseAll()
                    If _isBusy = False Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(95302) & NrQta & Resources2.StringTable.GetString2(45662), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                    End If
                    Exit Sub
                Else

                    ' The code field of the first record found becomes the key; the loop below
                    ' stops at the first following record whose code differs.
                    WrkCodPrezzo = sx_GetString(Resources2.StringTable.GetString2(29616))
                    WkCntPrezzo = 1
                    Do While (True)

                        WrkCode = sx_GetString(Resources2.StringTable.GetString2(29616))

                        ' WkCntPrezzo starts at 1 and grows by 15 per record, so the cap of 1465
                        ' admits 98 records: after 97 skips it is 1456, after 98 it is 1471 and
                        ' the loop exits.
                        If (WrkCode = WrkCodPrezzo) And (WkCntPrezzo < 1465) Then
                            ' Qta_eco is read once per record and decides, for all of that
                            ' record's lines, which article field is decremented.
                            Qta_eco = sx_GetString(Resources2.StringTable.GetString2(61138))
                            For k = WkCntPrezzo To WkCntPrezzo + 15

                                ' The area is selected again on every pass because the article
                                ' lookup below switches to ReportExtraColumnAFArea.
                                Select Case SearchMode
                                    Case 1
                                        sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                                    Case 2
                                        sx_Select(Data.BatchRunner.Setting68)
                                    Case 3
                                        sx_Select(Data.BatchRunner.QuaternaryCursor)
                                    Case 4
                                        sx_Select(Data.BatchRunner.ScanCursor)
                                End Select
                                ' i runs 1 to 16 on every record whatever WkCntPrezzo is; the line
                                ' field name is the prefix plus i in the fixed format.
                                i = 1 + (k - WkCntPrezzo)
                                WrkBuffer = sx_GetString(Resources2.StringTable.GetString2(29806) & i.ToString(Resources2.StringTable.GetString2(498)))

                                ' The first 13 characters, padded with spaces when the buffer is
                                ' shorter, form the article key; blank keys and the two marker
                                ' values are skipped.
                                WrkRiga = Mid(WrkBuffer & Space(13), 1, 13)
                                If (Trim(WrkRiga) <> "") And (Trim(WrkRiga) <> Trim(Resources2.StringTable.GetString2(31160))) And (Trim(WrkRiga) <> Trim(Resources2.StringTable.GetString2(30530))) Then
                                    ' The quantity comes from 7 characters starting at position
                                    ' 161; Val yields 0 when that span is missing or non-numeric,
                                    ' so such lines subtract nothing.
                                    QtaRiga = CDec(Val(Mid(WrkBuffer, 161, 7)))
                                    sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                                    ' An article key not present in the AF area is skipped without
                                    ' any message.
                                    If sx_Seek(WrkRiga) <> 0 Then
                                        If Qta_eco = Resources2.StringTable.GetString2(54286) Then
                                            ' The field name ends with the SearchMode digit:
                                            ' Str(2) gives " 2", trimmed to "2", so each document
                                            ' type updates its own column.
                                            WrkCampoAlt = Resources2.StringTable.GetString2(61256) & Trim(Str(SearchMode))
                                            NovaQta = CDec(sx_GetDouble(WrkCampoAlt))
                                            ' The stored Double passes through Decimal before the
                                            ' subtraction and is written back as Double; e.g. 10
                                            ' on hand minus a line of 3 writes 7.
                                            sx_PutDouble(WrkCampoAlt, CDbl(NovaQta - QtaRiga))
                                        Else
                                            WrkCampo = Resources2.StringTable.GetString2(61206) & Trim(Str(SearchMode))
                                            QtaAttuale = CDec(sx_GetDouble(WrkCampo))
                                            sx_PutDouble(WrkCampo, CDbl(QtaAttuale - QtaRiga))
                                        End If
                                        ' Each article change is committed as soon as it is made,
                                        ' one line at a time.
                                        sx_Commit()
                                    End If
                                End If
                            Next
                        Else
                            Exit Do
                        End If

                        ' The document area must be current again before skipping, because the
                        ' last line may have left the AF area selected.
                        Select Case SearchMode
                            Case 1
                                sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                            Case 2
                                sx_Select(Data.BatchRunner.Setting68)
                            Case 3
                                sx_Select(Data.BatchRunner.QuaternaryCursor)
                            Case 4
                                sx_Select(Data.BatchRunner.ScanCursor)
                        End Select

                        ' Eof after the skip ends the walk; otherwise the next record's code is
                        ' compared with the saved key at the top of the loop.
                        sx_Skip(1)
                        If sx_Eof() Then Exit Do
                        WkCntPrezzo = WkCntPrezzo + 15
                    Loop
                End If

            End If
        Next
        ' Reached only after all 300 entries; closes every area opened at the start.
        sx_CloseAll()
    End Sub

    ''' <summary>
    ''' Restores the form to a blank invoice: flags off, arrays emptied, totals set to one resource
    ''' string, lists reloaded. PriceRows is cleared for indices 0 to 1480 in columns 1 to 3 only.
    ''' </summary>
    Private Sub ResetForm()
        IsEanMode = False
        IsUpdating = False
        IsValid = False
        DefaultCarrierCode = ""
        DocumentType = ""

        For rccRef = 0 To 1480
            PriceRows(rccRef, 1) = ""
            PriceRows(rccRef, 2) = ""
            PriceRows(rccRef, 3) = ""
        Next

        IsGridFilled = False
        Dim WrkChanged As String
        ' These defaults remain when SearchMode is outside 1 to 4: resource string 96226, value 1
        ' and printing disabled.
        WrkChanged = Resources2.StringTable.GetString2(96226)
        Dim WrkValChanged As Integer
        WrkValChanged = 1
        Dim WrkChanged_ok As Boolean
        WrkChanged_ok = False

        Select Case SearchMode
            Case 1
                WrkChanged = SessionState.AppState.HeaderLabel
                WrkValChanged = SessionState.AppState.ScaleFactorY
                WrkChanged_ok = SessionState.AppState.ShowTotals
            Case 2
                WrkChanged = SessionState.AppState.FooterLabel
                WrkValChanged = SessionState.AppState.ScaleFactorX
                WrkChanged_ok = SessionState.AppState.ShowPrices
            Case 3
                WrkChanged = SessionState.AppState.SubtotalLabel
                WrkValChanged = SessionState.AppState.ZoomLevel
                WrkChanged_ok = SessionState.AppState.IsCompact
            Case 4
                WrkChanged = SessionState.AppState.TotalLabel
                WrkValChanged = SessionState.AppState.PrintScale
                WrkChanged_ok = SessionState.AppState.ShowFooter
        End Select

        txtChange_ISO.Text = WrkChanged
        ' Str puts a leading space before non-negative numbers, so the value 1 is shown as " 1".
        txtChange_Val.Text = Str(WrkValChanged)
        IsPrintEnabled = WrkChanged_ok

        Dim i As Integer
        For i = 1 To UBound(QuantityList)
            QuantityList(i) = ""
            DiscountList(i) = ""
        Next

        IsTaxExempt = False

        For i = 1 To UBound(PriceList)
            PriceList(i) = ""
            TaxList(i) = ""
        Next

        IsDeleteAllowed = False
        IsAutoRounding = False

        For i = 1 To 300
            DescriptionList(i) = ""
            UnitList(i) = ""
        Next

        For i = 1 To UBound(ArticleCodes)
            ArticleCodes(i) = ""
        Next

        cmdPromemoria.Visible = False

        For i = 1 To UBound(NoteLines)
            NoteLines(i) = ""
        Next

        txtAliqRata0.Text = ""
        txtAliqRata1.Text = ""
        txtAliqRata2.Text = ""
        txtAliqRata3.Text = ""


        CeeBox2.Text = Resources2.StringTable.GetString2(360)

        txtCliente.Text = ""
        optFattura.Checked = True
        optNota.Checked = False
        ' The due dates below are computed from this text, so it must be set first and must parse
        ' with CDate, which otherwise throws.
        txtDataDoc.Text = SessionState.AppState.LastRunStamp

        txtNOTE1.Text = ""
        txtNOTE2.Text = ""
        txtNOTE3.Text = ""
        mskDeskContoExtra.Text = ""

        _txtIndirizzo_0.Text = Space(10)
        _txtIndirizzo_1.Text = Space(10)
        _txtIndirizzo_2.Text = Space(10)
        txtCodFiscale.Text = Space(10)
        txtPIVA.Text = Space(10)
        mskDeskConto.Text = Space(10)

        txtNonImponibile.Text = Resources2.StringTable.GetString2(1580)
        txtImponibileRivalsa.Text = Resources2.StringTable.GetString2(1580)
        txtIVA.Text = Resources2.StringTable.GetString2(1580)
        txtImponibile.Text = Resources2.StringTable.GetString2(1580)
        txtTotFattura.Text = Resources2.StringTable.GetString2(1580)
        txtRitenuta.Text = Resources2.StringTable.GetString2(1580)
        txtContributi.Text = Resources2.StringTable.GetString2(1580)
        txtRivalsa.Text = Resources2.StringTable.GetString2(1580)
        txtNetto.Text = Resources2.StringTable.GetString2(1580)
        txtAliqRitAcc.Text = Resources2.StringTable.GetString2(1580)
        txtAliqRivalsa.Text = Resources2.StringTable.GetString2(1580)
        txtAliqContrib.Text = Resources2.StringTable.GetString2(1580)
        txtTotSconto.Text = Resources2.StringTable.GetString2(1580)

        ' LoadPaymentTerms closes the AM table when it finishes, so the table is opened again here
        ' for the carrier list.
        Call LoadPaymentTerms()                                                                'Legge Modalità di pagamento
        cmbVettore.Items.Clear()
        cmbVettore.Text = ""
        Data.BatchRunner.OpenReportExtraColumnAMTable("", True)

        If sx_Seek(Resources2.StringTable.GetString2(93348)) Then
            ' Rows are read from the seek position until the trimmed type field no longer equals
            ' the seek key, so only the contiguous block for that key is listed.
            Do Until sx_Eof() Or sx_GetString(Resources2.StringTable.GetString2(31266)).Trim() <> Resources2.StringTable.GetString2(93348)
                cmbVettore.Items.Add(sx_GetString(Resources2.StringTable.GetString2(79066)).Trim)
                sx_Skip(1)
            Loop
        End If
        sx_Close()
        txtDataSped.Text = SessionState.AppState.CurrentDateTimeText

        chkScade0.Checked = False
        ' The four instalments fall 30, 60, 90 and 120 days after the document date and all start
        ' unchecked.
        txtScade0.Text = DateAdd(DateInterval.Day, 30, CDate(txtDataDoc.Text)).ToString()
        txtRataScad0.Text = Resources2.StringTable.GetString2(31134)
        chkScade1.Checked = False
        txtScade1.Text = DateAdd(DateInterval.Day, 60, CDate(txtDataDoc.Text)).ToString()
        txtRataScad1.Text = Resources2.StringTable.GetString2(31134)
        chkScade2.Checked = False
        txtScade2.Text = DateAdd(DateInterval.Day, 90, CDate(txtDataDoc.Text)).ToString()
        txtRataScad2.Text = Resources2.StringTable.GetString2(31134)
        chkScade3.Checked = False
        txtScade3.Text = DateAdd(DateInterval.Day, 120, CDate(txtDataDoc.Text)).ToString()
        txtRataScad3.Text = Resources2.StringTable.GetString2(31134)

    End Sub

    ''' <summary>
    ''' Fills cmbPagamento and, at the same index from 0, ReferenceCodes with the description and
    ''' _paymentCodes with the code, so SelectPaymentTerm can map a description back to its code.
    ''' _paymentCount is set only when the seek succeeds; otherwise it keeps its previous value
    ''' while the combo stays empty.
    ''' </summary>
    Private Sub LoadPaymentTerms()
    'Carica dati pagamenti

    Dim OpPa As String

    cmbPagamento.Items.Clear()
    cmbPagamento.Text = ""

    Data.BatchRunner.OpenReportExtraColumnAMTable("", True)
        If sx_Seek(Resources2.StringTable.GetString2(79058)) Then
            Dim i As Integer
            i = 0
            ' Same contiguous-block walk as the carrier list: it stops at Eof or at the first row
            ' whose trimmed type differs from the key.
            Do Until sx_Eof() Or sx_GetString(Resources2.StringTable.GetString2(31266)).Trim() <> Resources2.StringTable.GetString2(79058)
                OpPa = Trim(sx_GetString(Resources2.StringTable.GetString2(79066)))
                cmbPagamento.Items.Add(OpPa)
                ReferenceCodes(i) = OpPa
                _paymentCodes(i) = sx_GetString(Resources2.StringTable.GetString2(93328)).Trim()

                i += 1
                sx_Skip(1)
            Loop
            _paymentCount = i
        End If
        sx_Close()

    End Sub

    ''' <summary>
    ''' Linear search over the first _paymentCount descriptions for ExtraCode; only the first match
    ''' is used, and no match leaves both controls unchanged.
    ''' </summary>
    Private Sub SelectPaymentTerm()
        ' Ricerca Codice Pagamento
        Dim i As Integer

        For i = 0 To _paymentCount - 1
            If (ReferenceCodes(i) = ExtraCode) Then
                txtCodPagamento.Text = _paymentCodes(i)
                cmbPagamento.Text = ExtraCode
                ' Calls the combo's validation handler directly with a non-cancelled argument, so
                ' the same validation as a user edit runs on the new value.
                Call ValidatePaymentSelection(cmbPagamento, New System.ComponentModel.CancelEventArgs(False))
                Exit For
            End If
        Next
    End Sub

    Private Sub OnResetClicked(sender As Object, e As EventArgs) Handles cmdAzzera.Click

    ' The default button is No, so pressing Enter leaves the document untouched.
    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(28640), vbYesNo + vbQuestion + vbDefaultButton2, "") <> vbYes Then Exit Sub

        Dim i As Integer
        Dim j As Integer

        ' Clears only the row arrays and the grid; header fields, notes and PriceRows keep their
        ' values, unlike in ResetForm.
        For i = 1 To UBound(QuantityList)
            QuantityList(i) = ""
            DiscountList(i) = ""
        Next

        IsTaxExempt = False

        For i = 1 To UBound(PriceList)
            PriceList(i) = ""
            TaxList(i) = ""
        Next

        IsDeleteAllowed = False
        IsAutoRounding = False

        For i = 1 To 300
            DescriptionList(i) = ""
            UnitList(i) = ""
        Next

        For j = 1 To UBound(ArticleCodes)
            ArticleCodes(j) = ""
        Next

        Dim WrkMsflexGrid1 As UC_FLEXGRID.UC_DataGridView

        WrkMsflexGrid1 = flexFatture
        ' Setting RowCount to 0 drops every existing row, then 600 empty rows are created again.
        WrkMsflexGrid1.RowCount = 0                          'Scarica Msflex
        WrkMsflexGrid1.RowCount = 600

    End Sub
End Class
End Namespace
