' Builds a summary in flexComIVA from values already shown in FlexGrid and from one record read
' through the Apollo API. FillSummaryGrid first finds labelled rows in FlexGrid, then parses,
' rounds and reformats their column-1 text into ten amount slots and two total slots, all with one
' shared format string. The two numeric totals are subtracted, and the sign of the result decides
' which of two result slots is filled. It then reads the company fields, closes the Apollo session
' and rebuilds flexComIVA from an empty state. Label rows are appended in a fixed order, and the
' value rows are styled as they are added.
Imports AmountTools
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace AccountingUi
Partial Class AccountingMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every value comes from searching FlexGrid, so FlexGrid must already hold its rows when this
    ''' runs; if those rows are absent, the rows of flexComIVA are still built, but with empty or
    ''' zero values.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Sub FillSummaryGrid()
        EnableTabSix()
        Dim companyField11, companyField10, companyField9, companyField8, companyField7, companyField6, companyField5, companyField4, companyField3, companyField2, companyField1 As String
        Dim amount As Double
        Dim rowIndex, anchorRow As Integer
        Dim vatCredit, vatPayable, totalCreditText, totalDebitText, amount11, amount10, amount9, amount8, amount7, amount6, amount5, amount4, amount3, amount2 As String
        ' Every text slot starts as an empty string, which is exactly what flexComIVA shows after
        ' a label whose source row in FlexGrid was not found.
        Dim amount1 As String = ""
        amount2 = ""
        amount3 = ""
        amount4 = ""
        amount5 = ""
        amount6 = ""
        amount7 = ""
        amount8 = ""
        amount9 = ""
        amount10 = ""
        amount11 = ""
        totalDebitText = ""
        totalCreditText = ""
        vatPayable = ""
        vatCredit = ""
        ' The totals default to zero. If either total row is missing, the balance uses 0 for it;
        ' if both are missing, the balance is 0, so vatPayable gets a formatted zero and vatCredit
        ' stays empty.
        Dim totalDebit As Double = 0
        Dim totalCredit As Double = 0
        Dim balance As Double = 0
        Dim parsedAmount As Double
        Dim cellText As String
        Dim formatter As New QuickMastro.DateFormatter()

        With FlexGrid
            ' The search for this row gates every other lookup. A result of 0 or less skips all of
            ' them, so a match on row 0 counts as not found here, just as a miss does.
            anchorRow = .FindRow(StringTable.GetString2(788330), -1, 0, False, True)
            If anchorRow > 0 Then
                rowIndex = .FindRow(StringTable.GetString2(788364), -1, 0, False, True)
                ' Each lookup below follows the same steps: trim the column-1 text, strip the
                ' decimal separator, parse the result, round it and format it with the same format
                ' entry. Only the label searched for and the destination slot change from one
                ' lookup to the next.
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    ' The decimal separator is removed before parsing, so the parsed value depends
                    ' on how ParseAmount reads the stripped text. Keep the two calls together and
                    ' in this order.
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    ' The value is rounded before it is formatted, so the text shown matches the
                    ' rounded number and not the raw parse.
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount1 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788380), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount2 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788402), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount3 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788424), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount4 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788446), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount5 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788468), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount6 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788484), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount7 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788506), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount8 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788528), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount9 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788550), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    amount10 = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                ' These last two lookups also keep the rounded number, not just its text, because
                ' the balance below needs real numbers rather than formatted strings.
                rowIndex = .FindRow(StringTable.GetString2(788572), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    totalDebit = amount
                    totalDebitText = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                rowIndex = .FindRow(StringTable.GetString2(788588), -1, 0, False, True)
                If rowIndex > 0 Then
                    cellText = Trim(.TextMatrix(rowIndex, 1))
                    parsedAmount = Formatting.AmountFormatter.ParseAmount(AmountFormatter.RemoveDecimalSeparator(cellText))
                    amount = AppHelpers.RoundAmount(parsedAmount)
                    totalCredit = amount
                    totalCreditText = formatter.Format(amount, StringTable.GetString2(60344))
                End If
                ' Only one of the two result slots is filled, and the other stays empty. For
                ' example, a debit of 1200 and a credit of 800 give 400, which goes to vatPayable.
                ' A debit of 800 and a credit of 1200 give -400, which goes to vatCredit with its
                ' sign kept, because balance is passed on unchanged. Equal totals give 0, which
                ' counts as payable.
                balance = totalDebit - totalCredit
                If balance >= 0 Then
                    vatPayable = formatter.Format(balance, StringTable.GetString2(60344))
                Else
                    vatCredit = formatter.Format(balance, StringTable.GetString2(60344))
                End If
            End If
        End With

        BatchRunner.RunUnorderedBatch("", True)
        ' The record is selected with sx_Go(1) before any field is read, and each field name comes
        ' from the string table. Every value is trimmed.
        Apollo.ApolloAPI.sx_Go(1)
        companyField1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()
        companyField2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim()
        companyField3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim()
        companyField4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim()
        companyField5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim()
        companyField6 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim()
        companyField7 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim()
        companyField8 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim()
        companyField9 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim()
        companyField10 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314540)).Trim()
        companyField11 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251538)).Trim()
        ' The session is closed only after all eleven fields have been read into local strings.
        ' The grid build below uses only those strings and needs no open record.
        Apollo.ApolloAPI.sx_Close()

        ' flexComIVA is fully restyled and emptied on each call, so calling this again replaces
        ' the earlier summary instead of adding to it.
        With flexComIVA
            .DefaultCellStyle.BackColor = Color.PowderBlue
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(76956), 10)
            ' The row style is set from the same DefaultCellStyle that was just configured, so the
            ' rows start with the PowderBlue back color and the black text.
            .RowsDefaultCellStyle = .DefaultCellStyle
            ' The empty area of the control uses the cell back color, so the space below the last
            ' row blends with the rows.
            .BackgroundColor = .DefaultCellStyle.BackColor
            .Clear()
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .IsNewTable = False
            .FixedCols = 0
            .FixedRows = 0
            .ColumnCount = 7
            ' RowCount is reset to 0 after ColumnCount is set to 7, so the rows appended below are
            ' the only rows in the grid.
            .RowCount = 0
            ' The grid lines use the same color as the cells, and the style is set to GridEmpty,
            ' so no lines stand out between cells.
            .GridColor = .DefaultCellStyle.BackColor
            .SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStile.GridEmpty
            ' Any merged cells left from an earlier fill are cleared before the new rows are
            ' added.
            .ClearMergeCells(-1)
            .ColWidth(0) = 40
            .ColWidth(1) = 400
            .ColWidth(2) = 390
            .ColWidth(3) = 150
            .ColWidth(4) = 150
            ' Columns 5 and 6 are only 5 wide, so they take almost no space in the layout.
            .ColWidth(5) = 5
            .ColWidth(6) = 5

            ' Rows are appended in display order, and company fields 1, 2, 3 and 10 are joined to
            ' their labels. The other fields read above are not shown in the grid.
            .AddItem(StringTable.GetString2(11550) & companyField1, -1)
            .AddItem(StringTable.GetString2(788604) & companyField2, -1)
            .AddItem(StringTable.GetString2(788642) & companyField3, -1)
            .AddItem(StringTable.GetString2(788674) & companyField10, -1)
            ' The same table entry is appended at several points between groups of rows.
            .AddItem(StringTable.GetString2(151964), -1)
            .AddItem(StringTable.GetString2(788714), -1)
            .AddItem(StringTable.GetString2(151964), -1)
            ' AppState.ClientNote is appended as read, without trimming or formatting.
            .AddItem(StringTable.GetString2(788782) & AppState.ClientNote, -1)
            .AddItem(StringTable.GetString2(151964), -1)
            .AddItem(StringTable.GetString2(788838), -1)
            ' After each value row is appended, the code styles that row through RowCount - 1, so
            ' the styling must come directly after its AddItem call. If another row were added in
            ' between, the styling would land on the wrong row.
            .AddItem(StringTable.GetString2(788892) & amount1, -1)
            ' Amount rows are styled in column 2 or column 3. amount1, amount5, amount6, amount10
            ' and the debit total use column 2, while amount2 through amount4, amount7 through
            ' amount9 and the credit total use column 3.
            .CellAlign(.RowCount - 1, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 2, .RowCount - 1, 2) = Color.White
            .AddItem(StringTable.GetString2(788994) & amount2, -1)
            .CellAlign(.RowCount - 1, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 3, .RowCount - 1, 3) = Color.White
            .AddItem(StringTable.GetString2(789076) & amount3, -1)
            .CellAlign(.RowCount - 1, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 3, .RowCount - 1, 3) = Color.White
            .AddItem(StringTable.GetString2(789142) & amount4, -1)
            .CellAlign(.RowCount - 1, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 3, .RowCount - 1, 3) = Color.White
            .AddItem(StringTable.GetString2(789240) & amount5, -1)
            .CellAlign(.RowCount - 1, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 2, .RowCount - 1, 2) = Color.White
            .AddItem(StringTable.GetString2(151964), -1)
            .AddItem(StringTable.GetString2(789318), -1)
            .AddItem(StringTable.GetString2(789374) & amount6, -1)
            .CellAlign(.RowCount - 1, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 2, .RowCount - 1, 2) = Color.White
            .AddItem(StringTable.GetString2(789478) & amount7, -1)
            .CellAlign(.RowCount - 1, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 3, .RowCount - 1, 3) = Color.White
            .AddItem(StringTable.GetString2(789556) & amount8, -1)
            .CellAlign(.RowCount - 1, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 3, .RowCount - 1, 3) = Color.White
            .AddItem(StringTable.GetString2(789618) & amount9, -1)
            .CellAlign(.RowCount - 1, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 3, .RowCount - 1, 3) = Color.White
            .AddItem(StringTable.GetString2(789714) & amount10, -1)
            .CellAlign(.RowCount - 1, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 2, .RowCount - 1, 2) = Color.White
            .AddItem(StringTable.GetString2(151964), -1)
            ' The debit total text is the same rounded value that fed the balance, so this row and
            ' the result row agree.
            .AddItem(StringTable.GetString2(789792) & totalDebitText, -1)
            .CellAlign(.RowCount - 1, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 2, .RowCount - 1, 2) = Color.White
            .AddItem(StringTable.GetString2(151964), -1)
            .AddItem(StringTable.GetString2(789832) & totalCreditText, -1)
            .CellAlign(.RowCount - 1, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 3, .RowCount - 1, 3) = Color.White
            .AddItem(StringTable.GetString2(151964), -1)
            ' The result row carries both result slots, separated by another table string, and
            ' only one of them is non-empty.
            .AddItem(StringTable.GetString2(789872) & vatPayable & StringTable.GetString2(789906) & vatCredit, -1)
            ' Columns 2 through 4 of this row are right-aligned, since it holds both results, but
            ' only columns 2 and 4 get the white background.
            .CellAlign(.RowCount - 1, 2, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 2, .RowCount - 1, 2) = Color.White
            .CellAlign(.RowCount - 1, 4, .RowCount - 1, 4) = DataGridViewContentAlignment.MiddleRight
            .CellBack(.RowCount - 1, 4, .RowCount - 1, 4) = Color.White
            ' The last appended row holds a table entry with no value joined to it.
            .AddItem(StringTable.GetString2(480), -1)
        End With
    End Sub

End Class
End Namespace
