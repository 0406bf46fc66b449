' Handles events for an invoice-entry form: guards on editing the flexFatture grid, choosing an
' attachment file, showing a customer edit button, uppercasing the payment text, and filling up to
' four installment due dates and percentage shares from the payment condition. OnCellEnter stores
' the trimmed cell text in _cellValueBeforeEdit, and OnCellContentChanged compares the text
' against it on CellLeave. The chosen attachment path is kept in _agentCode, which is shared
' across attachment selections. LoadInstallments first scans the payment table through the sx_
' cursor functions, then resets the installment controls and refills them from
' ScheduleHelper.ParseScheduleDates.
Imports System.IO
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports Formatting
Imports Invoicing2
Imports Lookup
Imports SessionState

Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, as when CanRepeatLast is True, OnAttachFileClick accepts the chosen file without
    ''' the size limit and clears _isAttachmentLinked.
    ''' </summary>
    Private blnFtAccompDaFile As Boolean


    ''' <summary>
    ''' Applies checks in order and cancels the edit at the first match, refreshing the grid each
    ''' time so the cancelled state is redrawn. A row whose column 0 is blank allows editing only in
    ''' column 0: column 1 passes the first check but is caught by the fourth.
    ''' </summary>
    Private Sub ValidateCellBeforeEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit
        Dim sValue As String
        sValue = Trim(flexFatture.TextMatrix(e.RowIndex, 0))
        If e.ColumnIndex > 1 And sValue = "" Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' Rows whose column 0 starts with the VAT summary marker keep only columns 0 to 2
        ' editable.
        If e.ColumnIndex > 2 And sValue.StartsWith(sDOCUMENTO_RIEPILOGO_IVA.Trim()) Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' Column 5 is editable only when AppState.RecentFiles(OperationMode) converts to 0 or 4.
        If e.ColumnIndex = 5 And CDbl(AppState.RecentFiles(OperationMode)) <> 0 And CDbl(AppState.RecentFiles(OperationMode)) <> 4 Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        If e.ColumnIndex <> 0 And Len(Trim(flexFatture.TextMatrix(e.RowIndex, 0))) = 0 Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' A "RES" value in column 13 locks columns 2 and 13 and shows a message; this is the last
        ' check, so no Exit Sub is needed.
        If (e.ColumnIndex = 2 Or e.ColumnIndex = 13) And Trim(flexFatture.TextMatrix(e.RowIndex, 13)) = "RES" Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            MsgBox(strERR_MGS_MRIGA_CALC_IRPEF_SPESE, MsgBoxStyle.Information, strTitoloMsg)
        End If


    End Sub

    ''' <summary>
    ''' The F11 discount toolbar button hands off to EditDiscountLine.
    ''' </summary>
    Private Sub OnRefreshRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripF11Sconto.Click

        Call EditDiscountLine()

    End Sub

    ''' <summary>
    ''' Ends the edit only when the trimmed text differs from the value OnCellEnter captured, so it
    ''' relies on that handler having run for the same cell.
    ''' </summary>
    Private Sub OnCellContentChanged(sender As Object, e As DataGridViewCellEventArgs) Handles flexFatture.CellLeave
        Dim sTextBefore As String

        sTextBefore = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))

        If sTextBefore <> Me._cellValueBeforeEdit Then
            flexFatture.EndEdit()
        End If


    End Sub

    ''' <summary>
    ''' Records the trimmed text as the baseline that OnCellContentChanged compares against when the
    ''' cell is left.
    ''' </summary>
    Private Sub OnCellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles flexFatture.CellEnter
        Me._cellValueBeforeEdit = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))

    End Sub

    Private Sub OnCellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellContentClick

    End Sub


    ''' <summary>
    ''' Lets the user pick an attachment and stores its path in _agentCode, then shows the erase and
    ''' show buttons.
    ''' </summary>
    Private Sub OnAttachFileClick(sender As Object, e As EventArgs) Handles btnAllegatoTesto.Click
        Dim sPathZipAllegati As String
        Dim sNomeZipAllegati As String

        ' The suggested name is the invoice number padded to six digits plus the operation mode:
        ' invoice "42" in mode 1 gives "Allegati_FT_0000421_".
        sNomeZipAllegati = "Allegati_FT_" & Val(InvoiceNumberTextBox.Text).ToString("000000") & OperationMode.ToString("0") & "_"

        sPathZipAllegati = sNomeZipAllegati

        ' A previously chosen file that still exists replaces the suggestion with its file name;
        ' otherwise the stored path is cleared.
        If Me._agentCode <> "" AndAlso File.Exists(Me._agentCode) Then
            sPathZipAllegati = Path.GetFileName(Me._agentCode)
        Else
            Me._agentCode = ""
        End If


        ' If CancelOnEscape is True but neither CanRepeatLast nor blnFtAccompDaFile is, neither
        ' branch runs, so nothing is selected.
        If (Me.CanRepeatLast Or CancelOnEscape Or blnFtAccompDaFile) Then
            If CanRepeatLast Or blnFtAccompDaFile Then
                Dim strPathAllegati As String
                strPathAllegati = AppHelpers.EditTextFile(sPathZipAllegati)
                ' A blank result from EditTextFile means no choice, leaving the earlier attachment
                ' state as it was.
                If strPathAllegati.Trim = "" Then Return
                Me._isAttachmentLinked = False
                Me._agentCode = strPathAllegati
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            End If
        Else
            Dim strFileZipAllegato As String

            strFileZipAllegato = AppHelpers.EditTextFile(sPathZipAllegati)
            If strFileZipAllegato.Trim = "" Then Return
            Dim fi As New IO.FileInfo(strFileZipAllegato)
            ' Files over 3788800 bytes are rejected and _agentCode keeps its previous value.
            If fi.Length > 3788800 Then
                MsgBox("Il file supera le" & 3700.0.ToString(".0") & "Mb non può essere utilizzato", MsgBoxStyle.Critical, strTitoloMsg)
                Exit Sub
            End If
            Me._agentCode = strFileZipAllegato
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True

        End If

    End Sub


    Private Sub OnAttachmentAreaClick(sender As Object, e As EventArgs) Handles txtCliente.TextChanged
    End Sub

    Private Sub OnFormResized(sender As Object, e As EventArgs) Handles cmbPagamento.SelectedIndexChanged


    End Sub

    Private Sub OnCustomerCodeChanged(sender As Object, e As EventArgs) Handles txtCliente.Validated
        ' The edit button appears only for a seven-character code worth more than 1000001:
        ' "1000002" shows it, while "1000001" and "0001234" hide it.
        If txtCliente.Text.Trim.Length = 7 AndAlso Val(txtCliente.Text.Trim) > 1000001 Then
            btnModCliente.Visible = True
        Else
            btnModCliente.Visible = False
        End If

    End Sub

    Private Sub OnDocumentDateChanged(sender As Object, e As EventArgs) Handles txtAliqRata0.TextChanged

    End Sub

    Private Sub OnEditCustomerClick(sender As Object, e As EventArgs) Handles btnModCliente.Click
        ' The account form is shown modally for the current code and disposed once closed.
        Dim frmCliente As New AccountEntryForm
        frmCliente.LoadAccount(txtCliente.Text)
        frmCliente.ShowDialog()
        frmCliente.Dispose()
    End Sub

    Private Sub OnRecalcInstallmentsClick(sender As Object, e As EventArgs)
        ResizeToScreen()
    End Sub

    Private Sub OnGridScroll(sender As Object, e As ScrollEventArgs) Handles flexFatture.Scroll
        ' Scrolling invalidates the rows now in view so they repaint.
        ScheduleHelper.InvalidateVisibleRows(flexFatture)
    End Sub

    Private Sub OnPaymentTextChanged(sender As Object, e As EventArgs) Handles cmbPagamento.TextChanged
        Try
            ' Assigning Text moves the caret, so its position is saved and restored to keep typing
            ' in place; any exception is swallowed.
            Dim nSelStart As Integer = cmbPagamento.SelectionStart
            cmbPagamento.Text = cmbPagamento.Text.ToUpper()
            cmbPagamento.SelectionStart = nSelStart
        Catch ex As Exception
        End Try
    End Sub


    Private Sub LoadInstallments()
        Dim strDataFT As String
        Dim scond As String
        Dim strCodPag As String
        Dim nNumRate As Short
        Dim nPagamento As Short

        nNumRate = 0
        nPagamento = 0
        strCodPag = ""

        ' Only the first 43 characters of the payment text are compared with the table's condition
        ' field.
        scond = Mid(cmbPagamento.Text, 1, 43)

        BatchRunner.OpenReportExtraColumnAMTable("", True)

        'Apre il cursore sul file PAGAMENTI e cerca la condizione di pagamento
        If sx_Seek("") Then
            Dim nIt As Short = 0
            Dim strCondizione As String

            ' The loop stops at the end of the table or at the first record whose F_CODICE is not
            ' blank, so only records before that one are compared.
            Do Until sx_Eof() Or (sx_GetString(F_CODICE).Trim <> "")
                strCondizione = sx_GetString(F_CONDIZIONE).Trim
                If strCondizione = Trim(scond) Then
                    nNumRate = Val(sx_GetString(F_NUMRATE))
                    strCodPag = sx_GetString(F_CODICE).Trim
                    nPagamento = Val(sx_GetString(F_PERIODO).Trim)
                    Exit Do
                End If
                nIt += 1
                sx_Skip(1)
            Loop
        End If
        ' The cursor is closed whether or not the seek succeeded.
        sx_Close()

        strDataFT = txtDataDoc.Text

        ' All four installment rows are reset, with the whole 100 on the first, before the date is
        ' checked, so an invalid document date leaves that single full installment.
        chkScade0.Checked = False
        chkScade1.Checked = False
        chkScade2.Checked = False
        chkScade3.Checked = False

        txtAliqRata0.Text = "100"

        txtAliqRata1.Text = ""
        txtAliqRata2.Text = ""
        txtAliqRata3.Text = ""

        If Not IsDate(strDataFT) Then Exit Sub


        Dim lstScadenze As List(Of Date)
        Dim strAliqCalc As String
        Dim strAliqCalcRest As String
        Dim decAliqCalc As Decimal
        Dim decAliqCalcRest As Decimal
        Dim nPos As Integer = 0

        ' Due dates are derived from the document date and the full payment text.
        lstScadenze = ScheduleHelper.ParseScheduleDates(strDataFT, cmbPagamento.Text)

        If (lstScadenze.Count) > 0 Then
            ' Each share is 100 divided by the date count (at most four), rounded to two places, and the first
            ' installment takes the rounding remainder so the four boxes add up to 100. With 3
            ' dates: 33.33 each, remainder 0.01, so the boxes read 34 → 33.34, 33.33, 33.33.
            decAliqCalc = Math.Round(100 / Math.Min(lstScadenze.Count, 4), 2)
            decAliqCalcRest = 100 - (decAliqCalc * Math.Min(lstScadenze.Count, 4))

            ' The first installment carries the share plus the remainder, and the others carry the
            ' plain share.
            strAliqCalc = AmountFormatter.FormatDecimal(decAliqCalc + decAliqCalcRest, 2)
            strAliqCalcRest = AmountFormatter.FormatDecimal(decAliqCalc, 2)

            ' Only the first four dates fill rows, because later positions match no Case; each
            ' date is written as dd/MM/yyyy by hand, independent of culture.
            For Each dtScadenza As Date In lstScadenze
                Select Case nPos
                    Case 0
                        txtScade0.Text = dtScadenza.Day.ToString("00") & "/" & dtScadenza.Month.ToString("00") & "/" & dtScadenza.Year.ToString("0000")
                        chkScade0.Checked = True
                        txtAliqRata0.Text = strAliqCalc
                    Case 1
                        txtScade1.Text = dtScadenza.Day.ToString("00") & "/" & dtScadenza.Month.ToString("00") & "/" & dtScadenza.Year.ToString("0000")
                        chkScade1.Checked = True
                        txtAliqRata1.Text = strAliqCalcRest
                    Case 2
                        txtScade2.Text = dtScadenza.Day.ToString("00") & "/" & dtScadenza.Month.ToString("00") & "/" & dtScadenza.Year.ToString("0000")
                        chkScade2.Checked = True
                        txtAliqRata2.Text = strAliqCalcRest
                    Case 3
                        txtScade3.Text = dtScadenza.Day.ToString("00") & "/" & dtScadenza.Month.ToString("00") & "/" & dtScadenza.Year.ToString("0000")
                        chkScade3.Checked = True
                        txtAliqRata3.Text = strAliqCalcRest
                End Select


                nPos += 1
            Next
        End If

    End Sub


End Class
End Namespace
