' Lays out the fourteen-row totals grids with their Dare and Avere amount columns, decides which
' cells may be edited, and recalculates the derived rows after an edit. ConfigureGrid fixes the
' row layout, and every other method identifies entries by that same fixed row index. Before an
' edit starts, each grid's CellBeginEdit handler either asks IsCellEditable or, for gridTRIM5,
' applies CancelDisallowedCellEdit, and cancels the edit when it is refused. After an edit, the
' gridVP1 to gridVP3 handlers reformat the typed amount and call RecalculateTotals2. The outcome
' depends on shared form state: the chkGestioneManuale check box and the tab selected in
' ssTabPage1.
Imports Formatting

Namespace TrimesterForms
Partial Class DeclarationForm
    Inherits System.Windows.Forms.Form


    '*************************************************
    '*                GRID TOTALI
    '*************************************************
    Private Sub ConfigureGrid(ByRef oGridTotali As UC_FLEXGRID.UC_DataGridView)

        Dim j As Integer

        With oGridTotali

            .Clear()
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' EditOnEnter opens a cell for editing as soon as it gets focus, so the CellBeginEdit
            ' guards below are the real gate on what can be changed.
            .EditMode = DataGridViewEditMode.EditOnEnter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = Color.Black

            .IsNewTable = False

            .FixedCols = 0
            .FixedRows = 1

            ' Column layout: 0 is a hidden Boolean column, 1 holds the row label, 2 the
            ' description, 3 the Dare amount, 4 the rate text, and 5 the Avere amount.
            .Cols = 6

            .SetGridStyle = 1
            .ClearMergeCells(-1)

            .BackgroundColor = _highlightColor
            ' Rows are indexed 0 to 13, and the label loop below numbers them from 2. For example,
            ' counter 0 becomes "Riga 2" and counter 13 becomes "Riga 15".
            .RowCount = 14
            ' Sorting is disabled because all the handlers address entries by fixed row index, and
            ' a sorted grid would move amounts under the wrong rule.
            For j = 0 To .ColumnCount - 1
                .Columns(j).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            Next

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight

            .HeaderTextValue(0, vbCrLf)
            .HeaderTextValue(1, "")
            .HeaderTextValue(2, "")
            .HeaderTextValue(3, "Dare")
            .HeaderTextValue(4, " ")
            .HeaderTextValue(5, "Avere")

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColDataType(0) = GetType(Boolean)
            .ColHidden(0) = True

            .DefaultCellStyle.Font = New Font("MS Sans Serif", 10)
            .ColWidth(0) = 30
            .ColWidth(1) = 80
            .ColWidth(2) = 500
            .ColWidth(3) = 120
            .ColWidth(4) = 120
            .ColWidth(5) = 120

            ' A white background marks the amount cells meant for entry. Column 5 is marked on
            ' rows 1, 3 and 6 to 9, column 3 on rows 0, 2, 5 and 10, and both on rows 4, 11 and
            ' 12. The same row sets reappear in IsCellEditable and CancelDisallowedCellEdit.
            For counter As Integer = 0 To oGridTotali.RowCount - 1
                .TextMatrix(counter, 1) = "Riga " & (counter + 2).ToString
                .Rows(counter).DefaultCellStyle.BackColor = _highlightColor
                If counter = 1 Or counter = 3 Or counter = 6 Or counter = 7 Or counter = 8 Or counter = 9 Then
                    .CellBack(counter, 5, counter, 5) = Color.White
                End If
                If counter = 0 Or counter = 2 Or counter = 5 Or counter = 10 Then
                    .CellBack(counter, 3, counter, 3) = Color.White
                End If
                If counter = 4 Or counter = 12 Or counter = 11 Then
                    .CellBack(counter, 3, counter, 3) = Color.White
                    .CellBack(counter, 5, counter, 5) = Color.White
                End If
            Next

            .TextMatrix(0, 2) = "Tot.merce assoggettato all'aliquota"
            .TextMatrix(1, 2) = "Merce soggetta ad aliquota: 4 %"
            .TextMatrix(2, 2) = "Merce soggetta ad aliquota: 10 %"
            .TextMatrix(3, 2) = "Merce soggetta ad aliquota: 21 %"
            .TextMatrix(4, 2) = "Tot. imposte assoggettato all'aliquota"
            .TextMatrix(4, 4) = "21,00 %"
            .TextMatrix(5, 2) = "Totale Documento Imposte " & SessionState.AppState.PageMarginInches.ToString("Non previste") & " Listino Iva "

            .TextMatrix(6, 2) = "Anticipazione"
            .TextMatrix(7, 2) = "Imballo"
            .TextMatrix(8, 2) = "Spese di porto"
            .TextMatrix(9, 2) = "Spese accessorie di natura non imponibile"
            .TextMatrix(10, 2) = "Sconti in fattura"
            .TextMatrix(12, 2) = "Totale Documento"
            .TextMatrix(12, 4) = "21,00 %"

            .TextMatrix(13, 1) = " "
            .TextMatrix(13, 2) = "Totale scadenze documento"
            .CellFont(13, 2, 13, 2, 7) = FontStyle.Regular
            ' Space(23) pushes "Causale" away from the label, and the right alignment on the next
            ' line keeps it against the cell's right edge.
            .TextMatrix(11, 2) = "Altre deduzioni." + Space(23) + "Causale"
            .CellAlign(11, 2, 11, 2) = DataGridViewContentAlignment.MiddleRight
            .Rows(5).Cells(1).Style.BackColor = Color.Transparent

            ' Row 5, column 1 is replaced with a button cell. OnGridCellClick recognises the
            ' button only by this position and by the cell's type, so moving it means changing
            ' both places. The row height is raised so the button fits.
            Dim btn As New DataGridViewButtonCell
            btn.Value = "PROVVEDIMENTI"
            btn.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            btn.Style.BackColor = Color.LightSkyBlue
            .RowHeight(5) = 30
            .Rows(5).Cells(1) = btn
        End With

    End Sub
    ''' <summary>
    ''' One click handler is shared by every totals grid. It reacts only when the clicked cell is
    ''' row 5, column 1 and actually holds a button cell, and it shows an information message.
    ''' </summary>
    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP1.CellClick, gridVP2.CellClick, gridVP3.CellClick, gridVP4.CellClick, gridVP5.CellClick, gridVP6.CellClick, gridVP7.CellClick, gridVP8.CellClick, gridVP9.CellClick, gridVP10.CellClick, gridVP11.CellClick, gridVP12.CellClick, gridTRIM5.CellClick, gridTRIM1.CellClick, gridTRIM2.CellClick, gridTRIM3.CellClick, gridTRIM4.CellClick
        Dim dgv As DataGridView = CType(sender, DataGridView)
        If e.RowIndex = 5 AndAlso e.ColumnIndex = 1 Then
            If TypeOf dgv.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewButtonCell Then
                QuickMastro.MsgBoxOverrides.MsgBox("Pulsante voce STAMPA ripetizione attivo", MsgBoxStyle.Information, "")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns True when the cell may be edited. In manual mode every cell is editable. Otherwise
    ''' rows 4 and 12 are blocked, row 11 is editable only on the last tab, and only columns 3 and 5
    ''' are editable, except column 3 on rows 1, 3 and 6 to 9 and column 5 on rows 0, 2, 5 and 10.
    ''' For example, row 2, column 3 gives True, while row 2, column 5 and row 13, column 2 give
    ''' False.
    ''' </summary>
    Private Function IsCellEditable(ByVal e As DataGridViewCellCancelEventArgs) As Boolean
        Dim wFocus As Boolean = False

        ' CLICK SOLO SU GESTIONE MANUALE
        If chkGestioneManuale.Checked Then
            wFocus = True
            ' GoTo skips all the automatic-mode checks, so manual mode wins for every row and
            ' column.
            GoTo EndFunction
        End If

        ' GESTIONE AUTOMATICO: FOCUS SOLO SU CELLE OPERAZIONI DI DOVE RICHIESTO DALLE RIGHE
        If e.RowIndex = 4 Or e.RowIndex = 12 Then
            ' Exit Function leaves the function's return value at its default of False, so every
            ' early exit here means the edit is refused.
            Exit Function
        End If

        ' Row 11 holds the "Altre deduzioni" entry, which can be typed only when the last tab of
        ' ssTabPage1 is selected.
        If e.RowIndex = 11 And ssTabPage1.SelectedIndex <> ssTabPage1.TabCount - 1 Then
            'Altre deduzioni
            Exit Function
        End If

        If e.ColumnIndex = 3 Or e.ColumnIndex = 5 Then
            If e.RowIndex = 1 Or e.RowIndex = 3 Or e.RowIndex = 6 Or e.RowIndex = 7 Or e.RowIndex = 8 Or e.RowIndex = 9 Then
                If e.ColumnIndex = 3 Then
                    Exit Function
                End If
            End If

            If e.RowIndex = 0 Or e.RowIndex = 2 Or e.RowIndex = 5 Or e.RowIndex = 10 Then
                If e.ColumnIndex = 5 Then
                    Exit Function
                End If
            End If

            ' Reached only for column 3 or 5 when the row was not excluded above. Any other column
            ' leaves wFocus False.
            wFocus = True
        End If

EndFunction:
        IsCellEditable = wFocus
    End Function
    ''' <summary>
    ''' GuardCellEdit1 to GuardCellEdit16 each connect one grid's CellBeginEdit to IsCellEditable.
    ''' Setting e.Cancel stops the editor from opening, so the cell keeps its value.
    ''' </summary>
    Private Sub GuardCellEdit1(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridTRIM1.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit2(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridTRIM2.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit3(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridTRIM3.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit4(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridTRIM4.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit5(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP1.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit6(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP2.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit7(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP3.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit8(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP4.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit9(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP5.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit10(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP6.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit11(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP7.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit12(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP8.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit13(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP9.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit14(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP10.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit15(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP11.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub
    Private Sub GuardCellEdit16(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridVP12.CellBeginEdit
        If Not IsCellEditable(e) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' gridTRIM5 has its own rules. They mirror IsCellEditable, but row 4 is always blocked even in
    ''' manual mode, row 12 is not blocked, and chkGestioneManuale is never consulted. For example,
    ''' row 12, column 3 is editable here but refused by IsCellEditable in automatic mode.
    ''' </summary>
    Private Sub CancelDisallowedCellEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridTRIM5.CellBeginEdit

        If e.RowIndex = 4 Then
            e.Cancel = True
        Else

            If e.RowIndex = 11 And ssTabPage1.SelectedIndex <> ssTabPage1.TabCount - 1 Then
                e.Cancel = True
            Else

                If e.ColumnIndex = 3 Or e.ColumnIndex = 5 Then
                    If e.RowIndex = 1 Or e.RowIndex = 3 Or e.RowIndex = 6 Or e.RowIndex = 7 Or e.RowIndex = 8 Or e.RowIndex = 9 Then
                        If e.ColumnIndex = 3 Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    If e.RowIndex = 0 Or e.RowIndex = 2 Or e.RowIndex = 5 Or e.RowIndex = 10 Then
                        If e.ColumnIndex = 5 Then
                            e.Cancel = True
                            Exit Sub
                        Else

                        End If
                    End If
                Else
                    ' Any column other than 3 or 5 is refused on rows that passed the earlier
                    ' checks.
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the derived rows 4 and 12 of a totals grid in automatic mode only; manual mode
    ''' leaves typed values untouched. gridTRIM5 is matched by control name and handed to
    ''' RecalculateTotals instead.
    ''' </summary>
    Private Sub RecalculateTotals2(ByRef oGridTotali As UC_FLEXGRID.UC_DataGridView)

        If chkGestioneManuale.Checked = True Then
            Exit Sub
        End If

        If oGridTotali.Name = gridTRIM5.Name Then
            Call RecalculateTotals(oGridTotali)
            Exit Sub
        End If

        ' Entries are indexed by the "Riga" label number, so arrCalc(n) holds the amount from grid
        ' row n minus 2. For example, arrCalc(2) comes from row 0. Indexes 2 to 13 are the ones
        ' used here.
        Dim arrCalc(0 To 20) As Decimal
        Dim blnNegative As Boolean = False

        Dim indexOffset As Integer = 2 'scalo di 2 perchè partono da 3

        Dim blnUpdateImposte = True

        With oGridTotali


            ' Val returns 0 for blank or non-numeric text, so an empty cell counts as zero in the
            ' sums. Each entry is read from the side that row accepts input on: column 3 for Dare
            ' rows, column 5 for Avere rows.
            arrCalc(2) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(2 - indexOffset, 3))))
            arrCalc(3) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(3 - indexOffset, 5))))
            arrCalc(4) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(4 - indexOffset, 3))))
            arrCalc(5) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(5 - indexOffset, 5))))
            ' A zero is written back as a single space, so untouched entry cells look blank
            ' instead of showing a formatted zero.
            If arrCalc(3) = 0 Then .TextMatrix(3 - indexOffset, 5) = " "
            If arrCalc(5) = 0 Then .TextMatrix(5 - indexOffset, 5) = " "
            ' Row 4 is the row 2 Dare amount minus the row 3 Avere amount. A negative result is
            ' stored as its absolute value with blnNegative set, and it is later shown on the
            ' Avere side. For example, 100 minus 150 gives 50 in row 4, column 5.
            arrCalc(6) = arrCalc(4) - arrCalc(5)


            If arrCalc(6) < 0 Then
                blnNegative = True
                arrCalc(6) = Math.Abs(arrCalc(6))
            End If

            arrCalc(7) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(7 - indexOffset, 3))))
            arrCalc(8) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(8 - indexOffset, 5))))
            arrCalc(9) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(9 - indexOffset, 5))))
            arrCalc(10) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(10 - indexOffset, 5))))
            arrCalc(11) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(11 - indexOffset, 5))))
            arrCalc(12) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(12 - indexOffset, 3))))
            arrCalc(13) = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(13 - indexOffset, 5))))

            If arrCalc(7) = 0 Then .TextMatrix(7 - indexOffset, 3) = " "

            If arrCalc(8) = 0 Then .TextMatrix(8 - indexOffset, 5) = " "
            If arrCalc(9) = 0 Then .TextMatrix(9 - indexOffset, 5) = " "
            If arrCalc(10) = 0 Then .TextMatrix(10 - indexOffset, 5) = " "
            If arrCalc(11) = 0 Then .TextMatrix(11 - indexOffset, 5) = " "
            If arrCalc(12) = 0 Then .TextMatrix(12 - indexOffset, 3) = " "
            If arrCalc(13) = 0 Then .TextMatrix(13 - indexOffset, 5) = " "


            Dim valorTotale22 As Decimal = 0
            Dim valorTotale10 As Decimal = 0
            Dim valorDifferenza As Decimal = 0

            ' Both sides of rows 4 and 12 are blanked first. Without this, a value left from an
            ' earlier run on the opposite side would remain when the sign flips.
            .TextMatrix(6 - indexOffset, 3) = " "
            .TextMatrix(6 - indexOffset, 5) = " "
            .TextMatrix(14 - indexOffset, 3) = " "
            .TextMatrix(14 - indexOffset, 5) = " "

            ' Positive case: the row 4 result joins the Dare items (rows 5 and 10) and is netted
            ' against the Avere items (rows 6 to 9 and 11). The net goes to row 12, in column 3 if
            ' positive or column 5 if negative, and nothing is written when it is exactly zero.
            ' For example, 200 plus 30 against 50 puts 180 in row 12, column 3.
            If Not blnNegative Then
                .TextMatrix(6 - indexOffset, 3) = AmountFormatter.FormatDecimal(arrCalc(6), 2)

                valorTotale22 = arrCalc(6) + arrCalc(7) + arrCalc(12)

                valorTotale10 = arrCalc(8) + arrCalc(9) + arrCalc(10) + arrCalc(11) + arrCalc(13)

                valorDifferenza = valorTotale22 - valorTotale10

                If blnUpdateImposte Then

                    If valorDifferenza < 0 Then
                        .TextMatrix(14 - indexOffset, 5) = AmountFormatter.FormatDecimal(Math.Abs(valorDifferenza), 2)
                    End If

                    If valorDifferenza > 0 Then
                        .TextMatrix(14 - indexOffset, 3) = AmountFormatter.FormatDecimal(valorDifferenza, 2)
                    End If

                End If
            Else
                ' Negative case: the row 4 amount now counts with the Avere items, so the net is
                ' computed with the sides swapped. A positive difference lands in column 5 and a
                ' negative one in column 3.
                .TextMatrix(6 - indexOffset, 5) = AmountFormatter.FormatDecimal(arrCalc(6), 2)

                valorTotale22 = arrCalc(6) + arrCalc(8) + arrCalc(9) + arrCalc(10) + arrCalc(11) + arrCalc(13)

                valorTotale10 = arrCalc(7) + arrCalc(12)

                valorDifferenza = valorTotale22 - valorTotale10

                If blnUpdateImposte Then

                    If valorDifferenza < 0 Then
                        .TextMatrix(14 - indexOffset, 3) = AmountFormatter.FormatDecimal(Math.Abs(valorDifferenza), 2)
                    End If

                    If valorDifferenza > 0 Then
                        .TextMatrix(14 - indexOffset, 5) = AmountFormatter.FormatDecimal(valorDifferenza, 2)
                    End If

                End If

            End If

        End With


    End Sub

    ''' <summary>
    ''' After an edit on gridVP1, the value is reparsed, written back with two decimals, and the
    ''' totals are recomputed. Nothing happens while the grid is hidden, or when ValidateGridCell
    ''' returns True for the cell.
    ''' </summary>
    Private Sub OnGridVP1CellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP1.CellEndEdit
        With gridVP1
            If .Visible Then
                If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP1) = True Then Exit Sub
                Dim lValore As Double

                lValore = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(e.RowIndex, e.ColumnIndex))))

                .TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(lValore, 2)

                Call RecalculateTotals2(gridVP1)

            End If

        End With
    End Sub
    ''' <summary>
    ''' Same edit-end sequence as for gridVP1, applied to gridVP2.
    ''' </summary>
    Private Sub OnGridVP2CellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP2.CellEndEdit
        With gridVP2
            If .Visible Then
                If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP2) = True Then Exit Sub
                Dim lValore As Double

                lValore = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(e.RowIndex, e.ColumnIndex))))

                .TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(lValore, 2)

                Call RecalculateTotals2(gridVP2)

            End If

        End With
    End Sub
    ''' <summary>
    ''' Same edit-end sequence as for gridVP1, applied to gridVP3.
    ''' </summary>
    Private Sub OnGridVP3CellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridVP3.CellEndEdit
        With gridVP3
            If .Visible Then
                If ValidateGridCell(e.RowIndex, e.ColumnIndex, gridVP3) = True Then Exit Sub
                Dim lValore As Double

                lValore = Val(AmountFormatter.RemoveGroupSeparator((.TextMatrix(e.RowIndex, e.ColumnIndex))))
                .TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(lValore, 2)

                Call RecalculateTotals2(gridVP3)

            End If

        End With
    End Sub

End Class
End Namespace
