' Validates an invoice entered in three grids (FlexFA, FlexFV, FlexGC) and the header fields, then
' writes it as three numbered operations, each with its own fixed-width lines. The FA and FV
' operations are each followed by a matching register record in the Setting144 table. The third
' operation cross-references the first two operation numbers. Every check runs before the first
' append, so a rejected invoice writes nothing. The sx_ calls act on whichever table sx_Select or
' OpenTable last made current, so each block selects its table before appending. Balances, rate
' records, the attachment, a journal row, an archive export and optional due-date dialogs follow,
' and success turns True only at the very end.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports ApolloFormatting
Imports SessionState
Imports Data
Imports Calculations
Imports ModeRouting
Imports AmountTools
Imports DataFileTools
Imports ClinicLedger
Imports DatabaseAccess
Imports Dialogs
Imports MessageDialogs
Imports PostingDialogs
Imports Accounting

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' success is cleared at the start and set True only on the last line. Every Exit Sub,
    ''' including those after the first records have been appended (mode result 3 or a number
    ''' limit), returns it False.
    ''' </summary>
    Private Sub ExportInvoice(ByRef success As Boolean)
        ' Both IVA codes are read once here into form-level fields. They later become the account
        ' codes of the closing line of the FA record and of the FV record.
        CurrentIvaCodeAcq = txtCodIVAACQ.Text.Trim
        CurrentIvaCodeVen = txtCodIVAVEN.Text.Trim
        success = False
        ' The same table entry is compared with protocolPrefix before the journal append near the
        ' end. The value is also written into the protocol field of the FA and FV records.
        Dim protocolPrefix As String = StringTable.GetString2(58)
        ' Stays empty unless an attachment file exists. An empty value writes a blank attachment
        ' field and skips SaveDocument.
        Dim zippedFilePath As String = ""
        Dim amount As Decimal, otherAmount As Decimal, vatAmount As Decimal
        Dim idx As Integer
        Dim docKind As String, regDate As String, extraNote As String
        Dim salesTotal As Decimal, netAmount As Decimal, secondAmount As Decimal, fourthAmount As Decimal
        Dim CodRiga As String
        Dim sUltimoNumero As String = ""
        Dim modeResult As Integer
        Dim CodConto As String, ImportoText As String, CodAD As String, DescAvere As String
        Dim TipoAvere As String, TipoIva As String, TipoRegIva As String
        Dim ImpStessoSegno As Decimal
        Dim dataRegCompatta As String, dataDocCompatta As String, numeroTesto As String, numOp As String
        Dim closeCode As Integer
        Dim importoRiga As Decimal
        Dim row As Integer, gridRow As Integer
        Dim descVendita As String, descOperazione As String, dataIva As String, dataReg As String
        Dim AnnoCompetenza As String
        Dim totFT As Decimal
        ' Gathers one classConti per written line whose account code is not blank, across all
        ' three operations. The whole list reaches UpdateAccountBalances in one call after every
        ' record is written.
        Dim tColl As New List(Of classConti)
        ' The ten-slot arrays are filled at indexes 1 to 9 only, so grid row r lands at index r +
        ' 1.
        Dim TBPART(10) As RecordExporter.FixedCharLayoutOne
        Dim ArText(10) As String
        Dim ArTextIV(10) As String
        Dim TBVAR(10) As RecordExporter.FixedCharLayoutOne
        Dim TBVARIV(10) As RecordExporter.FixedCharLayoutOne
        Dim Descr(10) As Object
        ' Called before the grid loops, which overwrite Parts 1-5 and 7. Part6 of TBVAR and
        ' TBVARIV is read later as the line flag but is never assigned by those loops, so its
        ' value comes from this call.
        SetRowMarkers(TBVAR, TBVARIV)
        RecalculateRates()
        Remarks = ""
        Dim nRetCall As Short
        ' A blank invoice number stops everything before any date or amount check.
        If mskNumFT.Text = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Checks only the first nine FA rows (0 to 8). A row with an account in column 0 but no
        ' text in column 3 is rejected. The row number is shown zero-based, and Str adds a leading
        ' space, so row 2 shows as " 2".
        For rowCheck As Integer = 0 To 8
            Dim ValArtFT As String = FlexFA.TextMatrix(rowCheck, 0).Trim
            Dim ValDescrFT As String = FlexFA.TextMatrix(rowCheck, 3).Trim
            If ValArtFT <> "" And ValDescrFT = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491766) & Str(rowCheck) & StringTable.GetString2(491818), vbCritical + vbOKOnly, StringTable.GetString2(1720))
                Exit Sub
            End If
        Next

        ' The three dates are reformatted in place before the IsDate checks, so what is validated
        ' and stored is the reformatted text.
        Dim formatter As New DateFormatter
        mskDataDoc.Text = formatter.Format(mskDataDoc.Text, StringTable.GetString2(1090))
        mskDataReg.Text = formatter.Format(mskDataReg.Text, StringTable.GetString2(1090))
        txtDataIVA.Text = formatter.Format(txtDataIVA.Text, StringTable.GetString2(1090))

        ' With frameElenchi hidden, the year comes from positions 7-10 of the IVA date, the same
        ' positions the later Mid calls treat as the year. Padding with seven spaces keeps Mid in
        ' range on short text, so an empty field gives four spaces.
        If Not frameElenchi.Visible Then
            AnnoCompetenza = Mid(txtDataIVA.Text & Space(7), 7, 4)
        Else
            AnnoCompetenza = txtAnnoFatRif.Text
        End If

        ' Both dates are checked in one dialog. When both are invalid, the second assignment wins,
        ' so the document-date message and focus are the ones shown.
        If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then
            Dim dateDialog As New MessageDialog

            If Not IsDate(mskDataReg.Text) Then
                dateDialog.lblTesto.Text = StringTable.GetString2(491850)
                mskDataReg.Focus()
            End If
            If Not IsDate(mskDataDoc.Text) Then
                dateDialog.lblTesto.Text = StringTable.GetString2(491976)
                mskDataDoc.Focus()
            End If

            dateDialog.ShowDialog()
            Exit Sub
        End If

        DataDocumento = mskDataDoc.Text
        DataRegistrazione = mskDataReg.Text
        ' A result of 3 blocks saving only when there are no pending changes and CanCancel is
        ' False. Any other combination lets the entry continue.
        DateChecks.CheckAgainstConfiguredDates(DataRegistrazione, nRetCall)
        If nRetCall = 3 And HasPendingChanges = False And CanCancel = False Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492098), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' The document date goes first and the registration date second. A result of 1 rejects the
        ' entry.
        DateChecks.IsSecondDateEarlier(DataDocumento, DataRegistrazione, nRetCall)
        If nRetCall = 1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(324182), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The account must have at least seven characters after trimming. Seven is the width this
        ' code is padded or cut to in every record written below.
        If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492538), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The first FA row must carry an account under the same seven-character rule, so an
        ' invoice with an empty FA grid is refused.
        Dim primoConto As String = FlexFA.TextMatrix(0, 0).Trim
        If (primoConto = "" Or Len(primoConto) < 7) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492628), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If

        dataReg = mskDataReg.Text
        dataIva = txtDataIVA.Text

        ' Same check as above, applied to the registration date against the IVA date.
        DateChecks.IsSecondDateEarlier(dataReg, dataIva, nRetCall)
        If nRetCall = 1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(497830), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If
        descOperazione = mskDeskOp.Text
        descVendita = txtDeskFV.Text
        Dim importoAvereTxt As String
        ' Copies FA rows 0-8 into TBVAR(1..9). Column 0 holds the account, column 2 the decoded
        ' amount and column 3 the code. Column 5 is the description and column 6 is the marker
        ' that picks Part5. Descr receives ContoText plus a separator before the description only
        ' when the row has an account.
        For gridRow = 0 To 8
            TBVAR(gridRow + 1).Part1 = FlexFA.TextMatrix(gridRow, 0)
            TBVAR(gridRow + 1).Part2 = AmountFormatter.DecodeAmountText(FlexFA.TextMatrix(gridRow, 2))
            TBVAR(gridRow + 1).Part3 = FlexFA.TextMatrix(gridRow, 3)
            ArText(gridRow + 1) = FlexFA.TextMatrix(gridRow, 3)
            ' Val returns 0 for blank or non-numeric text. In that case column 4 is kept exactly
            ' as typed. Otherwise it is decoded as an amount, so Part4 is an amount only when the
            ' row code is numeric and non-zero.
            If Val(ArText(gridRow + 1)) = 0 Then
                TBVAR(gridRow + 1).Part4 = FlexFA.TextMatrix(gridRow, 4)
            Else
                importoAvereTxt = AmountFormatter.DecodeAmountText(FlexFA.TextMatrix(gridRow, 4))
                TBVAR(gridRow + 1).Part4 = importoAvereTxt
            End If
            If FlexFA.TextMatrix(gridRow, 6).Contains(StringTable.GetString2(8578)) Then
                TBVAR(gridRow + 1).Part5 = StringTable.GetString2(106)
            Else
                TBVAR(gridRow + 1).Part5 = StringTable.GetString2(360)
            End If
            TBVAR(gridRow + 1).Part7 = FlexFA.TextMatrix(gridRow, 5)
            If Trim(New String(TBVAR(gridRow + 1).Part1)) <> "" Then
                Descr(gridRow + 1) = ContoText & StringTable.GetString2(501044) & FlexFA.TextMatrix(gridRow, 5)
            Else
                Descr(gridRow + 1) = FlexFA.TextMatrix(gridRow, 5)
            End If
        Next gridRow

        ' Same mapping for the FV grid, except that the prefixed, trimmed description goes
        ' straight into Part7 and no separate Descr array is kept.
        For gridRow = 0 To 8
            TBVARIV(gridRow + 1).Part1 = FlexFV.TextMatrix(gridRow, 0)
            TBVARIV(gridRow + 1).Part2 = AmountFormatter.DecodeAmountText(FlexFV.TextMatrix(gridRow, 2))
            TBVARIV(gridRow + 1).Part3 = FlexFV.TextMatrix(gridRow, 3)
            ArTextIV(gridRow + 1) = FlexFV.TextMatrix(gridRow, 3)
            If Val(ArTextIV(gridRow + 1)) = 0 Then
                TBVARIV(gridRow + 1).Part4 = FlexFV.TextMatrix(gridRow, 4)
            Else
                TBVARIV(gridRow + 1).Part4 = AmountFormatter.DecodeAmountText(FlexFV.TextMatrix(gridRow, 4))
            End If
            If FlexFV.TextMatrix(gridRow, 6).Contains(StringTable.GetString2(8578)) Then
                TBVARIV(gridRow + 1).Part5 = StringTable.GetString2(106)
            Else
                TBVARIV(gridRow + 1).Part5 = StringTable.GetString2(360)
            End If
            If Trim(New String(TBVARIV(gridRow + 1).Part1)) <> "" Then
                TBVARIV(gridRow + 1).Part7 = ContoText & StringTable.GetString2(501044) & Trim(FlexFV.TextMatrix(gridRow, 5))
            Else
                TBVARIV(gridRow + 1).Part7 = Trim(FlexFV.TextMatrix(gridRow, 5))
            End If
        Next gridRow

        ' totDare* sums Part2 of every row. totAvere* sums Part4 only on rows whose code is
        ' non-zero. Each step is rounded to two decimals so the later equality tests compare
        ' rounded values.
        Dim totAvereFV As Decimal = 0
        Dim totDareFV As Decimal = 0
        Dim totAvereFA As Decimal = 0
        Dim totDareFA As Decimal = 0
        For row = 1 To 9
            ' AppState.Increment is an upper limit per line amount. The first FV row above it
            ' stops the export with the limit shown in the message.
            If Math.Round(Val(New String(TBVARIV(row).Part2)), 2) > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, vbExclamation + vbOKOnly, StringTable.GetString2(1720))
                Exit Sub
            End If
            If Not Val(New String(TBVARIV(row).Part3)) = 0 Then
                importoRiga = Math.Round(Val(New String(TBVARIV(row).Part4)), 2)
                totAvereFV = Math.Round(totAvereFV + importoRiga, 2)
            End If
            totDareFV = totDareFV + Math.Round(Val(New String(TBVARIV(row).Part2)), 2)
        Next row
        ' The invoice total is decoded from the masked text and rounded. A negative total is
        ' rejected before the FA totals are even computed.
        totFT = Math.Round(Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text)), 2)
        If totFT < 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If
        'Verifica di eventuali limiti sugli importi
        For row = 1 To 9
            If Math.Round(Val(New String(TBVAR(row).Part2)), 2) > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, vbExclamation + vbOKOnly, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' Tests ArText, the raw column 3 text, which holds the same value that was copied into
            ' Part3.
            If Not Val(ArText(row)) = 0 Then
                importoRiga = Math.Round(Val(New String(TBVAR(row).Part4)), 2)
                totAvereFA = Math.Round(totAvereFA + importoRiga, 2)
            End If
            totDareFA = totDareFA + Math.Round(Val(New String(TBVAR(row).Part2)), 2)
        Next row
        If totFT > AppState.Increment Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The FA lines must add up to the invoice total. For example, totDareFA 100.00 and
        ' totAvereFA 22.00 balance a total of 122.00. A total of 125.00 instead shows a difference
        ' of 3.00 in the popup.
        If Math.Round(totAvereFA + totDareFA, 2) <> Math.Round(totFT, 2) Then
            Dim differenza As Decimal = Math.Round(totFT - (totAvereFA + totDareFA), 2)
            Dim StringaTmp As String = StringTable.GetString2(497956) & differenza
            Dim popup As New MessagePopupForm
            popup.lblTesto.Text = StringTable.GetString2(324728) & StringaTmp & StringTable.GetString2(498038)
            popup.ShowDialog()
            closeCode = popup.CloseCode
            popup.Close()
            ' Of the popup's close codes, 27 offers to close the whole form, and 118 is the only
            ' one that continues despite the mismatch. Any other code returns with nothing
            ' written.
            If closeCode = 27 Then
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), vbYesNo, StringTable.GetString2(508662)) = vbYes Then
                    sx_CloseAll()
                    Me.Visible = False
                    Me.Close()
                    Exit Sub
                End If
            End If
            If Not closeCode = 118 Then Exit Sub
        End If

        ' Unlike the FA/FV checks, this loop covers every FlexGC row. The two amount columns must
        ' match exactly after rounding, or the difference is reported and nothing is written.
        Dim totDareGC As Decimal = 0
        Dim totAvereGC As Decimal = 0
        For gridRow = 0 To FlexGC.RowCount - 1
            Dim DarePartita As Decimal = Val(AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(gridRow, 2)))
            Dim AverePartita As Decimal = Val(AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(gridRow, 3)))
            totDareGC = Math.Round(totDareGC + DarePartita, 2)
            totAvereGC = Math.Round(totAvereGC + AverePartita, 2)
        Next gridRow

        If totDareGC <> totAvereGC Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(501082) & Str(totDareGC - totAvereGC) & StringTable.GetString2(501164), vbInformation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' An attachment name is generated only when the file exists and the path is not blank.
        ' zippedFilePath otherwise stays empty.
        If System.IO.File.Exists(AttachmentPath2) Then
            If Trim(AttachmentPath2) <> "" Then
                zippedFilePath = AppHelpers.NextProgressiveNumber()
            End If
        End If

        ' Set before the table is opened, so the stamp is kept even when the open fails and the
        ' form closes.
        AppState.LastRunStamp = mskDataReg.Text
        If Not BatchRunner.OpenTable(StringTable.GetString2(70), True) Then
            sx_CloseAll()
            Me.Visible = False
            Me.Close()
            Exit Sub
        End If

        ' The next operation number is the last record's number field, normalized and incremented.
        ' If IncrementWithLimits returns the sentinel entry, the form closes before anything is
        ' appended.
        sx_GoBottom()
        Dim ultimoLetto As String = sx_GetString(StringTable.GetString2(134854))
        numOp = AmountFormatter.NormalizeTextSafe(ultimoLetto)
        numOp = AmountFormatter.IncrementWithLimits(numOp)
        If numOp = StringTable.GetString2(30804) Then
            sx_CloseAll()
            Me.Visible = False
            Me.Close()
            Exit Sub
        End If

        ' Kept separately because numOp is reused for the FV and GC operation numbers. All three
        ' values are needed for the cross-reference and the archive export.
        Dim numeroOpFA As String = numOp
        numeroTesto = AmountFormatter.FormatNumberText(numeroOpFA)

        ' sx_AppendBlank makes the new record current. Every sx_Replace that follows fills a field
        ' of that record.
        sx_AppendBlank()
        ' Builds an eight-character date by taking positions 1-2, 4-5 and 7-10, which drops the
        ' separators at positions 3 and 6 of a dd/mm/yyyy text.
        dataDocCompatta = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        dataRegCompatta = Mid(DataRegistrazione, 1, 2) & Mid(DataRegistrazione, 4, 2) & Mid(DataRegistrazione, 7, 4)

        sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(numeroOpFA)))
        'Data Documento
        sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dataDocCompatta))
        'Data Registrazione
        sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dataRegCompatta))
        'Causale
        sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(descOperazione))
        ' Appends the fourth character of ContoText to a fixed prefix. The five-space padding
        ' turns a short ContoText into a space, which the Trim then removes.
        sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(59224) & Mid(ContoText & Space(5), 4, 1))))
        sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(protocolPrefix & Space(2)))
        sx_Replace(StringTable.GetString2(320102), 1024, ByteConverter.ToDefaultBytes(""))
        ' The reference joins the formatted operation number, a separator and the account cut or
        ' padded to seven characters.
        Dim riferimento As String = numeroTesto & StringTable.GetString2(666) & Mid(mskConto.Text & Space(7), 1, 7)
        sx_Replace(StringTable.GetString2(508678), 1024, ByteConverter.ToDefaultBytes(riferimento))
        ' The attachment field is forced blank only when there is no attachment path and
        ' IsAuthorized is set. Otherwise it takes zippedFilePath, which may itself be empty.
        If Trim(AttachmentPath2) = "" And IsAuthorized Then
            sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))
        Else
            sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(zippedFilePath))
        End If

        ' The header line is 17 fixed characters: a 7-character account, a 9-character amount and
        ' a 1-character flag. Each Mid(x & Space(n), 1, n) both pads and truncates to width n.
        CodConto = Mid(mskConto.Text & Space(7), 1, 7)
        ImpStessoSegno = Math.Round(totAvereFA + totDareFA, 2)
        ImportoText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpStessoSegno, 9)) & Space(9), 1, 9)
        CodAD = Mid(ModeFlag & Space(1), 1, 1)
        sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD))
        ' Only entries with a non-blank code are added, so empty grid rows never reach the balance
        ' update.
        Dim tmpConto As New classConti
        With tmpConto
            .sCodice = CodConto
            .sDareAvere = CodAD
            .dImporto = ImpStessoSegno
            If .sCodice.Trim() <> "" Then tColl.Add(tmpConto)
        End With
        'Ciclo su Totali Dare
        For row = 1 To 9
            ' Each line field's name ends in the row number. Trim(Str(row)) removes Str's leading
            ' space, giving suffixes "1" to "9". The line is 7+9+1+14+1 = 32 characters.
            CodConto = Mid(New String(TBVAR(row).Part1) & Space(7), 1, 7)
            ImportoText = Mid(Trim(AmountFormatter.FormatAmountText(New String(TBVAR(row).Part2), 9)) & Space(9), 1, 9)
            CodAD = Mid(New String(TBVAR(row).Part6) & Space(1), 1, 1)
            DescAvere = Mid(New String(TBVAR(row).Part7) & Space(14), 1, 14)
            TipoAvere = Mid(New String(TBVAR(row).Part5) & Space(1), 1, 1)
            sx_Replace(StringTable.GetString2(113250) & Trim(Str(row)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD & DescAvere & TipoAvere))
            sx_Replace(StringTable.GetString2(134940) & Trim(Str(row)), 1024, ByteConverter.ToDefaultBytes(CStr(Descr(row))))

            tmpConto = New classConti
            With tmpConto
                .sCodice = CodConto
                .sDareAvere = CodAD
                ' The balance entry uses the unrounded Val of the stored text, while the record
                ' holds the formatted nine-character amount.
                .dImporto = Val(New String(TBVAR(row).Part2))
                If .sCodice.Trim() <> "" Then tColl.Add(tmpConto)
            End With
        Next row

        'Ciclo su Totali Avere
        CodConto = Mid(CurrentIvaCodeAcq & Space(7), 1, 7)
        ImportoText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totAvereFA, 9)) & Space(9), 1, 9)
        CodAD = Mid(PreviousModeFlag & Space(1), 1, 1)
        DescAvere = Mid(descOperazione & Space(14), 1, 14)
        TipoAvere = StringTable.GetString2(360)
        sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD & DescAvere & TipoAvere))
        ' The FA record stores RateSetIndex in this numeric field. The FV record stores
        ' RateSetBase and the GC record stores 0.
        sx_PutDouble(StringTable.GetString2(490636), RateSetIndex)

        tmpConto = New classConti
        With tmpConto
            .sCodice = CodConto
            .sDareAvere = CodAD
            .dImporto = totAvereFA
            If .sCodice.Trim() <> "" Then tColl.Add(tmpConto)
        End With

        modeResult = 0
        ' ApplyMode routes on FirstNumber. A result of 3 closes all tables and leaves the sub with
        ' the FA operation already appended and success False.
        ModeRouter.ApplyMode(FirstNumber, modeResult, StringTable.GetString2(70))
        If modeResult = 3 Then
            sx_CloseAll()
            Exit Sub
        End If

        sx_Select(BatchRunner.Setting144)
        sx_GoBottom()
        ' When the register table is empty at the bottom, a batch runs and record 1 supplies a
        ' counter chosen by FirstNumber (17 to 20), minus one. Any other FirstNumber leaves
        ' sUltimoNumero empty, which Val turns into 0.
        If sx_Eof() <> 0 Then
            BatchRunner.RunUnorderedBatch("", True)
            sx_Go(1)
            Select Case FirstNumber
                Case 17
                    sUltimoNumero = Trim(Str(sx_GetInteger(StringTable.GetString2(453582)) - 1))
                Case 18
                    sUltimoNumero = Trim(Str(sx_GetInteger(StringTable.GetString2(453602)) - 1))
                Case 19
                    sUltimoNumero = Trim(Str(sx_GetInteger(StringTable.GetString2(453622)) - 1))
                Case 20
                    sUltimoNumero = Trim(Str(sx_GetInteger(StringTable.GetString2(453642)) - 1))
            End Select
            sx_Close()
            sx_Select(BatchRunner.Setting144)
        Else
            Dim UltimoNumeroProtocollo As String = sx_GetString(StringTable.GetString2(135010))
            sUltimoNumero = AmountFormatter.NormalizeText(UltimoNumeroProtocollo)
        End If

        ' Adds one to the last protocol number, so a counter of 5 gives 4 and then 5 again, and an
        ' empty value gives 1. Str's leading space is kept here, while the FV counterpart trims
        ' it.
        sUltimoNumero = Str(Val(sUltimoNumero) + 1)

        'Determino l'anno iva, se il campo data iva è dell'anno successivo
        Dim txtAnnoIva As String = ""
        ' When the IVA date falls in a later year than the registration date, the month is shifted
        ' by 12. Month 01 of the following year becomes 13.
        If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
            txtAnnoIva = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
        Else
            txtAnnoIva = Mid(txtDataIVA.Text, 4, 2)
        End If

        sx_Select(BatchRunner.Setting144)
        sx_AppendBlank()
        dataDocCompatta = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        ' In the register record, the registration date field receives the IVA date rather than
        ' DataRegistrazione.
        dataRegCompatta = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)

        sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sUltimoNumero)))
        sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(numOp)))
        sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
        'Data Documento
        sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dataDocCompatta))
        sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dataRegCompatta))
        'Causale
        sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(descOperazione))
        sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(txtAnnoIva))
        'Anno di competenza
        sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(AnnoCompetenza))

        CodConto = Mid(mskConto.Text & Space(7), 1, 7)
        ImpStessoSegno = Math.Round(totAvereFA + totDareFA, 2)
        ImportoText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpStessoSegno, 9)) & Space(9), 1, 9)
        CodAD = Mid(ModeFlag & Space(1), 1, 1)
        sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD))
        'Ciclo su Totali Dare
        For row = 1 To 9
            CodConto = Mid(New String(TBVAR(row).Part1) & Space(7), 1, 7)
            ImportoText = Mid(Trim(AmountFormatter.FormatAmountText(New String(TBVAR(row).Part2), 9)) & Space(9), 1, 9)
            ' Register lines use a wider layout of 7+9+3+9+1+1+14 = 44 characters. The 3-character
            ' slot holds the row code, and the 9-character slot holds Part4 as an amount.
            CodAD = Mid(Trim(New String(TBVAR(row).Part3)) & Space(3), 1, 3)
            ' When both the code and Part4 evaluate to zero, Part4 is written as trimmed text, so
            ' a blank cell stays blank instead of becoming a formatted zero.
            If Val(ArText(row)) = 0 And Val(New String(TBVAR(row).Part4)) = 0 Then
                DescAvere = Mid(Trim(New String(TBVAR(row).Part4)) & Space(9), 1, 9)
            Else
                DescAvere = Mid(Trim(AmountFormatter.FormatAmountText(New String(TBVAR(row).Part4), 9)) & Space(9), 1, 9)
            End If
            TipoAvere = Mid(New String(TBVAR(row).Part5) & Space(1), 1, 1)
            TipoIva = Mid(New String(TBVAR(row).Part6) & Space(1), 1, 1)
            TipoRegIva = Mid(New String(TBVAR(row).Part7) & Space(14), 1, 14)
            ' The row code goes into its own six-character field, one per row, with the same 1 to
            ' 9 suffix.
            CodRiga = Mid(Trim(ArText(row)) & Space(6), 1, 6)
            sx_Replace(StringTable.GetString2(113250) & Trim(Str(row)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD & DescAvere & TipoAvere & TipoIva & TipoRegIva))
            sx_Replace(StringTable.GetString2(30308) & Trim(Str(row)), 1024, ByteConverter.ToDefaultBytes(CodRiga))
        Next row
        ' The FA register record is committed before the FV operation number is read.
        sx_Commit()
        sx_Select(BatchRunner.Setting144)
        sx_Close()

        ' Only when CacheMinutes equals 4, a ledger record is posted with the net of the invoice
        ' total minus totAvereFA. For example, 122.00 - 22.00 gives 100.00. The other amounts are
        ' passed as zero.
        If AppState.CacheMinutes = 4 Then
            fourthAmount = 0
            secondAmount = 0
            netAmount = totFT - totAvereFA
            LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(numeroOpFA), ContoText, mskConto.Text, ModeFlag, netAmount, secondAmount, 0, fourthAmount, 0, 0, 0)
        End If

        ' Same numbering procedure as for the FA operation, read from the LastIndexThird table.
        ' Reaching the limit closes the form after the FA records are already written.
        sx_Select(BatchRunner.LastIndexThird)
        sx_GoBottom()
        ultimoLetto = sx_GetString(StringTable.GetString2(134854))
        numOp = AmountFormatter.NormalizeTextSafe(ultimoLetto)
        numOp = AmountFormatter.IncrementWithLimits(numOp)
        If numOp = StringTable.GetString2(30804) Then
            sx_CloseAll()
            Me.Visible = False
            Me.Close()
            Exit Sub
        End If
        Dim numeroOpFV As String = numOp
        ' The Mid statement overwrites the first three characters of descVendita with those of the
        ' operation description without changing its length. A shorter descVendita gets fewer
        ' characters replaced.
        If descVendita <> "" Then Mid(descVendita, 1, 3) = Mid(mskDeskOp.Text, 1, 3)
        sx_AppendBlank()
        dataDocCompatta = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        dataRegCompatta = Mid(DataRegistrazione, 1, 2) & Mid(DataRegistrazione, 4, 2) & Mid(DataRegistrazione, 7, 4)

        sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(numeroOpFV)))
        'Data Documento
        sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dataDocCompatta))
        'Data Registrazione
        sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dataRegCompatta))
        'Causale
        sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(descVendita))
        sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(132828) & Mid(ContoText & Space(5), 4, 1))))
        sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(protocolPrefix))
        ' The FV header posts the customer account with totAvereFV + totDareFV, flagged with
        ' AlternateModeFlag.
        salesTotal = Math.Round(totAvereFV + totDareFV, 2)
        CodConto = Mid(txtCodCliente.Text & Space(7), 1, 7)
        ImportoText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(salesTotal, 9)) & Space(9), 1, 9)
        CodAD = Mid(AlternateModeFlag & Space(1), 1, 1)
        sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD))

        tmpConto = New classConti
        With tmpConto
            .sCodice = CodConto
            .sDareAvere = CodAD
            .dImporto = salesTotal
            If .sCodice.Trim() <> "" Then tColl.Add(tmpConto)
        End With

        For row = 1 To 9
            CodConto = Mid(New String(TBVARIV(row).Part1) & Space(7), 1, 7)
            ImportoText = Mid(Trim(AmountFormatter.FormatAmountText(New String(TBVARIV(row).Part2), 9)) & Space(9), 1, 9)
            CodAD = Mid(New String(TBVARIV(row).Part6) & Space(1), 1, 1)
            DescAvere = Mid(New String(TBVARIV(row).Part7) & Space(14), 1, 14)
            TipoAvere = Mid(New String(TBVARIV(row).Part5) & Space(1), 1, 1)
            sx_Replace(StringTable.GetString2(113250) & Trim(Str(row)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD & DescAvere & TipoAvere))
            sx_Replace(StringTable.GetString2(134940) & Trim(Str(row)), 1024, ByteConverter.ToDefaultBytes(New String(TBVARIV(row).Part7)))

            tmpConto = New classConti
            With tmpConto
                .sCodice = CodConto
                .sDareAvere = CodAD
                .dImporto = Val(New String(TBVARIV(row).Part2))
                If .sCodice.Trim() <> "" Then tColl.Add(tmpConto)
            End With
        Next row

        CodConto = Mid(CurrentIvaCodeVen & Space(7), 1, 7)
        ImportoText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totAvereFV, 9)) & Space(9), 1, 9)
        ' PaymentTerms is written without padding, so its length sets where the description and
        ' type start in this closing line.
        CodAD = PaymentTerms
        DescAvere = Mid(descVendita & Space(14), 1, 14)
        TipoAvere = StringTable.GetString2(360)
        sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD & DescAvere & TipoAvere))
        sx_PutDouble(StringTable.GetString2(490636), RateSetBase)

        tmpConto = New classConti
        With tmpConto
            .sCodice = CodConto
            .sDareAvere = CodAD
            .dImporto = totAvereFV
            If .sCodice.Trim() <> "" Then tColl.Add(tmpConto)
        End With

        modeResult = 0
        ' Routed on RowIndex this time. The counters for values 21 to 24 below mirror the
        ' FirstNumber branch.
        ModeRouter.ApplyMode(RowIndex, modeResult, StringTable.GetString2(70))
        If modeResult = 3 Then
            sx_CloseAll()
            Exit Sub
        End If

        sx_Select(BatchRunner.Setting144)
        sx_GoBottom()
        If sx_Eof() <> 0 Then
            BatchRunner.RunUnorderedBatch("", True)
            sx_Go(1)
            Select Case RowIndex
                Case 21
                    sUltimoNumero = Trim(Str(sx_GetInteger(StringTable.GetString2(453662)) - 1))
                Case 22
                    sUltimoNumero = Trim(Str(sx_GetInteger(StringTable.GetString2(453682)) - 1))
                Case 23
                    sUltimoNumero = Trim(Str(sx_GetInteger(StringTable.GetString2(453702)) - 1))
                Case 24
                    sUltimoNumero = Trim(Str(sx_GetInteger(StringTable.GetString2(453722)) - 1))
            End Select
            sx_Close()
            sx_Select(BatchRunner.Setting144)
        Else
            sUltimoNumero = sx_GetString(StringTable.GetString2(135010))
            sUltimoNumero = AmountFormatter.NormalizeText(sUltimoNumero)
        End If

        ' Trimmed here, so FormatNumber receives the number without Str's leading space.
        sUltimoNumero = Str(Val(sUltimoNumero) + 1).Trim()

        sx_Select(BatchRunner.Setting144)
        sx_AppendBlank()
        dataDocCompatta = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        dataRegCompatta = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)

        sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sUltimoNumero)))
        sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(numeroOpFV)))
        sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
        'Data Documento
        sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dataDocCompatta))
        sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dataRegCompatta))
        'Causale
        sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(descVendita))
        sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(txtAnnoIva))
        'Anno di competenza
        sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(AnnoCompetenza))

        CodConto = Mid(txtCodCliente.Text & Space(7), 1, 7)
        ImportoText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(salesTotal, 9)) & Space(9), 1, 9)
        CodAD = Mid(AlternateModeFlag & Space(1), 1, 1)
        sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD))
        'Ciclo su Totali Dare
        For row = 1 To 9
            ' Same 44-character register line layout as the FA register record, filled from
            ' TBVARIV and ArTextIV.
            CodConto = Mid(New String(TBVARIV(row).Part1) & Space(7), 1, 7)
            ImportoText = Mid(Trim(AmountFormatter.FormatAmountText(New String(TBVARIV(row).Part2), 9)) & Space(9), 1, 9)
            CodAD = Mid(Trim(New String(TBVARIV(row).Part3)) & Space(3), 1, 3)
            If Val(ArTextIV(row)) = 0 And Val(New String(TBVARIV(row).Part4)) = 0 Then
                DescAvere = Mid(Trim(New String(TBVARIV(row).Part4)) & Space(9), 1, 9)
            Else
                DescAvere = Mid(Trim(AmountFormatter.FormatAmountText(New String(TBVARIV(row).Part4), 9)) & Space(9), 1, 9)
            End If
            TipoAvere = Mid(New String(TBVARIV(row).Part5) & Space(1), 1, 1)
            TipoIva = Mid(New String(TBVARIV(row).Part6) & Space(1), 1, 1)
            TipoRegIva = Mid(New String(TBVARIV(row).Part7) & Space(14), 1, 14)
            CodRiga = Mid(Trim(ArTextIV(row)) & Space(6), 1, 6)
            sx_Replace(StringTable.GetString2(113250) & Trim(Str(row)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD & DescAvere & TipoAvere & TipoIva & TipoRegIva))
            sx_Replace(StringTable.GetString2(30308) & Trim(Str(row)), 1024, ByteConverter.ToDefaultBytes(CodRiga))
        Next row
        ' Commits the FV register record before the GC operation number is read.
        sx_Commit()
        sx_Select(BatchRunner.Setting144)
        sx_Close()

        ' Third operation number, taken the same way. Reaching the limit here closes the form with
        ' the FA and FV operations already written.
        sx_Select(BatchRunner.LastIndexThird)
        sx_GoBottom()
        ultimoLetto = sx_GetString(StringTable.GetString2(134854))
        numOp = AmountFormatter.NormalizeTextSafe(ultimoLetto)
        numOp = AmountFormatter.IncrementWithLimits(numOp)
        If numOp = StringTable.GetString2(30804) Then
            sx_CloseAll()
            Me.Close()
            Exit Sub
        End If
        Dim numeroOpGC As String = numOp
        ' The GC causale is a fixed prefix followed by the operation description.
        Dim causaleGC As String = StringTable.GetString2(508698) & mskDeskOp.Text
        ' Each GC row carries one amount. A non-zero column 3 is used with one flag, otherwise
        ' column 2 with the other flag. For example, a row of 50.00 in column 2 and 0 in column 3
        ' stores 50.00 with the column-2 flag.
        For gridRow = 0 To 8
            Dim importoDareGC As String = AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(gridRow, 2))
            Dim importoAvereGC As String = AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(gridRow, 3))
            TBPART(gridRow + 1).Part1 = FlexGC.TextMatrix(gridRow, 0)
            TBPART(gridRow + 1).Part7 = FlexGC.TextMatrix(gridRow, 4)
            If Not Val(importoAvereGC) = 0 Then
                TBPART(gridRow + 1).Part2 = importoAvereGC
                TBPART(gridRow + 1).Part6 = StringTable.GetString2(46)
            Else
                TBPART(gridRow + 1).Part2 = importoDareGC
                TBPART(gridRow + 1).Part6 = StringTable.GetString2(64)
            End If
        Next gridRow
        sx_AppendBlank()

        dataDocCompatta = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        dataRegCompatta = Mid(DataRegistrazione, 1, 2) & Mid(DataRegistrazione, 4, 2) & Mid(DataRegistrazione, 7, 4)

        sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(numeroOpGC)))
        'Data Documento
        sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dataDocCompatta))
        'Data Registrazione
        sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dataRegCompatta))
        'Causale
        sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(causaleGC))
        sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(ContoText))
        sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
        For row = 1 To 9
            ' GC line fields use suffixes 0 to 8, whereas the FA and FV lines use 1 to 9.
            Dim indiceRiga As Object = row - 1
            CodConto = Mid(New String(TBPART(row).Part1) & Space(7), 1, 7)
            ImportoText = Mid(Trim(AmountFormatter.FormatAmountText(New String(TBPART(row).Part2), 9)) & Space(9), 1, 9)
            CodAD = Mid(New String(TBPART(row).Part6) & Space(1), 1, 1)
            DescAvere = Mid(New String(TBPART(row).Part7) & Space(14), 1, 14)
            TipoAvere = Mid(New String(TBPART(row).Part5) & Space(1), 1, 1)
            sx_Replace(StringTable.GetString2(113250) & Trim(Str(indiceRiga)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoText & CodAD & DescAvere & TipoAvere))
            sx_Replace(StringTable.GetString2(134940) & Trim(Str(indiceRiga)), 1024, ByteConverter.ToDefaultBytes(New String(TBPART(row).Part7)))

            tmpConto = New classConti
            With tmpConto
                .sCodice = CodConto
                .sDareAvere = CodAD
                .dImporto = Val(New String(TBPART(row).Part2))
                If .sCodice.Trim() <> "" Then tColl.Add(tmpConto)
            End With
        Next row

        ' Stores the three operation numbers and ContoText joined by a separator, so the GC
        ' operation points back to the FA and FV operations.
        Dim riferimentiOp As String = AmountFormatter.FormatNumberText(numeroOpFA) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(numeroOpFV) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(numeroOpGC) & StringTable.GetString2(1474) & ContoText

        sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(riferimentiOp))
        sx_PutDouble(StringTable.GetString2(490636), 0)

        sx_Select(BatchRunner.LastIndexThird)
        sx_Close()

        ' Balances change only once every record is written, using all entries collected from the
        ' FA, FV and GC lines.
        LedgerDatabase.UpdateAccountBalances(tColl, False)
        ' Rate records are saved under the FA operation number from the TBVAR lines, and only when
        ' chkRatei is ticked.
        If chkRatei.Checked Then SaveRateRecords(AmountFormatter.FormatNumberText(numeroOpFA), TBVAR)
        ' Copies the attachment only when a progressive name was generated above.
        If Trim(zippedFilePath) <> "" Then AppHelpers.SaveDocument(AttachmentPath2, zippedFilePath)

        ' Four slots exist, but only index 0 is filled. The loop skips empty descriptions, so a
        ' single journal row is appended.
        Dim descrizioni(3) As String
        Dim importi(3) As Decimal
        If protocolPrefix = StringTable.GetString2(58) Then
            extraNote = ""
            ' The extra note is added only when EmptyText, once trimmed, is longer than five
            ' characters.
            If Trim(EmptyText) <> "" And Len(Trim(EmptyText)) > 5 Then extraNote = StringTable.GetString2(498102) & EmptyText
            descrizioni(0) = mskDeskOp.Text & StringTable.GetString2(480) & extraNote
            descrizioni(1) = ""
            descrizioni(2) = ""
            descrizioni(3) = ""
            importi(0) = Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text))
            importi(1) = 0
            importi(2) = 0
            importi(3) = 0
            regDate = mskDataReg.Text
            docKind = StringTable.GetString2(28506)
            ' docKind keeps its default unless txtTypeDoc matches one of three codes.
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(507504) Then docKind = StringTable.GetString2(498116)
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(507516) Then docKind = StringTable.GetString2(498124)
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(507528) Then docKind = StringTable.GetString2(498132)
            ' The progressive starts at 1 on an empty table. Otherwise it continues from the last
            ' stored value plus one and grows by one per appended row.
            Dim progressivo As Integer = 1
            If BatchRunner.OpenTableForAppend(StringTable.GetString2(70), True) Then
                sx_GoBottom()
                Dim ultimoProgressivo As String
                If Not sx_Eof() Then
                    ultimoProgressivo = sx_GetString(StringTable.GetString2(258990))
                    progressivo = CInt(Val(ultimoProgressivo) + 1)
                End If
                For idx = 0 To UBound(descrizioni)
                    Dim descrizione As String = descrizioni(idx)
                    If descrizione <> "" Then
                        amount = importi(idx)
                        vatAmount = 0
                        otherAmount = 0
                        sx_AppendBlank()
                        sx_Replace(StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(regDate))
                        sx_Replace(StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(progressivo.ToString(StringTable.GetString2(486))))
                        sx_Replace(StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(docKind))
                        sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(descrizione))
                        sx_Replace(StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(numeroTesto))
                        sx_Replace(StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(259258)))
                        sx_PutDouble(StringTable.GetString2(259002), amount)
                        sx_PutDouble(StringTable.GetString2(259020), otherAmount)
                        sx_PutDouble(StringTable.GetString2(259030), vatAmount)
                        sx_PutDouble(StringTable.GetString2(259046), otherAmount)
                        progressivo = progressivo + 1
                    End If
                Next
                sx_Select(BatchRunner.SecondCursor4)
                sx_Close()
            End If
        End If
        ' Closes every table left open by the appends above before the optional export and
        ' dialogs.
        sx_CloseAll()

        ' In read-only state, the three operation numbers are exported to a stamped archive file,
        ' each with the same detail and document type.
        If AppState.IsReadOnly Then
            Dim archiveName As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
            Dim tArrConti As New List(Of FileHelper.RecordEntry)
            Dim tConto As New FileHelper.RecordEntry
            tConto.Title = numeroOpFA
            tConto.Detail = StringTable.GetString2(46)
            tConto.Note = AppState.ArchiveDocumentType
            tArrConti.Add(tConto)

            tConto = New FileHelper.RecordEntry
            tConto.Title = numeroOpFV
            tConto.Detail = StringTable.GetString2(46)
            tConto.Note = AppState.ArchiveDocumentType
            tArrConti.Add(tConto)

            tConto = New FileHelper.RecordEntry
            tConto.Title = numeroOpGC
            tConto.Detail = StringTable.GetString2(46)
            tConto.Note = AppState.ArchiveDocumentType
            tArrConti.Add(tConto)
            FileHelper.ExportRecords(CStr(archiveName), tArrConti)
        End If

        ' Confirmation is set before the optional dialogs, so closing them does not undo it.
        IsConfirmed = True

        If AppState.IsPaged Then
            ' The due amount is taken from GC row 1, the second grid row, column 2. When ModeFlag
            ' matches the marker, column 3 is used instead.
            Dim importoScadenza As Decimal = Math.Round(Val(AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(1, 2))), 2)
            If ModeFlag = StringTable.GetString2(64) Then importoScadenza = Math.Round(Val(AmountFormatter.DecodeAmountText(FlexGC.TextMatrix(1, 3))), 2)
            Dim confermaDialog As New PostingConfirmDialog()
            confermaDialog.ShowDialog()
            confermaDialog.Dispose()
            ' ProxyPort 1 opens the due-date form with accounting disabled. ProxyPort 2 also
            ' passes ApolloAddress as the company code and enables accounting. Other values show
            ' only the confirmation dialog.
            If AppState.ProxyPort = 1 Then
                Dim TF113 As New Invoicing.InvoiceEntryForm
                With TF113
                    .txtDatReg.Text = DataRegistrazione
                    .CompanyTypeCode = ContoText
                    .txtNumOp.Text = numeroOpFA
                    .CustomerCode = mskNumFT.Text
                    .ClientCode = mskConto.Text
                    .InvoiceDate = DataDocumento
                    .TotalAmount = importoScadenza
                    .OperationDescription = descOperazione
                    .AccountingEnabled = False
                    .ForceTotalCalculation = False
                    If ModeFlag = StringTable.GetString2(64) Then
                        .StatusMessage = StringTable.GetString2(110500)
                    Else
                        .StatusMessage = StringTable.GetString2(54278)
                    End If
                    ' Due dates are refreshed from the values assigned above before the form is
                    ' shown, so these assignments must precede this call.
                    .RefreshDueDates(numeroOpFA)
                    .ShowDialog()
                    .Dispose()
                End With
            End If

            If AppState.ProxyPort = 2 Then
                Dim TF241 As New Invoicing.InvoiceEntryForm
                With TF241
                    .CompanyTypeCode = ContoText
                    .txtNumOp.Text = numeroOpFA
                    .CustomerCode = mskNumFT.Text
                    .ClientCode = mskConto.Text
                    .InvoiceDate = DataDocumento
                    .TotalAmount = importoScadenza
                    .OperationDescription = descOperazione
                    .CompanyCode = ApolloAddress
                    .AccountingEnabled = True
                    .txtDatReg.Text = DataRegistrazione
                    .ForceTotalCalculation = False
                    If ModeFlag = StringTable.GetString2(64) Then
                        .StatusMessage = StringTable.GetString2(110500)
                    Else
                        .StatusMessage = StringTable.GetString2(54278)
                    End If
                    .RefreshDueDates(numeroOpFA)
                    .ShowDialog()
                    .Dispose()
                End With
            End If
        End If

        ' Reached only after every write and dialog. Closing the dialogs has no effect on the
        ' result.
        success = True
    End Sub

End Class
End Namespace
