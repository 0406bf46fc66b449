' Maintains the invoice grid flexFatture and two form events. Most of the work happens in
' HandleCellEdited, which runs after each cell edit. It normalises the edited value column by
' column and looks up VAT codes through dialog forms. It then recalculates the invoice totals and
' chooses the next cell to edit. The SkipDateValidation flag is shared by these methods: the
' closing handler and the column 6 branch both set it, and while it is set the column 1, 3, 6 and
' 11 branches of the edit handler are skipped. ClearTrailingBlock separately blanks a repeated
' five-row block at the bottom of the grid.
Imports Varie.Moduli

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'eliminazione righe duplicate in coda alla griglia
    Private Sub ClearTrailingBlock()
        Dim n, x As Integer
        Dim ProgeMagg As String
        Dim ProgeMagg4, ProgeMagg3, ProgeMagg2, ProgeMagg1, PrevTextArt, TextArt As String
        Dim Elimina As Boolean
        With flexFatture
            ' Scans upward from the last row, so n ends on the lowest row whose column 0 equals
            ' Mess(316).
            For n = .RowCount - 1 To 0 Step -1
                ProgeMagg = .TextMatrix(n, 0)
                If ProgeMagg = Mess(316) Then Exit For
            Next n

            TextArt = .TextMatrix(n, 1)

            PrevTextArt = ""
            ' Row n-3 is compared only when n > 4, so the rows n-4..n used below all exist;
            ' otherwise PrevTextArt stays empty and the asterisk test fails.
            If n > 4 Then PrevTextArt = .TextMatrix(n - 3, 1)
            Elimina = False
            ' The block is cleared only if both the last row and the row three above it begin with
            ' 50 asterisks and all five rows n-4..n carry Mess(316) in column 0. For example, with
            ' n = 20 the text of rows 20 and 17 is checked, and then column 0 of rows 16 to 20.
            If PrevTextArt.StartsWith(New String("*"c, 50)) And TextArt.StartsWith(New String("*"c, 50)) Then
                ProgeMagg = .TextMatrix(n, 0) 'ultima riga
                ProgeMagg1 = .TextMatrix(n - 1, 0) 'penultima riga
                ProgeMagg2 = .TextMatrix(n - 2, 0) 'terz'ultima riga
                ProgeMagg3 = .TextMatrix(n - 3, 0) 'quarta riga da ultima
                ProgeMagg4 = .TextMatrix(n - 4, 0) 'quinta riga da ultima
                If ProgeMagg = Mess(316) And ProgeMagg = ProgeMagg1 And ProgeMagg = ProgeMagg2 _
                And ProgeMagg = ProgeMagg3 And ProgeMagg = ProgeMagg4 Then
                    Elimina = True
                End If
            End If
            If Elimina Then
                ' Only columns 0 to 6 of the five rows are blanked; the rows themselves stay in
                ' the grid.
                For x = n To n - 4 Step -1
                    .TextMatrix(x, 0) = ""
                    .TextMatrix(x, 1) = ""
                    .TextMatrix(x, 2) = ""
                    .TextMatrix(x, 3) = ""
                    .TextMatrix(x, 4) = ""
                    .TextMatrix(x, 5) = ""
                    .TextMatrix(x, 6) = ""
                Next x
            End If

        End With
    End Sub

    Private Sub HandleFormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any user-initiated close sends the invoice reports and sets SkipDateValidation, whatever
        ' the exit code. Setting the flag makes any CellEndEdit raised while the form closes skip
        ' the guarded lookups and their dialogs.
        If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            If _exitCode = -1 AndAlso Aborted = False Then
                SendInvoiceReports()
                SkipDateValidation = True
            Else
                SendInvoiceReports()
                SkipDateValidation = True
            End If
        Else

        End If


    End Sub


    Private Sub txtDataSped_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataSped.Validating
        Dim dd As String

        dd = txtDataSped.Text.Trim

        ' Text of one character or less is left as typed. Longer text is parsed with CDate and
        ' written back as a converted date string, or cleared if it cannot be parsed.
        If dd.Length > 1 Then
            Try
                txtDataSped.Text = CDate(dd)
            Catch ex As Exception
                txtDataSped.Text = ""
            End Try
        End If

    End Sub

    Private Sub HandleCellEdited(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit

        ' Captures the trimmed value the cell holds when editing ends, before the branches below
        ' rewrite it.
        _cellValueBeforeEdit = Trim(flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex))

        Dim _Text_1, StrSostituita, _Text_2 As String
        Dim CProvv As String
        Dim SpaceCode As String
        Dim lx As Integer
        Dim pk, num As Integer
        Dim App As Integer
        Dim alqIvaCli As Integer
        Dim _Descrizione_1 As String
        Dim CTrattata As Boolean
        Dim xxx, info, codiceventure As String
        Dim ProgeMagg As String
        Dim nTot As String
        Dim x_UNIT As Decimal

        Dim flexFattureRowIndex As Integer
        Dim flexFattureColumnIndex As Integer
        Dim grid As UC_FLEXGRID.UC_DataGridView

        SpaceCode = ""

        flexFattureRowIndex = eventArgs.RowIndex
        flexFattureColumnIndex = eventArgs.ColumnIndex
        grid = flexFatture

        If eventArgs.ColumnIndex = 11 And Not SkipDateValidation Then

            ProgeMagg = UCase(Trim(flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)))
            ' Column 11 handling has three cases. A number above 400 is cleared. If the first
            ' character or the whole value reads as zero, the value is either looked up (when it
            ' starts with s_680) or rewritten with Str. Anything else has each doubled quote pair
            ' replaced by StringaEuro. For example, "05" becomes Str(5), which is " 5" with a
            ' leading space, while "25" falls through to the replacement.
            If Val(ProgeMagg) > 400 Then
                flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = ""
            ElseIf Val(Mid(ProgeMagg & Space(1), 1, 1)) = 0 Or Val(ProgeMagg) = 0 Then
                If Mid(ProgeMagg & Space(1), 1, 1) = s_680 Then
                    Dim f As New VatRates.VatRateForm
                    With f
                        ._selectedCode = ProgeMagg
                        .SetupGrid()
                        xxx = Trim(._selectedCode)
                        info = ._selectedDescription
                        codiceventure = ._selectedRate
                        ' The lookup dialog opens only if SetupGrid changed the code or its
                        ' length, meaning the typed code was not matched exactly. The chosen code
                        ' goes to column 11 and its rate to column 12.
                        If xxx <> ProgeMagg Or Not Len(xxx) = Len(ProgeMagg) Then
                            .ShowDialog()
                            xxx = Trim(._selectedCode)
                            info = ._selectedDescription
                            codiceventure = ._selectedRate
                        End If
                        .Close()
                        .Dispose()
                    End With
                    With flexFatture
                        .TextMatrix(eventArgs.RowIndex, 11) = xxx
                        .TextMatrix(eventArgs.RowIndex, 12) = codiceventure
                    End With

                Else
                    flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = Str(Val(ProgeMagg))

                End If
            Else
                StrSostituita = Replace(ProgeMagg, (Chr(34) & Chr(34)), StringaEuro, , , CompareMethod.Text)
                grid.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = StrSostituita
            End If
        End If

        If eventArgs.ColumnIndex = 3 And Not SkipDateValidation Then
            ProgeMagg = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
            flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = UCase(ProgeMagg)

        End If


        If eventArgs.ColumnIndex = 6 And Not SkipDateValidation Then

            ' The flag stays raised until the end of this branch, so re-entrant edit events caused
            ' by the grid writes or the dialog skip the guarded branches.
            SkipDateValidation = True

            _Descrizione_1 = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)

            _Descrizione_1 = UCase(Replace(_Descrizione_1, (Chr(34) & Chr(34)), s_480, , , CompareMethod.Binary))

            CTrattata = False

            ' A code with prefix s_602 (report locked) or s_604 (connected), followed by a
            ' positive two-digit number, is accepted as typed with a fixed description and no
            ' lookup.
            If SessionState.AppState.IsReportLocked Then
                If Mid(_Descrizione_1, 1, 2) = s_602 And Val(Mid(_Descrizione_1, 3, 2)) > 0 Then
                    CTrattata = True
                    _Text_2 = s_603
                End If
            End If

            If SessionState.AppState.IsConnected Then
                If Mid(_Descrizione_1, 1, 2) = s_604 And Val(Mid(_Descrizione_1, 3, 2)) > 0 Then
                    CTrattata = True
                    _Text_2 = s_605
                End If
            End If
            If CTrattata Then
                _Text_1 = _Descrizione_1
            Else
                Dim form As New Global.App.VatDetails.VatRateForm

                form.SelectedCode = Trim(_Descrizione_1)
                form.SelectedDescription = s_3
                form.PopulateForm()
                form.IsClosing = False

                ' The description is seeded with s_3. If PopulateForm leaves it unchanged, no
                ' match was found and the user must pick from the dialog.
                If form.SelectedDescription = s_3 Then
                    form.ShowDialog()
                End If

                _Text_1 = form.SelectedCode
                _Text_2 = form.SelectedDescription

                form.Close()
                form.Dispose()
            End If

            flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = _Text_1
            grid.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex + 1) = _Text_2

            ' Column 9 and column 10 are set from the first of the 100 VAT table entries whose
            ' code matches. If none matches, both columns keep their previous values.
            LoadVatRecords()


            App = 1

            Do
                If _vatRateTable(1, App) = _Text_1 Then

                    alqIvaCli = Val(txtAliqRitAcc.Text)

                    ' Column 9 gets s_341 only when entry field 3 is s_680 and the rate in
                    ' txtAliqRitAcc is positive; otherwise it gets s_895.
                    If _vatRateTable(3, App) = s_680 And alqIvaCli > 0 Then
                        grid.TextMatrix(eventArgs.RowIndex, 9) = s_341
                    Else
                        grid.TextMatrix(eventArgs.RowIndex, 9) = s_895
                    End If

                    If _vatRateTable(4, App) = s_680 Then
                        grid.TextMatrix(eventArgs.RowIndex, 10) = s_341
                    Else
                        grid.TextMatrix(eventArgs.RowIndex, 10) = s_895
                    End If
                    Exit Do
                End If

                App = App + 1
            Loop Until App > 100

            SkipDateValidation = False
        End If

        If eventArgs.ColumnIndex = 4 Or eventArgs.ColumnIndex = 5 Then
            Dim tTime As String

            tTime = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
            x_UNIT = Val(tTime)

            ' Column 4 is formatted to width 15 with PaymentTermsDays decimals, and column 5 with
            ' 2 decimals; the result comes back through CProvv.
            If eventArgs.ColumnIndex = 4 Then
                Calculation.DecimalFieldFormatter.FormatDecimalField(x_UNIT, CProvv, 15, SessionState.AppState.PaymentTermsDays)

            Else
                Calculation.DecimalFieldFormatter.FormatDecimalField(x_UNIT, CProvv, 15, 2)
            End If
            flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = CProvv


            ' In modes 0 and 4, or when column 4 is hidden, column 5 is copied into column 4, and
            ' columns 2 and 3 get fixed values.
            If SessionState.AppState.RecentFiles(OperationMode) = 0 Or SessionState.AppState.RecentFiles(OperationMode) = 4 Or grid.ColHidden(4) Then

                With flexFatture
                    nTot = .TextMatrix(eventArgs.RowIndex, 5)
                    .TextMatrix(eventArgs.RowIndex, 2) = s_5162
                    .TextMatrix(eventArgs.RowIndex, 3) = s_480
                    .TextMatrix(eventArgs.RowIndex, 4) = nTot
                End With

            End If
        End If

        If eventArgs.ColumnIndex = 2 Then

            ProgeMagg = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
            ProgeMagg = Trim(ProgeMagg)
            ' A value that begins with StringaEuro gets s_895 prepended, and the value is then cut
            ' to 7 characters.
            lx = InStr(1, ProgeMagg, StringaEuro, 1)
            If lx = 1 Then ProgeMagg = s_895 & ProgeMagg

            pk = Len(ProgeMagg)
            If pk > 7 Then ProgeMagg = Mid(ProgeMagg, 1, 7)
            num = 2
            pk = Len(ProgeMagg)
            lx = InStr(1, ProgeMagg, StringaEuro, 1)
            ' The decimal count defaults to 2. When StringaEuro is present it becomes length minus
            ' position: a 6-character value with StringaEuro at position 3 gives 3, the characters
            ' after it when StringaEuro is one character long.
            If lx > 0 Then num = pk - lx

            SpaceCode = Formatting.AmountFormatter.FormatDecimal(Val(ProgeMagg), num)
            flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = SpaceCode

        End If

        If eventArgs.ColumnIndex = 13 Then

            ' Math.Round on the Double from Val rounds halves to even, so "2.5" gives 2. Values
            ' above 9999 are capped, so "12345.6" gives 9999.
            x_UNIT = Math.Round(Val(grid.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)), 0)

            If x_UNIT > 9999 Then x_UNIT = 9999
            grid.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = x_UNIT.ToString

        End If

        Dim ProgeMagg2 As String

        If eventArgs.ColumnIndex = 0 Then
            Dim nRow As Integer

            ' If EditInvoiceRow leaves column 0 empty, the whole row is filled with s_480 and
            ' focus stays on its first cell. Otherwise focus moves to the first empty row found
            ' from nRow, or to the configured RowLimits column when that column is visible. These
            ' targets bypass the next-cell adjustment at the end of the method.
            nRow = EditInvoiceRow(eventArgs.RowIndex, False)
            ProgeMagg2 = flexFatture.TextMatrix(eventArgs.RowIndex, 0).Trim

            If ProgeMagg2 = "" Then
                flexFatture.NextCurrentRow = eventArgs.RowIndex
                flexFatture.NextCurrentCol = 0
                For lx = 0 To grid.ColumCount - 1
                    grid.TextMatrix(eventArgs.RowIndex, lx) = s_480
                Next lx
                RecalculateInvoiceTotals(False)
            Else
                RecalculateInvoiceTotals(False)
                flexFatture.NextCurrentRow = eventArgs.RowIndex

                If SessionState.AppState.RowSelectionFlags(OperationMode) Then
                    flexFatture.NextCurrentRow = DatabaseAccess.LedgerDatabase.FindFirstEmptyRow(flexFatture, nRow)
                    flexFatture.NextCurrentCol = 0
                Else


                    If flexFatture.Columns(SessionState.AppState.RowLimits(OperationMode)).Visible Then
                        flexFatture.NextCurrentCol = SessionState.AppState.RowLimits(OperationMode)
                    Else
                        flexFatture.NextCurrentCol = 0
                    End If
                End If
            End If

        Else
            If eventArgs.ColumnIndex = 1 And Not SkipDateValidation Then
                Dim i_nRiga As Integer
                i_nRiga = eventArgs.RowIndex

                ProgeMagg = flexFatture.TextMatrix(i_nRiga, 1)

                For pos As Integer = 1 To Len(ProgeMagg)
                    Dim ch As String = Mid(ProgeMagg, pos, 1)
                    ' Characters outside printable ASCII (32 to 126) become spaces, so the text
                    ' can be measured and wrapped reliably.
                    If Asc(ch) < 32 Or Asc(ch) > 126 Then
                        Mid(ProgeMagg, pos, 1) = Space(1)
                    End If
                Next

                ProgeMagg = ProgeMagg.TrimEnd()
                If Len(ProgeMagg) <= 70 Then

                    flexFatture.TextMatrix(i_nRiga, 1) = ProgeMagg
                Else
                    Dim x As Integer = i_nRiga
                    Dim Progressivo As String = grid.TextMatrix(i_nRiga, 0)

                    ' Text longer than 70 characters is wrapped. The first line stays in this row,
                    ' and each further line goes into the next row, which is marked with s_544 in
                    ' column 0, but only while that row's column 0 is blank. Wrapping stops at the
                    ' first occupied row, and the remaining lines are dropped.
                    Dim Righe As List(Of String) = Formatting.AmountFormatter.WrapText(ProgeMagg, 70)

                    Dim i3 As Integer = -1
                    For Each riga As String In Righe
                        i3 += 1
                        If i3 = 0 Then
                            flexFatture.TextMatrix(i_nRiga, 1) = riga
                            Continue For
                        End If
                        x += 1

                        If grid.TextMatrix(x, 0).Trim = "" Then
                            flexFatture.TextMatrix(x, 0) = s_544
                            flexFatture.TextMatrix(x, 1) = riga
                        Else
                            Exit For
                        End If
                    Next
                End If
            End If

            RecalculateInvoiceTotals(False)

            With flexFatture
                ' With OnEnterGoNextCol set, focus defaults to the next column of this row. Hidden
                ' columns are skipped, and passing the last column wraps to column 0 of the next
                ' row, clamped to the last row of the grid.
                If .OnEnterGoNextCol Then
                    If .NextCurrentRow = -1 Then .NextCurrentRow = flexFattureRowIndex
                    If .NextCurrentCol = -1 Then .NextCurrentCol = flexFattureColumnIndex + 1
                    Do While .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible
                        .NextCurrentCol = .NextCurrentCol + 1
                        If .NextCurrentCol > .ColumCount - 1 Then
                            .NextCurrentCol = 0
                            .NextCurrentRow = .NextCurrentRow + 1
                            If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                        End If
                    Loop
                    If .NextCurrentCol > .ColumnCount - 1 Then
                        .NextCurrentCol = 0
                        .NextCurrentRow = .NextCurrentRow + 1
                        If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                    End If
                End If
            End With
            grid = Nothing
        End If
    End Sub

End Class

End Namespace
