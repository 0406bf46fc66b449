' Merges duplicate lines in the flexFatture grid on a cmdRiordina click: rows that match on code,
' description, column 6 and rounded price have their quantities summed into the earliest one and
' are removed. Rows with a blank code are then dropped, totals recalculated and the grid resized.
Imports Formatting.AmountFormatter
Imports SessionState.AppState
Imports Calculation.DecimalFieldFormatter

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits Form

    Public Sub MergeGridRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRiordina.Click
        Dim valoreCol7 As String, qtaRiga As String
        Dim importo As String, valoreCol6 As String
        Dim prezzo As Decimal
        Dim chiaveCol6 As String, descrizione As String, codice As String
        Dim riga As Integer, j As Integer, airga As Integer, priga As Integer
        Dim qtaTotale As Decimal
        Dim qtaPrecedente As String
        Dim qtaFormattata As String
        If flexFatture.RowCount - 1 > 0 Then
            priga = 0
            ' Each pass takes the first row with a non-blank code at or after airga as the
            ' reference, so every match folds into its earliest row.
            For airga = 0 To flexFatture.RowCount - 1
                j = 0
                riga = airga
                Do While riga <= flexFatture.RowCount - 1
                    If Trim(flexFatture.TextMatrix(riga, 0)) <> "" Then
                        With flexFatture
                            If j = 0 Then
                                codice = Trim(.TextMatrix(riga, 0))
                                descrizione = .TextMatrix(riga, 1)
                                chiaveCol6 = .TextMatrix(riga, 6)
                                ' Prices are rounded to PaymentTermsDays decimals before
                                ' comparison, so differences beyond that precision are ignored.
                                prezzo = Val(RoundToDecimals(.TextMatrix(riga, 4), PaymentTermsDays))
                                priga = riga
                                j = 1
                            Else
                                If (CDbl(prezzo) = Val(RoundToDecimals(.TextMatrix(riga, 4), PaymentTermsDays)) And codice = Trim(.TextMatrix(riga, 0)) And descrizione = .TextMatrix(riga, 1) And chiaveCol6 = .TextMatrix(riga, 6)) Then
                                    qtaRiga = NormalizeDecimalText(.TextMatrix(riga, 2))
                                    importo$ = RoundToDecimals(.TextMatrix(riga, 5), 2)
                                    valoreCol6 = .TextMatrix(riga, 6)
                                    valoreCol7 = NormalizeDecimalText(.TextMatrix(riga, 7))
                                    prezzo = Val(RoundToDecimals(.TextMatrix(riga, 4), PaymentTermsDays))
                                    qtaPrecedente = NormalizeDecimalText(.TextMatrix(priga, 2))
                                    ' Example: a reference quantity of 2 plus a matching quantity
                                    ' of 3 writes 5 on the reference row and removes the matching
                                    ' row.
                                    qtaTotale = Val(qtaPrecedente) + Val(qtaRiga)
                                    FormatDecimalField(qtaTotale, qtaFormattata, 15, ColumnWeights(BranchId))
                                    .TextMatrix(priga, 2) = Trim(qtaFormattata)
                                    .RemoveItem(riga)
                                    ' RemoveItem shifts the next row up into riga; stepping back
                                    ' lets the increment below revisit that position.
                                    riga = riga - 1
                                End If
                            End If
                        End With
                    End If
                    riga = riga + 1
                Loop
            Next
            'Vuoto vuoto mi perdo le ultime righe
            airga = 0
            ' The bound stops before the final row, so that row is never checked; priga is updated
            ' to each kept row passed.
            Do While airga < flexFatture.RowCount - 1
                If Trim(flexFatture.TextMatrix(airga, 0)) = "" Then
                    flexFatture.RemoveItem(airga)
                Else
                    priga = airga
                    airga = airga + 1
                End If
            Loop
            ' Totals are recalculated before the grid is padded back to 1480 rows; the cursor then
            ' goes to priga, column 0.
            RecalculateTotals(False)
            flexFatture.RowCount = 1480
            flexFatture.Row = priga
            flexFatture.Col = 0
            Me.Refresh()
            flexFatture.Focus()
        End If

    End Sub

End Class
End Namespace
