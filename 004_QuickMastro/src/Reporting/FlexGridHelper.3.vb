' Builds a three-section report in a grid: supplier advances, customer advances and non-fiscalized
' receipts. Each section adds a heading or subheading row, a "SOGGETTO" row and one row per record
' cut from fixed-width text in the entries array. It ends with a totals row of amount, fee and
' their sum. The record counts and totals come from module-level values such as Section3Count and
' FirstAmount, so these must be set before the call. PassGridReference is called with the grid
' between most blocks of rows.
Namespace Reporting
Partial Module FlexGridHelper

    ''' <summary>
    ''' Supplier advances come from entries column 3 with Section3Count and the Section3 totals,
    ''' customers from column 1 with the Section1 values, and non-fiscalized receipts from column 2
    ''' with SecondAmount and Section2Fee.
    ''' </summary>
    Private Sub FillReportGrid(ByRef grid As UC_FLEXGRID.UC_DataGridView, ByRef entries As String(,))

        ' These working variables are shared by all three sections and overwritten for each record
        ' and each totals row, so no section keeps values from an earlier one.
        Dim feeText, amountText, totalText, tot As String
        Dim y As Integer
        Dim k, art, des, um1, sfu, tot1 As String
        Dim s, app As String
        ' Only the supplier section opens with AddHeadingRow; the customer and non-fiscalized
        ' sections start directly with AddSubheadingRow.
        Call AddHeadingRow("Acconto Verso Fornitori", grid)
        Call AddSubheadingRow("Da Fatturare ", grid)
        With grid
            ' RowCount - 1 is the row just added, so every styling call must come after its
            ' AddItem.
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = Color.LightGray
        End With
        Call PassGridReference(grid)
        With grid
            s = "SOGGETTO : "
            ' The subject label row repeats the same text three times and is centred across
            ' columns 0-6, unlike the record rows, which are left-aligned on columns 0-2.
            .AddItem(s + " " + " " + s + " " + " " + s + "", -1) : .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = Color.LightGray : AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Color.Empty, Color.LightGray, System.Windows.Forms.DataGridViewContentAlignment.NotSet) : .CellAlign(.RowCount - 1, 0, .RowCount - 1, 6) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        End With
        Call PassGridReference(grid)
        ' Index 0 is never read, so entries must hold records from index 1 up to the count minus
        ' one.
        For y = 1 To Section3Count - 1
            ' Padding to 132 extra spaces keeps the fixed-width fields full width even when a
            ' record is short or empty.
            tot = entries(y, 3) + Space(132)
            ' Mid is 1-based, so the fields sit at columns 40-44, 46-60, 62-76 and 78-92. The gaps
            ' between them are skipped.
            k = Mid(tot, 1, 10) : tot1 = Mid(tot, 40, 5) : sfu = Mid(tot, 46, 15) : art = Mid(tot, 62, 15) : um1 = Mid(tot, 78, 15)
            ' The description takes columns 94-143 of the padded record.
            des = Mid(tot, 94, 50)
            With grid
                ' The row text is the description three times, then the fields at columns 40, 46,
                ' 62 and 78; the first ten characters in k are sliced but not placed in the row.
                .AddItem(des + " " + " " + des + " " + " " + des + " " + " " + tot1 + " " + " " + sfu + " " + "  " + art + " " + " " + um1, -1) : AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Color.Empty, Color.Empty, System.Windows.Forms.DataGridViewContentAlignment.NotSet) : .CellAlign(.RowCount - 1, 0, .RowCount - 1, 2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            End With
        Next
        Call PassGridReference(grid)
        ' One formatter is reused for all three totals lines.
        Dim formatter As New QuickMastro.DateFormatter()
        ' Each total is formatted with the pattern "#,##0.00", which asks for thousands grouping
        ' and exactly two decimals.
        amountText = formatter.Format(Section3Amount, "#,##0.00")
        feeText = formatter.Format(Section3Fee, "#,##0.00")
        ' The grand total is added from the raw amount and fee before formatting, so it is not
        ' built from the two formatted strings.
        totalText = formatter.Format((Section3Amount + Section3Fee), "#,##0.00")
        With grid
            app = "Totali di Registrazione"
            ' If Section3Count is 1 or less, the For loop above runs no times and this totals row
            ' follows straight after the subject row.
            .AddItem(app + " " + " " + app + " " + " " + app + " " + "(" + amountText + ")" + " " + " " + "(" + feeText + " " + " " + totalText, -1) : AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Color.Empty, Color.Empty, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
            ' Only columns 0-1 are greyed here, while the other two totals lines grey columns 0-6.
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 1) = Color.LightGray : .CellAlign(.RowCount - 1, 0, .RowCount - 1, 2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        End With
        Call PassGridReference(grid)
        ' The customer section's subheading row is greyed across columns 0-6 by the next
        ' statement, so that statement must stay directly after this call.
        Call AddSubheadingRow("Acconto Verso Clienti", grid)
        With grid
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = Color.LightGray
        End With
        Call PassGridReference(grid)
        With grid
            s = "SOGGETTO : "
            .AddItem(s + " " + " " + s + " " + " " + s + "", -1) : AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Color.Empty, Color.Empty, System.Windows.Forms.DataGridViewContentAlignment.NotSet) : .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = Color.LightGray : .CellAlign(.RowCount - 1, 0, .RowCount - 1, 6) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        End With
        Call PassGridReference(grid)
        ' Customer advances read entries column 1.
        For y = 1 To Section1Count - 1
            ' Worked example: an empty record pads to 132 characters, so Mid(tot, 94, 50) returns
            ' only the 39 characters from 94 to 132. A record of at least 11 characters reaches
            ' 143 characters, which yields the full 50.
            tot = entries(y, 1) + Space(132)
            k = Mid(tot, 1, 10) : tot1 = Mid(tot, 40, 5) : sfu = Mid(tot, 46, 15) : art = Mid(tot, 62, 15) : um1 = Mid(tot, 78, 15)
            des = Mid(tot, 94, 50)
            With grid
                .AddItem(des + " " + " " + des + " " + " " + des + " " + " " + tot1 + " " + " " + sfu + " " + " " + art + " " + " " + um1, -1) : AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Color.Empty, Color.Empty, System.Windows.Forms.DataGridViewContentAlignment.NotSet) : .CellAlign(.RowCount - 1, 0, .RowCount - 1, 2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            End With
        Next
        Call PassGridReference(grid)
        ' Customer totals pair FirstAmount with Section1Fee, while the section's record count is
        ' Section1Count.
        amountText = formatter.Format(FirstAmount, "#,##0.00")
        feeText = formatter.Format(Section1Fee, "#,##0.00")
        totalText = formatter.Format((FirstAmount + Section1Fee), "#,##0.00")
        With grid
            app = "Incassato"
            grid.AddItem(app + " " + " " + app + " " + " " + app + " " + "(" + amountText + ")" + " " + " " + "(" + feeText + " " + " " + totalText, -1) : AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Color.Empty, Color.Empty, System.Windows.Forms.DataGridViewContentAlignment.NotSet) : .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = Color.LightGray : .CellAlign(.RowCount - 1, 0, .RowCount - 1, 2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        End With
        Call PassGridReference(grid)
        Call AddSubheadingRow("Corrispettivi Non Fiscalizzati", grid)
        With grid
            .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = Color.LightGray
        End With
        ' Unlike the other two sections, no PassGridReference call sits between this subheading
        ' and its subject row.
        With grid
            s = "SOGGETTO : "
            .AddItem(s + " " + " " + s + " " + " " + s + "", -1) : AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Color.Empty, Color.Empty, System.Windows.Forms.DataGridViewContentAlignment.NotSet) : .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = Color.LightGray : .CellAlign(.RowCount - 1, 0, .RowCount - 1, 6) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        End With
        Call PassGridReference(grid)
        ' Non-fiscalized receipts read entries column 2.
        For y = 1 To Section2Count - 1
            tot = entries(y, 2) + Space(132)
            k = Mid(tot, 1, 10) : tot1 = Mid(tot, 40, 5) : sfu = Mid(tot, 46, 15) : art = Mid(tot, 62, 15) : um1 = Mid(tot, 78, 15)
            des = Mid(tot, 94, 50)
            With grid
                .AddItem(des + " " + " " + des + " " + " " + des + " " + " " + tot1 + " " + " " + sfu + " " + "  " + art + " " + " " + um1, -1) : AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Color.Empty, Color.Empty, System.Windows.Forms.DataGridViewContentAlignment.NotSet) : .CellAlign(.RowCount - 1, 0, .RowCount - 1, 2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            End With
        Next
        ' The formatted texts for non-fiscalized receipts are built before the PassGridReference
        ' call here, whereas the earlier sections call it first and then format.
        amountText = formatter.Format(SecondAmount, "#,##0.00")
        feeText = formatter.Format(Section2Fee, "#,##0.00")
        totalText = formatter.Format((SecondAmount + Section2Fee), "#,##0.00")
        Call PassGridReference(grid)
        With grid
            app = "Totali Non Fisacalizzati"
            ' Same layout as the other totals rows: the label three times, then the amount, fee
            ' and grand total. Columns 0-6 are greyed and 0-2 are left-aligned.
            grid.AddItem(app + " " + " " + app + " " + " " + app + " " + "(" + amountText + ")" + " " + " " + "(" + feeText + " " + " " + totalText, -1) : AmountTools.AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Color.Empty, Color.Empty, System.Windows.Forms.DataGridViewContentAlignment.NotSet) : .CellBack(.RowCount - 1, 0, .RowCount - 1, 6) = Color.LightGray : .CellAlign(.RowCount - 1, 0, .RowCount - 1, 2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        End With
        ' The final PassGridReference call comes after the last totals row, so it sees the grid
        ' with all three sections added.
        Call PassGridReference(grid)
    End Sub
End Module
End Namespace
