' Code for the invoice form that loads and checks payment terms, due-date instalments and default
' tax fields, and starts the account, attachment and document-import dialogs. Table access uses
' one pattern throughout: a Data.BatchRunner helper or a file open selects an Apollo table,
' ApolloAPI seeks and reads it, and sx_Close releases it before the routine ends. SearchMode (1 to
' 4) is shared state that picks which table variant, file path or settings flag applies.
' Confirming a payment choice runs a fixed chain: resolve the code, look up its description,
' rebuild the due dates with LoadDueDates, reformat the four instalment percentages, then call
' RecalculateInstallments.
Imports Apollo

Namespace Invoicing9
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when recordType equals string 50566. When suffix equals ClientNote, the table is
    ''' opened by one of four scans chosen by SearchMode. Otherwise a file path is built from the
    ''' client code, the region, a spacer, a per-mode text, the suffix and string 90252, and that
    ''' file is opened. The document is then looked up by its zero-padded number.
    ''' </summary>
    Private Sub LoadPaymentTerms(docNumber As Integer, recordType As String, Optional mode As String = "S", Optional suffix As String = "")

        ' Legge cod. pagamento e vettore

        Dim lngEsito As Integer
        Dim nchiaviNum As String
        Dim adrWork As String
        Dim csFatturaPA As String
        Dim csCodPagamentoPA As String

        ' The key is 13 digits, zero-padded: docNumber 42 gives "0000000000042".
        nchiaviNum = docNumber.ToString("0000000000000")
        If recordType = Resources2.StringTable.GetString2(50566) Then
            If suffix = SessionState.AppState.ClientNote Then
                Select Case SearchMode
                    Case 1 : Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                    Case 2 : Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                    Case 3 : Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                    Case 4 : Data.BatchRunner.RunSenaryScanWithRetry("", True)
                End Select
            Else
                Select Case SearchMode
                    Case 1 : adrWork = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonReturnText & suffix & Resources2.StringTable.GetString2(90252)
                    Case 2 : adrWork = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonBookText & suffix & Resources2.StringTable.GetString2(90252)
                    Case 3 : adrWork = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonShipText & suffix & Resources2.StringTable.GetString2(90252)
                    Case 4 : adrWork = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonRestoreText & suffix & Resources2.StringTable.GetString2(90252)
                End Select

                ' If the file is missing, an error is shown, every open table is closed and focus
                ' returns to the invoice number, leaving all form fields unchanged.
                If Not System.IO.File.Exists(adrWork) Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Errore grave. File " & adrWork & " non trovato. Contattare Ufficio TR" & suffix, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    ApolloAPI.sx_CloseAll()
                    InvoiceNumberBox.Focus()
                    Exit Sub
                End If
                lngEsito = Data.BatchRunner.TryOpenUniqueFile(adrWork, "", Resources2.StringTable.GetString2(396))
                ' The seek below uses the key order of the "TD" tag, so it must be set before
                ' sx_Seek.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("TD"))
            End If
            If ApolloAPI.sx_Seek(nchiaviNum) Then
                csCodPagamentoPA = ApolloAPI.sx_GetString("Spc_DatiPagCondPagamento").Trim
                csFatturaPA = ApolloAPI.sx_GetString("Spc_DatiPagCodice").Trim
                ' The payment combo and code are overwritten only when the stored payment
                ' condition is non-blank and chkScadModPg is unchecked.
                If Not csCodPagamentoPA = "" Then
                    If chkScadModPg.Checked = False Then
                        cmbPagamento.Text = csCodPagamentoPA
                        txtCodPagamento.Text = csFatturaPA
                    End If
                End If
                ' The carrier is copied on every successful seek, whatever the payment fields did.
                cmbVettore.Text = ApolloAPI.sx_GetString("Spc_TraspVettore").Trim
            End If
            ' Closes the table opened by whichever branch ran above.
            ApolloAPI.sx_Close()
        End If

    End Sub

    ''' <summary>
    ''' Opens the account entry dialog preset to group "02" and mastro "01002". The dialog is
    ''' disposed once its modal session ends.
    ''' </summary>
    Private Sub OpenAccountSelector(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewCliente.Click

        Dim FormCF As New Invoicing2.AccountEntryForm
        With FormCF
            .ResetForm()
            .IsLookupRunning = False
            .mskGruppo.Text = "02"
            .mskMastro.Text = "01002"
            .SelectMatchingMastro()
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub OpenDocumentFolder(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowAllegatoCliente.Click
        ' The first argument is empty and the second is ImportFileName.
        AmountTools.AppHelpers.ShellOpen("", ImportFileName)
    End Sub

    ''' <summary>
    ''' Runs on every activation of the form. IsSearchActive becomes true only when the AppState
    ''' flag paired with the current SearchMode is set: IsLandscape for 1, ShowPageNumbers for 2,
    ''' ShowLogo for 3, ShowDateStamp for 4.
    ''' </summary>
    Private Sub ValidateTaxSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        IsSearchActive = False

        If SessionState.AppState.IsLandscape And SearchMode = 1 Then IsSearchActive = True
        If SessionState.AppState.ShowPageNumbers And SearchMode = 2 Then IsSearchActive = True
        If SessionState.AppState.ShowLogo And SearchMode = 3 Then IsSearchActive = True
        If SessionState.AppState.ShowDateStamp And SearchMode = 4 Then IsSearchActive = True
        ' This handler shows cmdIOSS and clears CeeLabel2 but never hides the button again.
        If IsSearchActive Then
            cmdIOSS.Visible = True
            CeeLabel2.Text = ""
        End If

        ' For document type "DE" with ItemCount above 5000, the form closes with ExitCode 27 and
        ' IsCancelledExit set.
        If Activation.LicenseChecks.DocumentType = "DE" Then
            If ItemCount > 5000 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Attenzione! Plafond superiore a " & Str(500) & "€" & vbCr & vbCr & ". Verificare il limite massimo previsto per le DI e l'elenco in uso.", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                ExitCode = 27
                IsCancelledExit = True
                Me.Close()
            End If
        End If

        ' A blank VAT rate or percentage stops the handler before the cmdEmptyNumero check.
        ' Because Activated fires on each activation, the message reappears every time until the
        ' field is filled.
        If Trim(txtAliqIVA.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Inserire aliquota IVA predef.", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        If Trim(txtEsenzRivalsa.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Inserire % esenz./rivalsa", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        ' cmdEmptyNumero is shown only when the form is not in cancel mode, not dirty and not
        ' loading.
        If IsCancelMode = False And IsDirty = False And IsLoading = False Then
            cmdEmptyNumero.Visible = True
        End If

    End Sub

    Private Sub OnFormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAliqIVA.Validating
        Dim xCancel As Boolean

        ' Cancel is saved and restored around EditActiveControlText, so this handler leaves the
        ' validation outcome as it found it.
        xCancel = e.Cancel
        EditActiveControlText()
        e.Cancel = xCancel

    End Sub

    Private Sub ValidateDefaultVatCode(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodIVAPredf.Validating

        Dim xCancel As Boolean

        xCancel = e.Cancel
        Dim s As String
        Dim sc As String

        If txtCodIVAPredf.CtlEnabled = True Then
            s = txtCodIVAPredf.Text
            ' Every "0" in the typed code becomes "A" before the lookup: "10" is passed as "1A".
            s = Replace(s, "0", "A")

            Dim frmIva As New App.VatDetails.VatRateForm
            frmIva.SelectedCode = Trim(s)
            frmIva.SelectedDescription = "Codice Imposta"
            frmIva.PopulateForm()

            ' The picker dialog opens only when PopulateForm left SelectedDescription at its
            ' initial value. Either way, the code it ends with is written back to the box.
            If frmIva.SelectedDescription = "Codice Imposta" Then frmIva.ShowDialog()

            sc = Trim(frmIva.SelectedCode)
            s = frmIva.SelectedDescription
            txtCodIVAPredf.Text = sc
            frmIva.Close()
        End If
        e.Cancel = xCancel
    End Sub

    Private Sub OnVisibleChangedHideLookup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRivRit.CheckStateChanged
        ' This handler and the two below recalculate totals only while the form is visible, so
        ' checkbox changes made while it is hidden do not trigger a recalculation.
        If Me.Visible = True Then
            RecalculateTotals(False)
        End If
    End Sub

    Private Sub OnActivatedHideLookup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRivContrib.CheckStateChanged
        If Me.Visible = True Then
            RecalculateTotals(False)
        End If
    End Sub

    Private Sub OnEnterHideLookup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRivIVA.CheckStateChanged
        If Me.Visible = True Then
            RecalculateTotals(False)
        End If
    End Sub

    Private Sub FilterPaymentKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPagamento.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)

        ' The payment description uses the first 43 characters and the code is appended from
        ' position 44. Once the trimmed text reaches 43 characters, every key press but Backspace is
        ' discarded.
        If Len(Trim(cmbPagamento.Text)) >= 43 AndAlso keyascii <> 8 Then keyascii = 0
        e.KeyChar = Chr(keyascii)

        ' Setting KeyChar to Chr(0) and Handled to True together discard the key.
        If keyascii = 0 Then e.Handled = True

    End Sub

    Private Sub ValidatePaymentSelection(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbPagamento.Validating

        Dim i, xj As Integer

        ' The default code is the starting value, so it remains when no loaded entry matches.
        txtCodPagamento.Text = _defaultPaymentCode

        ' Only the _paymentCount loaded entries are searched.
        For i = 0 To _paymentCount - 1
            ' A linear search compares trimmed texts, and the first match wins.
            If Trim(cmbPagamento.Text) = Trim(ReferenceCodes(i)) Then
                txtCodPagamento.Text = Trim(_paymentCodes(i))
                Exit For
            End If
        Next i

        If Trim(txtCodPagamento.Text) = "" Then
            txtCodPagamento.Text = _defaultPaymentCode
            ' With no code, the combo text is padded or cut to exactly 50 characters.
            cmbPagamento.Text = Mid(cmbPagamento.Text & Space(50), 1, 50)
        End If

        Data.BatchRunner.OpenReportTertiaryTable("", True)

        ' A zero result means no match. The code then falls back to the default, and the combo is
        ' rebuilt with the 43-character description first and the code from position 44, the
        ' layout FilterPaymentKeyPress protects.
        If ApolloAPI.sx_Seek(Trim(txtCodPagamento.Text)) = 0 Then
            txtCodPagamento.Text = _defaultPaymentCode
            txtDeskCodPagamento.Text = ""
            cmbPagamento.Text = Mid(cmbPagamento.Text & Space(50), 1, 43) & txtCodPagamento.Text
        Else
            txtDeskCodPagamento.Text = ApolloAPI.sx_GetString("TB_DESK").Trim
        End If
        ApolloAPI.sx_Close()

        ' LoadDueDates reads the first 43 characters of cmbPagamento, so it must run after the
        ' combo text is final.
        LoadDueDates()
        For xj = 0 To 3 : UpdateInstallment(CShort(xj)) : Next xj

        RecalculateInstallments(0)

    End Sub

    ''' <summary>Shows instalment index's percentage (txtAliqRata0-3) to 3 decimals, as its Validating handler does; a blank one stays blank.</summary>
    Private Sub UpdateInstallment(ByVal index As Short)
        ' index must be 0 to 3; any other value throws IndexOutOfRangeException.
        Dim box As Control = {txtAliqRata0, txtAliqRata1, txtAliqRata2, txtAliqRata3}(index)
        If box.Text.Trim <> "" Then box.Text = Formatting.AmountFormatter.FormatDecimal(Val(Formatting.AmountFormatter.NormalizeDecimalText(box.Text)), 3)
    End Sub

    Private Sub LoadDueDates()

        ' Legge Pagamenti, proiezione delle scadenze

        Dim dataDoc As String
        Dim app As String = ""
        Dim appPag As String = ""
        Dim dataPag As String
        Dim codPag As String
        Dim xcnt As Short
        Dim kg2, giorni As Short
        Dim desk As String = ""

        ' Only the description part, the first 43 characters, is matched against the payment
        ' records.
        codPag = Mid(cmbPagamento.Text, 1, 43)
        Data.BatchRunner.OpenReportExtraColumnAMTable("", True)

        If ApolloAPI.sx_Seek("Codici") Then
            xcnt = 0
            Do
                ' Only the contiguous block of "Codici" records following the seek is scanned. The
                ' loop stops at end of file or at the first record with a different _CLAPA.
                If ApolloAPI.sx_Eof() Or ApolloAPI.sx_GetString("_CLAPA").Trim <> "Codici" Then Exit Do
                dataPag = ApolloAPI.sx_GetString("RIFTABREC").Trim
                If dataPag = Trim(codPag) Then
                    kg2 = Val(ApolloAPI.sx_GetString("Ufficiale"))
                    desk = ApolloAPI.sx_GetString("Abituale").Trim
                    giorni = Val(ApolloAPI.sx_GetString("Numerico").Trim)
                    Exit Do
                End If
                xcnt = xcnt + 1
                ApolloAPI.sx_Skip(1)
            Loop
        End If
        ApolloAPI.sx_Close()

        dataDoc = txtDataDoc.Text

        ' The defaults are one instalment at 100 with every due-date checkbox cleared; these stay
        ' if the document date is invalid or no dates come back. The date text boxes are not
        ' cleared, so slots without a new date keep their old text.
        chkScade0.Checked = False
        chkScade1.Checked = False
        chkScade2.Checked = False
        chkScade3.Checked = False

        txtAliqRata0.Text = "100"
        txtAliqRata1.Text = ""
        txtAliqRata2.Text = ""
        txtAliqRata3.Text = ""

        If IsDate(dataDoc) Then

            Dim arrlDate As List(Of Date)
            arrlDate = Lookup.ScheduleHelper.ParseScheduleDates(CDate(dataDoc), cmbPagamento.Text)
            Dim indice As Integer
            indice = 0

            If arrlDate.Count > 0 Then

                Dim impoperc As Decimal
                Dim resto As Decimal
                Dim rata1 As String

                Dim rata As String

                ' Each instalment gets 100 divided by the dates shown (at most 4), rounded to two
                ' decimals. The rounding remainder goes to the first instalment so the shares add
                ' to 100. With three dates: 33.33 each, remainder 100 - 99.99 = 0.01, so the first
                ' is 33.34.
                Dim nRate As Integer = Math.Min(arrlDate.Count, 4)
                impoperc = Math.Round(100 / nRate, 2)
                resto = 100 - Decimal.Multiply(impoperc, nRate)
                rata1 = Formatting.AmountFormatter.FormatDecimal(Decimal.Add(impoperc, resto), 2)
                rata = Formatting.AmountFormatter.FormatDecimal(impoperc, 2)

                ' Dates after the fourth match no Case and are ignored, consistent with nRate
                ' being capped at 4.
                For Each xDate As Date In arrlDate

                    Select Case indice

                        Case 0
                            ' Day and month are zero-padded to two digits and the year to four,
                            ' joined by slashes.
                            txtScade0.Text = xDate.Day.ToString("00") & "/" & xDate.Month.ToString("00") & "/" & xDate.Year.ToString("0000")
                            chkScade0.Checked = True
                            txtAliqRata0.Text = rata1
                        Case 1
                            txtScade1.Text = xDate.Day.ToString("00") & "/" & xDate.Month.ToString("00") & "/" & xDate.Year.ToString("0000")
                            chkScade1.Checked = True
                            txtAliqRata1.Text = rata
                        Case 2
                            txtScade2.Text = xDate.Day.ToString("00") & "/" & xDate.Month.ToString("00") & "/" & xDate.Year.ToString("0000")
                            chkScade2.Checked = True
                            txtAliqRata2.Text = rata
                        Case 3
                            txtScade3.Text = xDate.Day.ToString("00") & "/" & xDate.Month.ToString("00") & "/" & xDate.Year.ToString("0000")
                            chkScade3.Checked = True
                            txtAliqRata3.Text = rata
                    End Select
                    indice = indice + 1
                Next

            End If
        End If

    End Sub

    Private Sub ClearInvoiceRecords()

        Dim CHIAVE As String

        ' Nothing is cleared while the form is loading.
        If IsLoading = True Then Exit Sub

        ClearMatchingInvoiceNumber()
        CHIAVE = ""

        If IsUpdating = True Then
            ' The key is the trimmed invoice number plus "1": " 12 " gives "121". It is applied to
            ' "FTScad" and to table 50566.
            CHIAVE = Trim(InvoiceNumberBox.Text) & "1"
            Lookup.ScheduleHelper.ApplyRecordAction("FTScad", SearchMode, CHIAVE)
            Lookup.ScheduleHelper.ApplyRecordAction(Resources2.StringTable.GetString2(50566), SearchMode, CHIAVE)
        End If

        ' This runs independently of the update step, so both actions can run in one call. The key
        ' is the number followed by "9XX" and ClientNote.
        If IsValid = True Then
            CHIAVE = Trim(InvoiceNumberBox.Text) & "9XX" & SessionState.AppState.ClientNote
            Lookup.ScheduleHelper.ApplyRecordAction(Resources2.StringTable.GetString2(54286), SearchMode, CHIAVE)
        End If

    End Sub


    Private Sub ImportSelectedDocuments(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyFT.Click

        Dim Tipo As String = ""
        Dim xNum As Integer
        Dim yCount As Integer
        Dim FormCopyF As New ConversionImport.ImportForm
        With FormCopyF
            ' The import dialog takes the current SearchMode, operation type 54286 and this form's
            ' Name. It is pre-filled with the same customer.
            .SequenceNumber = SearchMode
            .OperationType = Resources2.StringTable.GetString2(54286)
            .SelectedCode = Name
            .LoadCustomerGrid("")

            .txtCliente.Text = Me.txtCliente.Text

            .ShowDialog()

            ' After the dialog closes, each selected entry is parsed with characters 1-5 as the
            ' document number and 7-8 as the type: "00042 AB" gives 42 and "AB". Entries whose
            ' number parses to 0 are skipped.
            For yCount = 0 To (._selectedDocuments.Count - 1)
                xNum = CInt(Val(Mid(._selectedDocuments(yCount), 1, 5)))
                Tipo = Mid(._selectedDocuments(yCount), 7, 2)
                If xNum > 0 Then
                    ProcessInvoice(xNum, Resources2.StringTable.GetString2(54286), " ", Tipo)
                End If
            Next yCount
            .Close()
            .Dispose()
        End With

        flexFatture.Focus()

    End Sub


End Class
End Namespace
