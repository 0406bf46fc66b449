' Builds four editable grids on the invoice-entry form and decides, cell by cell, which cells of
' FlexFA may be edited. ConfigureGrids sets up FlexFA, FlexRatei, FlexFV and FlexGC with the same
' steps in turn: fonts, column count, column data types, widths, alignments and header captions
' taken from the resource string table, then row count, editing behavior and sorting.
' HandleCellBeginEdit runs whenever an edit starts in FlexFA. It lets column 0 be edited in any
' row, and lets the other columns be edited only once that row's column 0 holds text. Those rules
' use the FlexFA column indexes set here, so if the column layout changes, the handler must change
' with it.
Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub ConfigureGrids()
        ' All four grids use this size: headers and row headers get fontSize - 1 (8 pt) and cells
        ' get fontSize (9 pt), so changing this one value rescales every grid together.
        Dim fontSize As Integer = 9

        With Me.FlexFA
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .GridColor = Color.LightGray
            .SetGridStyle = 7
            ' Every font in this method takes its family name from string-table entry 26250, so
            ' the four grids always share one typeface.
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)
            .ColumnCount = 8
            .FixedRows = 1
            .Font = New Font(Resources2.StringTable.GetString2(26250), fontSize, FontStyle.Regular)
            .Cols = 8
            .Clear()
            ' In FlexFA, columns 6 and 7 are typed Boolean and column 2 Decimal.
            ' HandleCellBeginEdit opens all three for editing only after the row has a code in
            ' column 0.
            .ColDataType(6) = System.Type.GetType("System.Boolean")
            .ColDataType(7) = System.Type.GetType("System.Boolean")

            .ColDataType(2) = System.Type.GetType("System.Decimal")
            ' FlexFA's eight column widths add up to 70+300+110+70+100+230+45+50 = 975 pixels.
            .ColWidth(0) = 70   'CODICE
            .ColWidth(1) = 300  'DESCRIZIONE
            .ColWidth(2) = 110  'DARE o COSTO
            .ColWidth(3) = 70
            .ColWidth(4) = 100
            .ColWidth(5) = 230
            .ColWidth(6) = 45
            .ColWidth(7) = 50
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            ' Header captions come from the resource table by index. FlexFV uses the same indexes
            ' for columns 0 to 6 and FlexGC reuses three of them, so editing one entry renames
            ' columns in several grids.
            .HeaderTextValue(0, Resources2.StringTable.GetString2(330908))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(374082))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(6330))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(39574))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(2938))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(482856))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(482896))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(501890))

            .Clear()
            .ClearMergeCells(-1)

            ' FlexFA starts with nine rows, and FlexGC further down with three.
            .RowCount = 9
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' With EditOnKeystroke, typing in a cell starts an edit. For FlexFA that raises
            ' CellBeginEdit, and HandleCellBeginEdit can cancel it.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 36
            .RowTemplate.Height = 20
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' Sorting is turned off on every column, so the row order the user enters stays fixed
            ' and the row indexes read through TextMatrix stay valid.
            For I = 0 To .ColumnCount - 1
                .Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .OnEnterGoNextCol = True
        End With
        ' The DirectCast needs column 5 to be a DataGridViewTextBoxColumn, or it throws
        ' InvalidCastException. The cast caps that column's input at 30 characters.
        DirectCast(FlexFA.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30

        ' FlexRatei is hidden while it is configured and made visible again at the end of its
        ' block.
        With Me.FlexRatei
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)
            .ColumnCount = 8
            .FixedRows = 1
            .Visible = False
            .Font = New Font(Resources2.StringTable.GetString2(26250), fontSize, FontStyle.Regular)
            .RowCount = 9
            .Cols = 8
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Clear()
            .ColWidth(0) = 70 'CODICE
            .ColWidth(1) = 300 'DESCRIZIONE
            .ColWidth(2) = 105 'DARE
            .ColWidth(3) = 85
            .ColWidth(4) = 85
            .ColWidth(5) = 60
            .ColWidth(6) = 105
            .ColWidth(7) = 55
            ' Columns 3 and 4 hold DateTime values, and both use the same display format from
            ' string-table entry 1114.
            .ColDataType(3) = Type.GetType("System.DateTime")
            .ColDataType(4) = Type.GetType("System.DateTime")
            Me.FlexRatei.Columns(3).DefaultCellStyle.Format = Resources2.StringTable.GetString2(1114)
            Me.FlexRatei.Columns(4).DefaultCellStyle.Format = Resources2.StringTable.GetString2(1114)
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight

            .HeaderTextValue(0, Resources2.StringTable.GetString2(482932))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(330870))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(6330))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(482956))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(482994))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(483028))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(483044))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(483090))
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
            ' FlexFA's header is 36 high, FlexRatei's is 32, and FlexFV's and FlexGC's are 24.
            .ColumnHeadersHeight = 32
            ' This loop does the same as the indexed loops of the other grids and turns off
            ' sorting on each column.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .OnEnterGoNextCol = True
            .Visible = True

        End With

        ' FlexFV follows FlexFA's layout with a wider description column (420). Only column 6 is
        ' typed Boolean here, and columns 5 and 7 are hidden.
        With Me.FlexFV
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)

            .ColumnCount = 8
            .FixedRows = 1
            .Font = New Font(Resources2.StringTable.GetString2(26250), fontSize, FontStyle.Regular)
            .Cols = 8
            .Clear()
            .ColDataType(6) = System.Type.GetType("System.Boolean")
            .ColDataType(2) = System.Type.GetType("System.Decimal")

            .ColWidth(0) = 70  'CODICE
            .ColWidth(1) = 420  'DESCRIZIONE
            .ColWidth(2) = 110 'DARE o COSTO
            .ColWidth(3) = 70
            .ColWidth(4) = 100
            .ColWidth(5) = 220
            .ColWidth(6) = 45
            .ColWidth(7) = 50

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
            .HeaderTextValue(0, Resources2.StringTable.GetString2(330908))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(374082))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(6330))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(39574))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(2938))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(482856))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(482896))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(480))

            ' Hidden columns stay in the grid with their indexes. Column 5 still gets its
            ' 30-character limit below, and the visible widths add up to 70+420+110+70+100+45 =
            ' 815.
            .ColHidden(5) = True
            .ColHidden(7) = True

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
            For I = 0 To .ColumnCount - 1
                .Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .OnEnterGoNextCol = True
        End With
        DirectCast(FlexFV.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30


        ' FlexGC has five columns. Only column 2 is typed Decimal, and column 4 is hidden but
        ' still limited to 30 characters.
        With Me.FlexGC
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .GridColor = Color.LightGray
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize - 1)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)

            .ColumnCount = 5
            .FixedRows = 1
            .Font = New Font(Resources2.StringTable.GetString2(26250), fontSize, FontStyle.Regular)
            .Cols = 5
            .Clear()
            .ColDataType(2) = System.Type.GetType("System.Decimal")

            .ColWidth(0) = 70  'CODICE
            .ColWidth(1) = 420  'DESCRIZIONE
            .ColWidth(2) = 110 'DARE o COSTO
            .ColWidth(3) = 110
            .ColWidth(4) = 200


            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .HeaderTextValue(0, Resources2.StringTable.GetString2(330908))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(374082))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(499676))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(499704))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(482856))

            .ColHidden(4) = True

            .Clear()
            .ClearMergeCells(-1)

            ' FlexGC starts with three rows, fewer than the nine of the other grids.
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
            For I = 0 To .ColumnCount - 1
                .Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .OnEnterGoNextCol = True
        End With
        ' As with FlexFA and FlexFV, the cast needs column 4 to be a text-box column.
        DirectCast(FlexGC.Columns(4), DataGridViewTextBoxColumn).MaxInputLength = 30

    End Sub

    ''' <summary>
    ''' Edits are refused by default, and each allowed case turns them back on. Column 0 can always
    ''' be edited. Columns 2 to 7 can be edited only when the row's code in column 0 is not blank,
    ''' and column 4 also needs column 3 to pass IsFormattedCode. Column 1 is never opened here, so
    ''' it can't be edited by typing.
    ''' </summary>
    Private Sub HandleCellBeginEdit(ByVal sender As Object,
                            ByVal e As DataGridViewCellCancelEventArgs) Handles FlexFA.CellBeginEdit
        ' Cancelling first means any column not named below, and any index past 7, stays
        ' read-only.
        e.Cancel = True
        If e.ColumnIndex = 0 Then
            e.Cancel = False
        End If

        ' Trim makes a code of only spaces count as empty, so such a row is handled like a row
        ' with no code.
        If Trim(FlexFA.TextMatrix(e.RowIndex, 0)) <> "" Then
            If e.ColumnIndex = 2 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 3 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 4 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 5 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 6 Then
                e.Cancel = False
            End If
            If e.ColumnIndex = 7 Then
                e.Cancel = False
            End If
            ' VB's And does not short-circuit, so IsFormattedCode runs for every column of a row
            ' that has a code. For example, if the user types in column 4 and column 3 fails the
            ' check, the edit is cancelled, NextCurrentCol is set to 5 and the handler returns. If
            ' column 3 passes, the edit goes ahead.
            If e.ColumnIndex = 4 And Not AmountTools.AppHelpers.IsFormattedCode(FlexFA.TextMatrix(e.RowIndex, 3)) Then
                e.Cancel = True
                FlexFA.NextCurrentCol = 5
                Exit Sub
            End If
        Else
            FlexFA.NextCurrentCol = 0
        End If
    End Sub

End Class
End Namespace
