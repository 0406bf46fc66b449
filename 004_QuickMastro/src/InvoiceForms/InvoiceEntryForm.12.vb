' Saves the invoice entered on the form. First it checks the totals, the dates and the nine grid
' rows. It then writes a journal record under a new or reused operation number and a register
' record under the next protocol number. Depending on the options it also writes a cash-VAT
' record, accrual records and a linked withholding journal record. Every posted account line goes
' into colConti, so balances are updated in one call after all records exist. nResult stays 0 on
' every early exit and becomes 1 only when the whole sequence completes.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports ApolloFormatting
Imports Calculations
Imports Dialogs
Imports MessageDialogs
Imports AmountTools
Imports Data
Imports ModeRouting
Imports ClinicLedger
Imports DatabaseAccess
Imports SessionState
Imports PostingDialogs
Imports WithholdingTaxForms
Imports DataFileTools
Imports Accounting

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' nResult is the caller's success flag. It is reset to 0 before any check can abort and set to
    ''' 1 only as the last step. A caller can therefore treat any value other than 1 as "nothing
    ''' fully saved".
    ''' </summary>
    Private Sub SaveInvoice(ByRef nResult As Integer)
        Dim sNumOpOrig As String
        Dim nRet As Short
        Dim sTipoRit As String
        Dim dIvaCert As Decimal
        Dim dRitAccCert As Decimal
        Dim dAltreRitCert As Decimal
        Dim dTotRitCert As Decimal
        Dim dImpSoggCert As Decimal
        Dim sNumOpPad As String
        Dim sCampoIVA As String
        Dim sCampoDescRiga As String
        Dim sCampoDA As String
        Dim dRitAccRound As Decimal
        Dim dImpSoggRit As Decimal
        Dim sProtocollo As String = ""
        Dim sCampoSegno As String
        Dim sCampoDescr As String
        Dim sCampoCodice As String
        Dim sCampoImporto As String
        Dim dImportoTot As Decimal
        Dim sCampoConto As String
        Dim sDataRegFmt As String
        Dim sDataDocFmt As String
        Dim sNumOp As String = ""
        Dim sAllegato As String = ""
        Dim nTasto As Integer
        Dim dDiff As Decimal
        Dim dIvaRiga As Decimal
        Dim dTot As Decimal
        Dim dAvereMastr As Decimal
        Dim dDareMastr As Decimal
        Dim j As Integer
        Dim sMastrino As String
        Dim sDescMastr As String
        Dim sConto As String
        Dim sDataIVA As String
        Dim sDataReg As String
        Dim sAnnoFat As String
        Dim nRiga As Integer
        Dim nCtr As Integer
        ' Collects one entry (account code, side code, amount) per posted line across the journal
        ' and withholding records. All of them are applied together by UpdateAccountBalances near
        ' the end, so entries added in one block must not be applied separately elsewhere.
        Dim colConti As New List(Of classConti)
        ' Slots 1 to 9 mirror grid rows 0 to 8, always read as FlexConti row j - 1 for slot j.
        ' Part1 holds the account, Part2 the taxable amount, Part3 the VAT code, Part4 the VAT
        ' amount, Part5 the sign, Part6 the side code and Part7 the description.
        Dim arrConto(9) As RecordExporter.FixedCharLayoutOne
        ' Keeps each slot's VAT code text, using the same 1-to-9 indexing as arrConto. A numeric
        ' value of 0 decides both whether the row's VAT amount counts towards dDareMastr and how
        ' Part4 is formatted later.
        Dim sCodIVAOld(9) As String
        Dim sDescRighe(9) As String
        Dim dRitAcc As Decimal
        Dim liAltreRitenute As Decimal
        Dim sMeseIVA As String
        Dim nMode As Integer
        Dim sTipoDoc As String
        Dim bMastrinoCorrispRit As Boolean
        Dim sContoRit As String
        Dim sCodRit As String
        Dim sNumOpRit As String
        Dim sData As String
        Dim sMsg As String
        Dim fMsg As MessagePopupForm
        Dim sLastNum As String
        Dim oConto As classConti
        Dim sLastProt As String
        Dim dNetto As Decimal
        Dim fConferma As PostingConfirmDialog
        Dim fScadenze As Invoicing.InvoiceEntryForm
        Dim sRagSoc As String
        Dim fRitenuta As WithholdingForm

        ' Gives every slot the same side code before the grid is read. When CustomerPostalCode
        ' equals table entry 64, each row gets entry 46; otherwise each row gets entry 64. Part6
        ' is never read from the grid, so this is the only value rows can carry.
        For nCtr = 0 To UBound(arrConto)
            If CustomerPostalCode = StringTable.GetString2(64) Then
                arrConto(nCtr).Part6 = StringTable.GetString2(46)
            Else
                arrConto(nCtr).Part6 = StringTable.GetString2(64)
            End If
        Next

        ' In auto-save mode, asks once for confirmation at the first row that has an account and
        ' whose column 6 differs from entry 8578. No aborts the save; Yes stops the scan, so later
        ' rows never prompt again.
        If AppState.IsAutoSave Then
            For nCtr = 0 To 8
                If Trim(FlexConti.TextMatrix(nCtr, 6)) <> StringTable.GetString2(8578) And Trim(FlexConti.TextMatrix(nCtr, 0)) <> "" Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(491088), vbYesNo Or vbQuestion, StringTable.GetString2(1720)) = vbNo Then
                        Exit Sub
                    End If
                    Exit For
                End If
            Next
        End If

        ' Recomputes the withholding total and the rate grid, clears the progressive code and
        ' refreshes the desk code. These run before any validation, so they happen even when a
        ' check below aborts.
        ComputeWithholdingTotal()
        UpdateRateGrid()
        _progressiveCode = ""
        nResult = 0
        UpdateDeskCode()

        ' The invoice number is mandatory. Nothing is written without it.
        If mskNumFT.Text = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), vbExclamation, StringTable.GetString2(1720))
            mskNumFT.Focus()
            Exit Sub
        End If

        ' The total is parsed through NormalizeDecimalText and Val. Text that Val cannot read
        ' therefore becomes 0 rather than an error.
        dTot = CDec(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)))
        dRitAcc = 0
        liAltreRitenute = 0
        ' Withholdings are read only while their box is visible; otherwise both stay 0. Their sum
        ' may not exceed the total. For example, a total of 1000 with 200 on account and 900 in
        ' others gives 1100, so the save stops.
        If txtRitAcconto.Visible Then
            dRitAcc = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRitAcconto.Text)))
            liAltreRitenute = CDec(Val(AmountFormatter.NormalizeDecimalText(txtAltreRitenute.Text)))
            If dRitAcc + liAltreRitenute > dTot Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491354), vbExclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
        End If

        ' Negative totals are rejected only after the withholding comparison, so the withholding
        ' message can appear first.
        If dTot < 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' A row with an account but no VAT code in column 3 blocks the save. The message inserts
        ' the zero-based row index through Str, which adds a leading space for non-negative
        ' numbers.
        For nRiga = 0 To 8
            If Trim(FlexConti.TextMatrix(nRiga, 0)) <> "" And Trim(FlexConti.TextMatrix(nRiga, 3)) = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491766) & Str(nRiga) & StringTable.GetString2(491818), vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If
        Next

        ' When frameElenchi is hidden, the invoice year comes from the VAT date, formatted with
        ' entry 486. Otherwise it is typed in txtAnnoFatRif and not validated here.
        If Not frameElenchi.Visible Then
            If Not IsDate(txtDataIVA.Text) Then
                MsgBoxOverrides.MsgBox("ATTENZIONE: Data Errata.", vbExclamation, StringTable.GetString2(1720))
                txtDataIVA.Focus()
                Exit Sub
            End If
            sAnnoFat = CDate(txtDataIVA.Text).Year.ToString(StringTable.GetString2(486))
        Else
            sAnnoFat = txtAnnoFatRif.Text
        End If

        '## Controlli bloccanti sulle varie costanti
        If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then
            Dim f As New MessageDialog
            If Not IsDate(mskDataReg.Text) Then
                f.lblTesto.Text = StringTable.GetString2(491850)
                mskDataReg.Focus()
            End If
            If Not IsDate(mskDataDoc.Text) Then
                f.lblTesto.Text = StringTable.GetString2(491976)
                mskDataDoc.Focus()
            End If
            f.ShowDialog()
        Else
            ' The validated date texts are copied into form properties. The checks below and the
            ' later record writes use these properties.
            DocumentDate = mskDataDoc.Text
            RegistrationDate = mskDataReg.Text
            ' A result of 3 from the configured-date check blocks the save, unless the form allows
            ' clearing or deleting rows.
            DateChecks.CheckAgainstConfiguredDates(RegistrationDate, nRet)
            If nRet = 3 And Not CanClearRow And Not CanDeleteRow Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(492098), vbExclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' A result of 1 when the document date is compared with the registration date is a
            ' hard stop.
            DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, nRet)
            If nRet = 1 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(324182), vbExclamation, StringTable.GetString2(1720))
                Exit Sub
            End If

            ' The DateCode comparison runs only when a date code is present. A result of 1 asks
            ' the user, with No as the default button, so Enter alone cancels.
            If Trim(DateCode) <> "" Then
                DateChecks.IsSecondDateEarlier(DateCode, RegistrationDate, nRet)
                If nRet = 1 Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(492236) & RegistrationDate & StringTable.GetString2(492278) & DateCode & StringTable.GetString2(492344), vbYesNo Or vbQuestion Or vbDefaultButton2, StringTable.GetString2(1720)) = vbNo Then
                        Exit Sub
                    End If
                End If
            End If

            ' The main account needs at least 7 non-blank characters. The empty test is also
            ' covered by the length test.
            If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(492538), vbExclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' The first grid row blocks the save only when its account is empty and its VAT code
            ' is also shorter than 7 characters.
            If Trim(FlexConti.TextMatrix(0, 0)) = "" And Trim(FlexConti.TextMatrix(0, 3)).Length < 7 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(492628), vbExclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            sDataReg = mskDataReg.Text
            sDataIVA = txtDataIVA.Text

            ' A result of 1 from comparing the registration and VAT dates shows a warning but does
            ' not stop the save.
            DateChecks.IsSecondDateEarlier(sDataReg, sDataIVA, nRet)
            If nRet = 1 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(492716), vbExclamation, StringTable.GetString2(1720))
            End If

            nResult = 0
            sConto = mskConto.Text
            sDescMastr = UCase(AmountBox.Text)
            sMastrino = mskDeskOp.Text
            ' Copies the grid into arrConto slots 1 to 9. Empty rows get entry 480 written into
            ' columns 0, 1, 3 and 5 of the visible grid. Part1 is then read back from the grid, so
            ' those rows carry that filler as their account.
            For j = 1 To 9
                If FlexConti.TextMatrix(j - 1, 0).Trim() = "" Then
                    FlexConti.TextMatrix(j - 1, 0) = StringTable.GetString2(480)
                    FlexConti.TextMatrix(j - 1, 1) = StringTable.GetString2(480)
                    FlexConti.TextMatrix(j - 1, 3) = StringTable.GetString2(480)
                    FlexConti.TextMatrix(j - 1, 5) = StringTable.GetString2(480)
                    sCodIVAOld(j) = ""
                    arrConto(j).Part1 = ""
                End If
                '## Campo Conto
                arrConto(j).Part1 = FlexConti.TextMatrix(j - 1, 0)
                '## Campo Imponibile
                arrConto(j).Part2 = AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(j - 1, 2))
                '## Campo Codice IVA
                arrConto(j).Part3 = FlexConti.TextMatrix(j - 1, 3)
                sCodIVAOld(j) = FlexConti.TextMatrix(j - 1, 3)
                ' A row whose VAT code reads as 0 keeps its column 4 text exactly as typed.
                ' Otherwise the VAT amount is normalized like the taxable amount.
                If Val(sCodIVAOld(j)) = 0 Then
                    arrConto(j).Part4 = FlexConti.TextMatrix(j - 1, 4)
                Else
                    sCodIVAOld(j) = FlexConti.TextMatrix(j - 1, 3)
                    arrConto(j).Part4 = AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(j - 1, 4))
                End If
                '## Campo Segno Contr.
                If FlexConti.TextMatrix(j - 1, 6) = StringTable.GetString2(8578) Then
                    arrConto(j).Part5 = StringTable.GetString2(106)
                Else
                    arrConto(j).Part5 = StringTable.GetString2(360)
                End If
                '## Campo Descrizione
                arrConto(j).Part7 = FlexConti.TextMatrix(j - 1, 5)
                sDescRighe(j) = FlexConti.TextMatrix(j - 1, 5)
            Next
            ' Totals are rebuilt from the slots rather than the grid text. The invoice total is
            ' re-read because the grid filler above may have changed the form's state.
            dDareMastr = 0
            dAvereMastr = 0
            dTot = CDec(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)))

            ' dDareMastr sums the rounded VAT amounts of rows with a non-zero code, and
            ' dAvereMastr sums every row's taxable amount. For example, taxable 100 with VAT code
            ' 22 and VAT 22, plus taxable 50 with code 0, gives 22 and 150. Any single taxable
            ' amount above AppState.Increment aborts.
            For nCtr = 1 To 9
                If Math.Round(Val(New String(arrConto(nCtr).Part2)), 2) > CDbl(AppState.Increment) Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & CStr(AppState.Increment), vbExclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If
                If Val(sCodIVAOld(nCtr)) <> 0 Then
                    dIvaRiga = CDec(Math.Round(Val(New String(arrConto(nCtr).Part4)), 2))
                    dDareMastr = Math.Round(dDareMastr + dIvaRiga, 2)
                End If
                dAvereMastr = CDec(CDbl(dAvereMastr) + Math.Round(Val(New String(arrConto(nCtr).Part2)), 2))
            Next

            ' The same ceiling applies to the invoice total as a whole.
            If dTot > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & CStr(AppState.Increment), vbExclamation, StringTable.GetString2(1720))
                Exit Sub
            End If

            ' The posted lines must add up to the total to the cent. With a total of 180 against
            ' 22 + 150, the popup reports a difference of 8.
            If Math.Round(dDareMastr + dAvereMastr, 2) <> Math.Round(dTot, 2) Then
                dDiff = Math.Round(dTot - (dDareMastr + dAvereMastr), 2)
                sMsg = StringTable.GetString2(492830) & CStr(dDiff)
                fMsg = New MessagePopupForm
                fMsg.lblTesto.Text = StringTable.GetString2(324728) & sMsg & StringTable.GetString2(324758)
                fMsg.ShowDialog()
                nTasto = fMsg.CloseCode
                fMsg.Close()
                ' A close code of 27 offers to close the form, marking it as closed with escape
                ' after closing all tables. If the user declines, the method falls through to the
                ' next check.
                If nTasto = 27 Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), vbYesNo, StringTable.GetString2(324822)) = vbYes Then
                        ApolloAPI.sx_CloseAll()
                        Me.Visible = False
                        ClosedWithEscape = True
                        Close()
                        Exit Sub
                    End If
                End If
                ' Only a close code of 118 lets the save continue with unbalanced lines; every
                ' other code stops here.
                If nTasto <> 118 Then
                    Exit Sub
                End If
            End If

            ' An attachment number is reserved only when the attachment file exists. The file
            ' itself is saved further down, after the journal records.
            If File.Exists(AllegatoPath) AndAlso Trim(AllegatoPath) <> "" Then
                sAllegato = AppHelpers.NextProgressiveNumber()
            End If

            ' This is still empty at this point. It is set again below to the number used.
            _previousDocumentNumber = sNumOp
            ' Stores the registration date text in shared application state before any record is
            ' written.
            AppState.LastRunStamp = mskDataReg.Text

            ' Writes the journal record. If the table cannot be opened, the block is skipped and
            ' sNumOp keeps its empty value for the register write below.
            If BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
                ' With pending changes, the number shown in mskProgress is reused, but only if no
                ' record with that formatted number exists yet. A hit clears the pending flag and
                ' stops.
                If HasPendingChanges Then
                    sNumOp = mskProgress.Text
                    If ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(sNumOp)) <> 0 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(327100) & sNumOp & StringTable.GetString2(327132), vbInformation, StringTable.GetString2(1720))
                        ApolloAPI.sx_CloseAll()
                        HasPendingChanges = False
                        Exit Sub
                    End If
                Else
                    ' Otherwise the next number is the last record's number, normalized and then
                    ' incremented. A result equal to entry 30804 closes the form as if escaped,
                    ' with nothing appended.
                    ApolloAPI.sx_GoBottom()
                    sLastNum = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    sNumOp = AmountFormatter.NormalizeTextSafe(sLastNum)
                    sNumOp = AmountFormatter.IncrementWithLimits(sNumOp)
                    If sNumOp = StringTable.GetString2(30804) Then
                        ApolloAPI.sx_CloseAll()
                        Me.Visible = False
                        ClosedWithEscape = True
                        Close()
                        Exit Sub
                    End If
                End If
                ' Both copies keep the journal number. sNumOp can be replaced later by the
                ' withholding record's number, while sNumOpOrig and _previousDocumentNumber keep
                ' this one for linking and messages.
                sNumOpOrig = sNumOp
                _previousDocumentNumber = sNumOp
                ApolloAPI.sx_AppendBlank()
                ' Date fields are stored by taking characters 1-2, 4-5 and 7-10 of the text. This
                ' drops the separators at positions 3 and 6, so the input must use that fixed
                ' layout.
                sDataDocFmt = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                sDataRegFmt = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
                ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
                ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
                ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sMastrino))
                ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(DocumentTypeCode))
                ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sDescMastr & Space(2)))
                ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(sAllegato))

                ' Fixed-width header line: the account is padded or cut to 7 characters, the
                ' amount to 9 and the side code to 1, giving 17 characters. Mid over text plus
                ' spaces is how every field here is padded.
                sCampoConto = Mid(sConto & Space(7), 1, 7)
                dImportoTot = Math.Round(dDareMastr + dAvereMastr, 2)
                sCampoImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dImportoTot, 9)) & Space(9), 1, 9)
                sCampoCodice = Mid(CustomerPostalCode & Space(1), 1, 1)
                ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice))
                ' The header amount is dDareMastr + dAvereMastr. It is queued for the balance
                ' update only when the padded account is not blank.
                oConto = New classConti
                With oConto
                    .sCodice = sCampoConto
                    .sDareAvere = sCampoCodice
                    .dImporto = dImportoTot
                    If .sCodice.Trim() <> "" Then
                        colConti.Add(oConto)
                    End If
                End With

                ' Each slot becomes a 32-character line (7 + 9 + 1 + 14 + 1) in a field whose name
                ' ends with the slot number. The full description is also written to a separate
                ' numbered field, because the line keeps only 14 characters.
                For nCtr = 1 To 9
                    sCampoConto = Mid(New String(arrConto(nCtr).Part1) & Space(7), 1, 7)
                    sCampoImporto = Mid(Trim(AmountFormatter.FormatAmountText(New String(arrConto(nCtr).Part2), 9)) & Space(9), 1, 9)
                    sCampoCodice = Mid(New String(arrConto(nCtr).Part6) & Space(1), 1, 1)
                    sCampoDescr = Mid(New String(arrConto(nCtr).Part7) & Space(14), 1, 14)
                    sCampoSegno = Mid(New String(arrConto(nCtr).Part5) & Space(1), 1, 1)
                    ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(nCtr)), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice & sCampoDescr & sCampoSegno))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(nCtr)), 1024, ByteConverter.ToDefaultBytes(sDescRighe(nCtr)))
                    oConto = New classConti
                    With oConto
                        .sCodice = sCampoConto
                        .sDareAvere = sCampoCodice
                        ' The queued amount comes from the raw Part2 text through Val, while the
                        ' written line uses the formatted text. Both are read from the same
                        ' normalized value.
                        .dImporto = CDec(Val(New String(arrConto(nCtr).Part2)))
                        If .sCodice.Trim() <> "" Then
                            colConti.Add(oConto)
                        End If
                    End With
                Next

                ' The VAT line posts dDareMastr to SelectedVatCode, using the CustomerFiscalCode
                ' side and the operation description. The line count from _lineCount is stored as
                ' a number next to it.
                sCampoConto = Mid(SelectedVatCode & Space(7), 1, 7)
                sCampoImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dDareMastr, 9)) & Space(9), 1, 9)
                sCampoCodice = Mid(CustomerFiscalCode & Space(1), 1, 1)
                sCampoDescr = Mid(sMastrino & Space(14), 1, 14)
                sCampoSegno = StringTable.GetString2(360)
                ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice & sCampoDescr & sCampoSegno))
                ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), CDbl(_lineCount))
                oConto = New classConti
                With oConto
                    .sCodice = sCampoConto
                    .sDareAvere = sCampoCodice
                    .dImporto = dDareMastr
                    If .sCodice.Trim() <> "" Then
                        colConti.Add(oConto)
                    End If
                End With
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_Close()
            End If

            ' Takes a provisional protocol from one of four counters, chosen by RecordIndex 17 to
            ' 20, minus one. Any other index leaves sProtocollo empty.
            If BatchRunner.RunUnorderedBatch("", True) Then
                Select Case RecordIndex
                    Case 17
                        sProtocollo = Trim(CStr(ApolloAPI.sx_GetInteger(StringTable.GetString2(453582)) - 1))
                    Case 18
                        sProtocollo = Trim(CStr(ApolloAPI.sx_GetInteger(StringTable.GetString2(453602)) - 1))
                    Case 19
                        sProtocollo = Trim(CStr(ApolloAPI.sx_GetInteger(StringTable.GetString2(453622)) - 1))
                    Case 20
                        sProtocollo = Trim(CStr(ApolloAPI.sx_GetInteger(StringTable.GetString2(453642)) - 1))
                End Select
                ApolloAPI.sx_Close()
            End If

            ' When the VAT date's year is later than the registration year, the month is shifted
            ' by 12 and formatted with entry 498. For example, VAT month 01 in the following year
            ' becomes 13.
            sMeseIVA = ""
            If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
                sMeseIVA = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
            Else
                sMeseIVA = Mid(txtDataIVA.Text, 4, 2)
            End If
            ' Both values are rounded to cents. The withholding-on-account value is read from its
            ' text box even when the box is hidden, unlike dRitAcc above.
            dImpSoggRit = CDec(Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtImpSoggRitenuta.Text)), 2))
            dRitAccRound = CDec(Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtRitAcconto.Text)), 2))
            nMode = 0
            ' A mode of 3 from ApplyMode ends the save here, before any register record is added.
            ModeRouter.ApplyMode(RecordIndex, nMode, StringTable.GetString2(70))
            If nMode = 3 Then
                ApolloAPI.sx_CloseAll()
                Exit Sub
            End If

            ' The last register record's protocol replaces the provisional counter value. The
            ' counter value survives only when the table is empty. Either way the result is
            ' incremented, so a last protocol of 42 gives 43.
            ApolloAPI.sx_Select(BatchRunner.Setting144)
            ApolloAPI.sx_GoBottom()
            If ApolloAPI.sx_Eof() = 0 Then
                sLastProt = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                sProtocollo = AmountFormatter.NormalizeText(sLastProt)
            End If
            sProtocollo = CStr(Val(sProtocollo) + 1)
            ApolloAPI.sx_AppendBlank()
            ApolloAPI.sx_Select(BatchRunner.Setting144)
            sDataDocFmt = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            ' The register uses the VAT date in the registration-date field, not mskDataReg, laid
            ' out with the same character positions as above.
            sDataRegFmt = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
            ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sProtocollo)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
            ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sMastrino))
            ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMeseIVA))
            ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(sAnnoFat))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(91512), CDbl(dRitAccRound))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(490670), CDbl(dImpSoggRit))
            ' The cash-VAT flag and the competence flag are always written. The competence field
            ' first gets entry 480 and is overwritten with entry 70 only when the box is checked.
            If chkIVADiCassa.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            End If
            ApolloAPI.sx_Replace(StringTable.GetString2(490652), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
            If chkEscludiCompetenza.Checked Then
                ApolloAPI.sx_Replace(StringTable.GetString2(490652), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(70)))
            End If

            sCampoConto = Mid(sConto & Space(7), 1, 7)
            dImportoTot = Math.Round(dDareMastr + dAvereMastr, 2)
            sCampoImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dImportoTot, 9)) & Space(9), 1, 9)
            sCampoCodice = Mid(CustomerPostalCode & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice))

            ' Register lines are 44 characters: account 7, taxable 9, VAT code 3, VAT amount 9,
            ' sign 1, side 1, description 14. The VAT code is also written alone, padded to 6
            ' characters, in a numbered field.
            For nCtr = 1 To 9
                sCampoConto = Mid(New String(arrConto(nCtr).Part1) & Space(7), 1, 7)
                sCampoImporto = Mid(Trim(AmountFormatter.FormatAmountText(New String(arrConto(nCtr).Part2), 9)) & Space(9), 1, 9)
                sCampoCodice = Mid(Trim(New String(arrConto(nCtr).Part3)) & Space(3), 1, 3)
                ' When both the code and the amount read as 0, the raw amount text is kept. This
                ' preserves any non-numeric entry typed in that column instead of formatting it.
                If Val(sCodIVAOld(nCtr)) = 0 And Val(New String(arrConto(nCtr).Part4)) = 0 Then
                    sCampoDescr = Mid(Trim(New String(arrConto(nCtr).Part4)) & Space(9), 1, 9)
                Else
                    sCampoDescr = Mid(Trim(AmountFormatter.FormatAmountText(New String(arrConto(nCtr).Part4), 9)) & Space(9), 1, 9)
                End If
                sCampoSegno = Mid(New String(arrConto(nCtr).Part5) & Space(1), 1, 1)
                sCampoDA = Mid(New String(arrConto(nCtr).Part6) & Space(1), 1, 1)
                sCampoDescRiga = Mid(New String(arrConto(nCtr).Part7) & Space(14), 1, 14)
                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(nCtr)), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice & sCampoDescr & sCampoSegno & sCampoDA & sCampoDescRiga))
                sCampoIVA = Mid(Trim(sCodIVAOld(nCtr)) & Space(6), 1, 6)
                ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(nCtr)), 1024, ByteConverter.ToDefaultBytes(sCampoIVA))
                ' The first slot's VAT code becomes the default category unless it starts with
                ' entry 342.
                If nCtr = 1 AndAlso Not sCampoIVA.StartsWith(StringTable.GetString2(342)) Then
                    _defaultCategory = sCampoIVA
                End If
            Next
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Select(BatchRunner.Setting144)
            ApolloAPI.sx_Close()

            ' Cash-VAT invoices get one more record that repeats the register lines. Its operation
            ' number and protocol fields are written empty. It stores the client note, RecordIndex
            ' minus HeaderRowHeight, and the invoice total in the last numeric field, with the
            ' other three set to 0.
            If chkIVADiCassa.Checked Then
                If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
                    ApolloAPI.sx_AppendBlank()
                    sDataDocFmt = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                    sDataRegFmt = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                    ApolloAPI.sx_Replace(StringTable.GetString2(135182), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135200), 1024, ByteConverter.ToDefaultBytes(AppState.ClientNote))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135216), 1024, ByteConverter.ToDefaultBytes(CStr(RecordIndex - AppState.HeaderRowHeight)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(""))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(""))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sMastrino))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMeseIVA))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(sAnnoFat))

                    ' The total line adds dAvereMastr and dDareMastr, the same amount as the
                    ' journal header line.
                    sCampoConto = Mid(sConto & Space(7), 1, 7)
                    sCampoImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dAvereMastr + dDareMastr, 9)) & Space(9), 1, 9)
                    sCampoCodice = Mid(CustomerPostalCode & Space(1), 1, 1)
                    ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice))

                    sCampoConto = Mid(SelectedVatCode & Space(7), 1, 7)
                    sCampoImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dDareMastr, 9)) & Space(9), 1, 9)
                    sCampoCodice = Mid(CustomerFiscalCode & Space(1), 1, 1)
                    sCampoDescr = Mid(sMastrino & Space(14), 1, 14)
                    sCampoSegno = StringTable.GetString2(360)
                    ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice & sCampoDescr & sCampoSegno))

                    For nCtr = 1 To 9
                        sCampoConto = Mid(New String(arrConto(nCtr).Part1) & Space(7), 1, 7)
                        sCampoImporto = Mid(Trim(AmountFormatter.FormatAmountText(New String(arrConto(nCtr).Part2), 9)) & Space(9), 1, 9)
                        sCampoCodice = Mid(Trim(New String(arrConto(nCtr).Part3)) & Space(3), 1, 3)
                        If Val(sCodIVAOld(nCtr)) = 0 And Val(New String(arrConto(nCtr).Part4)) = 0 Then
                            sCampoDescr = Mid(Trim(New String(arrConto(nCtr).Part4)) & Space(9), 1, 9)
                        Else
                            sCampoDescr = Mid(Trim(AmountFormatter.FormatAmountText(New String(arrConto(nCtr).Part4), 9)) & Space(9), 1, 9)
                        End If
                        sCampoSegno = Mid(New String(arrConto(nCtr).Part5) & Space(1), 1, 1)
                        sCampoDA = Mid(New String(arrConto(nCtr).Part6) & Space(1), 1, 1)
                        sCampoDescRiga = Mid(New String(arrConto(nCtr).Part7) & Space(14), 1, 14)
                        ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(nCtr)), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice & sCampoDescr & sCampoSegno & sCampoDA & sCampoDescRiga))
                        sCampoIVA = Mid(Trim(sCodIVAOld(nCtr)) & Space(6), 1, 6)
                        ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(nCtr)), 1024, ByteConverter.ToDefaultBytes(sCampoIVA))
                    Next
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), 0)
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), 0)
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(492948), 0)
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(492972), CDbl(dAvereMastr + dDareMastr))
                    ApolloAPI.sx_Commit()
                    ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                    ApolloAPI.sx_Close()
                End If
            End If

            ' Accrual records are built from the same slots, keyed by the formatted journal
            ' number.
            If chkRatei.Checked Then
                SaveRecordsToDatabase(AmountFormatter.FormatNumberText(sNumOp), arrConto)
            End If

            sTipoDoc = ""
            ' Maps the first 4 characters of the document type to one of four codes. Any other
            ' type leaves sTipoDoc empty, and that empty value goes into the withholding key.
            Select Case Mid(txtTypeDoc.Text & Space(4), 1, 4)
                Case StringTable.GetString2(318564)
                    sTipoDoc = StringTable.GetString2(318382)
                Case StringTable.GetString2(318576)
                    sTipoDoc = StringTable.GetString2(318390)
                Case StringTable.GetString2(318588)
                    sTipoDoc = StringTable.GetString2(318398)
                Case StringTable.GetString2(318600)
                    sTipoDoc = StringTable.GetString2(318406)
            End Select

            bMastrinoCorrispRit = False
            ' Padded from sNumOp before it can be reassigned below, so it still holds the
            ' invoice's journal number when the withholding record stores it.
            sNumOpPad = Mid(AmountFormatter.FormatNumberText(sNumOp) & Space(7), 1, 7)
            sNumOpRit = ""
            ' A separate journal record is created only when CustomerFiscalCode equals entry 64
            ' and some withholding is positive. It moves the withheld amounts between the client
            ' account and the accounts held in TempPath and SignatureText.
            If CustomerFiscalCode = StringTable.GetString2(64) And (dRitAcc > 0 Or liAltreRitenute > 0) Then
                bMastrinoCorrispRit = True
                sContoRit = sConto
                If BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
                    ApolloAPI.sx_GoBottom()
                    sLastNum = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    ' The withholding record takes the next journal number, the same way as the
                    ' invoice record. The entry-30804 result closes the form before anything is
                    ' appended.
                    sNumOp = AmountFormatter.NormalizeTextSafe(sLastNum)
                    sNumOp = AmountFormatter.IncrementWithLimits(sNumOp)
                    If sNumOp = StringTable.GetString2(30804) Then
                        ApolloAPI.sx_CloseAll()
                        ClosedWithEscape = True
                        Close()
                        Exit Sub
                    End If
                    sNumOpRit = sNumOp
                    Select Case Mid(txtTypeDoc.Text & Space(4), 1, 4)
                        Case StringTable.GetString2(318564)
                            sTipoDoc = StringTable.GetString2(318382)
                        Case StringTable.GetString2(318576)
                            sTipoDoc = StringTable.GetString2(318390)
                        Case StringTable.GetString2(318588)
                            sTipoDoc = StringTable.GetString2(318398)
                        Case StringTable.GetString2(318600)
                            sTipoDoc = StringTable.GetString2(318406)
                    End Select
                    ' The record key combines the desk account, the invoice number padded to 8
                    ' characters and the document-type code.
                    sCodRit = LedgerOperations.BuildRecordKey(mskDeskConto.Text, Mid(Trim(mskNumFT.Text) & Space(8), 1, 8), sTipoDoc)
                    ApolloAPI.sx_AppendBlank()
                    ' Stores the invoice's original journal number in its own field, linking the
                    ' withholding record back to the invoice record.
                    ApolloAPI.sx_Replace(StringTable.GetString2(322432), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOpOrig)))
                    sDataDocFmt = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                    sDataRegFmt = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sCodRit))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(279772)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(320126), 1024, ByteConverter.ToDefaultBytes(sNumOpPad))

                    ' The withholding on account is posted twice, with side code 64 on the client
                    ' account and side code 46 on the TempPath account, so the pair balances.
                    sCampoConto = Mid(sContoRit & Space(7), 1, 7)
                    sCampoImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dRitAcc, 9)) & Space(9), 1, 9)
                    sCampoCodice = StringTable.GetString2(64)
                    sCampoDescr = Space(14)
                    sCampoSegno = StringTable.GetString2(360)
                    ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice & sCampoDescr & sCampoSegno))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))
                    oConto = New classConti
                    With oConto
                        .sCodice = sCampoConto
                        .sDareAvere = sCampoCodice
                        .dImporto = dRitAcc
                        If .sCodice.Trim() <> "" Then
                            colConti.Add(oConto)
                        End If
                    End With

                    sCampoConto = Mid(AppState.TempPath & Space(7), 1, 7)
                    sCampoImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dRitAcc, 9)) & Space(9), 1, 9)
                    sCampoCodice = StringTable.GetString2(46)
                    sCampoDescr = Space(14)
                    sCampoSegno = StringTable.GetString2(360)
                    ApolloAPI.sx_Replace(StringTable.GetString2(492996), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice & sCampoDescr & sCampoSegno))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
                    oConto = New classConti
                    With oConto
                        .sCodice = sCampoConto
                        .sDareAvere = sCampoCodice
                        .dImporto = dRitAcc
                        If .sCodice.Trim() <> "" Then
                            colConti.Add(oConto)
                        End If
                    End With

                    ' Other withholdings use the same pairing on the client account and the
                    ' SignatureText account. When they are zero, both lines are blanks with side
                    ' 64 and are not queued, because their account is blank.
                    If liAltreRitenute > 0 Then
                        sCampoConto = Mid(sContoRit & Space(7), 1, 7)
                        sCampoImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(liAltreRitenute, 9)) & Space(9), 1, 9)
                        sCampoCodice = StringTable.GetString2(64)
                    Else
                        sCampoConto = Space(7)
                        sCampoImporto = Space(9)
                        sCampoCodice = StringTable.GetString2(64)
                    End If
                    sCampoDescr = Space(14)
                    sCampoSegno = StringTable.GetString2(360)
                    ApolloAPI.sx_Replace(StringTable.GetString2(490806), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice & sCampoDescr & sCampoSegno))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))
                    oConto = New classConti
                    With oConto
                        .sCodice = sCampoConto
                        .sDareAvere = sCampoCodice
                        .dImporto = liAltreRitenute
                        If .sCodice.Trim() <> "" Then
                            colConti.Add(oConto)
                        End If
                    End With

                    If liAltreRitenute > 0 Then
                        sCampoConto = Mid(AppState.SignatureText & Space(7), 1, 7)
                        sCampoImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(liAltreRitenute, 9)) & Space(9), 1, 9)
                        sCampoCodice = StringTable.GetString2(46)
                    Else
                        sCampoConto = Space(7)
                        sCampoImporto = Space(9)
                        sCampoCodice = StringTable.GetString2(64)
                    End If
                    sCampoDescr = Space(14)
                    sCampoSegno = StringTable.GetString2(360)
                    ApolloAPI.sx_Replace(StringTable.GetString2(493008), 1024, ByteConverter.ToDefaultBytes(sCampoConto & sCampoImporto & sCampoCodice & sCampoDescr & sCampoSegno))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
                    oConto = New classConti
                    With oConto
                        .sCodice = sCampoConto
                        .sDareAvere = sCampoCodice
                        .dImporto = liAltreRitenute
                        If .sCodice.Trim() <> "" Then
                            colConti.Add(oConto)
                        End If
                    End With
                    ' The line count is zeroed for this record. The flag is set whether or not the
                    ' table opened, so the number-change message below is suppressed in both
                    ' cases.
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), 0)
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ApolloAPI.sx_Close()
                End If
                bMastrinoCorrispRit = True
            End If

            ' The attachment is stored under the number reserved earlier, after all journal
            ' writes.
            If Trim(sAllegato) <> "" Then
                AppHelpers.SaveDocument(AllegatoPath, sAllegato)
            End If

            ' The certification record uses net = total minus withholdings, with VAT = dDareMastr.
            ' If the description starts with entry 100 or 58, VAT is also taken out of net and
            ' reported as 0. For total 1220, VAT 220 and withholding 200, that gives net 800
            ' instead of 1020.
            If AppState.CacheMinutes = 4 Then
                dImpSoggCert = CDec(Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtImpSoggRitenuta.Text)), 2))
                dTotRitCert = dRitAcc + liAltreRitenute
                dAltreRitCert = liAltreRitenute
                dRitAccCert = dRitAcc
                dIvaCert = dDareMastr
                dNetto = dTot - (dRitAcc + liAltreRitenute)
                If Mid(sDescMastr & Space(1), 1, 1) = StringTable.GetString2(100) Or Mid(sDescMastr & Space(1), 1, 1) = StringTable.GetString2(58) Then
                    dIvaCert = 0
                    dNetto = dTot - (dRitAcc + liAltreRitenute + dDareMastr)
                End If
                LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(_previousDocumentNumber), DocumentTypeCode, sConto, CustomerPostalCode, CDbl(dNetto), CDbl(dIvaCert), CDbl(dTotRitCert), CDbl(dImpSoggCert), CDbl(dAltreRitCert), CDbl(dRitAccCert), 0)
            End If

            ' Applies every queued line (invoice header, rows, VAT and any withholding pairs) to
            ' the account balances in one call.
            LedgerDatabase.UpdateAccountBalances(colConti, False)

            ' Tells the user the number and protocol used when the saved number differs from
            ' ProgressText, but only if no withholding record was attempted.
            If Val(_previousDocumentNumber) <> Val(ProgressText) And Not bMastrinoCorrispRit Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(493020) & _previousDocumentNumber & StringTable.GetString2(493098) & sProtocollo, vbInformation, StringTable.GetString2(1720))
            End If

            ' The posting confirmation hides its posting button for cash-VAT invoices. The
            ' due-date form then gets the document date, or the registration date when comparing
            ' CurrencyCode with the document date returns 1.
            If AppState.IsPaged Then
                fConferma = New PostingConfirmDialog
                With fConferma
                    If chkIVADiCassa.Checked Then
                        .cmdContabilizza.Visible = False
                    End If
                    .ShowDialog()
                    .Close()
                End With
                sData = DocumentDate
                DateChecks.IsSecondDateEarlier(AppState.CurrencyCode, sData, nRet)
                If nRet = 1 Then
                    sData = RegistrationDate
                End If
                ' ProxyPort 1 opens the due-dates form without accounting. Its amount is the total
                ' net of withholdings and its message depends on CustomerPostalCode.
                If AppState.ProxyPort = 1 Then
                    fScadenze = New Invoicing.InvoiceEntryForm
                    With fScadenze
                        .AccountingEnabled = False
                        .ForceTotalCalculation = False
                        .txtDatReg.Text = sData
                        .CompanyTypeCode = DocumentTypeCode
                        .txtNumOp.Text = _previousDocumentNumber
                        .CustomerCode = mskNumFT.Text
                        .ClientCode = sConto
                        .InvoiceDate = sData
                        .TotalAmount = dTot - (dRitAcc + liAltreRitenute)
                        .OperationDescription = sMastrino
                        If CustomerPostalCode = StringTable.GetString2(64) Then
                            .StatusMessage = StringTable.GetString2(110500)
                        Else
                            .StatusMessage = StringTable.GetString2(54278)
                        End If
                        .RefreshDueDates(_previousDocumentNumber)
                        .ShowDialog(Me)
                    End With
                    ' BeginInvoke queues the focus change on the UI thread, so it runs after this
                    ' handler returns rather than inside the modal flow.
                    Me.BeginInvoke(New Action(AddressOf FocusDataRegField))
                End If
                ' ProxyPort 2 opens the same form with accounting enabled and passes CashVatRate
                ' as its company code.
                If AppState.ProxyPort = 2 Then
                    fScadenze = New Invoicing.InvoiceEntryForm
                    With fScadenze
                        .AccountingEnabled = True
                        .ForceTotalCalculation = False
                        .txtDatReg.Text = sData
                        .CompanyTypeCode = DocumentTypeCode
                        .txtNumOp.Text = _previousDocumentNumber
                        .CustomerCode = mskNumFT.Text
                        .ClientCode = sConto
                        .InvoiceDate = sData
                        .TotalAmount = dTot - (dRitAcc + liAltreRitenute)
                        .OperationDescription = sMastrino
                        .CompanyCode = CashVatRate
                        If CustomerPostalCode = StringTable.GetString2(64) Then
                            .StatusMessage = StringTable.GetString2(110500)
                        Else
                            .StatusMessage = StringTable.GetString2(54278)
                        End If
                        .RefreshDueDates(_previousDocumentNumber)
                        .ShowDialog(Me)
                    End With
                    Me.BeginInvoke(New Action(AddressOf FocusDataRegControl))
                End If
            End If

            ' For the four listed document types, the client's record supplies a name and a
            ' withholding type. A missing client shows an error and uses entry 360, so no
            ' withholding prompt follows.
            If DocumentTypeCode = StringTable.GetString2(332372) Or DocumentTypeCode = StringTable.GetString2(318576) Or DocumentTypeCode = StringTable.GetString2(318588) Or DocumentTypeCode = StringTable.GetString2(318600) Then
                sRagSoc = ""
                If BatchRunner.RunOrderedPageBatch("", True) Then
                    If ApolloAPI.sx_Seek(sConto) = 0 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(493126) & sConto, vbCritical, StringTable.GetString2(1720))
                        sTipoRit = StringTable.GetString2(360)
                    Else
                        sRagSoc = ApolloAPI.sx_GetString(StringTable.GetString2(31548))
                        sTipoRit = ApolloAPI.sx_GetString(StringTable.GetString2(94182))
                    End If
                    ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                    ApolloAPI.sx_Close()
                    ' Only a withholding type equal to entry 106 offers the withholding form. It
                    ' is filled with the line totals, the invoice number, the document date and
                    ' the rounded withholding sum.
                    If sTipoRit = StringTable.GetString2(106) Then
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(493202), vbYesNo, StringTable.GetString2(493244)) = vbYes Then
                            fRitenuta = New WithholdingForm
                            With fRitenuta
                                .TotalAmount = dAvereMastr + dDareMastr
                                .TaxableAmount = dDareMastr
                                .GrossAmount = dAvereMastr
                                .PayeeName = sRagSoc.TrimEnd()
                                .PayeeCode = DocumentDate
                                .InvoiceNumber = mskNumFT.Text
                                .ExemptAmount = Math.Round(dRitAcc + liAltreRitenute, 2)
                                .AccessCode = StringTable.GetString2(30576)
                                .ShowNewRecord()
                                .ShowDialog(Me)
                            End With
                        End If
                    End If
                End If
            End If

            ' Closes all tables before any archive export and before reporting success.
            ApolloAPI.sx_CloseAll()

            ' The archive export lists the invoice's journal number and, when a withholding record
            ' was written, its number as a second entry.
            If AppState.IsReadOnly Then
                Dim oArchivio As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                Dim colDocumenti As New List(Of FileHelper.RecordEntry)
                Dim oDocumento As New FileHelper.RecordEntry
                oDocumento.Title = sNumOpOrig
                oDocumento.Detail = StringTable.GetString2(46)
                oDocumento.Note = AppState.ArchiveDocumentType
                colDocumenti.Add(oDocumento)
                If sNumOpRit <> "" Then
                    oDocumento = New FileHelper.RecordEntry
                    oDocumento.Title = sNumOpRit
                    oDocumento.Detail = StringTable.GetString2(46)
                    oDocumento.Note = AppState.ArchiveDocumentType
                    colDocumenti.Add(oDocumento)
                End If
                FileHelper.ExportRecords(CStr(oArchivio), colDocumenti)
            End If

            ' Reached only after every step above, so a caller sees 1 only for a fully processed
            ' save.
            nResult = 1
        End If
    End Sub

End Class
End Namespace
