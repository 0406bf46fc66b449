' Sets up the four grids of the invoice entry form and controls which cells of FlexFA the user may
' edit. FlexFA and FlexFV get the same seven-column layout, with headers for I.V.A. rate,
' description, amount, VAT, total, a hidden code column and a Boolean column. FlexRatei gets eight
' columns, two of them dates, and FlexGC gets five columns with separate credit and debit amounts.
' Each grid is configured in the same order: fonts and column count, then types, widths,
' alignments and headers, then a second Clear, the row count and the editing and sorting settings.
' HandleCellBeginEdit then runs each time an edit starts in FlexFA.
Imports System.Management
Imports AmountTools
Imports UC_FLEXGRID

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits Form

    Private Sub InitializeFlexGrids()

        Dim xc As Integer = 9 ' Font Size 
        ' xc1 works out to 9 (1 + 8), so cell text is 9-point Arial Narrow and header text is
        ' 8-point, because every header font uses xc1 - 1.
        Dim xc1 As Integer = 1 + 8 'Font Size
        With FlexFA

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial Narrow", xc1 - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial Narrow", xc1 - 1)
            .DefaultCellStyle.Font = New Font("Arial Narrow", xc1)
            ' ColumnCount and Cols both get 7 here, because the index-based setters that follow
            ' address columns 0 to 6 and would fail on a grid with fewer columns.
            .ColumnCount = 7
            .FixedRows = 1
            .Font = New Font("Arial Narrow", xc1, FontStyle.Regular)
            .Cols = 7
            .Clear()
            ' Column 6 is typed Boolean and column 2 Decimal, so those cells hold values of those
            ' types and not free text.
            .ColDataType(6) = GetType(Boolean)
            .ColDataType(2) = GetType(Decimal)
            .ColWidth(0) = 70 : .ColWidth(1) = 450 : .ColWidth(2) = 110
            .ColWidth(3) = 70 : .ColWidth(4) = 100 : .ColWidth(5) = 250
            .ColWidth(6) = 45
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
            .HeaderTextValue(0, "% I.V.A.")
            .HeaderTextValue(1, "Aliquota I.V.A.")
            .HeaderTextValue(2, "Imp.")
            .HeaderTextValue(3, "I.V.A.")
            .HeaderTextValue(4, "Tot.")
            .HeaderTextValue(5, "Codice I.V.A. Non Esiste")
            .HeaderTextValue(6, "Dt Val")
            ' The code column stays hidden from the user but is still configured, and it gets an
            ' input length limit after the With block.
            .ColHidden(5) = True


            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 9
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' EditOnKeystroke makes typing in a cell start an edit, and each such edit passes
            ' through HandleCellBeginEdit, which may cancel it.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 36
            .RowTemplate.Height = 20
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False
            ' Sorting is turned off on every column, so clicking a header cannot reorder rows. The
            ' rows therefore stay in the order in which they were entered.
            For j As Integer = 0 To .ColumnCount - 1
                .Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
            Next


            .OnEnterGoNextCol = True

        End With

        ' CType assumes column 5 is a text-box column. If the grid built another column type, this
        ' line would throw InvalidCastException. MaxInputLength caps the hidden code at 30
        ' characters.
        CType(FlexFA.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30



        With FlexRatei

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial Narrow", xc1 - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial Narrow", xc1 - 1)
            .DefaultCellStyle.Font = New Font("Arial Narrow", xc1)
            ' FlexRatei has eight columns, so the indexes 0 to 7 below are all valid. The grid is
            ' hidden during setup and shown only when configuration ends.
            .ColumnCount = 8 '* Numero Colonne
            .FixedRows = 1
            .Visible = False
            .Font = New Font("Arial Narrow", xc1, FontStyle.Regular)
            .RowCount = 9
            .Cols = 8
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Clear()
            .ColWidth(0) = 70 : .ColWidth(1) = 300 : .ColWidth(2) = 105
            .ColWidth(3) = 85 : .ColWidth(4) = 85 : .ColWidth(5) = 60 : .ColWidth(6) = 105
            .ColWidth(7) = 55
            ' Columns 3 and 4 hold Date values. The format string shows them as two-digit day,
            ' month and year separated by slashes.
            .ColDataType(3) = GetType(Date) : .ColDataType(4) = GetType(Date)
            .Columns(3).DefaultCellStyle.Format = "dd/MM/yy"
            .Columns(4).DefaultCellStyle.Format = "dd/MM/yy"

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight

            .HeaderTextValue(0, "Cod.Rata")
            .HeaderTextValue(1, "Descrizione")
            .HeaderTextValue(2, "Imp.")
            .HeaderTextValue(3, "Scad.")
            .HeaderTextValue(4, "Accredito")
            .HeaderTextValue(5, "Sconto")
            .HeaderTextValue(6, "TipoPagamento")
            .HeaderTextValue(7, "Banca")
            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 9
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            ' Same effect as the indexed loops used for the other grids: no column of FlexRatei
            ' can be sorted by a header click.
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Visibility is restored here, after all columns, headers and row settings are in
            ' place.
            .OnEnterGoNextCol = True
            .Visible = True

        End With
        ' FlexFV repeats the FlexFA layout column for column. Only the header height differs: 24
        ' here against 36 there.
        With FlexFV

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial Narrow", xc1 - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial Narrow", xc1 - 1)
            .DefaultCellStyle.Font = New Font("Arial Narrow", xc1)
            .ColumnCount = 7
            .FixedRows = 1
            .Font = New Font("Arial Narrow", xc1, FontStyle.Regular)
            .Cols = 7
            .Clear()
            .ColDataType(6) = GetType(Boolean)
            .ColDataType(2) = GetType(Decimal)
            .ColWidth(0) = 70 : .ColWidth(1) = 450 : .ColWidth(2) = 110
            .ColWidth(3) = 70 : .ColWidth(4) = 100 : .ColWidth(5) = 250
            .ColWidth(6) = 45
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
            .HeaderTextValue(0, "% I.V.A.")
            .HeaderTextValue(1, "Aliquota I.V.A.")
            .HeaderTextValue(2, "Imp.")
            .HeaderTextValue(3, "I.V.A.")
            .HeaderTextValue(4, "Tot.")
            .HeaderTextValue(5, "Codice I.V.A. Non Esiste")
            .HeaderTextValue(6, "Dt Val")
            .ColHidden(5) = True


            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 9
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 24
            .RowTemplate.Height = 20
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False
            For j As Integer = 0 To .ColumnCount - 1
                .Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
            Next


            .OnEnterGoNextCol = True

        End With

        ' As for FlexFA, the cast requires column 5 to be a text-box column, and the hidden code
        ' is limited to 30 characters.
        CType(FlexFV.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30

        ' FlexGC has five columns and only 3 rows. The amount is split into a credit column (2)
        ' and a debit column (3), instead of the amount, VAT and total columns of the other grids.
        With FlexGC

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial Narrow", xc1 - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial Narrow", xc1 - 1)
            .DefaultCellStyle.Font = New Font("Arial Narrow", xc1)
            .ColumnCount = 5
            .FixedRows = 1
            .Font = New Font("Arial Narrow", xc1, FontStyle.Regular)
            .Cols = 5
            .Clear()
            ' Only column 2 is typed Decimal. Column 3, although it is also an amount, keeps the
            ' default cell type.
            .ColDataType(2) = GetType(Decimal)
            .ColWidth(0) = 70 : .ColWidth(1) = 420 : .ColWidth(2) = 110
            .ColWidth(3) = 110 : .ColWidth(4) = 200
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .HeaderTextValue(0, "% I.V.A.")
            .HeaderTextValue(1, "Aliquota I.V.A.")
            .HeaderTextValue(2, "Importo a ns Credito")
            .HeaderTextValue(3, "Importo a ns Debito")
            .HeaderTextValue(4, "Codice I.V.A. Non Esiste")
            ' In this grid the hidden code column is index 4, not 5, which is why the length limit
            ' after the block targets column 4.
            .ColHidden(4) = True
            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 3
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 24
            .RowTemplate.Height = 20
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False
            For j As Integer = 0 To .ColumnCount - 1
                .Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
            Next


            .OnEnterGoNextCol = True

        End With


        ' The length limit goes on column 4 here, matching the hidden code column of this
        ' five-column grid.
        CType(FlexGC.Columns(4), DataGridViewTextBoxColumn).MaxInputLength = 30
    End Sub

    Private Sub HandleCellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles FlexFA.CellBeginEdit
        ' Every edit starts out cancelled and is reopened only by the checks below. Column 1 is
        ' never reopened, so the description column can never be edited by hand.
        e.Cancel = True
        ' Solo Prima Colonna si Edita in mode normale
        If e.ColumnIndex = 0 Then
            ' Column 0 can always be edited, on any row, whether or not the row holds data.
            e.Cancel = False
        End If


        Dim RowIdx As Integer = e.RowIndex
        Dim ColIdx As Integer = e.ColumnIndex

        ' A row counts as started once column 0 has non-blank text. Trim makes a cell of only
        ' spaces count as blank, and it also returns an empty string for Nothing.
        If Trim(FlexFA.TextMatrix(e.RowIndex, 0)) <> "" Then

            ' On a started row, the amount and following columns are unlocked one index at a time.
            If e.ColumnIndex = 2 Then e.Cancel = False
            If e.ColumnIndex = 3 Then e.Cancel = False
            If e.ColumnIndex = 4 Then e.Cancel = False
            If e.ColumnIndex = 5 Then e.Cancel = False
            If e.ColumnIndex = 6 Then e.Cancel = False
            If e.ColumnIndex = 7 Then e.Cancel = False
            ' Column 4 is locked again unless column 3 holds text that AppHelpers.IsFormattedCode
            ' accepts. For example, if column 0 holds a rate but column 3 fails that check, an
            ' edit in column 4 is cancelled and the cursor target moves to column 5.
            If e.ColumnIndex = 4 And (Not AppHelpers.IsFormattedCode(FlexFA.TextMatrix(e.RowIndex, 3))) Then
                e.Cancel = True
                FlexFA.NextCurrentCol = 5
            End If
        Else
            ' On a row whose column 0 is blank, the next-column target is set to 0 for any edit
            ' attempt, even one in column 0, so entry is steered back to that column first.
            FlexFA.NextCurrentCol = 0
        End If


    End Sub

End Class
End Namespace
