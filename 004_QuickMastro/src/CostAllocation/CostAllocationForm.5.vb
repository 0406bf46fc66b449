' Keeps the cost-allocation grid consistent: it normalizes the entry cells of each row, rejects
' rows that mix entries ending in "h" with plain entries, and recomputes each row's total,
' percentage and warning colour. RecalculateTotals works on every row, while ValidateEditedRow
' runs on each finished cell edit, checks only that row, then calls RecalculateTotals. Both
' methods use the same column layout relative to FixedColumnCount: the two reference columns at -4
' and -3, the original quantity at -2, the total at -1, the percentage at FixedColumnCount itself,
' and entries in every column after it.
Namespace CostAllocation
Partial Friend Class CostAllocationForm
    Inherits Form

    ''' <summary>
    ''' Runs two passes over all rows: the first rewrites each entry cell in a uniform format, and
    ''' the second reads those formatted cells back to build the totals.
    ''' </summary>
    Private Sub RecalculateTotals()
        With flexAbbinamentiCosti
            For riga As Integer = 0 To .RowCount - 1
                ' Joins the two reference columns so the error message can name the offending row.
                Dim ref As String = .TextMatrix(riga, FixedColumnCount - 4).Trim + CStr(Chr(40)) + .TextMatrix(riga, FixedColumnCount - 3).Trim
                Dim minuti As Integer = 0
                Dim ore As Integer = 0
                For c As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                    Dim valore As String = .TextMatrix(riga, c).Trim
                    valore = valore.Replace(CStr(Chr(40)), "")
                    valore = valore.Replace(CStr(Chr(9)), "")
                    ' Entries ending in "h" are counted in minuti and kept at 3 decimals with the
                    ' suffix. Other non-empty entries are counted in ore and kept at 2 decimals.
                    If Not valore.EndsWith("h") Then
                        If valore <> "" Then
                            ore += 1
                            valore = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(Val(valore), 2), 2)
                        End If
                    Else
                        minuti += 1
                        valore = valore.Replace("h", "")
                        valore = (Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(Val(valore), 3), 3)).Trim & "h"
                    End If
                    ' Empty cells are written back as the Chr(40) placeholder. Val reads it as 0,
                    ' so the second pass can sum every cell without testing for blanks.
                    If valore = "" Then valore = CStr(Chr(40))
                    .TextMatrix(riga, c) = valore
                Next
                ' A row holding both kinds is rejected as a whole, and all its entry cells are
                ' reset to the placeholder.
                If ore > 0 And minuti > 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Impossibile miscelare misure ore e misure lavoro" + ChrW(10) + ref, MsgBoxStyle.Critical, "QuickMastro")
                    For c As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                        .TextMatrix(riga, c) = CStr(Chr(40))
                    Next
                End If
            Next

            For riga As Integer = 0 To .RowCount - 1
                Dim totaleMinuti As Double = 0
                Dim tipoValutazione As String = ""
                For c As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                    Dim valore As String = .TextMatrix(riga, c).Trim
                    ' One "h" entry marks the whole row as "h". The first pass guarantees the row
                    ' contains no plain entries as well.
                    If valore.Contains("h") Then
                        valore = valore.Replace("h", "")
                        tipoValutazione = "h"
                    End If
                    totaleMinuti += Math.Round(Val(valore), 3)
                Next
                Dim tQta = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(totaleMinuti, 3), 2).Trim + tipoValutazione
                If tipoValutazione.Contains("h") Then
                    tQta = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(totaleMinuti, 3), 2).Trim + tipoValutazione
                End If
                ' The sum is written with 2 decimals, plus the "h" suffix when the row has one.
                .TextMatrix(riga, FixedColumnCount - 1) = tQta
                ' The original quantity stays unformatted text in the column just before the
                ' total.
                Dim tQtaOriginale As Double = Val(.TextMatrix(riga, FixedColumnCount - 2))
                If Not tipoValutazione.Contains("h") Then
                    ' The sum and the original quantity are compared at 3 decimals, the same
                    ' precision used for each entry.
                    If Math.Round(tQtaOriginale, 3) <> Math.Round(totaleMinuti, 3) Then
                        .CellBack(riga, FixedColumnCount - 1, riga, FixedColumnCount - 1) = Color.DarkRed
                        .CellFore(riga, FixedColumnCount - 1, riga, FixedColumnCount - 1) = Color.White
                    Else
                        ' When the sum matches, the total cell takes the colours of cell 1 in the
                        ' same row, which clears any earlier red warning.
                        .CellBack(riga, FixedColumnCount - 1, riga, FixedColumnCount - 1) = CType(flexAbbinamentiCosti, DataGridView).Rows(riga).Cells(1).Style.BackColor
                        .CellFore(riga, FixedColumnCount - 1, riga, FixedColumnCount - 1) = CType(flexAbbinamentiCosti, DataGridView).Rows(riga).Cells(1).Style.ForeColor
                    End If
                    ' The percentage is the sum divided by the original quantity. For example, a
                    ' sum of 7.5 against 10 gives Str(0.75 * 100), shown as " 75%". Str puts a
                    ' leading space before a non-negative number. When the original quantity is
                    ' zero, the cell shows the total instead, which avoids dividing by zero.
                    If tQtaOriginale <> 0 Then
                        .TextMatrix(riga, FixedColumnCount) = Str((Math.Round(totaleMinuti / tQtaOriginale, 3)) * 100) + "%"
                    Else
                        .TextMatrix(riga, FixedColumnCount) = tQta
                    End If
                Else
                    ' For "h" rows the sum itself is shown as the percentage, so the entries are
                    ' expected to add up to 100.
                    .TextMatrix(riga, FixedColumnCount) = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(totaleMinuti, 3), 2).Trim + "%"

                    ' The check rounds to a whole number. A sum of 99.6 rounds to 100 and passes,
                    ' while 99.4 rounds to 99 and turns red.
                    If Not Math.Round(totaleMinuti, 0) = 100 Then
                        .CellBack(riga, FixedColumnCount - 1, riga, FixedColumnCount - 1) = Color.DarkRed
                        .CellFore(riga, FixedColumnCount - 1, riga, FixedColumnCount - 1) = Color.White
                    Else
                        .CellBack(riga, FixedColumnCount - 1, riga, FixedColumnCount - 1) = CType(flexAbbinamentiCosti, DataGridView).Rows(riga).Cells(1).Style.BackColor
                        .CellFore(riga, FixedColumnCount - 1, riga, FixedColumnCount - 1) = CType(flexAbbinamentiCosti, DataGridView).Rows(riga).Cells(1).Style.ForeColor
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Repeats the first-pass normalization for the edited row only. On a mix it clears just the
    ''' edited cell, not the whole row.
    ''' </summary>
    Private Sub ValidateEditedRow(sender As Object, e As DataGridViewCellEventArgs) Handles flexAbbinamentiCosti.CellEndEdit
        With flexAbbinamentiCosti
            Dim riga As Integer = e.RowIndex
            Dim ref As String = .TextMatrix(riga, FixedColumnCount - 4).Trim + CStr(Chr(40)) + .TextMatrix(riga, FixedColumnCount - 3).Trim
            Dim minuti As Integer = 0
            Dim ore As Integer = 0
            For y As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                Dim valore As String = .TextMatrix(riga, y).Trim
                valore = valore.Replace(CStr(Chr(40)), "")
                valore = valore.Replace(CStr(Chr(9)), "")
                If Not valore.EndsWith("h") Then
                    If valore <> "" Then
                        ore += 1
                        valore = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(Val(valore), 2), 2)
                    End If
                Else
                    minuti += 1
                    valore = valore.Replace("h", "")
                    valore = (Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(Val(valore), 3), 3)).Trim & "h"
                End If
                If valore = "" Then valore = CStr(Chr(40))
                .TextMatrix(riga, y) = valore
            Next
            If ore > 0 And minuti > 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox("Impossibile miscelare misure ore e misure lavoro" + ChrW(10) + ref, MsgBoxStyle.Critical, "QuickMastro")
                .TextMatrix(riga, e.ColumnIndex) = CStr(Chr(40))
            Else
                ' Runs only when the row holds entries of a single kind.
                Call ImportCosts(True)
            End If
        End With
        ' Runs on both branches, so the totals and colours for every row are refreshed even after
        ' a rejected edit.
        Call RecalculateTotals()
    End Sub
End Class
End Namespace
