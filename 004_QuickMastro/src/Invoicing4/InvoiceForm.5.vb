' Code for an invoice form that loads a document's payment and transport fields from an indexed
' table, opens helper dialogs for accounts, VAT codes and copying documents, sets up controls on
' activation, keeps the payment fields consistent, and runs record actions for changed allocations
' or installments. Table work follows one pattern: a table is opened (through BatchRunner or
' TryOpenUniqueFile), then sx_Seek, sx_GetString and sx_Close run against it. The sx_ calls pass
' no table handle, so each sequence depends on the open just before it and must close before
' another table is opened.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private IsModifyMode As Boolean

    ''' <summary>
    ''' Nothing happens unless docType matches the entry tested below. When suffix equals
    ''' ClientNote, the table comes from BatchRunner. Otherwise it comes from a file path built from
    ''' session values, and a missing file stops the load.
    ''' </summary>
    Private Sub LoadInvoice(number As Integer, docType As String, Optional mode As String = "S", Optional suffix As String = "")
        Dim mySTART_SUCCESS As Integer
        Dim myMESSAGE As String
        Dim myRET As Integer
        Dim myseek_string As String
        Dim mYCliFornPath As String
        myseek_string = number.ToString(StringTable.GetString2(894))
        If docType = StringTable.GetString2(54286) Then
            ' Each ModeIndex from 1 to 4 opens a different table through BatchRunner.
            If suffix = SessionState.AppState.ClientNote Then
                Select Case ModeIndex
                    Case 1
                        Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        Data.BatchRunner.AcquireOrderLock("")
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        Data.BatchRunner.RunScanSequence("", True)
                End Select
            Else
                ' The path joins client code, region, spacer, a mode-specific text, the suffix and
                ' a fixed ending. With ModeIndex outside 1–4 the path stays Nothing, File.Exists
                ' returns False, and the missing-file branch runs.
                Select Case ModeIndex
                    Case 1
                        mYCliFornPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonAllText & suffix & StringTable.GetString2(90252)
                    Case 2
                        mYCliFornPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonChartText & suffix & StringTable.GetString2(90252)
                    Case 3
                        mYCliFornPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonYesterdayText & suffix & StringTable.GetString2(90252)
                    Case 4
                        mYCliFornPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.FourthModeText & suffix & StringTable.GetString2(90252)
                End Select

                ' On a missing file the user is told, every open table is closed, focus returns to
                ' the number box, and no field is changed.
                If Not System.IO.File.Exists(mYCliFornPath) Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & mYCliFornPath & StringTable.GetString2(90300) & suffix, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    sx_CloseAll()
                    _txtNumFT.Focus()
                    Exit Sub
                End If

                myRET = Data.BatchRunner.TryOpenUniqueFile(mYCliFornPath, "", StringTable.GetString2(396))
                ' The seek key is the formatted document number, so the index order is set to this
                ' tag before the seek.
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            End If

            ' A result of zero means no record matched, and every field keeps its current value.
            ' The table is still closed below in both cases.
            mySTART_SUCCESS = sx_Seek(myseek_string)
            If mySTART_SUCCESS <> 0 Then
                myMESSAGE = sx_GetString(StringTable.GetString2(90406)).Trim
                Dim codpag As String = sx_GetString(StringTable.GetString2(90428)).Trim
                If myMESSAGE <> "" Then
                    ' The payment name and code are overwritten only when the stored name is not
                    ' blank and chkScadModPg is unchecked.
                    If Not chkScadModPg.Checked Then
                        cmbPagamento.Text = myMESSAGE
                        txtCodPagamento.Text = codpag
                    End If
                End If
                cmbVettore.Text = sx_GetString(StringTable.GetString2(85936)).Trim
                cmbCausaliTrasporto.Text = sx_GetString(StringTable.GetString2(90448)).Trim
                cmbAspettoBeni.Text = sx_GetString(StringTable.GetString2(90464)).Trim

                txtModalitaTrasporto.Text = sx_GetString(StringTable.GetString2(90482)).Trim
            End If
            sx_Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the account entry form modally with group and mastro preset, then disposes it. Nothing
    ''' is read back from it.
    ''' </summary>
    Private Sub OnLedgerButtonClick(sender As Object, e As System.EventArgs) Handles cmdNewCliente.Click
        Dim myform1 As New Invoicing2.AccountEntryForm
        With myform1
            .ResetForm()
            .IsLookupRunning = False
            .mskGruppo.Text = StringTable.GetString2(16796)
            .mskMastro.Text = StringTable.GetString2(28506)
            .SelectMatchingMastro()

            .ShowDialog()
            .Dispose()


        End With
    End Sub

    Private Sub OnDocumentLinkClick(sender As Object, e As System.EventArgs) Handles cmdShowAllegatoCliente.Click
        AmountTools.AppHelpers.ShellOpen("", DocumentKey)
    End Sub

    ''' <summary>
    ''' Runs on every activation. _isDeliveryNoteMode becomes True only when the AppState flag
    ''' paired with the current ModeIndex is set. For example, ModeIndex 2 with ShowPageNumbers on
    ''' gives True. cmdIOSS is not hidden here when the flag is False.
    ''' </summary>
    Private Sub UpdateDocumentControls(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        _isDeliveryNoteMode = False
        If SessionState.AppState.IsLandscape And ModeIndex = 1 Then _isDeliveryNoteMode = True
        If SessionState.AppState.ShowPageNumbers And ModeIndex = 2 Then _isDeliveryNoteMode = True
        If SessionState.AppState.ShowLogo And ModeIndex = 3 Then _isDeliveryNoteMode = True
        If SessionState.AppState.ShowDateStamp And ModeIndex = 4 Then _isDeliveryNoteMode = True

        If _isDeliveryNoteMode Then
            cmdIOSS.Visible = True
            CeeCodeLabel.Text = StringTable.GetString2(90498)
        End If

        ' When the license document type matches and LineCount is above 5000, the form closes with
        ' ExitCode 27 and IsCancelled set.
        If Activation.LicenseChecks.DocumentType = StringTable.GetString2(90530) Then
            If LineCount > 5000 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90538) & Str(500) & StringTable.GetString2(90702), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                ExitCode = 27
                IsCancelled = True
                Close()
            End If
        End If
        ' cmdEmptyNumero appears only when the form is in none of the modify, insert or view-only
        ' modes.
        If Not IsModifyMode And Not IsInsertMode And Not IsViewOnly Then cmdEmptyNumero.Visible = True
    End Sub

    ''' <summary>
    ''' The handler saves e.Cancel before EditActiveControlText and writes it back afterwards, so
    ''' that call cannot change whether validation is cancelled.
    ''' </summary>
    Private Overloads Sub OnFormClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAliqIVA.Validating
        Dim Cancel As Boolean = e.Cancel
        Call EditActiveControlText()
        e.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Works only when the box is enabled. SelectedDescription is preset to a marker value before
    ''' PopulateForm. If the marker is still there afterwards, the rate form is shown so the user
    ''' can pick, and the chosen code, trimmed, is written back.
    ''' </summary>
    Private Sub OnIvaCodeValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodIVAPredf.Validating
        Dim Cancel As Boolean = e.Cancel
        If txtCodIVAPredf.CtlEnabled Then
            Dim mystring As String
            Dim codeIVA As String
            mystring = txtCodIVAPredf.Text
            mystring = Replace(mystring, StringTable.GetString2(1308), StringTable.GetString2(480))
            ' seleziona
            Dim CIVA As New App.VatDetails.VatRateForm
            CIVA.SelectedCode = Trim(mystring)
            CIVA.SelectedDescription = StringTable.GetString2(30560)
            CIVA.PopulateForm()
            If CIVA.SelectedDescription = StringTable.GetString2(30560) Then CIVA.ShowDialog()
            codeIVA = Trim(CIVA.SelectedCode)
            mystring = CIVA.SelectedDescription
            txtCodIVAPredf.Text = codeIVA
            CIVA.Close()
            CIVA.Dispose()
        End If
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' These three check-box handlers recalculate totals only while the form is visible, so states
    ''' set before the form is shown cause no recalculation.
    ''' </summary>
    Private Sub OnGotFocusHide(sender As Object, e As System.EventArgs) Handles chkRivRit.CheckStateChanged
        If Visible Then Call RecalculateTotals(False)
    End Sub
    Private Sub OnRivContribChanged(sender As Object, e As System.EventArgs) Handles chkRivContrib.CheckStateChanged
        If Visible Then Call RecalculateTotals(False)
    End Sub
    Private Sub OnLeaveHide(sender As Object, e As System.EventArgs) Handles chkRivIVA.CheckStateChanged
        If Visible Then Call RecalculateTotals(False)
    End Sub

    Private Sub OnPaymentKeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPagamento.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Input other than Backspace stops at 43 characters because the payment code is appended
        ' after position 43 (see the invalid-code branch below).
        If Len(Trim(cmbPagamento.Text)) >= 43 AndAlso KeyAscii <> 8 Then KeyAscii = 0
        e.KeyChar = Chr(KeyAscii)
        ' A zeroed key is marked handled, so the character never reaches the combo box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub OnPaymentValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbPagamento.Validating
        Dim pp As Integer
        Dim codPagamento As String
        Dim cur_area As Integer

        ' The code starts as DefaultPaymentCode and takes the code of the first PaymentNames entry
        ' whose trimmed text equals the combo text. A match at index 2 gives PaymentCodes(2).
        txtCodPagamento.Text = DefaultPaymentCode
        For pp = 0 To PaymentCount - 1
            If Trim(cmbPagamento.Text) = Trim(PaymentNames(pp)) Then
                txtCodPagamento.Text = Trim(PaymentCodes(pp))
                Exit For
            End If
        Next

        If Trim(txtCodPagamento.Text) = "" Then
            txtCodPagamento.Text = DefaultPaymentCode
            cmbPagamento.Text = Mid(cmbPagamento.Text & Space(50), 1, 50)
        End If
        Data.BatchRunner.OpenReportTertiaryTable("", True)
        codPagamento = Trim(txtCodPagamento.Text)
        ' When the code is not in the table, the code reverts to the default and the combo text
        ' becomes its first 43 characters, padded, followed by the code. For example, "ABC"
        ' becomes "ABC" plus 40 spaces plus the default code.
        If sx_Seek(codPagamento) = 0 Then
            txtCodPagamento.Text = DefaultPaymentCode
            txtDeskCodPagamento.Text = ""
            cmbPagamento.Text = Mid(cmbPagamento.Text & Space(50), 1, 43) & txtCodPagamento.Text
        Else
            txtDeskCodPagamento.Text = sx_GetString(StringTable.GetString2(44606)).Trim
        End If
        sx_Close()

        ' Installments are filled first, then due days are updated for areas 0 to 3, then
        ' installments are recalculated from index 0.
        Call FillInstallments()
        For cur_area = 0 To 3
            Call UpdateDueDays(CShort(cur_area))
        Next
        Call RecalculateInstallments(0)
    End Sub
    Private Sub OnPaymentTextChanged(sender As Object, e As System.EventArgs) Handles cmbPagamento.TextChanged
        Try
            Dim posizione As Integer
            ' Setting Text moves the caret, so the caret position is saved and restored around the
            ' uppercase conversion.
            posizione = cmbPagamento.SelectionStart
            cmbPagamento.Text = cmbPagamento.Text.ToUpper
            cmbPagamento.SelectionStart = posizione
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing in view-only mode. The ledger invoice number is cleared first, then the
    ''' allocation and installment actions run independently, so both can run in one call.
    ''' </summary>
    Private Sub UpdateInvoiceRecords()
        If IsViewOnly = False Then
            Call ClearLedgerInvoiceNumber()
            Dim mKey As String = ""
            If _allocationChanged Then
                mKey = Trim(_txtNumFT.Text) & StringTable.GetString2(330)
                Lookup.ScheduleHelper.ApplyRecordAction(StringTable.GetString2(50548), ModeIndex, mKey)
                Lookup.ScheduleHelper.ApplyRecordAction(StringTable.GetString2(50566), ModeIndex, mKey)
            End If
            If _hasNewInstallments Then
                mKey = Trim(_txtNumFT.Text) & StringTable.GetString2(684) & SessionState.AppState.ClientNote
                Lookup.ScheduleHelper.ApplyRecordAction(StringTable.GetString2(54286), ModeIndex, mKey)
            End If
        End If
    End Sub

    Private Sub OnSelectInvoicesClick(sender As Object, e As System.EventArgs) Handles cmdCopyFT.Click
        Dim ss As String
        Dim iform As Integer
        Dim numFT As Integer
        Dim numfat As String = ""
        Dim mm As ConversionImport.ImportForm
        mm = New ConversionImport.ImportForm
        With mm
            ' The import form is given the mode, operation type, this form's name and the current
            ' client, so its grid lists matching documents.
            .SequenceNumber = ModeIndex
            .OperationType = StringTable.GetString2(54286)
            .SelectedCode = Me.Name
            .LoadCustomerGrid("")
            .txtCliente.Text = txtCliente.Text
            .ShowDialog()
            Dim nf As Integer = ._selectedDocuments.Count - 1
            For iform = 0 To nf
                ss = ._selectedDocuments.Item(iform)
                ' Each selected entry holds the number in characters 1–5 and the suffix in
                ' characters 7–8. For example, "00042/XY" gives 42 and "XY". Entries whose number
                ' part Val reads as 0 are skipped.
                ss = Mid(ss, 1, 5)
                numFT = CInt(Val(ss))
                numfat = ._selectedDocuments.Item(iform)
                numfat = Mid(numfat, 7, 2)
                If numFT > 0 Then Call LoadInvoice2(numFT, StringTable.GetString2(54286), StringTable.GetString2(360), numfat)
            Next
            .Close()
            .Dispose()
        End With
        flexFatture.Focus()
    End Sub

End Class
End Namespace
