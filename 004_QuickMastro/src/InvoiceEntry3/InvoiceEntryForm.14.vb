' Loads an existing VAT registration into the invoice entry form, looked up by a key formatted
' from AccountCode. The header record is read first through the ESTRIVA fields, then
' ModeRouter.ApplyMode decides whether to go on, and the same key is sought again in the
' Setting144 area under the IPRO order to fill the reference invoice, the due-date grid FlexConti
' and the withholding fields. Later steps read the account's tax ids, the per-row VAT codes and
' the accrual periods in FlexRatei, each opening and closing its own work area. Form fields set
' here, such as RegistrationDate, DocumentDate, Account, AccountCode and ActionType, are read by
' later steps and by the closing ApplyDocumentType call.
Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Three paths leave early: the header key is not found, ApplyMode returns 3, or the IPRO seek
    ''' misses. Only the first two close the form.
    ''' </summary>
    Private Sub LoadInvoice()

            Dim SysDtaReg As String = ""
            Dim SysDtaDoc As String = ""
            Dim SysCodIstitu As String = ""
            Dim SysDeskConto As String = ""
            Dim SysIVA As String = ""
            Dim SysProtIva As String = ""
            Dim UtCom As String = ""
            Dim SysTypeDoc, SysAnnoIva, SysConto As String
            Dim SysNumFatturaRif, SysProt As String
            Dim SysScadenze As String
            Dim SysDtaIva, SysCee As String
            Dim SysDtaDec, AnnoMese As String
            Dim gdNum As String
            Dim SysCambio As String
            Dim SysMastro, SysMastroNew As String
            Dim SysConsegna As String
            Dim SysNumerator, SysFather As String
            Dim SysPartIva, SysPartIva1, SysCodFisc As String
            Dim SysDtaDa, SysDtaA As String
            Dim I, Cnt As Integer
            ' Holds the register row taken from _lineCount. When _lineCount is 0 it keeps its
            ' default of 0, and that 0 is what ApplyMode and lblRegIVA then get.
            Dim Errato1 As Integer
            Dim SysTot As Decimal
            Dim RitVal, RitDec As Decimal
            Dim SysCompenso As Decimal

            ' The form is reset and the taxable and tax totals are zeroed before any value is
            ' read, so every later assignment starts from a cleared form.
            Call ResetForm()
            _taxableAmount = 0
            _taxAmount = 0
            ' Blank placeholders of ten characters, the width of a value shaped as two, two and
            ' four characters joined by slashes. Both are replaced by LastRunStamp just below, and
            ' again from the record once it is found.
            RegistrationDate = Space(10)
            DocumentDate = Space(10)
            SysAnnoIva = Space(7)
            ' SysProtIva is the formatted key used for both seeks: the header and the IPRO record.
            ' SysIVA keeps the raw AccountCode until the IPRO record replaces both values.
            SysProtIva = Formatting.AmountFormatter.FormatNumberText(AccountCode)
            SysIVA = AccountCode
            PendingMessage = SysProtIva
            RegistrationDate = SessionState.AppState.LastRunStamp
            DocumentDate = SessionState.AppState.LastRunStamp
            _currentRecordKey = ""
            ' The header seek that follows has no explicit select, so it uses whichever area is
            ' current after these two opens.
            If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                If Data.BatchRunner.OpenVatRegister("", True) Then
                    ' sx_Seek returns 0 on a miss. The form then closes itself with TBCANCELLA and
                    ' ClosedByEscape set, after all areas are closed.
                    If Apollo.ApolloAPI.sx_Seek(SysProtIva) = 0 Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        QuickMastro.MsgBoxOverrides.MsgBox("Registrazione inesistente... " + AccountCode, MsgBoxStyle.Information, "Avviso")
                        TBCANCELLA = True
                        ClosedByEscape = True
                        Close()
                        Exit Sub
                    End If
                    ' The header fields come from the ESTRIVA record just found. The two date
                    ' fields are plain digit strings that get slashes added further down.
                    SysTypeDoc = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_TIPOREG")
                    DocumentType2 = SysTypeDoc
                    txtTypeDoc.Text = SysTypeDoc
                    SysDtaDoc = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_DTDOC")
                    SysDtaReg = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_DTREG")
                    SysCodIstitu = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_CODFORCLI").Trim
                    ' _lineCount is an integer field. Offset by HeaderRowHeight it gives
                    ' LastRecordIndex, and the same sum later becomes Errato1 when _lineCount is
                    ' non-zero.
                    _lineCount = Apollo.ApolloAPI.sx_GetInteger("ESTRIVA.ESTIVA_DTDTREGIVA")
                    AttachmentName = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_NUMPROT").Trim
                    _currentRecordKey = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_MASTROCLIFOR").Trim
                    LastRecordIndex = _lineCount + SessionState.AppState.HeaderRowHeight
                    UtCom = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_UTCOM")
                    ' Slashes go after the second and fourth characters, so 12345678 becomes
                    ' 12/34/5678. A shorter string gives shorter pieces, because Mid does not pad.
                    DocumentDate = Mid(SysDtaDoc, 1, 2) + "/" + Mid(SysDtaDoc, 3, 2) + "/" + Mid(SysDtaDoc, 5, 4)
                    RegistrationDate = Mid(SysDtaReg, 1, 2) + "/" + Mid(SysDtaReg, 3, 2) + "/" + Mid(SysDtaReg, 5, 4)
                    ' UtCom packs three values by position. Characters 1-7 are the account,
                    ' characters 8-16 are an amount decoded by DecodeAmountText, and character 17
                    ' is a one-character mode flag.
                    Account = Mid(UtCom, 1, 7)
                    gdNum = Mid(UtCom, 8, 9)
                    SysTot = Val(Formatting.AmountFormatter.DecodeAmountText(gdNum))
                    AlternateMode = Mid(UtCom, 17, 1)
                    ' Ten DATIORD fields are read by suffix 0 to 9. Only suffixes 1 to 9 are
                    ' written, into column 5 of FlexConti rows 0 to 8, so the row is the suffix
                    ' minus one.
                    For I = 0 To 9
                        Dim Campo As String = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_DATIORD" + Trim(Str(I)))
                        If I > 0 Then Me.FlexConti.set_TextMatrix(I - 1, 5, Campo)
                    Next
                    CustomerCode = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_MINUTAREG").TrimEnd()
                    Cnt = InStr(1, CustomerCode, "ALVN", vbBinaryCompare)
                    ' LoadWithholdingAmounts runs with the LastIndexThird area selected and still
                    ' receives the formatted key. That area is closed straight after.
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                    Call LoadWithholdingAmounts(SysProtIva)
                    Apollo.ApolloAPI.sx_Close()
                End If
                Cnt = 0
                ' With HeaderRowHeight 2 and _lineCount 5, Errato1 is 7, and lblRegIVA later shows
                ' 7 - 2 = 5.
                If _lineCount <> 0 Then
                    Errato1 = SessionState.AppState.HeaderRowHeight + _lineCount
                End If
                ' Cnt is reset to 0 before ApplyMode and checked after it. A value of 3 closes all
                ' areas and the form and ends the load.
                ModeRouting.ModeRouter.ApplyMode(Errato1, Cnt, "Non")
                If Cnt = 3 Then
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                    Apollo.ApolloAPI.sx_Close()
                    Apollo.ApolloAPI.sx_CloseAll()
                    ClosedByEscape = True
                    Close()
                    Exit Sub
                End If
                ' The IPRO order is set on the Setting144 area and the same key is sought again. A
                ' miss shows a dialog and returns, and the form stays open.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("IPRO"))
                If Apollo.ApolloAPI.sx_Seek(SysProtIva) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    With New Dialogs.MessageDialog
                        .lblTesto.Text = "Registrazione inesistente... " + AccountCode
                        .ShowDialog()
                    End With
                    Exit Sub
                End If
                txtAnnoFatRif.Text = Apollo.ApolloAPI.sx_GetString("IPRO.RIF_ANNOFT")
                SysNumFatturaRif = Apollo.ApolloAPI.sx_GetString("IPRO.RIF_FATTURA")
                ' The reference invoice number is normalized twice: once for the protocol label
                ' and once for VatNumber.
                SysProt = Formatting.AmountFormatter.NormalizeText(SysNumFatturaRif)
                VatNumber = Formatting.AmountFormatter.NormalizeText(SysNumFatturaRif)
                lblProtIVA.Text = SysProt
                ' From here on SysProtIva holds the IPRO DTA_PROTO value instead of the formatted
                ' AccountCode, and AccountCode is replaced by its normalized form. The file path
                ' lookup near the end uses this new SysProtIva.
                SysProtIva = Apollo.ApolloAPI.sx_GetString("IPRO.DTA_PROTO")
                SysIVA = Formatting.AmountFormatter.NormalizeTextSafe(SysProtIva)
                AccountCode = SysIVA
                mskProgress.Text = SysIVA
                ActionType = Apollo.ApolloAPI.sx_GetString("IPRO.CODICE_UTENTE")
                mskNumFT.Text = Trim(Apollo.ApolloAPI.sx_GetString("IPRO.PROGR_FT"))
                ' SysDtaIva and the operation text are still read from the ESTRIVA fields while
                ' Setting144 is the selected area.
                SysDtaIva = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_DTREG")
                mskDeskOp.Text = Apollo.ApolloAPI.sx_GetString("ESTRIVA.ESTIVA_MINUTAREG")
                SysDtaDec = Apollo.ApolloAPI.sx_GetString("IPRO.DTADEC")
                SysCee = Mid(SysDtaIva, 1, 2) + "/" + Mid(SysDtaIva, 3, 2) + "/" + Mid(SysDtaIva, 5, 4)
                ' The withholding values load only when totals are visible and the operation text
                ' starts with RTE. Their controls are shown and enabled only when both the rate
                ' and the compensation are non-zero.
                If SessionState.AppState.IsVisibleTotals And Mid(mskDeskOp.Text, 1, 3) = "RTE" Then
                    RitVal = Apollo.ApolloAPI.sx_GetDouble("RIGHE.RIGHE_RITPERCENTO")
                    RitDec = Apollo.ApolloAPI.sx_GetDouble("IPRO.RIT_ACCONTO")
                    txtCompensoRitAccto.Text = Formatting.AmountFormatter.FormatDecimal(RitDec, 2)
                    txtRitAcconto.Text = Formatting.AmountFormatter.FormatDecimal(RitVal, 2)

                    If RitVal <> 0 And RitDec <> 0 Then
                        lblCompensoRitAccto.Visible = True
                        txtCompensoRitAccto.Visible = True
                        txtCompensoRitAccto.Enabled = True
                        lblRitAcconto.Visible = True
                        txtRitAcconto.Visible = True
                        txtRitAcconto.Enabled = True
                        If RitVal <> 0 Then txtRitAcconto.Text = Formatting.AmountFormatter.FormatDecimal(RitVal, 2)
                        If RitDec <> 0 Then txtCompensoRitAccto.Text = Formatting.AmountFormatter.FormatDecimal(RitDec, 2)
                    End If
                End If
                AnnoMese = ""
                ' A DTADEC value above 12 rolls into the following year. The year from SysCee goes
                ' up by one, and the month value drops by 12 and is formatted with the 00#
                ' pattern, so 14 becomes 002.
                If Val(SysDtaDec) > 12 Then
                    AnnoMese = Trim(Str(Val(Mid(SysCee, 7, 4)) + 1))
                    SysDtaDec = (Val(SysDtaDec) - 12).ToString("00#")
                Else
                    AnnoMese = Trim(Mid(SysCee, 7, 4))
                End If
                mskDataDoc.Text = DocumentDate
                mskDataReg.Text = RegistrationDate
                txtDataIVA.Text = SysCee
                ' SCADENZE packs the account in characters 1-7, an encoded total in 8-16 and a
                ' flag at 17. When position 17 is blank, the flag comes from position 30 instead.
                SysScadenze = Apollo.ApolloAPI.sx_GetString("IPRO.SCADENZE")
                SysConto = Mid(SysScadenze, 1, 7)
                mskConto.Text = SysConto
                KeySuffix = SysConto
                CheckDigit = Mid(SysScadenze, 17, 1)
                If Trim(CheckDigit) = "" Then
                    CheckDigit = Mid(SysScadenze, 30, 1)
                End If
                mskTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(SysScadenze, 8, 9))), 2)

                ' Fills FlexConti rows 0 to 8 from SCADENZE1 to SCADENZE9. Row I-1 gets the
                ' account in column 0, its looked-up text in column 1, the amount from characters
                ' 8-16 in column 2, the due date in column 3, a second amount from characters
                ' 20-28 in column 4 and a flag in column 6.
                For I = 1 To 9
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    SysScadenze = Apollo.ApolloAPI.sx_GetString("TipPag.SCADENZE" + Trim(Str(I)))
                    SysMastro = Mid(SysScadenze, 1, 7)

                    If SysMastro.Trim() <> "" Then
                        Me.FlexConti.set_TextMatrix(I - 1, 0, Mid(SysScadenze, 1, 7))
                        gdNum = Mid(SysScadenze, 8, 9)
                        SysCambio = Formatting.AmountFormatter.DecodeAmountText(gdNum)
                        Me.FlexConti.set_TextMatrix(I - 1, 2, Formatting.AmountFormatter.FormatDecimal(Val(SysCambio), 2))
                        Dim Campo As String = Apollo.ApolloAPI.sx_GetString("TipPag.DTASCA" + Trim(Str(I))).Trim

                        ' With a non-zero due date the second amount is decoded and formatted.
                        ' Otherwise its raw nine characters are copied unchanged.
                        If Val(Campo) <> 0 Then
                            Me.FlexConti.set_TextMatrix(I - 1, 3, Campo)

                            gdNum = Mid(SysScadenze, 20, 9)
                            SysCambio = Formatting.AmountFormatter.DecodeAmountText(gdNum)
                            FlexConti.set_TextMatrix(I - 1, 4, Formatting.AmountFormatter.FormatDecimal(Val(SysCambio), 2))
                        Else
                            Me.FlexConti.set_TextMatrix(I - 1, 3, Campo)

                            Dim pippo2 As String = Mid(SysScadenze, 20, 9)
                            FlexConti.set_TextMatrix(I - 1, 4, pippo2)
                        End If
                        Dim campo1 As String = Mid(SysScadenze, 29, 1)
                        ' Only S at position 29 gives Oui; any other character, including a blank,
                        ' gives Non.
                        If campo1 = "S" Then
                            Me.FlexConti.set_TextMatrix(I - 1, 6, "Oui")
                        Else
                            Me.FlexConti.set_TextMatrix(I - 1, 6, "Non")
                        End If
                        SysConsegna = Mid(SysScadenze, 30, 1)
                        Cnt = 0
                        SysMastroNew = SysMastro
                        ' SysMastroNew starts as the account code, and whatever it holds after the
                        ' lookup goes to column 1. Cnt is reset to 0 before each call.
                        CodeUtils.RecordLookup.LoadRecordBatch(SysMastro, SysMastroNew, "CONTI.MASTROCONTO", "CONTI.MASTROCONTO", "CONTI.MASTROCONTO", "CONTI.MASTROCONTO", "CONTI.MASTROCONTO", "CONTI.MASTROCONTO", "CONTI.MASTROCONTO", Cnt, "", True)

                        Me.FlexConti.set_TextMatrix(I - 1, 1, SysMastroNew)
                    Else
                        ' A row with a blank account is filled with Non placeholders. Column 6
                        ' ends as Oui when IsAutoSave is set.
                        Me.FlexConti.set_TextMatrix(I - 1, 0, "Non")
                        Me.FlexConti.set_TextMatrix(I - 1, 1, "Non")
                        Me.FlexConti.set_TextMatrix(I - 1, 2, "Non")
                        Me.FlexConti.set_TextMatrix(I - 1, 3, "Non")
                        Me.FlexConti.set_TextMatrix(I - 1, 4, "Non")
                        Me.FlexConti.set_TextMatrix(I - 1, 6, "Non")
                        If SessionState.AppState.IsAutoSave Then
                            Me.FlexConti.set_TextMatrix(I - 1, 6, "Oui")
                        Else
                            Me.FlexConti.set_TextMatrix(I - 1, 6, "Non")
                        End If
                        Me.FlexConti.set_TextMatrix(I - 1, 5, "Non")
                        Me.FlexConti.set_TextMatrix(I - 1, 1, "Non")
                    End If
                Next
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_Close()
                ' A flag of "-" taken from SCADENZE marks the document as split payment in both
                ' the label and the seventh status bar item.
                If CheckDigit = "-" Then
                    lblTipoDoc.Text = "Split Payment"
                    StatusBar1.Items(6).Text = "Split Payment"
                    StatusBar1.Refresh()
                End If
                mskProgress.Text = SysIVA
                CeeMask.Text = SysCodIstitu
                lblProt.Visible = True
                lblProtIVA.Visible = True
                lblProtIVA.Text = SysProt
                ' Shows Errato1 minus the header offset, which is _lineCount whenever that was
                ' non-zero.
                lblRegIVA.Text = CStr(Errato1 - SessionState.AppState.HeaderRowHeight)
                mskDataReg.Text = RegistrationDate
                mskDataDoc.Text = DocumentDate
                ' FindRecord fills SysDeskConto with the account's text. The mask is set again
                ' from SysConto after the lookup.
                CodeUtils.RecordLookup.FindRecord(SysConto, SysAnnoIva, SysDeskConto, True)
                mskConto.Text = SysConto
                mskDeskConto.Text = SysDeskConto
                SysPartIva = ""
                SysPartIva1 = ""
                SysCodFisc = ""
                ' The tax ids are read from the CONTI record for SysConto only when that seek
                ' succeeds. Otherwise the label shows empty values.
                If Data.BatchRunner.RunOrderedPageBatch("", True) Then
                    If Apollo.ApolloAPI.sx_Seek(SysConto) <> 0 Then
                        SysCodFisc = Apollo.ApolloAPI.sx_GetString("CONTI.COD_FISCALE")
                        SysPartIva1 = Apollo.ApolloAPI.sx_GetString("CONTI.PARTITAIVA_CONTO")
                        SysPartIva = Apollo.ApolloAPI.sx_GetString("CONTI.CODFISCALE_CONTO")
                    End If
                    Apollo.ApolloAPI.sx_Close()
                End If
                lblPartitaIVA.Text = "Partita IVA:" + SysPartIva1 + " Codice Fiscale:" + SysCodFisc
                ' Account is the key for the VAT code lookup and is passed in all three arguments.
                ' After the call, SysFather fills the code box and SysTypeDoc the description.
                SysTypeDoc = Account
                SysNumerator = SysTypeDoc
                SysFather = SysTypeDoc
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                CodeUtils.RecordLookup.FindRecord(SysNumerator, SysFather, SysTypeDoc, True)

                txtCodiceIVA.Text = SysFather
                txtDescrizioneIVA.Text = SysTypeDoc.TrimEnd()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                Apollo.ApolloAPI.sx_Close()
                SysTypeDoc = Account
                chkSplitPayment.Checked = False
                ' The same ActionType rule applies to both kinds: S checks split payment and "."
                ' checks deferred VAT. For RIT documents the deferred box's Enabled state is left
                ' as it is, while other types enable it.
                If Trim(DocumentType2) = "RIT" Then
                    chkIVADifferita.Checked = False
                    If ActionType = "S" Then
                        chkSplitPayment.Checked = True
                    Else

                        If ActionType = "." Then
                            chkIVADifferita.Checked = True

                        Else
                            chkIVADifferita.Checked = False
                        End If

                    End If
                Else
                    If ActionType = "." Then
                        chkIVADifferita.Checked = True

                    Else
                        If ActionType = "S" Then
                            chkSplitPayment.Checked = True
                        Else
                            chkIVADifferita.Checked = False
                        End If
                    End If
                    chkIVADifferita.Enabled = True
                End If
                Account = SysTypeDoc
                ' The per-row VAT codes are rebuilt when CacheMinutes is 4 or totals are visible.
                ' Each LineDescriptions entry starts empty and gets twelve zeros unless the
                ' account starts with @ or &. A prefixed account gets PROGIVA.CODICE when the
                ' IIVA2 seek finds it, but with only IsVisibleTotals set, just & rows are looked
                ' up.
                If SessionState.AppState.CacheMinutes = 4 Or SessionState.AppState.IsVisibleTotals Then
                    SysCompenso = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtCompensoRitAccto.Text))
                    Data.BatchRunner.OpenReportTertiaryTable("", True)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("IIVA2"))
                    For I = 0 To 8
                        Dim SysVettoreProg1 As String = FlexConti.get_TextMatrix(I, 0).Trim()
                        LineDescriptions(I) = ""
                        If Mid(SysVettoreProg1, 1, 1) <> "@" And Mid(SysVettoreProg1, 1, 1) <> "&" Then
                            LineDescriptions(I) = "000000000000"
                        End If
                        If SessionState.AppState.CacheMinutes = 4 Or (SessionState.AppState.IsVisibleTotals And Mid(SysVettoreProg1, 1, 1) = "&") Then

                            If Mid(SysVettoreProg1, 1, 1) = "@" Or Mid(SysVettoreProg1, 1, 1) = "&" Then

                                If Apollo.ApolloAPI.sx_Seek(SysVettoreProg1) <> 0 Then
                                    Dim SysCodice As String = Apollo.ApolloAPI.sx_GetString("PROGIVA.CODICE").Trim
                                    LineDescriptions(I) = SysCodice
                                End If
                            End If
                        End If
                    Next
                    Apollo.ApolloAPI.sx_Close()
                    RecalculateWithholding()

                    ' The compensation text is captured before RecalculateWithholding and compared
                    ' after it. Under IsVisibleTotals a changed value raises a warning, and the
                    ' load still continues.
                    Dim SysCompensoCopy As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtCompensoRitAccto.Text))
                    If SessionState.AppState.IsVisibleTotals Then
                        If SysCompensoCopy <> SysCompenso Then

                            QuickMastro.MsgBoxOverrides.MsgBox("Attention,les contrats ne sont pas correctes!!!!", MsgBoxStyle.Exclamation, "Avviso")

                        End If

                    End If
                End If
                AttachmentName2 = ""
                ' Both attachment buttons are shown only when the header's NUMPROT value is
                ' non-blank.
                If Trim(AttachmentName) = "" Then
                    cmdEraseAllegato.Visible = False
                    cmdShowAllegato.Visible = False
                Else
                    cmdEraseAllegato.Visible = True
                    cmdShowAllegato.Visible = True
                End If
                ' The header's MASTROCLIFOR value keys the accrual record. Its nine start and end
                ' dates fill FlexRatei columns 3 and 4; a blank start falls back to the
                ' registration date and a blank end to AppState.CurrencySymbol.
                If _currentRecordKey <> "" Then
                    If Data.BatchRunner.OpenReportExtraColumnXTable("", True) Then
                        If Apollo.ApolloAPI.sx_Seek(_currentRecordKey) <> 0 Then
                            For I = 1 To 9
                                Dim ___DTAINIZIO As String = Apollo.ApolloAPI.sx_GetString("RATEIEST.DTAINIZIO" + Trim(Str(I)))
                                Dim ___DTAFINE As String = Apollo.ApolloAPI.sx_GetString("RATEIEST.DTAFINE" + Trim(Str(I)))
                                If Trim(___DTAINIZIO) <> "" Then
                                    SysDtaDa = Mid(___DTAINIZIO, 1, 2) + "/" + Mid(___DTAINIZIO, 3, 2) + "/" + Mid(___DTAINIZIO, 5, 4)
                                Else
                                    SysDtaDa = Mid(SysDtaReg, 1, 2) + "/" + Mid(SysDtaReg, 3, 2) + "/" + Mid(SysDtaReg, 5, 4)
                                End If
                                If Trim(___DTAFINE) <> "" Then
                                    SysDtaA = Mid(___DTAFINE, 1, 2) + "/" + Mid(___DTAFINE, 3, 2) + "/" + Mid(___DTAFINE, 5, 4)
                                Else
                                    SysDtaA = SessionState.AppState.CurrencySymbol
                                End If
                                Me.FlexRatei.set_TextMatrix(I - 1, 3, SysDtaDa)
                                Me.FlexRatei.set_TextMatrix(I - 1, 4, SysDtaA)
                            Next
                        Else
                            QuickMastro.MsgBoxOverrides.MsgBox("Aucun item rateiementum trouvé", MsgBoxStyle.Information, "Avviso")
                        End If
                        Apollo.ApolloAPI.sx_Close()
                        ' Checked whenever the table opened, whether or not the key was found. If
                        ' the open fails, the box keeps its current state.
                        chkRatei.Checked = True
                    End If
                Else
                    chkRatei.Checked = False
                End If
                ' UpdateRateRows runs whether the accrual data was loaded, missing or skipped.
                UpdateRateRows()
                cmdShowFTE.Visible = False
                ' The FTE button is shown only when a file path is found for the DTA_PROTO value
                ' read from IPRO.
                _city = AmountTools.AppHelpers.LookupFilePath(SysProtIva)
                If _city <> "" Then cmdShowFTE.Visible = True
                Call CheckNumberingAndNotify()
            End If
            ' This also runs when OpenReportTertiaryTable fails and the whole load is skipped.
            ApplyDocumentType(True)

    End Sub

End Class
End Namespace
