' Handles events and helpers of the invoice form that tie the payment combo box to its code, its
' description and up to four installment rows. The payment text holds a name of up to 43
' characters followed by the code. ValidatePaymentSelection resolves that code from the loaded
' name arrays and a table lookup. LoadInstallments then rebuilds the due dates and percentages
' from the document date. Table access uses sx_ calls on the table opened last: a routine opens
' it, seeks or reads, then calls sx_Close. Other handlers open lookup and import dialogs, adjust
' controls on activation, and record follow-up actions when an unchanged document's attachment or
' customer flags are set.
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID
Imports Data
Imports SessionState
Imports Resources2
Imports Formatting
Imports Lookup
Imports QuickMastro

Namespace Invoicing11
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies payment name, payment code and carrier from the record keyed by numBox, formatted
    ''' with a table format string. This happens only when direction equals one specific table
    ''' value; any other direction does nothing. For the ClientNote invocation the table is opened
    ''' through BatchRunner according to ActionKind. Otherwise a file path is built from client
    ''' settings, a per-kind text and invocation, checked, and opened directly.
    ''' </summary>
    Private Sub LoadPaymentDetails(ByVal numBox As Integer, ByVal direction As String, Optional ByVal fromValidating As String = "S", Optional ByVal invocation As String = "")
        Dim SQLcon As String
        Dim strCon As String
        Dim DescPag As String

        Dim arr As Integer
        Dim Cod_Sotto As String = numBox.ToString(StringTable.GetString2(894))

        Dim CodPag As String
        Dim percKey As String

        If direction = StringTable.GetString2(50548) Then
            If invocation = AppState.ClientNote Then
                Select Case ActionKind
                    Case 1
                        Call BatchRunner.RunOrderFive("", True)
                    Case 2
                        Call BatchRunner.OpenReportExtraColumnBBTable("", True)
                    Case 3
                        Call BatchRunner.OpenReportExtraColumnBFTable("", True)
                    Case 4
                        Call BatchRunner.OpenReportExtraColumnBGTable("", True)
                End Select
            Else
                Select Case ActionKind
                    Case Is = 1
                        ' The four cases differ only in the text placed between the spacer and
                        ' invocation, so each ActionKind reads its own file.
                        SQLcon = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonLinkText & invocation & StringTable.GetString2(90252)
                    Case Is = 2
                        SQLcon = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonSplitText & invocation & StringTable.GetString2(90252)
                    Case Is = 3
                        SQLcon = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonUnlinkText & invocation & StringTable.GetString2(90252)
                    Case Is = 4
                        SQLcon = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ProformaPathText & invocation & StringTable.GetString2(90252)
                End Select

                ' A missing file is reported with its path and the invocation. All open tables are
                ' closed and focus returns to the invoice number, so nothing below runs.
                If Not (System.IO.File.Exists(SQLcon)) Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & SQLcon & StringTable.GetString2(90300) & invocation, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    sx_CloseAll()
                    InvoiceNumberTextBox.Focus()
                    Exit Sub
                End If

                arr = BatchRunner.TryOpenUniqueFile(SQLcon, "", StringTable.GetString2(396))
                ' The tag order is selected here because the sx_Seek below looks up Cod_Sotto
                ' through the active order.
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            End If
            If sx_Seek(Cod_Sotto) Then
                DescPag = sx_GetString(StringTable.GetString2(90406)).Trim()
                CodPag = sx_GetString(StringTable.GetString2(90428)).Trim()
                ' The payment is taken only when the record has a description and chkScadModPg is
                ' unchecked; when it is checked, the current payment stays as it is.
                If DescPag <> "" Then
                    If chkScadModPg.Checked = False Then
                        cmbPagamento.Text = DescPag
                        txtCodPagamento.Text = CodPag
                    End If
                End If
                ' The carrier is copied whenever the record is found, even when the payment fields
                ' were kept.
                cmbVettore.Text = sx_GetString(StringTable.GetString2(85936)).Trim()
            End If
            ' Runs on both branches and whether or not the seek succeeded, so the table opened
            ' above is always released.
            sx_Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the account entry dialog modally, with the group and mastro masks filled from the
    ''' string table before SelectMatchingMastro runs. The form is disposed once the dialog returns.
    ''' </summary>
    Private Sub OpenLedgerSelection(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewCliente.Click
        Dim lista As Invoicing2.AccountEntryForm
        lista = New Invoicing2.AccountEntryForm()
        With lista
            Call .ResetForm()
            .IsLookupRunning = False
            .mskGruppo.Text = StringTable.GetString2(16796)
            .mskMastro.Text = StringTable.GetString2(28506)
            Call .SelectMatchingMastro()
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub OpenDocument(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShowAllegatoCliente.Click
        ' Hands PreviousDocumentNumber to ShellOpen with an empty first argument.
        Call AmountTools.AppHelpers.ShellOpen("", PreviousDocumentNumber)
    End Sub

    ''' <summary>
    ''' Runs on every activation, not just the first, so IsNew is reset and recomputed each time the
    ''' form regains focus.
    ''' </summary>
    Private Sub ApplyFormState(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        IsNew = False

        ' Each ActionKind from 1 to 4 is paired with its own AppState flag; IsNew becomes true
        ' only when the flag for the current kind is set.
        If AppState.IsLandscape And ActionKind = 1 Then IsNew = True 'FT
        If AppState.ShowPageNumbers And ActionKind = 2 Then IsNew = True 'FA
        If AppState.ShowLogo And ActionKind = 3 Then IsNew = True 'NC
        If AppState.ShowDateStamp And ActionKind = 4 Then IsNew = True 'PF


        If IsNew Then
            cmdIOSS.Visible = True
            CeeLabel.Text = StringTable.GetString2(90498)
        End If
        ' Under this license document type, more than 5000 rows closes the form as soon as it
        ' activates. DialogResultCode is set to the Escape key value and _exitRequested is
        ' flagged, so callers can tell the form was abandoned.
        If Activation.LicenseChecks.DocumentType = StringTable.GetString2(90530) Then
            If RowCount > 5000 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(90538) & Str(500) & StringTable.GetString2(90702), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                DialogResultCode = System.Windows.Forms.Keys.Escape
                _exitRequested = True
                Me.Close()
            End If
        End If

        ' cmdEmptyNumero is only made visible here, never hidden, and only while the form is
        ' neither read-only, locked nor dirty.
        If IsReadOnly = False And IsLocked = False And IsDirty = False Then
            Me.cmdEmptyNumero.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' When the field is enabled, normalizes the typed code by replacing one table string with
    ''' another. It then asks VatRateForm to resolve it and writes the dialog's selected code back
    ''' into the field.
    ''' </summary>
    Private Sub ValidateIvaCode(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodIVAPredf.Validating
        Dim cancel As Boolean = eventArgs.Cancel
        If Me.txtCodIVAPredf.CtlEnabled Then
            Dim strCodiceIva As String = Me.txtCodIVAPredf.Text
            strCodiceIva = Replace(strCodiceIva, StringTable.GetString2(1308), StringTable.GetString2(480))
            Dim detti = New App.VatDetails.VatRateForm()
            detti.SelectedCode = Trim(strCodiceIva)
            detti.SelectedDescription = StringTable.GetString2(30560)
            Call detti.PopulateForm()
            ' SelectedDescription is preset to a sentinel. If PopulateForm leaves it unchanged, no
            ' description was resolved and the user picks from the dialog. Either way the dialog's
            ' code replaces the field text.
            If detti.SelectedDescription = StringTable.GetString2(30560) Then detti.ShowDialog()
            Dim strCodiceIva_Post = Trim(detti.SelectedCode)
            Dim strFindCodice_Post = detti.SelectedDescription
            Me.txtCodIVAPredf.Text = strCodiceIva_Post
            detti.Close()
            detti.Dispose()
        End If
        ' Cancel is copied in and written back unchanged, so this handler never blocks focus from
        ' leaving the field.
        eventArgs.Cancel = cancel

    End Sub

    Private Sub FilterPaymentKeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbPagamento.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Keys other than Backspace are swallowed once the trimmed text reaches 43 characters, the
        ' width reserved for the name before the appended code.
        If Len(Trim(Me.cmbPagamento.Text)) >= 43 AndAlso KeyAscii <> 8 Then KeyAscii = 0
        ' A zeroed character together with Handled tells the combo box to discard the key.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Resolves the payment code for the typed name, falling back to _defaultPaymentCode. It
    ''' confirms the code in the tertiary table and then rebuilds the installment rows. Order
    ''' matters: the code and text must be final before LoadInstallments reads the first 43
    ''' characters.
    ''' </summary>
    Private Sub ValidatePaymentSelection(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles cmbPagamento.Validating

        Dim c As Integer
        txtCodPagamento.Text = _defaultPaymentCode
        ' Only the _paymentCount loaded entries are searched.
        For c = 0 To _paymentCount - 1
            ' Names are compared trimmed on both sides, and the first match wins.
            If Trim(cmbPagamento.Text) = Trim(_paymentNames(c)) Then
                txtCodPagamento.Text = Trim(_paymentCodes(c))
                Exit For
            End If
        Next
        ' With no code found, the text is padded or cut to exactly 50 characters.
        If Trim(txtCodPagamento.Text) = "" Then
            txtCodPagamento.Text = _defaultPaymentCode
            cmbPagamento.Text = Mid(cmbPagamento.Text & Space(50), 1, 50)
        End If

        BatchRunner.OpenReportTertiaryTable("", True)

        ' When the code is not in the table, the default code is restored and the description is
        ' cleared. The text becomes the name padded to 43 characters plus the code, the layout the
        ' key filter and LoadInstallments rely on.
        If sx_Seek(Trim(txtCodPagamento.Text)) = 0 Then
            txtCodPagamento.Text = _defaultPaymentCode
            txtDeskCodPagamento.Text = ""
            cmbPagamento.Text = Mid(cmbPagamento.Text & Space(50), 1, 43) & txtCodPagamento.Text
        Else
            txtDeskCodPagamento.Text = sx_GetString(StringTable.GetString2(44606)).Trim()
        End If
        sx_Close()

        ' The four due-day updates and the rate check run after the installment rows are rebuilt,
        ' so they see the new dates and percentages.
        Call LoadInstallments()
        For c = 0 To 3
            Call UpdateDueDays(CShort(c))
        Next
        Call CheckInstallmentRates(0)
    End Sub
    ''' <summary>
    ''' Looks up the payment's schedule record in a grouped table, then clears the four installment
    ''' rows. When the document date is valid, it fills one row per computed due date with its date
    ''' and share of 100 percent.
    ''' </summary>
    Private Sub LoadInstallments()
        Dim DataFT As String = ""
        Dim DataIns As String = ""
        Dim Giorni As Short = 0
        Dim TipoPg As Short = 0
        Dim strPagamentoPost As String
        Dim strCodicePagamentoPost As String
        Dim TipoFinePeriodoPg As String = ""
        Dim DataDoc As Date

        ' Controllo se il pagamento presenta delle scadenze
        '   e se queste sono calcolabili tramite i relativi valori classici

        strCodicePagamentoPost = Mid(cmbPagamento.Text, 1, 43)
        ' The seek positions on the first record of the group; the loop then walks forward,
        ' comparing each record's code with the first 43 characters of the payment text.
        Call BatchRunner.OpenReportExtraColumnAMTable("", True)

        If sx_Seek(StringTable.GetString2(79058)) Then

            Dim fineDati As Boolean
            Dim RecRead As Short = 0
            Dim eof_query As Integer, next_query As Integer
            Dim StringaDati As String
            Dim Cod_Sotto As String
            Dim Cod_Giorni As String
            Dim TipoFinePeriodo As String = ""
            Do
                ' The scan stops at end of file or as soon as the group field changes, so only
                ' that contiguous group is searched.
                eof_query = sx_Eof() Or (sx_GetString(StringTable.GetString2(31266)).Trim() <> StringTable.GetString2(79058))
                If eof_query Then Exit Do
                StringaDati = sx_GetString(StringTable.GetString2(79066)).Trim
                If StringaDati = Trim(strCodicePagamentoPost) Then
                    Giorni = Val(sx_GetString(StringTable.GetString2(98964)))

                    TipoFinePeriodo = sx_GetString(StringTable.GetString2(98980)).Trim
                    TipoPg = Val(sx_GetString(StringTable.GetString2(99000)).Trim())
                    Exit Do
                End If

                RecRead = RecRead + 1
                sx_Skip(1)
            Loop
        End If
        sx_Close()

        DataFT = txtDataDoc.Text

        ' Every row is reset before filling, so a payment with fewer dates leaves the later rows
        ' unchecked and empty. Row 0 keeps a default rate from the string table.
        Me.chkScade0.Checked = False
        Me.chkScade1.Checked = False
        Me.chkScade2.Checked = False
        Me.chkScade3.Checked = False

        Me.txtAliqRata0.Text = StringTable.GetString2(92164)
        Me.txtAliqRata1.Text = ""
        Me.txtAliqRata2.Text = ""
        Me.txtAliqRata3.Text = ""

        ' An invalid document date leaves the rows cleared and computes no dates.
        If IsDate(DataFT) Then
            DataDoc = CDate(DataFT)
            Dim RateCalculated As List(Of Date) = ScheduleHelper.ParseScheduleDates(DataDoc, cmbPagamento.Text)
            Dim contatore As Integer = 0
            If RateCalculated.Count > 0 Then
                Dim ImportoRateUguali As Decimal
                Dim percent1 As Decimal
                Dim importo1 As String

                ' Each installment gets 100 / count (at most four) rounded to two decimals, and the first one
                ' absorbs the rounding leftover so the rates add up to 100. With 3 dates that is
                ' 33.33 each and 0.01 left, so the first rate is 33.34.
                ImportoRateUguali = Math.Round(100 / Math.Min(RateCalculated.Count, 4), 2)

                ' percent1 is the leftover added to the first rate. With 4 dates it is 25 each and
                ' 0 left. With 7 dates the count is still capped at 4, giving the same split.
                percent1 = Decimal.Subtract(100, ImportoRateUguali * Math.Min(RateCalculated.Count, 4))
                importo1 = AmountFormatter.FormatDecimal((ImportoRateUguali + percent1), 2)
                Dim ImportoRata As String = AmountFormatter.FormatDecimal(ImportoRateUguali, 2)


                ' Dates after the fourth match no Case and are skipped. Each date is written as
                ' day, month and year with table format strings and a table separator.
                For Each oDate As DateTime In RateCalculated
                    Select Case contatore
                        Case 0
                            Me.txtScade0.Text = oDate.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & oDate.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & oDate.Year.ToString(StringTable.GetString2(486))
                            Me.chkScade0.Checked = True
                            Me.txtAliqRata0.Text = importo1
                        Case 1
                            Me.txtScade1.Text = oDate.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & oDate.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & oDate.Year.ToString(StringTable.GetString2(486))
                            Me.chkScade1.Checked = True
                            Me.txtAliqRata1.Text = ImportoRata
                        Case 2
                            Me.txtScade2.Text = oDate.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & oDate.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & oDate.Year.ToString(StringTable.GetString2(486))
                            Me.chkScade2.Checked = True
                            Me.txtAliqRata2.Text = ImportoRata
                        Case 3
                            Me.txtScade3.Text = oDate.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & oDate.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & oDate.Year.ToString(StringTable.GetString2(486))
                            Me.chkScade3.Checked = True
                            Me.txtAliqRata3.Text = ImportoRata
                    End Select
                    contatore += 1
                Next
            End If
        End If


    End Sub
    ''' <summary>
    ''' Acts only when the form is not dirty. It first clears the order links, then queues record
    ''' actions keyed on the trimmed invoice number plus a suffix.
    ''' </summary>
    Private Sub SaveFatturaFiles()

        If IsDirty = False Then
            Call ClearOrderLinks()
            Dim IdPro As String = ""
            If IsAttachmentChanged Then
                IdPro = Trim(InvoiceNumberTextBox.Text) & StringTable.GetString2(330)
                ' An attachment change queues two actions under the same key, in this order.
                ScheduleHelper.ApplyRecordAction(StringTable.GetString2(50548), ActionKind, IdPro)
                ScheduleHelper.ApplyRecordAction(StringTable.GetString2(50566), ActionKind, IdPro)
            End If
            If IsCustomerChanged Then
                ' A customer change uses a different key, built from the invoice number, a
                ' separator and ClientNote.
                IdPro = Trim(InvoiceNumberTextBox.Text) & StringTable.GetString2(684) & AppState.ClientNote
                ScheduleHelper.ApplyRecordAction(StringTable.GetString2(54286), ActionKind, IdPro)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Opens the import dialog for the current ActionKind with this form's name and customer. After
    ''' it closes, each selected document is loaded into the invoice.
    ''' </summary>
    Private Sub ImportDocumentRows(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopyFT.Click
        Dim lista As ConversionImport.ImportForm

        Dim i As Integer
        Dim RifDoc As Integer
        Dim Str As String = ""

        lista = New ConversionImport.ImportForm()
        With lista
            .SequenceNumber = ActionKind
            .OperationType = StringTable.GetString2(54286)
            .SelectedCode = Me.Name
            Call .LoadCustomerGrid("")

            ' 21/04/2023
            ' normalmente il passaggio non è necessario poichè il caricamento dei
            ' dati nella selezione sono legati sempre al terzista.
            ' Qui pare che sia il fornitore registrato nella FT ad essere considerato primario
            .txtCliente.Text = Me.txtCliente.Text

            .ShowDialog()
            For i = 0 To ._selectedDocuments.Count - 1
                ' Each entry holds the document number in characters 1 to 5 and a two-character
                ' code in 7 and 8. For example, "00042 XY" gives RifDoc 42 and Str "XY". Entries
                ' whose first five characters give no positive number are skipped.
                RifDoc = Val(Mid(._selectedDocuments(i), 1, 5))
                Str = Mid(._selectedDocuments(i), 7, 2)
                If RifDoc > 0 Then Call LoadInvoice(RifDoc, StringTable.GetString2(54286), StringTable.GetString2(360), Str)
            Next
        End With

        ' The dialog is closed and disposed only after its selection has been read.
        lista.Close()
        lista.Dispose()
        lista = Nothing

        flexFatture.Focus()

    End Sub

    ''' <summary>
    ''' Forces the payment text to upper case on every change. The caret is restored because
    ''' assigning Text moves it, and any exception from the reassignment is ignored.
    ''' </summary>
    Private Sub ToUpperPaymentText(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPagamento.TextChanged
        Try
            Dim iStart As Integer = cmbPagamento.SelectionStart

            cmbPagamento.Text = cmbPagamento.Text.ToUpper
            cmbPagamento.SelectionStart = iStart
        Catch ex As Exception
        End Try
    End Sub


End Class
End Namespace
