' Fills the form's payment schedule grid and header fields for one document. LoadSchedule first
' builds an eight-column, nine-row grid with default values. It then sets the labels, description
' and Caption from CodePrefix, Currency and AmountSign, and writes the row defaults a second time
' so the type column follows the final Caption. Next it runs two record lookups, seeded with
' ApolloVersion and CustomerCode, and seeks cod in a second table to read four percentages and
' four day terms, which become amounts of TotalAmount and due dates from BaseDate in the first
' four rows. IsLoading stays True throughout, and ValidateAndLoadDeadlines runs last.
Imports Apollo.ApolloAPI
Imports CodeUtils
Imports CodeValues
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace PaymentSchedules
Partial Friend Class PaymentScheduleForm
    Inherits System.Windows.Forms.Form

    ' modifica 30/08/2007 Pag. Ind.

    Sub LoadSchedule(Optional startDate As String = "")

        ' Held True for the whole load and cleared only at the end, just before
        ' ValidateAndLoadDeadlines is called.
        IsLoading = True

        ' Due dates for rows 0 to 3, computed only when at least one stored percentage is
        ' non-zero.
        Dim dataScad4 As String
        Dim dataScad3 As String
        Dim dataScad2 As String
        Dim dataScad1 As String
        Dim pos4 As Integer
        Dim pos3 As Integer
        Dim pos2 As Integer
        Dim pos1 As Integer
        Dim co As String = ""
        Dim dd As String = ""
        Dim cf As String = ""
        Dim im As String = ""
        ' Amounts for rows 0 to 3, each a percentage of the total formatted to two decimals.
        Dim f4 As String = ""
        Dim f3 As String = ""
        Dim f2 As String = ""
        Dim f1 As String = ""
        ' Raw term strings read from the same record as the percentages.
        Dim co4 As String = ""
        Dim co3 As String = ""
        Dim co2 As String = ""
        Dim co1 As String = ""
        With flexScadenze
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim fontSize As Integer = 9
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), fontSize)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), fontSize)
            .DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), fontSize)
            ' Eight columns whose headers name the due date, percentage, indicative, forced and
            ' other payment fields; columns 4 to 7 are hidden further down.
            .ColumnCount = 8
            .FixedRows = 1
            .Font = New System.Drawing.Font(StringTable.GetString2(26250), fontSize, FontStyle.Regular)
            .RowCount = 9
            .Cols = 8
            ' RowCount is set again after Clear so the grid ends with nine rows whatever Clear
            ' removed.
            .Clear()
            .RowCount = 9
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Sorting is switched off so rows stay in the order the schedule writes them.
            For i As Integer = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .HeaderTextValue(0, "Scadenza##Doc.")
            .HeaderTextValue(1, "Perc.%")
            .HeaderTextValue(2, "Pagam.##Ind.")
            .HeaderTextValue(3, "Pagam.##Forz.")

            .HeaderTextValue(4, "Prvv")

            .HeaderTextValue(5, "Pagam.##Inc.")

            .HeaderTextValue(6, "Tipo##(e/s)")

            .ColDataType(0) = GetType(DateTime)
            .ColWidth(0) = 85
            .ColWidth(1) = 90
            .ColWidth(2) = 90
            .ColWidth(3) = 90
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft


            ' Columns 4 to 7 are hidden, but the loops below still write columns 4 and 6.
            For k As Integer = 4 To .ColumnCount - 1
                .ColHidden(k) = True
            Next


            ' An empty startDate falls back to AppState.KeyInput.
            If startDate = "" Then startDate = AppState.KeyInput

            For y As Integer = 0 To .RowCount - 1
                .TextMatrix(y, 0) = startDate
                ' Row 0 always keeps startDate; rows after it take AppState.KeyInput instead when
                ' startDate is not a valid date.
                If y > 0 And Not IsDate(startDate) Then .TextMatrix(y, 0) = AppState.KeyInput
                .TextMatrix(y, 3) = ""


                ' Column 6 gets the opposite of Caption as it stands on entry; the second pass
                ' below rewrites it once Caption is final.
                If Caption = StringTable.GetString2(64) Then
                    .TextMatrix(y, 6) = StringTable.GetString2(46)
                Else
                    .TextMatrix(y, 6) = StringTable.GetString2(64)
                End If

                ' Row 0 is skipped here because its column 1 receives the total after the loop.
                If y <> 0 Then
                    .TextMatrix(y, 1) = StringTable.GetString2(31134)
                    .TextMatrix(y, 4) = StringTable.GetString2(480)
                End If

                .TextMatrix(y, 2) = StringTable.GetString2(480)
            Next
        End With

        ' Row 0 starts with the whole total at two decimals, so without stored percentages the
        ' full amount sits in the first row.
        flexScadenze.TextMatrix(0, 1) = AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText(TotalAmount)), 2)
        Me.txtTotale.Text = AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText(TotalAmount)), 2)
        ResidualAmount = 0
        Me.txtNumOp.Text = AmountFormatter.NormalizeTextSafe(CStr(CompanyCode))
        ' CodePrefix is padded with two spaces so Mid always yields two characters, even for a
        ' shorter code. Both blocks can match, and the second then wins because it runs later.
        If Mid(CodePrefix & Space(2), 1, 2) = StringTable.GetString2(59224) Or Currency = StringTable.GetString2(680036) Then
            Me.lblForCli.Text = StringTable.GetString2(59020)
            Me.lblPagInc.Text = StringTable.GetString2(417132)
            Me.txtDescrizione.Text = StringTable.GetString2(682050) + DescriptionSuffix
            Caption = StringTable.GetString2(64)
        End If
        If Mid(CodePrefix & Space(2), 1, 2) = StringTable.GetString2(132828) Or Currency = StringTable.GetString2(682062) Then
            Me.lblForCli.Text = StringTable.GetString2(27392)
            Me.lblPagInc.Text = StringTable.GetString2(682072)
            Me.txtDescrizione.Text = StringTable.GetString2(318322) + DescriptionSuffix
            Caption = StringTable.GetString2(46)
        End If
        If AmountSign = StringTable.GetString2(110500) Then
            Me.chkFatNC.CheckState = CShort(StringTable.GetString2(16796))
        Else
            Me.chkFatNC.CheckState = CShort(StringTable.GetString2(1580))
        End If
        ' When AmountSign matches, the text and Caption are reversed: a code matching the first
        ' block above gets the second block's description and Caption, and any other code gets the
        ' first block's.
        If AmountSign = StringTable.GetString2(110500) Then
            If Mid(CodePrefix, 1, 2) = StringTable.GetString2(59224) Or Currency = StringTable.GetString2(680036) Then
                Me.txtDescrizione.Text = StringTable.GetString2(318322) + DescriptionSuffix
                Caption = StringTable.GetString2(46)
            Else
                Me.txtDescrizione.Text = StringTable.GetString2(682050) + DescriptionSuffix
                Caption = StringTable.GetString2(64)
            End If
        End If
        ' Second pass over the rows, needed because Caption may have changed above. It rewrites
        ' column 6 from the final Caption, and column 3 now gets a table value instead of staying
        ' empty.
        For y As Integer = 0 To flexScadenze.RowCount - 1
            flexScadenze.TextMatrix(y, 3) = StringTable.GetString2(480)
            flexScadenze.TextMatrix(y, 0) = startDate
            If y > 0 And Not IsDate(startDate) Then flexScadenze.TextMatrix(y, 0) = AppState.KeyInput

            If Caption = StringTable.GetString2(64) Then
                flexScadenze.TextMatrix(y, 6) = StringTable.GetString2(46)
            Else
                flexScadenze.TextMatrix(y, 6) = StringTable.GetString2(64)
            End If

            If y <> 0 Then
                flexScadenze.TextMatrix(y, 4) = StringTable.GetString2(480)
                flexScadenze.TextMatrix(y, 1) = StringTable.GetString2(31134)
            End If

            flexScadenze.TextMatrix(y, 2) = StringTable.GetString2(480)

            Me.cmdOK.Visible = True
        Next

        ' The accepted range of txtTotale comes from AppState.
        Me.txtTotale.MaxNumber = AppState.Increment
        Me.txtTotale.MinNumber = AppState.limiteMinScontoMagg

        BatchRunner.OpenReportTertiaryTable("", True)
        Dim g As Integer = 0

        ' cod and descrizione both start as ApolloVersion, and whatever they hold after
        ' LoadRecordBatch is shown in the cash fields.
        Dim descrizione As String = ApolloVersion
        Dim cod As String = ApolloVersion

        Dim field1 As String = StringTable.GetString2(36966)
        Dim field2 As String = StringTable.GetString2(36966)
        Dim field3 As String = StringTable.GetString2(36966)
        Dim field4 As String = StringTable.GetString2(36966)
        Dim field5 As String = StringTable.GetString2(36966)
        Dim field6 As String = StringTable.GetString2(36966)
        Dim field7 As String = StringTable.GetString2(36966)
        Dim extraField As String = ""

        RecordLookup.LoadRecordBatch(cod, descrizione, field1, field2, field3, field4, field5, field6, field7,
                g, extraField, True)

        txtCodCassa.Text = cod
        txtDeskCassa.Text = descrizione

        descrizione = CustomerCode
        cod = CustomerCode

        ' The field arguments are reset before reuse so the second lookup starts from the same
        ' defaults as the first.
        field1 = StringTable.GetString2(36966)
        field2 = StringTable.GetString2(36966)
        field3 = StringTable.GetString2(36966)
        field4 = StringTable.GetString2(36966)
        field5 = StringTable.GetString2(36966)
        field6 = StringTable.GetString2(36966)
        field7 = StringTable.GetString2(36966)
        extraField = ""

        RecordLookup.LoadRecordBatch(cod, descrizione, field1, field2, field3, field4, field5, field6, field7,
                g, extraField, True)

        txtCodCliForni.Text = cod
        txtDeskCliForni.Text = descrizione

        ' The report table area is selected and closed before the next table is opened.
        sx_Select(BatchRunner.ReportTertiaryTableArea)
        sx_Close()

        Dim sp As Decimal = 0
        Dim pag As Decimal = 0
        Dim inc As Decimal = 0
        Dim por As Decimal = 0

        ' The seek uses cod as left by the customer lookup. If it fails, all four percentages stay
        ' zero and the grid keeps its defaults.
        BatchRunner.RunOrderedPageBatch("", True)
        'FORZ: MODIFICA PAGAMENTI 27-08-2007 
        If sx_Seek(cod) Then
            Dim TotDocScad As Decimal = Val(AmountFormatter.NormalizeDecimalText(CStr(TotalAmount)))
            sp = Val(sx_GetString(StringTable.GetString2(132194)))
            pag = Val(sx_GetString(StringTable.GetString2(132216)))
            inc = Val(sx_GetString(StringTable.GetString2(132238)))
            por = Val(sx_GetString(StringTable.GetString2(132260)))
            ' Each amount is its percentage of the document total; for example, a total of 1000
            ' with sp = 30 gives 300, formatted to two decimals.
            f1 = AmountFormatter.FormatDecimal(sp * TotDocScad / 100, 2)
            f2 = AmountFormatter.FormatDecimal(pag * TotDocScad / 100, 2)
            f3 = AmountFormatter.FormatDecimal(inc * TotDocScad / 100, 2)
            f4 = AmountFormatter.FormatDecimal(por * TotDocScad / 100, 2)
            co1 = sx_GetString(StringTable.GetString2(132282))
            co2 = sx_GetString(StringTable.GetString2(132296))
            co3 = sx_GetString(StringTable.GetString2(132310))
            co4 = sx_GetString(StringTable.GetString2(132324))
        End If
        sx_Close()


        ' Any non-zero percentage switches rows 0 to 3 to the stored split, while rows 4 to 8 keep
        ' their defaults.
        If sp <> 0 Or pag <> 0 Or inc <> 0 Or por <> 0 Then
            flexScadenze.TextMatrix(0, 1) = f1
            flexScadenze.TextMatrix(1, 1) = f2
            flexScadenze.TextMatrix(2, 1) = f3
            flexScadenze.TextMatrix(3, 1) = f4

            ' Each of these starts as a copy of its term and is replaced by the day-count prefix
            ' only when the term contains the separator.
            im = co1
            cf = co2
            dd = co3
            co = co4

            ' InStr returns 0 when the separator is absent, so each pos chooses which of two ways
            ' its term becomes a date.
            pos1 = InStr(1, co1, StringTable.GetString2(94330))
            pos2 = InStr(1, co2, StringTable.GetString2(94330))
            pos3 = InStr(1, co3, StringTable.GetString2(94330))
            pos4 = InStr(1, co4, StringTable.GetString2(94330))

            ' Without the separator, the whole term goes through Val as a day count: "30" gives
            ' BaseDate plus 30 days, "60x" gives 60 days, and a non-numeric term gives BaseDate
            ' itself. With the separator, only the text before it counts, DataHelper.AddDaysToDate
            ' computes the date, and CShort fails for counts above 32767.
            If pos1 = 0 Then
                dataScad1 = DateAdd(DateInterval.Day, Val(co1), CDate(BaseDate))
            Else
                im = Mid(co1, 1, pos1 - 1)
                dataScad1 = DataHelper.AddDaysToDate(BaseDate, CShort(Val(im)))
            End If

            If pos2 = 0 Then
                dataScad2 = DateAdd(DateInterval.Day, Val(co2), CDate(BaseDate))
            Else
                cf = Mid(co2, 1, pos2 - 1)
                dataScad2 = DataHelper.AddDaysToDate(BaseDate, CShort(Val(cf)))
            End If

            If pos3 = 0 Then
                dataScad3 = DateAdd(DateInterval.Day, Val(co3), CDate(BaseDate))
            Else
                dd = Mid(co3, 1, pos3 - 1)
                dataScad3 = DataHelper.AddDaysToDate(BaseDate, CShort(Val(dd)))
            End If

            If pos4 = 0 Then
                dataScad4 = DateAdd(DateInterval.Day, Val(co4), CDate(BaseDate))
            Else
                co = Mid(co4, 1, pos4 - 1)
                dataScad4 = DataHelper.AddDaysToDate(BaseDate, CShort(Val(co)))
            End If

            ' The dates were stored in String variables, so their text follows the current
            ' culture's date format.
            flexScadenze.TextMatrix(0, 0) = dataScad1
            flexScadenze.TextMatrix(1, 0) = dataScad2
            flexScadenze.TextMatrix(2, 0) = dataScad3
            flexScadenze.TextMatrix(3, 0) = dataScad4

        End If

        ' IsLoading is cleared only after every cell and field is written, and
        ' ValidateAndLoadDeadlines is then invoked directly with no sender or event arguments.
        IsLoading = False
        Me.ValidateAndLoadDeadlines(Nothing, Nothing)
    End Sub

End Class
End Namespace
