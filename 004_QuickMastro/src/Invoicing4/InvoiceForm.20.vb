' Extends the invoice form with three operations on the flexFatture grid. The first fills rows
' from an article lookup dialog and from two record tables read through the Apollo API. The second
' writes a rounding row that brings the net total to a whole amount. The third stamps a discount
' rate on rows whose amount reaches a threshold. Each one edits cells by column index and then
' calls RecalculateTotals, or leaves the grid cursor on a chosen row. LoadInvoiceLines keeps the
' UnitPrice array aligned with the grid row by row, and uses _suppressValidation as a re-entry
' guard that it clears before each normal return once it has set it.
Imports Data
Imports Formatting
Imports SessionState
Imports App.PriceLists
Imports AmountTools
Imports Resources2

Namespace Invoicing4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Indexed by grid row. Index 1 holds the article code, index 2 the purchase taxable amount and
	''' index 3 the purchase price, all written by LoadInvoiceLines; index 0 is not written here.
	''' The upper bound of 1480 matches the row limit checked while rows are filled.
	''' </summary>
	Dim UnitPrice(1480, 3) As String
    '*** Matrice elenco codici IVA

    Private Sub ApplyRoundingRow()
        ' Replaces any earlier rounding row with a new one whose amount is the gap between the net
        ' total and that total rounded to a whole unit, so the invoice totals come out even.
        Dim dTmp As Decimal
        Dim Importo As Decimal
        Dim ArrotImp As Decimal
        Dim DiffArrot As Decimal
        Dim lRow As Int32
        Dim nMinRows As Short
        Dim MaxImponibile As Decimal
        Dim CurImpon As Decimal

        With flexFatture

            ' Only the first row whose columns 0 and 1 match the rounding markers is removed. The
            ' loop exits at once because RemoveItem shifts later rows up. Totals are recalculated
            ' so txtNetto no longer includes the old difference when it is read below.
            For lRow = 0 To .RowCount - 1
                If Trim(.TextMatrix(lRow, 0)) = Trim(StringTable.GetString2(31160)) And
                        Trim(.TextMatrix(lRow, 1)) = Trim(StringTable.GetString2(96780)) Then
                    .RemoveItem(lRow)
                    RecalculateTotals(False)
                    Exit For
                End If
            Next

            '*** Aggiunta del 01/04/2019
            '*** Aggiunta delle righe di arrotondamento 
            Importo = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))
            ' Math.Round on a Decimal sends halves to the even whole number. A net of 123.45 gives
            ' 123 and a difference of -0.45. A net of 122.50 gives 122 and -0.50, and 123.50 gives
            ' 124 and 0.50.
            ArrotImp = Math.Round(Importo, 0)
            DiffArrot = Math.Round(ArrotImp - Importo, 2)
            nMinRows = 0
            CurImpon = 0
            MaxImponibile = -1
            ' Finds the first row with an empty code, which becomes the rounding row; when no row
            ' is empty, nMinRows keeps 0 and row 0 receives the values.
            For lRow = 0 To .RowCount - 1
                If Trim(.TextMatrix(lRow, 0)) = "" Then
                    nMinRows = lRow
                    Exit For
                Else
                    CurImpon = Val(AmountFormatter.RoundToDecimals(.TextMatrix(lRow, 5), 2))
                    dTmp = Val(.TextMatrix(lRow, 9))
                    If CurImpon > MaxImponibile And dTmp = 0 Then
                        MaxImponibile = CurImpon
                    End If
                End If
            Next
            ' Columns 0 and 1 get the same markers the removal loop searches for, so the next call
            ' finds and replaces this row instead of adding a second one.
            .TextMatrix(nMinRows, 0) = StringTable.GetString2(31160)
            .TextMatrix(nMinRows, 1) = StringTable.GetString2(96780)
            .TextMatrix(nMinRows, 2) = StringTable.GetString2(16796)
            .TextMatrix(nMinRows, 3) = ""
            ' Column 13 holds the quantity, set here to 1. Columns 4 and 5 both take the
            ' difference, as unit price and as line amount.
            .TextMatrix(nMinRows, 13) = 1
            .TextMatrix(nMinRows, 4) = AmountFormatter.NormalizeDecimalText(DiffArrot)
            .TextMatrix(nMinRows, 5) = AmountFormatter.NormalizeDecimalText(DiffArrot)
            .TextMatrix(nMinRows, 6) = StringTable.GetString2(96822)

        End With
        ' Recalculates so the totals include the new difference.
        RecalculateTotals(False)
    End Sub
	
    ''' <summary>
    ''' Lets the user pick one or more articles in PriceListForm, then writes one grid row per
    ''' matching record of the article table starting at nRow, and returns the row the grid cursor
    ''' should move to. When _suppressValidation is already set, it does nothing and returns 0, so
    ''' it cannot run again while a call is in progress.
    ''' </summary>
    Private Function LoadInvoiceLines(ByVal nRow As Short, ByVal AddOnExit As Boolean) As Integer

        Dim nAliqRit As Integer
        Dim iCol As Short
        Dim sChiave As String
        Dim prImponibile As Decimal
        Dim prPrezzo As Decimal
        Dim prSconto As Decimal
        Dim sQuantita As String
        Dim lDist As String
        Dim sLotto As String
        Dim sAltro As String
        Dim CodIva As String
        Dim Prezzo As Decimal
        Dim sDescr As String
        Dim xrCodArt As String
        Dim sPackingRef As String = ""
        Dim rdTipoOp As String
        Dim iRow As Integer
        Dim RowCount As Integer
        Dim rsCodArt As String = ""
        Dim sCodCli As String
        Dim sCodIniziale As String
        Dim lBtn As Short
        Dim rDescr As String = ""
        Dim AddOnChangePrice As Boolean
        Dim SelectedRow As Integer = 0
        Dim nStartRow As Integer

        If Not _suppressValidation Then
            _suppressValidation = True

            ' nStartRow keeps the starting row because nRow is reassigned in multi-select mode.
            nStartRow = nRow
            sCodIniziale = Trim(flexFatture.TextMatrix(nRow, 0))
            If Trim(sCodIniziale) = "" Then sCodIniziale = flexFatture.TextMatrix(nRow, 0)

            Dim Valori As New PriceListForm()
            With Valori
                .DecimalPlaces = ModeIndex
                ' Mid on the trimmed code padded with Space(13) fixes the key at 13 characters.
                ' AB12 becomes AB12 followed by nine spaces, and a longer code is cut to its first
                ' 13 characters.
                AppState.CurrentCode = Mid(Trim(sCodIniziale) & Space(13), 1, 13)
                AppState.CurrentDescription = StringTable.GetString2(30560)
                AppState.AllSelected = False

                sCodCli = Trim(txtCliente.Text)
                ' With a customer code on the form, the dialog opens with its price-list frame
                ' shown and checked for that customer.
                If sCodCli <> "" Then
                    .FrameListino.Visible = True
                    .chkListino.Checked = True
                    .txtCodCliente.Text = sCodCli
                    .lblDeskCliente.Text = mskDeskConto.Text
                End If

                ' AddOnExit replaces the code with the same string-table entry used as the
                ' description, so the filter starts from that entry and not from the typed code.
                If AddOnExit Then
                    AppState.CurrentCode = StringTable.GetString2(30560)
                End If

                .AccountCode = AppState.CurrentCode
                .Description2 = AppState.CurrentDescription
                .AllSelected = AppState.AllSelected
                .FoundCode = ""
                .EnableMultiFrame()
                .UpdateGroupFilter()

                ' When the description still equals that entry, the filter is retried with the
                ' code as first typed. If that yields no rows in FlexConti, it falls back to the
                ' entry. Only this branch shows the dialog modally.
                If .Description2 = StringTable.GetString2(30560) Then
                    AppState.CurrentCode = sCodIniziale
                    .AccountCode = sCodIniziale
                    .UpdateGroupFilter()

                    If .FlexConti.RowCount = 0 Then
                        AppState.CurrentCode = StringTable.GetString2(30560)
                        .AccountCode = StringTable.GetString2(30560)
                        .UpdateGroupFilter()
                    End If
                    .ShowDialog()
                End If

                ' ConfirmOnSelect picks the mode. When it is off, a single code comes from
                ' AccountCode, padded to 13 characters, with FoundCode as its description. When it
                ' is on, DisplayOrder gives how many codes to read from AppState.ColumnHeaders,
                ' starting at index 1.
                lBtn = .ResultCode
                If Not .ConfirmOnSelect Then
                    rsCodArt = Mid(Trim(.AccountCode) & Space(13), 1, 13)
                    rDescr = .FoundCode
                    RowCount = 1
                    AddOnChangePrice = False
                Else
                    AddOnChangePrice = True
                    RowCount = .DisplayOrder
                End If
            End With

            Valori.Close()

            ' A result code of 27 ends the lookup: the code cell is reset, the guard cleared and
            ' nRow returned. The work areas closed at the end are not selected on this path.
            If lBtn = 27 Then
                flexFatture.TextMatrix(nRow, 0) = StringTable.GetString2(480)
                _suppressValidation = False
                Return nRow

            Else
                SelectedRow = nRow
                flexFatture.TextMatrix(SelectedRow, 0) = rsCodArt
                ' Prepares the tables read below. The work areas ReportExtraColumnAFArea
                ' (articles) and Counter64 (customer prices) are both selected and closed at the
                ' end of the method.
                BatchRunner.RunPrimaryIndexedBatch("", True)
                BatchRunner.OpenReportExtraColumnAFTable("", True)
                For iRow = 1 To RowCount
                    ' In multi-select mode nRow is reset to the current row for each code, so the
                    ' first record of every code passes the SelectedRow = nRow test below as a
                    ' main row.
                    If AddOnChangePrice Then
                        rsCodArt = AppState.ColumnHeaders(iRow)
                        nRow = SelectedRow
                    End If
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)

                    ' A code not found in the article table adds no row and does not touch the
                    ' cursor target.
                    If Apollo.ApolloAPI.sx_Seek(rsCodArt) <> 0 Then

                        rdTipoOp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31190)).Trim()

                        ' Records whose first two type characters match this entry are handed to
                        ' ImportInvoiceRows; all others are copied here record by record.
                        If Mid(rdTipoOp, 1, 2) = StringTable.GetString2(31202) Then
                            ImportInvoiceRows(rsCodArt, SelectedRow, nRow, sPackingRef)
                            '************************************************************************************************
                            '*** Modifica del 17/04/2012
                        Else

                            ' Walks consecutive records in index order while their code equals
                            ' rsCodArt, writing one grid row each. It stops at end of file, or
                            ' once SelectedRow passes 1480, the last index UnitPrice can hold.
                            Do
                                If SelectedRow > 1480 Then
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31210), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                    Exit Do
                                End If

                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                xrCodArt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31266))

                                If rsCodArt <> xrCodArt Then
                                    Exit Do
                                End If

                                sDescr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31282))
                                Prezzo = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28878))
                                CodIva = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30308)).Trim()
                                sAltro = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31298))
                                sLotto = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31320)))
                                lDist = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31342))
                                ' Str(Val(...)) turns the stored quantity into a number string
                                ' with a leading space for positive values, so 3 becomes " 3". A
                                ' negative quantity is replaced just below.
                                sQuantita = Str(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29026))))
                                rdTipoOp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31190))

                                'Prezzo di Acquisto
                                prImponibile = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45670))
                                prPrezzo = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45692))
                                prSconto = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45714))

                                '*** Modifica del 27/09/2011
                                If Val(sQuantita) < 0 Then sQuantita = StringTable.GetString2(16796)
                                ' Switches to the customer price table. The key is the customer
                                ' code, or a fixed entry followed by ClientCodePrefix when one is
                                ' set, joined to the article code. A match there overrides the
                                ' article price, and a default VAT code typed on the form
                                ' overrides the article's own.
                                Apollo.ApolloAPI.sx_Select(CShort(BatchRunner.Counter64))
                                If ClientCodePrefix <> "" Then
                                    sChiave = StringTable.GetString2(31362) & ClientCodePrefix
                                Else
                                    sChiave = txtCliente.Text
                                End If
                                If Trim(txtCodIVAPredf.Text) <> "" Then
                                    CodIva = txtCodIVAPredf.Text
                                End If
                                If Apollo.ApolloAPI.sx_Seek(sChiave & rsCodArt) <> 0 Then
                                    Prezzo = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(31378))
                                End If
                                ' For this type, the code shown in column 0 becomes a fixed entry,
                                ' and further down the quantity cell in column 2 is cleared.
                                If Mid(rdTipoOp, 1, 2) = StringTable.GetString2(31394) Then
                                    xrCodArt = StringTable.GetString2(30530)
                                End If

                                ' Reselects the article table so the Skip and Eof calls below move
                                ' through article records and not through the price table.
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)

                                ' Only the first record of a code fills a full row with price, VAT
                                ' and purchase data. Later records of the same code become
                                ' continuation rows that keep the description and column 8 but get
                                ' fixed placeholder values in the other cells.
                                If SelectedRow = nRow Then
                                    UnitPrice(SelectedRow, 1) = rsCodArt
                                    UnitPrice(SelectedRow, 2) = AmountFormatter.NormalizeDecimalText(prImponibile)
                                    UnitPrice(SelectedRow, 3) = AmountFormatter.NormalizeDecimalText(prPrezzo)
                                    'Aggiornamento a video

                                    With flexFatture
                                        .TextMatrix(SelectedRow, 0) = xrCodArt
                                        .TextMatrix(SelectedRow, 2) = StringTable.GetString2(16796)
                                        If Mid(rdTipoOp, 1, 2) = StringTable.GetString2(31394) Then
                                            .TextMatrix(SelectedRow, 2) = ""
                                            sQuantita = StringTable.GetString2(1580)
                                        End If
                                        .TextMatrix(SelectedRow, 3) = sLotto
                                        ' Column 4 shows the price with AppState.PaymentTermsDays
                                        ' decimals and column 5 the same price with two. Both use
                                        ' Prezzo, which holds the customer price when one was
                                        ' found.
                                        .TextMatrix(SelectedRow, 4) = AmountFormatter.FormatDecimal(Prezzo, AppState.PaymentTermsDays)
                                        .TextMatrix(SelectedRow, 5) = AmountFormatter.FormatDecimal(Prezzo, 2)
                                        .TextMatrix(SelectedRow, 6) = CodIva
                                        .TextMatrix(SelectedRow, 7) = StringTable.GetString2(480)
                                        .TextMatrix(SelectedRow, 11) = StringTable.GetString2(480)
                                        .TextMatrix(SelectedRow, 12) = StringTable.GetString2(480)
                                        .TextMatrix(SelectedRow, 13) = sQuantita

                                        ' Val gives 0 for a zero or non-numeric VAT code. Column 7
                                        ' then takes the description returned by the dialog, which
                                        ' stays empty in multi-select mode.
                                        If Val(CodIva) = 0 Then
                                            .TextMatrix(SelectedRow, 7) = rDescr
                                        End If

                                        ' Searches up to 100 columns of _vatTable for the VAT
                                        ' code. Row 3 decides column 9, which is set only when the
                                        ' withholding rate on the form is above 0; row 4 decides
                                        ' column 10. With no match, columns 9 and 10 keep their
                                        ' earlier values.
                                        iCol = 1
                                        Do While iCol <= 100
                                            If _vatTable(1, iCol) = CodIva Then
                                                nAliqRit = CInt(Val(txtAliqRitAcc.Text))
                                                If _vatTable(3, iCol) = StringTable.GetString2(106) And nAliqRit > 0 Then
                                                    .TextMatrix(SelectedRow, 9) = StringTable.GetString2(8578)
                                                Else
                                                    .TextMatrix(SelectedRow, 9) = StringTable.GetString2(1580)
                                                End If
                                                If _vatTable(4, iCol) = StringTable.GetString2(106) Then
                                                    .TextMatrix(SelectedRow, 10) = StringTable.GetString2(8578)
                                                Else
                                                    .TextMatrix(SelectedRow, 10) = StringTable.GetString2(1580)
                                                End If
                                                Exit Do
                                            End If
                                            iCol = iCol + 1
                                        Loop
                                    End With
                                Else

                                    UnitPrice(SelectedRow, 1) = StringTable.GetString2(30530)
                                    UnitPrice(SelectedRow, 2) = StringTable.GetString2(1580)
                                    UnitPrice(SelectedRow, 3) = StringTable.GetString2(1580)
                                    'Aggiornamento a video
                                    With flexFatture
                                        .TextMatrix(SelectedRow, 0) = StringTable.GetString2(30530)
                                        .TextMatrix(SelectedRow, 2) = StringTable.GetString2(1580)
                                        .TextMatrix(SelectedRow, 3) = StringTable.GetString2(480)
                                        .TextMatrix(SelectedRow, 4) = StringTable.GetString2(1580)
                                        .TextMatrix(SelectedRow, 5) = StringTable.GetString2(1580)
                                        .TextMatrix(SelectedRow, 6) = StringTable.GetString2(1580)
                                        .TextMatrix(SelectedRow, 7) = StringTable.GetString2(480)
                                        .TextMatrix(SelectedRow, 9) = StringTable.GetString2(1580)
                                        .TextMatrix(SelectedRow, 10) = StringTable.GetString2(1580)
                                        .TextMatrix(SelectedRow, 11) = StringTable.GetString2(480)
                                        .TextMatrix(SelectedRow, 12) = StringTable.GetString2(480)
                                        .TextMatrix(SelectedRow, 13) = StringTable.GetString2(480)

                                    End With
                                End If

                                '******
                                flexFatture.TextMatrix(SelectedRow, 1) = sDescr
                                flexFatture.TextMatrix(SelectedRow, 8) = lDist
                                ' Skip advances the article table, so the code check at the top of
                                ' the next pass compares the following record.
                                Apollo.ApolloAPI.sx_Skip(1)

                                ' SelectedRow moves on after every record written, so it ends on
                                ' the row after the last one written, where the next article starts.
                                SelectedRow = SelectedRow + 1

                                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                    Exit Do
                                End If

                                ' ********************************
                            Loop

                            '***
                            If CDbl(AppState.RecentFiles(ModeIndex)) = 4 Or CDbl(AppState.RecentFiles(ModeIndex)) = 0 Then
                                ' With mode 4 or 0 the cursor goes to the row after the last row
                                ' written; any other mode sends it back to the row where the lookup
                                ' began.
                                flexFatture.NextCurrentRow = SelectedRow
                                flexFatture.NextCurrentCol = 0
                            Else
                                flexFatture.NextCurrentRow = nStartRow
                                flexFatture.NextCurrentCol = 0
                            End If
                        End If
                    End If

                Next
            End If

            ' Both work areas are closed on every path that went past the dialog, including codes
            ' that were not found.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(CShort(BatchRunner.Counter64))
            Apollo.ApolloAPI.sx_Close()

            _suppressValidation = False

            ' Returns whatever NextCurrentRow holds. This method sets it only when the loop above
            ' copied records; otherwise it keeps the value it had before.
            Return flexFatture.NextCurrentRow

        End If


        ' Reached only when the guard was already set on entry.
        Return 0

    End Function

    ''' <summary>
    ''' On the discount button, writes the rate from txtAliqSconto into column 11 of each non-empty
    ''' row whose two-decimal amount in column 5 is at least the threshold in txtImpMinSconto, then
    ''' recalculates totals.
    ''' </summary>
    Private Sub ApplyDiscountToRows(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSconto.Click

        Dim FlgStato As String
        Dim Importo As Decimal
        Dim lRow As Integer
        Dim sAliq As String
        Dim nPercSconto As Decimal
        Dim bScontoNONApplicato As Boolean

        ' Val reads empty or non-numeric text as 0. A blank threshold therefore lets every row
        ' with an amount of 0 or more through, while a negative rounding row such as -0.45 stays
        ' below it.
        nPercSconto = Val(txtImpMinSconto.Text)

        ' The rate passes through Val and back to a string, so 4abc becomes 4 and a blank box
        ' becomes 0, which is then written like any other rate.
        sAliq = Val(txtAliqSconto.Text)
        sAliq = AmountFormatter.NormalizeDecimalText(sAliq)

        With flexFatture
            For lRow = 0 To .RowCount - 1

                If Trim(.TextMatrix(lRow, 0)) <> "" Then

                    Importo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(lRow, 5), 2))
                    FlgStato = Trim(.TextMatrix(lRow, 11))
                    '***********************************************************************************
                    '*** Modifica del 14/10/2020
                    bScontoNONApplicato = False
                    ' With the checkbox ticked, rows that already have a value in column 11 keep
                    ' it; with it clear, a qualifying amount overwrites any existing value.
                    ' Example with threshold 100 and rate 10: a row of 150.00 with column 11 empty
                    ' gets 10, and a row of 80.00 is left alone. A row of 150.00 already holding 5
                    ' keeps 5 only when the box is ticked.
                    If chkScontoNonApplicato.Checked = True And FlgStato <> "" Then
                        bScontoNONApplicato = True
                    End If
                    '************************************************************************************


                    If Importo >= nPercSconto And Not bScontoNONApplicato Then
                        .TextMatrix(lRow, 11) = sAliq
                    End If

                End If

            Next
        End With
        ' Totals are recalculated once, after all rows are updated.
        RecalculateTotals(False)

    End Sub
End Class
End Namespace
