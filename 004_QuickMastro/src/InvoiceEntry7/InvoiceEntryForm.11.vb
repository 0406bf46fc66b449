' Validates the invoice form and, once every check passes, writes the invoice through ApolloAPI as
' a chain of records. The chain is a record built from the FlexFA rows and a numbered copy of it
' in the Setting144 table, the same pair for the FlexFV rows, and a record built from the FlexGC
' rows, followed by rate records, account balances and a journal line. The three grids are first
' copied into the 1-based arrays tSottoConti, tSottoContiV and tGiroConti, and the writing steps
' read those arrays rather than the grids. Each record is filled through sx_Replace with
' fixed-width strings that Mid and Space pad and cut, and the code switches work areas with
' sx_Select before each append, commit or close. Every early Exit Sub leaves success False; only
' the last lines set success and IsConfirmed to True.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports SessionState
Imports Data
Imports ApolloFormatting
Imports Accounting
Imports Calculations
Imports AmountTools
Imports ModeRouting
Imports ClinicLedger
Imports DatabaseAccess
Imports DataFileTools
Imports Dialogs
Imports MessageDialogs

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' success is the only result handed back; the caller must read it after the call, since a
	''' failed check simply returns without raising an error.
	''' </summary>
	Private Sub RunExport(ByRef success As Boolean)

        ' The two IVA codes are taken from the text boxes before any validation, so they are
        ' updated even when the run stops early; later they become the account codes of the two
        ' tax rows.
        CurrentIvaCodeAcq = txtCodIVAACQ.Text.Trim
        CurrentIvaCodeVen = txtCodIVAVEN.Text.Trim
        success = False

        ' sAnno is assigned only here and is written into the first and FlexFV records; the
        ' journal block near the end compares it with this same string table entry.
        Dim sAnno As String = StringTable.GetString2(58)
        Dim fu As String = ""
        Dim nAvere As Decimal
        Dim nDareVen As Decimal
        Dim NtotVen As Decimal
        Dim ttl As Decimal, nCar As Decimal, nAdd As Decimal
        Dim Olt As String, sDescRiga As String, sSezione As String
        Dim Ord As String = ""
        Dim iErrore As Integer
        Dim sTRyteo As String, sDScc As String, SezFatt As String, ImpString As String
        Dim gTotRata As Decimal
        Dim Cod As String, rReg As String, rFat As String, fileNameP As String
        Dim bRes As Integer
        Dim m2Var As Decimal
        Dim wFa As Integer, IFA As Integer
        Dim tmpDes As String, tmpCau As String, tmpDateDoc As String, tmpDateReg As String, HTD As String
        Dim vNTF As Decimal
        ' aClienti collects one classConti for each written account line with a non-blank code,
        ' across all records below, and is applied in a single call to UpdateAccountBalances near
        ' the end.
        Dim aClienti As New List(Of classConti)
        ' The row arrays have eleven slots (0 to 10), but only slots 1 to 9 are filled and
        ' written; grid row n goes into slot n + 1.
        Dim tGiroConti(10) As RecordExporter.FixedCharLayoutOne
        Dim Elenco(10) As String
        Dim ElencoV(10) As String
        Dim tSottoConti(10) As RecordExporter.FixedCharLayoutOne
        Dim tSottoContiV(10) As RecordExporter.FixedCharLayoutOne
        Dim aDescrizioni(10) As Object

        ' SetRowMarkers gets both arrays before the grid copy; Part6 is never written in this
        ' method, so the section character read from Part6 later is whatever the arrays hold after
        ' this call.
        Call SetRowMarkers(tSottoConti, tSottoContiV)
        ' RecalculateRates runs before any check, so it also runs when validation later fails.
        Call RecalculateRates()

        ' Remarks is cleared here, so a non-blank value at the rate-records step near the end can
        ' only come from code run after this line.
        Remarks = ""
        Dim Err As Short = Nothing
        ' An empty invoice number stops the run before the grids or dates are looked at.
        If mskNumFT.Text = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim gDD As DateFormatter
        Dim myTmp As String, sRiferimento As String
        Dim ttvAS As Decimal, ttvAV As Decimal, ttiAS As Decimal, ttiAV As Decimal, sommaDARG As Decimal, sommaAVRG As Decimal
        Dim TmpNomeFileCausalcontable As String, NomeFileFatture As String, NomeFileDescVen As String, NomeFileDescAcq As String
        Dim pnfISCodice As classConti
        Dim MesFatt As String, DesFatt As String, sRiferimenti As String
        Dim tPrNotaCau() As String
        Dim tPrNotaImp() As Decimal

        'controllo che non ci siano riferimenti incompleti
        Dim IFT As Integer
        ' Only grid rows 0 to 8 are checked: a row with an account code in column 0 but nothing in
        ' column 3 stops the run, and the message shows the row index through Str, which puts a
        ' space before non-negative numbers.
        For IFT = 0 To 8
            If FlexFA.TextMatrix(IFT, 0).Trim <> "" And FlexFA.TextMatrix(IFT, 3).Trim = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491766) & Str(IFT) & StringTable.GetString2(491818), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Sub
            End If
        Next
        gDD = New DateFormatter
        ' The three date fields are reformatted in place before validation, so both the checks and
        ' every later Mid on these texts work on the formatted values.
        mskDataDoc.Text = gDD.Format(mskDataDoc.Text, StringTable.GetString2(1114))
        mskDataReg.Text = gDD.Format(mskDataReg.Text, StringTable.GetString2(1114))
        txtDataIVA.Text = gDD.Format(txtDataIVA.Text, StringTable.GetString2(1114))
        'anno della fatt per le note accredito
        If Not frameElenchi.Visible Then
            ' Characters 7 to 10 of the IVA date are used as the year, so a ten-character text
            ' ab/cd/efgh yields efgh.
            HTD = Mid(txtDataIVA.Text & Space(7), 7, 4)
        Else
            HTD = txtAnnoFatRif.Text
        End If
        'controlli data e conto
        If IsDate(mskDataReg.Text) = False Or IsDate(mskDataDoc.Text) = False Then
            ' When both dates are invalid, only the second message is shown and focus ends on the
            ' document date, because the second If overwrites the label and moves focus last.
            With New MessageDialog
                If IsDate(mskDataReg.Text) = False Then
                    .lblTesto.Text = StringTable.GetString2(491850) 'data non corretta
                    mskDataReg.Focus()
                End If
                If IsDate(mskDataDoc.Text) = False Then
                    .lblTesto.Text = StringTable.GetString2(491976)  'data doc non corretta
                    mskDataDoc.Focus()
                End If
                .ShowDialog()
            End With
            Exit Sub
        End If
        DataDocumento = mskDataDoc.Text
        DataRegistrazione = mskDataReg.Text

        ' Err is shared by the date checks that follow; a result of 3 from this call is fatal only
        ' when there are no pending changes and cancelling is not possible.
        DateChecks.CheckAgainstConfiguredDates(DataRegistrazione, Err)

        If Err = 3 And Not HasPendingChanges And Not CanCancel Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492098), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The document date is compared with the registration date, and Err = 1 from this call
        ' stops the run.
        DateChecks.IsSecondDateEarlier(DataDocumento, DataRegistrazione, Err)

        If Err = 1 Then
            Call MsgBoxOverrides.MsgBox(StringTable.GetString2(324182), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' The second test covers the first: any trimmed code shorter than seven characters,
        ' including an empty one, is rejected.
        If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492538), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' The first FlexFA row must carry an account code of at least seven characters as well.
        myTmp = FlexFA.TextMatrix(0, 0).Trim
        If myTmp = "" Or Len(myTmp) < 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492628), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If
        tmpDateReg = mskDataReg.Text
        tmpDateDoc = txtDataIVA.Text

        ' Here the registration date is compared with the IVA date, and the same Err = 1 rule
        ' applies.
        DateChecks.IsSecondDateEarlier(tmpDateReg, tmpDateDoc, Err)

        If Err = 1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(497830), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If
        tmpCau = mskDeskOp.Text
        tmpDes = txtDeskFV.Text
        'appoggio il vettore dei sottoconti in un vettore più facile da gestire
        For IFA = 0 To 8
            ' Column 3 is kept twice, in Part3 and in Elenco. When it is zero or not numeric (Val
            ' gives 0), column 4 is stored as typed; otherwise it is normalized as an amount.
            tSottoConti(IFA + 1).Part1 = FlexFA.TextMatrix(IFA, 0)
            tSottoConti(IFA + 1).Part2 = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(IFA, 2))
            tSottoConti(IFA + 1).Part3 = FlexFA.TextMatrix(IFA, 3)
            Elenco(IFA + 1) = FlexFA.TextMatrix(IFA, 3)
            If Val(Elenco(IFA + 1)) = 0 Then
                tSottoConti(IFA + 1).Part4 = FlexFA.TextMatrix(IFA, 4)
            Else
                sRiferimento = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(IFA, 4))
                tSottoConti(IFA + 1).Part4 = sRiferimento
            End If
            ' Part5 gets one of two fixed markers, depending on whether column 6 contains a given
            ' text; only its first character is written later.
            If FlexFA.TextMatrix(IFA, 6).Contains(StringTable.GetString2(8578)) Then
                tSottoConti(IFA + 1).Part5 = StringTable.GetString2(106)
            Else : tSottoConti(IFA + 1).Part5 = StringTable.GetString2(360)
            End If
            tSottoConti(IFA + 1).Part7 = FlexFA.TextMatrix(IFA, 5)
            ' aDescrizioni holds the text for the separate per-row description field; rows with an
            ' account code get ContoText and a separator in front of column 5.
            If Trim(New String(tSottoConti(IFA + 1).Part1)) <> "" Then
                aDescrizioni(IFA + 1) = ContoText & StringTable.GetString2(501044) & FlexFA.TextMatrix(IFA, 5)
            Else
                aDescrizioni(IFA + 1) = FlexFA.TextMatrix(IFA, 5)
            End If
        Next IFA
        ' The FlexFV grid is copied the same way, except that the prefixed, trimmed description
        ' goes straight into Part7 and no description array is kept, so both the 14-character row
        ' segment and the description field come from Part7.
        For IFA = 0 To 8
            tSottoContiV(IFA + 1).Part1 = FlexFV.TextMatrix(IFA, 0)
            tSottoContiV(IFA + 1).Part2 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(IFA, 2))
            tSottoContiV(IFA + 1).Part3 = FlexFV.TextMatrix(IFA, 3)

            ElencoV(IFA + 1) = FlexFV.TextMatrix(IFA, 3)
            If Val(ElencoV(IFA + 1)) = 0 Then
                tSottoContiV(IFA + 1).Part4 = FlexFV.TextMatrix(IFA, 4)
            Else
                tSottoContiV(IFA + 1).Part4 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(IFA, 4))
            End If
            If FlexFV.TextMatrix(IFA, 6).Contains(StringTable.GetString2(8578)) Then
                tSottoContiV(IFA + 1).Part5 = StringTable.GetString2(106)
            Else : tSottoContiV(IFA + 1).Part5 = StringTable.GetString2(360)
            End If

            If Trim(New String(tSottoContiV(IFA + 1).Part1)) <> "" Then
                tSottoContiV(IFA + 1).Part7 = ContoText & StringTable.GetString2(501044) & Trim(FlexFV.TextMatrix(IFA, 5))
            Else : tSottoContiV(IFA + 1).Part7 = Trim(FlexFV.TextMatrix(IFA, 5))
            End If

        Next

        ' Setting a Decimal to Nothing makes it zero. The ttv totals sum column 2 of each grid,
        ' and the tti totals sum column 4 of the rows whose column 3 is non-zero.
        ttiAV = Nothing
        ttvAV = Nothing
        ttiAS = Nothing
        ttvAS = Nothing
        '-----------------------
        For wFa = 1 To 9
            ' Any FlexFV row amount above AppState.Increment stops the run. Example: a row with
            ' column 2 = 100.00, column 3 = 22 and column 4 = 22.00 adds 100.00 to ttvAV and 22.00
            ' to ttiAV; with column 3 empty, only the 100.00 is added.
            If Math.Round(Val(New String(tSottoContiV(wFa).Part2)), 2) > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            If Val(New String(tSottoContiV(wFa).Part3)) <> 0 Then
                m2Var = Math.Round(Val(New String(tSottoContiV(wFa).Part4)), 2)
                ttiAV = Math.Round(ttiAV + m2Var, 2)
            End If
            ttvAV = ttvAV + Math.Round(Val(New String(tSottoContiV(wFa).Part2)), 2)
        Next

        ' The invoice total is normalized, rounded to two decimals and must not be negative; a few
        ' lines below it is also capped by AppState.Increment.
        vNTF = Math.Round(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)), 2)

        If vNTF < 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        '-----------------------
        For wFa = 1 To 9
            ' The FlexFA rows get the same limit and sums, testing Elenco, which holds the same
            ' column 3 text as Part3.
            If Math.Round(Val(New String(tSottoConti(wFa).Part2)), 2) > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If
            If Val(Elenco(wFa)) <> 0 Then
                m2Var = Math.Round(Val(New String(tSottoConti(wFa).Part4)), 2)
                ttiAS = Math.Round(ttiAS + m2Var, 2)
            End If
            ttvAS = ttvAS + Math.Round(Val(New String(tSottoConti(wFa).Part2)), 2)
        Next
        sommaDARG = Nothing
        sommaAVRG = Nothing

        ' The FlexGC rows must balance: the rounded sum of column 2 must equal that of column 3.
        ' The message shows column 2 minus column 3, so 150.00 against 100.00 reports 50.
        For IFA = 0 To 8
            Dim itemDarg As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(IFA, 2)))
            Dim itemAvrg As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(IFA, 3)))
            sommaDARG = Math.Round(sommaDARG + itemDarg, 2)
            sommaAVRG = Math.Round(sommaAVRG + itemAvrg, 2)
        Next
        If sommaDARG <> sommaAVRG Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(501082) & Str(sommaDARG - sommaAVRG) & StringTable.GetString2(501164), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        If vNTF > AppState.Increment Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If

        '----------------quadratura fiscale-------------------
        If Math.Round(ttiAS + ttvAS, 2) <> Math.Round(vNTF, 2) Then
            ' The FlexFA totals must add up to the invoice total. Example: a total of 122.00 with
            ' rows summing 100.00 and tax of 20.00 leaves dvar = 2.00, which the popup shows.
            Dim dvar As Decimal = Math.Round(vNTF - (ttiAS + ttvAS), 2)
            Dim szMsg As String = StringTable.GetString2(497956) & CStr(dvar)
            With New MessagePopupForm
                .lblTesto.Text = StringTable.GetString2(324728) & szMsg & StringTable.GetString2(498038)
                .ShowDialog()
                bRes = .CloseCode
                .Close()
                ' The popup's CloseCode decides what happens: 27 asks for confirmation and then
                ' closes all areas and the form, 118 carries on despite the mismatch, and any
                ' other code just leaves.
                If bRes = 27 Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                        ApolloAPI.sx_CloseAll()
                        Me.Visible = False
                        Me.Close()
                        Exit Sub
                    Else : Exit Sub
                    End If
                ElseIf bRes = 118 Then
                Else : Exit Sub
                End If
            End With
        End If
        '-----------------------------------------------------

        TmpNomeFileCausalcontable = AttachmentPath
        ' AttachmentPath is blank while RunImport(False) runs and is restored on both the failure
        ' path and the success path, so the code below sees its earlier value.
        AttachmentPath = ""

        If RunImport(False) = False Then
            AttachmentPath = TmpNomeFileCausalcontable
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If
        AttachmentPath = TmpNomeFileCausalcontable

        ' fu is the reference written into the record and later passed to SaveDocument. It is a
        ' new progressive number when AttachmentPath is blank and AttachmentPath2 names an
        ' existing file; otherwise it is AttachmentPath itself, which may be blank.
        If Trim(AttachmentPath) = "" AndAlso File.Exists(AttachmentPath2) AndAlso Trim(AttachmentPath2) <> "" Then
            fu = AppHelpers.NextProgressiveNumber()
        Else
            fu = AttachmentPath
        End If
        AppState.LastRunStamp = mskDataReg.Text
        ' If the archives cannot be opened, the form is closed rather than left open for a retry.
        If BatchRunner.OpenArchives(StringTable.GetString2(70), True) = False Then
            ApolloAPI.sx_CloseAll()
            Me.Visible = False
            Me.Close()
            Exit Sub
        End If

        ' AttachmentNames(0) to (2) name the three records written below, in the order FlexFA,
        ' FlexFV, FlexGC; fileNameP keeps the first one for the journal line.
        NomeFileFatture = AmountFormatter.NormalizeTextSafe(AttachmentNames(0))
        NomeFileDescVen = AmountFormatter.NormalizeTextSafe(AttachmentNames(1))
        NomeFileDescAcq = AmountFormatter.NormalizeTextSafe(AttachmentNames(2))

        fileNameP = AmountFormatter.FormatNumberText(NomeFileFatture)

        ' The first record is appended to the area left selected by OpenArchives.
        ApolloAPI.sx_AppendBlank()

        ' rFat and rReg drop the separators from the dates by taking characters 1-2, 4-5 and 7-10,
        ' so a ten-character text ab/cd/efgh becomes abcdefgh; this relies on the fixed layout
        ' produced by the formatting above.
        rFat = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        rReg = Mid(DataRegistrazione, 1, 2) & Mid(DataRegistrazione, 4, 2) & Mid(DataRegistrazione, 7, 4)

        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(NomeFileFatture)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(rFat))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(rReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(tmpCau))
        ' The value is a fixed prefix plus the fourth character of ContoText; the padding yields a
        ' space when ContoText is shorter than four characters.
        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(59224) & Mid(ContoText & Space(5), 4, 1))))

        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sAnno & Space(2)))
        ApolloAPI.sx_Replace(StringTable.GetString2(508678), 1024, ByteConverter.ToDefaultBytes(Origin))

        ' The reference field is left empty only when AttachmentPath2 is blank and IsAuthorized is
        ' true; otherwise it gets fu.
        If Trim(AttachmentPath2) = "" And IsAuthorized Then
            ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))
        Else
            ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(fu))
        End If

        ' The header segment is a 7-character account, a 9-character amount and a 1-character
        ' section, 17 characters in all. Mid over Space padding both pads and cuts each part, so a
        ' 5-character code gets two trailing spaces.
        Cod = Mid(mskConto.Text & Space(7), 1, 7)

        gTotRata = Math.Round(ttiAS + ttvAS, 2)

        ImpString = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(gTotRata, 9)) & Space(9), 1, 9)

        SezFatt = Mid(ModeFlag & Space(1), 1, 1)

        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt))

        ' The header line is also queued for the balance update, with the rounded total.
        pnfISCodice = New classConti()
        With pnfISCodice
            .sCodice = Cod
            .sDareAvere = SezFatt
            .dImporto = gTotRata
            If .sCodice.Trim <> "" Then aClienti.Add(pnfISCodice)
        End With

        ' Each of rows 1 to 9 goes into a field named by a fixed prefix plus the row number. The
        ' field holds 7 + 9 + 1 + 14 + 1 = 32 characters: code, amount, the Part6 section,
        ' description and the Part5 marker. Blank rows are still written as spaces but are not
        ' added to aClienti.
        For wFa = 1 To 9
            Cod = Mid(New String(tSottoConti(wFa).Part1) & Space(7), 1, 7)

            ImpString = Mid(Trim(AmountFormatter.FormatAmountText(New String(tSottoConti(wFa).Part2), 9)) & Space(9), 1, 9)

            SezFatt = Mid(New String(tSottoConti(wFa).Part6) & Space(1), 1, 1)

            sDScc = Mid(New String(tSottoConti(wFa).Part7) & Space(14), 1, 14)

            sTRyteo = Mid(New String(tSottoConti(wFa).Part5) & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(wFa)), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt & sDScc & sTRyteo))

            ' The description field is written in full, without the 14-character cut used in the
            ' row segment.
            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(wFa)), 1024, ByteConverter.ToDefaultBytes(CStr(aDescrizioni(wFa))))

            pnfISCodice = New classConti()
            With pnfISCodice
                .sCodice = Cod
                .sDareAvere = SezFatt
                ' The balance entry takes the unrounded Val of Part2, whereas the header entry
                ' used the rounded total.
                .dImporto = Val(New String(tSottoConti(wFa).Part2))
                If .sCodice.Trim <> "" Then aClienti.Add(pnfISCodice)
            End With

        Next
        ' The tax row uses CurrentIvaCodeAcq as account, ttiAS as amount, PreviousModeFlag as
        ' section and the first 14 characters of tmpCau as description.
        Cod = Mid(CurrentIvaCodeAcq & Space(7), 1, 7)

        ImpString = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ttiAS, 9)) & Space(9), 1, 9)
        SezFatt = Mid(PreviousModeFlag & Space(1), 1, 1)
        sDScc = Mid(tmpCau & Space(14), 1, 14)
        sTRyteo = StringTable.GetString2(360)

        ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt & sDScc & sTRyteo))
        ' RateSetIndex is stored in the record and also feeds FirstNumber below.
        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), RateSetIndex)

        pnfISCodice = New classConti()
        With pnfISCodice
            .sCodice = Cod
            .sDareAvere = SezFatt
            .dImporto = ttiAS
            If .sCodice.Trim <> "" Then aClienti.Add(pnfISCodice)
        End With

        ' FirstNumber is passed to ApplyMode and then picks which counter field is read when
        ' Setting144 is empty. An iErrore of 3 ends the run after closing all areas.
        FirstNumber = RateSetIndex + AppState.HeaderRowHeight
        iErrore = 0
        ModeRouter.ApplyMode(FirstNumber, iErrore, StringTable.GetString2(70))
        If iErrore = 3 Then
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If

        ApolloAPI.sx_Select(BatchRunner.Setting144)
        ApolloAPI.sx_GoBottom()

        ' The next progressive number comes from the last Setting144 record when one exists.
        ' Otherwise RunUnorderedBatch runs and record 1 supplies a counter for FirstNumber 17 to
        ' 20, less one, because one is added back below. Example: a last record holding 41 gives
        ' 42, and an empty table with counter 5 gives 4 + 1 = 5. A FirstNumber outside 17 to 20
        ' leaves Ord empty, so it becomes 1.
        If ApolloAPI.sx_Eof Then
            BatchRunner.RunUnorderedBatch("", True) : ApolloAPI.sx_Go(1)
            Select Case FirstNumber

                Case 17 : Ord = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453582)) - 1))
                Case 18 : Ord = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453602)) - 1))
                Case 19 : Ord = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453622)) - 1))
                Case 20 : Ord = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453642)) - 1))

            End Select
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(BatchRunner.Setting144)
        Else
            Dim tConto As String = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
            Ord = AmountFormatter.NormalizeText(tConto)
        End If
        ' Str puts a space before non-negative numbers, so the result is trimmed.
        Ord = Str(Val(Ord) + 1).Trim


        MesFatt = ""
        ' When the IVA year is later than the registration year, the month is shifted by twelve
        ' and formatted, so month 01 becomes 13; otherwise the two month characters are used as
        ' typed.
        If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
            MesFatt = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
        Else
            MesFatt = Mid(txtDataIVA.Text, 4, 2)
        End If
        ApolloAPI.sx_Select(BatchRunner.Setting144)
        ' The numbered copy in Setting144 takes rReg from the IVA date rather than the
        ' registration date.
        ApolloAPI.sx_AppendBlank()

        rFat = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        rReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)

        ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(Ord)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(NomeFileFatture)))
        ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(rFat))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(rReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(tmpCau))
        ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(MesFatt))
        ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(HTD))

        ' The header segment is rebuilt with the same values as in the first record.
        Cod = Mid(mskConto.Text & Space(7), 1, 7)

        gTotRata = Math.Round(ttiAS + ttvAS, 2)
        ImpString = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(gTotRata, 9)) & Space(9), 1, 9)
        SezFatt = Mid(ModeFlag & Space(1), 1, 1)

        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt))

        ' This copy writes a longer row segment: 7 code + 9 amount + 3 of Part3 + 9 of Part4 + 1
        ' Part5 + 1 Part6 + 14 description = 44 characters. The 6-character Elenco value goes into
        ' its own numbered field.
        For wFa = 1 To 9
            Cod = Mid(New String(tSottoConti(wFa).Part1) & Space(7), 1, 7)

            ImpString = Mid(Trim(AmountFormatter.FormatAmountText(New String(tSottoConti(wFa).Part2), 9)) & Space(9), 1, 9)

            SezFatt = Mid(Trim(New String(tSottoConti(wFa).Part3)) & Space(3), 1, 3)
            ' When both column 3 and Part4 evaluate to zero, Part4 is written as text, trimmed and
            ' padded to 9; otherwise it goes through FormatAmountText like an amount.
            If Val(Elenco(wFa)) = 0 And Val(New String(tSottoConti(wFa).Part4)) = 0 Then
                sDScc = Mid(Trim(New String(tSottoConti(wFa).Part4)) & Space(9), 1, 9)
            Else
                sDScc = Mid(Trim(AmountFormatter.FormatAmountText(New String(tSottoConti(wFa).Part4), 9)) & Space(9), 1, 9)
            End If
            sTRyteo = Mid(New String(tSottoConti(wFa).Part5) & Space(1), 1, 1)
            sSezione = Mid(New String(tSottoConti(wFa).Part6) & Space(1), 1, 1)
            sDescRiga = Mid(New String(tSottoConti(wFa).Part7) & Space(14), 1, 14)

            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(wFa)), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt & sDScc & sTRyteo & sSezione & sDescRiga))

            Olt = Mid(Trim(Elenco(wFa)) & Space(6), 1, 6)
            ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(wFa)), 1024, ByteConverter.ToDefaultBytes(Olt))
        Next

        ' The Setting144 record is committed and its area closed before the next record is
        ' started.
        ApolloAPI.sx_Commit()

        ApolloAPI.sx_Select(BatchRunner.Setting144)
        ApolloAPI.sx_Close()

        ' And binds tighter than Or, so the inner test is (AttachmentPath2 blank And IsAuthorized)
        ' Or AttachmentPath2 non-blank. That is true when AttachmentPath2 is non-blank or
        ' IsAuthorized is true, and fu must be non-blank as well.
        If Trim(fu) <> "" Then
            If Trim(AttachmentPath2) = "" And IsAuthorized Or Trim(AttachmentPath2) <> "" Then
                AppHelpers.SaveDocument(AttachmentPath2, fu)
            End If
        End If

        ' Only when AppState.CacheMinutes is 4 is a ledger record posted, with the invoice total
        ' minus the FlexFA tax sum, e.g. 122.00 - 22.00 = 100.00; nCar and nAdd are passed as
        ' zero.
        If AppState.CacheMinutes = 4 Then
            nAdd = Nothing
            nCar = Nothing
            ttl = vNTF - ttiAS
            Dim sCodConto As String = mskConto.Text
            LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(NomeFileFatture), ContoText, sCodConto, ModeFlag, ttl, nCar, 0, nAdd, 0, 0, 0)
        End If

        ' The FlexFV record goes into the area selected by BatchRunner.LastIndexThird.
        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)

        ' The Mid statement overwrites at most the first 3 characters and never changes the length
        ' of tmpDes; an empty tmpDes is left as it is.
        If tmpDes <> "" Then Mid(tmpDes, 1, 3) = Mid(mskDeskOp.Text, 1, 3)

        ' The dates again come from the document and registration dates, while the description is
        ' tmpDes with its first three characters taken from mskDeskOp.
        ApolloAPI.sx_AppendBlank()
        rFat = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        rReg = Mid(DataRegistrazione, 1, 2) & Mid(DataRegistrazione, 4, 2) & Mid(DataRegistrazione, 7, 4)
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(NomeFileDescVen)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(rFat))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(rReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(tmpDes))
        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(132828) & Mid(ContoText & Space(5), 4, 1))))
        ' sAnno is written here without the two trailing spaces added in the first record.
        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sAnno))

        ' The header uses txtCodCliente, the rounded FlexFV total and AlternateModeFlag, in the
        ' same 17-character layout.
        NtotVen = Math.Round(ttiAV + ttvAV, 2)
        Cod = Mid(txtCodCliente.Text & Space(7), 1, 7)
        ImpString = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(NtotVen, 9)) & Space(9), 1, 9)
        SezFatt = Mid(AlternateModeFlag & Space(1), 1, 1)
        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt))

        pnfISCodice = New classConti()
        With pnfISCodice
            .sCodice = Cod
            .sDareAvere = SezFatt
            .dImporto = NtotVen
            If .sCodice.Trim <> "" Then aClienti.Add(pnfISCodice)
        End With

        ' FlexFV rows use the same 32-character layout, and their description field holds the full
        ' Part7, which already carries the ContoText prefix.
        For wFa = 1 To 9
            Cod = Mid(New String(tSottoContiV(wFa).Part1) & Space(7), 1, 7)

            ImpString = Mid(Trim(AmountFormatter.FormatAmountText(New String(tSottoContiV(wFa).Part2), 9)) & Space(9), 1, 9)

            SezFatt = Mid(New String(tSottoContiV(wFa).Part6) & Space(1), 1, 1)
            sDScc = Mid(New String(tSottoContiV(wFa).Part7) & Space(14), 1, 14)
            sTRyteo = Mid(New String(tSottoContiV(wFa).Part5) & Space(1), 1, 1)

            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(wFa)), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt & sDScc & sTRyteo))
            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(wFa)), 1024, ByteConverter.ToDefaultBytes(New String(tSottoContiV(wFa).Part7)))

            pnfISCodice = New classConti()
            With pnfISCodice
                .sCodice = Cod
                .sDareAvere = SezFatt
                .dImporto = Val(New String(tSottoContiV(wFa).Part2))
                If .sCodice.Trim <> "" Then aClienti.Add(pnfISCodice)
            End With
        Next

        ' The FlexFV tax row uses CurrentIvaCodeVen, ttiAV, the first character of PaymentTerms
        ' and tmpDes cut to 14 characters.
        Cod = Mid(CurrentIvaCodeVen & Space(7), 1, 7)
        ImpString = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ttiAV, 9)) & Space(9), 1, 9)
        SezFatt = Mid(PaymentTerms & Space(1), 1, 1)
        sDScc = Mid(tmpDes & Space(14), 1, 14)
        sTRyteo = StringTable.GetString2(360)
        ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt & sDScc & sTRyteo))

        pnfISCodice = New classConti()
        With pnfISCodice
            .sCodice = Cod
            .sDareAvere = SezFatt
            .dImporto = ttiAV
            If .sCodice.Trim <> "" Then aClienti.Add(pnfISCodice)
        End With

        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), RateSetBase)
        ' RowIndex plays the same role as FirstNumber above, with counter cases 21 to 24.
        RowIndex = RateSetBase + AppState.HeaderRowHeight
        iErrore = 0
        ModeRouter.ApplyMode(RowIndex, iErrore, StringTable.GetString2(70))
        If iErrore = 3 Then
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If

        ApolloAPI.sx_Select(BatchRunner.Setting144)
        ApolloAPI.sx_GoBottom()

        ' Ord is not reset before this block: on the empty-table path with a RowIndex outside 21
        ' to 24, it keeps the number computed for the FlexFA copy, so the new Ord is that number
        ' plus one.
        If ApolloAPI.sx_Eof Then
            BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            Select Case RowIndex

                Case 21 : Ord = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453662)) - 1))
                Case 22 : Ord = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453682)) - 1))
                Case 23 : Ord = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453702)) - 1))
                Case 24 : Ord = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453722)) - 1))

            End Select
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(BatchRunner.Setting144)
        Else
            Dim tConto As String
            tConto = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
            Ord = AmountFormatter.NormalizeText(tConto)
        End If
        Ord = Str(Val(Ord) + 1).Trim

        ' The second Setting144 record is laid out like the first numbered copy but uses the
        ' FlexFV file name, tmpDes and txtCodCliente.
        ApolloAPI.sx_Select(BatchRunner.Setting144)
        ApolloAPI.sx_AppendBlank()

        rFat = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        rReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)

        ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(Ord)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(NomeFileDescVen)))
        ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(rFat))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(rReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(tmpDes))
        ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(MesFatt))
        ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(HTD))

        Cod = Mid(txtCodCliente.Text & Space(7), 1, 7)
        ImpString = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(NtotVen, 9)) & Space(9), 1, 9)
        SezFatt = Mid(AlternateModeFlag & Space(1), 1, 1)
        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt))

        ' The rows use the same 44-character layout and 6-character ElencoV field as the FlexFA
        ' copy.
        For wFa = 1 To 9
            Cod = Mid(New String(tSottoContiV(wFa).Part1) & Space(7), 1, 7)

            ImpString = Mid(Trim(AmountFormatter.FormatAmountText(New String(tSottoContiV(wFa).Part2), 9)) & Space(9), 1, 9)

            SezFatt = Mid(Trim(New String(tSottoContiV(wFa).Part3)) & Space(3), 1, 3)
            If Val(ElencoV(wFa)) = 0 And Val(New String(tSottoContiV(wFa).Part4)) = 0 Then
                sDScc = Mid(Trim(New String(tSottoContiV(wFa).Part4)) & Space(9), 1, 9)
            Else
                sDScc = Mid(Trim(AmountFormatter.FormatAmountText(New String(tSottoContiV(wFa).Part4), 9)) & Space(9), 1, 9)
            End If
            sTRyteo = Mid(New String(tSottoContiV(wFa).Part5) & Space(1), 1, 1)
            sSezione = Mid(New String(tSottoContiV(wFa).Part6) & Space(1), 1, 1)
            sDescRiga = Mid(New String(tSottoContiV(wFa).Part7) & Space(14), 1, 14)

            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(wFa)), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt & sDScc & sTRyteo & sSezione & sDescRiga))

            Olt = Mid(Trim(ElencoV(wFa)) & Space(6), 1, 6)
            ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(wFa)), 1024, ByteConverter.ToDefaultBytes(Olt))
        Next

        ' The record is committed and closed before the FlexGC record is built.
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Select(BatchRunner.Setting144)
        ApolloAPI.sx_Close()

        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
        ' DesFatt puts a fixed text in front of the operation description and becomes the
        ' description of the FlexGC record.
        DesFatt = StringTable.GetString2(508698) & mskDeskOp.Text

        ' Each FlexGC row becomes one line. A non-zero column 3 wins and gets the marker from
        ' entry 46; otherwise column 2 is used with the marker from entry 64, even when it is
        ' zero. A row with values in both columns is written with column 3 only.
        For IFA = 0 To 8
            Dim sDare As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(IFA, 2))
            Dim sAvere As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(IFA, 3))
            tGiroConti(IFA + 1).Part1 = FlexGC.TextMatrix(IFA, 0)
            tGiroConti(IFA + 1).Part7 = FlexGC.TextMatrix(IFA, 4)
            If Val(sAvere) <> 0 Then
                tGiroConti(IFA + 1).Part2 = sAvere
                tGiroConti(IFA + 1).Part6 = StringTable.GetString2(46)
                nAvere = nAvere + Val(sAvere)
            Else
                tGiroConti(IFA + 1).Part2 = sDare
                tGiroConti(IFA + 1).Part6 = StringTable.GetString2(64)
                nDareVen = nDareVen + Val(sDare)
            End If
        Next

        ' This record stores the third file name, DesFatt, the whole ContoText, and a fixed marker
        ' in place of sAnno.
        ApolloAPI.sx_AppendBlank()
        rFat = Mid(DataDocumento, 1, 2) & Mid(DataDocumento, 4, 2) & Mid(DataDocumento, 7, 4)
        rReg = Mid(DataRegistrazione, 1, 2) & Mid(DataRegistrazione, 4, 2) & Mid(DataRegistrazione, 7, 4)
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(NomeFileDescAcq)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(rFat))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(rReg))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(DesFatt))
        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(ContoText))
        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))

        ' Rows are written to fields suffixed 0 to 8 (wFa - 1), unlike the 1 to 9 suffixes of the
        ' earlier records. Part5 is never filled for tGiroConti in this method, so the
        ' one-character marker is whatever the slot holds.
        For wFa = 1 To 9
            Cod = Mid(New String(tGiroConti(wFa).Part1) & Space(7), 1, 7)
            ImpString = Mid(Trim(AmountFormatter.FormatAmountText(New String(tGiroConti(wFa).Part2), 9)) & Space(9), 1, 9)
            SezFatt = Mid(New String(tGiroConti(wFa).Part6) & Space(1), 1, 1)
            sDScc = Mid(New String(tGiroConti(wFa).Part7) & Space(14), 1, 14)
            sTRyteo = Mid(New String(tGiroConti(wFa).Part5) & Space(1), 1, 1)

            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(wFa - 1)), 1024, ByteConverter.ToDefaultBytes(Cod & ImpString & SezFatt & sDScc & sTRyteo))
            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(wFa - 1)), 1024, ByteConverter.ToDefaultBytes(New String(tGiroConti(wFa).Part7)))

            pnfISCodice = New classConti()
            With pnfISCodice
                .sCodice = Cod
                .sDareAvere = SezFatt
                .dImporto = Val(New String(tGiroConti(wFa).Part2))
                If .sCodice.Trim <> "" Then aClienti.Add(pnfISCodice)
            End With
        Next

        ' sRiferimenti links the three records: their formatted file names and ContoText, joined
        ' with the same separator.
        sRiferimenti = AmountFormatter.FormatNumberText(NomeFileFatture) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(NomeFileDescVen) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(NomeFileDescAcq) & StringTable.GetString2(1474) & ContoText
        ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(sRiferimenti))

        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), 0)
        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
        ApolloAPI.sx_Close()

        'RATEI 
        If chkRatei.Checked = True Then
            ' With the box ticked, SaveRateRecords receives the first file name and the FlexFA
            ' rows.
            Call SaveRateRecords(AmountFormatter.FormatNumberText(NomeFileFatture), tSottoConti)
        Else
            ' Without it, a record keyed by a non-blank Remarks is sought and deleted, and the
            ' table is packed only when AppState.IsValidated is set.
            Remarks = Trim(Remarks)
            If Remarks <> "" Then
                If BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) = True Then
                    If ApolloAPI.sx_Seek(Remarks) Then
                        ApolloAPI.sx_Delete()
                        If AppState.IsValidated Then ApolloAPI.sx_Pack()
                    End If
                    ApolloAPI.sx_Close()
                End If
            End If
        End If

        ' All collected lines are applied to the balances in one call, after every record has been
        ' written: the headers, rows and tax rows of the FlexFA and FlexFV records, plus the
        ' FlexGC rows.
        Call LedgerDatabase.UpdateAccountBalances(aClienti, False)

        ' Four description and amount slots are allocated, but only slot 0 is filled, and the loop
        ' below skips empty descriptions, so one journal line is written.
        tPrNotaCau = New String(3) {}
        tPrNotaImp = New Decimal(3) {}

        ' This is always true, since sAnno is assigned only at its declaration, from the same
        ' entry.
        If sAnno = StringTable.GetString2(58) Then
            Dim sCausRateo As String = ""
            ' The length test alone decides: EmptyText is appended only when it is longer than
            ' five characters after trimming.
            If Trim(EmptyText) <> "" And Len(Trim(EmptyText)) > 5 Then
                sCausRateo = StringTable.GetString2(498102) & EmptyText
            End If

            tPrNotaCau(0) = mskDeskOp.Text & StringTable.GetString2(480) & sCausRateo
            tPrNotaCau(1) = "" : tPrNotaCau(2) = "" : tPrNotaCau(3) = ""
            ' The journal amount is the invoice total as typed and normalized, not the rounded
            ' vNTF.
            tPrNotaImp(0) = Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)) : tPrNotaImp(1) = 0 : tPrNotaImp(2) = 0 : tPrNotaImp(3) = 0

            Dim sData As String = mskDataReg.Text
            Dim sTypeDoc As String = StringTable.GetString2(28506)

            ' The document type starts with a default entry and is replaced when txtTypeDoc
            ' matches one of three codes.
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(507504) Then sTypeDoc = StringTable.GetString2(498116)
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(507516) Then sTypeDoc = StringTable.GetString2(498124)
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(507528) Then sTypeDoc = StringTable.GetString2(498132)

            ' Numbering continues from the last journal line: 1 for an empty journal, otherwise
            ' the stored number plus one, so 57 gives 58; each written line adds one more.
            Dim myCont As Integer = 1
            If BatchRunner.OpenJournal(StringTable.GetString2(70), True) = True Then
                ApolloAPI.sx_GoBottom()

                If Not ApolloAPI.sx_Eof() Then
                    Dim sUltimo As String
                    sUltimo = ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                    myCont = CInt(Val(sUltimo) + 1)
                End If

                For Ix As Integer = 0 To UBound(tPrNotaCau)
                    Dim sCaus As String = tPrNotaCau(Ix)
                    If sCaus <> "" Then
                        Dim ImpB36 As Decimal = tPrNotaImp(Ix)
                        Dim ImpI47 As Decimal = 0
                        Dim ImpD58 As Decimal = 0
                        Dim iMpimD As Decimal = 0

                        ' Only the first amount field carries the total; ImpD58 fills two fields,
                        ' and all other amounts are zero.
                        ApolloAPI.sx_AppendBlank()
                        ApolloAPI.sx_Replace(StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(sData))
                        ApolloAPI.sx_Replace(StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(myCont.ToString(StringTable.GetString2(486))))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(sTypeDoc))
                        ApolloAPI.sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(sCaus))
                        ApolloAPI.sx_Replace(StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(fileNameP))
                        ApolloAPI.sx_Replace(StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(259258)))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259002), ImpB36)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259020), ImpD58)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259030), ImpI47)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259046), ImpD58)

                        myCont = myCont + 1

                    End If
                Next

                ' The journal is closed through BatchRunner.SecondCursor4, and then CloseAll shuts
                ' any remaining area before the export step.
                ApolloAPI.sx_Select(BatchRunner.SecondCursor4)
                ApolloAPI.sx_Close()

            End If

        End If

        ApolloAPI.sx_CloseAll()

        ' When AppState.IsReadOnly is set, the three record names are exported under a stamped
        ' name built from AppState.ArchiveKey, one RecordEntry each with the same detail and note.
        If AppState.IsReadOnly = True Then
            Dim nmcp As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
            Dim oRpt As New List(Of FileHelper.RecordEntry)
            Dim Rpt As New FileHelper.RecordEntry
            Rpt.Title = NomeFileFatture
            Rpt.Detail = StringTable.GetString2(88)
            Rpt.Note = AppState.ArchiveDocumentType
            oRpt.Add(Rpt)
            Rpt = New FileHelper.RecordEntry
            Rpt.Title = NomeFileDescVen
            Rpt.Detail = StringTable.GetString2(88)
            Rpt.Note = AppState.ArchiveDocumentType
            oRpt.Add(Rpt)
            Rpt = New FileHelper.RecordEntry
            Rpt.Title = NomeFileDescAcq
            Rpt.Detail = StringTable.GetString2(88)
            Rpt.Note = AppState.ArchiveDocumentType
            oRpt.Add(Rpt)
            FileHelper.ExportRecords(CStr(nmcp), oRpt)
        End If

        ' This point is reached only when no check, import or open above has failed.
        IsConfirmed = True
        success = True

    End Sub

End Class
End Namespace
