' Validates the invoice form and then records it as four linked postings, built from the FlexFA,
' FlexFA2, FlexFV and FlexGC grids. Each grid is copied into fixed-width row layouts and checked
' against a per-row ceiling and against its declared total. Each is then written as a journal
' record: the first lands in the area left current by OpenTable, and the later ones are written
' after selecting Data.BatchRunner.LastIndexThird. The first three grids also get a numbered
' register record in the Setting144 area, whose progressive number continues from the last record
' there. Every account line written is also collected as a classConti into one list, which updates
' account balances only after all writes are done. The order matters: validation exits happen
' before any record is appended, ApplyMode must succeed before each register record, and Salvato
' turns True only after the balance update and the optional export.
Imports Accounting
Imports Apollo
Imports ApolloFormatting
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Invoicing12
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Salvato is the only result. It is cleared first and set True only on the last line, so
        ''' any Exit Sub leaves the caller seeing False: a failed check, a table that cannot be
        ''' opened, or an ApplyMode error.
        ''' </summary>
        Private Sub SaveInvoiceEntries(ByRef Salvato As Boolean)
            Salvato = False
            ' Written into the same header field of each supplier and carrier journal record:
            ' padded with two spaces in the first two sections and unpadded in the carrier
            ' section.
            Dim sValoreDefault As String = StringTable.GetString2(100)
            Dim sDocumento As String = ""
            Dim TotAvereRateo As Decimal = 0
            Dim TotDareRateo As Decimal = 0
            Dim TotFV As Decimal
            Dim sImpoRiga As String
            Dim sDescrRiga As String
            Dim sSegnoRiga As String
            Dim sProgFA As String = ""
            Dim ErrTabella As Integer
            Dim CodIVA As String
            Dim DeskOp As String
            Dim SegnoSAP As String
            Dim ImportoRiga As String
            Dim TotImpoDaInserire As Decimal
            Dim CodConto As String
            Dim sDataReg As String
            Dim sDataDoc As String
            Dim sNumDoc As String
            Dim retval As Integer
            Dim Imp As Decimal
            Dim W As Integer
            Dim i As Integer
            Dim DeskVettori As String
            Dim DeskFA As String
            Dim DeskFA2 As String
            Dim sDataIVA As String
            Dim sDataRif As String
            Dim AnnoDAreg As String
            Dim TotFT As Decimal = 0
            Dim ImpoTcFt As Decimal
            ' Gathers one classConti per written account line across all four sections. Lines
            ' whose account code trims to blank are skipped. The list feeds UpdateAccountBalances
            ' once every record has been written.
            Dim ListaScritture As New List(Of classConti)
            ' Each row array has ten slots, but only indices 1 to 9 are filled and read: grid row
            ' i (0 to 8) is stored at i + 1, and index 0 is left untouched.
            Dim RigheGC As RecordExporter.FixedCharLayoutOne() = New RecordExporter.FixedCharLayoutOne(9) {}
            Dim RigheDocImpo As String() = New String(9) {}
            Dim RigheDocImpoFornitori As String() = New String(9) {}
            Dim Vettori_RigheDocImpo As String() = New String(9) {}
            Dim RigheDoc As RecordExporter.FixedCharLayoutOne() = New RecordExporter.FixedCharLayoutOne(9) {}
            Dim RigheDocFornitori As RecordExporter.FixedCharLayoutOne() = New RecordExporter.FixedCharLayoutOne(9) {}
            Dim RigheDocVettori As RecordExporter.FixedCharLayoutOne() = New RecordExporter.FixedCharLayoutOne(9) {}
            Dim DescRigheDoc As Object() = New Object(9) {}
            Dim DescRigheFornitori As Object() = New Object(9) {}
            ' Called before the rows are filled, so anything it places in the layouts survives in
            ' fields the copy loops below never assign.
            Me.ApplyDelimitersToArrays(RigheDoc, RigheDocVettori, RigheDocFornitori)
            Me.FillRateGrid()
            Dim IDRif As Boolean = False
            If DotSeparator = StringTable.GetString2(64) Then
                IDRif = True
            End If
            ' Cleared on every save attempt. The branch near the end that deletes a record by this
            ' key acts only when it is non-blank.
            _currentKey = ""
            Dim ErrNumero As Short
            ' Validation starts here. Each failed check shows a message and returns before any
            ' record is appended.
            If mskNumFT.Text = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            If TotFT < 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            Dim m As DateFormatter
            Dim sTipoDoc As String
            Dim TotIVAcorpoX As Decimal
            Dim TotIVAcorpo As Decimal
            Dim sImpoIVA As String
            Dim TotIVAVett As Decimal
            Dim TotImpVett As Decimal
            Dim TotIVAFA As Decimal
            Dim TotImpFA As Decimal
            Dim TotIVAFA2 As Decimal
            Dim TotImpFA2 As Decimal
            Dim TotDareGC As Decimal
            Dim TotAvereGC As Decimal
            Dim OldCausale As String
            Dim sChiaveFA As String
            Dim sChiaveFA2 As String
            Dim sChiaveFV As String
            Dim sChiaveGC As String
            Dim NumSign As classConti
            Dim DataIVAMenoNum As String
            Dim sProgFA2 As String
            Dim sProgFV As String
            Dim DeskGC As String
            Dim sChiaviCollegate As String
            Dim p As Integer = 0
            ' Scans FlexFA rows 0 to 8. A row with an account code in column 0 but nothing in
            ' column 3 aborts the save. The message includes the row index from Str, which carries
            ' a leading space, so row 2 appears as " 2".
            Do
                Dim CodiceCorpo As String = FlexFA.TextMatrix(p, 0).Trim
                Dim ImportoCorpo As String = FlexFA.TextMatrix(p, 3).Trim
                If CodiceCorpo <> "" And ImportoCorpo = "" Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(491766) & Str(p) & StringTable.GetString2(491818), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub
                End If
                p = p + 1
            Loop While p <= 8
            ' The three dates are normalised through DateFormatter before IsDate tests them. The
            ' later Mid slicing takes day, month and year from positions 1-2, 4-5 and 7-10 of
            ' these texts.
            m = New DateFormatter
            mskDataDoc.Text = m.Format(mskDataDoc.Text, StringTable.GetString2(1090))
            mskDataReg.Text = m.Format(mskDataReg.Text, StringTable.GetString2(1090))
            txtDataIVA.Text = m.Format(txtDataIVA.Text, StringTable.GetString2(1090))
            ' With the list frame hidden, the year comes from the VAT date: "15/01/2025" plus
            ' seven spaces, read from position 7 for four characters, gives "2025". The padding
            ' keeps Mid returning four characters even on a short date. Otherwise the year is
            ' whatever txtAnnoFatRif holds.
            If Not frameElenchi.Visible Then
                AnnoDAreg = Mid(txtDataIVA.Text & Space(7), 7, 4)
            Else
                AnnoDAreg = txtAnnoFatRif.Text
            End If
            ' When both dates are invalid, both Ifs run. The dialog then shows the document-date
            ' message and focus ends on mskDataDoc.
            If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then
                Dim f As New Dialogs.MessageDialog
                If Not IsDate(mskDataReg.Text) Then
                    f.lblTesto.Text = StringTable.GetString2(491850)
                    mskDataReg.Focus()
                End If
                If Not IsDate(mskDataDoc.Text) Then
                    f.lblTesto.Text = StringTable.GetString2(491976)
                    mskDataDoc.Focus()
                End If
                f.ShowDialog()
                Exit Sub
            End If
            ' DocumentDate and RegistrationDate are shared fields, read again by every section
            ' below to build compacted dates.
            DocumentDate = mskDataDoc.Text
            RegistrationDate = mskDataReg.Text
            ' Only result code 3 from this check stops the save; any other code lets it continue.
            Calculations.DateChecks.CheckAgainstConfiguredDates(RegistrationDate, ErrNumero)
            If ErrNumero = 3 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(492098), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            'verifica data di competenza e registrazione
            Calculations.DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, ErrNumero)
            ' A result of 1 from IsSecondDateEarlier on the document and registration dates aborts
            ' the save.
            If ErrNumero = 1 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(324182), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            'verifica conto
            If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(492538), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' The first FlexFA row must carry a code of at least seven characters, matching the
            ' seven-character account slot every row is padded or cut to. The main account in
            ' mskConto is held to the same length rule just above.
            sTipoDoc = FlexFA.TextMatrix(0, 0).Trim
            If (sTipoDoc = "") Or (Len(sTipoDoc) < 7) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(492628), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' The registration date and the VAT date go through the same helper; a result of 1
            ' aborts.
            sDataRif = mskDataReg.Text
            sDataIVA = txtDataIVA.Text
            Calculations.DateChecks.IsSecondDateEarlier(sDataRif, sDataIVA, ErrNumero)
            If ErrNumero = 1 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(497830), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' DeskFA heads the first section, DeskFA2 the second and DeskVettori the carrier
            ' section. DeskFA and DeskVettori are later tied to mskDeskOp in different ways.
            DeskFA = mskDeskOp.Text
            DeskFA2 = txtDescrizioneFAI2.Text
            DeskVettori = txtDeskFV.Text
            TotIVAcorpoX = 0
            TotIVAcorpo = 0
            ' Copies FlexFA into RigheDoc: column 0 is the account, column 2 the normalised
            ' amount, column 3 a value, column 4 a second value and column 5 the description.
            ' Column 3 is also kept raw in RigheDocImpo, because a non-zero Val of it decides
            ' whether column 4 is normalised and totalled.
            For i = 0 To 8
                RigheDoc(i + 1).Part1 = FlexFA.TextMatrix(i, 0)
                RigheDoc(i + 1).Part2 = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(i, 2))
                RigheDoc(i + 1).Part3 = FlexFA.TextMatrix(i, 3)
                RigheDocImpo(i + 1) = FlexFA.TextMatrix(i, 3)
                ' When column 3 reads as zero, column 4 is copied unchanged. Otherwise it is
                ' normalised and added to one of two running totals, chosen by whether column 7
                ' contains the marker string.
                If Val(RigheDocImpo(i + 1)) = 0 Then
                    RigheDoc(i + 1).Part4 = FlexFA.TextMatrix(i, 4)
                Else
                    sImpoIVA = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(i, 4))
                    RigheDoc(i + 1).Part4 = sImpoIVA
                    If FlexFA.TextMatrix(i, 7).Contains(StringTable.GetString2(8578)) Then
                        TotIVAcorpoX = TotIVAcorpoX + Val(sImpoIVA)
                    Else
                        TotIVAcorpo = TotIVAcorpo + Val(sImpoIVA)
                    End If
                End If
                ' Column 6 containing the same marker string picks one of two one-character codes
                ' for Part5. Part5 later fills the single-character slot after the description.
                If FlexFA.TextMatrix(i, 6).Contains(StringTable.GetString2(8578)) Then
                    RigheDoc(i + 1).Part5 = StringTable.GetString2(106)
                Else
                    RigheDoc(i + 1).Part5 = StringTable.GetString2(360)
                End If
                RigheDoc(i + 1).Part7 = FlexFA.TextMatrix(i, 5)
                ' Rows with an account get their description prefixed with ContextCode and a
                ' separator. Empty rows keep only the column-5 text, so every row still writes a
                ' description field.
                If Trim(New String(RigheDoc(i + 1).Part1)) <> "" Then
                    DescRigheDoc(i + 1) = ContextCode & StringTable.GetString2(501044) & FlexFA.TextMatrix(i, 5)
                Else
                    DescRigheDoc(i + 1) = FlexFA.TextMatrix(i, 5)
                End If
            Next i
            ' Same copy for FlexFA2 into RigheDocFornitori, without the two split VAT totals that
            ' are kept for FlexFA.
            For i = 0 To 8
                RigheDocFornitori(i + 1).Part1 = FlexFA2.TextMatrix(i, 0)
                RigheDocFornitori(i + 1).Part2 = AmountFormatter.NormalizeDecimalText(FlexFA2.TextMatrix(i, 2))
                RigheDocFornitori(i + 1).Part3 = FlexFA2.TextMatrix(i, 3)
                RigheDocImpoFornitori(i + 1) = FlexFA2.TextMatrix(i, 3)
                If Val(RigheDocImpoFornitori(i + 1)) = 0 Then
                    RigheDocFornitori(i + 1).Part4 = FlexFA2.TextMatrix(i, 4)
                Else
                    sImpoIVA = AmountFormatter.NormalizeDecimalText(FlexFA2.TextMatrix(i, 4))
                    RigheDocFornitori(i + 1).Part4 = sImpoIVA
                End If
                If FlexFA2.TextMatrix(i, 6).Contains(StringTable.GetString2(8578)) Then
                    RigheDocFornitori(i + 1).Part5 = StringTable.GetString2(106)
                Else
                    RigheDocFornitori(i + 1).Part5 = StringTable.GetString2(360)
                End If
                RigheDocFornitori(i + 1).Part7 = FlexFA2.TextMatrix(i, 5)
                If Trim(New String(RigheDocFornitori(i + 1).Part1)) <> "" Then
                    DescRigheFornitori(i + 1) = ContextCode & StringTable.GetString2(501044) & FlexFA2.TextMatrix(i, 5)
                Else
                    DescRigheFornitori(i + 1) = FlexFA2.TextMatrix(i, 5)
                End If
            Next i
            '------------------VETTORI
            For i = 0 To 8
                RigheDocVettori(i + 1).Part1 = FlexFV.TextMatrix(i, 0)
                RigheDocVettori(i + 1).Part2 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(i, 2))
                RigheDocVettori(i + 1).Part3 = FlexFV.TextMatrix(i, 3)
                Vettori_RigheDocImpo(i + 1) = FlexFV.TextMatrix(i, 3)
                If Val(Vettori_RigheDocImpo(i + 1)) = 0 Then
                    RigheDocVettori(i + 1).Part4 = FlexFV.TextMatrix(i, 4)
                Else
                    RigheDocVettori(i + 1).Part4 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(i, 4))
                End If
                If FlexFV.TextMatrix(i, 6).Contains(StringTable.GetString2(8578)) Then
                    RigheDocVettori(i + 1).Part5 = StringTable.GetString2(106)
                Else
                    RigheDocVettori(i + 1).Part5 = StringTable.GetString2(360)
                End If
                ' Unlike the two loops above, the carrier rows put the prefixed description
                ' straight into Part7 and keep no separate description array. Later writes
                ' therefore read it back from Part7.
                If Trim(New String(RigheDocVettori(i + 1).Part1)) <> "" Then
                    RigheDocVettori(i + 1).Part7 = ContextCode & StringTable.GetString2(501044) & Trim(FlexFV.TextMatrix(i, 5))
                Else
                    RigheDocVettori(i + 1).Part7 = Trim(FlexFV.TextMatrix(i, 5))
                End If
            Next
            ' Each section has its own VAT and taxable totals. VAT sums are rounded to two
            ' decimals after each addition, so the comparison with the declared total is made on
            ' cent values.
            TotIVAVett = 0
            TotImpVett = 0
            TotIVAFA = 0
            TotImpFA = 0
            TotIVAFA2 = 0
            TotImpFA2 = 0
            ' Any carrier row whose amount, rounded to two decimals, exceeds AppState.Increment
            ' aborts the save. A row's VAT counts only when its column-3 value in Part3 is
            ' non-zero.
            For W = 1 To 9
                If Math.Round(Val(New String(RigheDocVettori(W).Part2)), 2) > AppState.Increment Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If
                If Val(New String(RigheDocVettori(W).Part3)) <> 0 Then
                    Imp = Math.Round(Val(New String(RigheDocVettori(W).Part4)), 2)
                    TotIVAVett = Math.Round(TotIVAVett + Imp, 2)
                End If
                ' Every row adds to the taxable total; empty rows add zero, since Val of a blank
                ' string is 0.
                TotImpVett = TotImpVett + Math.Round(Val(New String(RigheDocVettori(W).Part2)), 2)
            Next
            ' The invoice total is read from mskTotFattura here, after normalisation and rounding,
            ' and a negative value stops the save.
            TotFT = Math.Round(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)), 2)
            If TotFT < 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' Same per-row ceiling and totals for the FlexFA rows, with RigheDocImpo deciding
            ' whether a row's VAT is added.
            For W = 1 To 9
                If Math.Round(Val(New String(RigheDoc(W).Part2)), 2) > AppState.Increment Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If
                If Val(RigheDocImpo(W)) <> 0 Then
                    Imp = Math.Round(Val(New String(RigheDoc(W).Part4)), 2)
                    TotIVAFA = Math.Round(TotIVAFA + Imp, 2)
                End If
                TotImpFA = TotImpFA + Math.Round(Val(New String(RigheDoc(W).Part2)), 2)
            Next
            'fornitori
            ImpoTcFt = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtTotFA2.Text)), 2)
            ' The second section's declared total comes from txtTotFA2 and must not be negative.
            If ImpoTcFt < 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            For W = 1 To 9
                If Math.Round(Val(New String(RigheDocFornitori(W).Part2)), 2) > AppState.Increment Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If
                If Val(RigheDocImpoFornitori(W)) <> 0 Then
                    Imp = Math.Round(Val(New String(RigheDocFornitori(W).Part4)), 2)
                    TotIVAFA2 = Math.Round(TotIVAFA2 + Imp, 2)
                End If
                TotImpFA2 = TotImpFA2 + Math.Round(Val(New String(RigheDocFornitori(W).Part2)), 2)
            Next
            ' The FlexGC rows must balance. Debit column 2 and credit column 3 are each summed and
            ' rounded per addition. When the totals differ, the message reports debit minus credit
            ' and nothing is saved.
            TotDareGC = 0
            TotAvereGC = 0
            For i = 0 To 8
                Dim ImpDare As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(i, 2)))
                Dim ImpAvere As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(i, 3)))
                TotDareGC = Math.Round(TotDareGC + ImpDare, 2)
                TotAvereGC = Math.Round(TotAvereGC + ImpAvere, 2)
            Next
            If TotDareGC <> TotAvereGC Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(501082) & Str(TotDareGC - TotAvereGC) & StringTable.GetString2(501164), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' The declared invoice total is held to the same AppState.Increment ceiling as each
            ' row.
            If TotFT > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' If VAT plus taxable differs from the declared total, a popup asks how to go on; for
            ' example, 100.00 + 22.00 = 122.00 against 125.00 shows a difference of 3.00. Escape
            ' offers, on Yes, to close every table and the form. Any code other than F7 returns
            ' without saving, and F7 accepts the mismatch and continues.
            If Math.Round(TotIVAFA + TotImpFA, 2) <> Math.Round(TotFT, 2) Then
                Dim diff3 As Decimal = Math.Round(TotFT - (TotIVAFA + TotImpFA), 2)
                Dim TestoDiff As String = StringTable.GetString2(497956) & diff3
                Dim gg As New MessageDialogs.MessagePopupForm
                gg.lblTesto.Text = StringTable.GetString2(324728) & TestoDiff & StringTable.GetString2(498038)
                gg.ShowDialog()
                retval = gg.CloseCode
                gg.Close()
                If retval = Keys.Escape Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                        ApolloAPI.sx_CloseAll()
                        Me.Visible = False
                        Me.Close()
                        Exit Sub
                    End If
                End If
                If retval <> Keys.F7 Then Exit Sub
            End If
            'fornitori
            If ImpoTcFt > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' Same mismatch popup and same CloseCode handling for the second section, comparing
            ' its VAT plus taxable total with txtTotFA2.
            If Math.Round(TotIVAFA2 + TotImpFA2, 2) <> Math.Round(ImpoTcFt, 2) Then
                Dim diff3 As Decimal = Math.Round(ImpoTcFt - (TotIVAFA2 + TotImpFA2), 2)
                Dim TestoDiff As String = StringTable.GetString2(497956) & diff3
                Dim gg As New MessageDialogs.MessagePopupForm
                gg.lblTesto.Text = StringTable.GetString2(324728) & TestoDiff & StringTable.GetString2(498038)
                gg.ShowDialog()
                retval = gg.CloseCode
                gg.Close()
                If retval = Keys.Escape Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                        ApolloAPI.sx_CloseAll()
                        Me.Visible = False
                        Me.Close()
                        Exit Sub
                    End If
                End If
                If retval <> Keys.F7 Then Exit Sub
            End If
            ' SourceFile is emptied while RefreshAssetTotals runs and is put back afterwards, before
            ' sDocumento is chosen from it.
            OldCausale = SourceFile
            SourceFile = ""
            ' A False result from RefreshAssetTotals closes all open tables and returns.
            ' SourceFile then stays empty, because the restore below is skipped.
            If Not RefreshAssetTotals(False) Then
                ApolloAPI.sx_CloseAll()
                Exit Sub
            End If
            SourceFile = OldCausale
            ' A new progressive document name is generated only when SourceFile is blank and
            ' TargetFile names an existing file. Otherwise the current SourceFile is used, even if
            ' it is blank.
            If Trim(SourceFile) = "" AndAlso System.IO.File.Exists(TargetFile) AndAlso Trim(TargetFile) <> "" Then
                sDocumento = AmountTools.AppHelpers.NextProgressiveNumber()
            Else
                sDocumento = SourceFile
            End If
            ' The registration date is stored here before the tables open, and stored again after
            ' the first section is committed.
            AppState.LastRunStamp = mskDataReg.Text
            ' If the table cannot be opened, the form is hidden and closed with Salvato still
            ' False.
            If Not Data.BatchRunner.OpenTable(StringTable.GetString2(70), True) Then
                ApolloAPI.sx_CloseAll()
                Me.Visible = False
                Me.Close()
                Exit Sub
            End If
            ' The four DocumentKeys entries key the four sections in order: first supplier, second
            ' supplier, carrier and FlexGC. The same keys are joined into the link field of the
            ' last record.
            sChiaveFA = AmountFormatter.NormalizeTextSafe(DocumentKeys(0))
            sChiaveFA2 = AmountFormatter.NormalizeTextSafe(DocumentKeys(1))
            sChiaveFV = AmountFormatter.NormalizeTextSafe(DocumentKeys(2))
            sChiaveGC = AmountFormatter.NormalizeTextSafe(DocumentKeys(3))
            sNumDoc = AmountFormatter.FormatNumberText(sChiaveFA)
            ' Journal record of the first section: appended blank, then filled field by field
            ' through sx_Replace.
            ApolloAPI.sx_AppendBlank()
            ' Dates are compacted to eight digits by dropping the separators, so "05/03/2024"
            ' becomes "05032024".
            sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            sDataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
            ' Each field is named by a string-table value and given the bytes ByteConverter builds
            ' from the text. This record takes the formatted key, both dates, DeskFA, a fixed type
            ' value and sValoreDefault.
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiaveFA)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DeskFA))
            ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(276740)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sValoreDefault & Space(2)))
            ' The attachment field is emptied when there is no target file and the attachment was
            ' removed; in every other case it receives sDocumento.
            If Trim(TargetFile) = "" And _attachmentRemoved Then
                ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(sDocumento))
            End If
            ' The total line packs a 7-character account, a 9-character amount and a 1-character
            ' sign into 17 characters. Mid over the value plus spaces both pads short values and
            ' cuts long ones, so "4010" becomes "4010   ".
            CodConto = Mid(mskConto.Text & Space(7), 1, 7)
            TotImpoDaInserire = Math.Round(TotIVAFA + TotImpFA, 2)
            ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TotImpoDaInserire, 9)) & Space(9), 1, 9)
            SegnoSAP = Mid(DotSeparator & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP))
            ' The supplier account enters the balance list once, with the full VAT-plus-taxable
            ' amount and the DotSeparator sign.
            NumSign = New classConti
            With NumSign
                .sCodice = CodConto
                .sDareAvere = SegnoSAP
                .dImporto = TotImpoDaInserire
                If .sCodice.Trim <> "" Then
                    ListaScritture.Add(NumSign)
                End If
            End With
            ' The nine detail fields are named by a base name plus the row number; Trim(Str(W))
            ' removes Str's leading space, giving suffixes "1" to "9". Each row value is 32
            ' characters: account 7, amount 9, sign 1, description 14, code 1.
            For W = 1 To 9
                CodConto = Mid(New String(RigheDoc(W).Part1) & Space(7), 1, 7)
                ImportoRiga = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheDoc(W).Part2), 9)) & Space(9), 1, 9)
                ' Part6 is not assigned by the copy loops, so the sign slot carries whatever the
                ' layouts held after ApplyDelimitersToArrays.
                SegnoSAP = Mid(New String(RigheDoc(W).Part6) & Space(1), 1, 1)
                DeskOp = Mid(New String(RigheDoc(W).Part7) & Space(14), 1, 14)
                CodIVA = Mid(New String(RigheDoc(W).Part5) & Space(1), 1, 1)
                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA))
                ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(CStr(DescRigheDoc(W))))
                NumSign = New classConti
                With NumSign
                    .sCodice = CodConto
                    .sDareAvere = SegnoSAP
                    .dImporto = Val(New String(RigheDoc(W).Part2))
                    If .sCodice.Trim <> "" Then
                        ListaScritture.Add(NumSign)
                    End If
                End With
            Next W
            ' The VAT line goes to its own field, built from PurchaseVatCode, the VAT total,
            ' FirstColumnSeparator as sign and the DeskFA description.
            CodConto = Mid(PurchaseVatCode & Space(7), 1, 7)
            ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TotIVAFA, 9)) & Space(9), 1, 9)
            SegnoSAP = Mid(FirstColumnSeparator & Space(1), 1, 1)
            DeskOp = Mid(DeskFA & Space(14), 1, 14)
            CodIVA = StringTable.GetString2(360)
            ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA))
            ' _pageIndex is stored as a number in the journal record, and below it also steers
            ' ApplyMode.
            ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), _pageIndex)
            NumSign = New classConti
            With NumSign
                .sCodice = CodConto
                .sDareAvere = SegnoSAP
                .dImporto = TotIVAFA
                If .sCodice.Trim <> "" Then
                    ListaScritture.Add(NumSign)
                End If
            End With
            ' ChoiceFv is _pageIndex offset by AppState.HeaderRowHeight and goes to ApplyMode. An
            ' ErrTabella of 3 closes every table and stops with Salvato still False.
            ChoiceFv = _pageIndex + AppState.HeaderRowHeight
            ErrTabella = 0
            ModeRouting.ModeRouter.ApplyMode(ChoiceFv, ErrTabella, StringTable.GetString2(70))
            If ErrTabella = 3 Then
                ApolloAPI.sx_CloseAll()
                Exit Sub
            End If
            ' The register number continues from the last record in Setting144. When that area is
            ' empty, RunUnorderedBatch runs and record 1 is read. One of four counter fields,
            ' chosen by ChoiceFv 17 to 20, is taken minus one. Any other ChoiceFv leaves sProgFA
            ' blank, which counts as zero.
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_GoBottom()
            Dim sUltimoFA As String
            If ApolloAPI.sx_Eof() Then
                Data.BatchRunner.RunUnorderedBatch("", True)
                ApolloAPI.sx_Go(1)
                Select Case ChoiceFv
                    Case 17
                        sProgFA = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453582)) - 1))
                    Case 18
                        sProgFA = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453602)) - 1))
                    Case 19
                        sProgFA = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453622)) - 1))
                    Case 20
                        sProgFA = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453642)) - 1))
                End Select
                ApolloAPI.sx_Close()
                ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Else
                sUltimoFA = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                sProgFA = AmountFormatter.NormalizeText(sUltimoFA)
            End If
            ' The next number is one more than the value found: "41" gives " 42" from Str and "42"
            ' after Trim. A seeded counter of 10 becomes 9 and then 10 again.
            sProgFA = Str(Val(sProgFA) + 1).Trim
            DataIVAMenoNum = ""
            ' When the VAT date falls in a later year than the registration, its month is pushed
            ' past 12 and formatted with the string-table format. For example, VAT date 15/01/2025
            ' with registration 20/12/2024 gives 1 + 12 = 13. Otherwise the two month digits are
            ' kept as typed.
            If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
                DataIVAMenoNum = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
            Else
                DataIVAMenoNum = Mid(txtDataIVA.Text, 4, 2)
            End If
            ' Register record of the first section. Unlike the journal record, its
            ' registration-date field takes the VAT date. It also stores the progressive number,
            ' the invoice number, the adjusted month and the year.
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_AppendBlank()
            sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            sDataReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
            ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sProgFA)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiaveFA)))
            ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DeskFA))
            ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(DataIVAMenoNum))
            ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(AnnoDAreg))
            CodConto = Mid(mskConto.Text & Space(7), 1, 7)
            TotImpoDaInserire = Math.Round(TotIVAFA + TotImpFA, 2)
            ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TotImpoDaInserire, 9)) & Space(9), 1, 9)
            SegnoSAP = Mid(DotSeparator & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP))
            ' Register rows are 44 characters: account 7, amount 9, Part3 text 3, column-4 value
            ' 9, code 1, sign 1 and description 14. SegnoSAP and DeskOp are reused here for the 3-
            ' and 9-character slots.
            For W = 1 To 9
                CodConto = Mid(New String(RigheDoc(W).Part1) & Space(7), 1, 7)
                ImportoRiga = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheDoc(W).Part2), 9)) & Space(9), 1, 9)
                SegnoSAP = Mid(Trim(New String(RigheDoc(W).Part3)) & Space(3), 1, 3)
                ' A row with zero in both its column-3 and column-4 values keeps its raw column-4
                ' text. Otherwise the value is formatted to nine characters, like the amount.
                If Val(RigheDocImpo(W)) = 0 And Val(New String(RigheDoc(W).Part4)) = 0 Then
                    DeskOp = Mid(Trim(New String(RigheDoc(W).Part4)) & Space(9), 1, 9)
                Else
                    DeskOp = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheDoc(W).Part4), 9)) & Space(9), 1, 9)
                End If
                CodIVA = Mid(New String(RigheDoc(W).Part5) & Space(1), 1, 1)
                sSegnoRiga = Mid(New String(RigheDoc(W).Part6) & Space(1), 1, 1)
                sDescrRiga = Mid(New String(RigheDoc(W).Part7) & Space(14), 1, 14)
                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA & sSegnoRiga & sDescrRiga))
                ' The raw column-3 text also gets its own numbered field, padded or cut to six
                ' characters.
                sImpoRiga = Mid(Trim(RigheDocImpo(W)) & Space(6), 1, 6)
                ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(sImpoRiga))
            Next W
            ' After the commit, Setting144 is selected and closed. The next section selects the
            ' journal area again before appending.
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_Close()
            ' SaveDocument runs only for a non-blank sDocumento. Because VB's And binds tighter
            ' than Or, the test reads: (no target file And attachment removed) Or a target file is
            ' present.
            If Trim(sDocumento) <> "" Then
                If Trim(TargetFile) = "" And _attachmentRemoved Or Trim(TargetFile) <> "" Then AmountTools.AppHelpers.SaveDocument(TargetFile, sDocumento)
            End If
            ' With AppState.CacheMinutes at 4, the invoice is also posted through
            ' LedgerOperations. Credit is the VAT of rows without the column-7 marker. Debit is
            ' the invoice total, less all FlexFA VAT, plus that same amount; with no row marked,
            ' 122 - 22 + 22 = 122.
            If AppState.CacheMinutes = 4 Then
                Dim zip As Decimal
                Dim dare As Decimal
                Dim avere As Decimal
                zip = 0
                avere = TotIVAcorpo
                dare = TotFT - TotIVAFA + TotIVAcorpo
                ClinicLedger.LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(sChiaveFA), ContextCode, mskConto.Text, DotSeparator, CDbl(dare), CDbl(avere), 0, CDbl(zip), 0, 0, 0)
            End If
            AppState.LastRunStamp = mskDataReg.Text
            '------------------------------------------------------------------------------------------------------secondaria FORNITORI
            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            ' Second supplier section. It uses the same journal and register layouts as the first,
            ' but reads FlexFA2 and account txtCodFA2 with SecondColumnSeparator. Its VAT line
            ' uses SecondPurchaseVatCode with ThirdColumnSeparator, and _pageCount steers
            ' ApplyMode through ChoiceGc.
            sProgFA2 = ""
            sNumDoc = AmountFormatter.FormatNumberText(sChiaveFA2)
            ApolloAPI.sx_AppendBlank()
            sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            sDataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiaveFA2)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DeskFA2))
            ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(276834)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sValoreDefault & Space(2)))
            ' As in the first section, the supplier total line carries VAT plus taxable, rounded
            ' to two decimals before formatting.
            CodConto = Mid(txtCodFA2.Text & Space(7), 1, 7)
            TotImpoDaInserire = Math.Round(TotIVAFA2 + TotImpFA2, 2)
            ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TotImpoDaInserire, 9)) & Space(9), 1, 9)
            SegnoSAP = Mid(SecondColumnSeparator & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP))
            NumSign = New classConti
            With NumSign
                .sCodice = CodConto
                .sDareAvere = SegnoSAP
                .dImporto = TotImpoDaInserire
                If .sCodice.Trim <> "" Then
                    ListaScritture.Add(NumSign)
                End If
            End With
            For W = 1 To 9
                CodConto = Mid(New String(RigheDocFornitori(W).Part1) & Space(7), 1, 7)
                ImportoRiga = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheDocFornitori(W).Part2), 9)) & Space(9), 1, 9)
                SegnoSAP = Mid(New String(RigheDocFornitori(W).Part6) & Space(1), 1, 1)
                DeskOp = Mid(New String(RigheDocFornitori(W).Part7) & Space(14), 1, 14)
                CodIVA = Mid(New String(RigheDocFornitori(W).Part5) & Space(1), 1, 1)
                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA))
                ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(CStr(DescRigheFornitori(W))))
                NumSign = New classConti
                With NumSign
                    .sCodice = CodConto
                    .sDareAvere = SegnoSAP
                    .dImporto = Val(New String(RigheDocFornitori(W).Part2))
                    If .sCodice.Trim <> "" Then
                        ListaScritture.Add(NumSign)
                    End If
                End With
            Next W
            CodConto = Mid(SecondPurchaseVatCode & Space(7), 1, 7)
            ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TotIVAFA2, 9)) & Space(9), 1, 9)
            SegnoSAP = Mid(ThirdColumnSeparator & Space(1), 1, 1)
            DeskOp = Mid(DeskFA2 & Space(14), 1, 14)
            CodIVA = StringTable.GetString2(360)
            ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), _pageCount)
            NumSign = New classConti
            With NumSign
                .sCodice = CodConto
                .sDareAvere = SegnoSAP
                .dImporto = TotIVAFA2
                If .sCodice.Trim <> "" Then
                    ListaScritture.Add(NumSign)
                End If
            End With
            ChoiceGc = _pageCount + AppState.HeaderRowHeight
            ErrTabella = 0
            ModeRouting.ModeRouter.ApplyMode(ChoiceGc, ErrTabella, StringTable.GetString2(70))
            If ErrTabella = 3 Then
                ApolloAPI.sx_CloseAll()
                Exit Sub
            End If
            ' Register numbering repeats the first section's rule, with ChoiceGc selecting the
            ' counter field when Setting144 is empty.
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_GoBottom()
            Dim sUltimoFA2 As String
            If ApolloAPI.sx_Eof() Then
                Data.BatchRunner.RunUnorderedBatch("", True)
                ApolloAPI.sx_Go(1)
                Select Case ChoiceGc
                    Case 17
                        sProgFA2 = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453582)) - 1))
                    Case 18
                        sProgFA2 = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453602)) - 1))
                    Case 19
                        sProgFA2 = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453622)) - 1))
                    Case 20
                        sProgFA2 = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453642)) - 1))
                End Select
                ApolloAPI.sx_Close()
                ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Else
                sUltimoFA2 = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                sProgFA2 = AmountFormatter.NormalizeText(sUltimoFA2)
            End If
            sProgFA2 = Str(Val(sProgFA2) + 1)
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_AppendBlank()
            sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            sDataReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
            ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sProgFA2)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiaveFA2)))
            ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DeskFA2))
            ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(DataIVAMenoNum))
            ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(AnnoDAreg))
            ' Register totals and rows mirror the first section's 44-character layout, read from
            ' RigheDocFornitori and RigheDocImpoFornitori.
            CodConto = Mid(txtCodFA2.Text & Space(7), 1, 7)
            TotImpoDaInserire = Math.Round(TotIVAFA2 + TotImpFA2, 2)
            ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TotImpoDaInserire, 9)) & Space(9), 1, 9)
            SegnoSAP = Mid(SecondColumnSeparator & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP))
            For W = 1 To 9
                CodConto = Mid(New String(RigheDocFornitori(W).Part1) & Space(7), 1, 7)
                ImportoRiga = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheDocFornitori(W).Part2), 9)) & Space(9), 1, 9)
                SegnoSAP = Mid(Trim(New String(RigheDocFornitori(W).Part3)) & Space(3), 1, 3)
                If Val(RigheDocImpoFornitori(W)) = 0 And Val(New String(RigheDocFornitori(W).Part4)) = 0 Then
                    DeskOp = Mid(Trim(New String(RigheDocFornitori(W).Part4)) & Space(9), 1, 9)
                Else
                    DeskOp = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheDocFornitori(W).Part4), 9)) & Space(9), 1, 9)
                End If
                CodIVA = Mid(New String(RigheDocFornitori(W).Part5) & Space(1), 1, 1)
                sSegnoRiga = Mid(New String(RigheDocFornitori(W).Part6) & Space(1), 1, 1)
                sDescrRiga = Mid(New String(RigheDocFornitori(W).Part7) & Space(14), 1, 14)
                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA & sSegnoRiga & sDescrRiga))
                sImpoRiga = Mid(Trim(RigheDocImpoFornitori(W)) & Space(6), 1, 6)
                ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(sImpoRiga))
            Next W
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_Close()
            '------------------VETTORI
            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            ' The Mid statement overwrites only the first three characters of a non-blank carrier
            ' description with the start of mskDeskOp, so "XXXtransport" becomes "ABCtransport";
            ' the length stays the same.
            If DeskVettori <> "" Then Mid(DeskVettori, 1, 3) = Mid(mskDeskOp.Text, 1, 3)
            ApolloAPI.sx_AppendBlank()
            sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            sDataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiaveFV)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DeskVettori))
            ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(278786)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sValoreDefault))
            ' The carrier total line uses txtCodCliente with FourthColumnSeparator, and its VAT
            ' line uses SalesVatCode with FifthColumnSeparator, in place of the supplier accounts.
            TotFV = Math.Round(TotIVAVett + TotImpVett, 2)
            CodConto = Mid(txtCodCliente.Text & Space(7), 1, 7)
            ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TotFV, 9)) & Space(9), 1, 9)
            SegnoSAP = Mid(FourthColumnSeparator & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP))
            NumSign = New classConti
            With NumSign
                .sCodice = CodConto
                .sDareAvere = SegnoSAP
                .dImporto = TotFV
                If .sCodice.Trim <> "" Then
                    ListaScritture.Add(NumSign)
                End If
            End With
            For W = 1 To 9
                CodConto = Mid(New String(RigheDocVettori(W).Part1) & Space(7), 1, 7)
                ImportoRiga = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheDocVettori(W).Part2), 9)) & Space(9), 1, 9)
                SegnoSAP = Mid(New String(RigheDocVettori(W).Part6) & Space(1), 1, 1)
                DeskOp = Mid(New String(RigheDocVettori(W).Part7) & Space(14), 1, 14)
                CodIVA = Mid(New String(RigheDocVettori(W).Part5) & Space(1), 1, 1)
                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA))
                ' The carrier description field is written from Part7, which already holds the
                ' ContextCode prefix when the row has an account.
                ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(New String(RigheDocVettori(W).Part7)))
                NumSign = New classConti
                With NumSign
                    .sCodice = CodConto
                    .sDareAvere = SegnoSAP
                    .dImporto = Val(New String(RigheDocVettori(W).Part2))
                    If .sCodice.Trim <> "" Then
                        ListaScritture.Add(NumSign)
                    End If
                End With
            Next W
            CodConto = Mid(SalesVatCode & Space(7), 1, 7)
            ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TotIVAVett, 9)) & Space(9), 1, 9)
            SegnoSAP = Mid(FifthColumnSeparator & Space(1), 1, 1)
            DeskOp = Mid(DeskVettori & Space(14), 1, 14)
            CodIVA = StringTable.GetString2(360)
            ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA))
            NumSign = New classConti
            With NumSign
                .sCodice = CodConto
                .sDareAvere = SegnoSAP
                .dImporto = TotIVAVett
                If .sCodice.Trim <> "" Then
                    ListaScritture.Add(NumSign)
                End If
            End With
            ' _maxRowCount is stored here as a 16-bit integer. Offset by AppState.HeaderRowHeight,
            ' it becomes ChoiceFa for ApplyMode.
            ApolloAPI.sx_PutInteger(StringTable.GetString2(490636), CShort(_maxRowCount))
            sProgFV = ""
            ChoiceFa = _maxRowCount + AppState.HeaderRowHeight
            ErrTabella = 0
            ModeRouting.ModeRouter.ApplyMode(ChoiceFa, ErrTabella, StringTable.GetString2(70))
            If ErrTabella = 3 Then
                ApolloAPI.sx_CloseAll()
                Exit Sub
            End If
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_GoBottom()
            ' Seeding an empty register follows the earlier pattern, but the cases tested are 21
            ' to 24, with four other counter fields. An unmatched value leaves sProgFV blank, so
            ' numbering starts at 1.
            If ApolloAPI.sx_Eof() Then
                Data.BatchRunner.RunUnorderedBatch("", True)
                ApolloAPI.sx_Go(1)
                Select Case ChoiceGc
                    Case 21
                        sProgFV = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453662)) - 1))
                    Case 22
                        sProgFV = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453682)) - 1))
                    Case 23
                        sProgFV = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453702)) - 1))
                    Case 24
                        sProgFV = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453722)) - 1))
                End Select
                ApolloAPI.sx_Close()
                ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Else
                Dim sUltimoFV As String = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                sProgFV = AmountFormatter.NormalizeText(sUltimoFV)
            End If
            sProgFV = CStr(Val(sProgFV) + 1)
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_AppendBlank()
            sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            sDataReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
            ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sProgFV)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiaveFV)))
            ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DeskVettori))
            ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(DataIVAMenoNum))
            ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(AnnoDAreg))
            CodConto = Mid(txtCodCliente.Text & Space(7), 1, 7)
            ImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(TotFV, 9)) & Space(9), 1, 9)
            SegnoSAP = Mid(FourthColumnSeparator & Space(1), 1, 1)
            ' The carrier register total goes to a different field name from the one the first two
            ' register records use for their total line.
            ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP))
            For W = 1 To 9
                CodConto = Mid(New String(RigheDocVettori(W).Part1) & Space(7), 1, 7)
                ImportoRiga = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheDocVettori(W).Part2), 9)) & Space(9), 1, 9)
                SegnoSAP = Mid(Trim(New String(RigheDocVettori(W).Part3)) & Space(3), 1, 3)
                If Val(Vettori_RigheDocImpo(W)) = 0 And Val(New String(RigheDocVettori(W).Part4)) = 0 Then
                    DeskOp = Mid(Trim(New String(RigheDocVettori(W).Part4)) & Space(9), 1, 9)
                Else
                    DeskOp = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheDocVettori(W).Part4), 9)) & Space(9), 1, 9)
                End If
                CodIVA = Mid(New String(RigheDocVettori(W).Part5) & Space(1), 1, 1)
                sSegnoRiga = Mid(New String(RigheDocVettori(W).Part6) & Space(1), 1, 1)
                sDescrRiga = Mid(New String(RigheDocVettori(W).Part7) & Space(14), 1, 14)
                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA & sSegnoRiga & sDescrRiga))
                sImpoRiga = Mid(Trim(Vettori_RigheDocImpo(W)) & Space(6), 1, 6)
                ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(W)), 1024, ByteConverter.ToDefaultBytes(sImpoRiga))
            Next W
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            ApolloAPI.sx_Close()
            ' The FlexGC section writes only a journal record, with no register number and no VAT
            ' line.
            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            DeskGC = StringTable.GetString2(501214) & mskDeskOp.Text
            ' A row with a non-zero credit in column 3 is stored as credit with one sign
            ' character; otherwise its column-2 debit is stored with the other. A row holding both
            ' keeps only the credit, and empty rows fall into the debit branch with zero.
            For i = 0 To 8
                Dim sImpDare As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(i, 2))
                Dim sImpAvere As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(i, 3))
                RigheGC(i + 1).Part1 = FlexGC.TextMatrix(i, 0)
                RigheGC(i + 1).Part7 = FlexGC.TextMatrix(i, 4)
                If Val(sImpAvere) <> 0 Then
                    RigheGC(i + 1).Part2 = sImpAvere
                    RigheGC(i + 1).Part6 = StringTable.GetString2(46)
                    TotAvereRateo = TotAvereRateo + Val(sImpAvere)
                Else
                    RigheGC(i + 1).Part2 = sImpDare
                    RigheGC(i + 1).Part6 = StringTable.GetString2(64)
                    TotDareRateo = TotDareRateo + Val(sImpDare)
                End If
            Next
            ' This record's description is a fixed prefix plus mskDeskOp. The type field takes
            ' ContextCode, and the code field takes the same one-character value used for VAT
            ' lines elsewhere.
            ApolloAPI.sx_AppendBlank()
            sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            sDataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sChiaveGC)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DeskGC))
            ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(ContextCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            For W = 1 To 9
                ' Field suffixes here run from "0" to "8" (W - 1), not 1 to 9 as in the other
                ' sections; W = 1 writes suffix "0".
                Dim nRiga As Object = W - 1
                CodConto = Mid(New String(RigheGC(W).Part1) & Space(7), 1, 7)
                ImportoRiga = Mid(Trim(AmountFormatter.FormatAmountText(New String(RigheGC(W).Part2), 9)) & Space(9), 1, 9)
                SegnoSAP = Mid(New String(RigheGC(W).Part6) & Space(1), 1, 1)
                DeskOp = Mid(New String(RigheGC(W).Part7) & Space(14), 1, 14)
                CodIVA = Mid(New String(RigheGC(W).Part5) & Space(1), 1, 1)
                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(nRiga)), 1024, ByteConverter.ToDefaultBytes(CodConto & ImportoRiga & SegnoSAP & DeskOp & CodIVA))
                ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(nRiga)), 1024, ByteConverter.ToDefaultBytes(New String(RigheGC(W).Part7)))
                NumSign = New classConti
                With NumSign
                    .sCodice = CodConto
                    .sDareAvere = SegnoSAP
                    .dImporto = Val(New String(RigheGC(W).Part2))
                    If .sCodice.Trim <> "" Then
                        ListaScritture.Add(NumSign)
                    End If
                End With
            Next W
            ' All four keys, each passed through FormatNumberText, are joined with a separator and
            ' closed by a trailer into the link field of this last record.
            sChiaviCollegate = AmountFormatter.FormatNumberText(sChiaveFA) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(sChiaveFA2) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(sChiaveFV) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(sChiaveGC) & StringTable.GetString2(501256)
            ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(sChiaviCollegate))
            ' The number field, which holds _pageIndex, _pageCount or _maxRowCount in the other
            ' journal records, is set to zero here.
            ApolloAPI.sx_PutInteger(StringTable.GetString2(490636), 0)
            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            ApolloAPI.sx_Close()
            ' With chkRatei checked, the FlexFA rows are saved under the first section's key.
            ' Otherwise, any record matching a non-blank _currentKey is deleted from the table
            ' opened by OpenReportExtraColumnXTable. That table is packed only when
            ' AppState.IsValidated.
            If chkRatei.Checked Then
                SaveInvoiceRows(AmountFormatter.FormatNumberText(sChiaveFA), RigheDoc)
            Else
                _currentKey = Trim(_currentKey)
                If _currentKey <> "" Then
                    If Data.BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then
                        If ApolloAPI.sx_Seek(_currentKey) Then
                            ApolloAPI.sx_Delete()
                            If AppState.IsValidated Then
                                ApolloAPI.sx_Pack()
                            End If
                        End If
                        ApolloAPI.sx_Close()
                    End If
                End If
            End If
            ' Balances are updated only after every record is written, from the entries collected
            ' in ListaScritture.
            DatabaseAccess.LedgerDatabase.UpdateAccountBalances(ListaScritture, False)
            ApolloAPI.sx_CloseAll()
            ' _isConfirmed is set before the optional export, while Salvato waits until after it.
            _isConfirmed = True
            ' In AppState.IsReadOnly mode, one RecordEntry per section key (four in all, each with
            ' the same detail and document type) is exported under a name built from
            ' AppState.ArchiveKey.
            If AppState.IsReadOnly Then
                Dim idConto As Object
                idConto = DataFileTools.FileHelper.BuildStampedName(AppState.ArchiveKey)

                Dim fatt As New List(Of DataFileTools.FileHelper.RecordEntry)
                Dim voce As New DataFileTools.FileHelper.RecordEntry
                voce.Title = sChiaveFA
                voce.Detail = StringTable.GetString2(88)
                voce.Note = AppState.ArchiveDocumentType
                fatt.Add(voce)

                voce = New DataFileTools.FileHelper.RecordEntry
                voce.Title = sChiaveFA2
                voce.Detail = StringTable.GetString2(88)
                voce.Note = AppState.ArchiveDocumentType
                fatt.Add(voce)

                voce = New DataFileTools.FileHelper.RecordEntry
                voce.Title = sChiaveFV
                voce.Detail = StringTable.GetString2(88)
                voce.Note = AppState.ArchiveDocumentType
                fatt.Add(voce)

                voce = New DataFileTools.FileHelper.RecordEntry
                voce.Title = sChiaveGC
                voce.Detail = StringTable.GetString2(88)
                voce.Note = AppState.ArchiveDocumentType
                fatt.Add(voce)

                DataFileTools.FileHelper.ExportRecords(idConto, fatt)
            End If
            ' Reached only when every step above passed, so this is the single place the caller
            ' learns the save completed.
            Salvato = True
        End Sub
    End Class
End Namespace
