' Handles the installment and search controls of the invoice form and builds periodic documents
' from a stored schedule record. Leaving an installment amount box runs RecalculateInstallments2,
' which checks the four amounts against the net total, refreshes their percentage boxes and
' absorbs small rounding gaps. Leaving a percentage box reformats it and hands off to
' RecalculateInstallments. The two grid buttons move the selection in flexFatture.
' CheckFatturePeridSuccessive reads a record by key through the sx_ table calls, fills the form
' once for each due date in the schedule, and writes a date back to the same record.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports Formatting
Imports Data
Imports SessionState
Imports ApolloFormatting
Imports QuickMastro

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Runs after installment box index (0 to 3) is edited. It rechecks all four amounts against
    ''' the net total, or, when chkNoScadAliq is ticked, only updates that box's due checkbox.
    ''' </summary>
    Private Sub RecalculateInstallments2(ByVal index As Integer)
        Dim diff As Decimal
        Dim ImpRata As Decimal
        Dim ttotnetto As Decimal
        Dim NettoRate As Decimal
        Dim maxImprata As Decimal
        Dim idxMaxRata As Short
        Dim i As Object

        ImpRata = 0
        ' Val on the normalized text gives 0 for empty or non-numeric input, so a blank net total
        ' skips the whole recalculation branch.
        ttotnetto = CDec(Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)))
        If chkNoScadAliq.Checked = False Then
            ' A nonzero Decimal tests as True. This guard keeps the divisions by ttotnetto below
            ' from ever running with zero.
            If ttotnetto Then
                ImpRata = ImpRata + Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                ImpRata = ImpRata + Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
                ImpRata = ImpRata + Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
                ImpRata = ImpRata + Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
                ' When the sum exceeds the net, only the box just edited is reset to zero. The
                ' loop below then reads that reset value, so the percentages reflect the corrected
                ' amounts.
                If ImpRata > ttotnetto Then
                    MsgBox(LNG_D07502 + txtNetto.Text + LNG_D27As, MsgBoxStyle.Information, LNG_D30As)
                    If index = 0 Then txtRataScad0.Text = AmountFormatter.FormatDecimal(0, 3)
                    If index = 1 Then txtRataScad1.Text = AmountFormatter.FormatDecimal(0, 3)
                    If index = 2 Then txtRataScad2.Text = AmountFormatter.FormatDecimal(0, 3)
                    If index = 3 Then txtRataScad3.Text = AmountFormatter.FormatDecimal(0, 3)
                End If
                maxImprata = 0
                idxMaxRata = 0
                NettoRate = 0
                ' Each pass sets one installment's percentage to its amount over the net, rounded
                ' to four places and times 100. For example, 25 of 80 gives 0.3125, shown as
                ' 31.25. Zero or negative amounts show 0. The loop also sums the amounts and
                ' remembers the largest one; the strict greater-than keeps the earlier index on
                ' ties.
                For i = 0 To 3
                    Dim Aliquota As Decimal = 0
                    If i = 0 Then
                        ImpRata = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                        If ImpRata > 0 Then
                            Aliquota = Math.Round(ImpRata / ttotnetto, 4) * 100
                            txtAliqRata0.Text = AmountFormatter.FormatDecimal(Aliquota, 2)
                        Else
                            txtAliqRata0.Text = AmountFormatter.FormatDecimal(0, 2)
                        End If
                    End If
                    If i = 1 Then
                        ImpRata = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                        If ImpRata > 0 Then
                            Aliquota = Math.Round(ImpRata / ttotnetto, 4) * 100
                            txtAliqRata1.Text = AmountFormatter.FormatDecimal(Aliquota, 2)
                        Else
                            txtAliqRata1.Text = AmountFormatter.FormatDecimal(0, 2)
                        End If
                    End If
                    If i = 2 Then
                        ImpRata = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                        If ImpRata > 0 Then
                            Aliquota = Math.Round(ImpRata / ttotnetto, 4) * 100
                            txtAliqRata2.Text = AmountFormatter.FormatDecimal(Aliquota, 2)
                        Else
                            txtAliqRata2.Text = AmountFormatter.FormatDecimal(0, 2)
                        End If
                    End If
                    If i = 3 Then
                        ImpRata = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                        If ImpRata > 0 Then
                            Aliquota = Math.Round(ImpRata / ttotnetto, 4) * 100
                            txtAliqRata3.Text = AmountFormatter.FormatDecimal(Aliquota, 2)
                        Else
                            txtAliqRata3.Text = AmountFormatter.FormatDecimal(0, 2)
                        End If
                    End If
                    NettoRate = NettoRate + ImpRata
                    If ImpRata > maxImprata Then
                        idxMaxRata = i
                        maxImprata = ImpRata
                    End If
                Next
                ' Example: a net of 100 split as 33.33, 33.33 and 33.33 sums to 99.99, giving diff
                ' 0.01. Index 0 holds the first largest amount and becomes 33.34. A gap of zero,
                ' or of 0.04 or more, leaves the amounts untouched. The adjusted box's percentage
                ' is not recomputed here.
                diff = Math.Round(ttotnetto - NettoRate, 2)
                If Math.Abs(diff) > 0 And Math.Abs(diff) < 0.04 Then
                    If idxMaxRata = 0 Then txtRataScad0.Text = AmountFormatter.FormatDecimal(maxImprata + diff, 2)
                    If idxMaxRata = 1 Then txtRataScad1.Text = AmountFormatter.FormatDecimal(maxImprata + diff, 2)
                    If idxMaxRata = 2 Then txtRataScad2.Text = AmountFormatter.FormatDecimal(maxImprata + diff, 2)
                    If idxMaxRata = 3 Then txtRataScad3.Text = AmountFormatter.FormatDecimal(maxImprata + diff, 2)
                End If
            End If
        End If
        ' In this mode no percentages are touched. A nonzero amount in the edited box only ticks
        ' its matching due checkbox, and clearing the amount never unticks it.
        If chkNoScadAliq.Checked = True Then
            If index = 0 Then
                If Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)) Then
                    chkScade0.Checked = True
                End If
            End If
            If index = 1 Then
                If Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)) Then
                    chkScade1.Checked = True
                End If
            End If
            If index = 2 Then
                If Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)) Then
                    chkScade2.Checked = True
                End If
            End If
            If index = 3 Then
                If Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)) Then
                    chkScade3.Checked = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reformats the percentage to three decimals, with blank or non-numeric text becoming 0,
    ''' before RecalculateInstallments runs with this box's index.
    ''' </summary>
    Private Sub FormatAliquot0(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtAliqRata0.Validating
        Dim perc1 As Decimal
        perc1 = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata0.Text))
        txtAliqRata0.Text = AmountFormatter.FormatDecimal(perc1, 3)
        Call RecalculateInstallments(0)
    End Sub
    Private Sub FormatAliquot1(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtAliqRata1.Validating
        Dim perc1 As Decimal
        perc1 = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata1.Text))
        txtAliqRata1.Text = AmountFormatter.FormatDecimal(perc1, 3)
        Call RecalculateInstallments(1)
    End Sub
    Private Sub FormatAliquot2(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtAliqRata2.Validating
        Dim Perc As Decimal
        Perc = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata2.Text))
        txtAliqRata2.Text = AmountFormatter.FormatDecimal(Perc, 3)
        Call RecalculateInstallments(2)
    End Sub
    Private Sub FormatAliquot3(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtAliqRata3.Validating
        Dim perc1 As Decimal
        perc1 = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata3.Text))
        txtAliqRata3.Text = AmountFormatter.FormatDecimal(perc1, 3)
        Call RecalculateInstallments(3)
    End Sub

    ''' <summary>
    ''' Scrolls the grid to the top and puts the selection on the first cell.
    ''' </summary>
    Private Sub ResetGridPosition(sender As System.Object, e As System.EventArgs) Handles cmdTopRow0.Click
        flexFatture.TopRow = 0 : flexFatture.Row = 0 : flexFatture.Col = 0 : flexFatture.Refresh()
    End Sub
    Private Sub FindInvoiceRow(sender As System.Object, e As System.EventArgs) Handles btnRicercaTesto.Click
        Dim trovata As Integer, riga As Integer
        Dim testo As String

        ' The search starts one row below the current cell, so repeated clicks step past the
        ' previous hit. With no current cell it starts at .Row. It scans column 1 downward only
        ' and does not wrap to the top.
        With flexFatture
            riga = .Row
            If Not (.CurrentCell Is Nothing) Then
                riga = .CurrentCell.RowIndex + 1
            End If
            testo = Trim(txtTestoDaCercare.Text)
            trovata = -1
            For r As Integer = riga To (.RowCount - 1)
                Dim cella As String = Trim(.TextMatrix(r, 1))
                ' InStr returns the start position for an empty search string, so blank search
                ' text matches the first row scanned.
                If (InStr(1, cella, testo)) > 0 Then
                    trovata = r
                    Exit For
                End If
            Next
            If trovata >= 0 Then
                .TopRow = trovata : .Row = trovata : .Col = 1

            Else
                MsgBox(LNG_D07508, MsgBoxStyle.Critical, LNG_D30As)
            End If

            .Refresh()
        End With
    End Sub
    Private Sub OnFormLoad(sender As System.Object, e As System.EventArgs) Handles txtCliente.TextChanged

    End Sub

    ''' <summary>
    ''' Each amount box's Validating event reruns RecalculateInstallments2 with its own index. That
    ''' index decides which box an overflowing sum resets and which due checkbox gets ticked.
    ''' </summary>
    Private Sub OnInstallment0Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtRataScad0.Validating
        Call RecalculateInstallments2(0)
    End Sub
    Private Sub OnInstallment1Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtRataScad1.Validating
        Call RecalculateInstallments2(1)
    End Sub
    Private Sub OnInstallment2Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtRataScad2.Validating
        Call RecalculateInstallments2(2)
    End Sub
    Private Sub OnInstallment3Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtRataScad3.Validating
        Call RecalculateInstallments2(3)
    End Sub

    ''' <summary>
    ''' Returns how many documents were prepared from the schedule record found under chiave. It
    ''' returns 0 when the key is missing or when the record lacks a start due date, a frequency or
    ''' an end date.
    ''' </summary>
    Function CheckFatturePeridSuccessive(ByVal chiave As String) As Integer


        Dim rc As Integer
        Dim lastdate As String
        Dim newdate As String

        CheckFatturePeridSuccessive = 0

        rc = 0

        ' These calls and the secondary scan run before the seek on every path, including when the
        ' key is not found.
        Call ClearMatchingInvoiceNumber()
        Call SaveTaxSettings()
        Call LoadInvoiceData()

        Call BatchRunner.RunSecondaryScanWithRetry("", True)
        If sx_Seek(chiave) Then
            IsEditingRow = True

            Dim ace As String
            Dim tipofrequenza As String
            Dim dscad As String
            Dim numrate As String
            Dim datafine As String
            Dim intervallo1 As String

            ace = sx_GetString("ACE").Trim
            dscad = sx_GetString("DSCAD").Trim
            tipofrequenza = sx_GetString("TIPOFREQ").Trim
            datafine = sx_GetString("DATAFINE").Trim
            numrate = sx_GetString("NUMRATE").Trim
            intervallo1 = sx_GetString("INTERVALLO").Trim

            Call LoadInvoices()
            rc = 0
            txtCliente.Text = ace
            Call LoadCustomerData()

            ' This early return closes every table with sx_CloseAll and returns the 0 set at the
            ' top, before any document is prepared.
            If dscad = "" Or tipofrequenza = "" Or datafine = "" Then
                sx_CloseAll()
                MsgBox(LNG_D07514, MsgBoxStyle.Information, LNG_D30As)
                Exit Function
            End If

            Dim m1 As Object = 0
            Dim m2 As Object = 1


            Select Case Mid(tipofrequenza, 1, 1)
                Case "A"
                    m1 = 1
                    m2 = 12

                Case "S"
                    m1 = 2
                    m2 = 6
                Case "Q"
                    m1 = 3
                    m2 = 4
                Case "I"
                    m1 = 6
                    m2 = 2
                Case "M"
                    m1 = 0
                    m2 = 1
            End Select


            ' The start date keeps the first six characters of DSCAD and takes characters 7 to 10
            ' of AppState.CurrencyCode. lastdate keeps this starting value, and it is what gets
            ' written back to NRDOC after the loop.
            newdate = Mid(dscad, 1, 6) + Mid(AppState.CurrencyCode, 7, 4)
            lastdate = newdate

            For u As Integer = 1 To m2
                Dim newdate1 As String

                ' Each pass adds m1 months to the last accepted date. The string result is then
                ' compared by position, taking characters 7 to 10 against the same span of
                ' AppState.CurrencySymbol.
                newdate1 = DateAdd(DateInterval.Month, m1, AmountTools.AppHelpers.ParseDate(newdate)).ToString

                If Val(Mid(newdate1, 7, 4)) > Val(Mid(AppState.CurrencySymbol, 7, 4)) Then Exit For

                If CDate(newdate1) > CDate(datafine) Then Exit For

                ' newdate advances only when a date is accepted, so a date before DSCAD is
                ' recomputed unchanged on the next pass. Each accepted date fills the form as a
                ' single 100 percent installment due that day and locks the customer and due-date
                ' frames. LoadNextNumber and ValidateRows then run before the count grows.
                If CDate(newdate1) >= CDate(dscad) Then

                    newdate = newdate1


                    txtScade0.Text = newdate

                    txtAliqRata0.Text = "100"
                    txtDataDoc.Text = newdate
                    frameClifornitore.Enabled = False
                    FrameScadenze.Enabled = False
                    FrameNumData.Visible = False

                    Call LoadNextNumber()
                    Call ValidateRows()

                    rc += 1

                End If

            Next

            ' The scan is rerun and the record sought again before the write. NRDOC is committed
            ' only if this second seek finds the key.
            Call BatchRunner.RunSecondaryScanWithRetry("", True)
            If sx_Seek(chiave) Then
                Call sx_Replace("NRDOC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(lastdate))
                sx_Commit()
            End If

            sx_Close()

        Else

            ' When the key is not found, the cursor from the secondary scan is selected and closed
            ' before the function returns 0.
            sx_Select(BatchRunner.SecondPassCursor)
            sx_Close()
        End If


        CheckFatturePeridSuccessive = rc

    End Function
End Class
End Namespace
