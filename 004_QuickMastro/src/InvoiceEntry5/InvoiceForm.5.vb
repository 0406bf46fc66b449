' Sets up an invoice-entry form and loads an existing invoice into it. LoadInvoice and
' LoadInvoiceBasic run the same sequence: reset state, lay out the grid through ConfigureGrid
' (which ends by filling the payment list), reset fields, then read the company and customer names
' from Apollo tables. Only LoadInvoice then calls SuggestNextInvoiceNumber. Each table read
' follows the same order: open, position with sx_Go or sx_Seek, read, sx_Close, so only one table
' is open at a time. ValidateInvoiceNumber uses _isLoading to decide whether to look up the typed
' number and import its lines.
Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

	'mette il nome delle colonne
    Private Sub ConfigureGrid()
        ' Cells use size 9 and both header styles use one point less (8).
        With flexFatture
            Dim fontSize As Integer = 9

            .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", CSng(fontSize - 1))
            .RowHeadersDefaultCellStyle.Font = New Font("Arial", CSng(fontSize - 1))
            .DefaultCellStyle.Font = New Font("Arial", CSng(fontSize))

            ' The indices 0 to 13 used below depend on ColumnCount 14. Clear and RowCount 0 drop
            ' earlier rows before 1000 blank rows are added, so a repeated call starts from an
            ' empty grid.
            .ColumnCount = 14
            .FixedRows = 1
            .Font = New Font("Arial", CSng(fontSize), FontStyle.Regular)
            .Clear()

            .ClearMergeCells()

            .RowCount = 0

            .FixedRows = 1
            .FixedCols = 0

            .RowCount = 1000
            ' Columns 9 and 10 hold Booleans; they are hidden, centred and 40 wide.
            .ColDataType(9) = GetType(Boolean)
            .ColDataType(10) = GetType(Boolean)
            .HeaderTextValue(0, "Categoria")
            .HeaderTextValue(1, "Descrizione")
            .HeaderTextValue(2, "$/U.M.")
            .HeaderTextValue(3, "Iva")
            .HeaderTextValue(4, "Quantita")
            .HeaderTextValue(5, "Imponib.") 'ALIQ
            .HeaderTextValue(6, "Iva")
            .HeaderTextValue(7, "Acconto")
            .HeaderTextValue(8, "Prz.Acq")
            .HeaderTextValue(9, "Perc")
            .HeaderTextValue(10, "Somm/Scont")
            .HeaderTextValue(11, "Prest.Occas")
            .HeaderTextValue(12, "Note")
            .HeaderTextValue(13, "Tot.Riga")
            flexFatture.ColHidden(9) = True
            flexFatture.ColHidden(10) = True


            ' The casts expect columns 1 and 3 to be text-box columns. Column 3 accepts at most
            ' two characters.
            CType(.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 700
            CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


            .OnEnterGoNextCol = True
            .ExtendLastCol = False

            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Widths scale with the grid width, capped at 1200. At 1200, one seventh is about
            ' 171.4, giving column 1 about 571, columns 4 and 7 about 121, and column 5 about 111.
            ' At 700 they are 500, 50 and 40. Column 12 gets no width here.
            Dim int_Width As Integer = .Width
            If int_Width > 1200 Then int_Width = 1200
            .ColWidth(0) = 120
            .ColWidth(1) = (int_Width / 7) + 400
            .ColWidth(2) = 70
            .ColWidth(3) = 50
            .ColWidth(4) = (int_Width / 7) - 50
            .ColWidth(5) = (int_Width / 7) - 60
            .ColWidth(6) = 60
            .ColWidth(7) = (int_Width / 7) - 50
            .ColWidth(8) = 70
            .ColWidth(9) = 40
            .ColWidth(10) = 40
            .ColWidth(11) = 85
            .ColWidth(13) = 60

            ' Columns 8 and 12 are hidden whatever the mode below.
            .ColHidden(8) = True
            .ColHidden(12) = True

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' If the RecentFiles entry for this registration number converts to 4 or 0, six
            ' columns are hidden. CDbl raises InvalidCastException when the entry is not numeric.
            If CDbl(SessionState.AppState.RecentFiles(RegistrationNumber)) = 4 Or CDbl(SessionState.AppState.RecentFiles(RegistrationNumber)) = 0 Then
                .ColHidden(2) = True
                .ColHidden(3) = True
                .ColHidden(4) = True
                .ColHidden(7) = True
                .ColHidden(11) = True
                .ColHidden(13) = True

                ' Column 1 takes the width of five of the hidden columns, but not column 13. At
                ' width 1200 this gives 571+70+50+121+121+85 = 1018.
                .ColWidth(1) = .get_ColWidth(1) + .get_ColWidth(2) + .get_ColWidth(3) + .get_ColWidth(4) + _
                .get_ColWidth(7) + .get_ColWidth(11)
            End If
        End With

        ' The current cell moves to the top-left before the payment list is filled.
        flexFatture.Row = 0
        flexFatture.Col = 0
        LoadPaymentMethods()

    End Sub

    Private Sub LoadPaymentMethods()

        ' Only the combo is cleared; _codes and _descriptions are overwritten from index 0, so
        ' combo index i matches _codes(i) and _descriptions(i).
        cmbPagamento.Items.Clear()


        Data.BatchRunner.OpenReportExtraColumnAMTable("", True)

        ' A non-zero seek result means the category key was found. The loop then reads consecutive
        ' records until EOF or until Categoria stops matching that key.
        If Apollo.ApolloAPI.sx_Seek(Resources2.StringTable.GetString2(79058)) <> 0 Then 'prima categoria dopo intestazione cli/for
            Dim loopcontor As Integer = 0
            Do Until Apollo.ApolloAPI.sx_Eof() Or Apollo.ApolloAPI.sx_GetString("Categoria").Trim() <> Resources2.StringTable.GetString2(79058) 'Pagamenti
                cmbPagamento.Items.Add(Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79066))))
                _codes(loopcontor) = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79066)))
                _descriptions(loopcontor) = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93328)))
                loopcontor = loopcontor + 1
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
        End If
        ' The table is closed whether or not the seek found anything.
        Apollo.ApolloAPI.sx_Close()

    End Sub

    Public Sub LoadInvoice() 'modify fattura

        ' -1 for row and previous column means no cell is tracked yet.
        _currentRow = -1
        _previousColumnIndex = -1

        AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)

        LoadAddressTable()

        ' _isLoading stays True through grid setup, field reset and table reads, and is cleared
        ' only at the end.
        _isLoading = True
        _notesText = ""



        ResizeToMainScreen()

        ConfigureGrid()

        ResetInvoiceFields()

        ' The company name comes from the first record of this table.
        Data.BatchRunner.OpenReportAmountColumnTable("", True)

        Apollo.ApolloAPI.sx_Go(1)

        _companyName = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))

        Apollo.ApolloAPI.sx_Close()

        If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then 'NORMALE 
            QuantityLabel.Text = ""
        Else
            QuantityLabel.Text = Resources2.StringTable.GetString2(93780)
        End If

        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' Record 8 + RegistrationNumber gives the customer name; the cursor then moves to record
        ' RegistrationNumber. For registration 3, these are records 11 and 3.
        Apollo.ApolloAPI.sx_Go(8 + RegistrationNumber)
        _customerName = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77072))
        Apollo.ApolloAPI.sx_Go(RegistrationNumber)

        Dim storedValue As Integer = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(60746))
        Apollo.ApolloAPI.sx_Close()

        RecalculateTotals(False)

        ' _isLoading is set True again after RecalculateTotals. This keeps it True while the
        ' registration, number and date fields are written, whatever RecalculateTotals left it as.
        _isLoading = True
        lblNumReg.Text = RegistrationNumber.ToString
        CeeCode.Text = "360"


        ' Type_ContrNN is set to "2" before SuggestNextInvoiceNumber runs.
        SessionState.AppState.Type_ContrNN = "2" 'modify fattura 
        SuggestNextInvoiceNumber()

        ' ValidateInvoiceNumber takes characters 7 to 10 of this text as the year in its lookup
        ' key.
        txtDataDoc.Text = SessionState.AppState.LastRunStamp

        _isLoading = False

    End Sub

    ''' <summary>
    ''' Same sequence as LoadInvoice, but it skips SuggestNextInvoiceNumber, so InvoiceNumberBox
    ''' keeps whatever ResetInvoiceFields left.
    ''' </summary>
    Sub LoadInvoiceBasic()

        _currentRow = -1
        _previousColumnIndex = -1

        AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)

        LoadAddressTable()

        _isLoading = True
        _notesText = ""

        ResizeToMainScreen()

        ConfigureGrid()

        ResetInvoiceFields()

        Data.BatchRunner.OpenReportAmountColumnTable("", True)

        Apollo.ApolloAPI.sx_Go(1)

        _companyName = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))

        Apollo.ApolloAPI.sx_Close()

        If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then 'NORMALE 
            QuantityLabel.Text = ""
        Else
            QuantityLabel.Text = Resources2.StringTable.GetString2(93780)
        End If

        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        Apollo.ApolloAPI.sx_Go(8 + RegistrationNumber)
        _customerName = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77072))
        Apollo.ApolloAPI.sx_Go(RegistrationNumber)

        Dim storedValue As Integer = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(60746))
        Apollo.ApolloAPI.sx_Close()

        RecalculateTotals(False)

        _isLoading = True
        lblNumReg.Text = RegistrationNumber.ToString
        CeeCode.Text = "360"


        SessionState.AppState.Type_ContrNN = "2" 'modify fattura 
        txtDataDoc.Text = SessionState.AppState.LastRunStamp

        _isLoading = False

    End Sub

    ''' <summary>
    ''' Returns False, with a message, for an empty box or a number not found. Otherwise it returns
    ''' True, including when _isLoading is already True and the lookup is skipped.
    ''' </summary>
    Function ValidateInvoiceNumber() As Boolean
        ValidateInvoiceNumber = True

        If Trim(InvoiceNumberBox.Text) = "" Then
            ValidateInvoiceNumber = False
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(54432), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Return False
        End If

        If _isLoading = False Then
            _isLoading = True
            ' _isLoading is raised while the box is rewritten. Val plus "000" pads to three
            ' digits: "7" becomes "007", "12a" becomes "012", "abc" becomes "000", and "1234"
            ' stays "1234".
            InvoiceNumberBox.Text = Val(InvoiceNumberBox.Text).ToString("000")
            OperationNumber = InvoiceNumberBox.Text
            _isLoading = False
            Data.BatchRunner.OpenReportExtraColumnALTable("", True)

            ' The key joins the registration number (formatted with a resource string), the four
            ' characters at positions 7 to 10 of txtDataDoc and the padded number. A zero seek
            ' result means no match; OperationNumber is then cleared.
            If InvoiceNumberBox.Text.Trim() = "" OrElse Apollo.ApolloAPI.sx_Seek(RegistrationNumber.ToString(Resources2.StringTable.GetString2(1580)) & Mid(txtDataDoc.Text, 7, 4) & InvoiceNumberBox.Text) = 0 Then
                Apollo.ApolloAPI.sx_Close()
                OperationNumber = ""
                If _isLoading = False Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97816) & InvoiceNumberBox.Text & Resources2.StringTable.GetString2(97910) & RegistrationNumber.ToString, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End If
                Return False
            End If
            ' The field is read before sx_Close, while the matched record is still current.
            Dim otheridpar As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
            Apollo.ApolloAPI.sx_Close()


            ' On a match, OK is shown and the number box is locked before the lines are imported.
            ' _isSaving is True only for the duration of ImportInvoiceLines.
            If _isLoading = False Then
                cmdOK.Visible = True
                InvoiceNumberBox.Enabled = False

                    _isSaving = True
                    ImportInvoiceLines()  'Prescelta la fattura di..."
                    _isSaving = False

            Else

            End If

        Else

        End If

    End Function




End Class
End Namespace
