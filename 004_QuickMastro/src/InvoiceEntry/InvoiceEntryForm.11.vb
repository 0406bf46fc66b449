' Validates the invoice entry form and posts it as a purchase movement, a sales movement and an
' analytic (GC) movement through ApolloAPI. Header fields and the three nine-row grids (FlexFA,
' FlexFV, FlexGC) are checked and copied into fixed-width layouts, and any failed check leaves
' through Exit Sub. The three movement codes come from RatePeriods(0..2). The purchase and sales
' headers are each followed by a record in the Setting144 table that carries the next progressive
' number. The same codes also link the installment save, the optional VAT register rows and the
' final archive export. Every account line written is gathered into one list, and account balances
' are updated from it in a single call near the end.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports ApolloFormatting
Imports Formatting
Imports SessionState

Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' Reports its outcome through bPosted, which is set to False early and to True only on the
    ''' last statement. Any Exit Sub, whether after a validation message or a failed table open,
    ''' returns with bPosted still False.
    ''' </summary>
    Private Sub PostInvoiceJournal(ByRef bPosted As Boolean)
        ' The two VAT account codes are stored in fields before any check runs, so they follow the
        ' text boxes even when the posting is rejected. They become the account of the VAT line on
        ' the purchase side and the sales side.
        _fiscalCode = txtCodIVAACQ.Text.Trim
        _salesVatCode = txtCodIVAVEN.Text.Trim

        bPosted = False

        ' The grouping marker is written into both movement headers. Later it is compared with
        ' another table string to decide whether VAT register rows are appended.
        Dim sMovRagg As String = StringTable.GetString2(396)
        Dim sNota As String = ""
        Dim dPerc As Decimal
        Dim dImpIva As Decimal
        Dim dAliquota As Decimal
        Dim dBaseImp As Decimal
        Dim nRow As Integer
        Dim sTipoFT As String
        Dim sDataRegIva As String
        Dim cCausSpese As String
        Dim dSomAvere As Decimal
        Dim dSomDare As Decimal
        Dim dTotVendita As Decimal
        Dim dImpLedger As Decimal
        Dim dImpCredit As Decimal
        Dim dSconto As Decimal
        Dim sCodPart As String
        Dim sDescRiga As String
        Dim sCategPartita As String
        Dim sNumDocEle As String = ""
        Dim nPst As Integer
        Dim sCodIva As String
        Dim sCodAli As String
        Dim sDareAvere As String
        Dim sImpDare As String
        Dim dImpDare As Decimal
        Dim sConto As String
        Dim sDataDoc As String
        Dim sDataReg As String
        Dim sNumRegFa As String
        Dim nEsito As Integer
        Dim dImporto As Decimal
        Dim i As Integer
        Dim iCurRow As Integer
        Dim sDeskFv As String
        Dim sDeskOp As String
        Dim sDataIva As String
        Dim sTempDoc As String
        Dim sAnnoFE As String
        Dim dTot As Decimal
        ' Gets one classConti for each non-blank account line written in any of the three
        ' movements. The balances are then updated from this list in one call after all records
        ' are written.
        Dim allConti As List(Of classConti) = New List(Of classConti)

        ' Slots 1 to 9 are used and slot 0 stays empty. Grid row r goes into slot r+1, so for FA
        ' and FV the slot number equals the numeric suffix of the line fields written later.
        Dim rowsGC(9) As Accounting.RecordExporter.FixedCharLayoutOne
        Dim sCod(9) As String
        Dim sCod1(9) As String
        Dim rowsFA(9) As Accounting.RecordExporter.FixedCharLayoutOne
        Dim rowsFV(9) As Accounting.RecordExporter.FixedCharLayoutOne
        ' Holds the per-line text written beside each FA account line. The doc-type prefix is
        ' added here, not in Part7, so Part7 of FA keeps the bare column 5 text.
        Dim sCodClixFor(9) As Object

        ' Runs before the grids are copied in, so its settings survive only in parts the loops
        ' below do not assign. Part6 of rowsFA and rowsFV, for example, is read later but never
        ' assigned in this method.
        Call ApplyCharFormatting(rowsFA, rowsFV)
        Call UpdateAccruals()
        ' Cleared here. Near the end it is trimmed and, if anything in between has filled it, used
        ' as a seek key for a record to delete when chkRatei is unchecked.
        _fileDescription = ""
        Dim nCheck As Short

        If mskNumFT.Text = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim oDateFmt As DateFormatter
        Dim sContoPagam As String
        Dim dTotOpFor As Decimal
        Dim dTotCliFor As Decimal
        Dim sTemp As String
        Dim dTotCliForIva As Decimal
        Dim dTotCliForBase As Decimal
        Dim dTotOpIva As Decimal
        Dim dTotOpBeni As Decimal
        Dim dTotDareGc As Decimal
        Dim dTotAvereGc As Decimal
        Dim sNote As String
        Dim sCodCliOk As String
        Dim sCodCliInLavorazione As String
        Dim sCodCliRegOk As String
        Dim oConto As classConti
        Dim sMeseIva As String
        Dim sDeskGc As String
        Dim sImpManuale As String

        Dim nRiga As Integer
        ' A FlexFA row with an account in column 0 but an empty column 3 stops the posting. Str
        ' adds a leading sign space, so row 2 appears as " 2" inside the message.
        For nRiga = 0 To 8
            If FlexFA.TextMatrix(nRiga, 0).Trim <> "" And FlexFA.TextMatrix(nRiga, 3).Trim = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491766) & Str(nRiga) & StringTable.GetString2(491818), vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If
        Next

        ' The three date boxes are reformatted in place with the same format string, so the fixed
        ' character positions used later (1-2, 4-5, 7-10) line up.
        oDateFmt = New DateFormatter()
        mskDataDoc.Text = oDateFmt.Format(mskDataDoc.Text, StringTable.GetString2(1090))
        mskDataReg.Text = oDateFmt.Format(mskDataReg.Text, StringTable.GetString2(1090))
        txtDataIVA.Text = oDateFmt.Format(txtDataIVA.Text, StringTable.GetString2(1090))

        ' With frameElenchi hidden, the year is taken from characters 7-10 of the VAT date, so
        ' "dd/mm/yyyy" gives "yyyy". Padding with seven spaces gives Mid enough characters on
        ' short text, which then yields blanks instead of a short result.
        If frameElenchi.Visible = False Then
            sAnnoFE = Mid(txtDataIVA.Text & Space(7), 7, 4)
        Else
            sAnnoFE = txtAnnoFatRif.Text
        End If

        ' If both dates are invalid, the document-date message overwrites the registration-date
        ' one, and focus ends on mskDataDoc. One dialog is shown either way.
        If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then
            Dim odMSG As New Dialogs.MessageDialog
            If IsDate(mskDataReg.Text) = False Then
                odMSG.lblTesto.Text = StringTable.GetString2(491850)
                mskDataReg.Focus()
            End If
            If IsDate(mskDataDoc.Text) = False Then
                odMSG.lblTesto.Text = StringTable.GetString2(491976)
                mskDataDoc.Focus()
            End If
            odMSG.ShowDialog()
            Exit Sub
        End If

        ' From here on DocumentDate holds the document date and DateText the registration date.
        ' The header records build sDataReg from DocumentDate and sDataDoc from DateText.
        DocumentDate = mskDataDoc.Text
        DateText = mskDataReg.Text
        Calculations.DateChecks.CheckAgainstConfiguredDates(DateText, nCheck)
        ' Result 3 of the configured-date check blocks only interactive entry. While importing or
        ' loading, the same result is let through.
        If nCheck = 3 And IsImporting = False And IsLoading2 = False Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492098), vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' nCheck is reused as the output of the comparison of document date with registration
        ' date. A result of 1 stops the posting.
        Calculations.DateChecks.IsSecondDateEarlier(DocumentDate, DateText, nCheck)
        If nCheck = 1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(324182), vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The main account must be at least 7 characters after trimming. Seven is the width of the
        ' account slot in every fixed-width line written below.
        If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492538), vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The first FA row's account gets the same 7-character rule. Empty lower rows are allowed.
        sContoPagam = FlexFA.TextMatrix(0, 0).Trim
        If sContoPagam = "" Or Len(sContoPagam) < 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492628), vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        sTempDoc = mskDataReg.Text
        sDataIva = txtDataIVA.Text

        ' The same comparison is applied to registration date against VAT date, again stopping on
        ' 1.
        Calculations.DateChecks.IsSecondDateEarlier(sTempDoc, sDataIva, nCheck)
        If nCheck = 1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(497830), vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        sDeskOp = mskDeskOp.Text
        sDeskFv = txtDeskFV.Text

        dTotOpFor = 0
        dTotCliFor = 0
        'parammetri matrice
        For iCurRow = 0 To 8
            ' Column 0 is the account and column 2 the decoded amount. Column 3 holds a code, kept
            ' both in Part3 and in sCod for the later VAT checks.
            rowsFA(iCurRow + 1).Part1 = FlexFA.TextMatrix(iCurRow, 0)
            rowsFA(iCurRow + 1).Part2 = AmountFormatter.DecodeAmountText(FlexFA.TextMatrix(iCurRow, 2))
            rowsFA(iCurRow + 1).Part3 = FlexFA.TextMatrix(iCurRow, 3)
            sCod(iCurRow + 1) = FlexFA.TextMatrix(iCurRow, 3)
            ' Val of a blank or non-numeric code is 0. In that case column 4 is kept as typed;
            ' otherwise it is decoded as an amount.
            If Val(sCod(iCurRow + 1)) = 0 Then
                rowsFA(iCurRow + 1).Part4 = FlexFA.TextMatrix(iCurRow, 4)
            Else
                sTemp = AmountFormatter.DecodeAmountText(FlexFA.TextMatrix(iCurRow, 4))
                rowsFA(iCurRow + 1).Part4 = sTemp
            End If
            ' Part5 gets one of two one-character markers, depending on whether column 6 contains
            ' the reference text.
            If FlexFA.TextMatrix(iCurRow, 6).Contains(StringTable.GetString2(8578)) Then
                rowsFA(iCurRow + 1).Part5 = StringTable.GetString2(106)
            Else
                rowsFA(iCurRow + 1).Part5 = StringTable.GetString2(360)
            End If
            rowsFA(iCurRow + 1).Part7 = FlexFA.TextMatrix(iCurRow, 5)
            ' New String turns the character layout back into text. Only rows with an account get
            ' the DefaultDocType prefix and separator before the column 5 text.
            If Trim(New String(rowsFA(iCurRow + 1).Part1)) <> "" Then
                sCodClixFor(iCurRow + 1) = DefaultDocType & StringTable.GetString2(501044) & FlexFA.TextMatrix(iCurRow, 5)
            Else
                sCodClixFor(iCurRow + 1) = FlexFA.TextMatrix(iCurRow, 5)
            End If
        Next

        ' FV rows are mapped the same way as FA. The difference is that the doc-type prefix is
        ' stored in Part7 itself, so every later use of FV Part7 carries it.
        For iCurRow = 0 To 8
            rowsFV(iCurRow + 1).Part1 = FlexFV.TextMatrix(iCurRow, 0)
            rowsFV(iCurRow + 1).Part2 = AmountFormatter.DecodeAmountText(FlexFV.TextMatrix(iCurRow, 2))
            rowsFV(iCurRow + 1).Part3 = FlexFV.TextMatrix(iCurRow, 3)
            sCod1(iCurRow + 1) = FlexFV.TextMatrix(iCurRow, 3)
            If Val(sCod1(iCurRow + 1)) = 0 Then
                rowsFV(iCurRow + 1).Part4 = FlexFV.TextMatrix(iCurRow, 4)
            Else
                rowsFV(iCurRow + 1).Part4 = AmountFormatter.DecodeAmountText(FlexFV.TextMatrix(iCurRow, 4))
            End If

            If FlexFV.TextMatrix(iCurRow, 6).Contains(StringTable.GetString2(8578)) Then
                rowsFV(iCurRow + 1).Part5 = StringTable.GetString2(106)
            Else
                rowsFV(iCurRow + 1).Part5 = StringTable.GetString2(360)
            End If

            If Trim(New String(rowsFV(iCurRow + 1).Part1)) <> "" Then
                rowsFV(iCurRow + 1).Part7 = DefaultDocType & StringTable.GetString2(501044) & Trim(FlexFV.TextMatrix(iCurRow, 5))
            Else
                rowsFV(iCurRow + 1).Part7 = Trim(FlexFV.TextMatrix(iCurRow, 5))
            End If
        Next

        dTotCliForIva = 0
        dTotCliForBase = 0
        dTotOpIva = 0
        dTotOpBeni = 0
        For i = 1 To 9
            ' Each FV base amount, rounded to cents, must not exceed AppState.Increment. The limit
            ' is appended to the message.
            If Math.Round(Val(New String(rowsFV(i).Part2)), 2) > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, vbExclamation + vbOKOnly, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' Tax from Part4 is summed only for rows whose code is non-zero, while every row's
            ' base is summed. For example, rows (base 100.00, tax 22.00, code set) and (base
            ' 50.00, code 0) give dTotCliForBase 150.00 and dTotCliForIva 22.00.
            If Val(New String(rowsFV(i).Part3)) <> 0 Then
                'prendo imposta
                dImporto = Math.Round(Val(New String(rowsFV(i).Part4)), 2)
                dTotCliForIva = Math.Round(dTotCliForIva + dImporto, 2)
            End If
            'prendo imponibile
            dTotCliForBase = dTotCliForBase + Math.Round(Val(New String(rowsFV(i).Part2)), 2)
        Next

        'controllo del totale fattura cliente fornitore
        dTot = Math.Round(Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text)), 2)
        If dTot < 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), vbExclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' FA totals follow the same rule as FV, with sCod deciding whether a row's tax counts.
        ' dTotOpIva + dTotOpBeni is later compared with the invoice total.
        For i = 1 To 9
            If Math.Round(Val(New String(rowsFA(i).Part2)), 2) > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, vbExclamation + vbOKOnly, StringTable.GetString2(1720))
                Exit Sub
            End If
            If Val(sCod(i)) <> 0 Then
                dImporto = Math.Round(Val(New String(rowsFA(i).Part4)), 2)
                dTotOpIva = Math.Round(dTotOpIva + dImporto, 2)
            End If

            dTotOpBeni = dTotOpBeni + Math.Round(Val(New String(rowsFA(i).Part2)), 2)
        Next

        'totale dare gc
        dTotDareGc = 0
        dTotAvereGc = 0
        For iCurRow = 0 To 8
            ' GC column 2 is the debit and column 3 the credit. Both sums are rounded at every
            ' step so they can be compared exactly.
            Dim dDareGc As Decimal = Val(AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(iCurRow, 2)))
            Dim dAvereGc As Decimal = Val(AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(iCurRow, 3)))
            dTotDareGc = Math.Round(dTotDareGc + dDareGc, 2)
            dTotAvereGc = Math.Round(dTotAvereGc + dAvereGc, 2)
        Next

        ' An unbalanced GC grid stops the posting, and the message shows the difference. Debit
        ' 120.00 against credit 100.00 shows " 20" through Str.
        If dTotDareGc <> dTotAvereGc Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(501082) & Str(dTotDareGc - dTotAvereGc) & StringTable.GetString2(501164), vbInformation, StringTable.GetString2(1720))
            Exit Sub
        End If

        If dTot > AppState.Increment Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If

        'totale fattura
        If Math.Round(dTotOpIva + dTotOpBeni, 2) <> Math.Round(dTot, 2) Then
            Dim dDiff As Decimal = Math.Round(dTot - (dTotOpIva + dTotOpBeni), 2)
            Dim sDiff As String = StringTable.GetString2(497956) & dDiff
            Dim frmPopup As New MessageDialogs.MessagePopupForm
            frmPopup.lblTesto.Text = StringTable.GetString2(324728) & sDiff & StringTable.GetString2(498038)
            frmPopup.ShowDialog()
            nEsito = frmPopup.CloseCode
            frmPopup.Close()
            ' CloseCode 27 asks whether to abandon the whole form, which closes all tables and the
            ' form on Yes. If the answer is No, the next test exits anyway, because only CloseCode
            ' 118 lets the posting continue past a mismatch.
            If nEsito = 27 Then
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                    ApolloAPI.sx_CloseAll()
                    Me.Visible = False
                    Close()
                    Exit Sub
                End If
            End If
            If nEsito <> 118 Then
                Exit Sub
            End If
        End If

        ' SearchText is emptied for the PostEntries call and restored afterwards. On failure the
        ' method leaves before the restore, so SearchText stays empty.
        sNote = SearchText

        SearchText = ""
        If PostEntries(False) = False Then
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If
        SearchText = sNote

        ' When no search text is set and the attachment file exists, a new progressive number is
        ' generated for the note. Otherwise the search text itself becomes the note.
        If Trim(SearchText) = "" AndAlso File.Exists(AttachmentName) AndAlso Trim(AttachmentName) <> "" Then
            sNota = AmountTools.AppHelpers.NextProgressiveNumber()
        Else
            sNota = SearchText
        End If

        AppState.LastRunStamp = mskDataReg.Text
        'apertura file
        If Data.BatchRunner.OpenTable(StringTable.GetString2(70), True) = False Then
            ApolloAPI.sx_CloseAll()
            Me.Visible = False
            Close()
            Exit Sub
        End If

        ' The three codes key the three movements: the first for purchase, the second for sales,
        ' the third for GC. The first also keys the VAT register rows, the installments and the
        ' archive list.
        sCodCliOk = AmountFormatter.NormalizeTextSafe(RatePeriods(0))
        sCodCliInLavorazione = AmountFormatter.NormalizeTextSafe(RatePeriods(1))
        sCodCliRegOk = AmountFormatter.NormalizeTextSafe(RatePeriods(2))

        sNumRegFa = AmountFormatter.FormatNumberText(sCodCliOk)

        ' Appends an empty record, which the sx_Replace calls below fill field by field.
        ApolloAPI.sx_AppendBlank()

        ' Dates become eight characters without separators by taking positions 1-2, 4-5 and 7-10,
        ' so "dd/mm/yyyy" gives "ddmmyyyy".
        sDataReg = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
        sDataDoc = Mid(DateText, 1, 2) & Mid(DateText, 4, 2) & Mid(DateText, 7, 4)
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sCodCliOk)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDeskOp))
        ' The type field joins a fixed prefix with the fifth character of DefaultDocType. Padding
        ' gives a space when the type is shorter than five characters, and Trim then drops it.
        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(59224) & Mid(DefaultDocType & Space(5), 5, 1))))
        ' The grouping marker is padded with two spaces here, while the sales header writes it
        ' without padding.
        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sMovRagg & Space(2)))
        ' The note field is blanked only when the attachment was removed and no name remains. In
        ' every other case it gets sNota.
        If Trim(AttachmentName) = "" And _attachmentRemoved = True Then
            ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))
        Else
            ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(sNota))
        End If

        'Imponibile (cliente/fornitore)
        sConto = Mid(mskConto.Text & Space(7), 1, 7)
        dImpDare = Math.Round(dTotOpIva + dTotOpBeni, 2)
        sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dImpDare, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(_deskState & Space(1), 1, 1)
        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere))

        ' The padded code of an empty account is seven spaces, which trims to blank. Empty lines
        ' are therefore never added to the balance list.
        oConto = New classConti
        With oConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = dImpDare
            If .sCodice.Trim <> "" Then
                allConti.Add(oConto)
            End If
        End With

        'righe contabile
        For i = 1 To 9
            sConto = Mid(New String(rowsFA(i).Part1) & Space(7), 1, 7)
            sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rowsFA(i).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(New String(rowsFA(i).Part6) & Space(1), 1, 1)
            sCodAli = Mid(New String(rowsFA(i).Part7) & Space(14), 1, 14)
            sCodIva = Mid(New String(rowsFA(i).Part5) & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere & sCodAli & sCodIva))
            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sCodClixFor(i)))

            oConto = New classConti
            With oConto
                .sCodice = sConto
                .sDareAvere = sDareAvere
                ' The balance amount is Val of the raw Part2 text, not the rounded or formatted
                ' figure used in the line.
                .dImporto = Val(New String(rowsFA(i).Part2))
                If .sCodice.Trim <> "" Then
                    allConti.Add(oConto)
                End If
            End With
        Next

        ' The VAT line uses the _fiscalCode account, the FA tax total, the side from
        ' _decimalSeparator and the operator description in the 14-character slot.
        sConto = Mid(_fiscalCode & Space(7), 1, 7)
        sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dTotOpIva, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(_decimalSeparator & Space(1), 1, 1)
        sCodAli = Mid(sDeskOp & Space(14), 1, 14)
        sCodIva = StringTable.GetString2(360)
        ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere & sCodAli & sCodIva))

        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), RateCount)

        oConto = New classConti
        With oConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = dTotOpIva
            If .sCodice.Trim <> "" Then
                allConti.Add(oConto)
            End If
        End With

        ' The routing number is RateCount plus AppState.HeaderRowHeight. If ApplyMode returns 3,
        ' all tables are closed and the method exits after the purchase header has already been
        ' filled.
        NextDebitNumber = RateCount + AppState.HeaderRowHeight
        nPst = 0
        ModeRouting.ModeRouter.ApplyMode(NextDebitNumber, nPst, StringTable.GetString2(70))
        If nPst = 3 Then
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If

        ' Moves to the last Setting144 record. When the cursor is at end of file there, a batch
        ' runs and one of four counters is read from record 1, chosen by the routing number 17 to
        ' 20, minus 1. Otherwise the number comes from the last record.
        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_GoBottom()
        Dim sTmp4 As String
        If ApolloAPI.sx_Eof() <> 0 Then
            Data.BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            Select Case NextDebitNumber
                Case 17
                    sNumDocEle = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453582)) - 1))
                Case 18
                    sNumDocEle = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453602)) - 1))
                Case 19
                    sNumDocEle = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453622)) - 1))
                Case 20
                    sNumDocEle = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453642)) - 1))
            End Select
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        Else
            sTmp4 = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
            sNumDocEle = AmountFormatter.NormalizeText(sTmp4)
        End If
        ' Adds one to the number. A last value of 41 gives "42". If the routing number falls
        ' outside 17-20 on the empty path, sNumDocEle stays "", so Val gives 0 and the result is
        ' "1".
        sNumDocEle = Str(Val(sNumDocEle) + 1).Trim

        'salvo data registrazione iva nel movimento
        sMeseIva = ""
        ' When the VAT year is later than the registration year, the VAT month is shifted by 12
        ' and formatted, so month 01 of the following year becomes 13. Otherwise the two month
        ' characters are copied as typed.
        If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
            sMeseIva = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
        Else
            sMeseIva = Mid(txtDataIVA.Text, 4, 2)
        End If

        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_AppendBlank()

        ' In this record the second date comes from the VAT date rather than the registration
        ' date.
        sDataReg = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
        sDataDoc = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)

        ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sNumDocEle)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sCodCliOk)))
        ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDeskOp))
        ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMeseIva))
        ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(sAnnoFE))

        sConto = Mid(mskConto.Text & Space(7), 1, 7)
        dImpDare = Math.Round(dTotOpIva + dTotOpBeni, 2)
        sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dImpDare, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(_deskState & Space(1), 1, 1)

        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere))

        ' The detailed purchase lines are 7 account + 9 amount + 3 code + 9 tax + 1 + 1 + 14
        ' description = 44 characters. The row's code also goes into a separate 6-character field
        ' with the same suffix.
        For i = 1 To 9
            sConto = Mid(New String(rowsFA(i).Part1) & Space(7), 1, 7)
            sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rowsFA(i).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(Trim(New String(rowsFA(i).Part3)) & Space(3), 1, 3)
            'imposta
            If Val(sCod(i)) = 0 And Val(New String(rowsFA(i).Part4)) = 0 Then
                sCodAli = Mid(Trim(New String(rowsFA(i).Part4)) & Space(9), 1, 9)
            Else
                sCodAli = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rowsFA(i).Part4), 9)) & Space(9), 1, 9)
            End If

            sCodIva = Mid(New String(rowsFA(i).Part5) & Space(1), 1, 1)
            sCategPartita = Mid(New String(rowsFA(i).Part6) & Space(1), 1, 1)
            sDescRiga = Mid(New String(rowsFA(i).Part7) & Space(14), 1, 14)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere & sCodAli & sCodIva & sCategPartita & sDescRiga))
            sCodPart = Mid(Trim(sCod(i)) & Space(6), 1, 6)
            ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sCodPart))
        Next

        ' Commits the purchase-side records before the Setting144 cursor is closed. The sales side
        ' reselects that table and appends again.
        ApolloAPI.sx_Commit()

        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_Close()

        If Trim(sNota) <> "" Then
            ' In VB And binds tighter than Or. The document is therefore saved when the attachment
            ' was removed and no name remains, or when a name is present, and in both cases only
            ' if the note is non-blank.
            If Trim(AttachmentName) = "" And _attachmentRemoved = True Or Trim(AttachmentName) <> "" Then
                AmountTools.AppHelpers.SaveDocument(AttachmentName, sNota)
            End If
        End If
        Dim sContoLedger As String
        ' dTotCliFor is still 0 at this point, so the credit is 0 and the ledger amount is the
        ' total minus FA tax. For example, total 122.00 with tax 22.00 posts 100.00.
        If AppState.CacheMinutes = 4 Then
            dSconto = 0
            dImpCredit = dTotCliFor
            dImpLedger = dTot - dTotOpIva + dTotCliFor
            sContoLedger = mskConto.Text
            ClinicLedger.LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(sCodCliOk), DefaultDocType, sContoLedger, _deskState, dImpLedger, dImpCredit, 0, dSconto, 0, 0, 0)
        End If

        ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
        ' The Mid statement overwrites the first three characters of the sales description with
        ' those of the operator description, and only when it is non-blank.
        If sDeskFv <> "" Then Mid(sDeskFv, 1, 3) = Mid(mskDeskOp.Text, 1, 3)
        ApolloAPI.sx_AppendBlank()

        sDataReg = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
        sDataDoc = Mid(DateText, 1, 2) & Mid(DateText, 4, 2) & Mid(DateText, 7, 4)

        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sCodCliInLavorazione)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDeskFv))
        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(132828) & Mid(DefaultDocType & Space(5), 5, 1))))
        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sMovRagg))

        ' The sales total is FV tax plus FV base. With base 150.00 and tax 22.00 it gives 172.00,
        ' placed on the customer account with the side from _altDeskState.
        dTotVendita = Math.Round(dTotCliForIva + dTotCliForBase, 2)
        sConto = Mid(txtCodCliente.Text & Space(7), 1, 7)
        sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dTotVendita, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(_altDeskState & Space(1), 1, 1)

        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere))

        oConto = New classConti
        With oConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = dTotVendita
            If .sCodice.Trim <> "" Then
                allConti.Add(oConto)
            End If
        End With

        'righe contabile cliente/fornitore con imponibile
        For i = 1 To 9
            sConto = Mid(New String(rowsFV(i).Part1) & Space(7), 1, 7)
            sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rowsFV(i).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(New String(rowsFV(i).Part6) & Space(1), 1, 1)
            sCodAli = Mid(New String(rowsFV(i).Part7) & Space(14), 1, 14)
            sCodIva = Mid(New String(rowsFV(i).Part5) & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere & sCodAli & sCodIva))
            ' The paired per-line field gets FV Part7, which already carries the doc-type prefix
            ' added when the grid was copied.
            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(New String(rowsFV(i).Part7)))

            oConto = New classConti
            With oConto
                .sCodice = sConto
                .sDareAvere = sDareAvere
                .dImporto = Val(New String(rowsFV(i).Part2))
                If .sCodice.Trim <> "" Then
                    allConti.Add(oConto)
                End If
            End With
        Next

        ' The sales VAT line uses _salesVatCode, the FV tax total, _altSeparator and the adjusted
        ' sales description.
        sConto = Mid(_salesVatCode & Space(7), 1, 7)
        sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dTotCliForIva, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(_altSeparator & Space(1), 1, 1)
        sCodAli = Mid(sDeskFv & Space(14), 1, 14)
        sCodIva = StringTable.GetString2(360)
        ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere & sCodAli & sCodIva))

        oConto = New classConti
        With oConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = dTotCliForIva
            If .sCodice.Trim <> "" Then
                allConti.Add(oConto)
            End If
        End With

        ' The sales routing number follows the purchase rule with SalesRateCount. Its counters on
        ' the empty-table path are chosen by values 21 to 24.
        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), SalesRateCount)
        NextCreditNumber = SalesRateCount + AppState.HeaderRowHeight
        nPst = 0
        ModeRouting.ModeRouter.ApplyMode(NextCreditNumber, nPst, StringTable.GetString2(70))
        If nPst = 3 Then
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If

        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_GoBottom()
        If ApolloAPI.sx_Eof() <> 0 Then
            Data.BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            Select Case NextCreditNumber
                Case 21
                    sNumDocEle = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453662)) - 1))
                Case 22
                    sNumDocEle = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453682)) - 1))
                Case 23
                    sNumDocEle = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453702)) - 1))
                Case 24
                    sNumDocEle = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453722)) - 1))
            End Select
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        Else
            Dim sTmp5 As String = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
            sNumDocEle = AmountFormatter.NormalizeText(sTmp5)
        End If
        ' The same increment rule applies as on the purchase side, so an unmatched routing number
        ' on an empty table again gives "1".
        sNumDocEle = Str(Val(sNumDocEle) + 1).Trim

        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_AppendBlank()

        sDataReg = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
        sDataDoc = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)

        ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sNumDocEle)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sCodCliInLavorazione)))
        ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDeskFv))
        ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMeseIva))
        ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(sAnnoFE))

        sConto = Mid(txtCodCliente.Text & Space(7), 1, 7)
        sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dTotVendita, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(_altDeskState & Space(1), 1, 1)

        ' The sales Setting144 record stores the header block in a different field from the
        ' purchase one.
        ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere))

        For i = 1 To 9
            sConto = Mid(New String(rowsFV(i).Part1) & Space(7), 1, 7)
            sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rowsFV(i).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(Trim(New String(rowsFV(i).Part3)) & Space(3), 1, 3)
            'imposta
            If Val(sCod1(i)) = 0 And Val(New String(rowsFV(i).Part4)) = 0 Then
                sCodAli = Mid(Trim(New String(rowsFV(i).Part4)) & Space(9), 1, 9)
            Else
                sCodAli = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rowsFV(i).Part4), 9)) & Space(9), 1, 9)
            End If

            sCodIva = Mid(New String(rowsFV(i).Part5) & Space(1), 1, 1)
            sCategPartita = Mid(New String(rowsFV(i).Part6) & Space(1), 1, 1)
            sDescRiga = Mid(New String(rowsFV(i).Part7) & Space(14), 1, 14)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere & sCodAli & sCodIva & sCategPartita & sDescRiga))
            sCodPart = Mid(Trim(sCod1(i)) & Space(6), 1, 6)
            ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sCodPart))
        Next

        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_Close()

        'riga passaggio dare avere in analitica
        ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
        sDeskGc = StringTable.GetString2(501214) & mskDeskOp.Text

        ' In each GC row a non-zero credit takes the amount and one side marker. Otherwise the
        ' debit takes the other marker, so a row with neither still becomes a zero debit line.
        For iCurRow = 0 To 8
            Dim cImponibileFT As String = AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(iCurRow, 2))
            Dim cContoDareAvere As String = AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(iCurRow, 3))
            rowsGC(iCurRow + 1).Part1 = FlexGC.TextMatrix(iCurRow, 0)
            rowsGC(iCurRow + 1).Part7 = FlexGC.TextMatrix(iCurRow, 4)
            If Val(cContoDareAvere) <> 0 Then
                rowsGC(iCurRow + 1).Part2 = cContoDareAvere
                rowsGC(iCurRow + 1).Part6 = StringTable.GetString2(46)
                dSomAvere = dSomAvere + Val(cContoDareAvere)
            Else
                rowsGC(iCurRow + 1).Part2 = cImponibileFT
                rowsGC(iCurRow + 1).Part6 = StringTable.GetString2(64)
                dSomDare = dSomDare + Val(cImponibileFT)
            End If
        Next

        ApolloAPI.sx_AppendBlank()

        sDataReg = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
        sDataDoc = Mid(DateText, 1, 2) & Mid(DateText, 4, 2) & Mid(DateText, 7, 4)

        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sCodCliRegOk)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
        ' The GC description is a fixed prefix plus the operator description. Its type field is
        ' the plain DefaultDocType, with no prefix.
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDeskGc))
        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(DefaultDocType))
        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))

        For i = 1 To 9
            ' GC line fields are numbered 0 to 8, one below the slot, unlike the 1 to 9 suffixes
            ' of the purchase and sales lines.
            Dim oRiga As Object = i - 1
            sConto = Mid(New String(rowsGC(i).Part1) & Space(7), 1, 7)
            sImpDare = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rowsGC(i).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(New String(rowsGC(i).Part6) & Space(1), 1, 1)
            sCodAli = Mid(New String(rowsGC(i).Part7) & Space(14), 1, 14)
            ' Part5 of rowsGC is not assigned in this method, so the one-character code comes from
            ' whatever the layout holds.
            sCodIva = Mid(New String(rowsGC(i).Part5) & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(oRiga)), 1024, ByteConverter.ToDefaultBytes(sConto & sImpDare & sDareAvere & sCodAli & sCodIva))
            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(oRiga)), 1024, ByteConverter.ToDefaultBytes(New String(rowsGC(i).Part7)))

            oConto = New classConti
            With oConto
                .sCodice = sConto
                .sDareAvere = sDareAvere
                .dImporto = Val(New String(rowsGC(i).Part2))
                If .sCodice.Trim <> "" Then
                    allConti.Add(oConto)
                End If
            End With
        Next

        ' This field links the three movements by joining their codes and the doc type with the
        ' same separator. The rate count is then set to 0 on this record.
        sImpManuale = AmountFormatter.FormatNumberText(sCodCliOk) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(sCodCliInLavorazione) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(sCodCliRegOk) & StringTable.GetString2(1474) & DefaultDocType
        ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(sImpManuale))
        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), 0)

        ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
        ApolloAPI.sx_Close()
        ' With installments checked they are saved under the purchase code. Otherwise a non-blank
        ' _fileDescription is sought in the report table and deleted, and the table is packed only
        ' when AppState.IsValidated is set.
        If chkRatei.Checked = True Then
            Call SaveInstallments(AmountFormatter.FormatNumberText(sCodCliOk), rowsFA)
        Else
            _fileDescription = Trim(_fileDescription)
            If _fileDescription <> "" Then
                If Data.BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) = True Then
                    If ApolloAPI.sx_Seek(_fileDescription) <> 0 Then
                        ApolloAPI.sx_Delete()
                        If AppState.IsValidated = True Then
                            ApolloAPI.sx_Pack()
                        End If
                    End If
                    ApolloAPI.sx_Close()
                End If
            End If
        End If

        ' Balances are updated from every non-blank line collected in all three movements,
        ' including both header and VAT lines.
        Call DatabaseAccess.LedgerDatabase.UpdateAccountBalances(allConti, False)

        Dim sCliForBase(3) As String
        Dim dCliForBase(3) As Decimal

        ' VAT register rows are appended only for this grouping marker. Of the four slots only the
        ' first is filled, so at most one row is written.
        If sMovRagg = StringTable.GetString2(100) Then
            cCausSpese = ""
            ' The cause text is added only when the trimmed combined description is longer than
            ' five characters.
            If Trim(CombinedDescription) <> "" And Len(Trim(CombinedDescription)) > 5 Then
                cCausSpese = StringTable.GetString2(498102) & CombinedDescription
            End If
            sCliForBase(0) = mskDeskOp.Text & StringTable.GetString2(480) & cCausSpese
            sCliForBase(1) = ""
            sCliForBase(2) = ""
            sCliForBase(3) = ""

            dCliForBase(0) = Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text))
            dCliForBase(1) = 0
            dCliForBase(2) = 0
            dCliForBase(3) = 0

            sDataRegIva = mskDataReg.Text
            sTipoFT = StringTable.GetString2(28506)
            ' The register type starts from a default and is replaced when txtTypeDoc matches one
            ' of three values. The tests are independent, and a later match overrides an earlier
            ' one.
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(277970) Then
                sTipoFT = StringTable.GetString2(498116)
            End If
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(278072) Then
                sTipoFT = StringTable.GetString2(498124)
            End If
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(278174) Then
                sTipoFT = StringTable.GetString2(498132)
            End If

            Dim nIndex As Integer = 1

            ' Rows are numbered from the last record's number plus one. An empty table starts at
            ' 1, and each appended row takes the next number formatted with a table format string.
            If Data.BatchRunner.OpenTableShared(StringTable.GetString2(70), True) = True Then
                ApolloAPI.sx_GoBottom()
                Dim bTmp As String
                If Not ApolloAPI.sx_Eof() Then
                    bTmp = ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                    nIndex = Val(bTmp) + 1
                End If

                For nRow = 0 To UBound(sCliForBase)
                    Select Case sCliForBase(nRow)
                        Case ""
                        Case Else
                            ' Only the base amount is stored, while tax and rate are written as
                            ' zero in both tax fields.
                            dBaseImp = dCliForBase(nRow)
                            dAliquota = 0
                            dImpIva = 0
                            dPerc = 0
                            ApolloAPI.sx_AppendBlank()
                            ApolloAPI.sx_Replace(StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(sDataRegIva))
                            ApolloAPI.sx_Replace(StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(nIndex.ToString(StringTable.GetString2(486))))
                            ApolloAPI.sx_Replace(StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(sTipoFT))
                            ApolloAPI.sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(sCliForBase(nRow)))
                            ApolloAPI.sx_Replace(StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(sNumRegFa))
                            ApolloAPI.sx_Replace(StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(259258)))
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(259002), dBaseImp)
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(259020), dImpIva)
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(259030), dAliquota)
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(259046), dImpIva)
                            nIndex = nIndex + 1
                    End Select
                Next
                ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor4)
                ApolloAPI.sx_Close()
            End If
        End If

        ApolloAPI.sx_CloseAll() 'Chiudo tutto

        ' In read-only mode the three movement codes are exported as one list under a stamped name
        ' built from AppState.ArchiveKey. Each entry carries the same detail text and
        ' AppState.ArchiveDocumentType.
        If AppState.IsReadOnly Then
            Dim sFilePdfG As Object = DataFileTools.FileHelper.BuildStampedName(AppState.ArchiveKey)
            Dim ListGConto As New List(Of DataFileTools.FileHelper.RecordEntry)
            Dim oGConto As New DataFileTools.FileHelper.RecordEntry
            oGConto.Title = sCodCliOk
            oGConto.Detail = StringTable.GetString2(88)
            oGConto.Note = AppState.ArchiveDocumentType
            ListGConto.Add(oGConto)
            '
            oGConto = New DataFileTools.FileHelper.RecordEntry
            oGConto.Title = sCodCliInLavorazione
            oGConto.Detail = StringTable.GetString2(88)
            oGConto.Note = AppState.ArchiveDocumentType
            ListGConto.Add(oGConto)
            '
            oGConto = New DataFileTools.FileHelper.RecordEntry
            oGConto.Title = sCodCliRegOk
            oGConto.Detail = StringTable.GetString2(88)
            oGConto.Note = AppState.ArchiveDocumentType
            ListGConto.Add(oGConto)
            Call DataFileTools.FileHelper.ExportRecords(sFilePdfG, ListGConto)
        End If

        ' Set just before success is reported, and only on a completed posting.
        IsPrinting = True

        bPosted = True

    End Sub
End Class
End Namespace
