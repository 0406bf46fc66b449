' Validates a purchase invoice typed into the form and, when it passes, posts it as three linked
' accounting entries: a purchase entry, a sales entry and a transfer entry. Each entry is appended
' to the main table and then, for the purchase and sales sides, mirrored into a register table
' with its own running number. The steps run in a fixed order: field checks, totals and balance
' checks, saving the document through ImportEntries, writing the entries, then updating accruals,
' account balances and the list table. Every posted account line is also collected in memory so
' that balances are updated in one call near the end. The ByRef flag turns True only when the
' whole sequence finishes.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports Accounting
Imports Calculations
Imports Dialogs
Imports SessionState
Imports MessageDialogs
Imports AmountTools
Imports Data
Imports ApolloFormatting
Imports ModeRouting
Imports ClinicLedger
Imports DatabaseAccess
Imports DataFileTools

Namespace Invoicing5
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The parameter a is set False at once and becomes True only on the last line of the save
        ''' path, so every early Exit Sub, and every branch that only shows a message, reports
        ''' failure to the caller.
        ''' </summary>
        Private Sub SaveEntriesWithTransfer(ByRef a As Boolean)
            ' The two VAT account codes are copied from the text boxes into form fields before any
            ' check runs. The purchase and sales VAT rows written further down are built from
            ' these fields.
            PurchaseVatCode = txtCodIVAACQ.Text.Trim
            SalesVatCode = txtCodIVAVEN.Text.Trim
            a = False
            ' s_Aliquota is written into a field of both the purchase and sales entries. It is
            ' compared again before the list table is written, and it is not reassigned in
            ' between.
            Dim s_Aliquota As String = StringTable.GetString2(100)
            Dim NomeFileCreato As String = ""
            Dim ImpElencoAltro As Decimal, ImpElencoImp As Decimal, ImpElencoIva As Decimal, ImpElenco As Decimal
            Dim rowelenco As Integer
            Dim sTipoDoc As String, sDataElenco As String, sRiferimento As String
            Dim ImpSommaAvere As Decimal, ImpSommaDare As Decimal, ImpTotVendite As Decimal, ImpImponibiliPos As Decimal, ImpImposta As Decimal, ImpImponibiliNeg As Decimal
            Dim sCodIvaT As String, DeskIva As String, sTrasportatore As String
            Dim sMsgOut As String = ""
            Dim sMsgOut3 As Integer
            Dim codDetra As String, desIvaAcquisti As String, contRegAcq As String, sQuery As String
            Dim ImpImponibile As Decimal
            Dim NumConto As String, sData2 As String, sData As String, sNumRegistrazione As String
            Dim idBottone As Integer
            Dim ImpIVA As Decimal
            Dim riga As Integer, iCont As Integer
            Dim DeskFV As String, Desk As String, DataFatt_Part As String, DataReg_PART As String, year_Ins As String
            Dim ImpTotDoc As Decimal
            ' Collects one classConti per posted account line across all three entries.
            ' LedgerDatabase.UpdateAccountBalances receives the whole list only after every table
            ' write has finished.
            Dim ElencoRegistrazioni As New List(Of classConti)
            ' The row arrays have ten slots (0 to 9), but every loop fills and reads slots 1 to 9,
            ' matching grid rows 0 to 8. Slot 0 is left as declared.
            Dim MatrModelAcquisti(9) As RecordExporter.FixedCharLayoutOne
            Dim MatrCodeAcquisti(9) As String, MatrCodeVendita(9) As String
            Dim MatrAcquisti(9) As RecordExporter.FixedCharLayoutOne
            Dim MatrModelVendita(9) As RecordExporter.FixedCharLayoutOne
            Dim Str_Conti(9) As Object
            ' FillOutputVarsForLUD receives the purchase and sales arrays before the grids are
            ' copied into them. Fields the grid loops do not assign, such as Part6, keep whatever
            ' this call put there.
            FillOutputVarsForLUD(MatrAcquisti, MatrModelVendita)
            UpdateRateiGrid()
            ' RecordKey is cleared here. The accrual branch near the end deletes a record only
            ' when RecordKey is non-blank by then.
            RecordKey = ""
            Dim iEsito As Short
            '
            'controlli
            '----
            If mskNumFT.Text = "" Then
                '
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                '--------------
            ElseIf ImpTotDoc < 0 Then
                'Imponibile negativo
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                '--------
            End If
            '------
            Dim d As DateFormatter
            Dim cCodConto As String
            Dim ImpSomma As Decimal, ImpImposteVeicoli As Decimal
            Dim sNumConto As String
            Dim ImpostaVendite As Decimal, ImponibileVendite As Decimal, ImpostaAcquisti As Decimal, ImponibileAcquisti As Decimal, ImpSommaV As Decimal, ImpSommaC As Decimal
            Dim FattureRitoruneNome As String, sChiave1 As String, sChiave2 As String, sChiave3 As String
            Dim NuovoConto As classConti
            Dim DataR1 As String, DescrGiroconto As String, sRiferimenti As String
            Dim nRiga As Integer
            ' Scans the nine purchase grid rows for an account in column 0 without a VAT code in
            ' column 3. The message shows the zero-based row index, and Str adds a leading space
            ' to that number.
            For nRiga = 0 To 8
                Dim sContoRiga As String = FlexFA.TextMatrix(nRiga, 0).Trim
                Dim sAliquotaRiga As String = FlexFA.TextMatrix(nRiga, 3).Trim
                If sContoRiga <> "" And sAliquotaRiga = "" Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(491766) & Str(nRiga) & StringTable.GetString2(491818), vbCritical, StringTable.GetString2(1720)) : Exit Sub
                End If
            Next
            '
            d = New DateFormatter
            ' All three dates are reformatted by the same DateFormatter and format string. The Mid
            ' calls below rely on this fixed layout: day in characters 1–2, month in 4–5 and year
            ' in 7–10.
            mskDataDoc.Text = d.Format(mskDataDoc.Text, StringTable.GetString2(1114))
            mskDataReg.Text = d.Format(mskDataReg.Text, StringTable.GetString2(1114))
            txtDataIVA.Text = d.Format(txtDataIVA.Text, StringTable.GetString2(1114))
            '
            If Not frameElenchi.Visible Then
                '
                year_Ins = Mid(txtDataIVA.Text & Space(7), 7, 4)
                '
            Else
                year_Ins = txtAnnoFatRif.Text
            End If
            '
            If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then
                '
                Dim newdate As New MessageDialog
                If Not IsDate(mskDataReg.Text) Then
                    newdate.lblTesto.Text = StringTable.GetString2(491850)
                    mskDataReg.Focus()
                End If
                If Not IsDate(mskDataDoc.Text) Then
                    newdate.lblTesto.Text = StringTable.GetString2(491976)
                    mskDataDoc.Focus()
                End If
                newdate.ShowDialog()
            Else
                '
                DocumentDate = mskDataDoc.Text
                RegistrationDate = mskDataReg.Text
                '
                DateChecks.CheckAgainstConfiguredDates(RegistrationDate, iEsito)
                If iEsito = 3 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(492098), vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                    '---------------
                End If
                '
                DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, iEsito)
                If iEsito = 1 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(324182), vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                    '------------
                End If
                '
                If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(492538), vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                    '--------------------------
                End If
                '
                cCodConto = FlexFA.TextMatrix(0, 0).Trim
                If cCodConto = "" Or Len(cCodConto) < 7 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(492628), vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                    '---------------------
                End If
                '-------------------------------------
                '-
                DataReg_PART = mskDataReg.Text
                DataFatt_Part = txtDataIVA.Text
                '
                DateChecks.IsSecondDateEarlier(DataReg_PART, DataFatt_Part, iEsito)
                If iEsito = 1 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(497830), vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                    '-------------------------------------
                End If
                '-----------
                Desk = mskDeskOp.Text
                DeskFV = txtDeskFV.Text
                '
                ImpSomma = 0 : ImpImposteVeicoli = 0
                '
                For iCont = 0 To 8
                    '
                    MatrAcquisti(iCont + 1).Part1 = FlexFA.TextMatrix(iCont, 0)
                    MatrAcquisti(iCont + 1).Part2 = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(iCont, 2))
                    '
                    MatrAcquisti(iCont + 1).Part3 = FlexFA.TextMatrix(iCont, 3)
                    '
                    'estraiamo l'aliquota del rigo
                    MatrCodeAcquisti(iCont + 1) = FlexFA.TextMatrix(iCont, 3)
                    ' A VAT code whose Val is 0 keeps column 4 as raw text. Otherwise the VAT
                    ' amount is normalised and added to one of two running totals, chosen by
                    ' whether column 7 contains the marker string. Example: rows with VAT 10
                    ' (marked) and 4 (unmarked) give ImpSomma 10 and ImpImposteVeicoli 4.
                    If Val(MatrCodeAcquisti(iCont + 1)) = 0 Then
                        MatrAcquisti(iCont + 1).Part4 = FlexFA.TextMatrix(iCont, 4)
                    Else
                        sNumConto = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(iCont, 4))
                        MatrAcquisti(iCont + 1).Part4 = sNumConto
                        If FlexFA.TextMatrix(iCont, 7).Contains(StringTable.GetString2(8578)) = True Then
                            ImpSomma = CDbl(ImpSomma) + Val(sNumConto)
                        Else
                            ImpImposteVeicoli = CDbl(ImpImposteVeicoli) + Val(sNumConto)
                        End If
                    End If
                    ' Column 6 containing the same marker picks which of two single-character
                    ' codes goes into Part5. Part5 is later written as the one-character
                    ' detraction field of the row.
                    If FlexFA.TextMatrix(iCont, 6).Contains(StringTable.GetString2(8578)) = True Then
                        MatrAcquisti(iCont + 1).Part5 = StringTable.GetString2(106)
                    Else
                        MatrAcquisti(iCont + 1).Part5 = StringTable.GetString2(360)
                    End If
                    MatrAcquisti(iCont + 1).Part7 = FlexFA.TextMatrix(iCont, 5)
                    '
                    If Not Trim(New String(MatrAcquisti(iCont + 1).Part1)) = "" Then
                        Str_Conti(iCont + 1) = CurrentUser & StringTable.GetString2(501044) & FlexFA.TextMatrix(iCont, 5)
                    Else
                        Str_Conti(iCont + 1) = FlexFA.TextMatrix(iCont, 5)
                    End If
                Next
                '
                For iCont = 0 To 8
                    '
                    MatrModelVendita(iCont + 1).Part1 = FlexFV.TextMatrix(iCont, 0)
                    MatrModelVendita(iCont + 1).Part2 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(iCont, 2))
                    MatrModelVendita(iCont + 1).Part3 = FlexFV.TextMatrix(iCont, 3)
                    MatrCodeVendita(iCont + 1) = FlexFV.TextMatrix(iCont, 3)
                    '
                    If Val(MatrCodeVendita(iCont + 1)) = 0 Then
                        MatrModelVendita(iCont + 1).Part4 = FlexFV.TextMatrix(iCont, 4)
                        '
                    Else
                        '
                        MatrModelVendita(iCont + 1).Part4 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(iCont, 4))
                    End If
                    If FlexFV.TextMatrix(iCont, 6).Contains(StringTable.GetString2(8578)) = True Then
                        MatrModelVendita(iCont + 1).Part5 = StringTable.GetString2(106)
                    Else
                        MatrModelVendita(iCont + 1).Part5 = StringTable.GetString2(360)
                    End If
                    '
                    If Not Trim(New String(MatrModelVendita(iCont + 1).Part1)) = "" Then
                        MatrModelVendita(iCont + 1).Part7 = CurrentUser & StringTable.GetString2(501044) & Trim(FlexFV.TextMatrix(iCont, 5))
                    Else
                        MatrModelVendita(iCont + 1).Part7 = Trim(FlexFV.TextMatrix(iCont, 5))
                    End If
                    '
                Next
                '
                ImpostaVendite = 0
                ImponibileVendite = 0
                ImpostaAcquisti = 0
                ImponibileAcquisti = 0
                ' Sums sales taxable and VAT over slots 1 to 9, adding VAT only for rows with a
                ' non-zero VAT code. Any row whose rounded taxable exceeds AppState.Increment
                ' aborts, and the message shows that limit.
                For riga = 1 To 9
                    If Math.Round(Val(New String(MatrModelVendita(riga).Part2)), 2) > CDbl(AppState.Increment) Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                    End If
                    If Not Val(New String(MatrModelVendita(riga).Part3)) = 0 Then
                        ImpIVA = Math.Round(Val(New String(MatrModelVendita(riga).Part4)), 2)
                        ImpostaVendite = Math.Round(ImpostaVendite + ImpIVA, 2)
                    End If
                    ImponibileVendite = CDbl(ImponibileVendite) + Math.Round(Val(New String(MatrModelVendita(riga).Part2)), 2)
                Next
                ' The document total is read from the invoice total box. It is the figure the
                ' purchase side must match and the base for the ledger posting further down.
                ImpTotDoc = Math.Round(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)), 2)
                '
                If ImpTotDoc < 0 Then
                    'Imponibile negativo
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                End If
                ' Same limit check and totals for the purchase side. Here the VAT code is read
                ' from MatrCodeAcquisti rather than from Part3, which holds the same column.
                For riga = 1 To 9
                    If Math.Round(Val(New String(MatrAcquisti(riga).Part2)), 2) > CDbl(AppState.Increment) Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                    End If
                    '
                    If Not Val(MatrCodeAcquisti(riga)) = 0 Then
                        ImpIVA = Math.Round(Val(New String(MatrAcquisti(riga).Part4)), 2)
                        ImpostaAcquisti = Math.Round(ImpostaAcquisti + ImpIVA, 2)
                    End If
                    ImponibileAcquisti = CDbl(ImponibileAcquisti) + Math.Round(Val(New String(MatrAcquisti(riga).Part2)), 2)
                Next
                '
                ImpSommaV = 0 : ImpSommaC = 0
                ' Adds up the debit and credit columns over every row of the transfer grid. The
                ' transfer entry written later reads only rows 0 to 8.
                For iCont = 0 To FlexGC.RowCount - 1
                    Dim ImpToDare As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(iCont, 2))) : Dim ImpToAvere As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(iCont, 3)))
                    ImpSommaV = Math.Round(ImpSommaV + ImpToDare, 2) : ImpSommaC = Math.Round(ImpSommaC + ImpToAvere, 2)
                Next
                '
                If ImpSommaV <> ImpSommaC Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(501082) & Str(ImpSommaV - ImpSommaC) & StringTable.GetString2(501164), vbInformation, StringTable.GetString2(1720))
                ElseIf ImpTotDoc > AppState.Increment Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, vbExclamation, StringTable.GetString2(1720)) : Exit Sub
                Else
                    ' A purchase total (taxable plus VAT) that differs from the document total
                    ' opens a popup showing the difference. Example: total 122.00 against 100.00 +
                    ' 20.00 shows 2.00.
                    If Not Math.Round(ImpostaAcquisti + ImponibileAcquisti, 2) = Math.Round(ImpTotDoc, 2) Then
                        Dim ImpDiff As Decimal = Math.Round(ImpTotDoc - (ImpostaAcquisti + ImponibileAcquisti), 2)
                        Dim msg As String = StringTable.GetString2(497956) & ImpDiff
                        '---------------
                        Dim c_HO As New MessagePopupForm
                        c_HO.lblTesto.Text = StringTable.GetString2(324728) & msg & StringTable.GetString2(498038)
                        c_HO.ShowDialog()
                        ' The popup's CloseCode drives the outcome. Code 27 offers to close all
                        ' tables and the form. Any code other than F7 then abandons the save, so
                        ' F7 is the only way to post with a difference.
                        idBottone = c_HO.CloseCode
                        c_HO.Close()
                        If idBottone = 27 Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), vbYesNo, StringTable.GetString2(324822)) = vbYes Then
                                ApolloAPI.sx_CloseAll() : Me.Visible = False : Me.Close() : Exit Sub
                            End If
                        End If
                        If Not idBottone = System.Windows.Forms.Keys.F7 Then Exit Sub
                    End If
                    '
                    FattureRitoruneNome = PreviousAttachmentPath
                    '
                    PreviousAttachmentPath = ""
                    'qua salva documento e vediamo se è andato tutto bene
                    If Not ImportEntries(False) Then
                        'se non ha salvato qualcosa è andato storto
                        PreviousAttachmentPath = FattureRitoruneNome : ApolloAPI.sx_CloseAll() : Exit Sub
                    Else
                        '
                        PreviousAttachmentPath = FattureRitoruneNome
                        ' A new progressive file name is generated only when there was no previous
                        ' attachment and the current attachment path names an existing file.
                        ' Otherwise the previous name, possibly blank, is reused.
                        If Trim(PreviousAttachmentPath) = "" AndAlso File.Exists(AttachmentPath) AndAlso Trim(AttachmentPath) <> "" Then
                            NomeFileCreato = AppHelpers.NextProgressiveNumber()
                        Else
                            NomeFileCreato = PreviousAttachmentPath
                        End If
                    End If
                    '
                    AppState.LastRunStamp = mskDataReg.Text
                    ' The main table must open before any entry is written. On failure all tables
                    ' close and the form shuts.
                    If Not BatchRunner.OpenMainTable(StringTable.GetString2(70), True) Then
                        ApolloAPI.sx_CloseAll() : Me.Visible = False : Me.Close() : Exit Sub
                    End If
                    '
                    sChiave1 = AmountFormatter.NormalizeTextSafe(Keys(0))
                    sChiave2 = AmountFormatter.NormalizeTextSafe(Keys(1))
                    sChiave3 = AmountFormatter.NormalizeTextSafe(Keys(2))
                    sNumRegistrazione = AmountFormatter.FormatNumberText(sChiave1)
                    ' Starts the purchase entry in the main table. The dates are packed as day,
                    ' month and year without separators, taken from characters 1–2, 4–5 and 7–10.
                    ApolloAPI.sx_AppendBlank()
                    sData = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                    sData2 = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiave1)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sData))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData2))
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(Desk))
                    ' The value written is a fixed string followed by the fifth character of
                    ' CurrentUser. Padding with five spaces makes that character a space when the
                    ' user text is shorter.
                    ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(59224) & Mid(CurrentUser & Space(5), 5, 1))))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(s_Aliquota & Space(2)))
                    ' The attachment field is blanked when the attachment was removed and no path
                    ' remains. Otherwise it gets the name chosen above, which can also be blank.
                    If Trim(AttachmentPath) = "" And AttachmentRemoved Then
                        ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))
                    Else
                        ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(NomeFileCreato))
                    End If
                    '
                    NumConto = Mid(mskConto.Text & Space(7), 1, 7)
                    ImpImponibile = Math.Round(ImpostaAcquisti + ImponibileAcquisti, 2)
                    sQuery = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpImponibile, 9)) & Space(9), 1, 9)
                    contRegAcq = Mid(CurrentStatus & Space(1), 1, 1)
                    ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq))
                    ' Every posted line is mirrored into ElencoRegistrazioni with its account,
                    ' sign code and amount. Lines with a blank account are skipped, so empty grid
                    ' rows never reach the balance update.
                    NuovoConto = New classConti
                    With NuovoConto
                        .sCodice = NumConto
                        .sDareAvere = contRegAcq
                        .dImporto = ImpImponibile
                    End With
                    'PER EVITARE CHE ENTRI LA PRIMA RIGA VUOTA
                    If Not NuovoConto.sCodice.Trim = "" Then ElencoRegistrazioni.Add(NuovoConto)

                    ' Each purchase row goes into a field whose name is a string-table prefix plus
                    ' the row number. Trim(Str(riga)) gives "1" to "9" without the leading space
                    ' Str adds. The line is 7 + 9 + 1 + 14 + 1 characters wide.
                    For riga = 1 To 9
                        '
                        NumConto = Mid(New String(MatrAcquisti(riga).Part1) & Space(7), 1, 7)
                        sQuery = Mid(Trim(AmountFormatter.FormatAmountText(New String(MatrAcquisti(riga).Part2), 9)) & Space(9), 1, 9)
                        contRegAcq = Mid(New String(MatrAcquisti(riga).Part6) & Space(1), 1, 1)
                        desIvaAcquisti = Mid(New String(MatrAcquisti(riga).Part7) & Space(14), 1, 14)
                        codDetra = Mid(New String(MatrAcquisti(riga).Part5) & Space(1), 1, 1)
                        ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(riga)), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq & desIvaAcquisti & codDetra))
                        ' The per-row description field gets the user-prefixed text built from
                        ' Str_Conti, not the 14-character truncated copy.
                        ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(riga)), 1024, ByteConverter.ToDefaultBytes(CStr(Str_Conti(riga))))
                        '
                        NuovoConto = New classConti
                        With NuovoConto
                            .sCodice = NumConto
                            .sDareAvere = contRegAcq
                            .dImporto = Val(New String(MatrAcquisti(riga).Part2))
                        End With
                        'PER EVITARE CHE ENTRI LA PRIMA RIGA VUOTA
                        If Not NuovoConto.sCodice.Trim = "" Then ElencoRegistrazioni.Add(NuovoConto)
                    Next
                    '
                    NumConto = Mid(PurchaseVatCode & Space(7), 1, 7)
                    sQuery = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpostaAcquisti, 9)) & Space(9), 1, 9)
                    contRegAcq = Mid(Prefix & Space(1), 1, 1)
                    desIvaAcquisti = Mid(Desk & Space(14), 1, 14)
                    codDetra = StringTable.GetString2(360)
                    ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq & desIvaAcquisti & codDetra))
                    ' PeriodMinColumn is stored in the entry. Adding AppState.HeaderRowHeight to
                    ' it gives the sequence number that ModeRouter and the Select Case below work
                    ' from.
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), PeriodMinColumn)
                    NuovoConto = New classConti
                    With NuovoConto
                        .sCodice = NumConto
                        .sDareAvere = contRegAcq
                        .dImporto = ImpostaAcquisti
                    End With
                    'PER EVITARE CHE ENTRI LA PRIMA RIGA VUOTA
                    If Not NuovoConto.sCodice.Trim = "" Then ElencoRegistrazioni.Add(NuovoConto)
                    '
                    FirstSequence = PeriodMinColumn + AppState.HeaderRowHeight
                    sMsgOut3 = 0
                    ' ModeRouter.ApplyMode can return 3 in sMsgOut3, which stops the save after
                    ' the main-table purchase entry has been appended.
                    ModeRouter.ApplyMode(FirstSequence, sMsgOut3, StringTable.GetString2(70))
                    If sMsgOut3 = 3 Then ApolloAPI.sx_CloseAll() : Exit Sub
                    '
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_GoBottom()
                    If ApolloAPI.sx_Eof <> 0 Then
                        BatchRunner.RunUnorderedBatch("", True)
                        ApolloAPI.sx_Go(1)
                        ' Example: FirstSequence 18 with a stored counter of 50 gives "49", and
                        ' then 50 after the increment. A FirstSequence outside 17 to 20 leaves
                        ' sMsgOut empty, so Val gives 0 and the number becomes 1.
                        Select Case FirstSequence
                            Case 17
                                sMsgOut = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453582)) - 1))
                                '
                            Case 18
                                sMsgOut = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453602)) - 1))
                                '
                            Case 19
                                sMsgOut = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453622)) - 1))
                                '
                            Case 20
                                sMsgOut = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453642)) - 1))
                                '
                        End Select
                        ApolloAPI.sx_Close()
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Else
                        '
                        Dim ss As String = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                        sMsgOut = AmountFormatter.NormalizeText(ss)
                        '
                    End If
                    ' Str adds a leading space for non-negative numbers, so the result is trimmed
                    ' before being formatted into the record.
                    sMsgOut = Str(Val(sMsgOut) + 1)
                    sMsgOut = sMsgOut.Trim
                    '
                    DataR1 = ""
                    ' When the VAT date falls in a later year than the registration date, its
                    ' month is shifted by 12. Example: VAT month 02 in the following year becomes
                    ' 14, formatted with the string-table pattern.
                    If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
                        DataR1 = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
                    Else
                        DataR1 = Mid(txtDataIVA.Text, 4, 2)
                    End If
                    ' The purchase register record is appended. Unlike the main-table entry, its
                    ' second date is the VAT date, and it also carries the invoice number, the
                    ' shifted month and the year chosen at the start.
                    ApolloAPI.sx_Select(BatchRunner.Setting144) : ApolloAPI.sx_AppendBlank()
                    sData = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                    sData2 = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                    ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sMsgOut)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiave1)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sData))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData2))
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(Desk))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(DataR1))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(year_Ins))
                    NumConto = Mid(mskConto.Text & Space(7), 1, 7)
                    ImpImponibile = Math.Round(ImpostaAcquisti + ImponibileAcquisti, 2)
                    sQuery = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpImponibile, 9)) & Space(9), 1, 9)
                    contRegAcq = Mid(CurrentStatus & Space(1), 1, 1)
                    ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq))
                    ' Register rows are wider than main-table rows: 7 + 9 + 3 + 9 + 1 + 1 + 14
                    ' characters. The VAT code is also written separately, padded to six
                    ' characters, in a numbered field per row.
                    For riga = 1 To 9
                        '
                        NumConto = Mid(New String(MatrAcquisti(riga).Part1) & Space(7), 1, 7)
                        sQuery = Mid(Trim(AmountFormatter.FormatAmountText(New String(MatrAcquisti(riga).Part2), 9)) & Space(9), 1, 9)
                        contRegAcq = Mid(Trim(New String(MatrAcquisti(riga).Part3)) & Space(3), 1, 3)
                        '
                        If Val(MatrCodeAcquisti(riga)) = 0 And Val(New String(MatrAcquisti(riga).Part4)) = 0 Then
                            desIvaAcquisti = Mid(Trim(New String(MatrAcquisti(riga).Part4)) & Space(9), 1, 9)
                        Else
                            desIvaAcquisti = Mid(Trim(AmountFormatter.FormatAmountText(New String(MatrAcquisti(riga).Part4), 9)) & Space(9), 1, 9)
                        End If
                        codDetra = Mid(New String(MatrAcquisti(riga).Part5) & Space(1), 1, 1)
                        sTrasportatore = Mid(New String(MatrAcquisti(riga).Part6) & Space(1), 1, 1)
                        DeskIva = Mid(New String(MatrAcquisti(riga).Part7) & Space(14), 1, 14)
                        ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(riga)), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq & desIvaAcquisti & codDetra & sTrasportatore & DeskIva))
                        sCodIvaT = Mid(Trim(MatrCodeAcquisti(riga)) & Space(6), 1, 6)
                        ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(riga)), 1024, ByteConverter.ToDefaultBytes(sCodIvaT))
                    Next
                    ' The purchase register record is committed and the register closed before the
                    ' sales side reopens it for its own record.
                    ApolloAPI.sx_Commit()
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_Close()
                    ' The attachment is saved only when a file name was produced, and either a
                    ' path exists or the attachment was removed with no path.
                    If Trim(NomeFileCreato) <> "" Then
                        If Trim(AttachmentPath) = "" And AttachmentRemoved Or Trim(AttachmentPath) <> "" Then AppHelpers.SaveDocument(AttachmentPath, NomeFileCreato)
                    End If
                    ' When AppState.CacheMinutes is 4, a ledger record is posted. Positive taxable
                    ' is the document total minus purchase VAT plus the unmarked VAT total.
                    ' Example: 122 total, 22 VAT, 0 unmarked gives 100 taxable and 0 tax.
                    If AppState.CacheMinutes = 4 Then
                        ImpImponibiliNeg = 0
                        ImpImposta = ImpImposteVeicoli
                        ImpImponibiliPos = ImpTotDoc - ImpostaAcquisti + ImpImposteVeicoli
                        Dim codCliente As String = mskConto.Text
                        LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(sChiave1), CurrentUser, codCliente, CurrentStatus, ImpImponibiliPos, ImpImposta, 0, ImpImponibiliNeg, 0, 0, 0)
                    End If
                    '
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ' The Mid statement overwrites the first three characters of the sales
                    ' description with those of the operation text, without changing its length. A
                    ' blank description is left blank.
                    If DeskFV <> "" Then Mid(DeskFV, 1, 3) = Mid(mskDeskOp.Text, 1, 3)
                    ' The sales entry mirrors the purchase entry but uses the second key, the
                    ' customer account, the sales description and the SecondaryPrefix sign code.
                    ' Its header amount is sales taxable plus sales VAT.
                    ApolloAPI.sx_AppendBlank()
                    sData = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                    sData2 = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiave2)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sData))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData2))
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DeskFV))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(132828) & Mid(CurrentUser & Space(5), 5, 1))))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(s_Aliquota))
                    ImpTotVendite = Math.Round(ImpostaVendite + ImponibileVendite, 2)
                    NumConto = Mid(txtCodCliente.Text & Space(7), 1, 7)
                    sQuery = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpTotVendite, 9)) & Space(9), 1, 9)
                    contRegAcq = Mid(SecondaryPrefix & Space(1), 1, 1)
                    ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq))
                    NuovoConto = New classConti
                    With NuovoConto
                        .sCodice = NumConto
                        .sDareAvere = contRegAcq
                        .dImporto = ImpTotVendite
                    End With
                    'PER EVITARE CHE ENTRI LA PRIMA RIGA VUOTA
                    If Not NuovoConto.sCodice.Trim = "" Then ElencoRegistrazioni.Add(NuovoConto)
                    ' Sales rows are written in the same 7 + 9 + 1 + 14 + 1 layout. The
                    ' description field takes Part7 directly, which already carries the user
                    ' prefix for non-empty rows.
                    For riga = 1 To 9
                        '
                        NumConto = Mid(New String(MatrModelVendita(riga).Part1) & Space(7), 1, 7)
                        sQuery = Mid(Trim(AmountFormatter.FormatAmountText(New String(MatrModelVendita(riga).Part2), 9)) & Space(9), 1, 9)
                        contRegAcq = Mid(New String(MatrModelVendita(riga).Part6) & Space(1), 1, 1)
                        desIvaAcquisti = Mid(New String(MatrModelVendita(riga).Part7) & Space(14), 1, 14)
                        codDetra = Mid(New String(MatrModelVendita(riga).Part5) & Space(1), 1, 1)
                        ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(riga)), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq & desIvaAcquisti & codDetra))
                        ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(riga)), 1024, ByteConverter.ToDefaultBytes(New String(MatrModelVendita(riga).Part7)))
                        NuovoConto = New classConti
                        With NuovoConto
                            .sCodice = NumConto
                            .sDareAvere = contRegAcq
                            .dImporto = Val(New String(MatrModelVendita(riga).Part2))
                        End With
                        'PER EVITARE CHE ENTRI LA PRIMA RIGA VUOTA
                        If Not NuovoConto.sCodice.Trim = "" Then ElencoRegistrazioni.Add(NuovoConto)
                    Next
                    '
                    NumConto = Mid(SalesVatCode & Space(7), 1, 7)
                    sQuery = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpostaVendite, 9)) & Space(9), 1, 9)
                    contRegAcq = Mid(_operationDescription & Space(1), 1, 1)
                    desIvaAcquisti = Mid(DeskFV & Space(14), 1, 14)
                    codDetra = StringTable.GetString2(360)
                    ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq & desIvaAcquisti & codDetra))
                    NuovoConto = New classConti
                    With NuovoConto
                        .sCodice = NumConto
                        .sDareAvere = contRegAcq
                        .dImporto = ImpostaVendite
                    End With
                    'PER EVITARE CHE ENTRI LA PRIMA RIGA VUOTA
                    If Not NuovoConto.sCodice.Trim = "" Then ElencoRegistrazioni.Add(NuovoConto)
                    ' Same numbering scheme as the purchase side, based on PeriodMaxColumn, with
                    ' counter fields for sequences 21 to 24. A mode result of 3 stops the save
                    ' after the sales entry has been appended.
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), PeriodMaxColumn)
                    PurchaseRegisterIndex = PeriodMaxColumn + AppState.HeaderRowHeight
                    sMsgOut3 = 0
                    ModeRouter.ApplyMode(PurchaseRegisterIndex, sMsgOut3, StringTable.GetString2(70))
                    If sMsgOut3 = 3 Then ApolloAPI.sx_CloseAll() : Exit Sub
                    '
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_GoBottom()
                    If ApolloAPI.sx_Eof <> 0 Then
                        BatchRunner.RunUnorderedBatch("", True)
                        ApolloAPI.sx_Go(1)
                        ' For an index outside 21 to 24, sMsgOut keeps the value it had from the
                        ' purchase-side numbering before the increment.
                        Select Case PurchaseRegisterIndex
                            Case 21
                                sMsgOut = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453662)) - 1))
                                '
                            Case 22
                                sMsgOut = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453682)) - 1))
                                '
                            Case 23
                                sMsgOut = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453702)) - 1))
                                '
                            Case 24
                                sMsgOut = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453722)) - 1))
                                '
                        End Select
                        ApolloAPI.sx_Close()
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Else
                        Dim ss As String = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                        sMsgOut = AmountFormatter.NormalizeText(ss)
                    End If
                    sMsgOut = Str(Val(sMsgOut) + 1)
                    sMsgOut = sMsgOut.Trim
                    ' The sales register record takes the same fields as the purchase one. Its
                    ' header uses a different field name and the customer account with the sales
                    ' total.
                    ApolloAPI.sx_Select(BatchRunner.Setting144) : ApolloAPI.sx_AppendBlank()
                    sData = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                    sData2 = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                    ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sMsgOut)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiave2)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sData))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData2))
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DeskFV))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(DataR1))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(year_Ins))
                    NumConto = Mid(txtCodCliente.Text & Space(7), 1, 7)
                    sQuery = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpTotVendite, 9)) & Space(9), 1, 9)
                    contRegAcq = Mid(SecondaryPrefix & Space(1), 1, 1)
                    ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq))
                    ' Sales register rows use the same wide layout and zero-text rule as the
                    ' purchase register rows, taking VAT codes from MatrCodeVendita.
                    For riga = 1 To 9
                        '
                        NumConto = Mid(New String(MatrModelVendita(riga).Part1) & Space(7), 1, 7)
                        sQuery = Mid(Trim(AmountFormatter.FormatAmountText(New String(MatrModelVendita(riga).Part2), 9)) & Space(9), 1, 9)
                        contRegAcq = Mid(Trim(New String(MatrModelVendita(riga).Part3)) & Space(3), 1, 3)
                        '
                        If Val(MatrCodeVendita(riga)) = 0 And Val(New String(MatrModelVendita(riga).Part4)) = 0 Then
                            desIvaAcquisti = Mid(Trim(New String(MatrModelVendita(riga).Part4)) & Space(9), 1, 9)
                        Else
                            desIvaAcquisti = Mid(Trim(AmountFormatter.FormatAmountText(New String(MatrModelVendita(riga).Part4), 9)) & Space(9), 1, 9)
                        End If
                        '
                        codDetra = Mid(New String(MatrModelVendita(riga).Part5) & Space(1), 1, 1)
                        sTrasportatore = Mid(New String(MatrModelVendita(riga).Part6) & Space(1), 1, 1)
                        DeskIva = Mid(New String(MatrModelVendita(riga).Part7) & Space(14), 1, 14)
                        ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(riga)), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq & desIvaAcquisti & codDetra & sTrasportatore & DeskIva))
                        sCodIvaT = Mid(Trim(MatrCodeVendita(riga)) & Space(6), 1, 6)
                        ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(riga)), 1024, ByteConverter.ToDefaultBytes(sCodIvaT))
                    Next
                    ApolloAPI.sx_Commit()
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_Close()
                    '
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    DescrGiroconto = StringTable.GetString2(501214) & mskDeskOp.Text
                    For iCont = 0 To 8
                        Dim ImpDareGC As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(iCont, 2))
                        Dim ImpAvereGC As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(iCont, 3))
                        MatrModelAcquisti(iCont + 1).Part1 = FlexGC.TextMatrix(iCont, 0)
                        MatrModelAcquisti(iCont + 1).Part7 = FlexGC.TextMatrix(iCont, 4)
                        If Not Val(ImpAvereGC) = 0 Then
                            MatrModelAcquisti(iCont + 1).Part2 = ImpAvereGC
                            MatrModelAcquisti(iCont + 1).Part6 = StringTable.GetString2(46)
                            ImpSommaAvere = CDbl(ImpSommaAvere) + Val(ImpAvereGC)
                        Else
                            MatrModelAcquisti(iCont + 1).Part2 = ImpDareGC
                            MatrModelAcquisti(iCont + 1).Part6 = StringTable.GetString2(64)
                            ImpSommaDare = CDbl(ImpSommaDare) + Val(ImpDareGC)
                        End If
                    Next
                    ApolloAPI.sx_AppendBlank()
                    sData = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                    sData2 = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiave3)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sData))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData2))
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DescrGiroconto))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(CurrentUser))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                    ' Transfer rows are stored under field suffixes 0 to 8 (riga minus one). The
                    ' purchase and sales entries use 1 to 9.
                    For riga = 1 To 9
                        Dim idxRiga As Object = riga - 1
                        NumConto = Mid(New String(MatrModelAcquisti(riga).Part1) & Space(7), 1, 7)
                        sQuery = Mid(Trim(AmountFormatter.FormatAmountText(New String(MatrModelAcquisti(riga).Part2), 9)) & Space(9), 1, 9)
                        contRegAcq = Mid(New String(MatrModelAcquisti(riga).Part6) & Space(1), 1, 1)
                        desIvaAcquisti = Mid(New String(MatrModelAcquisti(riga).Part7) & Space(14), 1, 14)
                        codDetra = Mid(New String(MatrModelAcquisti(riga).Part5) & Space(1), 1, 1)
                        ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(idxRiga)), 1024, ByteConverter.ToDefaultBytes(NumConto & sQuery & contRegAcq & desIvaAcquisti & codDetra))
                        ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(idxRiga)), 1024, ByteConverter.ToDefaultBytes(New String(MatrModelAcquisti(riga).Part7)))
                        NuovoConto = New classConti
                        With NuovoConto
                            .sCodice = NumConto
                            .sDareAvere = contRegAcq
                            .dImporto = Val(New String(MatrModelAcquisti(riga).Part2))
                        End With
                        'PER EVITARE CHE ENTRI LA PRIMA RIGA VUOTA
                        If Not NuovoConto.sCodice.Trim = "" Then ElencoRegistrazioni.Add(NuovoConto)
                    Next
                    ' The reference field links the three entries: key 1, key 2, key 3 and the
                    ' user, joined by the same separator.
                    sRiferimenti = AmountFormatter.FormatNumberText(sChiave1) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(sChiave2) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(sChiave3) & StringTable.GetString2(1474) & CurrentUser
                    ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(sRiferimenti))
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), 0)
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ApolloAPI.sx_Close()
                    ' With accruals ticked, accrual records are saved under the purchase key from
                    ' the purchase rows. Otherwise a non-blank RecordKey is looked up in the
                    ' extra-column table and deleted, with a pack only when AppState.IsValidated.
                    If chkRatei.Checked Then
                        SaveRateiRecords(AmountFormatter.FormatNumberText(sChiave1), MatrAcquisti)
                    Else
                        RecordKey = Trim(RecordKey)
                        If RecordKey <> "" Then
                            If BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then
                                If ApolloAPI.sx_Seek(RecordKey) <> 0 Then
                                    ApolloAPI.sx_Delete()
                                    If AppState.IsValidated Then ApolloAPI.sx_Pack()
                                End If
                                ApolloAPI.sx_Close()
                            End If
                        End If
                    End If
                    ' All collected account lines from the three entries update balances in one
                    ' call. The False argument is passed unchanged.
                    LedgerDatabase.UpdateAccountBalances(ElencoRegistrazioni, False)
                    Dim DescrElenco(3) As String
                    Dim ImpElencoV(3) As Decimal
                    ' s_Aliquota is not reassigned after its initialisation, so this branch is
                    ' taken on every save that reaches here.
                    If s_Aliquota = StringTable.GetString2(100) Then
                        sRiferimento = ""
                        ' A tax reference is appended to the description only when the account tax
                        ' text has more than five characters after trimming.
                        If Trim(accountTaxInfo) <> "" And Len(Trim(accountTaxInfo)) > 5 Then sRiferimento = StringTable.GetString2(498102) & accountTaxInfo
                        DescrElenco(0) = mskDeskOp.Text & StringTable.GetString2(480) & sRiferimento
                        DescrElenco(1) = ""
                        DescrElenco(2) = ""
                        DescrElenco(3) = ""
                        ' Only the first of the four description slots is filled. The loop below
                        ' skips empty descriptions, so a single list record carrying the document
                        ' total is written.
                        ImpElencoV(0) = Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text))
                        ImpElencoV(1) = 0
                        ImpElencoV(2) = 0
                        ImpElencoV(3) = 0
                        sDataElenco = mskDataReg.Text
                        ' The document type defaults to one string-table value and is replaced
                        ' when the type box matches one of three specific values.
                        sTipoDoc = StringTable.GetString2(28506)
                        If Trim(txtTypeDoc.Text) = StringTable.GetString2(332392) Then sTipoDoc = StringTable.GetString2(498116)
                        If Trim(txtTypeDoc.Text) = StringTable.GetString2(332406) Then sTipoDoc = StringTable.GetString2(498124)
                        If Trim(txtTypeDoc.Text) = StringTable.GetString2(332420) Then sTipoDoc = StringTable.GetString2(498132)
                        ' Progressive numbering continues from the last record's value plus one.
                        ' It starts at 1 when the table is empty or fails to open.
                        Dim progressivo As Integer = 1
                        If BatchRunner.OpenReportExtraColumnMTable(StringTable.GetString2(70), True) Then
                            ApolloAPI.sx_GoBottom()
                            If Not ApolloAPI.sx_Eof Then
                                Dim sUltimo As String = ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                                progressivo = CInt(Val(sUltimo) + 1)
                            End If
                            For rowelenco = 0 To UBound(DescrElenco, 1)
                                Dim sDescr As String = DescrElenco(rowelenco)
                                If sDescr <> "" Then
                                    ImpElenco = ImpElencoV(rowelenco)
                                    ImpElencoIva = 0
                                    ImpElencoImp = 0
                                    ImpElencoAltro = 0
                                    ApolloAPI.sx_AppendBlank()
                                    ' Each list record gets the registration date, the progressive
                                    ' number, the type, the description and the registration
                                    ' number. Only the first amount field carries a value; the
                                    ' other three are written as zero.
                                    ApolloAPI.sx_Replace(StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(sDataElenco))
                                    ApolloAPI.sx_Replace(StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(progressivo.ToString(StringTable.GetString2(486))))
                                    ApolloAPI.sx_Replace(StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(sTipoDoc))
                                    ApolloAPI.sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(sDescr))
                                    ApolloAPI.sx_Replace(StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(sNumRegistrazione))
                                    ApolloAPI.sx_Replace(StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(259258)))
                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(259002), ImpElenco)
                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(259020), ImpElencoImp)
                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(259030), ImpElencoIva)
                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(259046), ImpElencoImp)
                                    progressivo += 1
                                End If
                            Next
                            ApolloAPI.sx_Select(BatchRunner.SecondCursor4)
                            ApolloAPI.sx_Close()
                        End If
                    End If
                    ' All tables are closed and IsClosing is set once every write has been
                    ' attempted.
                    ApolloAPI.sx_CloseAll()
                    IsClosing = True
                    '
                    If AppState.IsReadOnly Then
                        Dim TipoDocEmesso As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                        Dim NuovoDoc As New List(Of FileHelper.RecordEntry)
                        Dim newDocEmesso As New FileHelper.RecordEntry
                        newDocEmesso.Title = sChiave1
                        newDocEmesso.Detail = StringTable.GetString2(88)
                        newDocEmesso.Note = AppState.ArchiveDocumentType
                        NuovoDoc.Add(newDocEmesso)
                        '
                        newDocEmesso = New FileHelper.RecordEntry
                        newDocEmesso.Title = sChiave2
                        newDocEmesso.Detail = StringTable.GetString2(88)
                        newDocEmesso.Note = AppState.ArchiveDocumentType
                        NuovoDoc.Add(newDocEmesso)
                        '
                        newDocEmesso = New FileHelper.RecordEntry
                        newDocEmesso.Title = sChiave3
                        newDocEmesso.Detail = StringTable.GetString2(88)
                        newDocEmesso.Note = AppState.ArchiveDocumentType
                        NuovoDoc.Add(newDocEmesso)
                        '
                        FileHelper.ExportRecords(CStr(TipoDocEmesso), NuovoDoc)
                        '
                    End If
                    'la variabile torna a true se si è arrivati qui
                    a = True
                End If
            End If
        End Sub
    End Class
End Namespace
