' Event handlers for a configuration form's grids and text boxes that rewrite what the user types
' into a normalized form. Several grids share one pattern: column 1 cannot be edited, and clicking
' a grid-specific column, whose index is held in a field, blanks every other column from index 2
' onward in that row. Edited cells are rewritten in place: amounts go through AmountFormatter,
' durations become a number with an optional S, M or G suffix, and day|month dates become
' two-digit "dd|mm" or "#" when invalid. The two duration text boxes accept either a day|month
' pair or a plain positive number and are cleared otherwise. A receipt-model grid clamps its
' numeric columns, and a reset button rebuilds that grid and copies a bitmap file.
Imports Formatting
Imports SessionState

Namespace QuickMastro
Partial Public Class frm_ETS_Configura
    Inherits System.Windows.Forms.Form




    Private Sub OnSaveClicked(sender As Object, e As MouseEventArgs)
        ' The True argument is passed through to Registra; what it changes is decided there.
        Call Registra(True)
    End Sub
    Private Sub OnSubscriptionCellClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Clicking the column whose index is held in _pendingCount clears the rest of the row only
        ' after a Yes answer. Style 36 is vbYesNo plus vbQuestion. Columns 0 and 1 are never
        ' cleared because the loop starts at 2.
        If e.ColumnIndex = _pendingCount Then

            If MsgBox("Aggiornare il prezzo di tutte le voci, tranne gli abbonamenti dei tesserati?", 36, "Attenzione") = vbYes Then
                For i = 2 To gridListaAbbonamenti.ColumnCount - 1
                    If i <> _pendingCount Then gridListaAbbonamenti.TextMatrix(e.RowIndex, i) = ""
                Next
            End If

        End If

        ' Clicking the duration column reformats it at once. An S suffix keeps grouped digits, so
        ' "1500s" becomes "1,500S" with the culture's group separator. Without S, the "#" format
        ' turns a zero value into an empty string, so "abc" becomes "".
        If e.ColumnIndex = 6 Then
            Dim w As String
            w = gridListaAbbonamenti.TextMatrix(e.RowIndex, e.ColumnIndex).ToUpper
            If w.Contains("S") Then w = Val(w).ToString("#,###") & "S" Else w = Val(w).ToString("#")
            gridListaAbbonamenti.TextMatrix(e.RowIndex, e.ColumnIndex) = w

        End If
    End Sub
    Private Sub OnSubscriptionCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        ' Column 1 is read-only in this grid; the same guard appears in each BeginEdit handler
        ' below.
        If e.ColumnIndex = 1 Then e.Cancel = True
    End Sub
    Private Sub OnProfessionCellClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Same row-clearing pattern as the subscription grid but without a confirmation, keyed on
        ' the column index held in _maxRows.
        If e.ColumnIndex = _maxRows Then

            For i = 2 To gridProfessioni.ColumnCount - 1
                If i <> _maxRows Then gridProfessioni.TextMatrix(e.RowIndex, i) = ""
            Next
        End If

    End Sub
    Private Sub OnProfessionCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.ColumnIndex = 1 Then e.Cancel = True
    End Sub
    Private Sub OnInstructorCellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = _instructorPropagateColumn Then

            For i = 2 To gridIstruttori.ColumnCount - 1
                If i <> _instructorPropagateColumn Then gridIstruttori.TextMatrix(e.RowIndex, i) = ""
            Next
        End If
    End Sub
    Private Sub OnInstructorCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.ColumnIndex = 1 Then e.Cancel = True
    End Sub
    Private Sub OnSponsorCellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = _pageSize Then

            For i = 2 To gridSponsor.ColumnCount - 1
                If i <> _pageSize Then gridSponsor.TextMatrix(e.RowIndex, i) = ""
            Next
        End If
    End Sub
    Private Sub OnSponsorCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.ColumnIndex = 1 Then e.Cancel = True
    End Sub
    Private Sub OnOtherCellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = _otherPropagateColumn Then

            For i = 2 To gridAltri.ColumnCount - 1
                If i <> _otherPropagateColumn Then gridAltri.TextMatrix(e.RowIndex, i) = ""
            Next
        End If
    End Sub
    Private Sub OnOtherCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.ColumnIndex = 1 Then e.Cancel = True
    End Sub
    Private Sub OnChargeCellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = _chargePropagateColumn Then

            For i = 2 To gridCariche.ColumnCount - 1
                If i <> _chargePropagateColumn Then gridCariche.TextMatrix(e.RowIndex, i) = ""
            Next
        End If
    End Sub
    Private Sub OnChargeCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.ColumnIndex = 1 Then e.Cancel = True
    End Sub

    Private Sub OnPaymentCellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = _paymentPropagateColumn Then

            For i = 2 To gridModPagamento.ColumnCount - 1
                If i <> _paymentPropagateColumn Then gridModPagamento.TextMatrix(e.RowIndex, i) = ""
            Next
        End If
    End Sub
    Private Sub OnPaymentCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.ColumnIndex = 1 Then e.Cancel = True
    End Sub
    Private Sub OnPaymentCellEdited(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = 3 Then
            ' Periods are stripped before Val, so "1.250" parses as 1250. Val stops at the first
            ' comma, so "1.250,5" also gives 1250. The value then goes to
            ' AmountFormatter.FormatDecimalPlaces with 2 places.
            Dim n As Decimal = Val(gridModPagamento.TextMatrix(e.RowIndex, e.ColumnIndex).ToUpper.Replace(".", ""))
            Dim nn As Double = n
            Dim w As String = AmountFormatter.FormatDecimalPlaces(nn, 2)
            n = nn

            gridModPagamento.TextMatrix(e.RowIndex, e.ColumnIndex) = w
        End If

        ' Duration column: the first suffix found among S, M and G (checked in that order) is kept
        ' after the number parsed by Val. "3s" becomes "3S". Text with no suffix keeps only its
        ' number, and unparsable text becomes "0".
        If e.ColumnIndex = 4 Then
            Dim w As String
            w = gridModPagamento.TextMatrix(e.RowIndex, e.ColumnIndex).ToUpper
            Dim t As Double
            If w.Contains("S") Then
                t = Val(w)
                w = t.ToString & "S"
            Else
                If w.Contains("M") Then
                    t = Val(w)
                    w = t.ToString & "M"
                Else
                    If w.Contains("G") Then
                        ' A G value is capped at one: "5G" is replaced with "1G" before parsing,
                        ' while "0G" stays "0G".
                        If Val(w) > 1 Then w = "1G"
                        t = Val(w)
                        w = t.ToString & "G"
                    Else
                        t = Val(w)
                        w = t.ToString
                    End If
                End If
            End If

            gridModPagamento.TextMatrix(e.RowIndex, e.ColumnIndex) = w

        End If

    End Sub
    Private Sub OnSubscriptionCellEdited(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = 3 Then
            ' Same amount normalization as the payment grid's column 3, applied to the
            ' subscription list.
            Dim n As Decimal = Val(gridListaAbbonamenti.TextMatrix(e.RowIndex, e.ColumnIndex).ToUpper.Replace(".", ""))
            Dim nn As Double = n
            Dim w As String = AmountFormatter.FormatDecimalPlaces(nn, 2)
            n = nn

            gridListaAbbonamenti.TextMatrix(e.RowIndex, e.ColumnIndex) = w
        End If

        ' Same suffix rules as the payment grid's duration column, including the cap of "1G".
        If e.ColumnIndex = 6 Then
            Dim w As String
            w = gridListaAbbonamenti.TextMatrix(e.RowIndex, e.ColumnIndex).ToUpper
            Dim t As Double
            If w.Contains("S") Then
                t = Val(w)
                w = t.ToString & "S"
            Else
                If w.Contains("M") Then
                    t = Val(w)
                    w = t.ToString & "M"
                Else
                    If w.Contains("G") Then
                        If Val(w) > 1 Then w = "1G"
                        t = Val(w)
                        w = t.ToString & "G"
                    Else
                        t = Val(w)
                        w = t.ToString
                    End If
                End If
            End If

            gridListaAbbonamenti.TextMatrix(e.RowIndex, e.ColumnIndex) = w

        End If

    End Sub
    Private Sub OnDateCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
        ' Columns 4 and 5 are displayed as "dd|mm". Only the first five characters after trimming
        ' are read, padded with spaces.
        If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then

            If Not e.Value Is Nothing Then
                Try
                    Dim w As String = e.Value.ToString
                    w = (w.Trim & Space(5)).Substring(0, 5)

                    If InStr(w, "|") <> 0 Then

                        Dim ii = w.IndexOf("|")
                        Dim gg, mm As Integer

                        gg = Val(w.Substring(0, ii))
                        ' The month is read from the two characters after the bar. Trace "5|3": w
                        ' is "5|3  ", ii = 1, gg = 5, mm = Val("3 ") = 3, so the cell shows
                        ' "05|03".
                        mm = Val((w & Space(2)).Substring(ii + 1, 2))
                        Dim errore As Boolean = False

                        If mm < 1 Or gg < 1 Or mm > 12 Then errore = True
                        ' February is limited to 28 days, so "29|02" shows "#". So does "31|04"
                        ' through the 30-day rule below.
                        If mm = 2 And gg > 28 Then errore = True
                        If (mm = 1 Or mm = 3 Or mm = 5 Or mm = 7 Or mm = 8 Or mm = 10 Or mm = 12) And gg > 31 Then errore = True
                        If (mm = 4 Or mm = 6 Or mm = 9 Or mm = 11) And gg > 30 Then errore = True

                        If errore Then

                            w = "#"
                        Else
                            w = gg.ToString("0#") & "|" & mm.ToString("0#")
                        End If
                    Else
                        ' Text without a bar is shown as "#". Only the displayed value changes;
                        ' the stored cell text is left as it is.
                        w = "#"
                    End If


                    e.Value = w
                    e.FormattingApplied = True

                Catch ex As Exception
                    ' If parsing throws, the grid falls back to its default formatting of the raw
                    ' value.
                    e.FormattingApplied = False

                End Try

            End If
        End If
    End Sub
    Private Sub OnSubscriptionCellValidated(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
            Dim w As String = gridListaAbbonamenti.TextMatrix(e.RowIndex, e.ColumnIndex).Trim

            ' Clearing either date column marks both as "#". Filling one copies its text into the
            ' other when that one is blank, so a single date fills both ends.
            If w = "" Then
                gridListaAbbonamenti.TextMatrix(e.RowIndex, 4) = "#"
                gridListaAbbonamenti.TextMatrix(e.RowIndex, 5) = "#"
            Else

                If gridListaAbbonamenti.TextMatrix(e.RowIndex, 4).Trim = "" Then gridListaAbbonamenti.TextMatrix(e.RowIndex, 4) = w
                If gridListaAbbonamenti.TextMatrix(e.RowIndex, 5).Trim = "" Then gridListaAbbonamenti.TextMatrix(e.RowIndex, 5) = w
            End If

        End If

        ' A non-blank duration in column 6 overrides both date columns by setting them to "#".
        If e.ColumnIndex = 6 Then
            If gridListaAbbonamenti.TextMatrix(e.RowIndex, e.ColumnIndex).Trim <> "" Then
                gridListaAbbonamenti.TextMatrix(e.RowIndex, 4) = "#"
                gridListaAbbonamenti.TextMatrix(e.RowIndex, 5) = "#"
            End If
        End If
    End Sub

    Private Sub OnCardholderDurationChanged(sender As Object, e As EventArgs)
        Dim nn As String = txtDurataIscrizioneTesserati.Text.Trim
        Dim ii As Integer = nn.IndexOf("|")
        Dim gg, mm As Integer

        ' ii > 0 requires at least one character before the bar. A leading bar such as "|3" falls
        ' to the plain-number branch, where Val gives 0 and the box is cleared.
        If ii > 0 Then
            gg = Val(nn.Substring(0, ii))
            mm = Val(nn.Substring(ii + 1))

            ' Only the month range and a day of 1 to 31 are checked here, with no per-month limit.
            ' "5|3" becomes "05|03", while "5|13" clears the box.
            If mm <= 12 And mm > 0 And (gg > 0 And gg < 32) Then

                nn = gg.ToString("0#") & "|" & mm.ToString("0#")
                txtDurataIscrizioneTesserati.Text = nn
            Else
                txtDurataIscrizioneTesserati.Text = ""

            End If
        Else
            ' A plain positive number is kept as a whole number, so "12" stays "12"; zero, a
            ' negative number or text clears the box.
            gg = Val(nn)

            If gg > 0 Then
                txtDurataIscrizioneTesserati.Text = gg.ToString("#0")

            Else
                txtDurataIscrizioneTesserati.Text = ""

            End If

        End If
    End Sub

    Private Sub OnMemberDurationChanged(sender As Object, e As EventArgs)
        ' Same rules as the cardholder duration box, applied to the member duration box.
        Dim nn As String = txtDurataIscrizioneSoci.Text.Trim
        Dim ii As Integer = nn.IndexOf("|")
        Dim gg, mm As Integer

        If ii > 0 Then
            gg = Val(nn.Substring(0, ii))
            mm = Val(nn.Substring(ii + 1))

            If mm <= 12 And mm > 0 And (gg > 0 And gg < 32) Then

                nn = gg.ToString("0#") & "|" & mm.ToString("0#")
                txtDurataIscrizioneSoci.Text = nn
            Else
                txtDurataIscrizioneSoci.Text = ""

            End If
        Else
            gg = Val(nn)

            If gg > 0 Then
                txtDurataIscrizioneSoci.Text = gg.ToString("#0")

            Else
                txtDurataIscrizioneSoci.Text = ""

            End If

        End If
    End Sub

    Private Sub OnMemberCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.ColumnIndex = 1 Then e.Cancel = True
    End Sub

    Private Sub OnMemberCellClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Row-clearing pattern for the member grid, keyed on _memberPropagateColumn.
        If e.ColumnIndex = _memberPropagateColumn Then

            For i = 2 To gridSoci.ColumnCount - 1
                If i <> _memberPropagateColumn Then gridSoci.TextMatrix(e.RowIndex, i) = ""
            Next
        End If

    End Sub
    Private Sub OnCardholderCellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = _cardholderPropagateColumn Then

            For i = 2 To gridTesserati.ColumnCount - 1
                If i <> _cardholderPropagateColumn Then gridTesserati.TextMatrix(e.RowIndex, i) = ""
            Next
        End If

    End Sub
    Private Sub OnCardholderCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        If e.ColumnIndex = 1 Then e.Cancel = True
    End Sub
    Private Sub OnCardholderCellEdited(sender As Object, e As DataGridViewCellEventArgs)
        With gridTesserati
            If e.ColumnIndex = 3 Then
                ' Column 3 holds an amount: a positive value is passed to
                ' AmountFormatter.FormatAmountText as text from Str, and zero or a negative value
                ' blanks the cell.
                Dim n As Decimal = Val(.TextMatrix(e.RowIndex, 3))
                If n > 0 Then
                    .TextMatrix(e.RowIndex, 3) = AmountFormatter.FormatAmountText(Str(n))
                Else
                    .TextMatrix(e.RowIndex, 3) = ""
                End If
            End If

            If e.ColumnIndex = 4 Then
                ' Column 4 holds a positive count. Str gives non-negative numbers a leading space,
                ' so 7 is stored as " 7". Zero or a negative value blanks the cell.
                Dim n As Integer = Val(.TextMatrix(e.RowIndex, 4))
                If n > 0 Then
                    .TextMatrix(e.RowIndex, 4) = Str(n)
                Else
                    .TextMatrix(e.RowIndex, 4) = ""
                End If
            End If


        End With


    End Sub
    Private Sub OnMemberCellEdited(sender As Object, e As DataGridViewCellEventArgs)
        With gridSoci
            If e.ColumnIndex = 3 Then
                ' Same amount and count rules as the cardholder grid.
                Dim n As Decimal = Val(.TextMatrix(e.RowIndex, 3))
                If n > 0 Then
                    .TextMatrix(e.RowIndex, 3) = AmountFormatter.FormatAmountText(Str(n))
                Else
                    .TextMatrix(e.RowIndex, 3) = ""
                End If
            End If

            If e.ColumnIndex = 4 Then
                Dim n As Integer = Val(.TextMatrix(e.RowIndex, 4))
                If n > 0 Then
                    .TextMatrix(e.RowIndex, 4) = Str(n)
                Else
                    .TextMatrix(e.RowIndex, 4) = ""
                End If
            End If

        End With

    End Sub
    Private Sub OnCellClickIgnored(sender As Object, e As DataGridViewCellEventArgs)

    End Sub

    Private Sub OnReceiptCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        ' Both key columns 0 and 1 of the receipt grid are read-only, unlike the other grids,
        ' which lock only column 1.
        If e.ColumnIndex < 2 Then e.Cancel = True
    End Sub


    Private Sub OnReceiptCellEdited(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = 4 Then
            Dim n As Integer = Val(dgModelloRic.TextMatrix(e.RowIndex, e.ColumnIndex))
            ' Column 4 has a floor of 6: entering 2 or text stores " 6" (Str adds the leading
            ' space).
            If n < 6 Then n = 6
            dgModelloRic.TextMatrix(e.RowIndex, e.ColumnIndex) = Str(n)
        End If
        ' Columns 2 and 3 are reduced to their numeric value, so "12abc" becomes " 12".
        If e.ColumnIndex = 2 Or e.ColumnIndex = 3 Then
            Dim n As Integer = Val(dgModelloRic.TextMatrix(e.RowIndex, e.ColumnIndex))
            dgModelloRic.TextMatrix(e.RowIndex, e.ColumnIndex) = Str(n)
        End If
    End Sub

    Private Sub OnExportBitmapClick(sender As Object, e As MouseEventArgs) Handles cmdResetModRic.MouseClick
        ' The receipt grid is reset before the file copy, so a failure to copy the image does not
        ' undo the reset.
        Call SetGrigliaRic(True)
        Try
            Dim fb As String
            Dim fd As String
            ' The source path is AppState.PendingResult with "1" appended. The target is built
            ' from the separator prefix and the default page label with a .JPG extension.
            fb = AppState.PendingResult + "1"
            fd = AppState.PathSeparatorPrefix & AppState.DefaultPageLabel & ".JPG"

            ' The Using block disposes the bitmap, which releases the lock GDI+ holds on the
            ' source file. Any load or save error is reported in a critical message box instead of
            ' being thrown.
            Using bm As New Bitmap(fb)
                bm.Save(fd)
            End Using

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "")
        End Try

    End Sub
End Class
End Namespace
