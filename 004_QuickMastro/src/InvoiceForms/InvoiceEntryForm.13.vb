' Validates the invoice entry form and, if every check passes, writes the registration to several
' data areas, then updates ledger balances. SaveWithholding copies grid rows 0 to 8 into Elenco(1)
' to Elenco(9) and totals them. It then writes a main record and a second record keyed by the same
' progressive number, plus an optional cash-VAT record and an optional separate withholding
' registration. Each debit or credit line is also added to the conti list, which is passed to
' UpdateAccountBalances at the end. Esito reports success only when control reaches the last step;
' every earlier Exit Sub or GoTo Fine leaves it at 0.
Imports QuickMastro
Imports Resources2
Imports ApolloFormatting
Imports Formatting

Namespace InvoiceForms
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Esito is the result passed back to the caller: 1 only after the whole save path has run,
        ''' 0 after any rejection, cancellation or failed area open. Most checks are nested If/Else
        ''' blocks, so a failed check shows its message and falls through to the end without writing
        ''' anything.
        ''' </summary>
        Private Sub SaveWithholding(ByRef Esito As Integer)
            Dim nCheck As Short
            Dim nImpostaPost, nRitAccPost, nAltreRitPost, nTotRit, nImpSogg As Decimal
            Dim sNumero, sRate, sCausale, DareAvere As String
            Dim nRitAccRound, ImpSoggRit As Decimal
            Dim vDeduci, vData, Dare, Importo As String
            Dim DaScrivere As Decimal
            Dim vCodConto, sData_ora_agg, sSet_data_scad, sAnno As String
            Dim sProgress As String = ""
            Dim sTipoCassa As String = ""
            Dim iRes As Integer
            Dim Totale, nRit1, nIva, nImponibile, Imposta As Decimal
            Dim i As Integer
            Dim sDeskOp, vCofisInt, sConto, sData_a, sData_da, nMeseIVA As String
            Dim nMode As Integer
            ' Collects one entry per posted line that has a non-blank account code: account, side
            ' and amount. UpdateAccountBalances receives the whole list once, after all areas are
            ' closed.
            Dim conti As New List(Of classConti)
            ' Ten elements, 0 to 9, but only 1 to 9 are filled from the grid, with Elenco(i) taken
            ' from grid row i-1. Element 0 gets only Part6 from the first loop, yet the whole
            ' array is still passed to SaveRecordsToDatabase.
            Dim Elenco(9) As Accounting.RecordExporter.FixedCharLayoutOne
            ' Indexed like Elenco, from 1 to 9. It holds the raw column 3 text of each grid row,
            ' and its numeric value decides how column 4 is read and written.
            Dim ImponibileImposta(9) As String
            Dim aliquote(9) As String
            Dim RitAcconto, AltreRit As Decimal
            Dim sCassa_te, sMeseIVA, AltraRegistrazione As String
            Dim SottoCC As Boolean
            Dim CCFirst, sDeskOpRit, AltraRegistrazioneSospesa As String
            Dim TotaleRiga As Decimal
            Dim Tmp, TmpRit As classConti
            Dim nMese, nLastY As Integer
            Dim sRecord As String
            Dim sButtons As String

            ' Every element gets as Part6 the opposite of the two table strings that
            ' CustomerPostalCode is compared with. If CustomerPostalCode equals string 64, each
            ' row side becomes string 46. Any other value, including a third one, gives string 64.
            ' The grid rows are then always written on the side not taken by the customer line.
            For i = 0 To UBound(Elenco)
                If CustomerPostalCode = StringTable.GetString2(64) Then
                    Elenco(i).Part6 = StringTable.GetString2(46).ToCharArray()
                Else
                    Elenco(i).Part6 = StringTable.GetString2(64).ToCharArray()
                End If
            Next 'i

            ' Reset first, so that the GoTo Fine in the autosave prompt below exits with a defined
            ' result of 0.
            Esito = 0
            ' In autosave mode, grid rows 0 to 8 are scanned for the first row that has an account
            ' in column 0 and a column 6 value other than string 8578. Only that first match
            ' raises the Yes/No prompt, because of the Exit For, so the user is asked at most
            ' once. Answering No abandons the save.
            If SessionState.AppState.IsAutoSave Then
                For i = 0 To 8
                    If Trim(FlexConti.TextMatrix(i, 6)) <> StringTable.GetString2(8578) And Trim(FlexConti.TextMatrix(i, 0)) <> "" Then
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(491088), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then GoTo Fine
                        Exit For
                    End If
                Next
            End If

            ' These calls run before any field is read, so whatever they change in the form is in
            ' place for the checks and totals below.
            ComputeWithholdingTotal()
            UpdateRateGrid()
            UpdateDeskCode()
            ' Without an invoice number nothing else is checked or written, and Esito stays 0.
            If mskNumFT.Text.Trim = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Else
                ' Cleared as soon as a number is present, before the later checks. It therefore
                ' stays empty even when a later check rejects the save.
                _progressiveCode = ""

                ' Val returns 0 for text that is not numeric, so a blank or unreadable total
                ' becomes 0 and passes the negative check below. The same field is read again
                ' after the grid is copied.
                nIva = CDec(Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text)))
                RitAcconto = 0D
                AltreRit = 0D
                ' Withholdings are read only while their text box is visible; otherwise both stay
                ' 0. That also prevents the separate withholding registration further down, which
                ' needs at least one of them above 0. Example: a total of 100 with withholdings of
                ' 80 and 30 gives 110, which exceeds 100 and is rejected.
                If txtRitAcconto.Visible Then
                    RitAcconto = CDec(Val(AmountFormatter.DecodeAmountText(txtRitAcconto.Text)))
                    AltreRit = CDec(Val(AmountFormatter.DecodeAmountText(txtAltreRitenute.Text)))
                    If RitAcconto + AltreRit > nIva Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(491354), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        Exit Sub
                    End If
                End If
                ' Checked after the withholding test, so a negative total with visible
                ' withholdings may be rejected by the message above first.
                If nIva < 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                ' Any of the nine rows that has an account but an empty column 3 stops the save.
                ' Str(i) yields the zero-based row index with a leading space, for example " 2"
                ' for the third row.
                For i = 0 To 8
                    If Trim(FlexConti.TextMatrix(i, 0)) <> "" And Trim(FlexConti.TextMatrix(i, 3)) = "" Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(491766) & Str(i) & StringTable.GetString2(491818), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Exit Sub
                    End If
                Next i

                ' With frameElenchi hidden, a txtDataIVA that is not a date stops the save here,
                ' before the date checks below.
                If frameElenchi.Visible = False Then
                    If Not IsDate(txtDataIVA.Text) Then
                        MsgBoxOverrides.MsgBox("ATTENZIONE: Data Errata.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        txtDataIVA.Focus()
                        Exit Sub
                    End If
                    ' With frameElenchi hidden, nMeseIVA holds the year of the VAT date formatted
                    ' with string 486. Otherwise it takes the txtAnnoFatRif text unchecked. It is
                    ' written as is to field 135108 of the second record and the cash-VAT record.
                    nMeseIVA = CDate(txtDataIVA.Text).Year.ToString(StringTable.GetString2(486))
                Else
                    nMeseIVA = txtAnnoFatRif.Text
                End If

                ' A single dialog is shown for either invalid date. When both are invalid, the
                ' document-date text overwrites the registration-date text and focus ends on
                ' mskDataDoc, so only the second problem is reported.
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
                Else
                    ' These form-level values are stored before the date checks. They keep the new
                    ' dates even if a later check stops the save, and the header records and
                    ' withholding registration read them instead of the text boxes.
                    DocumentDate = mskDataDoc.Text
                    RegistrationDate = mskDataReg.Text
                    Calculations.DateChecks.CheckAgainstConfiguredDates(RegistrationDate, nCheck)
                    ' A result of 3 stops the save unless CanClearRow or CanDeleteRow is set;
                    ' either flag lets the save carry on past this check.
                    If nCheck = 3 And Not CanClearRow And Not CanDeleteRow Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(492098), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Else
                        ' nCheck is reused for the second comparison, and only a result of 1 stops
                        ' the save here.
                        Calculations.DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, nCheck)
                        If nCheck = 1 Then
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(324182), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        Else
                            ' The main account code must have at least seven characters after
                            ' trimming. It is later padded or cut to exactly seven characters for
                            ' every record field that holds it.
                            If Trim(mskConto.Text) = "" Or (Len(Trim(mskConto.Text))) < 7 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(492538), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            Else
                                ' Both conditions must hold: the first grid row has no account and
                                ' its column 3 text is shorter than seven characters. A first row
                                ' without an account but with a long column 3 passes.
                                If Trim(FlexConti.TextMatrix(0, 0)) = "" And Trim(FlexConti.TextMatrix(0, 3)).Length < 7 Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(492628), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                Else
                                    sData_da = mskDataReg.Text
                                    sData_a = txtDataIVA.Text
                                    ' When this comparison of the registration date with the VAT
                                    ' date returns 1, the year in characters 7 to 10 of
                                    ' DisplayFooterText is compared with the year of the VAT date.
                                    ' A larger footer year asks Yes/No, and No abandons the save.
                                    ' Otherwise only a warning is shown and saving continues.
                                    Calculations.DateChecks.IsSecondDateEarlier(sData_da, sData_a, nCheck)
                                    If nCheck = 1 Then
                                        nMese = CInt(Val(Mid(SessionState.AppState.DisplayFooterText, 7, 4)))
                                        nLastY = CInt(Val(Mid(sData_a, 7, 4)))
                                        If nMese > nLastY Then
                                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(493282), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                                GoTo Fine
                                            End If
                                        Else
                                            MsgBoxOverrides.MsgBox(StringTable.GetString2(493458), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                        End If
                                    End If
                                    ' Reset again just before the values used for writing are
                                    ' captured. From here on every early exit still reports 0.
                                    Esito = 0
                                    sConto = mskConto.Text
                                    ' Upper-cased so that the first-character test in the posting
                                    ' block matches regardless of how it was typed. The value is
                                    ' also written with two trailing spaces.
                                    vCofisInt = UCase(mskCee.Text)
                                    sDeskOp = mskDeskOp.Text
                                    ' Empty grid rows are filled in place in columns 0, 1, 3 and 5
                                    ' with string 480, so the visible grid changes even if a later
                                    ' check stops the save. Elenco(i) and ImponibileImposta(i) are
                                    ' then always taken from the updated cells.
                                    For i = 1 To 9
                                        If FlexConti.TextMatrix(i - 1, 0).Trim = "" Then
                                            FlexConti.TextMatrix(i - 1, 0) = StringTable.GetString2(480)
                                            FlexConti.TextMatrix(i - 1, 1) = StringTable.GetString2(480)
                                            FlexConti.TextMatrix(i - 1, 3) = StringTable.GetString2(480)
                                            FlexConti.TextMatrix(i - 1, 5) = StringTable.GetString2(480)
                                            ImponibileImposta(i) = ""
                                            Elenco(i).Part1 = "".ToCharArray
                                        End If
                                        ' Part1 holds the account, Part2 the decoded amount from
                                        ' column 2 and Part3 the raw column 3 text. These char
                                        ' arrays are turned back into strings with New String
                                        ' whenever a record field is built.
                                        Elenco(i).Part1 = FlexConti.TextMatrix(i - 1, 0).ToCharArray
                                        Elenco(i).Part2 = AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(i - 1, 2)).ToCharArray
                                        Elenco(i).Part3 = FlexConti.TextMatrix(i - 1, 3).ToCharArray
                                        ImponibileImposta(i) = FlexConti.TextMatrix(i - 1, 3)

                                        ' A column 3 value of 0 (including text that Val cannot
                                        ' read) keeps the column 4 text as typed. A nonzero value
                                        ' decodes column 4 as an amount. The same zero test later
                                        ' decides whether Part4 is written raw or as a formatted
                                        ' amount.
                                        If Val(ImponibileImposta(i)) = 0 Then
                                            Elenco(i).Part4 = FlexConti.TextMatrix(i - 1, 4).ToCharArray
                                        Else
                                            ImponibileImposta(i) = FlexConti.TextMatrix(i - 1, 3)
                                            Elenco(i).Part4 = AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(i - 1, 4)).ToCharArray
                                        End If

                                        ' Part5 is a one-character flag: string 106 when column 6
                                        ' equals string 8578, string 360 otherwise. The same
                                        ' column 6 value is what the autosave prompt looks for.
                                        If FlexConti.TextMatrix(i - 1, 6) = StringTable.GetString2(8578) Then
                                            Elenco(i).Part5 = StringTable.GetString2(106).ToCharArray
                                        Else
                                            Elenco(i).Part5 = StringTable.GetString2(360).ToCharArray
                                        End If
                                        ' Column 5 goes both into Part7, written padded to 14
                                        ' characters inside each row field, and into aliquote,
                                        ' written unpadded to its own per-row field in the main
                                        ' record.
                                        Elenco(i).Part7 = FlexConti.TextMatrix(i - 1, 5).ToCharArray
                                        aliquote(i) = FlexConti.TextMatrix(i - 1, 5)
                                    Next i
                                    ' Totals are rebuilt from Elenco, and nIva is read again so
                                    ' that it matches the control after the earlier calls.
                                    Imposta = 0D
                                    nImponibile = 0D
                                    nIva = CDec(Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text)))
                                    For i = 1 To 9
                                        ' Each row amount is rounded to two decimals and must not
                                        ' exceed SessionState.AppState.Increment; the message
                                        ' shows that limit. Imposta sums column 4 only for rows
                                        ' whose column 3 is nonzero, while nImponibile sums every
                                        ' row amount. Example: rows of 100.00 with tax 22.00 and
                                        ' 50.00 with column 3 zero give Imposta 22.00 and
                                        ' nImponibile 150.00.
                                        If Math.Round(Val(New String(Elenco(i).Part2)), 2) > SessionState.AppState.Increment Then
                                            MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & SessionState.AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                            Exit Sub
                                        End If
                                        If Val(ImponibileImposta(i)) <> 0 Then
                                            nRit1 = CDec(Math.Round(Val(New String(Elenco(i).Part4)), 2))
                                            Imposta = Math.Round(Imposta + nRit1, 2)
                                        End If
                                        nImponibile = CDec(nImponibile + Math.Round(Val(New String(Elenco(i).Part2)), 2))
                                    Next i
                                    ' A total above the same limit shows the message and skips the
                                    ' whole write path. There is no Exit Sub here, so control
                                    ' reaches Fine with Esito 0.
                                    If nIva > SessionState.AppState.Increment Then
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & SessionState.AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    Else
                                        'The taxes plus the taxable amount must match the invoice total
                                        If Math.Round(Imposta + nImponibile, 2) <> Math.Round(nIva, 2) Then
                                            ' Totale is the unassigned remainder. Example: a total
                                            ' of 122.00 with Imposta 22.00 and nImponibile 99.50
                                            ' gives 0.50, which is shown in the popup.
                                            Totale = Math.Round(nIva - (Imposta + nImponibile), 2)
                                            sButtons = StringTable.GetString2(492830) & Totale
                                            Dim ff As New MessageDialogs.MessagePopupForm
                                            ff.lblTesto.Text = StringTable.GetString2(324728) & sButtons & StringTable.GetString2(324758)
                                            ff.ShowDialog()
                                            ' The popup's close code decides what happens. Escape
                                            ' asks for confirmation, and Yes closes every area and
                                            ' the form with ClosedWithEscape set. Any code other
                                            ' than F7, including Escape answered No, abandons the
                                            ' save. F7 saves with the totals still unbalanced.
                                            iRes = ff.CloseCode
                                            ff.Close()
                                            ff.Dispose()
                                            If iRes = Keys.Escape Then
                                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                                                    Apollo.ApolloAPI.sx_CloseAll()
                                                    Me.Visible = False
                                                    ClosedWithEscape = True
                                                    Me.Close()
                                                    GoTo Fine
                                                End If
                                            End If
                                            If iRes <> Keys.F7 Then GoTo Fine
                                        End If

                                        ' The progressive number taken from the form identifies
                                        ' every record written below. It is kept in
                                        ' _previousDocumentNumber for the ledger posting and
                                        ' copied to sAnno before sProgress is replaced by the
                                        ' withholding number.
                                        sProgress = mskProgress.Text
                                        _previousDocumentNumber = sProgress
                                        ProgressText = sProgress
                                        ' AttachmentName is blank while RunImport runs and is
                                        ' restored afterwards, also when the import fails.
                                        sCassa_te = AttachmentName
                                        AttachmentName = ""
                                        If RunImport(False, True) = False Then
                                            AttachmentName = sCassa_te
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            Exit Sub
                                        End If
                                        AttachmentName = sCassa_te
                                        ' With no attachment name and an existing file at
                                        ' AllegatoPath, a new progressive number becomes the
                                        ' attachment key. Otherwise the current AttachmentName is
                                        ' used, even when it is blank. sTipoCassa then names both
                                        ' the attachment field and the SaveDocument call after the
                                        ' commit.
                                        If Trim(AttachmentName) = "" AndAlso IO.File.Exists(AllegatoPath) AndAlso Trim(AllegatoPath) <> "" Then
                                            sTipoCassa = AmountTools.AppHelpers.NextProgressiveNumber()
                                        Else
                                            sTipoCassa = AttachmentName
                                        End If
                                        SessionState.AppState.LastRunStamp = mskDataReg.Text

                                        ' If the area cannot be opened, every area is closed and
                                        ' nothing has been written yet. When the seek on the
                                        ' formatted number returns 0, a blank record is appended
                                        ' first, so the replacements below go into that new
                                        ' record.
                                        If Data.BatchRunner.OpenArea(StringTable.GetString2(70), True) Then
                                            If Apollo.ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(sProgress)) = 0 Then
                                                Apollo.ApolloAPI.sx_AppendBlank()
                                            End If

                                            ' nMode is reset to 0 before ApplyMode is called. A
                                            ' value of 3 afterwards stops the save here, before
                                            ' any field is replaced, and closes all areas.
                                            nMode = 0
                                            ModeRouting.ModeRouter.ApplyMode(RecordIndex, nMode, StringTable.GetString2(70))
                                            If nMode = 3 Then
                                                Apollo.ApolloAPI.sx_CloseAll()
                                                Exit Sub
                                            End If
                                            ' The Setting144 area is ordered by the tag and
                                            ' positioned on the same number (appending when the
                                            ' seek returns 0) now, but is written only after the
                                            ' LastIndexThird record is done. Selecting
                                            ' LastIndexThird afterwards makes the following
                                            ' replacements go to that area.
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                            If Apollo.ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(sProgress)) = 0 Then Apollo.ApolloAPI.sx_AppendBlank()
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                                            ' Dates are compacted by taking characters 1-2, 4-5
                                            ' and 7-10, so text shaped like "ab/cd/efgh" becomes
                                            ' "abcdefgh". This assumes two-digit day and month
                                            ' fields with separators at positions 3 and 6.
                                            sSet_data_scad = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                                            sData_ora_agg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sProgress)))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sSet_data_scad))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData_ora_agg))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDeskOp))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(vCofisInt & Space(2)))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(320102), 1024, ByteConverter.ToDefaultBytes(""))

                                            ' The attachment field is left blank when there is no
                                            ' path but an attachment is flagged as loaded. In
                                            ' every other case it receives sTipoCassa, which may
                                            ' itself be blank.
                                            If Trim(AllegatoPath) = "" And IsAttachmentLoaded Then
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))
                                            Else
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(sTipoCassa))
                                            End If
                                            ' The customer line is a 17-character field: account
                                            ' padded or cut to 7, amount formatted and then padded
                                            ' or cut to 9, and one side character from
                                            ' CustomerPostalCode. Example: account "1234" becomes
                                            ' "1234" plus three spaces.
                                            vCodConto = Mid(sConto & Space(7), 1, 7)
                                            DaScrivere = Math.Round(Imposta + nImponibile, 2)
                                            Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(DaScrivere, 9)) & Space(9), 1, 9)
                                            Dare = Mid(CustomerPostalCode & Space(1), 1, 1)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare))

                                            ' The customer account is added to conti with the
                                            ' rounded total of tax and taxable amounts, the same
                                            ' value written into the field above.
                                            Tmp = New classConti
                                            With Tmp
                                                .sCodice = sConto
                                                .sDareAvere = Mid(CustomerPostalCode & Space(1), 1, 1)
                                                .dImporto = DaScrivere
                                                If .sCodice.Trim <> "" Then conti.Add(Tmp)
                                            End With

                                            ' Trim(Str(i)) gives field-name suffixes "1" to "9"
                                            ' without the leading space Str adds. Each row field
                                            ' is 32 characters: account 7, amount 9, side 1 from
                                            ' Part6, Part7 padded to 14, and the Part5 flag 1.
                                            For i = 1 To 9
                                                vCodConto = Mid(New String(Elenco(i).Part1) & Space(7), 1, 7)
                                                Importo = Mid(Trim(AmountFormatter.FormatAmountText(New String(Elenco(i).Part2), 9)) & Space(9), 1, 9)
                                                Dare = Mid(New String(Elenco(i).Part6) & Space(1), 1, 1)
                                                vData = Mid(New String(Elenco(i).Part7) & Space(14), 1, 14)
                                                vDeduci = Mid(New String(Elenco(i).Part5) & Space(1), 1, 1)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare & vData & vDeduci))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(aliquote(i)))

                                                ' The conti entry uses the padded seven-character
                                                ' code and the unrounded Val of the row amount. Rows
                                                ' whose code trims to nothing are not added.
                                                Tmp = New classConti
                                                With Tmp
                                                    .sCodice = vCodConto
                                                    .sDareAvere = Dare
                                                    .dImporto = CDec(Val(New String(Elenco(i).Part2)))
                                                    If .sCodice.Trim <> "" Then conti.Add(Tmp)
                                                End With
                                            Next
                                            ' The VAT line uses the same 32-character layout as
                                            ' the grid rows. It holds the selected VAT account,
                                            ' Imposta, a side taken from the first character of
                                            ' CustomerFiscalCode, sDeskOp in the 14-character slot
                                            ' and the flag string 360.
                                            vCodConto = Mid(SelectedVatCode & Space(7), 1, 7)
                                            Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Imposta, 9)) & Space(9), 1, 9)
                                            Dare = Mid(CustomerFiscalCode & Space(1), 1, 1)
                                            vData = Mid(sDeskOp & Space(14), 1, 14)
                                            vDeduci = StringTable.GetString2(360)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare & vData & vDeduci))

                                            ' _lineCount goes into this numeric field of the main
                                            ' record; the withholding registration writes 0 into
                                            ' the same field name.
                                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), CDbl(_lineCount))

                                            Tmp = New classConti
                                            With Tmp
                                                .sCodice = vCodConto
                                                .sDareAvere = Dare
                                                .dImporto = Imposta
                                                If .sCodice.Trim <> "" Then conti.Add(Tmp)
                                            End With

                                            ' Only the LastIndexThird area is closed here.
                                            ' Setting144, positioned earlier, is still open and is
                                            ' selected for the second record.
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                                            Apollo.ApolloAPI.sx_Close()
                                        Else
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            Exit Sub
                                        End If

                                        ' The month stored with the second record is the VAT-date
                                        ' month (characters 4-5). It is raised by 12 when the
                                        ' VAT-date year is greater than the registration year, so
                                        ' VAT month "01" in the following year is written as 13,
                                        ' formatted with string 498.
                                        sMeseIVA = ""
                                        If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
                                            sMeseIVA = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
                                        Else
                                            sMeseIVA = Mid(txtDataIVA.Text, 4, 2)
                                        End If
                                        ' Both values are read from their text boxes whatever
                                        ' txtRitAcconto.Visible says. They can therefore differ
                                        ' from RitAcconto and AltreRit, which stay 0 when the box
                                        ' is hidden.
                                        ImpSoggRit = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(txtImpSoggRitenuta.Text)), 2))
                                        nRitAccRound = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(txtRitAcconto.Text)), 2))
                                        ' The record positioned on Setting144 earlier gets the
                                        ' same number and document date. Field 134882 receives the
                                        ' VAT date here, where the main record got the
                                        ' registration date. This record also carries the customer
                                        ' code, the invoice number and both period values.
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                        sSet_data_scad = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                                        sData_ora_agg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sProgress)))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(CustomerCode)))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sSet_data_scad))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData_ora_agg))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDeskOp))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMeseIVA))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(nMeseIVA))
                                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(91512), CDbl(nRitAccRound))
                                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490670), CDbl(ImpSoggRit))
                                        ' The cash-VAT field gets string 64 when checked and
                                        ' string 480 otherwise. Field 490652 is always set to
                                        ' string 480 first and then overwritten with string 70
                                        ' when chkEscludiCompetenza is checked, so it never keeps
                                        ' an older value.
                                        If chkIVADiCassa.Checked Then
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
                                        Else
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                                        End If
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(490652), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                                        If chkEscludiCompetenza.Checked Then
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(490652), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(70)))
                                        End If

                                        ' The customer line repeats the 17-character layout of the
                                        ' main record. Grid rows here use a wider 44-character
                                        ' layout: account 7, amount 9, Part3 3, Part4 9, Part5 1,
                                        ' Part6 1 and Part7 14.
                                        vCodConto = Mid(sConto & Space(7), 1, 7)
                                        DaScrivere = Math.Round(Imposta + nImponibile, 2)
                                        Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(DaScrivere, 9)) & Space(9), 1, 9)
                                        Dare = Mid(CustomerPostalCode & Space(1), 1, 1)
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare))
                                        For i = 1 To 9
                                            vCodConto = Mid(New String(Elenco(i).Part1) & Space(7), 1, 7)
                                            Importo = Mid(Trim(AmountFormatter.FormatAmountText(New String(Elenco(i).Part2), 9)) & Space(9), 1, 9)
                                            Dare = Mid(Trim(New String(Elenco(i).Part3)) & Space(3), 1, 3)
                                            ' Part4 is written as typed only when both column 3
                                            ' and Part4 are zero in value. Otherwise it is
                                            ' formatted as a nine-character amount, matching how
                                            ' it was decoded when Elenco was filled.
                                            If Val(ImponibileImposta(i)) = 0 And Val(New String(Elenco(i).Part4)) = 0 Then
                                                vData = Mid(Trim(New String(Elenco(i).Part4)) & Space(9), 1, 9)
                                            Else
                                                vData = Mid(Trim(AmountFormatter.FormatAmountText(New String(Elenco(i).Part4), 9)) & Space(9), 1, 9)
                                            End If
                                            vDeduci = Mid(New String(Elenco(i).Part5) & Space(1), 1, 1)
                                            DareAvere = Mid(New String(Elenco(i).Part6) & Space(1), 1, 1)
                                            sCausale = Mid(New String(Elenco(i).Part7) & Space(14), 1, 14)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare & vData & vDeduci & DareAvere & sCausale))
                                            ' The raw column 3 text of each row is stored padded
                                            ' or cut to six characters under the field name 30308
                                            ' plus the row number.
                                            sRate = Mid(Trim(ImponibileImposta(i)) & Space(6), 1, 6)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sRate))
                                        Next i

                                        ' The commit covers the second record. Setting144 is then
                                        ' closed, and only after that is the attachment saved.
                                        Apollo.ApolloAPI.sx_Commit()
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                        Apollo.ApolloAPI.sx_Close()
                                        If Trim(sTipoCassa) <> "" Then
                                            ' And binds tighter than Or, so the attachment is
                                            ' saved when there is a path, or when there is no path
                                            ' but an attachment is loaded, and in both cases only
                                            ' if sTipoCassa is not blank.
                                            If Trim(AllegatoPath) = "" And IsAttachmentLoaded Or Trim(AllegatoPath) <> "" Then AmountTools.AppHelpers.SaveDocument(AllegatoPath, sTipoCassa)
                                        End If

                                        ' For cash VAT a third record is appended to the area
                                        ' opened by ScanBetaTags. If that open fails, this block
                                        ' is skipped silently and the save continues. The month is
                                        ' worked out as for the second record, with the same
                                        ' plus-12 rule.
                                        If chkIVADiCassa.Checked Then
                                            sMeseIVA = ""
                                            If Data.BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
                                                Apollo.ApolloAPI.sx_AppendBlank()
                                                If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
                                                    sMeseIVA = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
                                                Else
                                                    sMeseIVA = Mid(txtDataIVA.Text, 4, 2)
                                                End If
                                                sSet_data_scad = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                                                sData_ora_agg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135182), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sProgress)))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135200), 1024, ByteConverter.ToDefaultBytes(SessionState.AppState.ClientNote))
                                                ' This record stores RecordIndex minus
                                                ' HeaderRowHeight as text and a blank customer code,
                                                ' where the second record holds the customer code.
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135216), 1024, ByteConverter.ToDefaultBytes(CStr(RecordIndex - SessionState.AppState.HeaderRowHeight)))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(""))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sSet_data_scad))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData_ora_agg))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDeskOp))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMeseIVA))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(nMeseIVA))
                                                vCodConto = Mid(sConto & Space(7), 1, 7)
                                                Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(nImponibile + Imposta, 9)) & Space(9), 1, 9)
                                                Dare = Mid(CustomerPostalCode & Space(1), 1, 1)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare))
                                                vCodConto = Mid(SelectedVatCode & Space(7), 1, 7)
                                                Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Imposta, 9)) & Space(9), 1, 9)
                                                Dare = Mid(CustomerFiscalCode & Space(1), 1, 1)
                                                vData = Mid(sDeskOp & Space(14), 1, 14)
                                                vDeduci = StringTable.GetString2(360)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare & vData & vDeduci))
                                                For i = 1 To 9
                                                    vCodConto = Mid(New String(Elenco(i).Part1) & Space(7), 1, 7)
                                                    Importo = Mid(Trim(AmountFormatter.FormatAmountText(New String(Elenco(i).Part2), 9)) & Space(9), 1, 9)
                                                    Dare = Mid(Trim(New String(Elenco(i).Part3)) & Space(3), 1, 3)
                                                    If Val(ImponibileImposta(i)) = 0 And Val(New String(Elenco(i).Part4)) = 0 Then
                                                        vData = Mid(Trim(New String(Elenco(i).Part4)) & Space(9), 1, 9)
                                                    Else
                                                        vData = Mid(Trim(AmountFormatter.FormatAmountText(New String(Elenco(i).Part4), 9)) & Space(9), 1, 9)
                                                    End If
                                                    vDeduci = Mid(New String(Elenco(i).Part5) & Space(1), 1, 1)
                                                    DareAvere = Mid(New String(Elenco(i).Part6) & Space(1), 1, 1)
                                                    sCausale = Mid(New String(Elenco(i).Part7) & Space(14), 1, 14)
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare & vData & vDeduci & DareAvere & sCausale))
                                                    sRate = Mid(Trim(ImponibileImposta(i)) & Space(6), 1, 6)
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sRate))
                                                Next i
                                                ' Three numeric fields are set to 0 and the fourth
                                                ' to the full total of taxable amount plus tax, the
                                                ' amount still open on the cash-VAT record.
                                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), 0)
                                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), 0)
                                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492948), 0)
                                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492972), CDbl(nImponibile + Imposta))
                                                Apollo.ApolloAPI.sx_Commit()
                                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.BetaCursor)
                                                Apollo.ApolloAPI.sx_Close()
                                                ' Balances are recalculated for _deliveryPlace, and
                                                ' for the main account only when it differs, so the
                                                ' same account is not recalculated twice.
                                                RecordMaintenance.LedgerUtilities.RecalculateBalances(_deliveryPlace)
                                                If _deliveryPlace <> sConto Then RecordMaintenance.LedgerUtilities.RecalculateBalances(sConto)
                                            End If
                                        End If
                                        ' When chkRatei is checked, the formatted number and the
                                        ' whole Elenco array, element 0 included, go to
                                        ' SaveRecordsToDatabase.
                                        If chkRatei.Checked Then SaveRecordsToDatabase(AmountFormatter.FormatNumberText(sProgress), Elenco)

                                        ' sAnno keeps the main registration number because
                                        ' sProgress is replaced below by the next number for the
                                        ' withholding registration; both numbers are archived at
                                        ' the end.
                                        sAnno = sProgress
                                        AltraRegistrazione = ""
                                        ' The document type is padded to four characters and
                                        ' matched against four table strings. An unmatched type
                                        ' leaves AltraRegistrazione empty, and it is passed that
                                        ' way into the withholding record key.
                                        Select Case Mid(txtTypeDoc.Text & Space(4), 1, 4)
                                            Case StringTable.GetString2(318564) : AltraRegistrazione = StringTable.GetString2(318382)
                                            Case StringTable.GetString2(318576) : AltraRegistrazione = StringTable.GetString2(318390)
                                            Case StringTable.GetString2(318588) : AltraRegistrazione = StringTable.GetString2(318398)
                                            Case StringTable.GetString2(318600) : AltraRegistrazione = StringTable.GetString2(318406)
                                        End Select
                                        SottoCC = False
                                        ' The main number, padded or cut to seven characters, goes
                                        ' into field 320126 of the withholding record to link it
                                        ' back to the main registration.
                                        sNumero = Mid(AmountFormatter.FormatNumberText(sProgress) & Space(7), 1, 7)
                                        AltraRegistrazioneSospesa = ""
                                        ' A separate withholding registration is written only when
                                        ' the customer side equals string 46 and at least one
                                        ' withholding amount is above 0. If its area cannot be
                                        ' opened, the block is skipped without a message.
                                        If CustomerPostalCode = StringTable.GetString2(46) And (RitAcconto > 0 Or AltreRit > 0) Then
                                            SottoCC = True
                                            CCFirst = sConto
                                            If Data.BatchRunner.OpenArea(StringTable.GetString2(70), True) Then
                                                ' The new number is the one in the last record's
                                                ' number field, normalized and incremented. If the
                                                ' increment returns string 30804, the form closes
                                                ' with ClosedWithEscape set and Esito stays 0,
                                                ' although the main records are already committed.
                                                Apollo.ApolloAPI.sx_GoBottom()
                                                sRecord = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                                                sProgress = AmountFormatter.NormalizeTextSafe(sRecord)
                                                sProgress = AmountFormatter.IncrementWithLimits(sProgress)
                                                If sProgress = StringTable.GetString2(30804) Then
                                                    Apollo.ApolloAPI.sx_CloseAll()
                                                    ClosedWithEscape = True
                                                    Me.Close()
                                                    Exit Sub
                                                End If
                                                AltraRegistrazioneSospesa = sProgress
                                                ' The record key combines the desk account, the
                                                ' invoice number padded or cut to eight characters,
                                                ' and the AltraRegistrazione code chosen from the
                                                ' document type.
                                                sDeskOpRit = ClinicLedger.LedgerOperations.BuildRecordKey(mskDeskConto.Text, Mid(Trim(mskNumFT.Text) & Space(8), 1, 8), AltraRegistrazione)
                                                Apollo.ApolloAPI.sx_AppendBlank()
                                                ' The withholding record stores the main
                                                ' registration number in field 322432 and its own
                                                ' new number in field 134854.
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(322432), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sAnno)))
                                                sSet_data_scad = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                                                sData_ora_agg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sProgress)))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sSet_data_scad))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sData_ora_agg))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDeskOpRit))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(279772)))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(320126), 1024, ByteConverter.ToDefaultBytes(sNumero))
                                                ' Each withholding line uses the 32-character layout
                                                ' of account 7, amount 9, side 1, 14 spaces and flag
                                                ' 1. The first line puts RitAcconto on the main
                                                ' account with side string 64, and the second line
                                                ' balances it with the code taken from the first
                                                ' seven characters of TempPath on side string 46.
                                                vCodConto = Mid(CCFirst & Space(7), 1, 7)
                                                Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(RitAcconto, 9)) & Space(9), 1, 9)
                                                Dare = StringTable.GetString2(64)
                                                vData = Space(14)
                                                vDeduci = StringTable.GetString2(360)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare & vData & vDeduci))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))
                                                TmpRit = New classConti
                                                With TmpRit
                                                    .sCodice = vCodConto
                                                    .sDareAvere = Dare
                                                    .dImporto = RitAcconto
                                                    If .sCodice.Trim <> "" Then conti.Add(TmpRit)
                                                End With
                                                'Second row
                                                vCodConto = Mid(SessionState.AppState.TempPath & Space(7), 1, 7)
                                                Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(RitAcconto, 9)) & Space(9), 1, 9)
                                                Dare = StringTable.GetString2(46)
                                                vData = Space(14)
                                                vDeduci = StringTable.GetString2(360)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(492996), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare & vData & vDeduci))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
                                                TmpRit = New classConti
                                                With TmpRit
                                                    .sCodice = vCodConto
                                                    .sDareAvere = Dare
                                                    .dImporto = RitAcconto
                                                    If .sCodice.Trim <> "" Then conti.Add(TmpRit)
                                                End With
                                                'Third row
                                                If AltreRit > 0 Then
                                                    vCodConto = Mid(CCFirst & Space(7), 1, 7)
                                                    Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(AltreRit, 9)) & Space(9), 1, 9)
                                                    Dare = StringTable.GetString2(64)
                                                Else
                                                    vCodConto = Space(7)
                                                    Importo = Space(9)
                                                    Dare = StringTable.GetString2(64)
                                                End If
                                                vData = Space(14)
                                                vDeduci = StringTable.GetString2(360)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(490806), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare & vData & vDeduci))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))
                                                TmpRit = New classConti
                                                With TmpRit
                                                    .sCodice = vCodConto
                                                    .sDareAvere = Dare
                                                    .dImporto = AltreRit
                                                    If .sCodice.Trim <> "" Then conti.Add(TmpRit)
                                                End With
                                                'Fourth row
                                                If AltreRit > 0 Then
                                                    vCodConto = Mid(SessionState.AppState.SignatureText & Space(7), 1, 7)
                                                    Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(AltreRit, 9)) & Space(9), 1, 9)
                                                    Dare = StringTable.GetString2(46)
                                                Else
                                                    vCodConto = Space(7)
                                                    Importo = Space(9)
                                                    Dare = StringTable.GetString2(64)
                                                End If
                                                vData = Space(14)
                                                vDeduci = StringTable.GetString2(360)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(493008), 1024, ByteConverter.ToDefaultBytes(vCodConto & Importo & Dare & vData & vDeduci))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
                                                TmpRit = New classConti
                                                With TmpRit
                                                    .sCodice = vCodConto
                                                    .sDareAvere = Dare
                                                    .dImporto = AltreRit
                                                    If .sCodice.Trim <> "" Then conti.Add(TmpRit)
                                                End With
                                                ' The line-count field is set to 0 for the
                                                ' withholding registration, unlike the main record,
                                                ' which got _lineCount.
                                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), 0)
                                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                                                Apollo.ApolloAPI.sx_Close()
                                            End If
                                            SottoCC = True
                                        End If
                                        ' TotaleRiga is the invoice total minus all withholdings.
                                        ' Example: a total of 1220 with RitAcconto 200 and no
                                        ' other withholding gives 1020.
                                        TotaleRiga = nIva - (RitAcconto + AltreRit)
                                        If SessionState.AppState.CacheMinutes = 4 Then
                                            nImpSogg = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(txtImpSoggRitenuta.Text)), 2))
                                            nTotRit = RitAcconto + AltreRit
                                            nAltreRitPost = AltreRit
                                            nRitAccPost = RitAcconto
                                            nImpostaPost = Imposta
                                            TotaleRiga = nIva - (RitAcconto + AltreRit)
                                            ' When the first character of the uppercased code
                                            ' equals string 100 or string 58, the tax posted
                                            ' becomes 0 and the tax is also taken off the line
                                            ' total. Example: 1220 with withholding 200 and
                                            ' Imposta 220 gives 800.
                                            If Mid(vCofisInt & Space(1), 1, 1) = StringTable.GetString2(100) Or Mid(vCofisInt & Space(1), 1, 1) = StringTable.GetString2(58) Then
                                                nImpostaPost = 0D
                                                TotaleRiga = nIva - ((RitAcconto + AltreRit) + Imposta)
                                            End If
                                            ' This posting only happens when CacheMinutes equals
                                            ' 4. It uses _previousDocumentNumber, the main number
                                            ' kept before sProgress was replaced, not the
                                            ' withholding number.
                                            ClinicLedger.LedgerOperations.PostRecord(StringTable.GetString2(493574), SessionState.AppState.ClientNote, AmountFormatter.FormatNumberText(_previousDocumentNumber), mskDeskConto.Text, sConto, CustomerPostalCode, CDbl(TotaleRiga), CDbl(nImpostaPost), CDbl(nTotRit), CDbl(nImpSogg), CDbl(nAltreRitPost), CDbl(nRitAccPost), 0)
                                        End If
                                        ' All areas are closed before balances are updated from
                                        ' conti. The list holds the customer, row and VAT lines of
                                        ' the main record plus the non-blank withholding lines.
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        DatabaseAccess.LedgerDatabase.UpdateAccountBalances(conti, False)
                                        ' In read-only mode an archive entry is exported for the
                                        ' main number and, when one was written, for the
                                        ' withholding registration number. Both entries use detail
                                        ' string 88 and ArchiveDocumentType.
                                        If SessionState.AppState.IsReadOnly Then
                                            Dim oArchivio As Object = DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey)
                                            Dim documenti As New List(Of DataFileTools.FileHelper.RecordEntry)
                                            Dim doc As New DataFileTools.FileHelper.RecordEntry
                                            doc.Title = sAnno
                                            doc.Detail = StringTable.GetString2(88)
                                            doc.Note = SessionState.AppState.ArchiveDocumentType
                                            documenti.Add(doc)
                                            If AltraRegistrazioneSospesa <> "" Then
                                                doc = New DataFileTools.FileHelper.RecordEntry
                                                doc.Title = AltraRegistrazioneSospesa
                                                doc.Detail = StringTable.GetString2(88)
                                                doc.Note = SessionState.AppState.ArchiveDocumentType
                                                documenti.Add(doc)
                                            End If
                                            DataFileTools.FileHelper.ExportRecords(CStr(oArchivio), documenti)
                                        End If

                                        ' Reached only after every write and the balance update
                                        ' have finished. This is the only place Esito becomes 1.
                                        Esito = 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
' Target of every GoTo Fine: the prompt refusals and popup cancellations all end here with Esito
' at 0.
Fine:
        End Sub

    End Class
End Namespace
