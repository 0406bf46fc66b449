' Handles line editing in the invoice grid flexFatture: a dialog that adds a negative-priced line,
' guards that cancel cell edits based on the row's code column, splitting long descriptions into
' extra rows, document date checks, attachment selection and the customer edit button. CellEnter
' stores the cell text in _lastCellText and CellLeave compares against it, so the two handlers
' depend on running in that order. _isPrinting stops the description splitter from re-entering
' itself while it writes cells. _attachmentPath is set and cleared by both attachment handlers,
' and they show the erase and show buttons.
Imports System.IO
Imports QuickMastro

Namespace Invoicing10
Partial Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Picks a source line, fills the dialog with its code, amount and tax, and if the dialog is
    ''' not cancelled writes the amount negated into the first row at or after the source row whose
    ''' code column is empty, then recalculates totals.
    ''' </summary>
    Public Sub OpenDiscountDialog()
        Dim newFrm As frm_FT_Sconto
        Dim nRow As Integer = -1
        Dim wCodice As String = ""
        Dim wImporto As String = ""
        Dim wImposta As String = ""
        If flexFatture.CurrentCell Is Nothing Then
        Else
            nRow = flexFatture.CurrentCell.RowIndex
            wCodice = flexFatture.TextMatrix(nRow, 1).TrimEnd
            wImporto = flexFatture.TextMatrix(nRow, 4).Trim
            wImposta = flexFatture.TextMatrix(nRow, 7)
            Dim nImporto As Decimal = Val(Formatting.AmountFormatter.RoundToDecimals(wImporto, 2))
            ' A negative amount means the current row is itself such a line, so the selection is
            ' dropped and the backward search below chooses the source.
            If nImporto < 0 Then
                wImporto = ""
                wImposta = ""
                nRow = -1
                wCodice = ""
                wImposta = ""
            End If
        End If
        ' Searching goes backward from the current row to row 0 for the nearest row with a code
        ' and a positive price; for example, current row 5 with price 0 and row 4 with a code and
        ' price 10 makes row 4 the source.
        If nRow < 0 Then nRow = 0
        If Val(Formatting.AmountFormatter.RoundToDecimals(wImporto, 2)) = 0 Then
            For nindx As Integer = nRow To 0 Step -1
                Dim Tmp_code As String = flexFatture.TextMatrix(nindx, 0).Trim
                Dim wTmp_Prz As String = flexFatture.TextMatrix(nindx, 4).Trim
                If Not Tmp_code = "" And Val(Formatting.AmountFormatter.RoundToDecimals(wTmp_Prz, 2)) > 0 Then
                    wImporto = wTmp_Prz
                    wImposta = flexFatture.TextMatrix(nindx, 7)
                    wCodice = flexFatture.TextMatrix(nindx, 1).TrimEnd
                    nRow = nindx
                    Exit For
                End If
            Next
        End If
        newFrm = New frm_FT_Sconto
        newFrm.pubIsFromMenu = IsFromMenu
        newFrm.txtDescrizione.Text = "SCONTO SU " & wCodice
        newFrm.txtImporto.Text = wImporto
        newFrm.pubImposta = wImposta
        newFrm.ShowDialog()
        ' The dialog reports cancellation by leaving pubReturn as the text "null".
        If Not newFrm.pubReturn = "null" Then
            'Add Sconto
            For nindx As Integer = nRow To flexFatture.RowCount - 1
                Dim wCodice_Indx As String = flexFatture.TextMatrix(nindx, 0).Trim
                If wCodice_Indx = "" Then
                    nRow = nindx
                    Exit For
                End If
            Next
            Dim wDescriz As String
            Dim wIvaCod As String
            Dim wStrPrice As String
            flexFatture.TextMatrix(nRow, 0) = "Ft101"
            wDescriz = newFrm.txtDescrizione.Text.TrimEnd
            wIvaCod = newFrm.txtCodIVA.Text.TrimEnd
            ' The dialog amount is negated before formatting, so an entry of 10 is stored as -10,
            ' and the same text goes into both price columns 4 and 5.
            wStrPrice = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(newFrm.txtImporto.Text.TrimEnd)) * -1), SessionState.AppState.PaymentTermsDays)
            flexFatture.TextMatrix(nRow, 1) = wDescriz
            flexFatture.TextMatrix(nRow, 2) = "1,00"
            flexFatture.TextMatrix(nRow, 4) = wStrPrice
            flexFatture.TextMatrix(nRow, 5) = wStrPrice
            flexFatture.TextMatrix(nRow, 6) = wIvaCod
            ' Moves the current cell to the new row's description before totals and payment are
            ' recalculated.
            flexFatture.CurrentCell = flexFatture.Item(1, nRow)
            RecalculateTotals(False) ' Ricalcola Pagamento e Spese...
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the status bar whenever focus enters the grid.
    ''' </summary>
    Private Sub OnMainActionClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexFatture.Enter
        UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' Reads the year from characters 7 to 10 of the text, so it expects day/month/year text.
    ''' Messages are informational and e.Cancel is never set, so focus always moves on.
    ''' </summary>
    Private Sub ValidateDocumentDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating
        If Not _suppressWarnings Then
            ' An empty date is replaced with the current date before any check.
            If txtDataDoc.Text.Trim = "" Then txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
            Dim wDatadoc As String = txtDataDoc.Text
            ' A later year than the current one, or text that is not a date, resets the field to
            ' the current date; an earlier year only shows a notice.
            If Val(Mid(wDatadoc, 7, 4)) > Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Or Not IsDate(txtDataDoc.Text) Then
                MsgBoxOverrides.MsgBox("Attenzione! Hai indicato una data non valida o maggiore di ", MsgBoxStyle.Information, "")
                txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
            Else
                If Val(Mid(wDatadoc, 7, 4)) < Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Then
                    MsgBoxOverrides.MsgBox("Attenzione! Ora è consentito l'inserimento dei documenti dell'anno precedente.", MsgBoxStyle.Information, "")
                End If
            End If
            wDatadoc = txtDataDoc.Text
            ' After the reset above the text is the current date, so the implicit conversion to
            ' Date gets a valid date whenever the field was reset.
            Dim wDataDoc_tmp As Date = wDatadoc
            ' A positive day difference means the document date is after today; only a warning is
            ' shown.
            If DateDiff("d", Now, wDataDoc_tmp) > 0 Then
                MsgBoxOverrides.MsgBox("Attenzione! Hai indicato una data maggiore di quella di oggi..." & _
                 Format(Now, "dd/MM/yyyy"), MsgBoxStyle.Exclamation, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the attachment from the customer record only when neither the info-message suppression
    ''' nor the registry lock is set.
    ''' </summary>
    Private Sub OnAttachmentCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllegatoAnagrafica.Click
        If Not SuppressInfoMessage And Not _attachmentLockedByRegistry Then
            _attachmentPath = CustomerAttachmentPath
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Chain of guards run before a cell enters edit mode; each one that matches cancels the edit,
    ''' refreshes the grid and stops, so earlier checks take priority.
    ''' </summary>
    Private Sub OnInvoiceCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit
        Dim Codice As String = Trim(flexFatture.TextMatrix(e.RowIndex, 0))

        If e.ColumnIndex > 1 And Codice = "" Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' Rows whose code starts with Sp_Sconto allow edits only in columns 0 to 2.
        If e.ColumnIndex > 2 And Codice.StartsWith(Sp_Sconto.Trim) Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        ' Column 5 is editable only when RecentFiles(ActionMode) is 0 or 4.
        If e.ColumnIndex = 5 And Not SessionState.AppState.RecentFiles(ActionMode) = 0 And Not SessionState.AppState.RecentFiles(ActionMode) = 4 Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        ' A row with no code can be edited only in column 0, where the code is typed.
        If Not e.ColumnIndex = 0 And Len(Trim(flexFatture.TextMatrix(e.RowIndex, 0))) = 0 Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        If e.ColumnIndex = 1 And Codice = "" Then
            Dim sTmp As String = Trim(flexFatture.TextMatrix(e.RowIndex, 0))
            If Not sTmp.StartsWith("Ft101") AndAlso _
               Not sTmp.StartsWith(Sp_Sconto.Trim) Then
                If _attachmentLockedByPdf = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        ' When column 13 holds Blk, columns 2 and 13 are locked and the user is told why.
        If (e.ColumnIndex = 2 Or e.ColumnIndex = 13) And Trim(flexFatture.TextMatrix(e.RowIndex, 13)) = Blk Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            MsgBoxOverrides.MsgBox("Non è possibile modificare questa colonna.", MsgBoxStyle.Information, "")
            Exit Sub
        End If
    End Sub

    Private Sub OnDiscountClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripF11Sconto.Click
        OpenDiscountDialog()
    End Sub

    ''' <summary>
    ''' Only for column 1 of rows whose code starts with Ft101 or Sp_Sconto, splits a multi-line or
    ''' long description into several rows. _isPrinting is set first because writing cells here
    ''' raises CellValueChanged again.
    ''' </summary>
    Private Sub OnDescriptionCellChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellValueChanged
        If Me.Visible Then ' only in visual mode..
            If _isPrinting Then Exit Sub
            _isPrinting = True
            Dim Codice As String = flexFatture.TextMatrix(e.RowIndex, 0)
            If e.ColumnIndex = 1 And (Codice.StartsWith("Ft101") Or Codice.StartsWith(Sp_Sconto.Trim)) Then
                Dim w As String = flexFatture.TextMatrix(e.RowIndex, 1).TrimEnd
                w = w.Replace(TextMarkers.PageMarker, TextMarkers.PageBreak)
                ' LF characters are removed before splitting, so each CR-LF break yields one
                ' piece.
                Dim wRow() As String = w.Replace(vbLf, "").Split(vbCrLf)
                ' A single-line text over 70 characters is passed to WrapText with width 70 so it
                ' is split anyway.
                If wRow.Length <= 1 And w.Length > 70 Then ' Check in ogni caso
                    wRow = Formatting.AmountFormatter.WrapText(w, 70).ToArray()
                End If
                If wRow.Length > 1 Then
                    Dim first As Boolean = True
                    Dim newIndex As Integer = e.RowIndex + 1
                    For Each newRow As String In wRow
                        Try
                            If first Then
                                first = False
                                ' Edit mode is ended before row r is overwritten so the editor
                                ' does not write back the full text.
                                flexFatture.EndEdit()
                                flexFatture.TextMatrix(e.RowIndex, 1) = newRow ' First Line
                            Else
                                Dim datagridRow As DataGridViewRow = CType(flexFatture.Rows(e.RowIndex).Clone(), DataGridViewRow)
                                flexFatture.Rows.InsertCopy(e.RowIndex, newIndex)
                                For mIndex As Integer = 0 To flexFatture.ColumCount - 1
                                    flexFatture.TextMatrix(newIndex, mIndex) = Me.flexFatture.TextMatrix(e.RowIndex, mIndex)
                                Next mIndex
                                flexFatture.TextMatrix(newIndex, 1) = newRow ' New Line
                                newIndex = newIndex + 1
                            End If
                        Catch ex As Exception
                            ' A failure on one piece is written to the console and the loop goes
                            ' on with the next piece.
                            Console.WriteLine(ex.Message)
                        End Try

                    Next

                    flexFatture.Update()
                    flexFatture.Refresh()
                End If
            End If
            _isPrinting = False
        End If
    End Sub

    ''' <summary>
    ''' Commits the edit on leaving a cell only when the trimmed text differs from the value cached
    ''' on entry.
    ''' </summary>
    Private Sub OnCellLeaveEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellLeave
        Dim wValue As String = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
        If wValue <> _lastCellText Then flexFatture.EndEdit()
    End Sub

    Private Sub OnCellEnterCacheText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEnter
        _lastCellText = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
    End Sub

    Private Sub OnAttachFileClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllegatoTesto.Click
        ' Default name is Pv, the invoice number padded to six digits, ActionMode padded to five,
        ' then .rtf; invoice 42 with mode 3 gives Pv00004200003.rtf.
        Dim Suggested_name As String = "Pv" & Val(InvoiceNumberBox.Text).ToString("000000") & ActionMode.ToString("00000") & ".rtf"
        If Not _attachmentPath = "" Then
            ' An existing attachment file supplies the suggested name; a path to a missing file is
            ' cleared.
            If File.Exists(_attachmentPath) Then
                Suggested_name = Path.GetFileName(_attachmentPath)
            Else
                _attachmentPath = ""
            End If
        End If
        ' With the PDF or registry lock set, the edited file is accepted without a size check and
        ' clears _attachmentDeleted. With only SuppressInfoMessage set, nothing happens.
        If _attachmentLockedByPdf Or SuppressInfoMessage Or _attachmentLockedByRegistry Then
            If _attachmentLockedByPdf Or _attachmentLockedByRegistry Then
                Dim wRet As String = AmountTools.AppHelpers.EditTextFile(Suggested_name)
                If wRet.Trim = "" Then
                    Exit Sub
                End If
                _attachmentDeleted = False
                _attachmentPath = wRet
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True

            End If
        Else
            Dim sfullPath As String
            sfullPath = AmountTools.AppHelpers.EditTextFile(Suggested_name)
            If sfullPath.Trim = "" Then
                Exit Sub
            End If
            Dim Finfo As FileInfo = New FileInfo(sfullPath)
            ' The limit is 3700 × 1024 = 3,788,800 bytes; larger files are refused and the
            ' previous path is kept.
            If Finfo.Length > 3700 * 1024 Then
                MsgBoxOverrides.MsgBox("Impossibile allegare files superiori a " & (3700.0).ToString("#,##0") & " Mb", MsgBoxStyle.Critical, "")
                Exit Sub
            End If
            _attachmentPath = sfullPath
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        End If
    End Sub

    Private Sub OnEditCustomerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnModCliente.Click
        ' Opens the account form modally, loaded with the code in txtCliente.
        Dim NewfrmCustAgg As New Invoicing2.AccountEntryForm
        NewfrmCustAgg.LoadAccount(txtCliente.Text)
        NewfrmCustAgg.ShowDialog()
    End Sub

    Private Sub OnCustomerCodeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.Validated
        ' The edit button shows only for a 7-character code whose numeric value is above 1000001:
        ' "1000002" shows it, while "1000001" and "0123456" hide it.
        If txtCliente.Text.Trim.Length = 7 AndAlso Val(txtCliente.Text.Trim) > 1000001 Then
            btnModCliente.Visible = True
        Else
            btnModCliente.Visible = False
        End If
    End Sub

End Class
End Namespace
