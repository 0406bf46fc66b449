' Loads a saved invoice entry into the form, keyed by the number in ProgressText, and ends by
' switching the form to view mode. LoadInvoice reads the header record from one table and the
' entry body and account lines from the Setting144 area. It then reads the supplier's VAT details,
' the VAT code description, optional asset notes and optional instalments from further tables, and
' fills the grids, labels and check boxes. Several fields are stored as fixed-width strings and
' cut apart by character position. Each table is opened, sought and closed in turn, and a failed
' key lookup closes all areas and leaves early.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports CodeUtils
Imports Data
Imports Dialogs
Imports Formatting
Imports ModeRouting
Imports Resources2
Imports SessionState

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The work is done only if Conti_Entry01 opens. On the early exits SetViewMode is not reached;
    ''' if the table fails to open, only SetViewMode runs.
    ''' </summary>
    Private Sub LoadInvoice()
        Dim DescAmmort As String
        Dim xCodiceIva As String
        Dim xSezIva As String
        Dim xFlagIva As String = ""
        Dim xPartitaIva As String = ""
        Dim xDescrizione As String
        Dim xFlagRiga As String
        Dim zAppoStr2 As String
        Dim xSplit As String
        Dim xImportoStd As String
        Dim xContro1 As String
        Dim zValoreDocum As Decimal
        Dim zImporto As Decimal
        Dim zData As String
        Dim zAppo As String
        Dim xCodIvaDoc As Integer
        Dim lRow As Integer
        Dim xImportoRata As String
        Dim xDataRata As String
        Dim k As Integer
        Dim zTotDoc As Decimal
        Dim xCodCEE As String = ""
        Dim zAppoStr0 As String
        Dim xDataReg As String = ""
        Dim xDataDoc As String = ""
        Dim xLibroIva As String
        Dim xChiave As String
        Dim zAppoStr As String
        Dim zFornitoreBase As String
        Dim xStringa As String = ""
        Dim xProtRif As String
        Dim zDataElab As String = ""
        InitializeForm()
        _taxableAmount = 0
        _withholdingAmount = 0
        RegistrationDate = Space(10)
        DocumentDate = Space(10)
        zAppoStr = Space(7)
        ' The seek key is the number text reformatted by FormatNumberText. zDataElab keeps the
        ' unformatted ProgressText until the entry record replaces it.
        xChiave = AmountFormatter.FormatNumberText(ProgressText)
        zDataElab = ProgressText
        PendingNote = xChiave
        RegistrationDate = AppState.LastRunStamp
        DocumentDate = AppState.LastRunStamp
        _progressiveCode = ""
        If BatchRunner.OpenReportTertiaryTable("Conti_Entry01", True) Then
            Dim ivaConDetr As String
            Dim CodIva As String
            Dim zMeseProt As String
            If BatchRunner.OpenEntryTable("conti_ricerca1", True) Then
                ' A zero result from sx_Seek is treated as no match. All areas are closed, the
                ' user is told, and the form is marked changed and escaped and then closed.
                If sx_Seek(xChiave) = 0 Then
                    sx_CloseAll()
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(490574) & ProgressText, MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasChanges = True
                    ClosedWithEscape = True
                    Me.Close()
                    Exit Sub
                End If
                xLibroIva = sx_GetString(StringTable.GetString2(134900))
                DocumentTypeCode = xLibroIva
                txtTypeDoc.Text = xLibroIva
                xDataDoc = sx_GetString(StringTable.GetString2(134866))
                xDataReg = sx_GetString(StringTable.GetString2(134882))
                xCodCEE = sx_GetString(StringTable.GetString2(134916)).Trim
                _lineCount = sx_GetInteger(StringTable.GetString2(490636))
                AttachmentName = sx_GetString(StringTable.GetString2(97532)).Trim
                _progressiveCode = sx_GetString(StringTable.GetString2(320102)).Trim
                ' CShort raises OverflowException if _lineCount plus HeaderRowHeight is above
                ' 32767.
                RecordIndex = CShort(_lineCount + AppState.HeaderRowHeight)
                zAppoStr0 = sx_GetString(StringTable.GetString2(489920))
                ' Stored dates are eight characters split 2-2-4 with the separator string between
                ' the parts, so "12345678" becomes "12", separator, "34", separator, "5678".
                DocumentDate = Mid(xDataDoc, 1, 2) & StringTable.GetString2(666) & Mid(xDataDoc, 3, 2) & StringTable.GetString2(666) & Mid(xDataDoc, 5, 4)
                RegistrationDate = Mid(xDataReg, 1, 2) & StringTable.GetString2(666) & Mid(xDataReg, 3, 2) & StringTable.GetString2(666) & Mid(xDataReg, 5, 4)
                ' zAppoStr0 is fixed width: characters 1 to 7 are the VAT code, 8 to 16 an encoded
                ' amount decoded by DecodeAmountText, and 17 a single flag character.
                SelectedVatCode = Mid(zAppoStr0, 1, 7)
                zTotDoc = CDec(Val(AmountFormatter.DecodeAmountText(Mid(zAppoStr0, 8, 9))))
                CustomerFiscalCode = Mid(zAppoStr0, 17, 1)
                ' Only suffixes 1 to 9 reach the grid, each going to row k-1 of column 5, so rows
                ' 0 to 8 are filled.
                For k = 0 To 9
                    Dim xAppo As String = sx_GetString(StringTable.GetString2(134940) & Trim(Str(k)))
                    If k > 0 Then
                        FlexConti.TextMatrix(k - 1, 5) = xAppo
                    End If
                Next
                NumberPrefix = sx_GetString(StringTable.GetString2(132866)).TrimEnd
                sx_Select(BatchRunner.LastIndexThird)
                LoadWithholdingFields(xChiave)
                sx_Close()
            End If
            ' lRow is reset to 0 and tested for 3 after ApplyMode, so the call reports back
            ' through it. xCodIvaDoc keeps its default of 0 when the record has no line count.
            lRow = 0
            If _lineCount <> 0 Then
                xCodIvaDoc = AppState.HeaderRowHeight + _lineCount
            End If
            ModeRouter.ApplyMode(xCodIvaDoc, lRow, StringTable.GetString2(480))
            ' A result of 3 abandons the load: the tertiary area and all others are closed and the
            ' form closes without a message.
            If lRow = 3 Then
                sx_Select(BatchRunner.LastIndexThird)
                sx_Close()
                sx_CloseAll()
                ClosedWithEscape = True
                Me.Close()
                Exit Sub
            End If
            sx_Select(BatchRunner.Setting144)
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
            ' Here the same key is sought again in the Setting144 area under a specific tag order.
            ' On a miss only a MessageDialog is shown and the sub exits; the form stays open and
            ' view mode is not set.
            If sx_Seek(xChiave) = 0 Then
                sx_CloseAll()
                Dim w As New MessageDialog()
                w.lblTesto.Text = StringTable.GetString2(251568) & ProgressText
                w.ShowDialog()
                Exit Sub
            End If
            txtAnnoFatRif.Text = sx_GetString(StringTable.GetString2(135108))
            xProtRif = sx_GetString(StringTable.GetString2(135010))
            ivaConDetr = AmountFormatter.NormalizeText(xProtRif)
            CustomerCode = AmountFormatter.NormalizeText(xProtRif)
            lblProtIVA.Text = ivaConDetr
            ' xChiave is replaced here with a field from this record. From now on it holds that
            ' value, which LookupFilePath also receives at the end.
            xChiave = sx_GetString(StringTable.GetString2(134854))
            zDataElab = AmountFormatter.NormalizeTextSafe(xChiave)
            ProgressText = zDataElab
            mskProgress.Text = zDataElab
            _importMode = sx_GetString(StringTable.GetString2(135128))
            _registerCode = sx_GetString(StringTable.GetString2(490652))
            mskNumFT.Text = Trim(sx_GetString(StringTable.GetString2(135022)))
            zAppo = sx_GetString(StringTable.GetString2(134882))
            mskDeskOp.Text = sx_GetString(StringTable.GetString2(132866))
            CodIva = sx_GetString(StringTable.GetString2(135036))
            zData = Mid(zAppo, 1, 2) & StringTable.GetString2(666) & Mid(zAppo, 3, 2) & StringTable.GetString2(666) & Mid(zAppo, 5, 4)
            zImporto = CDec(sx_GetDouble(StringTable.GetString2(91512)))
            zValoreDocum = CDec(sx_GetDouble(StringTable.GetString2(490670)))
            ' And binds tighter than Or, so the withholding fields appear when both amounts are
            ' non-zero or when IsRitenutaEnabled is set. A box is filled only when its own amount
            ' is non-zero.
            If zImporto <> 0 And zValoreDocum <> 0 Or IsRitenutaEnabled Then
                lblImpSoggRit.Visible = True
                txtImpSoggRitenuta.Visible = True
                txtImpSoggRitenuta.Enabled = True
                lblRitAcconto.Visible = True
                txtRitAcconto.Visible = True
                txtRitAcconto.Enabled = True
                If zImporto <> 0 Then
                    txtRitAcconto.Text = AmountFormatter.FormatDecimal(zImporto, 2)
                End If
                If zValoreDocum <> 0 Then
                    txtImpSoggRitenuta.Text = AmountFormatter.FormatDecimal(zValoreDocum, 2)
                End If
            End If
            zMeseProt = ""
            ' A code above 12 rolls into the next year: 14 becomes 2, formatted with the
            ' string-table format, and the four characters of zData from position 7 are
            ' incremented by one. Otherwise those four characters are used as they are.
            If Val(CodIva) > 12 Then
                zMeseProt = Trim(Str(Val(Mid(zData, 7, 4)) + 1))
                CodIva = (Val(CodIva) - 12).ToString(StringTable.GetString2(498))
            Else
                zMeseProt = Trim(Mid(zData, 7, 4))
            End If
            mskDataDoc.Text = DocumentDate
            mskDataReg.Text = RegistrationDate
            txtDataIVA.Text = zData
            ' This record string is also fixed width: characters 1 to 7 are the supplier account,
            ' 8 to 16 the encoded invoice total, and 17 a flag. If the flag is blank, character 30
            ' is used instead.
            zAppoStr0 = sx_GetString(StringTable.GetString2(318612))
            zFornitoreBase = Mid(zAppoStr0, 1, 7)
            mskConto.Text = zFornitoreBase
            _deliveryPlace = zFornitoreBase
            CustomerPostalCode = Mid(zAppoStr0, 17, 1)
            If Trim(CustomerPostalCode) = "" Then
                CustomerPostalCode = Mid(zAppoStr0, 30, 1)
            End If
            mskTotFattura.Text = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.DecodeAmountText(Mid(zAppoStr0, 8, 9)))), 2)
            ' Line fields with suffixes 1 to 9 fill grid rows 0 to 8. Setting144 is selected again
            ' on each pass, so each read targets that area whatever the lookup in the previous
            ' pass left selected.
            For k = 1 To 9
                Dim nRiga As Short = CShort(k - 1)
                sx_Select(BatchRunner.Setting144)
                zAppoStr0 = sx_GetString(StringTable.GetString2(113250) & Trim(Str(k)))
                xContro1 = Mid(zAppoStr0, 1, 7)
                ' A blank account in characters 1 to 7 clears the row instead of loading it.
                If xContro1.Trim <> "" Then
                    FlexConti.TextMatrix(nRiga, 0) = Mid(zAppoStr0, 1, 7)
                    xImportoStd = AmountFormatter.DecodeAmountText(Mid(zAppoStr0, 8, 9))
                    FlexConti.TextMatrix(nRiga, 2) = AmountFormatter.FormatDecimal(CDec(Val(xImportoStd)), 2)
                    xSplit = sx_GetString(StringTable.GetString2(30308) & Trim(Str(k))).Trim
                    Dim xFlagNoRit, zImportoRaw As String
                    ' When the split value is non-zero, characters 20 to 28 are decoded and
                    ' formatted to two decimals. Otherwise those nine characters go into column 4
                    ' as they stand.
                    If Val(xSplit) <> 0 Then
                        FlexConti.TextMatrix(nRiga, 3) = xSplit
                        zAppoStr2 = AmountFormatter.DecodeAmountText(Mid(zAppoStr0, 20, 9))
                        FlexConti.TextMatrix(nRiga, 4) = AmountFormatter.FormatDecimal(CDec(Val(zAppoStr2)), 2)
                    Else
                        FlexConti.TextMatrix(nRiga, 3) = xSplit
                        zImportoRaw = Mid(zAppoStr0, 20, 9)
                        FlexConti.TextMatrix(nRiga, 4) = zImportoRaw
                    End If
                    ' Character 29 selects one of two string-table values for column 6.
                    xFlagNoRit = Mid(zAppoStr0, 29, 1)
                    If xFlagNoRit = StringTable.GetString2(106) Then
                        FlexConti.TextMatrix(nRiga, 6) = StringTable.GetString2(8578)
                    Else
                        FlexConti.TextMatrix(nRiga, 6) = StringTable.GetString2(1580)
                    End If
                    xFlagRiga = Mid(zAppoStr0, 30, 1)
                    lRow = 0
                    ' The description is seeded with the account code. LoadRecordBatch receives it
                    ' and lRow, and whatever it leaves in xDescrizione is shown in column 1.
                    xDescrizione = xContro1
                    RecordLookup.LoadRecordBatch(xContro1, xDescrizione, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), lRow, "", True)
                    FlexConti.TextMatrix(nRiga, 1) = xDescrizione
                Else
                    FlexConti.TextMatrix(nRiga, 0) = StringTable.GetString2(480)
                    FlexConti.TextMatrix(nRiga, 1) = StringTable.GetString2(480)
                    FlexConti.TextMatrix(nRiga, 2) = StringTable.GetString2(480)
                    FlexConti.TextMatrix(nRiga, 3) = StringTable.GetString2(480)
                    FlexConti.TextMatrix(nRiga, 4) = StringTable.GetString2(480)
                    FlexConti.TextMatrix(nRiga, 6) = StringTable.GetString2(1580)
                    If AppState.IsAutoSave Then
                        FlexConti.TextMatrix(nRiga, 6) = StringTable.GetString2(8578)
                    Else
                        FlexConti.TextMatrix(nRiga, 6) = StringTable.GetString2(1580)
                    End If
                    FlexConti.TextMatrix(nRiga, 5) = StringTable.GetString2(480)
                    FlexConti.TextMatrix(nRiga, 1) = StringTable.GetString2(480)
                End If
            Next
            sx_Select(BatchRunner.Setting144)
            sx_Close()
            ' Only the matching flag shows the list frame and changes the document-type label. It
            ' also writes to status bar item 6, which needs at least seven items.
            If CustomerPostalCode = StringTable.GetString2(64) Then
                frameElenchi.Visible = True
                lblTipoDoc.Text = StringTable.GetString2(106494)
                StatusBar1.Items.Item(6).Text = StringTable.GetString2(490694)
                StatusBar1.Refresh()
            Else
                frameElenchi.Visible = False
            End If
            mskProgress.Text = zDataElab
            AmountBox.Text = xCodCEE
            lblProt.Visible = True
            lblProtIVA.Visible = True
            lblProtIVA.Text = ivaConDetr
            ' Subtracting HeaderRowHeight undoes the offset added before the ApplyMode call,
            ' giving the register number shown.
            lblRegIVA.Text = CStr(xCodIvaDoc - AppState.HeaderRowHeight)
            mskDataReg.Text = RegistrationDate
            mskDataDoc.Text = DocumentDate
            ' zAppoStr still holds the seven spaces set at the start. The account description
            ' comes back through xStringa.
            RecordLookup.FindRecord(zFornitoreBase, zAppoStr, xStringa, True)
            mskConto.Text = zFornitoreBase
            mskDeskConto.Text = xStringa
            If BatchRunner.RunOrderedPageBatch("conti", True) Then
                ' If the supplier account is not found, both VAT fields stay empty, so the label
                ' shows only its fixed text.
                If sx_Seek(zFornitoreBase) <> 0 Then
                    xPartitaIva = sx_GetString(StringTable.GetString2(31592))
                    xFlagIva = sx_GetString(StringTable.GetString2(31600))
                Else
                    xFlagIva = ""
                    xPartitaIva = ""
                End If
                sx_Close()
            End If
            lblPartitaIVA.Text = StringTable.GetString2(485872) & xFlagIva & StringTable.GetString2(485902) & xPartitaIva
            ' The VAT code read from the header seeds all three arguments. FindRecord runs against
            ' the tertiary area and returns the code and description shown.
            xDescrizione = SelectedVatCode
            xSezIva = xDescrizione
            xCodiceIva = xDescrizione
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            RecordLookup.FindRecord(xSezIva, xCodiceIva, xDescrizione, True)
            txtCodiceIVA.Text = xCodiceIva
            txtDescrizioneIVA.Text = xDescrizione.TrimEnd
            AllegatoPath = ""
            ' The show and erase buttons depend only on whether the header had an attachment name.
            ' AllegatoPath is cleared on every load.
            If Trim(AttachmentName) = "" Then
                cmdEraseAllegato.Visible = False
                cmdShowAllegato.Visible = False
            Else
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            End If
            ' When CacheMinutes is 4, each of the nine grid rows gets a default note. A row whose
            ' account starts with either of two prefixes has that note replaced by the description
            ' found in the tertiary area under a specific order. The withholding total is then
            ' recomputed.
            If AppState.CacheMinutes = 4 Then
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                For j As Integer = 0 To 8
                    DescAmmort = ""
                    Dim xCespite As Object = FlexConti.TextMatrix(j, 0).Trim
                    RowNotes(j) = StringTable.GetString2(44978)
                    If Mid(xCespite, 1, 1) = StringTable.GetString2(46092) Or Mid(xCespite, 1, 1) = StringTable.GetString2(44972) Then
                        If sx_Seek(xCespite) <> 0 Then
                            DescAmmort = sx_GetString(StringTable.GetString2(44948)).Trim
                            RowNotes(j) = DescAmmort
                        End If
                    End If
                Next
                ComputeWithholdingTotal()
            End If
            ' ReportTertiaryTableArea is closed whether or not the asset branch ran.
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            sx_Close()
            ' Cash-basis VAT is checked and shown only when the import mode matches. Otherwise it
            ' is unchecked and its visibility is left as it was.
            If _importMode = StringTable.GetString2(64) Then
                chkIVADiCassa.Checked = True
                chkIVADiCassa.Visible = True
            Else
                chkIVADiCassa.Checked = False
            End If
            If _registerCode = StringTable.GetString2(70) Then
                chkEscludiCompetenza.Checked = True
            Else
                chkEscludiCompetenza.Checked = False
            End If
            ' Instalments load only when the header held a progressive code. chkRatei is checked
            ' whenever the instalment table opens, even if the seek fails and only a message is
            ' shown; if the table does not open, the check box is left unchanged.
            If _progressiveCode <> "" Then
                If BatchRunner.OpenReportExtraColumnXTable("rate_entry01", True) Then
                    If sx_Seek(_progressiveCode) <> 0 Then
                        For k = 1 To 9
                            Dim xScad As String = sx_GetString(StringTable.GetString2(322452) & Trim(Str(k)))
                            Dim xImp As String = sx_GetString(StringTable.GetString2(322466) & Trim(Str(k)))
                            ' A blank due date falls back to the header registration date in the
                            ' same 2-2-4 layout. A blank amount shows the currency symbol instead.
                            If Trim(xScad) <> "" Then
                                xDataRata = Mid(xScad, 1, 2) & StringTable.GetString2(666) & Mid(xScad, 3, 2) & StringTable.GetString2(666) & Mid(xScad, 5, 4)
                            Else
                                xDataRata = Mid(xDataReg, 1, 2) & StringTable.GetString2(666) & Mid(xDataReg, 3, 2) & StringTable.GetString2(666) & Mid(xDataReg, 5, 4)
                            End If
                            If Trim(xImp) <> "" Then
                                ' Non-blank amount text is split 2-2-4 with the separator, the
                                ' same way as the dates.
                                xImportoRata = Mid(xImp, 1, 2) & StringTable.GetString2(666) & Mid(xImp, 3, 2) & StringTable.GetString2(666) & Mid(xImp, 5, 4)
                            Else
                                xImportoRata = AppState.CurrencySymbol
                            End If
                            ' Slots 1 to 9 go to rows 0 to 8, with the date in column 3 and the
                            ' amount in column 4.
                            FlexRatei.TextMatrix(k - 1, 3) = xDataRata
                            FlexRatei.TextMatrix(k - 1, 4) = xImportoRata
                        Next
                    Else
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(490718), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                    sx_Close()
                    chkRatei.Checked = True
                End If
            Else
                chkRatei.Checked = False
            End If
            ' The rate grid is refreshed whether or not instalments were read.
            UpdateRateGrid()
            cmdShowFTE.Visible = False
            ' The lookup uses xChiave as reassigned from the entry record. The button is shown
            ' only when a non-empty path comes back.
            _pendingValue = AppHelpers.LookupFilePath(xChiave)
            If _pendingValue <> "" Then cmdShowFTE.Visible = True
        End If
        ' This is reached after a full load and also when Conti_Entry01 fails to open, but not
        ' after any of the early exits.
        SetViewMode(True)
    End Sub

End Class
End Namespace
