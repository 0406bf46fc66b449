' Resets the invoice entry form and its FlexScadenze due-date grid, then fills the grid's first
' four rows from a rate record. RefreshDueDates sets captions and CashCode from the first letters
' of CompanyTypeCode and from StatusMessage, rebuilds a 61-row, 7-column grid with default values,
' and resolves the cash and client codes through RecordLookup against a table opened by
' BatchRunner. Unless ForceTotalCalculation is set, it seeks a record by the resolved code and
' turns its four percentages into amounts of TotalAmount and its four text fields into due dates
' counted from InvoiceDate. It ends by writing operationNumber into txtNumOp and calling
' PopulateInvoice.
Namespace Invoicing
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' operationNumber defaults to empty and is written into txtNumOp near the end, so it
        ''' replaces any text set earlier in this method. Module-level state read or changed here
        ''' includes CashCode, StatusMessage, CompanyCode, InvoiceDate and RateAmount.
        ''' </summary>
        Public Sub RefreshDueDates(Optional ByVal operationNumber As String = "")
            Dim dueDate4 As String
            Dim dueDate3 As String
            Dim dueDate2 As String
            Dim dueDate1 As String
            Dim pos4 As Integer
            Dim pos3 As Integer
            Dim pos2 As Integer
            Dim pos1 As Integer
            Dim days4 As String
            Dim days3 As String
            Dim days2 As String
            Dim days1 As String
            Dim term4 As String = ""
            Dim term3 As String = ""
            Dim term2 As String = ""
            Dim term1 As String = ""
            Dim amount4 As String
            Dim amount3 As String
            Dim amount2 As String
            Dim amount1 As String
            Dim baseAmount As Decimal
            Dim rate4 As Decimal
            Dim rate3 As Decimal
            Dim rate2 As Decimal
            Dim rate1 As Decimal
            Dim lookupCode As String = ""
            Dim lookupDescription As String
            Dim lookupIndex As Integer
            Dim rowIndex As Integer
            Dim colIndex As Integer
            Dim cashColumnValue As String
            Dim gridRow As Integer
            Dim clientCodeValue As String
            Dim fontSize As Integer

            Try
                ' The operation-number field starts editable. The IsDirty and plain "C" branches
                ' below then lock or hide it.
                txtNumOp.Enabled = True
                txtNumOp.TabStop = True

                chkFatNC.Visible = True

                ' A dirty form gets a fixed operation number and a locked field, and chkFatNC is
                ' hidden. Unless AllAccounts is True, the check at 72 makes chkFatNC visible
                ' again.
                If IsDirty = True Then
                    txtNumOp.Text = "7418"
                    txtNumOp.Enabled = False
                    txtNumOp.TabStop = False
                    chkTotale.Checked = True

                    chkFatNC.Visible = False
                    chkFatNC.Checked = False
                End If

                txtCodCliForni.Text = ""
                txtDeskCliForni.Text = ""

                lblAnnoFattura.Text = "Inserimento documenti anno 2022"

                ' ClientCode is read once here. Both the AccountingEnabled branches and the client
                ' lookup below use this copy.
                clientCodeValue = ClientCode

                FlexScadenze.TextMatrix(0, 1) = Global.Formatting.AmountFormatter.FormatDecimal(TotalAmount, 2)
                txtTotale.Text = Global.Formatting.AmountFormatter.FormatDecimal(TotalAmount, 2)

                ' RateAmount is reset to zero on every refresh, whatever branch is taken later.
                RateAmount = 0

                txtNumFatt.Text = CustomerCode

                ' AllAccounts decides visibility of chkFatNC and the invoice-number field. This
                ' overrides what the IsDirty block set.
                If AllAccounts = True Then
                    chkFatNC.Visible = False
                    txtNumFatt.Visible = False
                    lblNumFt.Visible = False
                Else
                    chkFatNC.Visible = True
                    txtNumFatt.Visible = True
                    lblNumFt.Visible = True
                End If

                ' Only the first two characters are compared, so for example "CFX" takes the CF
                ' branch.
                If Mid(CompanyTypeCode, 1, 2) = "CF" Then
                    lblForCli.Text = "Fornit."
                    lblPagInc.Text = "Pag/Inc+"
                    txtDescrizione.Text = OperationDescription
                    CashCode = "_"
                ElseIf Mid(CompanyTypeCode, 1, 2) = "CM" Then
                    lblForCli.Text = "Cliente"
                    lblPagInc.Text = "Pag/Inc-"
                    txtDescrizione.Text = OperationDescription
                    CashCode = "."
                ' Any other code starting with C, apart from CF and CM, takes this branch and gets
                ' supplier labels and CashCode. It clears StatusMessage, so
                ' the "contabilizza" checks below then take their Else branches.
                ElseIf Mid(CompanyTypeCode, 1, 1) = "C" Then
                    lblForCli.Text = "Fornit."
                    lblPagInc.Text = "Pag/Inc+"
                    txtDescrizione.Text = OperationDescription
                    CashCode = "_"

                    StatusMessage = ""

                    lblNumOp.Visible = False
                    txtNumOp.Visible = False

                    txtNumOp.Text = ""
                End If

                ' StatusMessage must equal "contabilizza" exactly. The plain "C" branch has
                ' already cleared it, so it never matches for those codes.
                If StatusMessage = "contabilizza" Then
                    chkFatNC.Checked = True
                Else
                    chkFatNC.Checked = False
                End If

                ' In "contabilizza" mode, CashCode is flipped against the branches above. CF
                ' becomes "." and every other type becomes "_", and the description gets a prefix.
                If StatusMessage = "contabilizza" Then
                    If Mid(CompanyTypeCode, 1, 2) = "CF" Then
                        txtDescrizione.Text = "rif. bolla n. " & OperationDescription
                        CashCode = "."
                    Else
                        txtDescrizione.Text = "rif. fattura n. " & OperationDescription
                        CashCode = "_"
                    End If
                End If

                With FlexScadenze

                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                    .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                    fontSize = 9

                    .SetGridStyle = 7
                    .ColumnHeadersDefaultCellStyle.Font = New Font("Courier New", fontSize)
                    .RowHeadersDefaultCellStyle.Font = New Font("Courier New", fontSize)
                    .DefaultCellStyle.Font = New Font("Courier New", fontSize)

                    ' Seven columns and 61 rows are set up. Columns 4 to 6 are hidden below but
                    ' still hold the cash code and the "." or "_" marker that later steps read
                    ' back.
                    .ColumnCount = 7
                    .FixedRows = 1
                    .Font = New Font("Courier New", fontSize, FontStyle.Regular)

                    .Clear()
                    .ClearMergeCells(-1)
                    .RowCount = 61

                    .ColWidth(0) = 100
                    .ColWidth(1) = 130
                    .ColWidth(2) = 90
                    .ColWidth(3) = 90

                    .ColAlignment(0) = DataGridViewContentAlignment.MiddleRight
                    .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                    .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                    .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
                    'nascondi
                    For colIndex = 4 To .ColumnCount - 1
                        .ColHidden(colIndex) = True
                    Next

                    .HeaderTextValue(0, "Data")
                    .HeaderTextValue(1, "Importo")
                    .HeaderTextValue(2, "Sconto")
                    .HeaderTextValue(3, "pagam.")
                    .HeaderTextValue(4, "cas")
                    .HeaderTextValue(5, "banca")
                    .HeaderTextValue(6, "m/z")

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

                    .ExtendLastCol = False

                    ' Fills default values into every row. Column 6 always gets the opposite
                    ' symbol of CashCode: "_" gives "." and "." gives "_".
                    For rowIndex = 0 To .RowCount - 1

                        .TextMatrix(rowIndex, 0) = Global.SessionState.AppState.CurrentDateTimeText

                        .TextMatrix(rowIndex, 3) = "100"  'combo dei pagamento

                        If CashCode = "_" Then
                            .TextMatrix(rowIndex, 6) = "."
                        Else
                            .TextMatrix(rowIndex, 6) = "_"
                        End If

                        ' Row 0 is left out of the "0,00" amount and the cash default, so the
                        ' first row keeps the total amount it carries.
                        If rowIndex <> 0 Then
                            .TextMatrix(rowIndex, 1) = "0,00"
                            .TextMatrix(rowIndex, 4) = "100" 'casse
                        End If

                        .TextMatrix(rowIndex, 2) = "100"

                        ' The same form-level settings run on every row. Accounting mode swaps
                        ' cmdOK for cmdContabilizza and locks the client code. Otherwise a blank
                        ' CompanyCode becomes "1", so the cash lookup below never gets a blank
                        ' code from this path.
                        If AccountingEnabled = True Then
                            txtCodCassa.Text = CompanyCode
                            txtCodCliForni.Text = clientCodeValue

                            Me.Text = "Inserimento scadenze flusso cassa da LIQ. fatture nuove"
                            lblNumFt.Visible = False
                            lblNumOp.Visible = False

                            txtNumFatt.Visible = False
                            txtNumOp.Visible = False

                            cmdOK.Visible = False
                            cmdContabilizza.Visible = True

                            txtCodCliForni.ReadOnly = True
                            txtCodCliForni.Enabled = False
                        Else
                            cmdContabilizza.Visible = False
                            cmdOK.Visible = True

                            If Trim(CompanyCode) = "" Then
                                CompanyCode = "1" 'di default
                            End If
                        End If
                    Next

                End With

                ' A second pass over all rows writes the same defaults and form settings as the
                ' block above, using FlexScadenze directly instead of the With block.
                For gridRow = 0 To FlexScadenze.RowCount - 1

                    FlexScadenze.TextMatrix(gridRow, 0) = Global.SessionState.AppState.CurrentDateTimeText
                    FlexScadenze.TextMatrix(gridRow, 3) = "100"

                    If CashCode = "_" Then
                        FlexScadenze.TextMatrix(gridRow, 6) = "."
                    Else
                        FlexScadenze.TextMatrix(gridRow, 6) = "_"
                    End If
                    If gridRow <> 0 Then
                        FlexScadenze.TextMatrix(gridRow, 1) = "0,00"
                        FlexScadenze.TextMatrix(gridRow, 4) = "100" 'casse
                    End If

                    FlexScadenze.TextMatrix(gridRow, 2) = "100"

                    If AccountingEnabled = True Then
                        txtCodCassa.Text = CompanyCode
                        txtCodCliForni.Text = clientCodeValue

                        Me.Text = "Inserimento scadenze flusso cassa da LIQ. fatture nuove"
                        cashColumnValue = FlexScadenze.TextMatrix(gridRow, 4)
                        lblNumFt.Visible = False
                        lblNumOp.Visible = False

                        txtNumFatt.Visible = False
                        txtNumOp.Visible = False

                        cmdOK.Visible = False
                        cmdContabilizza.Visible = True

                        txtCodCliForni.ReadOnly = True
                        txtCodCliForni.Enabled = False
                    Else
                        cmdContabilizza.Visible = False
                        cmdOK.Visible = True

                        If Trim(CompanyCode) = "" Then
                            CompanyCode = "1" 'di default
                        End If
                    End If
                Next


                ' The lookups run only when BatchRunner opens its table. If it does not,
                ' txtCodCassa and txtCodCliForni keep the values set earlier, and lookupCode stays
                ' empty for the seek at 328.
                If Global.Data.BatchRunner.OpenReportTertiaryTable("", True) Then

                    ' lookupIndex is passed to both calls and starts at zero. Each LoadRecordBatch
                    ' call writes its results back into lookupCode and lookupDescription, which
                    ' fill the code and description boxes.
                    lookupIndex = 0

                    lookupDescription = CompanyCode
                    lookupCode = CompanyCode

                    Global.CodeUtils.RecordLookup.LoadRecordBatch(lookupCode, lookupDescription, "", "", "", "", "", "", "", lookupIndex, "", True)
                    txtCodCassa.Text = lookupCode
                    txtDeskCassa.Text = lookupDescription

                    ' After this second lookup, lookupCode holds the resolved client code, and
                    ' that value is the key used in the seek further down.
                    lookupDescription = clientCodeValue
                    lookupCode = clientCodeValue

                    Global.CodeUtils.RecordLookup.LoadRecordBatch(lookupCode, lookupDescription, "", "", "", "", "", "", "", lookupIndex, "", True)
                    txtCodCliForni.Text = lookupCode
                    txtDeskCliForni.Text = lookupDescription

                    ' Selects the table's work area before closing it, so that sx_Close acts on
                    ' the table opened at 278.
                    Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                    Apollo.ApolloAPI.sx_Close()

                End If


                ' Replaces the default cash value of every row with the cash code now in
                ' txtCodCassa.
                For rowIndex = 0 To FlexScadenze.RowCount - 1
                    FlexScadenze.TextMatrix(rowIndex, 4) = txtCodCassa.Text 'carica le casse
                Next

                ' Only in accounting mode without a forced total is row 0 set to the cash code and
                ' TotalAmount. The header follows the marker: CashCode "_" puts "." in column 6,
                ' which gives "importo C".
                If AccountingEnabled = True And Not ForceTotalCalculation Then

                    FlexScadenze.TextMatrix(0, 4) = txtCodCassa.Text ' la prima cassa
                    FlexScadenze.TextMatrix(0, 1) = Global.Formatting.AmountFormatter.FormatDecimal(TotalAmount, 2)

                    If FlexScadenze.TextMatrix(0, 6) = "." Then
                        FlexScadenze.HeaderTextValue(1, "importo C")  'contabilizza
                    Else
                        FlexScadenze.HeaderTextValue(1, "importo V") 'normale
                    End If

                End If

                If ForceTotalCalculation = False Then

                    ' Rates start at zero, so a failed open or seek leaves all four at zero and
                    ' the grid rows keep their defaults.
                    rate1 = 0
                    rate2 = 0
                    rate3 = 0
                    rate4 = 0

                    If Global.Data.BatchRunner.RunOrderedPageBatch("", True) Then

                        ' sx_Seek returns non-zero when the key is found. Only then are the rates,
                        ' amounts and terms read together, so the amount strings are set whenever
                        ' a rate is non-zero.
                        If Apollo.ApolloAPI.sx_Seek(lookupCode) <> 0 Then

                            baseAmount = TotalAmount

                            rate1 = Val(Apollo.ApolloAPI.sx_GetString("aliquota_iva.percentuale1"))
                            rate2 = Val(Apollo.ApolloAPI.sx_GetString("aliquota_iva.percentualeacq"))
                            rate3 = Val(Apollo.ApolloAPI.sx_GetString("aliquota_iva.percagricoltura"))
                            rate4 = Val(Apollo.ApolloAPI.sx_GetString("aliquota_iva.percentuale2"))

                            ' Each amount is that rate's percentage of TotalAmount. For example,
                            ' rate 22 on 1000 gives 220, formatted to two decimals.
                            amount1 = Global.Formatting.AmountFormatter.FormatDecimal(rate1 * baseAmount / 100, 2)
                            amount2 = Global.Formatting.AmountFormatter.FormatDecimal(rate2 * baseAmount / 100, 2)
                            amount3 = Global.Formatting.AmountFormatter.FormatDecimal(rate3 * baseAmount / 100, 2)
                            amount4 = Global.Formatting.AmountFormatter.FormatDecimal(rate4 * baseAmount / 100, 2)


                            term1 = Apollo.ApolloAPI.sx_GetString("aliquota_iva.id").Trim
                            term2 = Apollo.ApolloAPI.sx_GetString("aliquota_iva.descrizione").Trim
                            term3 = Apollo.ApolloAPI.sx_GetString("aliquota_iva.descrizionefe").Trim
                            term4 = Apollo.ApolloAPI.sx_GetString("aliquota_iva.note").Trim

                        End If

                        ' Closes the table opened by RunOrderedPageBatch. This runs only when that
                        ' open succeeded.
                        Apollo.ApolloAPI.sx_Close()
                    End If

                    ' Rows 0 to 3 each take one rate: percentuale1, percentualeacq,
                    ' percagricoltura and percentuale2, in that order. Rows after 3 keep their
                    ' defaults.
                    If rate1 <> 0 Or rate2 <> 0 Or rate3 <> 0 Or rate4 <> 0 Then
                        FlexScadenze.TextMatrix(0, 1) = amount1
                        FlexScadenze.TextMatrix(1, 1) = amount2
                        FlexScadenze.TextMatrix(2, 1) = amount3
                        FlexScadenze.TextMatrix(3, 1) = amount4

                        days1 = term1
                        days2 = term2
                        days3 = term3
                        days4 = term4

                        'giorni
                        pos1 = InStr(1, term1, "step2", CompareMethod.Binary)
                        pos2 = InStr(1, term2, "step2", CompareMethod.Binary)
                        pos3 = InStr(1, term3, "step2", CompareMethod.Binary)
                        pos4 = InStr(1, term4, "step2", CompareMethod.Binary)

                        ' Without the marker, Val reads the leading number. "30" adds 30 days to
                        ' InvoiceDate, and a non-numeric term gives 0, so the due date equals the
                        ' invoice date. The result is day/month/year without zero padding, such as
                        ' "5/3/2022".
                        If pos1 = 0 Then
                            Dim dueDate As DateTime = DateAdd(DateInterval.Day, Val(term1), CDate(InvoiceDate))
                            dueDate1 = dueDate.Day.ToString + "/" + dueDate.Month.ToString + "/" + dueDate.Year.ToString
                        Else
                            ' With the marker, only the text before it counts. "60step2" gives a
                            ' position of 3, so days1 becomes "60", and AddDaysToDate adds 60 days
                            ' as a Short.
                            days1 = Mid(term1, 1, pos1 - 1)
                            dueDate1 = Global.CodeValues.DataHelper.AddDaysToDate(InvoiceDate, CShort(Val(days1)))
                        End If
                        If pos2 = 0 Then
                            Dim dueDate As DateTime = DateAdd(DateInterval.Day, Val(term2), CDate(InvoiceDate))
                            dueDate2 = dueDate.Day.ToString + "/" + dueDate.Month.ToString + "/" + dueDate.Year.ToString
                        Else
                            days2 = Mid(term2, 1, pos2 - 1)
                            dueDate2 = Global.CodeValues.DataHelper.AddDaysToDate(InvoiceDate, CShort(Val(days2)))
                        End If
                        If pos3 = 0 Then
                            Dim dueDate As DateTime = DateAdd(DateInterval.Day, Val(term3), CDate(InvoiceDate))
                            dueDate3 = dueDate.Day.ToString + "/" + dueDate.Month.ToString + "/" + dueDate.Year.ToString
                        Else
                            days3 = Mid(term3, 1, pos3 - 1)
                            dueDate3 = Global.CodeValues.DataHelper.AddDaysToDate(InvoiceDate, CShort(Val(days3)))
                        End If
                        If pos4 = 0 Then
                            Dim dueDate As DateTime = DateAdd(DateInterval.Day, Val(term4), CDate(InvoiceDate))
                            dueDate4 = dueDate.Day.ToString + "/" + dueDate.Month.ToString + "/" + dueDate.Year.ToString
                        Else
                            days4 = Mid(term4, 1, pos4 - 1)
                            dueDate4 = Global.CodeValues.DataHelper.AddDaysToDate(InvoiceDate, CShort(Val(days4)))
                        End If

                        FlexScadenze.TextMatrix(0, 0) = dueDate1
                        FlexScadenze.TextMatrix(1, 0) = dueDate2
                        FlexScadenze.TextMatrix(2, 0) = dueDate3
                        FlexScadenze.TextMatrix(3, 0) = dueDate4

                        ' Column 2 gets the day count: the text before "step2", or the whole term
                        ' when the marker is absent. Column 3 keeps the full term text.
                        FlexScadenze.TextMatrix(0, 2) = days1
                        FlexScadenze.TextMatrix(1, 2) = days2
                        FlexScadenze.TextMatrix(2, 2) = days3
                        FlexScadenze.TextMatrix(3, 2) = days4

                        FlexScadenze.TextMatrix(0, 3) = term1
                        FlexScadenze.TextMatrix(1, 3) = term2
                        FlexScadenze.TextMatrix(2, 3) = term3
                        FlexScadenze.TextMatrix(3, 3) = term4

                    End If

                    StatusBar1.Items(3).Text = ""

                Else

                    txtNumOp.Enabled = True

                    StatusBar1.Items(3).Text = "modifica ** "

                    InvoiceDate = Global.SessionState.AppState.CurrentDateTimeText

                End If

                txtNumOp.Text = operationNumber

                ' PopulateInvoice runs last, after every grid cell and field above has been set.
                ' An exception anywhere before this point skips it and the rest of the method, so
                ' the grid may be only partly filled when the message box appears.
                PopulateInvoice()

            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Activation.LicenseChecks.AppName)
            End Try

        End Sub

    End Class
End Namespace
