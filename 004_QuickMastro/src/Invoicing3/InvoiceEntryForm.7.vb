' Works on the invoice grid flexFatture. AdjustRounding keeps a single marker row that holds the
' gap between the invoice total and its rounding to a whole amount. EditInvoiceRow runs a price
' list search and expands each chosen code into grid rows read from an Apollo table. ReconcileRows
' replaces column 11 values above 500 with a description and code from a second lookup.
' SoloVisualizza and SetModCancella load an invoice and set the form up for viewing or deletion,
' and the delete button handler repeats delete, ask for a number and reload. The _dataLoaded field
' also serves as the guard that stops EditInvoiceRow from running while it is already running.
Namespace Invoicing3
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Keeps at most one rounding row in the grid. A row counts as the rounding row when columns 0
    ''' and 1 hold the two marker strings, the same ones written further down. Each run therefore
    ''' removes the row left by the previous run before it measures the total again.
    ''' </summary>
    Private Sub AdjustRounding()
        Dim intRRow As Integer
        Dim DifTot As Decimal
        Dim dec_valtot As Decimal
        Dim dec_totriga As Decimal
        Dim dec_namo As Decimal


        With flexFatture
            '-------------controlla se ci sono righe cancellate
            For intRRow = 0 To .RowCount - 1

                If Trim(.TextMatrix(intRRow, 0)) = Trim(Resources2.StringTable.GetString2(31160)) And Trim(.TextMatrix(intRRow, 1)) = Trim(Resources2.StringTable.GetString2(96780)) Then
                    ' RemoveItem shifts the following rows up, so the loop stops at once. Totals
                    ' are recomputed before txtTotFattura is read below, so the removed amount is
                    ' no longer counted.
                    .RemoveItem(intRRow)
                    RecalculateTotals(False)
                    Exit For
                End If
            Next
            '-------------------------------
            dec_valtot = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotFattura.Text))
            ' Math.Round on a Decimal with no mode rounds half to even. 123.40 gives 123, a
            ' difference of -0.40, and 123.60 gives 124, +0.40. At a midpoint, 122.50 gives 122
            ' (-0.50) and 123.50 gives 124 (+0.50).
            dec_namo = System.Math.Round(dec_valtot, 0)
            ' The signed difference is the amount that must be added to the current total to reach
            ' the rounded amount.
            DifTot = System.Math.Round((dec_namo - dec_valtot), 2)

            '--------Le differenze di arrotondamento in centesimo vengono
            '-----------------------------Normali qnd ci sono iva Scorporate

            If DifTot = 0 Then
                ' When the total is already whole, the method leaves here and skips the final
                ' RecalculateTotals. A marker row removed above was already handled by the call
                ' inside the first loop.
                Exit Sub
            Else
                Dim intItemFind As Short
                Dim dblMaxTot As Decimal
                Dim dblTempTot As Decimal

                dblTempTot = 0
                intItemFind = 0
                dblMaxTot = -1
                'Carico la prima riga libera
                For intRRow = 0 To .RowCount - 1

                    ' The first row with a blank code is used as the free row for the rounding
                    ' entry.
                    If Trim(.TextMatrix(intRRow, 0)) = "" Then
                        intItemFind = intRRow
                        Exit For
                    Else
                        dblTempTot = Val(Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(intRRow, 5), 2))
                        dec_totriga = Val(.TextMatrix(intRRow, 9))
                        If dblTempTot > dblMaxTot And dec_totriga = 0 Then
                            dblMaxTot = dblTempTot
                        End If
                    End If
                Next intRRow

                ' These are the same two marker strings checked at the top. The next call can find
                ' and remove this row, so repeated rounding never stacks rows.
                .TextMatrix(intItemFind, 0) = Resources2.StringTable.GetString2(31160)
                .TextMatrix(intItemFind, 1) = Resources2.StringTable.GetString2(96780)
                .TextMatrix(intItemFind, 2) = Resources2.StringTable.GetString2(16796)
                .TextMatrix(intItemFind, 3) = ""
                .TextMatrix(intItemFind, 13) = 1


                ' The same difference goes into columns 4 and 5. For a total of 123.40, both
                ' columns hold the normalized text of -0.40.
                .TextMatrix(intItemFind, 4) = Formatting.AmountFormatter.NormalizeDecimalText(DifTot)
                .TextMatrix(intItemFind, 5) = Formatting.AmountFormatter.NormalizeDecimalText(DifTot)
                .TextMatrix(intItemFind, 6) = Resources2.StringTable.GetString2(96822)

            End If

        End With
        RecalculateTotals(False)
    End Sub

    ''' <summary>
    ''' Fills grid rows from the code at arg_intRiga. It shows the price list search, then seeks
    ''' each chosen code in the table opened by OpenReportExtraColumnAFTable. Each consecutive
    ''' record whose code field matches is copied into consecutive grid rows. It returns the row the
    ''' grid should move to next, or arg_intRiga when the search ends with result 27. If _dataLoaded
    ''' is already True, the body is skipped and the result is 0, the Integer default.
    ''' </summary>
    Private Function EditInvoiceRow(arg_intRiga As Integer, flgMod As Boolean) As Integer

        Dim strCodOp As String, dblUm As Decimal, strTipoOp As String, strDesrc As String
        Dim i_row As Integer, strCodSc As String
        Dim strCodeTemp As String = ""
        Dim strCodBarre As String = "", strTemp As String
        Dim dec_sconto As Decimal, dec_RitAppC As Decimal
        Dim intRrow As Integer
        Dim strOpCorr As String
        Dim strRicercaFView As String
        Dim intTemp As Short
        Dim Risp As String = "", dblIvaTmp As Decimal
        Dim strCodString As String
        Dim blnRitornaRiga As Boolean
        Dim strAppValTmp As String, strAppPrec As String
        Dim sngDoc As Integer = 0
        Dim safe_crow As Integer

        ' _dataLoaded is a re-entry guard and is reset on both exits below. Any new exit path must
        ' clear it as well, or every later call will do nothing.
        If _dataLoaded = False Then
            _dataLoaded = True

            safe_crow = arg_intRiga

            strRicercaFView = Trim(flexFatture.TextMatrix(arg_intRiga, 0))
            ' When the trimmed code is empty, the raw cell text is used instead, so a cell of
            ' spaces is passed on as it is.
            If Trim(strRicercaFView) = "" Then strRicercaFView = flexFatture.TextMatrix(arg_intRiga, 0)

            '------------------------------------------------------------------
            '------------------------------------------------------------------
            '------------------------------------------------------------------
            Dim FrmRicGen As New App.PriceLists.PriceListForm

            FrmRicGen.DecimalPlaces = _documentType

            ' Codes are padded with spaces and cut to exactly 13 characters, the key width used
            ' for the seeks here and in ReconcileRows. "AB12" becomes "AB12" followed by nine
            ' spaces.
            SessionState.AppState.CurrentCode = Mid(Trim(strRicercaFView) & Space(13), 1, 13)

            SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
            SessionState.AppState.SelectAllFlag = False

            If flgMod Then
                SessionState.AppState.CurrentCode = Resources2.StringTable.GetString2(30560)
            End If

            FrmRicGen.AccountCode = SessionState.AppState.CurrentCode
            FrmRicGen.Description2 = SessionState.AppState.CurrentDescription
            FrmRicGen.AllSelected = SessionState.AppState.SelectAllFlag

            '------------------------------------------------------------------
            FrmRicGen.FoundCode = ""
            '------------------------------------------------------------------

            FrmRicGen.EnableMultiFrame()
            FrmRicGen.UpdateGroupFilter()

            ' The dialog is shown only if Description2 still holds the string set above after
            ' EnableMultiFrame and UpdateGroupFilter have run. Otherwise the result fields are
            ' read without user input.
            If FrmRicGen.Description2 = Resources2.StringTable.GetString2(30560) Then
                FrmRicGen.AccountCode = strRicercaFView
                FrmRicGen.ShowDialog()
            End If
            '------------------------------------------------------------------
            intTemp = FrmRicGen.ResultCode
            '------------------------------------------------------------------
            If Not FrmRicGen.ConfirmOnSelect Then
                ' Single selection gives one code, padded to 13 characters, and the FoundCode
                ' value used for column 7 further down. The loop below then runs once.
                strCodeTemp = Mid(Trim(FrmRicGen.AccountCode) & Space(13), 1, 13)
                strCodBarre = FrmRicGen.FoundCode
                intRrow = 1
                blnRitornaRiga = False
            Else
                ' Multiple selection: DisplayOrder gives the number of codes. They are read one
                ' per pass from SessionState.AppState.ColumnHeaders, starting at index 1.
                intRrow = FrmRicGen.DisplayOrder
                blnRitornaRiga = True
            End If

            ' All results needed later are copied out of the dialog before Close and Dispose.
            FrmRicGen.Close()
            FrmRicGen.Dispose()
            '---------------------------------------------------------------------

            If intTemp = 27 Then
                ' Result 27 ends the edit. Column 0 is set from string 480, the guard is cleared
                ' and the same row index is returned. This path returns before the table is
                ' opened, so there is nothing to close.
                flexFatture.TextMatrix(arg_intRiga, 0) = Resources2.StringTable.GetString2(480)
                _dataLoaded = False
                EditInvoiceRow = arg_intRiga
                Exit Function
            End If

            ' sngDoc is the next grid row to write. It only grows, so rows for several codes land
            ' one after another.
            sngDoc = arg_intRiga

            flexFatture.TextMatrix(sngDoc, 0) = strCodeTemp

            Data.BatchRunner.OpenReportExtraColumnAFTable("", True)

            '-----------------------------------------------------------------
            '---Elaboro tutte le righe successive a quella del codice impostato
            '-----------------------------------------------------------------

            For i_row = 1 To intRrow

                '-------------------------

                If blnRitornaRiga Then
                    strCodeTemp = SessionState.AppState.ColumnHeaders(i_row)
                    ' In multiple mode arg_intRiga moves to the current write row, so each new
                    ' code counts as a first row and gets full data. With a start row of 5, a code
                    ' with two records fills rows 5 and 6, and the next code starts at row 7.
                    arg_intRiga = sngDoc
                End If

                ' The area is selected again before each seek and read so that these calls act on
                ' this table whatever area was current before.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                If Apollo.ApolloAPI.sx_Seek(strCodeTemp) Then
                    strCodOp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190)).Trim
                    ' A code whose field starts with the marker from string 31202 is handed to
                    ' ImportInvoiceRows. None of the row writing or cursor placement below runs
                    ' for that code.
                    If Mid(strCodOp, 1, 2) = Resources2.StringTable.GetString2(31202) Then
                        '--Trovato messaggio
                        ImportInvoiceRows(strCodeTemp, sngDoc, arg_intRiga, Risp)
                    Else

                        Do

                            ' Writing stops with a message once the row index passes 1480. Rows
                            ' already written stay in the grid.
                            If sngDoc > 1480 Then
                                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), vbCritical, Resources2.StringTable.GetString2(1720))
                                Exit Do
                            End If

                            '-------Aggiungo righe automatiche
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                            strCodString = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))

                            ' Only records whose code field equals the searched code are copied.
                            ' After Skip, the first record that differs ends the block for this
                            ' code.
                            If strCodeTemp = strCodString Then
                                strCodSc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))
                                dblUm = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878))
                                strTipoOp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                                strDesrc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))
                                strAppValTmp = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31320)))
                                strAppPrec = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))

                                ' Str gives a non-negative number a leading space, and non-numeric
                                ' text becomes " 0". A negative value is replaced by string 16796
                                ' on the next check.
                                strTemp = Str(Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026))))

                                strOpCorr = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190))

                                dblIvaTmp = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45670))
                                dec_sconto = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45692))
                                dec_RitAppC = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45714))

                                If Val(strTemp) < 0 Then strTemp = Resources2.StringTable.GetString2(16796)

                                ' When the op field starts with the marker from string 31394,
                                ' column 0 gets string 30530 instead of the code. For a first row,
                                ' column 2 is also cleared and column 13 takes string 1580.
                                If Mid(strOpCorr, 1, 2) = Resources2.StringTable.GetString2(31394) Then
                                    '------Ho ricavato il codice cercato
                                    strCodString = Resources2.StringTable.GetString2(30530)
                                End If

                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                                ' The first row of a code gets the record's data. Each further row
                                ' for the same code gets fixed placeholder strings, with only
                                ' columns 1 and 8 taken from its record.
                                If sngDoc = arg_intRiga Then

                                    flexFatture.TextMatrix(sngDoc, 0) = strCodString
                                    flexFatture.TextMatrix(sngDoc, 2) = Resources2.StringTable.GetString2(16796)
                                    If Mid(strOpCorr, 1, 2) = Resources2.StringTable.GetString2(31394) Then
                                        flexFatture.TextMatrix(sngDoc, 2) = ""
                                        strTemp = Resources2.StringTable.GetString2(1580)
                                    End If
                                    flexFatture.TextMatrix(sngDoc, 3) = strAppValTmp
                                    ' Column 4 keeps as many decimals as
                                    ' SessionState.AppState.PaymentTermsDays gives, and column 5
                                    ' always keeps two.
                                    flexFatture.TextMatrix(sngDoc, 4) = Formatting.AmountFormatter.FormatDecimal(dblUm, SessionState.AppState.PaymentTermsDays)
                                    flexFatture.TextMatrix(sngDoc, 5) = Formatting.AmountFormatter.FormatDecimal(dblUm, 2)
                                    flexFatture.TextMatrix(sngDoc, 6) = strTipoOp
                                    flexFatture.TextMatrix(sngDoc, 7) = Resources2.StringTable.GetString2(480)
                                    flexFatture.TextMatrix(sngDoc, 11) = Resources2.StringTable.GetString2(480)
                                    flexFatture.TextMatrix(sngDoc, 12) = Resources2.StringTable.GetString2(480)

                                    flexFatture.TextMatrix(sngDoc, 13) = strTemp

                                    ' Val of non-numeric type text is also 0, so such rows get the
                                    ' dialog's FoundCode in column 7 too.
                                    If Val(strTipoOp) = 0 Then
                                        flexFatture.TextMatrix(sngDoc, 7) = strCodBarre
                                    End If
                                Else

                                    flexFatture.TextMatrix(sngDoc, 0) = Resources2.StringTable.GetString2(30530)
                                    flexFatture.TextMatrix(sngDoc, 2) = Resources2.StringTable.GetString2(1580)
                                    flexFatture.TextMatrix(sngDoc, 3) = Resources2.StringTable.GetString2(480)
                                    flexFatture.TextMatrix(sngDoc, 4) = Resources2.StringTable.GetString2(1580)
                                    flexFatture.TextMatrix(sngDoc, 5) = Resources2.StringTable.GetString2(1580)
                                    flexFatture.TextMatrix(sngDoc, 6) = Resources2.StringTable.GetString2(1580)
                                    flexFatture.TextMatrix(sngDoc, 7) = Resources2.StringTable.GetString2(480)
                                    flexFatture.TextMatrix(sngDoc, 9) = Resources2.StringTable.GetString2(1580)
                                    flexFatture.TextMatrix(sngDoc, 10) = Resources2.StringTable.GetString2(1580)
                                    flexFatture.TextMatrix(sngDoc, 11) = Resources2.StringTable.GetString2(480)
                                    flexFatture.TextMatrix(sngDoc, 12) = Resources2.StringTable.GetString2(480)
                                    flexFatture.TextMatrix(sngDoc, 13) = Resources2.StringTable.GetString2(480)

                                End If

                                flexFatture.TextMatrix(sngDoc, 1) = strCodSc
                                flexFatture.TextMatrix(sngDoc, 8) = strAppPrec

                                ' Skip moves to the next record, which the top of the loop
                                ' compares with the searched code.
                                Apollo.ApolloAPI.sx_Skip(1)

                                ' Leaving at end of file and leaving on a code mismatch both
                                ' happen after the increment, so sngDoc points one row further.
                                If Apollo.ApolloAPI.sx_Eof() Then
                                    sngDoc = sngDoc + 1
                                    Exit Do

                                End If

                            Else
                                Exit Do
                            End If

                            sngDoc = sngDoc + 1

                        Loop

                        ' When SessionState.AppState.RecentFiles for this document type is 4 or 0,
                        ' the cursor goes to the row after the block just written. Otherwise it
                        ' returns to the row the edit started on.
                        If SessionState.AppState.RecentFiles(_documentType) = 4 Or SessionState.AppState.RecentFiles(_documentType) = 0 Then
                            flexFatture.NextCurrentRow = sngDoc
                            flexFatture.NextCurrentCol = 0
                        Else

                            flexFatture.NextCurrentRow = safe_crow
                            flexFatture.NextCurrentCol = 0

                        End If

                    End If
                End If

            Next i_row


            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            ' This closes the area opened by OpenReportExtraColumnAFTable. It runs on every path except the
            ' early exit on result 27.
            Apollo.ApolloAPI.sx_Close()

            _dataLoaded = False
            ' If no code was found in the table, NextCurrentRow keeps the value it held before the
            ' call.
            EditInvoiceRow = flexFatture.NextCurrentRow

        End If

    End Function


    ''' <summary>
    ''' Makes two passes over the grid, each with its own table opened and closed around it. The
    ''' second pass looks up rows whose column 11 holds a number above 500 and writes the result
    ''' into columns 11 and 12.
    ''' </summary>
    Private Sub ReconcileRows()

        Dim strTotreg As String, strCodCfpals As String, strMagCod As String
        Dim intRrow As Integer
        Dim strCodFinUsca As String
        Dim sngDoc As Integer

        With flexFatture
            '-----------------------------------------------------------------
            '---Elaboro tutte le righe successive a quella del codice impostato
            '-----------------------------------------------------------------
            Data.BatchRunner.OpenReportExtraColumnAFTable("", True)
            For sngDoc = 0 To .RowCount - 1
                ' The code is padded to 13 characters, the key width EditInvoiceRow uses for its
                ' seeks.
                strTotreg = Mid(Trim(.TextMatrix(sngDoc, 0)) + Space(13), 1, 13)
                strCodCfpals = Resources2.StringTable.GetString2(16796)

                If strTotreg <> "" Then
                    If Apollo.ApolloAPI.sx_Seek(strTotreg) Then
                        strCodCfpals = Str(Int(Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026)))))
                        If Trim(strCodCfpals) = "" Then strCodCfpals = Resources2.StringTable.GetString2(16796)

                        strMagCod = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))

                    End If
                End If
            Next
            Apollo.ApolloAPI.sx_Close()
            '------------------------MEMO VALORI DA RIGA ---> RIGHE FATTURA (DATI UMF)
            Data.BatchRunner.OpenReportExtraColumnBHTable("", True)
            ' The index tag named by string 30080 becomes the current order before the lookups
            ' below.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))

            For intRrow = 0 To .RowCount - 1
                If Trim(.TextMatrix(intRrow, 0)) <> "" Then
                    strCodFinUsca = Trim(.TextMatrix(intRrow, 11))

                    ' Val reads only the leading number. "503" qualifies; "500" and text that does
                    ' not start with a digit do not.
                    If Val(strCodFinUsca) > 500 Then
                        Dim dblDeltaPr As Decimal, strOpScartoCod As String
                        Dim strOpScartoDes As String, strCodScarto As String

                        ' The lookup key is the excess over 500. A value of 503 gives 3, which is
                        ' formatted and then sought in the QuaternaryCursor area.
                        dblDeltaPr = Val(strCodFinUsca) - 500

                        strOpScartoCod = Formatting.AmountFormatter.FormatDecimal(dblDeltaPr)

                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
                        If Apollo.ApolloAPI.sx_Seek(strOpScartoCod) Then
                            strCodScarto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                            strOpScartoDes = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30328)).Trim
                        Else
                            ' A missing entry is reported with the delta appended to the message.
                            ' The row still gets a fallback description from string 30292 and an
                            ' empty code, and the loop goes on.
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(30088) & Str(dblDeltaPr), vbCritical, Resources2.StringTable.GetString2(1720))
                            strOpScartoDes = Resources2.StringTable.GetString2(30292)
                            strCodScarto = ""
                        End If

                        ' Column 11 is overwritten with the description, replacing the number that
                        ' triggered the lookup. Column 12 receives the code.
                        .TextMatrix(intRrow, 11) = strOpScartoDes
                        .TextMatrix(intRrow, 12) = strCodScarto
                    End If
                End If
            Next
            Apollo.ApolloAPI.sx_Close()
        End With

    End Sub

    ''' <summary>
    ''' Loads the invoice numbered InvoiceNumber for viewing only. It recalculates totals, disables
    ''' the totals frame and hides the delete, confirm and rounding buttons and the tool frame.
    ''' </summary>
    Public Sub SoloVisualizza()
        _closeWithoutPrompt = True
        _isDirty = False
        _isBusy = False

        Me.Text = Resources2.StringTable.GetString2(233218)

        InvoiceNumberBox.Text = InvoiceNumber

        LoadInvoice()

        ' This is the flag EditInvoiceRow uses as its guard. It is cleared before TryLoadInvoice
        ' runs.
        _dataLoaded = False
        TryLoadInvoice()

        Call RecalculateTotals(True)

        AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)

        ' Clears the text of each status bar item except the first. The per-item Try lets the loop
        ' go on if one item fails.
        If StatusBar1.Items.Count > 1 Then
            For i As Integer = 1 To StatusBar1.Items.Count - 1
                Try
                    StatusBar1.Items(i).Text = ""
                Catch ex As Exception
                End Try
            Next
        End If

        cmdCancella.Visible = False
        IsChanged = False
        flexFatture.ReadOnly = False
        cmdOK.Visible = False
        FrameNumData.Enabled = False
        frameBtnTools.Visible = False
        flexFatture.ReadOnly = True
        cmdArrotonda.Visible = False

    End Sub

    ''' <summary>
    ''' Prepares the form for deleting InvoiceNumber. It sets the title from ActionMode, shows the
    ''' delete button, rebuilds the grid and loads the invoice. It returns False when TryLoadInvoice
    ''' fails, and totals and rows are processed only on success.
    ''' </summary>
    Public Function SetModCancella() As Boolean
        Dim blnRet As Boolean
        blnRet = True
        cmdOK.Visible = False
        ssTAB_FT_CORPO.SelectTab(0)

        Me.Text = Resources2.StringTable.GetString2(233320)

        cmdCancella.Visible = True

        _closeWithoutPrompt = False
        _isDirty = False
        ' OkButtonClick reads _isBusy after DeleteInvoice to choose between closing and asking for
        ' another number.
        _isBusy = True

        IsChanged = False

        ' Item 7 is addressed directly, so the status bar must hold at least eight items.
        StatusBar1.Items.Item(7).Text = Resources2.StringTable.GetString2(97100)
        StatusBar1.Items.Item(7).AutoSize = True


        ' Both ActionMode checks run after the default title is set, so a match replaces it. With
        ' no match, the title from string 233320 stays.
        If ActionMode = Resources2.StringTable.GetString2(97136) Then
            Me.Text = Resources2.StringTable.GetString2(233418)
        End If

        If ActionMode = Resources2.StringTable.GetString2(97196) Then
            Me.Text = Resources2.StringTable.GetString2(233218)
        End If

        InvoiceNumberBox.Text = InvoiceNumber

        ConfigureGrid()

        LoadInvoice()

        _dataLoaded = False

        If Not TryLoadInvoice() Then
            blnRet = False
        Else
            RecalculateTotals(True)
            ValidateAndCollectRows(0)

        End If

        SetModCancella = blnRet

    End Function


    ''' <summary>
    ''' Handles the delete button. After DeleteInvoice, the form either closes with ExitCode 27 or
    ''' asks for another invoice number and reloads through SetModCancella. This lets several
    ''' invoices be deleted without reopening the form.
    ''' </summary>
    Private Sub OkButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancella.Click

        DeleteInvoice(False)

        If Not _isBusy Then
            ExitCode = 27

            _closeRequested = True

            Me.Close()
            Exit Sub
        End If

        Dim RifFT As New QuickMastro.frm_FT_AskNumSingle

        RifFT.pubNUMREGISTRO = _documentType

        RifFT.ShowDialog()
        ' A pubResult of 2 from the number dialog closes the form like the other exits: ExitCode
        ' 27 and _closeRequested are set before Close.
        If RifFT.pubResult = 2 Then
            ExitCode = 27
            _closeRequested = True
            Me.Close()
            Exit Sub
        End If

        ' The new number must be stored first, because SetModCancella copies InvoiceNumber into
        ' InvoiceNumberBox and loads that invoice.
        InvoiceNumber = RifFT.txtNumOp.Text

        If Not SetModCancella() Then

            ExitCode = 27
            _closeRequested = True

            Me.Close()

            Exit Sub
        End If

        InvoiceNumberBox.Focus()

    End Sub

End Class
End Namespace
