' Fills the invoice entry form from three stored records whose protocol keys are passed to
' LoadInvoiceData. A first pass seeks each key in the table opened by
' OpenReportQuantityColumnTable. It reads dates, counts, account codes and per-row text into
' FlexFA, FlexFV and FlexGC. A second pass re-seeks the first two keys in the Setting144 area to
' fill the header fields and the account, amount and flag columns of FlexFA and FlexFV, with
' ModeRouter.ApplyMode able to stop the load before each. Account descriptions are then resolved
' through RecordLookup, and an optional linked record fills FlexRatei before UpdateAccruals runs.
Imports Resources2
Imports Formatting
Imports Data
Imports CodeUtils
Imports ModeRouting
Imports Dialogs

Namespace InvoiceEntry
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only elements 0, 1 and 2 of vArr are used, and they are read after ClearForm has run, so an
    ''' array shorter than three raises an index error on an already cleared form.
    ''' </summary>
    Private Sub LoadInvoiceData(ByVal vArr() As String)
        Dim wPIVA As String = ""
        Dim wCFisc As String = ""
        Dim wDescr, wImpContRR, wImpPagare, wImpRR, wConto, ModDtSl_in, wDeskDoc As String
        Dim nRet As Integer
        Dim wPercRatei, wDataRatei, wData, wImponibile As String
        Dim nY1 As Integer
        Dim dTotImporto As Decimal = 0
        Dim w_DocLetto As String = ""
        Dim wCodCliFor As String
        Dim wDataReg As String = ""
        Dim wDataDoc As String = ""
        ' ClearForm runs before anything is read, so the form is reset even when a later seek
        ' fails and the method exits early.
        ClearForm()
        Dim wCodSecondario, wCodCONTO, w_TMP, wNumReg As String
        Dim wProtNum_1 As String = vArr(0)
        Dim wProtNum_2 As String = vArr(1)
        Dim wProtNum_3 As String = vArr(2)
        ' The three keys are stored in the RatePeriods form field, so they outlive this call.
        RatePeriods(0) = wProtNum_1
        RatePeriods(1) = wProtNum_2
        RatePeriods(2) = wProtNum_3

        '---------------------------------------------------------------------------------------------------------

        DateText = Space(10)
        DocumentDate = Space(10)

        wNumReg = Space(15)
        w_TMP = Space(15)
        wCodSecondario = Space(7)
        Dim wC_Ateco As String = ""

        '---------------------------------------------------------------------------------------------------------
        DateText = SessionState.AppState.LastRunStamp
        ' LastRunStamp is the fallback for both dates: if the first-pass block is skipped, these
        ' values reach mskDataReg and mskDataDoc unchanged.
        DocumentDate = SessionState.AppState.LastRunStamp

        ' Clearing _fileDescription first means that, when the first pass is skipped, the accrual
        ' section near the end sees an empty key and unchecks chkRatei.
        _fileDescription = ""

        ' Everything down to UpdateAccruals depends on this table opening; if it fails, only
        ' ToggleDeskView runs on the cleared form.
        If BatchRunner.OpenReportTertiaryTable("", True) Then

            Dim wStr_2 As Object
            Dim mese2, sPeriodo, wStr_3, wCodRiga, wNumDoc, wNumDoc_2, w_DocLetto_2, wCodCONTO2, wPLAFOND2, wNumDoc_3, w_DocLetto_3, wpart As String
            Dim nRiga As Integer
            Dim wpart2 As String
            Dim wpart3, wConto3, wSegno As String
            Dim wImporto As Decimal

            ' When this table does not open, the first pass is skipped, and NextDebitNumber and
            ' NextCreditNumber reach ApplyMode below with whatever values they already held.
            If BatchRunner.OpenReportQuantityColumnTable("", True) Then

                ' A zero from sx_Seek means the key was not found. All areas are closed, the
                ' error, printing and read-only flags are set, and the form closes without
                ' reaching ToggleDeskView. The second and third keys repeat this pattern.
                If Apollo.ApolloAPI.sx_Seek(wProtNum_1) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(wProtNum_1), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasErrors = True
                    IsPrinting = True
                    IsReadOnly = True
                    Me.Close()
                    Exit Sub
                End If

                wNumDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                wDataDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                wDataReg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                w_DocLetto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                ' RateCount from the first record, plus HeaderRowHeight, gives NextDebitNumber on
                ' the line after the date formatting.
                RateCount = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(490636))

                wC_Ateco = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))

                SearchText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(97532)).Trim
                _fileDescription = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320102)).Trim

                wCodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(489920))

                ' The stored date is sliced by position as two, two and four characters joined by
                ' the separator string, so a stored 12345678 becomes 12, 34 and 5678 with
                ' separators between them.
                DocumentDate = Mid(wDataDoc, 1, 2) & StringTable.GetString2(666) & Mid(wDataDoc, 3, 2) & StringTable.GetString2(666) & Mid(wDataDoc, 5, 4)

                DateText = Mid(wDataReg, 1, 2) & StringTable.GetString2(666) & Mid(wDataReg, 3, 2) &
                                                                     StringTable.GetString2(666) & Mid(wDataReg, 5, 4)
                '
                NextDebitNumber = RateCount + SessionState.AppState.HeaderRowHeight
                w_DocLetto = Mid(w_DocLetto, 1, 1)
                ' Packed account fields share one layout: characters 1–7 hold the code, 8–16 an
                ' encoded amount and 17 a one-character flag. This code later fills txtCodIVAACQ.
                _fiscalCode = Mid(wCodCliFor, 1, 7)
                _decimalSeparator = Mid(wCodCliFor, 17, 1)
                dTotImporto = CDec(Val(AmountFormatter.DecodeAmountText(Mid(wCodCliFor, 8, 9))))

                ' Field 0 is read but never written. Field n goes to FlexFA row n−1 here, and
                ' the sale loop below writes field n to FlexFV row n−1 in the same way.
                For nY1 = 0 To 9
                    wpart = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(nY1)))
                    wCodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & nY1.ToString.Trim)
                    If nY1 > 0 Then
                        nRiga = nY1 - 1
                        ' Column 5 written here survives only for rows with an account code,
                        ' because the second pass puts the placeholder string into column 5 of
                        ' every blank-account row.
                        FlexFA.TextMatrix(nRiga, 5) = wpart
                    End If
                Next
                '
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)

                ' The LastIndexThird area is re-selected before each later seek, so keys 2 and 3
                ' are looked up in the same area as key 1.
                If Apollo.ApolloAPI.sx_Seek(wProtNum_2) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(wProtNum_2), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasErrors = True
                    IsPrinting = True
                    IsReadOnly = True
                    Me.Close()
                    Exit Sub
                End If

                wNumDoc_2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                wDataDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                wDataReg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                w_DocLetto_2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))

                SalesRateCount = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(490636))

                w_DocLetto_2 = Mid(w_DocLetto_2, 1, 1)
                ' NextCreditNumber mirrors NextDebitNumber, built from SalesRateCount of the
                ' second record plus HeaderRowHeight.
                NextCreditNumber = SalesRateCount + SessionState.AppState.HeaderRowHeight
                wCodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(489920))

                ' _salesVatCode uses the same 1–7 slice as _fiscalCode and is shown with its
                ' description in txtCodIVAVEN near the end.
                _salesVatCode = Mid(wCodCliFor, 1, 7)
                _altSeparator = Mid(wCodCliFor, 17, 1)

                wCodCONTO2 = Mid(wCodCliFor, 1, 7)
                dTotImporto = CDec(Val(AmountFormatter.DecodeAmountText(Mid(wCodCliFor, 8, 9))))

                wPLAFOND2 = Mid(wCodCliFor, 17, 1)
                '
                For nY1 = 0 To 9
                    wpart2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(nY1)))
                    wCodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & nY1.ToString.Trim)

                    If nY1 > 0 Then FlexFV.TextMatrix(nY1 - 1, 5) = wpart2

                Next
                '
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)

                If Apollo.ApolloAPI.sx_Seek(wProtNum_3) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(wProtNum_3), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasErrors = True
                    IsPrinting = True
                    IsReadOnly = True
                    Me.Close()
                    Exit Sub
                End If

                ' ProgressLabel2 is filled here from the third key, while labels 0 and 1 are
                ' filled only in the second pass.
                ProgressLabel2.Text = AmountFormatter.NormalizeTextSafe(wProtNum_3)

                wNumDoc_3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                wDataDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                wDataReg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                w_DocLetto_3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))

                w_DocLetto_3 = Mid(w_DocLetto_3, 1, 1)

                ' FlexGC is filled only from this third record, with fields 0–9 going to rows 0–9.
                ' Later code touches only its description column.
                With FlexGC
                    For nY1 = 0 To 9
                        wCodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & nY1.ToString.Trim)
                        wpart3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(nY1)))
                        ' A blank account slice leaves the row's existing contents untouched.
                        wConto3 = Mid(wCodCliFor, 1, 7)
                        If wConto3.Trim <> "" Then
                            .TextMatrix(nY1, 0) = wConto3
                            wSegno = Mid(wCodCliFor, 17, 1)
                            wImporto = CDec(Val(AmountFormatter.DecodeAmountText(Mid(wCodCliFor, 8, 9))))
                            ' Character 17 picks the column. When it equals string 64, the decoded
                            ' amount goes to column 2 with two decimals; otherwise it goes to
                            ' column 3.
                            If wSegno = StringTable.GetString2(64) Then
                                .TextMatrix(nY1, 2) = AmountFormatter.FormatDecimal(wImporto, 2)
                            Else
                                .TextMatrix(nY1, 3) = AmountFormatter.FormatDecimal(wImporto, 2)
                            End If
                            .TextMatrix(nY1, 5) = wpart3
                        End If
                    Next
                End With

                ' Only the third-key table is closed here; the ReportTertiaryTable area stays open
                ' until after the description lookups.
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                Apollo.ApolloAPI.sx_Close()

            End If

            nRet = 0
            ' ApplyMode reports through nRet, and a result of 3 ends the load with only IsPrinting
            ' set, unlike the not-found exits.
            ModeRouter.ApplyMode(NextDebitNumber, nRet, StringTable.GetString2(480))
            If nRet = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                IsPrinting = True
                Me.Close()
                Exit Sub
            End If

            ' The second pass re-seeks the first key in the Setting144 area under the tag order
            ' named by string 30080.
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            Dim frmMsg As MessageDialog
            ' A miss here closes all areas and shows a MessageDialog, but leaves the form open and
            ' its flags unchanged, and ToggleDeskView is not called.
            If Apollo.ApolloAPI.sx_Seek(wProtNum_1) = 0 Then
                Apollo.ApolloAPI.sx_CloseAll()
                frmMsg = New MessageDialog()
                frmMsg.lblTesto.Text = StringTable.GetString2(498508) & AmountFormatter.NormalizeTextSafe(wProtNum_1)
                frmMsg.ShowDialog()
                Exit Sub
            End If

            wDataDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
            wDataReg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))

            txtAnnoFatRif.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135108))

            wStr_2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))

            ' The normalised value is kept in ProtIvaText0 as well as on its label.
            ProtIvaText0 = AmountFormatter.NormalizeText(wStr_2)
            lblProtIVA_0.Text = ProtIvaText0

            ' Subtracting HeaderRowHeight recovers RateCount: with RateCount 41 and
            ' HeaderRowHeight 1, NextDebitNumber is 42 and the label shows 41.
            lblRegIVA_0.Text = Str(NextDebitNumber - SessionState.AppState.HeaderRowHeight).Trim

            ProgressLabel0.Text = AmountFormatter.NormalizeTextSafe(wProtNum_1)

            CurrentNumber = AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854)))

            mskNumFT.Text = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135022)))

            wDeskDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))

            mskDeskOp.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))

            '
            mese2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135036))

            ' ModDtSl_in reformats field 134882, the same field just read into wDataReg, and is
            ' shown in txtDataIVA.
            ModDtSl_in = Mid(wDeskDoc, 1, 2) & StringTable.GetString2(666) & Mid(wDeskDoc, 3, 2) & StringTable.GetString2(666) & Mid(wDeskDoc, 5, 4)
            sPeriodo = ""

            ' A month above 12 rolls into the next year. A value of 14 becomes 2 in format string
            ' 498, and the four characters taken from position 7 of ModDtSl_in are raised by one.
            If Val(mese2) > 12 Then

                sPeriodo = Trim(Str(Val(Mid(ModDtSl_in, 7, 4)) + 1))

                mese2 = (Val(mese2) - 12).ToString(StringTable.GetString2(498))

            Else

                sPeriodo = Trim(Mid(ModDtSl_in, 7, 4))

            End If

            mskDataDoc.Text = DocumentDate
            mskDataReg.Text = DateText
            txtDataIVA.Text = ModDtSl_in

            ' Field 318612 uses the packed layout: slice 1–7 is the header account and 8–16 the
            ' encoded invoice total.
            wCodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(318612))
            wCodCONTO = Mid(wCodCliFor, 1, 7)
            mskConto.Text = wCodCONTO
            _deskState = Mid(wCodCliFor, 17, 1)

            ' When character 17 is blank, the state falls back to character 30; it later decides
            ' whether frameElenchi is shown.
            If Trim(_deskState) = "" Then _deskState = Mid(wCodCliFor, 30, 1)

            mskTotFattura.Text = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.DecodeAmountText(Mid(wCodCliFor, 8, 9)))), 2)

            Dim nNroFatt As Short
            Dim wParzIva, wTextDescr, wImpContRR_Raw As String

            ' Rows 0–8 of FlexFA come from fields 1–9; field 0 plays no part in this pass.
            For nY1 = 1 To 9

                nNroFatt = CShort(nY1 - 1)

                ' Re-selecting the Setting144 area on each pass makes the field reads come from
                ' it, whichever area the previous pass's lookup left selected.
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

                wCodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(nY1)))

                wConto = Mid(wCodCliFor, 1, 7)
                With FlexFA
                    If wConto.Trim <> "" Then
                        .TextMatrix(nNroFatt, 0) = Mid(wCodCliFor, 1, 7)
                        wImpRR = AmountFormatter.DecodeAmountText(Mid(wCodCliFor, 8, 9))
                        .TextMatrix(nNroFatt, 2) = AmountFormatter.FormatDecimal(CDec(Val(wImpRR)), 2)

                        wImpPagare = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135162) & Trim(Str(nY1))).Trim

                        ' A non-zero value makes column 4 the decoded, formatted slice 20–28.
                        ' Otherwise columns 3 and 4 both receive raw text, so column 4 shows the
                        ' nine still-encoded characters.
                        If Val(wImpPagare) <> 0 Then

                            wImpContRR = AmountFormatter.DecodeAmountText(Mid(wCodCliFor, 20, 9))
                            .TextMatrix(nNroFatt, 3) = wImpPagare
                            .TextMatrix(nNroFatt, 4) = AmountFormatter.FormatDecimal(CDec(Val(wImpContRR)), 2)

                        Else

                            wImpContRR_Raw = Mid(wCodCliFor, 20, 9)
                            .TextMatrix(nNroFatt, 3) = wImpPagare
                            .TextMatrix(nNroFatt, 4) = wImpContRR_Raw

                        End If

                        ' Character 29 drives column 6: if it equals string 106 the column gets
                        ' string 8578, and anything else gives string 1580.
                        wParzIva = Mid(wCodCliFor, 29, 1)

                        If wParzIva = StringTable.GetString2(106) Then

                            .TextMatrix(nNroFatt, 6) = StringTable.GetString2(8578)

                        Else

                            .TextMatrix(nNroFatt, 6) = StringTable.GetString2(1580)

                        End If

                        wTextDescr = .TextMatrix(nNroFatt, 5)
                        nRet = 0
                        wDescr = wConto
                        ' wDescr is seeded with the account code before LoadRecordBatch and
                        ' written to column 1 after it. The FindRecord loop further down rewrites
                        ' column 1 for every row that has a code.
                        Call RecordLookup.LoadRecordBatch(wConto, wDescr, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), nRet, "", True)
                        .TextMatrix(nNroFatt, 1) = wDescr

                    Else

                        ' Rows with a blank account get the string 480 placeholder in columns 0–5,
                        ' replacing the first-pass text in column 5. Their column 6 follows
                        ' IsAutoSave instead of the record.
                        .TextMatrix(nNroFatt, 0) = StringTable.GetString2(480)
                        .TextMatrix(nNroFatt, 1) = StringTable.GetString2(480)
                        .TextMatrix(nNroFatt, 2) = StringTable.GetString2(480)
                        .TextMatrix(nNroFatt, 3) = StringTable.GetString2(480)
                        .TextMatrix(nNroFatt, 4) = StringTable.GetString2(480)
                        .TextMatrix(nNroFatt, 5) = StringTable.GetString2(480)

                        If SessionState.AppState.IsAutoSave Then

                            .TextMatrix(nNroFatt, 6) = StringTable.GetString2(8578)

                        Else

                            .TextMatrix(nNroFatt, 6) = StringTable.GetString2(1580)

                        End If

                    End If
                End With

            Next
            '
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_Close()

            ' A _deskState equal to string 64 shows frameElenchi and sets its document-type label;
            ' any other value hides it.
            If _deskState = StringTable.GetString2(64) Then
                frameElenchi.Visible = True
                lblTipoDoc.Text = StringTable.GetString2(106494)
            Else
                frameElenchi.Visible = False
            End If

            nRet = 0
            ' The same ApplyMode check as above, now made with NextCreditNumber for the second
            ' key.
            ModeRouter.ApplyMode(NextCreditNumber, nRet, StringTable.GetString2(480))
            If nRet = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                IsPrinting = True
                Me.Close()
                Exit Sub
            End If

            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            Dim frmMsg2 As MessageDialog
            ' The second key is re-seeked, and a miss exits the same way as the first-key miss
            ' above.
            If Apollo.ApolloAPI.sx_Seek(wProtNum_2) = 0 Then
                Apollo.ApolloAPI.sx_CloseAll()
                frmMsg2 = New MessageDialog()
                frmMsg2.lblTesto.Text = StringTable.GetString2(498508) & AmountFormatter.NormalizeTextSafe(wProtNum_2)
                frmMsg2.ShowDialog()
                Exit Sub
            End If

            wStr_3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
            ProtIvaText1 = AmountFormatter.NormalizeText(wStr_3)
            lblProtIVA_1.Text = ProtIvaText1

            ' Removing the HeaderRowHeight offset shows SalesRateCount, as lblRegIVA_0 does for
            ' RateCount.
            lblRegIVA_1.Text = Str(NextCreditNumber - SessionState.AppState.HeaderRowHeight).Trim

            ProgressLabel1.Text = AmountFormatter.NormalizeTextSafe(wProtNum_2)

            txtDeskFV.Text = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866)).TrimEnd

            ' The second record's packed field gives the customer code and the total shown on the
            ' sales side.
            wCodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(318612))

            txtCodCliente.Text = Mid(wCodCliFor, 1, 7)
            txtTotMaskFV.Text = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.DecodeAmountText(Mid(wCodCliFor, 8, 9)))), 2)

            Dim nNroFattFV As Short
            Dim wParzIvaFV, wImpContRR_RawFV As String

            ' FlexFV is filled by the same rules as FlexFA above, but from the second key's
            ' record.
            For nY1 = 1 To 9

                nNroFattFV = CShort(nY1 - 1)

                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

                wCodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(nY1)))

                wConto = Mid(wCodCliFor, 1, 7)
                With FlexFV
                    If wConto.Trim <> "" Then
                        .TextMatrix(nNroFattFV, 0) = Mid(wCodCliFor, 1, 7)
                        wImpRR = AmountFormatter.DecodeAmountText(Mid(wCodCliFor, 8, 9))
                        .TextMatrix(nNroFattFV, 2) = AmountFormatter.FormatDecimal(CDec(Val(wImpRR)), 2)

                        wImpPagare = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135162) & Trim(Str(nY1))).Trim

                        If Val(wImpPagare) <> 0 Then

                            wImpContRR = AmountFormatter.DecodeAmountText(Mid(wCodCliFor, 20, 9))
                            .TextMatrix(nNroFattFV, 3) = wImpPagare
                            .TextMatrix(nNroFattFV, 4) = AmountFormatter.FormatDecimal(CDec(Val(wImpContRR)), 2)

                        Else

                            wImpContRR_RawFV = Mid(wCodCliFor, 20, 9)
                            .TextMatrix(nNroFattFV, 3) = wImpPagare
                            .TextMatrix(nNroFattFV, 4) = wImpContRR_RawFV

                        End If


                        wParzIvaFV = Mid(wCodCliFor, 29, 1)


                        If wParzIvaFV = StringTable.GetString2(106) Then

                            .TextMatrix(nNroFattFV, 6) = StringTable.GetString2(8578)

                        Else

                            .TextMatrix(nNroFattFV, 6) = StringTable.GetString2(1580)

                        End If

                        nRet = 0
                        wDescr = wConto
                        Call RecordLookup.LoadRecordBatch(wConto, wDescr, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), nRet, "", True)
                        .TextMatrix(nNroFattFV, 1) = wDescr

                    Else

                        .TextMatrix(nNroFattFV, 0) = StringTable.GetString2(480)
                        .TextMatrix(nNroFattFV, 1) = StringTable.GetString2(480)
                        .TextMatrix(nNroFattFV, 2) = StringTable.GetString2(480)
                        .TextMatrix(nNroFattFV, 3) = StringTable.GetString2(480)
                        .TextMatrix(nNroFattFV, 4) = StringTable.GetString2(480)
                        .TextMatrix(nNroFattFV, 5) = StringTable.GetString2(480)

                        If SessionState.AppState.IsAutoSave Then

                            .TextMatrix(nNroFattFV, 6) = StringTable.GetString2(8578)

                        Else

                            .TextMatrix(nNroFattFV, 6) = StringTable.GetString2(1580)

                        End If

                    End If
                End With
            Next

            '
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_Close()

            '
            Call RecordLookup.FindRecord(wCodCONTO, wCodSecondario, w_TMP, True)
            '
            mskConto.Text = wCodCONTO
            ' wCodCONTO is the header account from the first record, passed through FindRecord.
            ' Its description goes here, and the code as returned is also the seek key in the
            ' tax-ID lookup below.
            mskDeskConto.Text = w_TMP
            '
            If BatchRunner.RunOrderedPageBatch("", True) Then
                ' A found account supplies the two tax identifiers. A miss, or a table that does
                ' not open, leaves both empty, so the label shows only its fixed text.
                If Apollo.ApolloAPI.sx_Seek(wCodCONTO) <> 0 Then
                    wCFisc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                    wPIVA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                Else
                    wPIVA = ""
                    wCFisc = ""
                End If

                Apollo.ApolloAPI.sx_Close()
            End If

            '
            lblPartitaIVA.Text = StringTable.GetString2(485872) & wPIVA & StringTable.GetString2(498572) & wCFisc
            '
            wCodRiga = txtCodCliente.Text
            ' The customer code goes through the same lookup, and the code as returned replaces
            ' the text box value.
            Call RecordLookup.FindRecord(wCodRiga, wCodSecondario, w_TMP, True)
            txtCodCliente.Text = wCodRiga

            txtDeskCliente.Text = w_TMP


            ' Column 1 of each grid is refreshed from FindRecord for every row with a non-blank
            ' code. This replaces the LoadRecordBatch descriptions in FlexFA and FlexFV. w_TMP is
            ' reused across all these calls without being reset.
            For row As Integer = 0 To FlexFA.RowCount - 1

                wCodRiga = FlexFA.TextMatrix(row, 0).Trim

                If wCodRiga = "" Then Continue For

                Call RecordLookup.FindRecord(wCodRiga, wCodSecondario, w_TMP, True)

                FlexFA.TextMatrix(row, 1) = w_TMP

            Next

            For row As Integer = 0 To FlexFV.RowCount - 1

                wCodRiga = FlexFV.TextMatrix(row, 0).Trim

                If wCodRiga = "" Then Continue For

                Call RecordLookup.FindRecord(wCodRiga, wCodSecondario, w_TMP, True)

                FlexFV.TextMatrix(row, 1) = w_TMP

            Next

            For row As Integer = 0 To FlexGC.RowCount - 1

                wCodRiga = FlexGC.TextMatrix(row, 0).Trim

                If wCodRiga = "" Then Continue For

                Call RecordLookup.FindRecord(wCodRiga, wCodSecondario, w_TMP, True)

                FlexGC.TextMatrix(row, 1) = w_TMP

            Next

            '
            ' Descrizione del conto di acquisto
            '
            txtCodIVAACQ.Text = _fiscalCode
            ' The two VAT codes taken from the first and second records in the first pass are
            ' shown here with their descriptions.
            Call RecordLookup.FindRecord(_fiscalCode, wCodSecondario, w_TMP, True)
            txtDeskIVAACQ.Text = w_TMP

            '
            txtCodIVAVEN.Text = _salesVatCode
            Call RecordLookup.FindRecord(_salesVatCode, wCodSecondario, w_TMP, True)
            txtDeskIVAVEN.Text = w_TMP
            '
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ' Closing the ReportTertiaryTable area ends the use of the table opened at the start.
            Apollo.ApolloAPI.sx_Close()


            '
            mskDataReg.Text = DateText
            ' Both dates are set again after the lookups, holding first-pass values, or
            ' LastRunStamp if that pass was skipped.
            mskDataDoc.Text = DocumentDate

            AttachmentName = ""

            ' The attachment buttons are shown only when the SearchText read from the first record
            ' is non-blank.
            If Trim(SearchText) = "" Then
                cmdEraseAllegato.Visible = False
                cmdShowAllegato.Visible = False
            Else
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            End If
            '
            ' Recupero dati rateizzazione corrispondente
            '
            If _fileDescription <> "" Then

                ' If the accrual table does not open, chkRatei keeps its current state.
                If BatchRunner.OpenReportExtraColumnXTable("", True) Then

                    ' When the record is found, fields 1–9 fill FlexRatei rows 0–8. When it is
                    ' not, a message is shown, yet chkRatei is still checked below.
                    If Apollo.ApolloAPI.sx_Seek(_fileDescription) <> 0 Then

                        For nY1 = 1 To 9

                            wImponibile = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(322452) & Trim(Str(nY1)))
                            wData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(322466) & Trim(Str(nY1)))

                            If Trim(wImponibile) <> "" Then
                                wDataRatei = Mid(wImponibile, 1, 2) & StringTable.GetString2(666) & Mid(wImponibile, 3, 2) &
                                                        StringTable.GetString2(666) & Mid(wImponibile, 5, 4)
                            Else

                                ' A blank field falls back to wDataReg, which at this point holds
                                ' the date read from the first key's Setting144 record.
                                wDataRatei = Mid(wDataReg, 1, 2) & StringTable.GetString2(666) & Mid(wDataReg, 3, 2) &
                                                         StringTable.GetString2(666) & Mid(wDataReg, 5, 4)

                            End If

                            If Trim(wData) <> "" Then
                                wPercRatei = Mid(wData, 1, 2) & StringTable.GetString2(666) & Mid(wData, 3, 2) & StringTable.GetString2(666) &
                                                        Mid(wData, 5, 4)
                            Else
                                ' A blank second field falls back to the CurrencySymbol from the
                                ' session state.
                                wPercRatei = SessionState.AppState.CurrencySymbol
                            End If
                            FlexRatei.TextMatrix(nY1 - 1, 3) = wDataRatei
                            FlexRatei.TextMatrix(nY1 - 1, 4) = wPercRatei

                        Next

                    Else

                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(490718), MsgBoxStyle.Information, StringTable.GetString2(1720))

                    End If

                    Apollo.ApolloAPI.sx_Close()
                    ' The box is checked whenever the accrual table opened, whether or not the
                    ' seek found the record.
                    chkRatei.Checked = True

                End If

            Else

                ' No linked key means no accrual data, so the box is cleared.
                chkRatei.Checked = False

            End If

            ' UpdateAccruals runs after chkRatei and FlexRatei are settled, on every path that
            ' reaches the end of this block.
            Call UpdateAccruals()

        End If

        ' This runs after a normal load or when OpenReportTertiaryTable fails, but not after any of the
        ' early exits above.
        ToggleDeskView(True)


    End Sub

End Class
End Namespace
