' Validates an invoice entry taken from the form's header fields and its nine-row FlexConti grid,
' then writes it through ApolloAPI work areas and updates account balances. SaveInvoice runs a
' chain of checks first; each failing check shows a message and exits with saveResult still 0.
' Input that passes is copied into GridLoad slots 1 to 9, and those slots feed fixed-width packed
' fields written to the LastIndexThird and Setting144 areas, to an extra record when deferred VAT
' is checked, and to optional accrual records. Every posted line with a nonblank account is
' collected in miaConta and handed to LedgerDatabase.UpdateAccountBalances after all areas are
' closed; saveResult becomes 1 only on the final step.
Imports System.IO
Imports Accounting
Imports AmountTools
Imports Apollo
Imports ApolloFormatting
Imports Calculations
Imports ClinicLedger
Imports Data
Imports DatabaseAccess
Imports DataFileTools
Imports Dialogs
Imports Formatting
Imports MessageDialogs
Imports ModeRouting
Imports QuickMastro
Imports RecordMaintenance
Imports Resources2
Imports SessionState

Namespace InvoiceEntry3
    Partial Friend Class InvoiceEntryForm
        Inherits Form

        ''' <summary>
        ''' saveResult is ByRef and acts as the outcome flag: it is 0 on every early exit and is set
        ''' to 1 only after the whole save, balance update and optional archive export have run.
        ''' </summary>
        Private Sub SaveInvoice(ByRef saveResult As Integer)
            Dim Result As Short
            Dim Wrk_TotDare As Decimal
            Dim Wrk_Dare_Diverso As String
            Dim Wrk_Cod_Iva As String
            Dim Wrk_Descr2 As String
            Dim Wrk_Segno2 As String
            Dim Wrk_Flag As String
            Dim Wrk_Descr As String
            Dim Wrk_Segno As String
            Dim Wrk_Importo As String
            Dim Wrk_Totale As Decimal
            Dim Wrk_Conto As String
            Dim Wrk_Data_Reg As String
            Dim My_Data_RW As String
            Dim Wrk_Codice_Prec As String
            Dim Wrk_Codice As String = ""
            Dim Dep_Contropartita As String = ""
            Dim Wrk_Tasto As Integer
            Dim Wrk_importo_iva As Decimal
            Dim Wrk_TotaleDocumento As Decimal
            Dim Wrk_totaleiva As Decimal
            Dim Wrk_Totale_DeTotale As Decimal
            Dim k As Integer
            Dim Wrk_Desk_Operazione As String
            Dim Wrk_Note As String
            Dim Wrk_Sottoconto As String
            Dim My_Data_Reg As String
            Dim My_Data_Doc As String
            Dim Wrk_AnnoFatRif As String
            Dim Z As Integer
            Dim x As Integer

            Dim Import_rateo_pass As Decimal
            Dim Wrk_RitAcconto As Decimal
            Dim Wrk_CompensoRit As Decimal
            Dim Import_risconto_pass As Decimal
            Dim Import_rate_pass As Decimal
            Dim Wrk_str_Tot_a As Decimal
            Dim Wrk_Anno_Appo As Integer
            Dim Wrk_Totale_Risconto As Decimal
            Dim Wrk_Totale_Rateo As Decimal
            Dim Wrk_Tot_Iva_Indeduc_1 As Decimal
            Dim Wrk_Giorni As Integer
            Dim Wrk_numrec As Integer
            Dim Wrk_Conto_Prec As String
            Dim Wrk_Mese As String
            Dim Wrk_Flag_Iva As String
            Dim Sigla_Contropartita As String
            Dim IVA_DIFF As Boolean
            Dim Wrk_ConstoLibero As String
            Dim Non_Da_Vis_Il_della_IVA As String
            Dim Dep_Conto_Dep1 As String
            Dim Wrk_Stato As Integer
            Dim Conta As classConti
            Dim Instruction As String
            Dim Wrk_Imponibile As Decimal

            ' All three arrays have ten slots (0 to 9). Grid rows 0 to 8 are copied into slots 1
            ' to 9; slot 0 only receives Part6 from the first loop below.
            Dim GridLoad(9) As RecordExporter.FixedCharLayoutOne
            Dim Desk_Causale_ConsegnaMerce(9) As String
            Dim WrkConti(9) As String

            ' Collects one classConti per posted line that has a nonblank account code. The list
            ' is applied to balances in a single call near the end, so an early exit leaves
            ' balances untouched.
            Dim miaConta As List(Of classConti) = New List(Of classConti)

            ' Reset first so that any Exit Sub below reports failure to the caller.
            saveResult = 0

            ' Each grid-level check runs before any table is opened, so a rejection here never
            ' leaves an Apollo area open.
            If Not ValidateVatRows() Then
                Exit Sub
            End If

            If Not AreAmountsNonNegative() Then
                MsgBox(StringTable.GetString2(511220), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Sub
            End If

            ' Every GridLoad slot gets the opposite of CheckDigit in Part6: when CheckDigit equals
            ' string 64 it gets string 46, and for any other CheckDigit it gets string 64. Part6
            ' later supplies the one-character sign of each row line.
            For x = 0 To UBound(GridLoad)
                If CheckDigit = StringTable.GetString2(64) Then
                    GridLoad(x).Part6 = StringTable.GetString2(46)
                Else
                    GridLoad(x).Part6 = StringTable.GetString2(64)
                End If
            Next

            ' These helpers run before the invoice-number check, so the blank test below sees the
            ' text as left by FormatInvoiceNumber.
            RecalculateWithholding()

            Import_rateo_pass = 0
            Wrk_RitAcconto = 0
            Wrk_CompensoRit = 0
            Import_risconto_pass = 0
            Import_rate_pass = 0
            Wrk_str_Tot_a = 0

            UpdateRateRows()
            FormatInvoiceNumber()

            ''''''''''''''''''''''''''''''''''''''''''
            ' Controlli necessari
            If mskNumFT.Text.Trim = "" Then
                MsgBox(StringTable.GetString2(491270), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
            End If

            ' Characters 7 to 10 hold the year, which assumes the dd/mm/yyyy layout that the Mid
            ' slicing relies on throughout this method. For "05/03/2024" the result is 2024.
            Wrk_Anno_Appo = CDbl(Val(Mid(mskDataReg.Text, 7, 4)))
            ' Any reference year different from the registration year needs confirmation.
            ' DefaultButton2 makes No the default, and answering No aborts the save.
            If CDbl(Val(txtAnnoFatRif.Text)) > Wrk_Anno_Appo Or CDbl(Val(txtAnnoFatRif.Text)) < Wrk_Anno_Appo Then
                If MsgBox(StringTable.GetString2(511420) & txtAnnoFatRif.Text & StringTable.GetString2(291212), MsgBoxStyle.YesNo + MsgBoxStyle.Critical +
                                                                             MsgBoxStyle.Question +
                                                                             MsgBoxStyle.DefaultButton2, StringTable.GetString2(511484)) =
                    MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Cleared before saving; the rateo, risconto and non-deductible totals start at 0 and
            ' are written to the record later as they stand.
            _currentRecordKey = ""
            Wrk_Totale_Risconto = 0
            Wrk_Totale_Rateo = 0
            Wrk_Tot_Iva_Indeduc_1 = 0
            ' The document total is normalized and parsed with Val, so unparsable text becomes 0
            ' and passes this check; only a negative total is rejected here.
            Wrk_TotaleDocumento = CDec(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)))
            If Wrk_TotaleDocumento < 0 Then
                MsgBox(StringTable.GetString2(491488), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub

            End If

            ' Controlla che degli importi sia indicato anche il codice iva
            ' Ovvero: se è valorizzato l'importo di un rigo deve corrispondere il codice iva
            For Z = 0 To 8

                ' A row that has something in column 0 but nothing in column 3 is rejected. Z is
                ' zero-based and Str adds a leading space, so the third row is reported as " 2".
                If Trim(FlexConti.get_TextMatrix(Z, 0)) <> "" And Trim(FlexConti.get_TextMatrix(Z, 3)) = "" Then

                    MsgBox(StringTable.GetString2(491766) & Str(Z) & StringTable.GetString2(491818), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub

                End If
            Next
            ' Fine controllo
            ''''''''''''''''''''''''''''''''''''

            If Not IsDate(txtDataIVA.Text) Then
                MsgBox(StringTable.GetString2(486756), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                txtDataIVA.Focus()
                Exit Sub
            End If
            ' With the list frame hidden, the reference year comes from the VAT date and is
            ' formatted with table string 486. With the frame shown, the year typed in
            ' txtAnnoFatRif is used.
            If Not frameElenchi.Visible Then
                Wrk_AnnoFatRif = CDate(txtDataIVA.Text).Year.ToString(StringTable.GetString2(486))
            Else
                Wrk_AnnoFatRif = txtAnnoFatRif.Text
            End If
            ' One dialog covers both invalid dates. When both are invalid, the document-date text
            ' overwrites the registration-date text and focus ends on mskDataDoc.
            If Not IsDate(mskDataReg.Text) Or
                   Not IsDate(mskDataDoc.Text) Then
                Dim fc As New MessageDialog

                If Not IsDate(mskDataReg.Text) Then
                    fc.lblTesto.Text = StringTable.GetString2(491850)
                    mskDataReg.Focus()
                End If

                If Not IsDate(mskDataDoc.Text) Then
                    fc.lblTesto.Text = StringTable.GetString2(491976)
                    mskDataDoc.Focus()
                End If

                fc.ShowDialog()

                Exit Sub
            Else

                ' DocumentDate and RegistrationDateText are form fields that the later record
                ' writes read, so they must be set before any table is touched.
                DocumentDate = mskDataDoc.Text
                RegistrationDateText = mskDataReg.Text
                ' Result 3 blocks the save only when the form is neither in hide-instead-of-close
                ' mode nor holding pending changes.
                DateChecks.CheckAgainstConfiguredDates(RegistrationDateText, Result)
                If Result = 3 And Not HideInsteadOfClose And Not HasPendingChanges Then
                    MsgBox(StringTable.GetString2(492098), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                ' Result is reused by reference: a value of 1 from this comparison of the document
                ' date with the registration date aborts the save.
                DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDateText, Result)
                If Result = 1 Then
                    MsgBox(StringTable.GetString2(324182), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                ' The supplier account must have at least seven non-blank characters, matching the
                ' seven-character account slot used in every packed field below.
                If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
                    MsgBox(StringTable.GetString2(512370), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                ' Rejected only when the first row's column 0 is empty and its column 3 is shorter
                ' than seven characters.
                If Trim(FlexConti.get_TextMatrix(0, 0)) = "" And Trim(FlexConti.get_TextMatrix(0, 3)).Length < 7 Then
                    MsgBox(StringTable.GetString2(512456), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If

                '----
                My_Data_Doc = mskDataReg.Text
                ' My_Data_Doc holds the registration date and My_Data_Reg the VAT date here, so
                ' Result now reflects the comparison of those two dates.
                My_Data_Reg = txtDataIVA.Text
                DateChecks.IsSecondDateEarlier(My_Data_Doc, My_Data_Reg, Result)
                ' Counts days from the VAT date to the registration date. VAT date 01/03/2024 and
                ' registration 20/03/2024 give 19; a VAT date after the registration date gives a
                ' negative count.
                Wrk_Giorni = CInt(DateDiff(DateInterval.Day, CDate(txtDataIVA.Text), CDate(mskDataReg.Text)))
                Wrk_numrec = 0
                ' Wrk_numrec becomes nonzero only for the DocumentType2 matching table string
                ' 132856 when AppState.RoundingMode parses to a nonzero number; that is the only
                ' case that tolerates a negative day count below.
                If Trim(DocumentType2) = StringTable.GetString2(132856) Then
                    Wrk_numrec = CInt(Val(CStr(AppState.RoundingMode)))
                End If

                ' Aborts when the comparison returned 1 and the two dates are more than 15 days
                ' apart; a gap of exactly 15 passes.
                If Result = 1 And Wrk_Giorni > 15 Then
                    MsgBox(StringTable.GetString2(512546), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub
                End If

                If Wrk_Giorni < 0 And Wrk_numrec = 0 Then
                    MsgBox(StringTable.GetString2(512728), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub
                End If

                saveResult = 0

                Wrk_Sottoconto = mskConto.Text
                Wrk_Note = UCase(CeeMask.Text)
                Wrk_Desk_Operazione = mskDeskOp.Text

                ' Copies grid rows 0 to 8 into GridLoad slots 1 to 9. A row with an empty column 0
                ' first has columns 0, 1, 3 and 5 filled with table string 480, and then is read
                ' back like any other row.
                For k = 1 To 9
                    If FlexConti.get_TextMatrix(k - 1, 0).Trim() = "" Then

                        FlexConti.set_TextMatrix(k - 1, 0, StringTable.GetString2(480))
                        FlexConti.set_TextMatrix(k - 1, 1, StringTable.GetString2(480))
                        FlexConti.set_TextMatrix(k - 1, 3, StringTable.GetString2(480))
                        FlexConti.set_TextMatrix(k - 1, 5, StringTable.GetString2(480))

                        WrkConti(k) = ""
                        GridLoad(k).Part1 = ""

                    End If

                    ' Part1 is reassigned from the grid here in every case, so the blanking inside
                    ' the If above does not survive for filled-in rows.
                    GridLoad(k).Part1 = FlexConti.get_TextMatrix(k - 1, 0)
                    GridLoad(k).Part2 = AmountFormatter.NormalizeDecimalText(FlexConti.get_TextMatrix(k - 1, 2))
                    GridLoad(k).Part3 = FlexConti.get_TextMatrix(k - 1, 3)
                    WrkConti(k) = FlexConti.get_TextMatrix(k - 1, 3)

                    ' Appending one space before taking the first character keeps Mid from
                    ' returning an empty string for a blank code. A code that is numerically 0 and
                    ' does not start with the string-46 character has its column 4 copied as raw
                    ' text; otherwise column 4 is normalized as an amount.
                    If Val(WrkConti(k)) = 0 And Mid(Trim(WrkConti(k)) & Space(1), 1, 1) <> StringTable.GetString2(46) Then
                        GridLoad(k).Part4 = FlexConti.get_TextMatrix(k - 1, 4)
                    Else

                        WrkConti(k) = FlexConti.get_TextMatrix(k - 1, 3)

                        GridLoad(k).Part4 = AmountFormatter.NormalizeDecimalText(FlexConti.get_TextMatrix(k - 1, 4))
                    End If

                    ' Part5 is a one-character flag: string 106 when column 6 equals string 8578,
                    ' otherwise string 360.
                    If FlexConti.get_TextMatrix(k - 1, 6) = StringTable.GetString2(8578) Then
                        GridLoad(k).Part5 = StringTable.GetString2(106)
                    Else
                        GridLoad(k).Part5 = StringTable.GetString2(360)
                    End If

                    GridLoad(k).Part7 = FlexConti.get_TextMatrix(k - 1, 5)

                    ' Column 5 is kept twice: in Part7 for the packed row field and in
                    ' Desk_Causale_ConsegnaMerce for its own per-row field.
                    Desk_Causale_ConsegnaMerce(k) = FlexConti.get_TextMatrix(k - 1, 5)

                Next
                Wrk_Totale_DeTotale = 0
                Wrk_totaleiva = 0

                ' Re-read after the grid loop so the comparison below uses the total as it stands
                ' now.
                Wrk_TotaleDocumento = CDec(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)))

                For x = 1 To 9

                    ' Each row's column-2 amount, rounded to two decimals, may not exceed
                    ' AppState.Increment; the first offending row aborts the save.
                    If Math.Round(Val(New String(GridLoad(x).Part2)), 2) > AppState.Increment Then
                        MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    ' Column 4 counts toward Wrk_Totale_DeTotale only for rows whose code is a
                    ' nonzero number or starts with the string-46 character; column 2 of every row
                    ' is summed into Wrk_totaleiva. A row with 100.00 in column 2, code "22" and
                    ' 22.00 in column 4 adds 100.00 and 22.00.
                    If Val(WrkConti(x)) <> 0 Or Mid(Trim(WrkConti(x)) & Space(1), 1, 1) = StringTable.GetString2(46) Then
                        Wrk_importo_iva = Math.Round(Val(New String(GridLoad(x).Part4)), 2)
                        Wrk_Totale_DeTotale = Math.Round(Wrk_Totale_DeTotale + Wrk_importo_iva, 2)
                    End If
                    Wrk_totaleiva = Wrk_totaleiva + Math.Round(Val(New String(GridLoad(x).Part2)), 2)
                Next

                ' A document total above the limit only shows the message; the entire save lives
                ' in the Else branch, so the method then ends with saveResult still 0.
                If Wrk_TotaleDocumento > AppState.Increment Then
                    MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Else
                    ' With rows summing to 100.00 plus 22.00 and a document total of 125.00, tmp
                    ' is 3.00 and appears in the popup. Matching totals skip the popup entirely.
                    If Math.Round(Wrk_Totale_DeTotale + Wrk_totaleiva, 2) <> Math.Round(Wrk_TotaleDocumento, 2) Then
                        Dim tmp As Decimal = Math.Round(Wrk_TotaleDocumento - (Wrk_Totale_DeTotale + Wrk_totaleiva), 2)
                        Dim Msg2 As String = StringTable.GetString2(492830) & tmp
                        Dim MsgFrame As New MessagePopupForm
                        MsgFrame.lblTesto.Text = StringTable.GetString2(324728) & Msg2 & StringTable.GetString2(324758)
                        MsgFrame.ShowDialog()
                        Wrk_Tasto = MsgFrame.CloseCode
                        MsgFrame.Close()

                        ' Escape offers to close the whole form. Answering Yes closes every Apollo
                        ' area, hides and closes the form and sets ClosedByEscape; answering No
                        ' falls through to the F7 test.
                        If Wrk_Tasto = Keys.Escape Then
                            If MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                                ApolloAPI.sx_CloseAll()
                                Me.Visible = False
                                ClosedByEscape = True
                                Me.Close()
                                Exit Sub
                            End If
                        End If

                        ' Only F7 accepts the mismatch and continues; any other closing key aborts
                        ' the save.
                        If Wrk_Tasto <> Keys.F7 Then
                            Exit Sub
                        End If
                    End If

                    ' The progressive code from mskProgress becomes the record key and is also
                    ' stored in ProgressCode and AccountCode, which the posting and archive steps
                    ' read later.
                    Wrk_Codice = mskProgress.Text
                    ProgressCode = Wrk_Codice
                    AccountCode = Wrk_Codice

                    ' AttachmentName is blanked while ImportEntries runs and is restored on both
                    ' the failure and success paths, so the call never sees the previous value and
                    ' the form keeps it afterwards.
                    Wrk_Conto_Prec = AttachmentName
                    AttachmentName = ""

                    If Not ImportEntries(False, False, True) Then
                        AttachmentName = Wrk_Conto_Prec
                        ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If

                    AttachmentName = Wrk_Conto_Prec

                    ' A new progressive number is drawn only when AttachmentName is blank and
                    ' AttachmentName2 is nonblank and exists on disk; otherwise the existing
                    ' AttachmentName is reused. An empty result later skips SaveDocument.
                    If Trim(AttachmentName) = "" AndAlso File.Exists(AttachmentName2) AndAlso Trim(AttachmentName2) <> "" Then
                        Dep_Contropartita = AppHelpers.NextProgressiveNumber()
                    Else
                        Dep_Contropartita = AttachmentName
                    End If
                    ' The registration date is stored in AppState before any table is written.
                    AppState.LastRunStamp = mskDataReg.Text

                    ' When the seek on the formatted code returns 0 a blank record is appended;
                    ' otherwise the replacements below go to the record the seek positioned on.
                    If BatchRunner.OpenTable(StringTable.GetString2(70), True) Then
                        If ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(Wrk_Codice)) = 0 Then
                            ApolloAPI.sx_AppendBlank()
                        End If
                        Wrk_Stato = 0
                        ' ApplyMode reports through Wrk_Stato; a value of 3 closes all areas and
                        ' aborts before anything is written.
                        ModeRouter.ApplyMode(LastRecordIndex, Wrk_Stato, StringTable.GetString2(70))
                        If Wrk_Stato = 3 Then
                            ApolloAPI.sx_CloseAll()
                            Exit Sub
                        End If
                        ' The Setting144 area is positioned now, by the tag order and the same
                        ' code, because the later writes to it select the area without seeking
                        ' again.
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                        If ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(Wrk_Codice)) = 0 Then
                            ApolloAPI.sx_AppendBlank()
                        End If
                        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        ' Dates are packed without separators: "05/03/2024" becomes "05032024".
                        My_Data_RW = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                        Wrk_Data_Reg = Mid(RegistrationDateText, 1, 2) & Mid(RegistrationDateText, 4, 2) & Mid(RegistrationDateText, 7, 4)
                        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(Wrk_Codice)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(My_Data_RW))
                        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(Wrk_Data_Reg))
                        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(Wrk_Desk_Operazione))
                        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(DocumentType2))
                        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(Wrk_Note & Space(2)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(320102), 1024, ByteConverter.ToDefaultBytes(""))
                        ' The field written from string 94606 is cleared when AttachmentName2 is
                        ' blank and the form is editable; in every other case it takes
                        ' Dep_Contropartita.
                        If Trim(AttachmentName2) = "" And IsEditable Then
                            ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))
                        Else
                            ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(Dep_Contropartita))
                        End If
                        ' Mid of the value padded with spaces gives exactly n characters, padding
                        ' short values and cutting long ones. The header field is 7 account
                        ' characters, 9 amount characters and 1 sign character, so "1234" becomes
                        ' "1234   " before the amount.
                        Wrk_Conto = Mid(Wrk_Sottoconto & Space(7), 1, 7)
                        ' The header amount is the sum of the grid totals, not the typed document
                        ' total, so an F7-accepted mismatch is saved with the grid figure.
                        Wrk_Totale = Math.Round(Wrk_Totale_DeTotale + Wrk_totaleiva, 2)
                        Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Wrk_Totale, 9)) & Space(9), 1, 9)
                        Wrk_Segno = Mid(CheckDigit & Space(1), 1, 1)
                        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno))
                        ' The supplier line enters the balance list with the CheckDigit sign and
                        ' the full total; a blank code is skipped.
                        Conta = New classConti
                        With Conta
                            .sCodice = Wrk_Sottoconto
                            .sDareAvere = Mid(CheckDigit & Space(1), 1, 1)
                            .dImporto = Wrk_Totale
                            If .sCodice.Trim() <> "" Then
                                miaConta.Add(Conta)
                            End If
                        End With
                        ' Each row field is 7 + 9 + 1 + 14 + 1 = 32 characters: account, column-2
                        ' amount, Part6 sign, column-5 text and Part5 flag. Field names end in the
                        ' row number, and Trim removes the leading space Str adds, giving suffixes
                        ' 1 to 9.
                        For x = 1 To 9
                            Wrk_Conto = Mid(New String(GridLoad(x).Part1) & Space(7), 1, 7)
                            Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(GridLoad(x).Part2), 9)) & Space(9), 1, 9)
                            Wrk_Segno = Mid(New String(GridLoad(x).Part6) & Space(1), 1, 1)
                            Wrk_Descr = Mid(New String(GridLoad(x).Part7) & Space(14), 1, 14)
                            Wrk_Flag = Mid(New String(GridLoad(x).Part5) & Space(1), 1, 1)
                            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(x)), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno & Wrk_Descr & Wrk_Flag))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(x)), 1024, ByteConverter.ToDefaultBytes(Desk_Causale_ConsegnaMerce(x)))
                            Conta = New classConti
                            With Conta
                                ' The padded code is stored, so a blank row yields seven spaces,
                                ' which trims to empty and is left out of the list.
                                .sCodice = Wrk_Conto
                                .sDareAvere = Wrk_Segno
                                .dImporto = Val(New String(GridLoad(x).Part2))
                                If .sCodice.Trim() <> "" Then
                                    miaConta.Add(Conta)
                                End If
                            End With
                        Next
                        ' The closing line uses Account, the column-4 total Wrk_Totale_DeTotale
                        ' and AlternateMode as its sign, with the operation description and flag
                        ' string 360.
                        Wrk_Conto = Mid(Account & Space(7), 1, 7)
                        Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Wrk_Totale_DeTotale, 9)) & Space(9), 1, 9)
                        Wrk_Segno = Mid(AlternateMode & Space(1), 1, 1)
                        Wrk_Descr = Mid(Wrk_Desk_Operazione & Space(14), 1, 14)
                        Wrk_Flag = StringTable.GetString2(360)
                        ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno & Wrk_Descr & Wrk_Flag))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), _lineCount)
                        Conta = New classConti
                        With Conta
                            .sCodice = Wrk_Conto
                            .sDareAvere = Wrk_Segno
                            .dImporto = Wrk_Totale_DeTotale
                            If .sCodice.Trim() <> "" Then
                                miaConta.Add(Conta)
                            End If
                        End With
                        ' Only the LastIndexThird area is closed here; Setting144 stays open for
                        ' the second record written next.
                        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        ApolloAPI.sx_Close()
                    Else
                        ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If

                    Wrk_Mese = ""
                    ' When the VAT date falls in a later year than the registration date, the
                    ' month is pushed past 12 before formatting with string 498: VAT date
                    ' 15/01/2025 with registration 20/12/2024 gives 13.
                    If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
                        Wrk_Mese = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
                    Else
                        Wrk_Mese = Mid(txtDataIVA.Text, 4, 2)
                    End If
                    Wrk_CompensoRit = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtCompensoRitAccto.Text)), 2)
                    Wrk_RitAcconto = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtRitAcconto.Text)), 2)
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    My_Data_RW = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                    ' In this record the registration-date field holds the VAT date, not the
                    ' registration date written in the first area.
                    Wrk_Data_Reg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(Wrk_Codice)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(VatNumber)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(My_Data_RW))
                    ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(Wrk_Data_Reg))
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(Wrk_Desk_Operazione))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(Wrk_Mese))
                    ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(Wrk_AnnoFatRif))
                    ' The accrual total and Wrk_Tot_Iva_Indeduc_1 are written as doubles with
                    ' whatever values they hold at this point.
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(91512), Wrk_Totale_Rateo)
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(490670), Wrk_Tot_Iva_Indeduc_1)
                    Wrk_Flag_Iva = ""
                    ' Deferred VAT takes precedence: split payment is tested only when the
                    ' deferred box is unchecked, and when neither is set the field gets string
                    ' 480.
                    If chkIVADifferita.Checked Then
                        ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
                        Wrk_Flag_Iva = StringTable.GetString2(64)
                    ElseIf chkSplitPayment.CheckState = CheckState.Checked Then
                        ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                        Wrk_Flag_Iva = StringTable.GetString2(106)
                    Else
                        ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                    End If
                    Wrk_Conto = Mid(Wrk_Sottoconto & Space(7), 1, 7)
                    Wrk_Totale = Math.Round(Wrk_Totale_DeTotale + Wrk_totaleiva, 2)
                    Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Wrk_Totale, 9)) & Space(9), 1, 9)
                    Wrk_Segno = Mid(CheckDigit & Space(1), 1, 1)
                    ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno))
                    ' This area's row field is 44 characters: 7 account, 9 column-2 amount, 3
                    ' code, 9 column-4 value, 1 flag, 1 Part6 sign and 14 text.
                    For x = 1 To 9
                        Wrk_Conto = Mid(New String(GridLoad(x).Part1) & Space(7), 1, 7)
                        Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(GridLoad(x).Part2), 9)) & Space(9), 1, 9)
                        Wrk_Segno = Mid(Trim(New String(GridLoad(x).Part3)) & Space(3), 1, 3)
                        ' Column 4 is written as trimmed raw text only when both the code and
                        ' column 4 evaluate to 0; otherwise it is formatted as a nine-character
                        ' amount.
                        If Val(WrkConti(x)) = 0 And Val(New String(GridLoad(x).Part4)) = 0 Then
                            Wrk_Descr = Mid(Trim(New String(GridLoad(x).Part4)) & Space(9), 1, 9)
                        Else
                            Wrk_Descr = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(GridLoad(x).Part4), 9)) & Space(9), 1, 9)
                        End If
                        Wrk_Flag = Mid(New String(GridLoad(x).Part5) & Space(1), 1, 1)
                        Wrk_Segno2 = Mid(New String(GridLoad(x).Part6) & Space(1), 1, 1)
                        Wrk_Descr2 = Mid(New String(GridLoad(x).Part7) & Space(14), 1, 14)
                        ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(x)), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno & Wrk_Descr & Wrk_Flag & Wrk_Segno2 & Wrk_Descr2))
                        ' The row's code is also stored on its own, padded or cut to six
                        ' characters.
                        Wrk_Cod_Iva = Mid(Trim(WrkConti(x)) & Space(6), 1, 6)
                        ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(x)), 1024, ByteConverter.ToDefaultBytes(Wrk_Cod_Iva))
                    Next
                    ' The record is committed before Setting144 is closed.
                    ApolloAPI.sx_Commit()
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_Close()

                    If Trim(Dep_Contropartita) <> "" Then
                        ' SaveDocument runs when AttachmentName2 is nonblank, or when it is blank
                        ' and the form is editable; in both cases Dep_Contropartita must be
                        ' nonblank.
                        If (Trim(AttachmentName2) = "" And IsEditable) Or Trim(AttachmentName2) <> "" Then
                            AppHelpers.SaveDocument(AttachmentName2, Dep_Contropartita)
                        End If
                    End If

                    ' The extra record is written only for deferred VAT and only when
                    ' DocumentType2 differs from table string 132856, and only if ScanBetaTags
                    ' succeeds.
                    If chkIVADifferita.Checked And Trim(DocumentType2) <> StringTable.GetString2(132856) Then
                        Wrk_Mese = ""
                        If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
                            ApolloAPI.sx_AppendBlank()
                            If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
                                Wrk_Mese = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
                            Else
                                Wrk_Mese = Mid(txtDataIVA.Text, 4, 2)
                            End If
                            My_Data_RW = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                            Wrk_Data_Reg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                            ApolloAPI.sx_Replace(StringTable.GetString2(135182), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(Wrk_Codice)))
                            ApolloAPI.sx_Replace(StringTable.GetString2(135200), 1024, ByteConverter.ToDefaultBytes(AppState.ClientNote))
                            ' Stores LastRecordIndex minus AppState.HeaderRowHeight as text; the
                            ' code fields from strings 135010 and 134854 are cleared in this
                            ' record.
                            ApolloAPI.sx_Replace(StringTable.GetString2(135216), 1024, ByteConverter.ToDefaultBytes(CStr(LastRecordIndex - AppState.HeaderRowHeight)))
                            ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(""))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(""))
                            ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(My_Data_RW))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(Wrk_Data_Reg))
                            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(Wrk_Desk_Operazione))
                            ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(Wrk_Mese))
                            ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(Wrk_AnnoFatRif))
                            Wrk_Conto = Mid(Wrk_Sottoconto & Space(7), 1, 7)
                            ' The header line here uses Wrk_totaleiva plus Wrk_Totale_DeTotale,
                            ' the same figure as the earlier header, built with the same 7 + 9 + 1
                            ' layout.
                            Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Wrk_totaleiva + Wrk_Totale_DeTotale, 9)) & Space(9), 1, 9)
                            Wrk_Segno = Mid(CheckDigit & Space(1), 1, 1)
                            ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno))
                            Wrk_Conto = Mid(Account & Space(7), 1, 7)
                            Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Wrk_Totale_DeTotale, 9)) & Space(9), 1, 9)
                            Wrk_Segno = Mid(AlternateMode & Space(1), 1, 1)
                            Wrk_Descr = Mid(Wrk_Desk_Operazione & Space(14), 1, 14)
                            Wrk_Flag = StringTable.GetString2(360)
                            ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno & Wrk_Descr & Wrk_Flag))
                            ' The rows are written with the same 44-character layout as in the
                            ' Setting144 record.
                            For x = 1 To 9
                                Wrk_Conto = Mid(New String(GridLoad(x).Part1) & Space(7), 1, 7)
                                Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(GridLoad(x).Part2), 9)) & Space(9), 1, 9)
                                Wrk_Segno = Mid(Trim(New String(GridLoad(x).Part3)) & Space(3), 1, 3)
                                If Val(WrkConti(x)) = 0 And Val(New String(GridLoad(x).Part4)) = 0 Then
                                    Wrk_Descr = Mid(Trim(New String(GridLoad(x).Part4)) & Space(9), 1, 9)
                                Else
                                    Wrk_Descr = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(GridLoad(x).Part4), 9)) & Space(9), 1, 9)
                                End If
                                Wrk_Flag = Mid(New String(GridLoad(x).Part5) & Space(1), 1, 1)
                                Wrk_Segno2 = Mid(New String(GridLoad(x).Part6) & Space(1), 1, 1)
                                Wrk_Descr2 = Mid(New String(GridLoad(x).Part7) & Space(14), 1, 14)
                                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(x)), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno & Wrk_Descr & Wrk_Flag & Wrk_Segno2 & Wrk_Descr2))
                                Wrk_Cod_Iva = Mid(Trim(WrkConti(x)) & Space(6), 1, 6)
                                ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(x)), 1024, ByteConverter.ToDefaultBytes(Wrk_Cod_Iva))
                            Next
                            ' Three of these doubles are 0 and the last holds the full grid total.
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), 0)
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), 0)
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(492948), 0)
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(492972), Wrk_totaleiva + Wrk_Totale_DeTotale)
                            ApolloAPI.sx_Commit()
                            ' The record is committed and BetaCursor closed before balances are
                            ' recalculated for the supplier account.
                            ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                            ApolloAPI.sx_Close()
                            LedgerUtilities.RecalculateBalances(Wrk_Sottoconto)
                        End If
                    End If

                    If chkRatei.Checked Then
                        ' With the accruals box checked, the formatted code and the whole GridLoad
                        ' array go to SaveRecord.
                        SaveRecord(AmountFormatter.FormatNumberText(Wrk_Codice), GridLoad)
                    End If

                    ' The invoice's own code is kept because Wrk_Codice may be replaced with a new
                    ' code in the accruals block below.
                    Wrk_Codice_Prec = Wrk_Codice
                    Sigla_Contropartita = ""
                    ' The first four characters of the document type, padded with spaces, choose
                    ' the counterpart tag; any type not listed leaves it empty.
                    Select Case Mid(txtTypeDoc.Text & Space(4), 1, 4)
                        Case StringTable.GetString2(318334)
                            Sigla_Contropartita = StringTable.GetString2(318382)
                        Case StringTable.GetString2(318346)
                            Sigla_Contropartita = StringTable.GetString2(318390)
                        Case StringTable.GetString2(318358)
                            Sigla_Contropartita = StringTable.GetString2(318398)
                        Case StringTable.GetString2(318370)
                            Sigla_Contropartita = StringTable.GetString2(318406)
                    End Select

                    IVA_DIFF = False

                    ' The invoice code padded to seven characters links any accrual record back to
                    ' this invoice.
                    Wrk_Dare_Diverso = Mid(AmountFormatter.FormatNumberText(Wrk_Codice) & Space(7), 1, 7)

                    Wrk_ConstoLibero = ""
                    Dep_Conto_Dep1 = ""

                    ' RATEI PASSIVI
                    If AppState.IsVisibleTotals And AlternateMode = StringTable.GetString2(46) And (Wrk_Totale_Rateo > 0 Or Wrk_Totale_Risconto > 0) Then

                        IVA_DIFF = True

                        If BatchRunner.OpenTable(StringTable.GetString2(70), True) Then
                            ' The new code is the last record's code, normalized and stepped by
                            ' IncrementWithLimits.
                            ApolloAPI.sx_GoBottom()
                            Instruction = ApolloAPI.sx_GetString(StringTable.GetString2(134854))

                            Wrk_Codice = AmountFormatter.NormalizeTextSafe(Instruction)
                            Wrk_Codice = AmountFormatter.IncrementWithLimits(Wrk_Codice)

                            ' A step result equal to table string 30804 closes all areas and the
                            ' form without finishing; saveResult stays 0 and no balances are
                            ' updated.
                            If Wrk_Codice = StringTable.GetString2(30804) Then
                                ApolloAPI.sx_CloseAll()
                                ClosedByEscape = True
                                Me.Close()

                                Exit Sub
                            End If
                            ' The new code is remembered so the archive export can add a second
                            ' entry for it.
                            Dep_Conto_Dep1 = Wrk_Codice
                            Wrk_ConstoLibero = mskConto.Text
                            ' The description comes from BuildPeriodTag with the account text, the
                            ' invoice number formatted with string 894 and the counterpart tag.
                            Non_Da_Vis_Il_della_IVA = LedgerOperations.BuildPeriodTag(mskDeskConto.Text, Val(mskNumFT.Text).ToString(StringTable.GetString2(894)), Sigla_Contropartita, "")

                            ApolloAPI.sx_AppendBlank()
                            ' The field from string 322432 stores the original invoice code, which
                            ' ties this record to the invoice.
                            ApolloAPI.sx_Replace(StringTable.GetString2(322432), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(Wrk_Codice_Prec)))
                            My_Data_RW = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                            Wrk_Data_Reg = Mid(RegistrationDateText, 1, 2) & Mid(RegistrationDateText, 4, 2) & Mid(RegistrationDateText, 7, 4)
                            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(Wrk_Codice)))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(My_Data_RW))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(Wrk_Data_Reg))
                            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(Non_Da_Vis_Il_della_IVA))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(135234)))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                            ApolloAPI.sx_Replace(StringTable.GetString2(320126), 1024, ByteConverter.ToDefaultBytes(Wrk_Dare_Diverso))

                            ' First accrual pair: the supplier account with sign string 46 and the
                            ' second line with AppState.BackupPath and sign string 64, both for
                            ' the rateo total.
                            Wrk_Conto = Mid(Wrk_ConstoLibero & Space(7), 1, 7)
                            Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Wrk_Totale_Rateo, 9)) & Space(9), 1, 9)
                            Wrk_Segno = StringTable.GetString2(46)
                            Wrk_Descr = Space(14)
                            Wrk_Flag = StringTable.GetString2(360)
                            ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno & Wrk_Descr & Wrk_Flag))
                            ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))
                            Conta = New classConti
                            With Conta
                                .sCodice = Wrk_Conto
                                .sDareAvere = Wrk_Segno
                                .dImporto = Wrk_Totale_Rateo
                                If .sCodice.Trim() <> "" Then
                                    miaConta.Add(Conta)
                                End If
                            End With

                            Wrk_Conto = Mid(AppState.BackupPath & Space(7), 1, 7)
                            Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Wrk_Totale_Rateo, 9)) & Space(9), 1, 9)
                            Wrk_Segno = StringTable.GetString2(64)
                            Wrk_Descr = Space(14)
                            Wrk_Flag = StringTable.GetString2(360)
                            ApolloAPI.sx_Replace(StringTable.GetString2(492996), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno & Wrk_Descr & Wrk_Flag))
                            ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
                            Conta = New classConti
                            With Conta
                                .sCodice = Wrk_Conto
                                .sDareAvere = Wrk_Segno
                                .dImporto = Wrk_Totale_Rateo
                                If .sCodice.Trim() <> "" Then
                                    miaConta.Add(Conta)
                                End If
                            End With

                            ' The risconto pair is filled only when its total is positive;
                            ' otherwise both slots are spaces, which also keeps them out of the
                            ' balance list because the code trims to empty.
                            If Wrk_Totale_Risconto > 0 Then
                                Wrk_Conto = Mid(Wrk_ConstoLibero & Space(7), 1, 7)
                                Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Wrk_Totale_Risconto, 9)) & Space(9), 1, 9)
                            Else
                                Wrk_Conto = Space(7)
                                Wrk_Importo = Space(9)
                            End If
                            Wrk_Segno = StringTable.GetString2(46)
                            Wrk_Descr = Space(14)
                            Wrk_Flag = StringTable.GetString2(360)
                            ApolloAPI.sx_Replace(StringTable.GetString2(490806), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno & Wrk_Descr & Wrk_Flag))
                            ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))
                            Conta = New classConti
                            With Conta
                                .sCodice = Wrk_Conto
                                .sDareAvere = Wrk_Segno
                                .dImporto = Wrk_Totale_Risconto
                                If .sCodice.Trim() <> "" Then
                                    miaConta.Add(Conta)
                                End If
                            End With

                            If Wrk_Totale_Risconto > 0 Then
                                ' The second risconto line uses AppState.LogPath as it stands,
                                ' without the seven-character padding used elsewhere.
                                Wrk_Conto = AppState.LogPath
                                Wrk_Importo = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(Wrk_Totale_Risconto, 9)) & Space(9), 1, 9)
                            Else
                                Wrk_Conto = Space(7)
                                Wrk_Importo = Space(9)
                            End If
                            Wrk_Segno = StringTable.GetString2(64)
                            Wrk_Descr = Space(14)
                            Wrk_Flag = StringTable.GetString2(360)
                            ApolloAPI.sx_Replace(StringTable.GetString2(493008), 1024, ByteConverter.ToDefaultBytes(Wrk_Conto & Wrk_Importo & Wrk_Segno & Wrk_Descr & Wrk_Flag))
                            ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
                            Conta = New classConti
                            With Conta
                                .sCodice = Wrk_Conto
                                .sDareAvere = Wrk_Segno
                                .dImporto = Wrk_Totale_Risconto
                                If .sCodice.Trim() <> "" Then
                                    miaConta.Add(Conta)
                                End If
                            End With

                            ' The field from string 134974 is set to 0 before the area is closed.
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)
                            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            ApolloAPI.sx_Close()
                        End If
                        IVA_DIFF = True
                    End If

                    ' Only the CacheMinutes value 4 triggers a posting. Wrk_Imponibile is the
                    ' document total minus both accrual totals: a 122.00 invoice with no accruals
                    ' posts 122.00.
                    Select Case AppState.CacheMinutes
                        Case 4
                            Import_rate_pass = Wrk_Totale_Rateo + Wrk_Totale_Risconto
                            Import_risconto_pass = Wrk_Totale_Risconto
                            Import_rateo_pass = Wrk_Totale_Rateo
                            Wrk_TotDare = Wrk_Totale_DeTotale
                            Wrk_Imponibile = Wrk_TotaleDocumento - (Wrk_Totale_Rateo + Wrk_Totale_Risconto)

                            LedgerOperations.PostRecord(StringTable.GetString2(493574), AppState.ClientNote, AmountFormatter.FormatNumberText(ProgressCode), DocumentType2, Wrk_Sottoconto, CheckDigit, Wrk_Imponibile, Wrk_TotDare, Import_rate_pass, Wrk_Tot_Iva_Indeduc_1, Import_risconto_pass, Import_rateo_pass, 0)

                    End Select

                    ' Every area is closed before balances change, so the update sees the
                    ' committed records.
                    ApolloAPI.sx_CloseAll()

                    ' All collected lines, header, rows, closing line and any accrual lines, are
                    ' applied together.
                    LedgerDatabase.UpdateAccountBalances(miaConta, False)

                    ' In read-only mode the archive export gets one entry for ProgressCode, plus
                    ' one for the accrual record's code when such a record was created.
                    If AppState.IsReadOnly Then
                        Dim Wrk_Archivio As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                        Dim Documenti As New List(Of FileHelper.RecordEntry)
                        Dim Documento As New FileHelper.RecordEntry
                        Documento.Title = ProgressCode
                        Documento.Detail = StringTable.GetString2(88)
                        Documento.Note = AppState.ArchiveDocumentType
                        Documenti.Add(Documento)
                        If Dep_Conto_Dep1 <> "" Then
                            Documento.Title = Dep_Conto_Dep1
                            Documento.Detail = StringTable.GetString2(88)
                            Documento.Note = AppState.ArchiveDocumentType
                            Documenti.Add(Documento)
                        End If
                        FileHelper.ExportRecords(CStr(Wrk_Archivio), Documenti)
                    End If

                    ' Reached only after every write, the balance update and the optional export
                    ' have run.
                    saveResult = 1
                End If
            End If
        End Sub
    End Class
End Namespace
