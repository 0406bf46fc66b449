' Lays out the balance-sheet form's grids from the current form and grid widths, then closes the
' form on the exit button. ApplyGridLayout chooses two font sizes from Me.Width and sets
' alignment, fonts and column widths on each grid. Widths come from each grid's current Width, so
' the results depend on the sizes the controls have when the method runs. On the comparative grid,
' the column count is set before alignment, and flexBilancio is capped before its unit width is
' taken.
Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
    Inherits Form

    ''' <summary>
    ''' Each With block repeats the same locking steps: no auto-sizing, no column drag-reordering,
    ''' and edits only from code. Some blocks also disable header-click sorting on every column.
    ''' </summary>
    Public Sub ApplyGridLayout()

        ' Font sizes by Me.Width: up to 1150 gives 10/6, 1151–1200 gives 10/7, 1201–1400 gives
        ' 12/8, and anything above 1400 gives 12/9. The later If blocks override the earlier ones,
        ' so the last matching threshold wins.
        Dim fs As Integer = 10
        Dim SmallFontSize As Integer = 6


        If Me.Width > 1150 Then
            fs = 10
            SmallFontSize = 7
        End If

        If Me.Width > 1200 Then
            fs = 12
            SmallFontSize = 8
        End If


        If Me.Width > 1400 Then
            fs = 12
            SmallFontSize = 9
        End If

        If Me.Width > 1600 Then
            fs = 12
            SmallFontSize = 9
        End If


        ' Puts the label's bottom edge 3 pixels below the top of frameTotali, so the two overlap
        ' slightly.
        lblHelp.Top = frameTotali.Top - lblHelp.Height + 3

        ' Splits the first grid's width, minus 24, into 8 units. The Double result is rounded into
        ' the Integer, so a width of 1000 gives 976/8 = 122 units.
        Dim Wid As Integer = (_FlexBilancio_0.Width - 24) / 8
        Dim WidBilancio As Integer


        With _FlexBilancio_0
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = 0
            ' The ranges run from row 0 to the RowCount the grid has at this moment.
            .CellAlign(0, 0, .RowCount - 1, 0) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleRight

            .CellAlign(0, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight


            .CellFont(0, 0, .RowCount - 1, .ColumnCount - 1, fs) = FontStyle.Regular

            ' A 3+1+3+1 layout uses all 8 units, giving two description-and-amount pairs side by
            ' side.
            .ColWidth(0) = Wid * 3
            .ColWidth(1) = Wid
            .ColWidth(2) = Wid * 3
            .ColWidth(3) = Wid

            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = 0

        End With

        With _FlexBilancio_1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = 0
            .CellAlign(0, 0, .RowCount - 1, 0) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleRight

            .CellAlign(0, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight


            .CellFont(0, 0, .RowCount - 1, .ColumnCount - 1, fs) = FontStyle.Regular

            .ColWidth(0) = Wid * 3
            .ColWidth(1) = Wid
            .ColWidth(2) = Wid * 3
            .ColWidth(3) = Wid

            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = 0

        End With

        With _FlexBilancio_2
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = 0
            .CellAlign(0, 0, .RowCount - 1, 0) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleRight

            .CellAlign(0, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight


            .CellFont(0, 0, .RowCount - 1, .ColumnCount - 1, fs) = FontStyle.Regular

            .ColWidth(0) = Wid * 3
            .ColWidth(1) = Wid
            .ColWidth(2) = Wid * 3
            .ColWidth(3) = Wid

            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = 0
        End With

        With _FlexBilancio_3
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = 0
            .CellAlign(0, 0, .RowCount - 1, 0) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleRight

            .CellAlign(0, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight


            ' Only 2+1+2+1 = 6 of the 8 units are used here, and every column from index 4 on is
            ' hidden.
            .ColWidth(0) = Wid * 2
            .ColWidth(1) = Wid
            .ColWidth(2) = Wid * 2
            .ColWidth(3) = Wid


            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = 0
            For c As Integer = 4 To .ColumnCount - 1
                .ColHidden(c) = True
            Next

        End With

        With _FlexBilancio_4
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = 0

            .CellFont(0, 0, .RowCount - 1, .ColumnCount - 1, fs) = FontStyle.Regular
            ' This grid reuses the first grid's width but divides it into 10 units. Only columns
            ' 2, 3, 6 and 7 get widths; the others keep whatever width they already had.
            Wid = (_FlexBilancio_0.Width - 24) / 10

            .ColWidth(2) = Wid * 2
            .ColWidth(3) = Wid
            .ColWidth(6) = Wid * 2
            .ColWidth(7) = Wid

            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = 0
            For Each CL As DataGridViewColumn In .Columns
                CL.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With


        Wid = (_FlexBilancioComparativo.Width - 24) / 8

        With _FlexBilancioComparativo
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = 0
            ' The column count is set to 12 first, so that indices 0–11 exist for the alignment
            ' and width calls below.
            .ColumnCount = 12
            .CellAlign(0, 0, .RowCount - 1, 0) = DataGridViewContentAlignment.MiddleLeft ' CONTO 
            .CellAlign(0, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleLeft ' DESC CONTO 
            .CellAlign(0, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleRight ' Col 2 Sottoc
            .CellAlign(0, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellAlign(0, 4, .RowCount - 1, 4) = DataGridViewContentAlignment.MiddleRight
            .CellAlign(0, 5, .RowCount - 1, 5) = DataGridViewContentAlignment.MiddleRight

            .CellAlign(0, 6, .RowCount - 1, 6) = DataGridViewContentAlignment.MiddleLeft ' CONTO 
            .CellAlign(0, 7, .RowCount - 1, 7) = DataGridViewContentAlignment.MiddleLeft ' DESC CONTO 
            .CellAlign(0, 8, .RowCount - 1, 8) = DataGridViewContentAlignment.MiddleRight   ' Col 2 Sottoc
            .CellAlign(0, 9, .RowCount - 1, 9) = DataGridViewContentAlignment.MiddleRight
            .CellAlign(0, 10, .RowCount - 1, 10) = DataGridViewContentAlignment.MiddleRight
            .CellAlign(0, 11, .RowCount - 1, 11) = DataGridViewContentAlignment.MiddleRight


            ' Courier New is monospaced, so digits line up across rows at the small font size
            ' picked above.
            .DefaultCellStyle.Font = New Font("Courier New", SmallFontSize)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", SmallFontSize, FontStyle.Bold)

            ' Overwrites Wid with the first grid's width in 14 units, so the comparative columns
            ' are sized from that grid rather than from their own. For example, a width of 1000
            ' gives 976/14 ≈ 69.7, which rounds to 70.
            Wid = (_FlexBilancio_0.Width - 24) / 14


            ' Each half uses 0.6 + 2.9 + 0.8 + 1 + 1 + 1 units, and columns 6–11 mirror columns
            ' 0–5.
            .ColWidth(0) = Wid * 0.6
            .ColWidth(1) = Wid * 2.9
            .ColWidth(2) = Wid * 0.8
            .ColWidth(3) = Wid
            .ColWidth(4) = Wid
            .ColWidth(5) = Wid

            .ColWidth(6) = Wid * 0.6
            .ColWidth(7) = Wid * 2.9
            .ColWidth(8) = Wid * 0.8
            .ColWidth(9) = Wid
            .ColWidth(10) = Wid
            .ColWidth(11) = Wid

            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = 0
            For Each CL As DataGridViewColumn In .Columns
                CL.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        ' The grid is capped at 1200 before its unit is computed. A 1500-wide grid becomes 1200,
        ' giving (1200 − 24)/8 = 147 per unit.
        If flexBilancio.Width > 1200 Then
            flexBilancio.Width = 1200

        End If

        WidBilancio = ((flexBilancio.Width) - 24) / 8
        With flexBilancio
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = 0

            Wid = (TabPageBilancio.Width - 20) / 8

            ' The widths 3.2 + 0.8 + 3.2 + 0.8 add up to all 8 units. With 147 per unit, that is
            ' about 470 and 118 pixels per pair.
            .ColWidth(0) = WidBilancio * 3.2
            .ColWidth(1) = WidBilancio * 0.8
            .ColWidth(2) = WidBilancio * 3.2
            .ColWidth(3) = WidBilancio * 0.8

            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = 0
            For Each CL As DataGridViewColumn In .Columns
                CL.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

    End Sub

#Region "Chiusura"
    ''' <summary>
    ''' Close raises the form's closing events, and a FormClosing handler can cancel it.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click

        Me.Close()

    End Sub


#End Region

End Class
End Namespace
