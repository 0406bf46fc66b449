' Handles the invoice line grid and the shipping date field of the invoice form, and saves the
' records when the user closes the form. Grid editing runs in two steps: OnCellBeginEdit decides
' whether a cell may be edited at all, and OnCellValueChanged then normalises the committed value
' by column. The column handlers share the _suppressValidation flag, which the code column 6
' branch and the closing handler set. Most edits end with RecalculateTotals and with choosing the
' next cell through the grid's NextCurrentRow and NextCurrentCol.
Imports QuickMastro
Imports SessionState
Imports Calculation
Imports Formatting
Imports DatabaseAccess

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only closes started by the user are handled; other close reasons leave the records unsaved
    ''' here.
    ''' </summary>
    Private Sub OnInvoiceFormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        If UnloadMode = CloseReason.UserClosing Then
            ' Both branches do the same thing, so any close by the user saves the invoice rows
            ' whatever ExitCode and IsCancelled hold, and then sets the flag that stops further
            ' validation.
            If ExitCode = -1 AndAlso Not IsCancelled Then
                Call UpdateInvoiceRecords()
                _suppressValidation = True 'Annullo senza chiedere nulla
            Else
                Call UpdateInvoiceRecords()
                _suppressValidation = True 'Annullo senza chiedere nulla
            End If

        End If
    End Sub
    ''' <summary>
    ''' Normalises the shipping date when the field loses focus, by parsing it and writing it back
    ''' in the current culture's date format; text that cannot be parsed is cleared.
    ''' </summary>
    Private Sub ValidateDateField(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataSped.Validating
        Dim sDate As String
        sDate = txtDataSped.Text.Trim
        ' Empty or one-character input is left as it is, so a single typed digit is neither parsed
        ' nor cleared.
        If sDate.Length > 1 Then
            Try
                txtDataSped.Text = CDate(sDate)
            Catch ex As Exception
                txtDataSped.Text = ""
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Cancels the edit before it starts when the row or mode does not allow it; each cancel
    ''' refreshes the grid so the cell is redrawn unedited.
    ''' </summary>
    Private Sub OnCellBeginEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit
        Dim CharCod As String
        'se riga è sconto o aggiunta non posso editare cella ...
        CharCod = Trim(flexFatture.TextMatrix(eventArgs.RowIndex, 0))
        ' Rows whose code starts with "(A)" or "(S)" can only be edited in columns 0 to 2; the
        ' wrapped description rows written by the column 1 handler are marked "(S)".
        If eventArgs.ColumnIndex > 2 And (CharCod.StartsWith("(A)") Or CharCod.StartsWith("(S)")) Then
            eventArgs.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' Column 5 is editable only when RecentFiles(ModeIndex) is 0 or 4, the same modes in which
        ' the end-edit handler copies column 5 into column 4.
        If eventArgs.ColumnIndex = 5 And CDbl(AppState.RecentFiles(ModeIndex)) <> 0 And CDbl(AppState.RecentFiles(ModeIndex)) <> 4 Then
            eventArgs.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        ElseIf eventArgs.ColumnIndex <> 0 And Len(Trim(flexFatture.TextMatrix(eventArgs.RowIndex, 0))) = 0 Then
            eventArgs.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
        ElseIf (eventArgs.ColumnIndex = 2 Or eventArgs.ColumnIndex = 13) And Trim(flexFatture.TextMatrix(eventArgs.RowIndex, 13)) = "Cl" Then ' devo aggiungere cliente
            eventArgs.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            MsgBox("Prima della riga desiderata è già stato inserito un cliente. E' possibile al più aggiungere una riga non specificando alcun cliente", MsgBoxStyle.Information, "SUGGERIMENTO")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Stores the trimmed cell text when the cell gains focus; the end-edit handler overwrites it
    ''' with the new value.
    ''' </summary>
    Private Sub OnCellEnter(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEnter
        _originalCellText = Trim(flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex))
    End Sub
    ''' <summary>
    ''' Runs after each cell edit and handles the value by column index, then recalculates totals
    ''' and sets the next cell; the column 1 branch exits early when the text fits in one row.
    ''' </summary>
    Private Sub OnCellValueChanged(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit
        Dim tmp, MiaCh, MarcaArt, c, tmpstr As String
        Dim pp, ii As Integer
        Dim aliqSel As String
        Dim somma As Decimal
        Dim n As Integer

        _originalCellText = Trim(flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex))
        tmp = ""
        Dim MyRiga As Integer
        MyRiga = eventArgs.RowIndex
        Dim MyCol As Integer
        MyCol = eventArgs.ColumnIndex
        Dim LL As UC_FLEXGRID.UC_DataGridView
        LL = Me.flexFatture

        ' Column 11 codes above 400 are cleared; a code that begins with "." is looked up in the
        ' VAT rate form; other numeric codes are rewritten in upper case with "A" replaced by "à".
        If eventArgs.ColumnIndex = 11 And Not _suppressValidation Then
            c = UCase(Trim(flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)))
            If Val(c) > 400 Then
                flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = ""
            ElseIf Val(Mid(c & Space(1), 1, 1)) = 0 Or Val(c) = 0 Then
                ' A leading "." marks a code to look up; the chosen code and its description go to
                ' columns 11 and 12.
                If Mid(c & Space(1), 1, 1) = "." Then
                    Dim frmaliq1 As New VatRates.VatRateForm
                    With frmaliq1
                        ._selectedCode = c
                        .SetupGrid()
                        MiaCh = Trim(._selectedCode)
                        MarcaArt = ._selectedDescription
                        aliqSel = ._selectedRate
                        ' The dialog opens only when SetupGrid left a code that differs from the
                        ' typed one.
                        If Trim(MiaCh) <> c Or Len(MiaCh) <> Len(c) Then
                            .ShowDialog()
                            MiaCh = Trim(._selectedCode)
                            MarcaArt = ._selectedDescription
                            aliqSel = ._selectedRate
                        End If
                        .Close()
                    End With
                    With LL
                        .TextMatrix(eventArgs.RowIndex, 11) = MiaCh
                        .TextMatrix(eventArgs.RowIndex, 12) = MarcaArt
                    End With
                Else
                    ' Str puts a leading space before non-negative numbers, so "0" is written back
                    ' as " 0".
                    flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = Str(Val(c))
                End If
            Else
                tmp = Replace(c, "A", "à")
                With Me.flexFatture
                    .TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = tmp
                End With
            End If
        End If
        ' Column 1 holds the description; text longer than 70 characters goes on into the
        ' following free rows.
        If eventArgs.ColumnIndex = 1 And Not _suppressValidation Then

            Dim cMyRow As Integer
            Dim cTmp As String
            Dim nlen, ik As Integer
            Dim scmd As String
            Dim LrTmp As List(Of String)
            Dim KLm As Integer

            cMyRow = eventArgs.RowIndex
            cTmp = flexFatture.TextMatrix(cMyRow, 1)
            nlen = Len(cTmp)
            ' Each character outside printable ASCII (32 to 126), such as a pasted tab or line
            ' break, becomes a space.
            For ik = 1 To nlen
                scmd = Mid(cTmp, ik, 1)
                If Asc(scmd) < 32 Or Asc(scmd) > 126 Then
                    Mid(cTmp, ik, 1) = Space(1)
                End If
            Next
            cTmp = cTmp.TrimEnd
            ' Short text is written back and the whole handler returns, so this case skips the
            ' totals recalculation and the cell navigation below.
            If Len(cTmp) <= 70 Then
                flexFatture.TextMatrix(cMyRow, 1) = cTmp
                Exit Sub
            End If
            Dim ss As String
            Dim lenmax As Integer
            KLm = cMyRow : ss = LL.TextMatrix(cMyRow, 0)
            lenmax = 70
            ' Example: 150 characters are wrapped into lines of at most 70; the first line stays
            ' in this row.
            LrTmp = AmountFormatter.WrapText(cTmp, lenmax)
            KLm = -1
            For Each sLine As String In LrTmp
                KLm = KLm + 1
                If KLm = 0 Then
                    flexFatture.TextMatrix(cMyRow, 1) = sLine
                Else
                    cMyRow = cMyRow + 1
                    ' Further lines go only into rows with an empty code, which are marked "(S)";
                    ' at the first row that already has a code the loop stops and the remaining
                    ' lines are not written.
                    If LL.TextMatrix(cMyRow, 0).Trim = "" Then
                        flexFatture.TextMatrix(cMyRow, 0) = "(S)"
                        flexFatture.TextMatrix(cMyRow, 1) = sLine
                    Else
                        Exit For
                    End If
                End If

            Next

        End If
        If eventArgs.ColumnIndex = 3 And Not _suppressValidation Then
            tmpstr = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
            flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = UCase(tmpstr)

        End If
        If eventArgs.ColumnIndex = 6 And Not _suppressValidation Then
            ' The flag is held while the code is resolved and set again once the VAT flags are
            ' written, so the branches that check it do not run on the cells written here.
            _suppressValidation = True
            tmpstr = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
            tmpstr = UCase(Replace(tmpstr, "à", "a", , , CompareMethod.Binary))
            Dim flagLibero As Boolean
            flagLibero = False
            If AppState.IsReportLocked Then
                ' A code such as "BTWH05" is accepted without lookup when the report is locked,
                ' and "BTWE" codes when connected; column 7 then receives just the four-letter
                ' prefix.
                If Mid(tmpstr, 1, 4) = "BTWH" And Val(Mid(tmpstr, 5, 2)) > 0 Then
                    flagLibero = True
                    aliqSel = "BTWH"
                End If
            End If
            If AppState.IsConnected Then
                If Mid(tmpstr, 1, 4) = "BTWE" And Val(Mid(tmpstr, 5, 2)) > 0 Then
                    flagLibero = True
                    aliqSel = "BTWE"
                End If
            End If
            If flagLibero Then
                MiaCh = tmpstr
            Else
                ' "VUOTO" serves as a marker: the dialog opens only when PopulateForm leaves the
                ' description unchanged, meaning the code was not resolved directly.
                Dim frmaliq1 As New App.VatDetails.VatRateForm
                With frmaliq1
                    .SelectedCode = Trim(tmpstr)
                    .SelectedDescription = "VUOTO"
                    .PopulateForm()
                    .IsClosing = False
                    If .SelectedDescription = "VUOTO" Then
                        .ShowDialog()
                    End If
                    MiaCh = .SelectedCode
                    aliqSel = .SelectedDescription
                    .Close()
                End With
            End If
            flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = MiaCh
            LL.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex + 1) = aliqSel
            ' qui verifico se ho le condizioni per IVA + o -
            Call LoadGridRows()

            ' Searches the first 100 entries of _vatTable for the code; column 9 gets "X" when
            ' entry 3 is "." and the txtAliqRitAcc value is positive, and column 10 gets "X" when
            ' entry 4 is ".".
            For pp = 1 To 100
                If _vatTable(1, pp) = MiaCh Then
                    ii = CDbl(Val(txtAliqRitAcc.Text))
                    If _vatTable(3, pp) = "." And ii > 0 Then
                        LL.TextMatrix(eventArgs.RowIndex, 9) = "X" ' abilito IVA
                    Else
                        LL.TextMatrix(eventArgs.RowIndex, 9) = "" ' disabilito IVA
                    End If
                    If _vatTable(4, pp) = "." Then
                        LL.TextMatrix(eventArgs.RowIndex, 10) = "X" ' abilito IVA -
                    Else
                        LL.TextMatrix(eventArgs.RowIndex, 10) = ""  ' disabilito IVA -
                    End If

                    Exit For
                End If
            Next
            _suppressValidation = False
        End If ' Fine colonna 6
        ' QUI IMPLEMENTO CORREZIONE DATO PREZZO E QUANTITA
        If eventArgs.ColumnIndex = 4 Or eventArgs.ColumnIndex = 5 Then

            tmp = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
            somma = Val(tmp)
            If eventArgs.ColumnIndex = 4 Then
                ' Column 4 is formatted to width 15 with AppState.PaymentTermsDays decimals and
                ' column 5 with 2 decimals.
                DecimalFieldFormatter.FormatDecimalField(somma, tmpstr, 15, AppState.PaymentTermsDays)
            Else
                DecimalFieldFormatter.FormatDecimalField(somma, tmpstr, 15, 2)
            End If
            flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = tmpstr 'CORRETTO ARROTONDO NUMERO
            ' Poi dopo gestisce eventuale modifica delle colonne
            If CDbl(AppState.RecentFiles(ModeIndex)) = 0 Or CDbl(AppState.RecentFiles(ModeIndex)) = 4 Or LL.ColHidden(4) Then
                With LL
                    MiaCh = .TextMatrix(eventArgs.RowIndex, 5)
                    .TextMatrix(eventArgs.RowIndex, 2) = "A" ' Qta A
                    .TextMatrix(eventArgs.RowIndex, 3) = "."
                    .TextMatrix(eventArgs.RowIndex, 4) = MiaCh
                End With
            End If
        End If

        ' Example: ".125" becomes "0.125", is cut to at most 7 characters, and the three digits
        ' after the point give FormatDecimal 3 decimals; input without a point gets 2.
        If eventArgs.ColumnIndex = 2 Then 'scritto importo
            tmp = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
            tmp = Trim(tmp)
            pp = InStr(1, tmp, ".", CompareMethod.Text)
            If pp = 1 Then tmp = "0" + tmp
            MiaCh = Len(tmp)
            If MiaCh > 7 Then tmp = Mid(tmp, 1, 7) : MiaCh = Len(tmp)
            ii = 2
            ' pp=posiz .
            pp = InStr(1, tmp, ".", CompareMethod.Text)
            If pp > 0 Then ii = MiaCh - pp
            MarcaArt = AmountFormatter.FormatDecimal(Val(tmp), ii)
            flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = MarcaArt
        End If
        If eventArgs.ColumnIndex = 13 Then
            Dim tmpn As Decimal
            ' qui tolgo decimali assurdi in tmpn
            tmpn = Math.Round(Val(LL.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)), 0)
            If tmpn > 9999 Then tmpn = 9999
            LL.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = tmpn.ToString
        End If
        ' A new code in column 0 loads the line through LoadInvoiceLines, which returns the row
        ' used as the start for searching for the next empty row.
        If eventArgs.ColumnIndex = 0 Then
            Dim MiaRiga As Integer
            MiaRiga = LoadInvoiceLines(eventArgs.RowIndex, False)
            Dim fltMiaCh As String
            fltMiaCh = flexFatture.TextMatrix(eventArgs.RowIndex, 0).Trim ' Carattere SP AP
            ' A cleared code fills every column of the row with "." and keeps the cursor in column
            ' 0 of the same row.
            If fltMiaCh = "" Then
                flexFatture.NextCurrentRow = eventArgs.RowIndex
                flexFatture.NextCurrentCol = 0
                For n = 0 To LL.ColumCount - 1
                    LL.TextMatrix(eventArgs.RowIndex, n) = "."
                Next

                RecalculateTotals(False)
                Exit Sub

            End If
            RecalculateTotals(False)
            flexFatture.NextCurrentRow = eventArgs.RowIndex
            ' Per mode, the cursor goes either to the first empty row at or after the returned
            ' row, or to the configured RowLimits column when it is visible.
            If AppState.RowSelectionFlags(ModeIndex) Then
                flexFatture.NextCurrentRow = LedgerDatabase.FindFirstEmptyRow(flexFatture, MiaRiga)
                flexFatture.NextCurrentCol = 0
            Else
                If flexFatture.Columns(AppState.RowLimits(ModeIndex)).Visible Then
                    flexFatture.NextCurrentCol = AppState.RowLimits(ModeIndex)
                Else
                    flexFatture.NextCurrentCol = 0
                End If
            End If

        Else
            ' For other columns, when OnEnterGoNextCol is set, the next cell is found by stepping
            ' right from the current column and skipping hidden columns.
            RecalculateTotals(False)
            With LL
                If .OnEnterGoNextCol Then
                    If .NextCurrentRow = -1 Then .NextCurrentRow = MyRiga
                    If .NextCurrentCol = -1 Then .NextCurrentCol = MyCol + 1
                    ' Past the last column the cursor wraps to column 0 of the next row, clamped
                    ' to the last row; the loop exits at the first visible column.
                    Do
                        If .NextCurrentCol > (.ColumCount - 1) Then
                            .NextCurrentCol = .NextCurrentCol + 1
                            If .NextCurrentCol > (.ColumCount - 1) Then
                                .NextCurrentCol = 0
                                .NextCurrentRow = .NextCurrentRow + 1
                                If .NextCurrentRow > (.RowCount - 1) Then
                                    .NextCurrentRow = .RowCount - 1
                                End If
                            End If
                        ElseIf Not .Columns(.NextCurrentCol).Visible Then
                            .NextCurrentCol = .NextCurrentCol + 1
                        Else
                            Exit Do
                        End If
                    Loop
                    '
                    If .NextCurrentCol > (.ColumnCount - 1) Then
                        .NextCurrentCol = 0
                        .NextCurrentRow = .NextCurrentRow + 1
                        If .NextCurrentRow > (.RowCount - 1) Then
                            .NextCurrentRow = .RowCount - 1
                        End If
                    End If
                End If
            End With
        End If
    End Sub

End Class
End Namespace
