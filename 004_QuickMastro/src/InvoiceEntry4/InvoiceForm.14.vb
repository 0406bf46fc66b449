' Saves the invoice on the form. It first validates the header and copies the non-blank grid rows
' into _invoiceRows. It then checks the ticked instalments against the net total and writes one
' header record per 15 rows, numbered after the last record of the table that OperationMode
' selects. Next come the RIBA due-date records, the per-article quantity counters, the customer
' record, the export and an optional SEPA print. When the data has changed and _contiNames holds
' customer names, the whole save repeats once per name, loading that customer into the form first.
' The ByRef a returns 99 or a table value on abort, and 1 once every pass finishes.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports ApolloFormatting
Imports CodeValues
Imports Data
Imports Formatting
Imports QuickMastro
Imports ReportPrinting2
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' Every exit path assigns a before returning. An exit inside the per-customer loop ends
        ''' all remaining passes, but the records written by earlier passes stay in place.
        ''' </summary>
        Private Sub SaveInvoice2(ByRef a As Integer)
            ' rowFilter has two jobs. Its _rowIndex counts the rows saved so far, as a 1-based
            ' index into _invoiceRows, _rowAmounts and _rowPackageCounts. Its MatchesCode is the
            ' predicate handed to _vatClasses.FindIndex, and it is called only after _rowIndex has
            ' moved to the current row.
            Dim rowFilter As IvaCodeFilter = Nothing
            rowFilter = New IvaCodeFilter(rowFilter)
            rowFilter._ownerForm = Me

            ' Totals are refreshed before any check, so the net amount read from txtNetto later
            ' reflects the current grid.
            Call RecalculateInvoiceTotals(False)

            ' The customer name is missing only when both the form field and the first list entry
            ' are blank. A multi-customer save can start with an empty txtCliente because each
            ' pass fills it from _contiNames.
            If Trim(txtCliente.Text) = "" And Trim(_contiNames(0)) = "" Then
                MsgBoxOverrides.MsgBox("Attenzione...non è stata impostata la ragione sociale del cliente", MsgBoxStyle.Critical, My.Application.Info.Title)
                a = 99
                Exit Sub
            End If

            If IsDate(txtDataDoc.Text) = False Then
                MsgBoxOverrides.MsgBox("Data documento errata...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtDataDoc.Focus()
                a = 99
                Exit Sub
            End If

            ' All four due-date boxes must parse as dates, whether or not their instalment is
            ' ticked.
            If IsDate(txtScade0.Text) = False Or IsDate(txtScade1.Text) = False Or IsDate(txtScade2.Text) = False Or IsDate(txtScade3.Text) = False Then
                MsgBoxOverrides.MsgBox("Una o più date di scadenza...non è corretta", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txtDataDoc.Focus()
                a = 99
                Exit Sub
            End If
            ' Rows are reloaded only when deferred VAT is ticked; otherwise the grid is read as it
            ' stands.
            If chkIVAEsigDiff.Checked Then

                Call LoadInvoiceRows()

            End If

            Dim cEv As String
            Dim nImporto As Decimal
            Dim nImp As Decimal
            Dim nNetto As Decimal
            Dim nTotEsente As Decimal
            Dim nPrezzo As Decimal
            Dim sArt As String
            Dim sCli As String
            Dim sChiave As String
            Dim sCodice As String
            Dim sQta As String
            Dim sTipoRiga As String
            Dim nIva As Integer
            Dim nRiga As Integer
            Dim cms As Integer
            Dim sPiva As String
            Dim sPrefisso As String
            Dim sCee As String
            Dim Diffc0 As String
            Dim rxq As String
            Dim bcv As String
            Dim sNumDic As String
            Dim comodo6 As String
            Dim cEV1 As String
            Dim FatImm As Integer
            Dim FCteg As Integer
            Dim LsG As String
            Dim ld, lo As Date
            Dim nUltimo As Integer
            Dim nOrd As Integer
            Dim kMM As Integer
            Dim e8 As String
            Dim e9 As String
            Dim mIw As Integer
            Dim nPos As Integer
            Dim xpx As String
            Dim nAbbD As Integer
            Dim sU0 As String
            Dim sU1 As String
            Dim sTr As String
            Dim stxt, punto, punto2, sDesk, sExtra As String
            Dim OrigBank As String
            Dim iCaus, iAdd, OriIns As String
            Dim nSegno As Integer
            Dim bit12Query As String
            Dim nQuery As Integer
            Dim aB As Integer
            Dim iWx As Integer
            Dim SfX As Integer
            Dim LsD As String
            Dim LsE As String
            Dim LsW As String
            Dim sDTMF As String
            Dim LsX As String
            Dim dTotConta As Decimal
            Dim nScadInit As Decimal
            Dim nScano As Decimal
            Dim sCampoVen As String
            Dim sCampoNota As String
            Dim eu11 As String
            Dim nNumRF As String
            Dim mx As String
            Dim ErCode As Integer

            Dim nCostod As Integer = 0
            Dim iY As Integer

            ' Non-blank names are counted only when _dataChanged is set. With no change, the save
            ' runs once for the customer already on the form.
            If _dataChanged Then
                For iY = 0 To UBound(_contiNames)
                    If Trim(_contiNames(iY)) <> "" Then nCostod = nCostod + 1
                Next
            End If
            ' Example: three non-blank names give nCostod = 3, which becomes iSingolo = 0 and
            ' nCostod = 2, so ErCode runs 0 to 2 for three passes. With no names there is one pass
            ' with iSingolo = 1. Passes use indexes 0 to count−1, not the positions of the
            ' non-blank entries.
            Dim iSingolo As Integer = 1
            If nCostod > 0 Then
                iSingolo = 0
                nCostod = nCostod - 1
            Else
                nCostod = 0
            End If

            cEv = ""
            Dim nRate(4) As Decimal
            Dim sDateScad(4) As String

            ' ErCode is the pass index into _contiNames. Everything below, from reading the grid
            ' to printing, is repeated for each pass.
            For ErCode = 0 To nCostod
                ' Resetting both counters makes each pass refill the row buffers from index 1 and
                ' reread the grid from its first row.
                rowFilter._rowIndex = 0
                nRiga = 0
                If iSingolo = 0 Then
                    ' Each pass loads its customer into the form, with date validation suppressed
                    ' for the duration of LoadCustomer. The VAT, address and payment fields read
                    ' below therefore belong to that customer.
                    txtCliente.Text = Trim(_contiNames(ErCode))
                    SkipDateValidation = True
                    LoadCustomer()
                    SkipDateValidation = False
                End If

                sPiva = Trim(txtPIVA.Text)
                sPrefisso = UCase(Mid(txtPIVA.Text, 1, 2))
                If sPiva.Length > 2 And Val(sPrefisso) = 0 And sPrefisso <> StringTable.GetString2(498) And sPrefisso <> "CH" Then
                    sCee = Trim(UCase(CeeCodeBox.Text))
                    If sCee = "" Then sCee = StringTable.GetString2(360)

                    If Val(sPrefisso) > 0 Then
                        sPrefisso = "IT"
                    End If

                    If CeeVisible = False Then
                        If sPrefisso = "IT" And sCee <> StringTable.GetString2(360) Then
                            MsgBoxOverrides.MsgBox("Dichiarazione di Intento in presenza del conto " & mskDeskConto.Text & " Cliente " & txtPIVA.Text & StringTable.GetString2(110038), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If
                    End If

                End If
                ' The exempt total is per customer; it feeds ValidateInvoice when an intent
                ' declaration is present.
                nTotEsente = 0

                With flexFatture
                    ' Prices are refreshed from the price tables only in a multi-customer pass
                    ' with multiple price lists ticked. The new price goes into grid column 4, and
                    ' the totals are recalculated afterwards.
                    If iSingolo = 0 And chkMultiConListini.Checked Then
                        BatchRunner.OpenReportExtraColumnAFTable("", True)
                        BatchRunner.RunPrimaryIndexedBatch("", True)
                        For cms = 0 To .RowCount - 1
                            ' Codes are cut or space-padded to fixed widths to form the seek keys.
                            ' For example, "AB12" becomes "AB12" plus 9 spaces, and a customer
                            ' code "C12" becomes "C12" plus 4 spaces.
                            sArt = Mid(Trim(.TextMatrix(cms, 0)) & Space(13), 1, 13)
                            sCli = Mid(Trim(txtCliente.Text) & Space(7), 1, 7)
                            ' Blank codes and the two reserved codes from the string table are
                            ' skipped. The same filter is used again for the quantity counters
                            ' further down.
                            If Trim(sArt) <> "" And Trim(sArt) <> Trim(StringTable.GetString2(31160)) And Trim(sArt) <> Trim(StringTable.GetString2(30530)) Then
                                Call sx_Select(CShort(BatchRunner.Counter64))
                                ' With a customer code prefix the key uses that prefix; otherwise
                                ' it uses the padded customer code. Either way the article code is
                                ' appended at the seek.
                                If _customerCodePrefix <> "" Then
                                    sChiave = StringTable.GetString2(31362) & _customerCodePrefix
                                Else
                                    sChiave = sCli
                                End If
                                ' Lookup order: the customer-specific price first, then the
                                ' article's own price from the article area. If neither is found,
                                ' a message is shown and the price becomes 0.
                                If sx_Seek(sChiave & sArt) Then
                                    nPrezzo = sx_GetDouble(StringTable.GetString2(31378))
                                Else
                                    Call sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                    If sx_Seek(sArt) Then
                                        nPrezzo = sx_GetDouble(StringTable.GetString2(28878))
                                    Else
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(61274) & sArt, MsgBoxStyle.Information, StringTable.GetString2(53912))
                                        nPrezzo = 0
                                    End If
                                End If
                                .TextMatrix(cms, 4) = AmountFormatter.NormalizeDecimalText(Str(nPrezzo))
                            End If
                        Next
                        ' Both work areas are closed before the totals are recalculated from the
                        ' updated prices.
                        Call sx_Select(CShort(BatchRunner.Counter64))
                        Call sx_Close()
                        Call sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        Call sx_Close()
                        Call RecalculateInvoiceTotals(False)
                    End If

                    ' Do…Loop Until tests at the bottom, so row 0 is always read. Rows with a
                    ' blank code take no slot in the buffers.
                    Do
                        sCodice = Trim(.TextMatrix(nRiga, 0))
                        If Trim(sCodice) <> "" Then
                            rowFilter._rowIndex = rowFilter._rowIndex + 1
                            ' The buffer is filled by row index, and slot 0 is never used. The
                            ' fields map grid columns onto the fixed-width layout assembled for
                            ' each Articolo_ field.
                            _invoiceRows(rowFilter._rowIndex).Field5 = Space(5)
                            _invoiceRows(rowFilter._rowIndex).Field1 = .TextMatrix(nRiga, 0)
                            _invoiceRows(rowFilter._rowIndex).Field2 = .TextMatrix(nRiga, 1)
                            sQta = .TextMatrix(nRiga, 2)
                            _invoiceRows(rowFilter._rowIndex).Field12 = AmountFormatter.NormalizeDecimalText(sQta)
                            _invoiceRows(rowFilter._rowIndex).Field6 = .TextMatrix(nRiga, 3)
                            ' Field3 holds the grid's column 5 formatted to two decimals. This is
                            ' the value summed into nTotEsente below.
                            _invoiceRows(rowFilter._rowIndex).Field3 = AmountFormatter.FormatDecimalPlaces(.TextMatrix(nRiga, 5), 2)
                            _invoiceRows(rowFilter._rowIndex).Field4 = .TextMatrix(nRiga, 6)

                            ' FindIndex returns −1 when no VAT class matches. In that case the row
                            ' adds nothing to the exempt total.
                            nIva = _vatClasses.FindIndex(AddressOf rowFilter.MatchesCode)
                            If nIva >= 0 Then
                                If _vatClasses(nIva).sNatura = StringTable.GetString2(110200) Then
                                    nTotEsente = nTotEsente + Val(_invoiceRows(rowFilter._rowIndex).Field3)
                                End If
                            End If

                            sTipoRiga = Trim(.TextMatrix(nRiga, 11))
                            ' A row whose column-11 type starts with a particular table code
                            ' stores 500 plus its column-12 value. For example, 12.5 becomes
                            ' 512.5. Other rows store the column-11 value itself.
                            If Mid(sTipoRiga, 1, 1) = StringTable.GetString2(106) Then
                                _rowAmounts(rowFilter._rowIndex) = 500 + Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(nRiga, 12)))
                            Else
                                _rowAmounts(rowFilter._rowIndex) = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(nRiga, 11)))
                            End If
                            _rowPackageCounts(rowFilter._rowIndex) = CShort(Val(.TextMatrix(nRiga, 13)))

                            ' Column 7 is normalised as a number only when Field4 has a non-zero
                            ' value; otherwise its text is kept trimmed as entered.
                            If Val(_invoiceRows(rowFilter._rowIndex).Field4) <> 0 Then
                                _invoiceRows(rowFilter._rowIndex).Field10 = AmountFormatter.NormalizeDecimalText(.TextMatrix(nRiga, 7))
                            Else
                                _invoiceRows(rowFilter._rowIndex).Field10 = Trim(.TextMatrix(nRiga, 7))
                            End If

                            ' Columns 9 and 10 become one of two one-character codes: the first
                            ' when the value is zero, the second when it is not.
                            If Val(.TextMatrix(nRiga, 9)) = 0 Then
                                _invoiceRows(rowFilter._rowIndex).Field7 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(rowFilter._rowIndex).Field7 = StringTable.GetString2(16796)
                            End If
                            ' The unit price is formatted with the number of decimals held in
                            ' AppState.PaymentTermsDays.
                            _invoiceRows(rowFilter._rowIndex).Field8 = AmountFormatter.FormatDecimalPlaces(.TextMatrix(nRiga, 4), CShort(AppState.PaymentTermsDays))
                            _invoiceRows(rowFilter._rowIndex).Field9 = .TextMatrix(nRiga, 8)
                            ' Rows whose code begins with the reserved descriptive code keep only
                            ' their code and description; all quantity and amount fields are
                            ' cleared.
                            If sCodice.StartsWith(StringTable.GetString2(30530).Trim()) Then
                                _invoiceRows(rowFilter._rowIndex).Field12 = ""
                                _invoiceRows(rowFilter._rowIndex).Field8 = ""
                                _invoiceRows(rowFilter._rowIndex).Field3 = ""
                                _invoiceRows(rowFilter._rowIndex).Field10 = ""
                                _invoiceRows(rowFilter._rowIndex).Field4 = ""
                            End If
                            If Val(.TextMatrix(nRiga, 10)) = 0 Then
                                _invoiceRows(rowFilter._rowIndex).Field11 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(rowFilter._rowIndex).Field11 = StringTable.GetString2(16796)
                            End If
                        End If
                        nRiga = nRiga + 1
                    Loop Until nRiga > .RowCount - 1
                End With

                ' A pass with no coded rows stops the whole save before anything is written for
                ' that customer.
                If rowFilter._rowIndex = 0 Then
                    MsgBoxOverrides.MsgBox("Attenzione...nessun articolo da stampare in fattura...", MsgBoxStyle.Critical, My.Application.Info.Title)
                    a = 99
                    Exit Sub

                End If

                ' Only ticked instalments count towards the sum compared with the net total.
                nImp = 0
                If chkScade0.Checked Then
                    nImporto = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    nImp = nImp + nImporto
                End If
                If chkScade1.Checked Then
                    nImporto = Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
                    nImp = nImp + nImporto
                End If
                If chkScade2.Checked Then
                    nImporto = Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
                    nImp = nImp + nImporto
                End If
                If chkScade3.Checked Then
                    nImporto = Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
                    nImp = nImp + nImporto
                End If
                'Se scadenze diverse dal totale...

                nNetto = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))

                ' A difference of up to 0.05 is tolerated. For example, instalments of 100.00 and
                ' 50.03 against a net of 150.00 give 0.03 and the save goes on; a total of 150.10
                ' aborts with "0.10" in the message. When no instalment amount is set, nImp is 0
                ' and the check is skipped.
                Diffc0 = Math.Round(nImp - nNetto, 2).ToString("0.00")
                If nImp <> 0 And Math.Round(nImp, 2) <> Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) And Math.Abs(Math.Round(nImp - nNetto, 2)) > 0.05D Then

                    MsgBoxOverrides.MsgBox("Attenzione...scadenze diverse dal totale fattura imp.diff." & Diffc0 & "..." & vbCrLf & "Impossibile proseguire nell'elaborazione", MsgBoxStyle.Critical, My.Application.Info.Title)
                    a = 99
                    Exit Sub
                End If

                rxq = StringTable.GetString2(360)
                ' Either the tick box or a typed declaration number marks the invoice as under an
                ' intent declaration. ValidateInvoice receives the exempt total and can block the
                ' save.
                If chkDichiarazioneIntento.Checked Or txtDichiarazioneIntento.Text.Trim() <> "" Then
                    rxq = StringTable.GetString2(106)
                    If ValidateInvoice(CDbl(nTotEsente)) = False Then
                        a = 99
                        SkipDateValidation = False
                        Exit Sub
                    End If
                End If

                bcv = Trim(txtDataDichiarazione.Text)
                sNumDic = Trim(txtDichiarazioneIntento.Text)

                ' Characters 1–2, 4–5 and 7–10 are kept, so a "dd/mm/yyyy" entry becomes
                ' "ddmmyyyy". The same compaction is used for the RIBA dates.
                If bcv <> "" Then bcv = Mid(bcv, 1, 2) & Mid(bcv, 4, 2) & Mid(bcv, 7, 4)

                ' A progressive number is drawn only when _agentCode names an existing file. The
                ' same number is stored in UDFLogo and passed to SaveDocument at the end of the
                ' pass.
                If Trim(_agentCode) <> "" AndAlso System.IO.File.Exists(_agentCode) Then
                    comodo6 = AppHelpers.NextProgressiveNumber()
                Else
                    comodo6 = ""
                End If

                cEV1 = StringTable.GetString2(360)
                If optENASARCO.Checked Then cEV1 = StringTable.GetString2(106)

                ' FatImm is the first buffer row for the current header record; FCteg numbers the
                ' records written for this document.
                FatImm = 1

                FCteg = 1

                ' Each of operation modes 1–4 opens its own header table. The code below reads and
                ' appends to whichever table was opened.
                Select Case OperationMode
                    Case 1
                        BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)
                    Case 2
                        BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)
                    Case 3
                        BatchRunner.OpenReportExtraColumnASTable(StringTable.GetString2(70), True)
                    Case 4
                        BatchRunner.OpenReportExtraColumnATTable(StringTable.GetString2(70), True)
                End Select

                ' The last record supplies both the latest document date and the last document
                ' number.
                Call sx_GoBottom()
                If sx_Eof() Then
                    cEv = Val(InvoiceNumberTextBox.Text).ToString("00000000")
                Else
                    LsG = sx_GetString(StringTable.GetString2(29676))
                    If Trim(LsG) <> "" Then
                        ld = LsG
                        lo = txtDataDoc.Text
                        ' A positive day difference means the stored last document is dated after
                        ' this one. The user may cancel, which closes the table and aborts.
                        If DateDiff(DateInterval.Day, lo, ld) > 0 Then
                            If MsgBoxOverrides.MsgBox("Attenzione...data ultimo documento maggiore di questo" & vbCrLf & " Procediamo ugualmente?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Cancel Then
                                a = 99
                                Call sx_Close()
                                Exit Sub
                            End If
                        End If
                    End If
                    ' The new number is the last one plus 1, as 8 digits: "00000041" gives
                    ' "00000042". An empty table instead takes the number typed on the form, so
                    ' "7" becomes "00000007".
                    nUltimo = CInt(Val(sx_GetString(StringTable.GetString2(29616))))
                    cEv = (nUltimo + 1).ToString("00000000")
                End If
                ' While _isBusy is set, the number already in the box is kept instead of the
                ' computed one.
                If _isBusy = False Then
                    InvoiceNumberTextBox.Text = cEv
                Else
                    cEv = InvoiceNumberTextBox.Text
                End If


                If rowFilter._rowIndex > 0 Then

                    ' If a record with this number is found, the save stops with all areas closed
                    ' and a set from a string-table value.
                    If sx_Seek(cEv) Then
                        MsgBoxOverrides.MsgBox("Attenzione - documento " & cEv, MsgBoxStyle.Critical, My.Application.Info.Title)
                        sx_CloseAll()
                        a = CInt(StringTable.GetString2(61058))
                        Exit Sub
                    End If
                    ' One header record is written for every 15 buffered rows. For example, 32
                    ' rows give three records covering rows 1–15, 16–30 and 31–32, with FCteg at
                    ' 1, 2 and 3.
                    Do
                        sx_AppendBlank()
                        sx_Replace("TipoDoc", 1024, ByteConverter.ToDefaultBytes(""""))
                        sx_Replace(StringTable.GetString2(29616), 1024, ByteConverter.ToDefaultBytes(cEv))
                        sx_Replace("Groups", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(CStr(FCteg), 2)))
                        sx_Replace("Intest", 1024, ByteConverter.ToDefaultBytes(UCase(txtCliente.Text)))
                        sx_Replace("UDFLogo", 1024, ByteConverter.ToDefaultBytes(comodo6))
                        sx_Replace("UDFTAG", 1024, ByteConverter.ToDefaultBytes(cEV1))
                        ' Deferred VAT takes priority over split payment when both are ticked; the
                        ' Causale field holds a different table code for each of the three cases.
                        If chkIVAEsigDiff.CheckState = CheckState.Checked Then
                            sx_Replace("Causale", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                        ElseIf chkSplitPayment.CheckState = CheckState.Checked Then
                            sx_Replace("Causale", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                        Else
                            sx_Replace("Causale", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                        End If

                        sx_Replace("Causale1", 1024, ByteConverter.ToDefaultBytes(rxq))
                        sx_Replace("ProtDic", 1024, ByteConverter.ToDefaultBytes(bcv))
                        sx_Replace("NumDic", 1024, ByteConverter.ToDefaultBytes(sNumDic))

                        sx_Replace("ContoDare", 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                        sx_Replace("ContoDare4", 1024, ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))

                        sx_Replace("DdtInd0", 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                        sx_Replace("DdtInd1", 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                        sx_Replace("DdtInd2", 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))

                        ' CapiCee is recomputed from the box on every record, with the table
                        ' default used when the box is blank.
                        sCee = Trim(UCase(CeeCodeBox.Text))
                        If sCee = "" Then sCee = StringTable.GetString2(360)
                        sx_Replace("CapiCee", 1024, ByteConverter.ToDefaultBytes(sCee))

                        sx_Replace("DestIntesta0", 1024, ByteConverter.ToDefaultBytes(txtDestina0.Text))
                        sx_Replace("DestIntesta1", 1024, ByteConverter.ToDefaultBytes(txtDestina1.Text))
                        sx_Replace("DestIndirizzo0", 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti0.Text))
                        sx_Replace("DestIndirizzo1", 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti1.Text))
                        sx_Replace("DestIndirizzo2", 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti2.Text))

                        sx_Replace("CodCliente", 1024, ByteConverter.ToDefaultBytes(txtID_Desti.Text))

                        sx_Replace("dataEspo", 1024, ByteConverter.ToDefaultBytes(txtDataSped.Text))
                        sx_Replace("ProData", 1024, ByteConverter.ToDefaultBytes(cmbVettore.Text))
                        sx_Replace("ProData1", 1024, ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                        sx_Replace("ProData2", 1024, ByteConverter.ToDefaultBytes(txtCodPagamento.Text))

                        sx_PutDouble("ScadenzeTOT0", Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                        sx_PutDouble("ScadenzeTOT1", Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                        sx_PutDouble("ScadenzeTOT2", Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                        sx_PutDouble("ScadenzeTOT3", Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))

                        sx_Replace("Abi", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                        sx_Replace("Cab", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                        sx_Replace("Conto", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                        sx_Replace("Abi1", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                        sx_Replace("Cab1", 1024, ByteConverter.ToDefaultBytes(Space(8)))

                        sx_PutDouble("ScadenzeTOT0", 0)
                        sx_PutDouble("ScadenzeTOT1", 0)
                        sx_PutDouble("ScadenzeTOT2", 0)
                        sx_PutDouble("ScadenzeTOT3", 0)

                        ' The total quantity is stored as the text of its numeric value, not as
                        ' typed.
                        sQta = Val(AmountFormatter.NormalizeDecimalText(txtTotQta.Text)).ToString()

                        sx_Replace("Tot_Qta", 1024, ByteConverter.ToDefaultBytes(sQta))
                        sx_PutDouble(StringTable.GetString2(56436), Val(txtChange_Val.Text))

                        ' Ticked instalments are packed into consecutive slots starting at 1. For
                        ' example, with boxes 0 and 2 ticked, box 0 goes to Scadenze1/ScadenzeTOT1
                        ' and box 2 to Scadenze2/ScadenzeTOT2. nOrd advances only on a ticked box.
                        nOrd = 1
                        kMM = 0

                        Do

                            e8 = "ScadenzeTOT" & nOrd.ToString()
                            e9 = "Scadenze" & nOrd.ToString()
                            If kMM = 0 Then
                                If chkScade0.Checked Then
                                    sx_Replace(e9, 1024, ByteConverter.ToDefaultBytes(txtScade0.Text))
                                    sx_PutDouble(e8, Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                                    nOrd = nOrd + 1
                                End If
                            End If
                            If kMM = 1 Then
                                If chkScade1.Checked Then
                                    sx_Replace(e9, 1024, ByteConverter.ToDefaultBytes(txtScade1.Text))
                                    sx_PutDouble(e8, Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                                    nOrd = nOrd + 1
                                End If
                            End If
                            If kMM = 2 Then
                                If chkScade2.Checked Then
                                    sx_Replace(e9, 1024, ByteConverter.ToDefaultBytes(txtScade2.Text))
                                    sx_PutDouble(e8, Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                                    nOrd = nOrd + 1
                                End If
                            End If
                            If kMM = 3 Then
                                If chkScade3.Checked Then
                                    sx_Replace(e9, 1024, ByteConverter.ToDefaultBytes(txtScade3.Text))
                                    sx_PutDouble(e8, Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                                    nOrd = nOrd + 1
                                End If
                            End If
                            kMM = kMM + 1
                        Loop While kMM <= 3

                        If optFattura.Checked = True Then
                            sx_Replace("ClienteMese", 1024, ByteConverter.ToDefaultBytes("Fattura"))
                        Else
                            sx_Replace("ClienteMese", 1024, ByteConverter.ToDefaultBytes("Nota d'accredito"))
                        End If

                        sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        sx_Replace("note1", 1024, ByteConverter.ToDefaultBytes(txtNOTE1.Text))
                        sx_Replace("note2", 1024, ByteConverter.ToDefaultBytes(txtNOTE2.Text))
                        sx_Replace("note3", 1024, ByteConverter.ToDefaultBytes(txtNOTE3.Text))

                        sx_Replace("ettua1", 1024, ByteConverter.ToDefaultBytes(cmbCausaliTrasporto.Text))
                        sx_Replace("ettua2", 1024, ByteConverter.ToDefaultBytes(cmbAspettoBeni.Text))

                        sx_Replace("ConCambi", 1024, ByteConverter.ToDefaultBytes(txtModalitaTrasporto.Text))

                        sx_Replace("CampoBIT2", 1024, ByteConverter.ToDefaultBytes(txtPesoNetto.Text))
                        sx_Replace("CampoBIT3", 1024, ByteConverter.ToDefaultBytes(txtPesoLordo.Text))

                        sx_Replace("UDFData", 1024, ByteConverter.ToDefaultBytes(txtFirmaDestinatario.Text))
                        sx_Replace("UDFCAP", 1024, ByteConverter.ToDefaultBytes(txtOraSpediz.Text))

                        ' Slots 1 to 15 of the record take buffer rows FatImm to FatImm+14. Slots
                        ' beyond the last saved row are left unwritten.
                        For mIw = FatImm To FatImm + 14
                            If mIw <= rowFilter._rowIndex Then
                                nPos = 1 + (mIw - FatImm)
                                ' Fields are cut or padded to 13, 70, 16, 10, 5, 5, 1, 16, 16, 7,
                                ' 1 and 7 characters, in that order, 167 in all. Field10 comes
                                ' before Field9. Then 140 spaces are appended.
                                xpx = Mid(_invoiceRows(mIw).Field1 & Space(13), 1, 13) & Mid(_invoiceRows(mIw).Field2 & Space(70), 1, 70) & Mid(_invoiceRows(mIw).Field3 & Space(16), 1, 16) & Mid(_invoiceRows(mIw).Field4 & Space(10), 1, 10) & Mid(_invoiceRows(mIw).Field5 & Space(5), 1, 5) & Mid(_invoiceRows(mIw).Field6 & Space(5), 1, 5) & Mid(_invoiceRows(mIw).Field7 & Space(1), 1, 1) & Mid(_invoiceRows(mIw).Field8 & Space(16), 1, 16) & Mid(_invoiceRows(mIw).Field10 & Space(16), 1, 16) & Mid(_invoiceRows(mIw).Field9 & Space(7), 1, 7) & Mid(_invoiceRows(mIw).Field11 & Space(1), 1, 1) & Mid(_invoiceRows(mIw).Field12 & Space(7), 1, 7)
                                Call sx_Replace("Articolo_" & nPos.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(xpx & Space(140)))
                                ' Each row's stored amount, including any 500 offset, goes into
                                ' its own Prz_0 slot. The package count goes into NumR_ as text.
                                Call sx_PutDouble("Prz_0" & nPos.ToString(), CDbl(_rowAmounts(mIw)))
                                Call sx_Replace("NumR_" & nPos.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(_rowPackageCounts(mIw))))
                            End If
                        Next

                        ' The first two characters of the bank account choice, read as a number,
                        ' select the bank group. "03 …" gives 3; text that does not start with a
                        ' number gives 0, which becomes 1.
                        nAbbD = CInt(Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2)))
                        If nAbbD = 0 Then nAbbD = 1

                        sx_Replace("GRP", 1024, ByteConverter.ToDefaultBytes(nAbbD.ToString().Trim()))
                        sx_PutDouble("SALDPRE7", Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                        sx_PutDouble("CampoBIT1", CDbl(_exchangeRate))

                        sx_PutDouble("NonImponibile", Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                        sx_PutDouble("Desk", Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                        sx_PutDouble("Posizione0", Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                        sx_PutDouble("Posizione1", Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))

                        sx_PutDouble("Posizione7", Val(AmountFormatter.NormalizeDecimalText(txtRitenuta.Text)))
                        sx_PutDouble("CampoBIT4", Val(AmountFormatter.NormalizeDecimalText(txtContributi.Text)))
                        sx_PutDouble("Posizione21", Val(AmountFormatter.NormalizeDecimalText(txtRivalsa.Text)))
                        sx_PutDouble("CampoBIT5", Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)))

                        sx_Replace("Condizione", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeDecimalText(txtAliqRitAcc.Text)))
                        sx_Replace("Condizione1", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeDecimalText(txtAliqRivalsa.Text)))
                        sx_Replace("Condizione2", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeDecimalText(txtAliqContrib.Text)))

                        sx_Replace("CampoTesto0", 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        sx_Replace("CampoTesto1", 1024, ByteConverter.ToDefaultBytes(txtPIVA.Text))
                        sx_Replace("CampoTesto2", 1024, ByteConverter.ToDefaultBytes(txtCodFiscale.Text))

                        sx_PutDouble("CampoBIT6", CDbl(_totalWithholding))
                        sx_PutDouble("CampoBIT12", CDbl(_totalTaxable))
                        sx_PutDouble("CampoBIT13", CDbl(_totalVat))

                        ' ScadenzeTOT5 receives the document's total row count, the same on every
                        ' page record.
                        sx_PutInteger("ScadenzeTOT5", CShort(rowFilter._rowIndex))
                        sx_Replace("ScadenzeTOT4", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))

                        sx_PutDouble("SALDPRE0", CDbl(_grandTotal))
                        sx_PutDouble("SALDPRE1", CDbl(_totalReimbursement))
                        sx_PutDouble("CampoBIT14", CDbl(_totalContributions))

                        sx_Replace("Condizione4", 1024, ByteConverter.ToDefaultBytes(txtAliqIVA.Text))

                        ' Both flag strings start from the same table template. Ticked options
                        ' overwrite positions 1–3 of sU0 and positions 1–2 of sU1 with the table's
                        ' second flag code.
                        sU0 = StringTable.GetString2(36966)
                        sU1 = StringTable.GetString2(36966)

                        If chkRivRit.Checked Then

                            Mid(sU0, 1, 1) = StringTable.GetString2(16796)

                        End If

                        If chkRivIVA.Checked Then

                            Mid(sU0, 2, 1) = StringTable.GetString2(16796)

                        End If

                        If chkRivContrib.Checked Then

                            Mid(sU0, 3, 1) = StringTable.GetString2(16796)
                        End If

                        If chkContriRit.Checked Then
                            Mid(sU1, 1, 1) = StringTable.GetString2(16796)
                        End If

                        If chkContrIVA.Checked Then
                            Mid(sU1, 2, 1) = StringTable.GetString2(16796)
                        End If

                        sTr = StringTable.GetString2(1580)

                        If chkTrattContrib.Checked Then
                            sTr = StringTable.GetString2(16796)
                        End If

                        sx_Replace("CampoTESTO", 1024, ByteConverter.ToDefaultBytes(sU1))
                        sx_Replace("CampoTESTO1", 1024, ByteConverter.ToDefaultBytes(sU0))
                        sx_Replace("CampoMEMO0", 1024, ByteConverter.ToDefaultBytes(sTr))

                        sx_PutDouble("nVoceDoquAnalisi", Val(AmountFormatter.NormalizeDecimalText(txtAliqRifContrib.Text)))
                        sx_PutDouble("ContoAbbuoni6", Val(AmountFormatter.NormalizeDecimalText(txtAliqRifRivalsa.Text)))
                        sx_PutDouble("ScontoNFO3", Val(AmountFormatter.NormalizeDecimalText(txtAliqRifRitenuta.Text)))
                        ' After each page is committed, the next page starts 15 rows further on.
                        ' The loop ends once the start passes the last saved row.
                        sx_Commit()
                        FatImm = FatImm + 15
                        FCteg = FCteg + 1
                        If FatImm > rowFilter._rowIndex Then Exit Do
                    Loop

                End If
                ' All areas are closed before the bank details are saved and the bank table is
                ' reopened.
                Call sx_CloseAll()
                Call SaveBankDetails()

                nAbbD = CInt(Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2)))
                If nAbbD = 0 Then nAbbD = 1
                Call BatchRunner.RunUnorderedBatch("", True)

                ' The bank group number computed above is used as the record position whose fields
                ' are copied into the RIBA due-date records.
                Call sx_Go(nAbbD)

                stxt = sx_GetString(StringTable.GetString2(9270)).Trim()
                punto = sx_GetString(StringTable.GetString2(9280)).Trim()
                punto2 = sx_GetString("ListinoVenOFF").Trim()
                sDesk = DataHelper.DecodeField(sx_GetString("LockPS_").Trim())
                sExtra = sx_GetString(StringTable.GetString2(85588)).Trim()

                Call sx_Close()

                OrigBank = UCase(cmbPagamento.Text)

                ' Due-date records are written only when the payment description, in upper case,
                ' contains "RIBA".
                If OrigBank.Contains("RIBA") Then

                    iCaus = ""
                    OriIns = ""
                    iAdd = ""

                    Call BatchRunner.RunOrderedPageBatch("", True)

                    ' When the customer is not found, the customer-side values stay empty strings.
                    If sx_Seek(txtCliente.Text) Then
                        OriIns = sx_GetString(StringTable.GetString2(9270)).Trim
                        iCaus = sx_GetString(StringTable.GetString2(9280)).Trim
                        iAdd = sx_GetString("Cap").Trim
                    End If

                    Call sx_Close()

                    Call BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)

                    ' Credit notes store negative instalment amounts; a rate of 200 is written as
                    ' −200.
                    nSegno = 1
                    If Not optFattura.Checked Then
                        nSegno = -1
                    End If

                    ' The arrays give the four instalment boxes a common index, so one loop can
                    ' handle each box.
                    Dim rzR(4) As Boolean
                    sDateScad(0) = txtScade0.Text
                    nRate(0) = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    rzR(0) = chkScade0.Checked

                    sDateScad(1) = txtScade1.Text
                    nRate(1) = Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
                    rzR(1) = chkScade1.Checked

                    sDateScad(2) = txtScade2.Text
                    nRate(2) = Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
                    rzR(2) = chkScade2.Checked

                    sDateScad(3) = txtScade3.Text
                    nRate(3) = Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
                    rzR(3) = chkScade3.Checked

                    kMM = 0
                    Do

                        ' Only ticked instalments with a non-zero amount produce a due-date
                        ' record.
                        If rzR(kMM) AndAlso nRate(kMM) <> 0 Then

                            Call sx_Select(BatchRunner.ReportExtraColumnBIArea)
                            bit12Query = "SELECT * from Scadenze WHERE ScadenzeTOT = '" & OperationMode.ToString(StringTable.GetString2(1580)) & StringTable.GetString2(1978)
                            nQuery = sx_Query(bit12Query)
                            aB = sx_QueryRecCount()

                            ' The new number follows the last record returned by the mode query,
                            ' so "017" gives "018". Numbering restarts at 1 when there is no such
                            ' record or when its DTMF is below AppState.ClientNote.
                            If aB > 0 Then
                                Call sx_GoBottom()
                                iWx = CInt(Val(sx_GetString("NumScad")))
                                SfX = CInt(Val(sx_GetString("DTMF")))
                                If SfX < Val(AppState.ClientNote) Then iWx = 0
                            Else
                                iWx = 0
                            End If

                            LsD = (iWx + 1).ToString("000")

                            ' Each new record stores the current ClientNote as DTMF. That value is
                            ' what the restart test above compares against.
                            LsE = AppState.ClientNote

                            LsW = Mid(sDateScad(kMM), 1, 2) & Mid(sDateScad(kMM), 4, 2) & Mid(sDateScad(kMM), 7, 4)

                            sDTMF = txtDataDoc.Text
                            LsX = Mid(sDTMF, 1, 2) & Mid(sDTMF, 4, 2) & Mid(sDTMF, 7, 4)


                            Call sx_AppendBlank()
                            ' The field named IVA receives the instalment box index, 0 to 3; the
                            ' query above filters on the mode in ScadenzeTOT.
                            Call sx_Replace("IVA", 1024, ByteConverter.ToDefaultBytes(CStr(kMM)))
                            Call sx_Replace("NumScad", 1024, ByteConverter.ToDefaultBytes(LsD))
                            Call sx_Replace("DTMF", 1024, ByteConverter.ToDefaultBytes(LsE))
                            Call sx_Replace("DataDoc", 1024, ByteConverter.ToDefaultBytes(LsX))
                            Call sx_Replace("DATAD1", 1024, ByteConverter.ToDefaultBytes(LsW))
                            Call sx_Replace("DOC", 1024, ByteConverter.ToDefaultBytes(UCase(txtCliente.Text)))
                            Call sx_Replace("NumDoc", 1024, ByteConverter.ToDefaultBytes(cEv))
                            Call sx_Replace("ScadenzeTOT", 1024, ByteConverter.ToDefaultBytes(CStr(OperationMode)))
                            ' The signed amount uses the sign chosen from the document type.
                            Call sx_PutDouble("Prz_AFAttandere", CDbl(nRate(kMM) * nSegno))

                            Call sx_Replace(StringTable.GetString2(9270), 1024, ByteConverter.ToDefaultBytes(OriIns))
                            Call sx_Replace(StringTable.GetString2(9280), 1024, ByteConverter.ToDefaultBytes(iCaus))
                            Call sx_Replace(StringTable.GetString2(110720), 1024, ByteConverter.ToDefaultBytes(iAdd))
                            Call sx_Replace(StringTable.GetString2(110742), 1024, ByteConverter.ToDefaultBytes(stxt))
                            Call sx_Replace(StringTable.GetString2(110762), 1024, ByteConverter.ToDefaultBytes(punto))
                            Call sx_Replace(StringTable.GetString2(110782), 1024, ByteConverter.ToDefaultBytes(punto2))
                            Call sx_Replace(StringTable.GetString2(110800), 1024, ByteConverter.ToDefaultBytes(""))

                            Call sx_Commit()

                        End If
                        kMM = kMM + 1
                    Loop While kMM <= 3
                    Call sx_CloseAll()

                End If

                ' These two steps run only when their flags are set. They run after the headers
                ' and due dates are written and before the article counters change.
                If _isDirtyGrid Then UpdateAmountsFromFile()
                If _isInstallmentsSet Then ExecuteBatch()

                With flexFatture
                    Call BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)

                    ' For each coded row, the grid quantity from column 2 is added to the
                    ' article's counter for this operation mode. Invoices add to CampoMemo0 plus
                    ' the mode number, credit notes to SCANO plus the mode number. With mode 2,
                    ' quantity 3 and a stored 10, CampoMemo02 becomes 13.
                    For cms = 0 To .RowCount - 1
                        sArt = Mid(Trim(.TextMatrix(cms, 0)) & Space(13), 1, 13)
                        dTotConta = 0
                        If Trim(sArt) <> "" And Trim(sArt) <> Trim(StringTable.GetString2(31160)) And Trim(sArt) <> Trim(StringTable.GetString2(30530)) Then

                            dTotConta = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(cms, 2)))
                            Call sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            If sx_Seek(sArt) Then
                                If optFattura.Checked Then
                                    sCampoVen = "CampoMemo0" & Trim(OperationMode.ToString())
                                    nScadInit = sx_GetDouble(sCampoVen)
                                    Call sx_PutDouble(sCampoVen, CDbl(nScadInit + dTotConta))
                                Else

                                    sCampoNota = "SCANO" & Trim(OperationMode.ToString())
                                    nScano = sx_GetDouble(sCampoNota)
                                    Call sx_PutDouble(sCampoNota, CDbl(nScano + dTotConta))
                                End If

                                Call sx_Commit()
                            Else

                                ' An article code that is not found leaves the counters unchanged
                                ' and only shows a message.
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(61274) & sArt, MsgBoxStyle.Information, StringTable.GetString2(53912))
                            End If
                        End If
                    Next
                    Call sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    Call sx_Close()
                End With

                ' Unlike the draw at the start, this call checks only that _agentCode is
                ' non-blank, not that the file exists.
                If Trim(_agentCode) <> "" Then AppHelpers.SaveDocument(_agentCode, comodo6)

                Call MarkMatchingInvoices()

                ' When _intentValidity differs from _formatMask, it is written to the customer
                ' record, space-padded, in the field named by the string table.
                If _intentValidity <> _formatMask Then

                    eu11 = Trim(txtCliente.Text)
                    Call BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)

                    If sx_Seek(eu11) Then
                        nNumRF = _intentValidity & Space(50)
                        Call sx_Replace(StringTable.GetString2(94010), 1024, ByteConverter.ToDefaultBytes(nNumRF))
                        Call sx_Commit()
                    End If
                    Call sx_Close()

                End If


                ' The declaration is stored only when a number is typed and CustomerCode2 is set.
                If txtDichiarazioneIntento.Text.Trim() <> "" And CustomerCode2 <> "" Then
                    Call TrySaveDeclaration()
                End If

                ' The export receives the number actually used for this pass, whether computed or
                ' kept from the box.
                Call ExportInvoices(cEv)

                ' The SEPA prompt appears once per customer pass. The preview takes the number
                ' from the form box, formatted as 8 digits.
                If _autoSplitRates Then
                    mx = ""
                    If Trim(_lastCustomerCode) <> "" Then mx = StringTable.GetString2(110824)

                    If MsgBoxOverrides.MsgBox("Vuoi stampare anche l'Adempimento SEPA?" & vbNewLine & mx, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Dim mf As New PrintPreviewForm
                        mf.Category = OperationMode
                        mf.BaseAddress = Val(InvoiceNumberTextBox.Text).ToString("00000000")
                        mf.DocumentType = "Fattura"
                        mf.ShowDialog()
                    End If

                End If
            Next
            ' Success is reported only after every customer pass has finished.
            a = 1

            ' The document date is saved as the last-run stamp, and focus returns to the date
            ' field for the next entry.
            AppState.LastRunStamp = txtDataDoc.Text
            txtDataDoc.Focus()
        End Sub
    End Class
End Namespace
