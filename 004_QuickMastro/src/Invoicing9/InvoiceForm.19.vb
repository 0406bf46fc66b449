' Fills invoice grid rows from items picked in a price-list dialog, and applies a discount rate
' across the grid. EditInvoiceRow opens PriceListForm seeded with the row's code and the customer.
' For each chosen code it seeks the item table and writes one grid row per matching record,
' starting at the edited row. It can replace the price from a second table keyed by customer or by
' ContribTypeCode, sets flag columns from MatrixValues, stores values in PriceRows and leaves the
' next cursor position on the grid. ApplyScontoToRows writes the rate into column 11 of qualifying
' rows, then recalculates totals.
Imports Apollo.ApolloAPI
Imports RalveTra
Imports AmountTools.AppHelpers
Imports Formatting.AmountFormatter
Imports Resources2.StringTable
Imports SessionState
Imports Data
Imports App.PriceLists
Imports UC_FLEXGRID

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' When non-empty, the special-price key is built from this code instead of the customer code.
    ''' </summary>
    Private ContribTypeCode$

    ''' <summary>
    ''' Returns the grid row the cursor should move to next, read from flexFatture.NextCurrentRow,
    ''' or rowIndex itself when the dialog is cancelled; resetCode starts the dialog from
    ''' GetString2(30560) instead of the row's code.
    ''' </summary>
    Private Function EditInvoiceRow(rowIndex As Integer, resetCode As Boolean) As Integer
        Dim strDesArt$, strUMart$, sngPrezzo@, strTemp$
        Dim codAlt$, curQta$
        Dim codCat$ = "", mskCodSC$ = "", trec%, p%

        Dim LastCod$
        Dim strFiltro$ = ""
        Dim uMis$, strIva$
        Dim rowup% = 0
        Dim p_Resp As Integer
        Dim dueDec@, sxMargineLordo@, sxMarginePerc@

        ' _isBusy blocks re-entry while the dialog and data areas are in use; both the cancel exit
        ' and the normal exit clear it again.
        If Not _isBusy Then
            _isBusy = True
            Dim rigaStart% = rowIndex

            Dim codTrovati As Boolean
            Dim Cod_Articolo$ = Trim$(flexFatture.TextMatrix(rowIndex, 0))
            ' A code of only blanks is kept untrimmed, and the padding below still gives it 13
            ' characters.
            If Trim$(Cod_Articolo) = "" Then Cod_Articolo = flexFatture.TextMatrix(rowIndex, 0)
            Dim cupCancel As Short
            Dim frmListino As New PriceListForm
            With frmListino
                .DecimalPlaces = SearchMode
                ' Codes are padded or cut to exactly 13 characters: "AB12" becomes "AB12" plus
                ' nine spaces, and a 16-character code keeps its first 13.
                AppState.CurrentCode = Mid$(Trim$(Cod_Articolo) & Space(13), 1, 13)
                AppState.CurrentDescription = GetString2(30560)
                AppState.SelectAllFlag = False
                Dim codCli$ = Trim$(txtCliente.Text)
                ' With a customer entered, the dialog opens with its price-list frame shown and
                ' checked for that customer.
                If codCli <> "" Then
                    .FrameListino.Visible = True
                    .chkListino.Checked = True
                    .txtCodCliente.Text = codCli
                    .lblDeskCliente.Text = mskDeskConto.Text
                End If
                If resetCode Then
                    AppState.CurrentCode = GetString2(30560)
                End If

                .AccountCode = AppState.CurrentCode
                .Description2 = AppState.CurrentDescription

                .AllSelected = AppState.SelectAllFlag
                .FoundCode = ""

                .EnableMultiFrame()
                .UpdateGroupFilter()
                ' The dialog is shown only in this case; it first refreshes with the row's own
                ' code and falls back to GetString2(30560) when that leaves FlexConti empty.
                If .Description2 = GetString2(30560) Then
                    AppState.CurrentCode = Cod_Articolo
                    .AccountCode = Cod_Articolo
                    .UpdateGroupFilter()
                    If .FlexConti.RowCount = 0 Then
                        AppState.CurrentCode = GetString2(30560)
                        .AccountCode = GetString2(30560)
                        .UpdateGroupFilter()
                    End If
                    .ShowDialog()
                End If
                cupCancel = .ResultCode
                ' Unconfirmed: one code is processed, the dialog's AccountCode padded to 13, with
                ' FoundCode kept for column 7. Confirmed: DisplayOrder gives how many codes are
                ' read from AppState.ColumnHeaders in the loop below.
                If Not .ConfirmOnSelect Then
                    mskCodSC = Mid$(Trim$(.AccountCode) & Space(13), 1, 13)
                    codCat = .FoundCode
                    trec = 1
                    codTrovati = False
                Else
                    codTrovati = True
                    trec = .DisplayOrder
                End If
            End With
            frmListino.Close()
            frmListino.Dispose()
            ' A ResultCode of 27 abandons the edit: the code cell is reset, the busy flag cleared
            ' and the original row returned.
            If cupCancel = 27 Then
                flexFatture.TextMatrix(rowIndex, 0) = GetString2(480)
                _isBusy = False
                Return rowIndex
            End If
            rowup = rowIndex
            ' rowup is the next grid row to write and advances once per item record.
            flexFatture.TextMatrix(rowup, 0) = mskCodSC

            BatchRunner.RunPrimaryIndexedBatch("", True)
            BatchRunner.OpenReportExtraColumnAFTable("", True)
            Dim strConto$
            Dim h%
            For h = 1 To trec

                If codTrovati Then
                    mskCodSC = AppState.ColumnHeaders(h)
                    ' Moving rowIndex to rowup gives each confirmed code's first record the full
                    ' fill below.
                    rowIndex = rowup
                End If
                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ' A nonzero seek result counts as found; a code not found writes nothing and does
                ' not set the cursor target.
                If sx_Seek(mskCodSC) <> 0 Then
                    'ok c'è codice articolo
                    LastCod = sx_GetString(GetString2(31190)).Trim()
                    ' Records whose stored code starts with GetString2(31202) go to ImportRows
                    ' instead of the inline loop.
                    If Mid(LastCod, 1, 2) = GetString2(31202) Then
                        ImportRows(mskCodSC, rowup, rowIndex, strFiltro)
                    Else

                        ' Reads consecutive records while the key still equals mskCodSC, one grid
                        ' row each, so one code can fill several rows.
                        Do
                            ' Past row 1480 writing stops with an error message; rows already
                            ' written stay.
                            If rowup > 1480 Then
                                MsgBoxOverrides.MsgBox(GetString2(31210), vbCritical, GetString2(1720))
                                Exit Do
                            End If
                            sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            strTemp = sx_GetString(GetString2(31266))
                            If mskCodSC <> strTemp Then Exit Do
                            strDesArt = sx_GetString(GetString2(31282))
                            sngPrezzo = sx_GetDouble(GetString2(28878))
                            strIva = sx_GetString(GetString2(30308)).Trim()
                            codAlt = sx_GetString(GetString2(31298))
                            strUMart = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(GetString2(31320)))
                            uMis = sx_GetString(GetString2(31342))
                            curQta = Str(Val(sx_GetString(GetString2(29026))))
                            LastCod = sx_GetString(GetString2(31190))
                            'Prezzo utile
                            dueDec = sx_GetDouble(GetString2(45670))
                            sxMargineLordo = sx_GetDouble(GetString2(45692))
                            sxMarginePerc = sx_GetDouble(GetString2(45714))
                            ' A negative quantity is replaced by GetString2(16796) before it
                            ' reaches column 13.
                            If Val(curQta) < 0 Then curQta = GetString2(16796)

                            sx_Select(BatchRunner.Counter64)
                            If ContribTypeCode <> "" Then
                                strConto = GetString2(31362) & ContribTypeCode
                            Else
                                strConto = txtCliente.Text
                            End If
                            ' A default VAT code typed on the form overrides the item's own code
                            ' for every row written.
                            If Trim(txtCodIVAPredf.Text) <> "" Then strIva = txtCodIVAPredf.Text

                            ' The seek key is the account text followed by the item code; when
                            ' found, that table's price replaces the item price.
                            If sx_Seek(strConto & mskCodSC) <> 0 Then
                                sngPrezzo = sx_GetDouble(GetString2(31378))
                            End If

                            ' Items whose code starts with GetString2(31394) show
                            ' GetString2(30530) in the code column, and further down get an empty
                            ' column 2 and quantity GetString2(1580).
                            If Mid(LastCod, 1, 2) = GetString2(31394) Then
                                strTemp = GetString2(30530)
                            End If

                            sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            ' Only a code's first record gets code, quantity, prices, VAT and
                            ' PriceRows values; later records of the same code become continuation
                            ' rows with those cells reset, keeping description and column 8.
                            If rowup = rowIndex Then
                                PriceRows(rowup, 1) = mskCodSC
                                PriceRows(rowup, 2) = NormalizeDecimalText(dueDec)
                                PriceRows(rowup, 3) = NormalizeDecimalText(sxMargineLordo)
                                flexFatture.TextMatrix(rowup, 0) = strTemp
                                flexFatture.TextMatrix(rowup, 2) = GetString2(16796)
                                If Mid(LastCod, 1, 2) = GetString2(31394) Then
                                    flexFatture.TextMatrix(rowup, 2) = ""
                                    curQta = GetString2(1580)
                                End If
                                flexFatture.TextMatrix(rowup, 3) = strUMart
                                ' Column 4 uses AppState.PaymentTermsDays decimals, column 5
                                ' always 2; ApplyScontoToRows reads column 5.
                                flexFatture.TextMatrix(rowup, 4) = FormatDecimal(sngPrezzo, AppState.PaymentTermsDays)
                                flexFatture.TextMatrix(rowup, 5) = FormatDecimal(sngPrezzo, 2)
                                flexFatture.TextMatrix(rowup, 6) = strIva
                                flexFatture.TextMatrix(rowup, 7) = GetString2(480)
                                flexFatture.TextMatrix(rowup, 11) = GetString2(480)
                                flexFatture.TextMatrix(rowup, 12) = GetString2(480)
                                flexFatture.TextMatrix(rowup, 13) = curQta
                                ' codCat starts empty and is set only on the unconfirmed path, so
                                ' there a zero VAT code writes an empty string.
                                If Val(strIva) = 0 Then flexFatture.TextMatrix(rowup, 7) = codCat

                                ' The first of entries 1 to 100 whose MatrixValues(1, p) equals
                                ' the VAT code sets columns 9 and 10; column 9 also needs Val of
                                ' txtAliqRitAcc above 0. With no match both cells keep their
                                ' earlier text.
                                For p = 1 To 100
                                    If MatrixValues(1, p) = strIva Then
                                        p_Resp = Val(txtAliqRitAcc.Text)
                                        If MatrixValues(3, p) = GetString2(106) And p_Resp > 0 Then
                                            flexFatture.TextMatrix(rowup, 9) = GetString2(8578)
                                        Else
                                            flexFatture.TextMatrix(rowup, 9) = GetString2(1580)
                                        End If
                                        If MatrixValues(4, p) = GetString2(106) Then
                                            flexFatture.TextMatrix(rowup, 10) = GetString2(8578)
                                        Else
                                            flexFatture.TextMatrix(rowup, 10) = GetString2(1580)
                                        End If
                                        Exit For
                                    End If
                                Next
                            Else
                                PriceRows(rowup, 1) = GetString2(30530)
                                PriceRows(rowup, 2) = GetString2(1580)
                                PriceRows(rowup, 3) = GetString2(1580)
                                flexFatture.TextMatrix(rowup, 0) = GetString2(30530)
                                flexFatture.TextMatrix(rowup, 2) = GetString2(1580)
                                flexFatture.TextMatrix(rowup, 3) = GetString2(480)
                                flexFatture.TextMatrix(rowup, 4) = GetString2(1580)
                                flexFatture.TextMatrix(rowup, 5) = GetString2(1580)
                                flexFatture.TextMatrix(rowup, 6) = GetString2(1580)
                                flexFatture.TextMatrix(rowup, 7) = GetString2(480)
                                flexFatture.TextMatrix(rowup, 9) = GetString2(1580)
                                flexFatture.TextMatrix(rowup, 10) = GetString2(1580)
                                flexFatture.TextMatrix(rowup, 11) = GetString2(480)
                                flexFatture.TextMatrix(rowup, 12) = GetString2(480)
                                flexFatture.TextMatrix(rowup, 13) = GetString2(480)
                            End If

                            flexFatture.TextMatrix(rowup, 1) = strDesArt
                            flexFatture.TextMatrix(rowup, 8) = uMis

                            ' End of file ends the run even if later keys would still match.
                            sx_Skip(1)
                            rowup += 1
                            If sx_Eof() <> 0 Then
                                Exit Do
                            End If
                        Loop

                        ' Decides where the cursor goes next: to the code column of the row after
                        ' the last filled row, or to column 2 of the starting row.
                        If AppState.RecentFiles(SearchMode) = 4 Or AppState.RecentFiles(SearchMode) = 0 Then
                            ' rowup already points one past the last row written, since it is
                            ' incremented after each record.
                            flexFatture.NextCurrentRow = rowup
                            flexFatture.NextCurrentCol = 0
                        Else
                            flexFatture.NextCurrentRow = rigaStart
                            flexFatture.NextCurrentCol = 2
                        End If
                    End If
                End If
            Next  'ciclo sui record trovati

            ' Both data areas are closed after all codes are processed and before the busy flag is
            ' released.
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            sx_Close()
            sx_Select(BatchRunner.Counter64)
            sx_Close()
            _isBusy = False
            Return flexFatture.NextCurrentRow
        End If
    End Function

    ''' <summary>
    ''' Applies the rate from txtAliqSconto to column 11 of each row with a code whose column 5
    ''' amount reaches the minimum in txtImpMinSconto.
    ''' </summary>
    Private Sub ApplyScontoToRows(sender As Object, e As EventArgs) Handles cmdSconto.Click
        Dim r%
        Dim MinAlqPerc@
        ' An empty minimum box gives 0, so any row with a non-negative column 5 amount qualifies.
        Dim minImpSc@ = Val(txtImpMinSconto.Text)
        Dim str_aliq$
        Dim sScontoAut As Boolean     'Verifica se è già valorizzato lo sconto automatico
        Dim strTemp$
        ' Val turns non-numeric text into 0; the rate is normalized once so every row gets the
        ' same text.
        str_aliq = Val(txtAliqSconto.Text)
        str_aliq = NormalizeDecimalText(str_aliq)

        With flexFatture
            For r = 0 To .RowCount - 1
                If Trim$(.TextMatrix(r, 0)) <> "" Then
                    ' With a minimum of 100, a row whose column 5 reads 250 receives the rate and
                    ' one reading 80 keeps its column 11.
                    MinAlqPerc = Val(FormatAmountText(.TextMatrix(r, 5), 2))
                    strTemp = Trim$(.TextMatrix(r, 11))
                    sScontoAut = False
                    ' Checked, rows already holding a column 11 value are skipped; unchecked,
                    ' every qualifying row is overwritten.
                    If chkScontoNonApplicato.Checked And strTemp <> "" Then
                        sScontoAut = True
                    End If
                    If MinAlqPerc >= minImpSc And Not sScontoAut Then   'Applica sconto solo se non è stato applicato in automatico
                        .TextMatrix(r, 11) = str_aliq
                    End If
                End If
            Next
        End With
        ' Totals are recalculated once, after all rows are updated.
        RecalculateTotals(False)

    End Sub

End Class
End Namespace
