' Fills the invoice entry form from three stored records, found by the keys passed to LoadInvoice:
' a purchase-side record, a sales-side record, and a third record whose lines go into FlexGC. It
' reads these records in two phases. The first phase uses the table opened by
' OpenReportQuantityColumnTable and takes numbering, VAT codes and counterpart columns. The second
' phase uses the Setting144 area and takes header fields and the line rows of FlexFA and FlexFV,
' with ModeRouter.ApplyMode called between the steps. Packed fixed-width fields are cut with Mid
' into a 7-character code, a 9-character amount decoded by AmountFormatter.DecodeAmountText, and
' single flag characters. A failed seek on any of the three keys closes every area and the form;
' otherwise descriptions are resolved through RecordLookup, accrual rows are loaded, and
' RecalculateRates and SwitchOperationMode finish the setup.
Imports Apollo.ApolloAPI
Imports CodeUtils
Imports Data
Imports Dialogs
Imports Formatting
Imports ModeRouting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceEntry7
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' aChiavi is indexed 0 to 2 with no length check, so it must hold at least three keys:
    ''' purchase, sales and third record, in that order.
    ''' </summary>
    Private Sub LoadInvoice(ByVal aChiavi() As String)
        Dim cCodFis As String = ""
        Dim cPartitaIva As String = ""
        Dim vl2, imp2, SD1, nImp1, care, C, cData As String
        Dim nEsito As Integer
        Dim dRateoFine, dRateoInizio, datafatt, data1 As String
        Dim ni As Integer
        Dim nTotale As Decimal
        Dim cTipoReg As String = ""
        Dim cAli As String
        Dim cDataReg As String = ""
        Dim cDataDoc As String = ""

        ResetForm2()
        Dim cCodTrovato, cConto, cDescTrovata, dCliente As String
        Dim cDitta As String = aChiavi(0)
        Dim ccRicerca As String = aChiavi(1)
        Dim cComm As String = aChiavi(2)
        AttachmentNames(0) = cDitta
        AttachmentNames(1) = ccRicerca
        AttachmentNames(2) = cComm

        ' The Space placeholders are replaced at once by AppState.LastRunStamp. That stamp stays
        ' in DataDocumento and DataRegistrazione only when the record-reading block below is
        ' skipped.
        DataRegistrazione = Space(10)
        DataDocumento = Space(10)
        dCliente = Space(15)
        cDescTrovata = Space(15)
        cCodTrovato = Space(7)
        Dim cModificaPar As String = ""

        DataRegistrazione = AppState.LastRunStamp
        DataDocumento = AppState.LastRunStamp

        Remarks = ""
        ' Everything except the final SwitchOperationMode call depends on this table opening; if
        ' it does not open, the form keeps the defaults set above.
        If BatchRunner.OpenReportTertiaryTable("", True) Then
            Dim h1, mesefiscale, cCodice, cRif1, cOrigine, cRif2, cTipoVen, cCodIvaV, cFlagV, cRif3, cTipoGC As String
            Dim cNum As String
            Dim cContrp As String
            Dim cContrpGC, cContoGC, cSegnoGC As String
            Dim nImportoGC As Decimal

            ' If this table fails to open, the three-record phase is skipped, and FirstNumber and
            ' RowIndex reach ApplyMode below with whatever values they already held.
            If BatchRunner.OpenReportQuantityColumnTable("", True) Then
                'ACQUISTO : sostituisco i valori dal documento trovato
                If sx_Seek(cDitta) = 0 Then
                    sx_CloseAll()
                    ' Every failed key seek takes the same exit: close all areas, report the
                    ' missing key, set HasDeferredRates, HasAttachment and IsConfirmed, close the
                    ' form and leave. Nothing below then runs against a partial record.
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(cDitta), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasDeferredRates = True
                    HasAttachment = True
                    IsConfirmed = True
                    Me.Close()
                    Exit Sub
                End If
                cRif1 = sx_GetString(StringTable.GetString2(134900))
                cDataDoc = sx_GetString(StringTable.GetString2(134866))
                cDataReg = sx_GetString(StringTable.GetString2(134882))
                cTipoReg = sx_GetString(StringTable.GetString2(134916))
                RateSetIndex = sx_GetInteger(StringTable.GetString2(490636))
                cModificaPar = sx_GetString(StringTable.GetString2(132866))
                AttachmentPath = sx_GetString(StringTable.GetString2(97532)).Trim
                Remarks = sx_GetString(StringTable.GetString2(320102)).Trim
                Origin = sx_GetString(StringTable.GetString2(508678)).Trim
                cOrigine = ""
                If Origin <> "" Then cOrigine = StringTable.GetString2(508736) & Origin
                lblNumInv.Text = cOrigine
                cAli = sx_GetString(StringTable.GetString2(489920))
                ' Packed eight-character values are split into characters 1–2, 3–4 and 5–8 and
                ' rejoined with the separator string, so 12345678 becomes 12, separator, 34,
                ' separator, 5678. A shorter value only gives shorter pieces, because Mid does not
                ' fail past the end.
                DataDocumento = Mid(cDataDoc, 1, 2) & StringTable.GetString2(666) & Mid(cDataDoc, 3, 2) & StringTable.GetString2(666) & Mid(cDataDoc, 5, 4)
                DataRegistrazione = Mid(cDataReg, 1, 2) & StringTable.GetString2(666) & Mid(cDataReg, 3, 2) & StringTable.GetString2(666) & Mid(cDataReg, 5, 4)
                ' FirstNumber is the stored index shifted by AppState.HeaderRowHeight, and the
                ' label later subtracts the shift again. For example, an index of 5 with a header
                ' height of 1 gives FirstNumber 6 and shows "5".
                FirstNumber = RateSetIndex + AppState.HeaderRowHeight
                cTipoReg = Mid(cTipoReg, 1, 1)
                ' In cAli, characters 1–7 hold a code, 8–16 an encoded amount, and 17 a single
                ' flag character.
                CurrentIvaCodeAcq = Mid(cAli, 1, 7)
                PreviousModeFlag = Mid(cAli, 17, 1)
                nTotale = Val(AmountFormatter.DecodeAmountText(Mid(cAli, 8, 9)))
                txtCodIVAACQ.Text = CurrentIvaCodeAcq

                ' Only indexes 1 to 9 are placed, into column 5 of FlexFA rows 0 to 8. Rows whose
                ' code turns out blank in the second phase have this column cleared again.
                For ni = 0 To 9
                    cNum = sx_GetString(StringTable.GetString2(134940) & Trim(Str(ni)))
                    cAli = sx_GetString(StringTable.GetString2(113250) & ni.ToString.Trim)
                    If ni > 0 Then
                        FlexFA.TextMatrix(ni - 1, 5) = cNum
                    End If
                Next
                ' LastIndexThird is reselected so that the seek for ccRicerca runs in the same
                ' area as the first seek.
                sx_Select(BatchRunner.LastIndexThird)
                'SCELGO IL FORNITORE
                If sx_Seek(ccRicerca) = 0 Then
                    sx_CloseAll()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(ccRicerca), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasAttachment = True
                    HasDeferredRates = True
                    IsConfirmed = True
                    Me.Close()
                    Exit Sub
                End If
                ' The sales record is read through the same field names as the purchase record.
                ' cDataDoc and cDataReg are overwritten here and again for the third record.
                cRif2 = sx_GetString(StringTable.GetString2(134900))
                cDataDoc = sx_GetString(StringTable.GetString2(134866))
                cDataReg = sx_GetString(StringTable.GetString2(134882))
                cTipoVen = sx_GetString(StringTable.GetString2(134916))
                RateSetBase = sx_GetInteger(StringTable.GetString2(490636))
                cTipoVen = Mid(cTipoVen, 1, 1)
                ' RowIndex is derived the same way as FirstNumber; it drives the second ApplyMode
                ' call and lblRegIVA_1.
                RowIndex = RateSetBase + AppState.HeaderRowHeight

                cAli = sx_GetString(StringTable.GetString2(489920))
                CurrentIvaCodeVen = Mid(cAli, 1, 7)
                PaymentTerms = Mid(cAli, 17, 1)
                txtCodIVAVEN.Text = CurrentIvaCodeVen
                cCodIvaV = Mid(cAli, 1, 7)
                nTotale = Val(AmountFormatter.DecodeAmountText(Mid(cAli, 8, 9)))
                cFlagV = Mid(cAli, 17, 1)

                For ni = 0 To 9
                    cContrp = sx_GetString(StringTable.GetString2(134940) & Trim(Str(ni)))
                    cAli = sx_GetString(StringTable.GetString2(113250) & ni.ToString.Trim)
                    If ni > 0 Then FlexFV.TextMatrix(ni - 1, 5) = cContrp
                Next
                sx_Select(BatchRunner.LastIndexThird)
                If sx_Seek(cComm) = 0 Then
                    sx_CloseAll()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(cComm), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    HasDeferredRates = True
                    HasAttachment = True
                    IsConfirmed = True
                    Me.Close()
                    Exit Sub
                End If

                ProgressLabel22.Text = AmountFormatter.NormalizeTextSafe(cComm)

                cRif3 = sx_GetString(StringTable.GetString2(134900))
                cDataDoc = sx_GetString(StringTable.GetString2(134866))
                cDataReg = sx_GetString(StringTable.GetString2(134882))
                cTipoGC = sx_GetString(StringTable.GetString2(134916))
                cTipoGC = Mid(cTipoGC, 1, 1)

                ' Unlike FlexFA and FlexFV, FlexGC is filled from indexes 0 to 9 straight into
                ' rows 0 to 9. Only rows with a non-blank code are touched.
                With FlexGC
                    For ni = 0 To 9
                        cAli = sx_GetString(StringTable.GetString2(113250) & ni.ToString.Trim)
                        cContrpGC = sx_GetString(StringTable.GetString2(134940) & Trim(Str(ni)))
                        cContoGC = Mid(cAli, 1, 7)
                        If cContoGC.Trim <> "" Then
                            .TextMatrix(ni, 0) = cContoGC
                            cSegnoGC = Mid(cAli, 17, 1)
                            nImportoGC = Val(AmountFormatter.DecodeAmountText(Mid(cAli, 8, 9)))
                            ' The flag at position 17 chooses the column. When it equals string 64
                            ' the amount goes to column 2, otherwise to column 3; for example, a
                            ' decoded 150 with any other flag lands in column 3, formatted to two
                            ' decimals.
                            If cSegnoGC = StringTable.GetString2(64) Then
                                .TextMatrix(ni, 2) = AmountFormatter.FormatDecimal(nImportoGC, 2)
                            Else
                                .TextMatrix(ni, 3) = AmountFormatter.FormatDecimal(nImportoGC, 2)
                            End If
                            .TextMatrix(ni, 5) = cContrpGC
                        End If
                    Next
                End With
                sx_Select(BatchRunner.LastIndexThird)
                sx_Close()
            End If

            nEsito = 0
            ' nEsito is set to 0 before the call and read after it. A result of 3 closes all areas
            ' and the form and sets IsConfirmed, but unlike the seek failures it does not set
            ' HasDeferredRates or HasAttachment.
            ModeRouter.ApplyMode(FirstNumber, nEsito, StringTable.GetString2(480))
            If nEsito = 3 Then
                sx_CloseAll()
                IsConfirmed = True
                Me.Close()
                Exit Sub
            End If

            sx_Select(BatchRunner.Setting144)
            ' The second phase seeks the same keys again, this time in Setting144 ordered by the
            ' tag, to read header and line fields.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
            If sx_Seek(cDitta) = 0 Then
                sx_CloseAll()
                Dim frmMsg As New MessageDialog
                frmMsg.lblTesto.Text = StringTable.GetString2(508790) & AmountFormatter.NormalizeTextSafe(cDitta)
                frmMsg.ShowDialog()
                HasDeferredRates = True
                HasAttachment = True
                IsConfirmed = True
                Me.Close()
                Exit Sub
            End If
            txtAnnoFatRif.Text = sx_GetString(StringTable.GetString2(135108))
            ClientName = AmountFormatter.NormalizeText(sx_GetString(StringTable.GetString2(135010)))
            lblProtIVA_0.Text = ClientName
            ' The stored index is shown again by removing HeaderRowHeight from FirstNumber.
            lblRegIVA_0.Text = CStr(FirstNumber - AppState.HeaderRowHeight)

            ProgressLabel0.Text = AmountFormatter.NormalizeTextSafe(cDitta)
            CurrentNumber = AmountFormatter.NormalizeTextSafe(sx_GetString(StringTable.GetString2(134854)))
            mskNumFT.Text = Trim(sx_GetString(StringTable.GetString2(135022)))

            cData = sx_GetString(StringTable.GetString2(134882))
            mskDeskOp.Text = sx_GetString(StringTable.GetString2(132866))
            h1 = sx_GetString(StringTable.GetString2(135036))
            C = Mid(cData, 1, 2) & StringTable.GetString2(666) & Mid(cData, 3, 2) & StringTable.GetString2(666) & Mid(cData, 5, 4)
            mesefiscale = ""
            ' An h1 above 12 rolls into the following year: mesefiscale becomes characters 7–10 of
            ' C plus one, and h1 drops by 12, so 14 becomes 2 in format 498. Characters 7–10 are
            ' the last four only when the separator is one character.
            If Val(h1) > 12 Then
                mesefiscale = Trim(Str(Val(Mid(C, 7, 4)) + 1))
                h1 = (Val(h1) - 12).ToString(StringTable.GetString2(498))
            Else
                mesefiscale = Trim(Mid(C, 7, 4))
            End If
            ' The document and registration masks show the first phase's values rather than this
            ' area's, while txtDataIVA gets this record's own value. Both masks are set again
            ' further down.
            mskDataDoc.Text = DataDocumento
            mskDataReg.Text = DataRegistrazione

            txtDataIVA.Text = C

            cAli = sx_GetString(StringTable.GetString2(318612))
            cConto = Mid(cAli, 1, 7)
            mskConto.Text = cConto
            ' ModeFlag comes from position 17 and, when that is blank, from position 30 of the
            ' same field. It later decides whether frameElenchi is shown.
            ModeFlag = Mid(cAli, 17, 1)
            If Trim(ModeFlag) = "" Then ModeFlag = Mid(cAli, 30, 1)
            mskTotFattura.Text = AmountFormatter.FormatDecimal(Val(AmountFormatter.DecodeAmountText(Mid(cAli, 8, 9))), 2)

            ' Indexes 1 to 9 map to FlexFA rows 0 to 8. Setting144 is reselected on every pass, so
            ' each read comes from that area whatever the previous row's lookup selected.
            For ni = 1 To 9
                Dim nr As Short = ni - 1
                sx_Select(BatchRunner.Setting144)
                cAli = sx_GetString(StringTable.GetString2(113250) & Trim(Str(ni)))
                care = Mid(cAli, 1, 7)
                With FlexFA
                    If Not care.Trim = "" Then
                        .TextMatrix(nr, 0) = Mid(cAli, 1, 7)
                        nImp1 = AmountFormatter.DecodeAmountText(Mid(cAli, 8, 9))
                        .TextMatrix(nr, 2) = AmountFormatter.FormatDecimal(Val(nImp1), 2)
                        SD1 = sx_GetString(StringTable.GetString2(135162) & Trim(Str(ni))).Trim
                        ' Val of the text is used as the condition. Any non-zero number puts the
                        ' decoded second amount (positions 20–28) into column 4 with two decimals;
                        ' zero or non-numeric text copies those nine characters undecoded.
                        If Val(SD1) Then
                            imp2 = AmountFormatter.DecodeAmountText(Mid(cAli, 20, 9))
                            .TextMatrix(nr, 3) = SD1
                            .TextMatrix(nr, 4) = AmountFormatter.FormatDecimal(Val(imp2), 2)
                        Else
                            Dim yy1 As String
                            yy1 = Mid(cAli, 20, 9)
                            .TextMatrix(nr, 3) = SD1
                            .TextMatrix(nr, 4) = yy1
                        End If
                        Dim vl1 As String = Mid(cAli, 29, 1)
                        ' Position 29 chooses between the two texts for column 6.
                        If vl1 = StringTable.GetString2(106) Then
                            .TextMatrix(nr, 6) = StringTable.GetString2(8578)
                        Else
                            .TextMatrix(nr, 6) = StringTable.GetString2(1580)
                        End If
                        Dim cCmb As String = .TextMatrix(nr, 5)
                        nEsito = 0
                        vl2 = care
                        ' vl2 starts as the row code, and whatever it holds after LoadRecordBatch
                        ' goes to column 1. The description loop further down overwrites that
                        ' column for every non-blank code.
                        RecordLookup.LoadRecordBatch(care, vl2, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), nEsito, "", True)
                        .TextMatrix(nr, 1) = vl2
                    Else
                        ' A blank code clears columns 0 to 5, including the column 5 value from
                        ' the first phase. Column 6 then follows AppState.IsAutoSave.
                        .TextMatrix(nr, 0) = StringTable.GetString2(480)
                        .TextMatrix(nr, 1) = StringTable.GetString2(480)
                        .TextMatrix(nr, 2) = StringTable.GetString2(480)
                        .TextMatrix(nr, 3) = StringTable.GetString2(480)
                        .TextMatrix(nr, 4) = StringTable.GetString2(480)
                        .TextMatrix(nr, 5) = StringTable.GetString2(480)
                        If AppState.IsAutoSave Then
                            .TextMatrix(nr, 6) = StringTable.GetString2(8578)
                        Else
                            .TextMatrix(nr, 6) = StringTable.GetString2(1580)
                        End If
                    End If
                End With
            Next

            sx_Select(BatchRunner.Setting144)
            sx_Close()

            ' Only a ModeFlag equal to string 64 shows frameElenchi and refreshes the status bar;
            ' any other value, blank included, hides the frame.
            If ModeFlag = StringTable.GetString2(64) Then
                frameElenchi.Visible = True
                lblTipoDoc.Text = StringTable.GetString2(106494)
                UpdateStatusBar()
            Else
                frameElenchi.Visible = False
            End If

            nEsito = 0
            ' The second routing call uses RowIndex and follows the same exit rule when the result
            ' is 3.
            ModeRouter.ApplyMode(RowIndex, nEsito, StringTable.GetString2(480))
            If nEsito = 3 Then
                sx_CloseAll()
                IsConfirmed = True
                Me.Close()
                Exit Sub
            End If

            sx_Select(BatchRunner.Setting144)
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
            If sx_Seek(ccRicerca) = 0 Then
                sx_CloseAll()
                Dim frmMsg2 As New MessageDialog
                frmMsg2.lblTesto.Text = StringTable.GetString2(498508) & AmountFormatter.NormalizeTextSafe(ccRicerca)
                frmMsg2.ShowDialog()
                HasDeferredRates = True
                HasAttachment = True
                IsConfirmed = True
                Me.Close()
                Exit Sub
            End If
            ClientAddress = AmountFormatter.NormalizeText(sx_GetString(StringTable.GetString2(135010)))
            lblProtIVA_1.Text = ClientAddress
            lblRegIVA_1.Text = Str(RowIndex - AppState.HeaderRowHeight).Trim

            ProgressLabel12.Text = AmountFormatter.NormalizeTextSafe(ccRicerca)
            txtDeskFV.Text = sx_GetString(StringTable.GetString2(132866)).TrimEnd()

            ' Same layout as the purchase side: the code sits at characters 1–7 and the encoded
            ' total at 8–16.
            cAli = sx_GetString(StringTable.GetString2(318612))
            txtCodCliente.Text = Mid(cAli, 1, 7)
            txtTotMaskFV.Text = AmountFormatter.FormatDecimal(Val(AmountFormatter.DecodeAmountText(Mid(cAli, 8, 9))), 2)

            ' Mirrors the FlexFA loop for FlexFV, with the same column mapping, the same
            ' position-29 choice and the same clearing of blank rows.
            For ni = 1 To 9
                Dim nr As Short = ni - 1
                sx_Select(BatchRunner.Setting144)
                cAli = sx_GetString(StringTable.GetString2(113250) & Trim(Str(ni)))
                care = Mid(cAli, 1, 7)
                With FlexFV
                    If Not care.Trim = "" Then
                        .TextMatrix(nr, 0) = Mid(cAli, 1, 7)
                        nImp1 = AmountFormatter.DecodeAmountText(Mid(cAli, 8, 9))
                        .TextMatrix(nr, 2) = AmountFormatter.FormatDecimal(Val(nImp1), 2)
                        SD1 = sx_GetString(StringTable.GetString2(135162) & Trim(Str(ni))).Trim
                        If Val(SD1) Then
                            imp2 = AmountFormatter.DecodeAmountText(Mid(cAli, 20, 9))
                            .TextMatrix(nr, 3) = SD1
                            .TextMatrix(nr, 4) = AmountFormatter.FormatDecimal(Val(imp2), 2)
                        Else
                            Dim yy1 As String
                            yy1 = Mid(cAli, 20, 9)
                            .TextMatrix(nr, 3) = SD1
                            .TextMatrix(nr, 4) = yy1
                        End If
                        Dim vl1 As String = Mid(cAli, 29, 1)
                        If vl1 = StringTable.GetString2(106) Then
                            .TextMatrix(nr, 6) = StringTable.GetString2(8578)
                        Else
                            .TextMatrix(nr, 6) = StringTable.GetString2(1580)
                        End If
                        nEsito = 0
                        vl2 = care
                        RecordLookup.LoadRecordBatch(care, vl2, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), nEsito, "", True)
                        .TextMatrix(nr, 1) = vl2
                    Else
                        .TextMatrix(nr, 0) = StringTable.GetString2(480)
                        .TextMatrix(nr, 1) = StringTable.GetString2(480)
                        .TextMatrix(nr, 2) = StringTable.GetString2(480)
                        .TextMatrix(nr, 3) = StringTable.GetString2(480)
                        .TextMatrix(nr, 4) = StringTable.GetString2(480)
                        .TextMatrix(nr, 5) = StringTable.GetString2(480)
                        If AppState.IsAutoSave Then
                            .TextMatrix(nr, 6) = StringTable.GetString2(8578)
                        Else
                            .TextMatrix(nr, 6) = StringTable.GetString2(1580)
                        End If
                    End If
                End With
            Next

            sx_Select(BatchRunner.Setting144)
            sx_Close()

            ' cConto goes to the lookup and is then written back to mskConto, so any change the
            ' lookup makes to it reaches both the mask and the seek below.
            RecordLookup.FindRecord(cConto, cCodTrovato, cDescTrovata, True)
            mskConto.Text = cConto
            mskDeskConto.Text = cDescTrovata
            If BatchRunner.RunOrderedPageBatch("", True) Then
                ' A missing account leaves both identifiers blank, yet the label is still built
                ' from the two empty parts. If the table does not open, both keep their initial
                ' empty values.
                If sx_Seek(cConto) <> 0 Then
                    cPartitaIva = sx_GetString(StringTable.GetString2(31592))
                    cCodFis = sx_GetString(StringTable.GetString2(31600))
                Else
                    cCodFis = ""
                    cPartitaIva = ""
                End If
                sx_Close()
            End If
            lblPartitaIVA.Text = StringTable.GetString2(485872) & cCodFis & StringTable.GetString2(498572) & cPartitaIva

            cCodice = txtCodCliente.Text
            RecordLookup.FindRecord(cCodice, cCodTrovato, cDescTrovata, True)
            txtCodCliente.Text = cCodice
            txtDeskCliente.Text = cDescTrovata

            ' Column 1 of each grid is rebuilt from the code in column 0 for rows 0 to 8. Rows
            ' with a blank code keep what the loading loops wrote, and FlexGC row 9 is not
            ' revisited here.
            Dim h As Integer
            With FlexFA
                For h = 0 To 8
                    cCodice = .TextMatrix(h, 0).Trim
                    If cCodice <> "" Then
                        RecordLookup.FindRecord(cCodice, cCodTrovato, cDescTrovata, True)
                        .TextMatrix(h, 1) = cDescTrovata
                    End If
                Next
            End With
            With FlexFV
                For h = 0 To 8
                    cCodice = .TextMatrix(h, 0).Trim
                    If cCodice <> "" Then
                        RecordLookup.FindRecord(cCodice, cCodTrovato, cDescTrovata, True)
                        .TextMatrix(h, 1) = cDescTrovata
                    End If
                Next
            End With
            With FlexGC
                For h = 0 To 8
                    cCodice = .TextMatrix(h, 0).Trim
                    If cCodice <> "" Then
                        RecordLookup.FindRecord(cCodice, cCodTrovato, cDescTrovata, True)
                        .TextMatrix(h, 1) = cDescTrovata
                    End If
                Next
            End With

            RecordLookup.FindRecord(CurrentIvaCodeAcq, cCodTrovato, cDescTrovata, True)
            txtDeskIVAACQ.Text = cDescTrovata
            RecordLookup.FindRecord(CurrentIvaCodeVen, cCodTrovato, cDescTrovata, True)
            txtDeskIVAVEN.Text = cDescTrovata

            ' Closes the area opened at the start, then sets the masks again from the first-phase
            ' values.
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            sx_Close()
            mskDataReg.Text = DataRegistrazione
            mskDataDoc.Text = DataDocumento

            AttachmentPath2 = ""
            ' The attachment buttons appear only when the first record's attachment path is
            ' non-blank.
            If Trim(AttachmentPath) = "" Then
                cmdEraseAllegato.Visible = False
                cmdShowAllegato.Visible = False
            Else
                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True
            End If
            ' A non-blank Remarks value is the key into the accrual table. chkRatei is checked
            ' whenever that table opens, even if the key is not found, and is left unchanged when
            ' the table fails to open.
            If Remarks <> "" Then
                If BatchRunner.OpenReportExtraColumnXTable("", True) Then
                    If sx_Seek(Remarks) <> 0 Then
                        For ni = 1 To 9
                            data1 = sx_GetString(StringTable.GetString2(322452) & Trim(Str(ni)))
                            datafatt = sx_GetString(StringTable.GetString2(322466) & Trim(Str(ni)))
                            ' For each of the nine accrual rows, a blank start falls back to
                            ' cDataReg, which now holds the third record's value rather than the
                            ' first's. A blank end shows AppState.CurrencySymbol.
                            If Trim(data1) <> "" Then
                                dRateoInizio = Mid(data1, 1, 2) & StringTable.GetString2(666) & Mid(data1, 3, 2) & StringTable.GetString2(666) & Mid(data1, 5, 4)
                            Else
                                dRateoInizio = Mid(cDataReg, 1, 2) & StringTable.GetString2(666) & Mid(cDataReg, 3, 2) & StringTable.GetString2(666) & Mid(cDataReg, 5, 4)
                            End If
                            If Trim(datafatt) <> "" Then
                                dRateoFine = Mid(datafatt, 1, 2) & StringTable.GetString2(666) & Mid(datafatt, 3, 2) & StringTable.GetString2(666) & Mid(datafatt, 5, 4)
                            Else
                                dRateoFine = AppState.CurrencySymbol
                            End If
                            FlexRatei.TextMatrix(ni - 1, 3) = dRateoInizio
                            FlexRatei.TextMatrix(ni - 1, 4) = dRateoFine
                        Next
                    Else
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(490718), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                    sx_Close()
                    chkRatei.Checked = True
                End If
            Else
                chkRatei.Checked = False
            End If
            ' RecalculateRates runs only inside the branch where the first table opened, after
            ' FlexRatei and chkRatei have been set.
            RecalculateRates()
        End If

        ' Reached after a full load and also when the first table failed to open; the early exits
        ' above skip it.
        SwitchOperationMode(True)
    End Sub

End Class
End Namespace
