' Keeps an invoice form's four installment rows consistent with its net total, and also handles
' grid navigation and search, attachment selection, opening the client card and changing the
' invoice number. Leaving an installment amount box runs RecalculateInstallments2, which rejects
' totals above the net amount, refreshes the percentage boxes and absorbs small rounding residue
' into the largest installment. Leaving a percentage box reformats it and calls
' RecalculateInstallments for the same row index. Form state is shared through fields such as
' _attachmentPath, _attachmentRemoved, _originalCellText and _isDirty. The number-change handler
' opens a table chosen by ModeIndex, filters and seeks it through ApolloAPI, and closes it on
' every path that follows the seeks.
Imports System.IO
Imports System.Xml.Serialization
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports PdfSharp.Pdf
Imports Apollo
Imports QuickMastro.MsgBoxOverrides
Imports Formatting.AmountFormatter


Namespace Invoicing4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
#Region "VARIABILI FORM Test"
#End Region

    ''' <summary>
    ''' IndexRata identifies the box just edited (0 to 3); it is the only box reset when the total
    ''' is exceeded, and the only one whose due checkbox is ticked in the no-percentage branch.
    ''' </summary>
    Private Sub RecalculateInstallments2(ByVal IndexRata As Integer)

        Dim dImporto As Decimal
        Dim dTot As Decimal
        Dim dRata As Decimal

        Dim dImpTotale As Decimal
        Dim dArrotTotale As Decimal
        Dim dmax As Decimal

        Dim imax As Short

        Dim i As Integer

        dTot = 0.0
        ' Text is normalized before Val, and Val's Double result is widened into Decimal.
        dImpTotale = Val(NormalizeDecimalText(txtNetto.Text))

        If chkNoScadAliq.Checked = False Then


            ' A zero net amount skips all checks and percentages, which also keeps the divisions
            ' below from dividing by zero.
            If dImpTotale <> 0 Then
                dTot = dTot + Val(NormalizeDecimalText(txtRataScad0.Text))
                dTot = dTot + Val(NormalizeDecimalText(txtRataScad1.Text))
                dTot = dTot + Val(NormalizeDecimalText(txtRataScad2.Text))
                dTot = dTot + Val(NormalizeDecimalText(txtRataScad3.Text))
                ' Example: net 100 with installments 60 and 50 gives 110, so a message is shown
                ' and, if row 1 was edited, it becomes 0 with three decimals while row 0 keeps 60.
                If dTot > CDec(dImpTotale) Then
                    MsgBox("L'Ammontare delle scadenze indicate supera l'importo della Ricevuta/Fattura -" & txtNetto.Text & "- indicato." & vbNewLine &
                           "Verifica le scadenze indicate.", MsgBoxStyle.Information, "Scadenze errate")
                    If IndexRata = 0 Then txtRataScad0.Text = FormatDecimal(0, 3)
                    If IndexRata = 1 Then txtRataScad1.Text = FormatDecimal(0, 3)
                    If IndexRata = 2 Then txtRataScad2.Text = FormatDecimal(0, 3)
                    If IndexRata = 3 Then txtRataScad3.Text = FormatDecimal(0, 3)
                End If
                ' The loop rereads every box after any reset, reusing dTot as the current row's
                ' amount, and collects the sum and the largest row.
                dmax = 0 : imax = 0 : dArrotTotale = 0
                For i = 0 To 3
                    If i = 0 Then
                        dTot = Val(NormalizeDecimalText(txtRataScad0.Text))
                        If dTot > 0 Then
                            ' The ratio is rounded to four decimals before scaling, so 30 out of
                            ' 90 gives 0.3333 and shows 33.33.
                            dRata = Math.Round(dTot / dImpTotale, 4) * 100
                            txtAliqRata0.Text = FormatDecimal(dRata, 2)
                        Else
                            ' Zero or negative amounts show a 0 percentage but are still added to
                            ' the sum below.
                            txtAliqRata0.Text = FormatDecimal(0, 2)
                        End If
                    End If
                    If i = 1 Then
                        dTot = Val(NormalizeDecimalText(txtRataScad1.Text))
                        If dTot > 0 Then
                            dRata = Math.Round(dTot / dImpTotale, 4) * 100
                            txtAliqRata1.Text = FormatDecimal(dRata, 2)
                        Else
                            txtAliqRata1.Text = FormatDecimal(0, 2)
                        End If
                    End If
                    If i = 2 Then
                        dTot = Val(NormalizeDecimalText(txtRataScad2.Text))
                        If dTot > 0 Then
                            dRata = Math.Round(dTot / dImpTotale, 4) * 100
                            txtAliqRata2.Text = FormatDecimal(dRata, 2)
                        Else
                            txtAliqRata2.Text = FormatDecimal(0, 2)
                        End If
                    End If
                    If i = 3 Then
                        dTot = Val(NormalizeDecimalText(txtRataScad3.Text))
                        If dTot > 0 Then
                            dRata = Math.Round(dTot / dImpTotale, 4) * 100
                            txtAliqRata3.Text = FormatDecimal(dRata, 2)
                        Else
                            txtAliqRata3.Text = FormatDecimal(0, 2)
                        End If
                    End If
                    dArrotTotale = dArrotTotale + dTot
                    ' Strict greater-than keeps the first row on ties; if no amount is positive,
                    ' imax stays 0 and dmax stays 0.
                    If dTot > dmax Then
                        imax = i
                        dmax = dTot
                    End If
                Next
                ' Example: net 100 split 33.33, 33.33, 33.33 leaves 0.01, which goes to row 0,
                ' giving 33.34. Residues of 0.04 or more, or exactly zero, leave the boxes
                ' unchanged.
                dImporto = Math.Round(dImpTotale - dArrotTotale, 2)
                If Math.Abs(dImporto) > 0 And Math.Abs(dImporto) < 0.04 Then
                    If imax = 0 Then txtRataScad0.Text = FormatDecimal(dmax + dImporto, 2)
                    If imax = 1 Then txtRataScad1.Text = FormatDecimal(dmax + dImporto, 2)
                    If imax = 2 Then txtRataScad2.Text = FormatDecimal(dmax + dImporto, 2)
                    If imax = 3 Then txtRataScad3.Text = FormatDecimal(dmax + dImporto, 2)
                End If
            End If
        End If

        ' With percentages disabled, a non-zero amount in the edited row ticks its due checkbox; a
        ' zero amount never unticks it.
        If chkNoScadAliq.Checked = True Then
            If IndexRata = 0 Then
                If Val(NormalizeDecimalText(txtRataScad0.Text)) <> 0 Then
                    chkScade0.Checked = True
                End If
            End If
            If IndexRata = 1 Then
                If Val(NormalizeDecimalText(txtRataScad1.Text)) <> 0 Then
                    chkScade1.Checked = True
                End If
            End If
            If IndexRata = 2 Then
                If Val(NormalizeDecimalText(txtRataScad2.Text)) <> 0 Then
                    chkScade2.Checked = True
                End If
            End If
            If IndexRata = 3 Then
                If Val(NormalizeDecimalText(txtRataScad3.Text)) <> 0 Then
                    chkScade3.Checked = True
                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Each percentage handler reformats its own box to three decimals, then recalculates with its
    ''' row index; Cancel is never set, so focus always moves on.
    ''' </summary>
    Private Sub OnAliquotaRata0Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliqRata0.Validating
        Dim dAliq As Decimal
        dAliq = Val(NormalizeDecimalText(txtAliqRata0.Text))
        txtAliqRata0.Text = FormatDecimal(dAliq, 3)
        RecalculateInstallments(0)
    End Sub


    Private Sub OnAliquotaRata1Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliqRata1.Validating
        Dim dAliq As Decimal
        dAliq = Val(NormalizeDecimalText(txtAliqRata1.Text))
        txtAliqRata1.Text = FormatDecimal(dAliq, 3)
        RecalculateInstallments(1)
    End Sub

    Private Sub OnAliquotaRata2Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliqRata2.Validating
        Dim dAliq As Decimal
        dAliq = Val(NormalizeDecimalText(txtAliqRata2.Text))
        txtAliqRata2.Text = FormatDecimal(dAliq, 3)
        RecalculateInstallments(2)
    End Sub

    Private Sub OnAliquotaRata3Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliqRata3.Validating
        Dim dAliq As Decimal
        dAliq = Val(NormalizeDecimalText(txtAliqRata3.Text))
        txtAliqRata3.Text = FormatDecimal(dAliq, 3)
        RecalculateInstallments(3)
    End Sub

    ''' <summary>
    ''' Scrolls the grid back to the first row and selects cell (0, 0).
    ''' </summary>
    Private Sub cmdTopRow0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTopRow0.Click
        flexFatture.TopRow = 0
        flexFatture.Row = 0
        flexFatture.Col = 0
        flexFatture.Refresh()
    End Sub


    ''' <summary>
    ''' Searches the invoice grid for text typed in txtTestoDaCercare, starting below the current
    ''' cell; the match test always reads column 1 of each row, and a hit scrolls to that row and
    ''' selects column 1.
    ''' </summary>
    Private Sub FindInvoiceRow(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRicercaTesto.Click
        With flexFatture

            Dim row As Integer, col As Integer

            row = .Row
            col = .Col
            If Not .CurrentCell Is Nothing Then
                ' Starting one row past the current cell lets repeated clicks step to the next
                ' match instead of finding the same row again.
                row = .CurrentCell.RowIndex + 1  'arrivo dove mi trovo
            End If

            Dim S As String = Trim(txtTestoDaCercare.Text)
            Dim FoundRow As Integer = -1
            Dim FoundColumn As Integer
            Dim sText As String
            For j = row To .RowCount - 1
                For i = col To .ColumnCount - 1
                    sText = Trim(.TextMatrix(j, 1))
                    If InStr(1, sText, S) > 0 Then
                        FoundRow = j : FoundColumn = i
                        Exit For
                    End If
                Next
                If FoundRow >= 0 Then Exit For
            Next
            If FoundRow >= 0 Then
                .TopRow = FoundRow : .Row = FoundRow : .Col = 1
            Else
                MsgBox("Nessuna Ricevuta.", MsgBoxStyle.Critical, "Errore")
            End If
            .Refresh()

        End With

    End Sub

    ''' <summary>
    ''' Each amount box reruns the installment check with its own row index when focus leaves it.
    ''' </summary>
    Private Sub OnRata0Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtRataScad0.Validating
        RecalculateInstallments2(0)
    End Sub
    Private Sub OnRata1Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtRataScad1.Validating
        RecalculateInstallments2(1)
    End Sub
    Private Sub OnRata2Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtRataScad2.Validating
        RecalculateInstallments2(2)
    End Sub
    Private Sub OnRata3Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtRataScad3.Validating
        RecalculateInstallments2(3)
    End Sub


    Private Sub HandleNoOp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCliente.TextChanged
    End Sub


    ''' <summary>
    ''' On leaving a cell, the edit is committed only if the trimmed text differs from
    ''' _originalCellText.
    ''' </summary>
    Private Sub OnGridCellChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellLeave

        Dim sNewValue As String
        Dim Row As Integer : Dim Col As Integer
        Row = eventArgs.RowIndex :     Col = eventArgs.ColumnIndex
        sNewValue = Trim(flexFatture.TextMatrix(Row, Col))
        If (sNewValue <> _originalCellText) Then
            flexFatture.EndEdit()
        End If


    End Sub


    Private Sub AttachFile(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAllegatoTesto.Click
        ' The default attachment name is the invoice number padded to six digits followed by
        ' ModeIndex, e.g. number 42 in mode 3 gives "0000423".
        Dim sNomeFile As String = "" & Val(_txtNumFT.Text).ToString("000000") & ModeIndex.ToString("") & ""

        ' A stored path that no longer exists on disk is cleared, so only an existing file's name
        ' is offered as the default.
        If _attachmentPath <> "" AndAlso File.Exists(_attachmentPath) Then
            sNomeFile = Path.GetFileName(_attachmentPath)
        Else
            _attachmentPath = ""
        End If

        ' In modify or insert mode a newly chosen file replaces the attachment; in view-only mode
        ' nothing changes. In any other mode files over 3,788,800 bytes are rejected.
        If IsModifyMode Or IsViewOnly Or IsInsertMode Then
            If IsModifyMode Or IsInsertMode Then
                Dim sNuovoFile As String = AmountTools.AppHelpers.EditTextFile(sNomeFile)
                ' A blank result means the choice was abandoned, and the previous attachment state
                ' is kept.
                If sNuovoFile.Trim() = "" Then Exit Sub
                _attachmentRemoved = False
                _attachmentPath = sNuovoFile
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            End If
        Else
            Dim sFileScelto As String = AmountTools.AppHelpers.EditTextFile(sNomeFile)
            If sFileScelto.Trim() = "" Then Exit Sub
            Dim fInfo As New FileInfo(sFileScelto)
            If fInfo.Length > 3788800 Then
                MsgBox("" & (3700.0).ToString("") & "", MsgBoxStyle.Critical, "Errore")
            Else
                _attachmentPath = sFileScelto
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            End If
        End If
    End Sub


    Private Sub OpenClientSearch(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnModCliente.Click
        ' Opens the account card for the code in txtCliente as a modal dialog.
        Dim frmScheda As New Invoicing2.AccountEntryForm()
        frmScheda.LoadAccount(txtCliente.Text)
        frmScheda.ShowDialog()
    End Sub


    ''' <summary>
    ''' Lets the user move the invoice to a different number. A non-numeric or sub-1 entry is
    ''' rejected, and the number is accepted only if the seeks below show it is not enclosed by two
    ''' existing neighbours.
    ''' </summary>
    Private Sub SearchInvoiceNumber(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmptyNumero.Click
        Dim dNewId As Integer
        Dim i As Integer
        Dim Rec As Integer
        Dim sPrev As String, sNext As String, sSeek As String
        Dim sFilter As String, r As Integer

        dNewId = Val(InputBox("Vuole utilizzare questo numero di Ricevuta/Fattura ?" & vbNewLine &
                              "La Ricevuta/Fattura verrà salvata con questo numero.", "Cambio Numero Ricevuta/Fattura", _txtNumFT.Text))

        If dNewId < 1 Then
            MsgBox("Ricerca di un Buco nelle numerazioni: errore.", MsgBoxStyle.Critical, "Errore")
            Exit Sub
        End If
        ' Keys are zero-padded to six digits, so asking for 57 seeks "000056", "000058" and
        ' "000057".
        sPrev = (dNewId - 1).ToString("000000")
        sNext = (dNewId + 1).ToString("000000")
        sSeek = dNewId.ToString("000000")
        ' ModeIndex picks which table BatchRunner opens before the ApolloAPI calls act on it;
        ' values outside 1 to 4 open nothing.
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
        ' Only this client's records with idordine below 99999 and a non-empty invoice number are
        ' considered; the client value is placed directly inside the quotes.
        sFilter = "idordine<99999 AND idanagrafica='" & SessionState.AppState.ClientNote & "' AND numfattura<>''"

        ApolloAPI.sx_SetFilter(sFilter)
        r = ApolloAPI.sx_Query(sFilter)
        Rec = ApolloAPI.sx_QueryRecCount()

        ' A non-zero result from seeking the requested number itself aborts the change.
        If ApolloAPI.sx_Seek(sSeek) <> 0 Then
            ApolloAPI.sx_Close()
            MsgBox("Ricerca di un Buco nelle numerazioni: errore.", MsgBoxStyle.Critical, "Errore")
            Exit Sub
        End If

        ' Moving to the bottom and checking Eof together with the query count aborts when the
        ' filtered set is empty.
        ApolloAPI.sx_GoBottom()
        If ApolloAPI.sx_Eof() Or Rec < 1 Then
            ApolloAPI.sx_Close()
            MsgBox("Ricerca di un Buco nelle numerazioni: errore.", MsgBoxStyle.Critical, "Errore")
            Exit Sub
        End If

        ' i counts neighbours whose seek returns zero; the new number is taken only when fewer
        ' than two do.
        i = 0
        If ApolloAPI.sx_Seek(sPrev) = 0 Then i = i + 1
        If ApolloAPI.sx_Seek(sNext) = 0 Then i = i + 1
        ApolloAPI.sx_Close()
        If i < 2 Then
            _txtNumFT.Text = sSeek
            ' Marking the form dirty makes the new number count as an unsaved change.
            _isDirty = True
        Else
            MsgBox("Ricerca di un Buco nelle numerazioni: errore." & vbNewLine &
                   "Il Buco indicato non è consentito/non esiste.", MsgBoxStyle.Critical, "Errore")
        End If

    End Sub


    Private Sub OnGridScroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles flexFatture.Scroll
        ' Scrolling asks ScheduleHelper to invalidate the rows now visible in the grid.
        Lookup.ScheduleHelper.InvalidateVisibleRows(flexFatture)
    End Sub

    Private Sub txtCliente_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCliente.Validated
        ' The client button appears only for a trimmed seven-character code whose value exceeds
        ' 1000001, e.g. "1000002" shows it while "1000001" and "0999999" hide it.
        If txtCliente.Text.Trim().Length = 7 AndAlso Val(txtCliente.Text.Trim()) > 1000001 Then
            btnModCliente.Visible = True
        Else
            btnModCliente.Visible = False
        End If
    End Sub


End Class
End Namespace
