' Sizes the invoice form to the main screen, lays out the 14-column invoice grid, keeps status-bar
' hints in step with the focused control, turns a gross row price into a net one, and loads a
' fresh invoice with defaults read from Apollo tables. The grid layout is shared state: the
' net-price routine reads the price in column 4 and the VAT percent in column 6, and the status
' hint for column 11 depends on that column not being hidden. LoadInvoiceData runs the other steps
' in order, building the grid before resizing the form. It also holds _suppressWarnings on while
' it loads. Each Apollo table is opened, positioned with sx_Go or sx_Seek, read, and closed before
' the next one is opened.
Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form


    Public Sub ResizeToMainScreen()

        ' The height leaves 60 pixels of the main screen free. The width follows the screen but is
        ' capped at 1500, so a 1920-wide screen gives 1500 and a 1366-wide one keeps 1366.
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width
        Select Case Me.Width
            Case Is > 1500 : Me.Width = 1500
        End Select



        ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub


    ''' <summary>
    ''' Refreshes the hint panels for whichever control now has focus. It does nothing while the
    ''' form has unsaved changes, so hints set earlier stay in place.
    ''' </summary>
    Private Sub UpdateStatusBarPanels()
        '---- imposta la status bar all'accadimento dell'evento 
        '     GotFocus del controllo attivo

        If IsDirty = True Then Exit Sub


        StatusBar1.Items(1).Text = Resources2.StringTable.GetString2(85753)
        StatusBar1.Items(4).Text = Resources2.StringTable.GetString2(91882)
        ' Panels 8, 3 and 11 get text only when the document-number box has focus. For any other
        ' control they are blanked.
        Select Case Me.ActiveControl.Name
            Case txtNumDoc.Name
                StatusBar1.Items(8).Text = Resources2.StringTable.GetString2(91915)
                StatusBar1.Items(3).Text = Resources2.StringTable.GetString2(91929)
                StatusBar1.Items(11).Text = Resources2.StringTable.GetString2(54379)
            Case Else
                StatusBar1.Items(8).Text = ""
                StatusBar1.Items(3).Text = ""
                StatusBar1.Items(11).Text = ""
        End Select
        Select Case Me.ActiveControl.Name
            Case txtCodPagamento.Name
                StatusBar1.Items(5).Text = Resources2.StringTable.GetString2(54105)
            Case Else
                StatusBar1.Items(5).Text = ""
        End Select


        Select Case Me.ActiveControl.Name
            Case txtNOTE1.Name
                StatusBar1.Items(6).Text = Resources2.StringTable.GetString2(54139)
            Case Else
                StatusBar1.Items(6).Text = ""
        End Select


        Select Case Me.ActiveControl.Name
            Case txtNOTE2.Name
                StatusBar1.Items(7).Text = Resources2.StringTable.GetString2(91950)
            Case Else
                StatusBar1.Items(7).Text = ""
        End Select

        ' Panel 2 is only ever set here, never cleared, and only when grid column 11 is visible
        ' and current. The operator is And, not AndAlso, so all three tests are evaluated every
        ' time.
        If Me.ActiveControl.Name = flexFatture.Name And Not flexFatture.ColHidden(11) And flexFatture.Col = 11 Then
            StatusBar1.Items(2).Text = Resources2.StringTable.GetString2(92010)
        End If

        ' This runs after the Select above, so panel 8 always ends up with this text, whichever
        ' control is active.
        StatusBar1.Items(8).Text = Resources2.StringTable.GetString2(60902)



    End Sub

    ''' <summary>
    ''' Treats column 4 of the current row as a VAT-inclusive price and replaces it with the price
    ''' net of the VAT percent in column 6. The totals are then recalculated.
    ''' </summary>
    Private Sub RecalculateNetAmount()
        '---- al tasto del mouse

        Dim Prezzo As String
        Dim PrezzoNetto As Decimal
        Dim PrezzoListino As Decimal
        Dim PercIva As Decimal
        Dim nColPrezzo As Short
        Dim nRow As Integer


        With Me.flexFatture
            ' With no current cell there is no row to work on, and the totals are not recalculated
            ' either.
            If .CurrentCell Is Nothing Then
                Exit Sub
            End If


            nRow = .CurrentCell.RowIndex

            '---- salta alla colonna Percentuale IVA
            nColPrezzo = .Col
            ' As a side effect, the grid's current column moves one step to the right.
            .Col += 1

            Prezzo = flexFatture.TextMatrix(nRow, 6)
            ' Val reads the leading number, so "22" gives 0.22. Blank or non-numeric text gives 0,
            ' which leaves the price untouched.
            PercIva = Val(Prezzo) / 100
            If PercIva > 0 Then
                Prezzo = Trim(flexFatture.TextMatrix(.Row, 4))
                ' The rightmost dot or comma is kept as the decimal point and any other is dropped.
                Prezzo = Formatting.AmountFormatter.NormalizeDecimalText(Prezzo)
                PrezzoListino = Val(Prezzo)

                ' Example: a price of 122 with 22 percent VAT gives 122 / 1.22 = 100.00.
                PrezzoNetto = Math.Round(PrezzoListino / (1 + PercIva), 2)

                ' The grid cell below receives Prezzo as left by this call, 15 wide with 2
                ' decimals by default.
                Calculation.DecimalFieldFormatter.FormatDecimalField(PrezzoNetto, Prezzo, 15, 2)
                ' A setting of 3 or 4 redoes the division with that many decimals, overwriting the
                ' 2-decimal result. For example, 10 / 1.22 gives 8.20, 8.197 or 8.1967. Any other
                ' value keeps 2 decimals.
                If SessionState.AppState.PaymentTermsDays = 3 Then
                    PrezzoNetto = Math.Round(PrezzoListino / (1 + PercIva), 3)
                    Calculation.DecimalFieldFormatter.FormatDecimalField(PrezzoNetto, Prezzo, 15, 3)
                End If
                If SessionState.AppState.PaymentTermsDays = 4 Then
                    PrezzoNetto = Math.Round(PrezzoListino / (1 + PercIva), 4)
                    Calculation.DecimalFieldFormatter.FormatDecimalField(PrezzoNetto, Prezzo, 15, 4)
                End If
                .TextMatrix(nRow, 4) = Prezzo
            End If

        End With  ' flexFatture



        ' Runs whether or not the price changed, including when the VAT percent was zero.
        RecalculateTotals(False)

    End Sub


    ''' <summary>
    ''' Rebuilds the invoice grid from scratch: fonts, 14 columns (indices 0 to 13), headers,
    ''' alignment, editing behaviour and widths. Some columns are hidden depending on the current
    ''' action kind.
    ''' </summary>
    Private Sub ConfigureInvoiceGrid()
        '---- Inizializza la griglia
        With Me.flexFatture
            Dim nCols As Integer = 14
            Dim nFont As Short = 9

            .SetGridStyle = 7
            ' Headers use the same font family as the cells, one point smaller: 8 against 9.
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), nFont - 1)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), nFont - 1)
            .DefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), nFont)


            .ColumnCount = nCols

            .FixedRows = 1

            .Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), nFont, System.Drawing.FontStyle.Regular)

            ' After the clear, the rows are emptied and the fixed header row is set again before
            ' new rows are added.
            .Clear()
            .ClearMergeCells()
            .RowCount = 0
            .FixedRows = 1

            .FixedCols = 0
            ' Allocates 1480 rows in advance, so rows are filled rather than added during entry.
            .RowCount = 1480
            ' Columns 9 and 10 hold Boolean values but are hidden further down.
            .ColDataType(9) = GetType(System.Boolean)
            .ColDataType(10) = GetType(System.Boolean)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(28800))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28826))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(28838))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(31378))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(28878))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(28896))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(28908))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(28926))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(28952))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(28964))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(29994))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(28976))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(29026))
            ' The casts assume columns 1 and 3 are text-box columns; any other column type raises
            ' InvalidCastException. Column 1 accepts up to 700 characters and column 3 up to 2.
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
            .DefaultCellStyle.WrapMode = DataGridViewTriState.[True]

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .OnEnterGoNextCol() = True
            .ExtendLastCol = False

            For Each column As System.Windows.Forms.DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Widths are based on the grid's width at this point, capped at 1200. LoadInvoiceData
            ' calls this before resizing the form. With 1200, column 1 is about 571 and columns 4
            ' and 7 about 121. Column 12 gets no width and is hidden below.
            Dim App_Width = .Width

            If App_Width > 1200 Then : App_Width = 1200 : End If

            .ColWidth(0) = 120
            .ColWidth(1) = (App_Width / 7) + 400
            .ColWidth(2) = 70
            .ColWidth(3) = 50
            .ColWidth(4) = (App_Width / 7) - 50
            .ColWidth(5) = (App_Width / 7) - 60
            .ColWidth(6) = 60
            .ColWidth(7) = (App_Width / 7) - 50
            .ColWidth(8) = 70
            .ColWidth(9) = 40
            .ColWidth(10) = 40
            .ColWidth(11) = 85
            .ColWidth(13) = 60


            .ColHidden(8) = True
            .ColHidden(12) = True



            .ColHidden(9) = True
            .ColHidden(10) = True

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' For action kinds whose stored value is 4 or 0, columns 2, 3, 4, 7, 11 and 13 are
            ' hidden. Because column 11 is hidden, UpdateStatusBarPanels never sets panel 2 in
            ' this mode.
            If SessionState.AppState.RecentFiles(ActionKind) = 4 Or SessionState.AppState.RecentFiles(ActionKind) = 0 Then

                .ColHidden(2) = True
                .ColHidden(3) = True
                .ColHidden(4) = True
                .ColHidden(7) = True
                .ColHidden(11) = True
                .ColHidden(13) = True


                ' Column 1 takes over the width of the hidden columns except 13. With a 1200 width
                ' that is 571 + 70 + 50 + 121 + 121 + 85 = 1018.
                .ColWidth(1) = CShort(.get_ColWidth(1) + .get_ColWidth(2) + .get_ColWidth(3) _
                                          + .get_ColWidth(4) + .get_ColWidth(7) + .get_ColWidth(11))


            End If


        End With


        FlexTemp.RowCount = 0

    End Sub
    ''' <summary>
    ''' Prepares the form for a new invoice. It resets controls and rebuilds the grid. It then reads
    ''' the default payment code, shipping, EAN-search and numbering settings for the current action
    ''' kind, picks the next invoice number, sets due-date day counts, and fills the bank-account
    ''' list with ten entries.
    ''' </summary>
    Private Sub LoadInvoiceData()
        '***** inizializza la riga
        Dim md As String = ""
        Dim pCodCausAssociata As String
        Dim pNumDoc As Integer
        Dim pTermUni As String
        Dim PcodCausale As String
        Dim pCodCliAssociato As String
        Dim pCodDestAssociata As String
        Dim nAle As Integer

        ssTAB_FT_HEADER.SelectTab(0)
        ssTAB_FT_CORPO.SelectTab(0)

        ' Turns off every control in the totals frame while the new document is loading.
        AmountTools.AppHelpers.SetControlsEnabled(Me.frameTotFattura, False)

        PreviousDocumentNumber = ""
        cmdShowAllegatoCliente.Visible = False
        cmbListino.Items.Clear()
        cmbListino.Text = ""
        ' The price-list box ends up with a blank first entry followed by "0" to "9", 11 items in
        ' all, and the blank entry is selected.
        cmbListino.Items.Add("")
        For nAle = 0 To 9
            cmbListino.Items.Add(nAle.ToString)
        Next nAle
        cmbListino.SelectedIndex = 0

        CurrencyIso = "" '--- azzera il codice Ean

        LoadRowsFromApollo()


        _attachmentPath = "" ' serve ad aggiornare i dati del file allegati

        PreviousValue = ""

        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False

        If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then
            QuantityLabel2.Text = Resources2.StringTable.GetString2(93750)
        Else
            QuantityLabel2.Text = Resources2.StringTable.GetString2(93780)
        End If

        ' Keeps warnings quiet during the loading steps. It is set again after RecalculateTotals
        ' and only switched off at the very end.
        _suppressWarnings = True

        lblNumReg.Text = ActionKind.ToString
        CurrencyIso = ""
        ConfigureInvoiceGrid()


        ResizeToMainScreen()


        ResetForm()


        ' Record 1 of this table holds the default payment code.
        Data.BatchRunner.OpenReportAmountColumnTable("", True)
        Apollo.ApolloAPI.sx_Go(1)
        _defaultPaymentCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))
        Apollo.ApolloAPI.sx_Close()
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' In the second table, record 8 + ActionKind holds the ship-to and search values. Record
        ' ActionKind holds the remaining per-kind settings read below.
        Apollo.ApolloAPI.sx_Go(8 + ActionKind)
        ShipTo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77072))
        SearchResult = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77052)).Trim
        Apollo.ApolloAPI.sx_Go(ActionKind)

        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(47106)) = Resources2.StringTable.GetString2(16796) Then
            chkRicercaEan.Checked = True
        Else
            chkRicercaEan.Checked = False
        End If



        pNumDoc = Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(60746))
        ' CShort raises OverflowException if the stored number is above 32767.
        ColumnCount = CShort(pNumDoc)


        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93832)) = Resources2.StringTable.GetString2(106) Then
            PaymentDescription = Resources2.StringTable.GetString2(106)
        Else
            PaymentDescription = Resources2.StringTable.GetString2(360)
        End If

        ' Reset first, so it is true only when the stored flag matches the string-table value.
        IsTaxExempt = False


        pTermUni = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77336))
        If pTermUni = Resources2.StringTable.GetString2(106) Then
            IsTaxExempt = True
        End If


        PcodCausale = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77656))
        BankDescription = PcodCausale


        _referenceCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77766)).Trim


        Apollo.ApolloAPI.sx_Close()

        ' A blank default code skips the lookup entirely. Otherwise the description is filled when
        ' the code is found in the tertiary table and cleared when it is not.
        txtCodPagamento.Text = _defaultPaymentCode
        If Trim(txtCodPagamento.Text) <> "" Then
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Apollo.ApolloAPI.sx_Seek(Trim(txtCodPagamento.Text))

            If Apollo.ApolloAPI.sx_Found() <> 0 Then
                txtDeskCodPagamento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
            Else
                txtDeskCodPagamento.Text = ""
            End If

            Apollo.ApolloAPI.sx_Close()
        End If

        RecalculateTotals(False)
        _suppressWarnings = True

        CeeCode.Text = Resources2.StringTable.GetString2(360)
        SessionState.AppState.DocumentMode = CStr(2)

        ComputeNextInvoiceNumber()

        txtDataDoc.Text = SessionState.AppState.LastRunStamp

        optFattura.Checked = True
        optNota.Checked = False

        chkScade0.Checked = True

        ' Each label shows the days from the document date to a due date, so a due date 30 days
        ' later gives 30. CDate raises InvalidCastException unless the date box and all four
        ' due-date boxes hold parseable dates at this point.
        lblGiorni0.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & Resources2.StringTable.GetString2(93854)


        lblGiorni1.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & Resources2.StringTable.GetString2(93854)
        lblGiorni2.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & Resources2.StringTable.GetString2(93854)
        lblGiorni3.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & Resources2.StringTable.GetString2(93854)


        cmbContoBancarioPG.Items.Clear()
        cmbContoBancarioPG.Text = ""


        ' Opens the table that stores the bank accounts, which supply the ten list entries below.
        Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)


        Dim nIndex As Integer
        Dim PtipoPag As String
        Dim PDesBanca As String
        Dim pDesSportello As String
        Dim PCab As String
        Dim pCC As String
        Dim pDescrBanca As String


        For nIndex = 0 To 9
            Apollo.ApolloAPI.sx_Go(nIndex + 1)
            ' When a record number is past the end, a blank record is appended. The loop therefore
            ' always produces ten entries and the table grows to at least ten records.
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
            End If


            PtipoPag = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270)).Trim
            PDesBanca = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280)).Trim
            pDesSportello = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93864)).Trim
            PCab = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)).Trim)
            pCC = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588)).Trim
            pDescrBanca = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93878)).Trim

            ' Each entry is the 1-based position formatted with a string-table format, then the
            ' decoded CAB value and the bank description, joined by string-table separators.
            cmbContoBancarioPG.Items.Add((nIndex + 1).ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(93900) & PCab & Resources2.StringTable.GetString2(93922) & pDescrBanca)

        Next nIndex

        Apollo.ApolloAPI.sx_Close()
        ' Selects the first of the ten entries.
        cmbContoBancarioPG.SelectedIndex = 0


        ' Loading is finished, so warnings are shown again from here on.
        _suppressWarnings = False

    End Sub

End Class
End Namespace
