' Validates a journal entry typed into the FlexConti grid and, when every check passes, writes it
' to the journal table and then runs the follow-up steps that the form's boxes and modes ask for.
' The checks run in a fixed order: third-party compensation, document amounts, dates, grid
' balance, '-' marking, per-prefix account rules, schedule accounts and account length. The first
' failure shows a message and returns False. Accepted rows are then compacted and split, and
' written in groups of ten under one progressive number. That number and the collected rows feed
' the deferral, linked-item, VAT, settlement, balance, schedule, withholding and archive steps.
' Tables are opened through BatchRunner helpers and released with sx_Close or sx_CloseAll before
' the next step opens another.
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports Data
Imports AmountTools
Imports Calculations
Imports MessageDialogs
Imports SessionState
Imports ApolloFormatting
Imports Connections
Imports RecordMaintenance
Imports PaymentAllocation
Imports DatabaseAccess
Imports PostingDialogs
Imports Invoicing
Imports WithholdingTaxForms
Imports DataFileTools
Imports Accounting

Namespace AccountEntry
Partial Friend Class DeferredVatForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when control reaches the final statement; any earlier Return or Exit
    ''' Function leaves the result False.
    ''' </summary>
    Private Function SaveJournalEntries() As Boolean
        FlexConti.Row = 0
        ' Set at the start so that each plain Exit Function further down returns False without
        ' assigning it again.
        SaveJournalEntries = False
        Dim W_Nome_desc As String = ""
        Dim W_Nome_sotto As String = ""
        Dim Lcl_VoceContAnalit As String = ""
        Dim Lcl_Sottoconto As String = ""
        Dim Lcl_Dare_ORAvere As String = ""
        Dim lcl_WImporto As String = ""
        Dim Lcl_Codice_conto As String = ""
        Dim W_Idx, W_Ind As Integer
        Dim data2 As String = ""
        Dim data1 As String = ""
        Dim W_Stringa As String = ""
        Dim iRiga, iRig, iPassRow As Integer
        Dim wVocC As String = ""
        Dim wVoceContab As String = ""
        Dim iOpzR As Integer
        Dim wProgressivo As String = ""
        Dim wSottoComp As String = ""
        Dim IL_Importo As Decimal
        Dim wDescriCont As String = ""
        Dim wContoDare As String = ""
        Dim iRow As Integer
        Dim W_DataRegis As String = ""
        Dim W_DataDoc As String = ""
        Dim wCodDitta As String = ""
        ' Collects one classConti per written slot that has an account; it is handed to
        ' UpdateAccountBalances after all journal records are committed.
        Dim lstConti As New List(Of classConti)

        ' Only indices 1 to 10 are used, refilled for each group of ten grid rows, so CurrentRow
        ' has to be at least 10. BUFINI_REG_V keeps each slot's column-4 text for the separate
        ' description field of the record.
        Dim BUFINI_REG(CurrentRow) As RecordExporter.FixedCharLayoutOne
        Dim BUFINI_REG_V(CurrentRow) As String

        ' The cleaned description is what wVocC later copies into every journal record and into
        ' the invoice form.
        mskDeskOp.Text = AppHelpers.CleanText(mskDeskOp.Text)
        RefreshRateGrid()

        'inizializza variabili
        CachedCustomerName = ""
        Dim bTrovatoFornit As Boolean
        Dim W_Segno As String
        Dim wVarCodice As String = ""
        Dim Lcl_Err As Integer
        Dim wCOD_CONTO, wClick_CodiceF, wCod_decl As String
        Dim DareTest, AvereTest As Decimal
        Dim iRigaStrana, sContaNonprovvi, sContaProvvigione As Integer
        Dim IndexERP() As String
        Dim TotaleERP() As Decimal
        Dim bTrovatoDare, bTrovatoIva, bTipoDare, bTipoIva As Boolean
        Dim wContoRif As String
        Dim iTrovatoBase As Integer
        Dim TotBase As Decimal
        Dim wCodiceCF As String
        Dim wImportoCF As Decimal
        Dim wDescrCF, wTipoCF As String
        Dim W_scritto As Integer
        Dim wDataCompl, wNumReg As String
        Dim bRicalcolo As Boolean
        Dim wCodfornit As String
        Dim wDareF, wAvereF As Decimal
        Dim wTmp As String

        'verifica se esiste il fornitore per compenso terzi
        If chkCompensoTerzi.Checked = True Then
            bTrovatoFornit = False
            W_Segno = ""
            ' The bound subtracts one from UBound, so the last element of _rowDescriptions is not
            ' scanned.
            For W_Ind = 0 To UBound(_rowDescriptions, 1) - 1
                If _rowDescriptions(W_Ind) = StringTable.GetString2(330) Then
                    wTmp = FlexConti.TextMatrix(W_Ind, 2)
                    wDareF = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                    wTmp = FlexConti.TextMatrix(W_Ind, 3)
                    wAvereF = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                    If wAvereF > wDareF Then
                        W_Segno = StringTable.GetString2(46)
                    Else
                        W_Segno = StringTable.GetString2(64)
                    End If
                    bTrovatoFornit = True
                    Exit For
                End If
            Next
            If bTrovatoFornit = False Then
                MsgBox("Errore. Manca conto 36 mastro fornitore anagrafica standard compenso terzi" & Chr(13) & "Impossibile procedere.", vbCritical)
                Return False
            ElseIf W_Segno <> StringTable.GetString2(46) Then
                If MsgBox("andresti in AVERE." & Chr(13) & "Sei siCuro di proseguire ugualmente?" & Chr(13) & "In caso di dubbi vai in anagrafica e controlla lo 'STORNO PER FATTURA...'", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                    Return False
                End If
            End If
            ' W_Ind still points at the matched row because the loop ended with Exit For. The
            ' record for that account supplies wVarCodice, later the withholding form's PayeeName;
            ' one field is overwritten and committed. If the seek fails, wVarCodice stays empty.
            wCodfornit = FlexConti.TextMatrix(W_Ind, 0)
            If BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True) = True Then
                If Apollo.ApolloAPI.sx_Seek(wCodfornit) <> 0 Then
                    wVarCodice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94182), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                    Apollo.ApolloAPI.sx_Commit()
                End If
                Apollo.ApolloAPI.sx_Close()
            End If
        End If

        ' Both amount checks run only when a VAT code is active, and the first is skipped for bank
        ' transfers; either failure stops the save before any date is read.
        If Trim(ActiveVatCode) <> "" Then
            If DiscountAmount > CollectedAmount And IsBankTransfer = False Then
                MsgBox("Attenzione" & Chr(13) & "Dal e Al del documento non coerenti" & Chr(13) & "Impossibile stampare o andare in prima nota", vbInformation)
                iOpzR = 0
                Return False
            End If
            If TotalAmount > CreditAmount Then
                MsgBox("Attenzione" & Chr(13) & "Data documento non coerente" & Chr(13) & "Impossibile stampare o andare in prima nota", vbInformation)
                iOpzR = 0
                Return False
            End If
        End If

        mskDataDoc.Text = mskDataDoc.Text
        mskDataReg.Text = mskDataReg.Text
        ' The registration date is tested before the document date, so when both are invalid the
        ' focus goes to the registration field first.
        If Not (IsDate(mskDataReg.Text)) Or Not (IsDate(mskDataDoc.Text)) Then
            If Not (IsDate(mskDataReg.Text)) Then
                MsgBox("Data non impostata.", vbInformation)
                mskDataReg.Focus()
                Return False
            End If
            If Not (IsDate(mskDataDoc.Text)) Then
                MsgBox("Data Documento non impostata.", vbInformation)
                mskDataDoc.Focus()
                Return False
            End If
        End If
        ' These two texts are used from here on: both go into every record, and the registration
        ' date is also used for the VAT allocation.
        W_DataDoc = mskDataDoc.Text
        W_DataRegis = mskDataReg.Text
        Lcl_Err = 0

        wCOD_CONTO = FlexConti.TextMatrix(0, 0)
        ' The helper reports through Lcl_Err, reset to 0 just above; only the value 1 stops the
        ' save.
        DateChecks.IsSecondDateEarlier(W_DataDoc, W_DataRegis, Lcl_Err)
        If Lcl_Err = 1 Then
            MsgBox("Data Documento non coerente con la data registrazione.", MsgBoxStyle.Exclamation)
            Return False
        End If

        ' The first grid row must hold an account of at least seven characters, the width each
        ' slot reserves for the account code.
        If Trim(wCOD_CONTO) = "" Or Len(Trim(wCOD_CONTO)) < 7 Then
            MsgBox("Attenzione conto non impostato.", MsgBoxStyle.Exclamation)
            Return False
        End If
        'verifica se lo sbilancio è = 0
        RecalculateTotals()
        wTmp = lblProgDiff.Text
        ' lblProgDiff is read as text after RecalculateTotals; any nonzero parsed value stops the
        ' save and returns focus to the grid.
        If Val(AmountFormatter.NormalizeDecimalText(wTmp)) <> 0 Then
            MsgBox("Attenzione: preimpostare le ripartizioni contabili in modo che la quadratura risulti = 0.", vbInformation)
            FlexConti.Focus()
            Return False
        End If
        wClick_CodiceF = ""
        wCod_decl = ""
        DareTest = 0
        AvereTest = 0
        iOpzR = 0
        wVoceContab = StringTable.GetString2(360)
        wVocC = mskDeskOp.Text
        iRigaStrana = 0
        'conta le righe impostate
        Dim wConto As String
        Dim wDare, wAvere As Decimal
        ' Each row with an account adds to one side only: credit when credit exceeds debit,
        ' otherwise debit, rounded to two decimals. Debit 30 with credit 20 adds 30 to DareTest
        ' alone, and 10.005 becomes 10.00 because Math.Round on Decimal rounds halves to even.
        For iRow = 0 To FlexConti.RowCount - 1
            wConto = FlexConti.TextMatrix(iRow, 0).Trim
            wTmp = FlexConti.TextMatrix(iRow, 2)
            wDare = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
            wTmp = FlexConti.TextMatrix(iRow, 3)
            wAvere = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
            If wConto <> "" Then
                iRigaStrana = iRigaStrana + 1
                If wAvere > wDare Then
                    AvereTest = AvereTest + Math.Round(wAvere, 2)
                Else
                    DareTest = DareTest + Math.Round(wDare, 2)
                End If
            End If
        Next
        ' Blank-account rows are not counted, so a grid with one filled row and many blank ones is
        ' still refused.
        If iRigaStrana <= 1 Then
            MsgBox("Errore. E' necessario registrare almeno 2 conti." & Chr(13), vbInformation)
            Apollo.ApolloAPI.sx_CloseAll()
            Return False
        End If
        ' When the totals differ, F7 or Escape in the popup lets the save go on. Escape asks whether to
        ' cancel. Answering No continues the save.
        If Math.Round(DareTest, 2) <> Math.Round(AvereTest, 2) Then
            Dim varDat As Decimal = 0
            Dim wVar As String = ""
            If DareTest > AvereTest Then
                wVar = "Avere: "
                varDat = Math.Round(DareTest - AvereTest, 2)
            Else
                wVar = "Dare: "
                varDat = Math.Round(AvereTest - DareTest, 2)
            End If
            Dim indovinell As String = "Squadratura " & wVar & varDat

            Dim indovinello As New MessagePopupForm
            indovinello.lblTesto.Text = "Squadratura " & indovinell & "." & Chr(13) & "[Escape] per continuare con la SQUADRATURA"
            indovinello.ShowDialog()
            Dim Output As Object = indovinello.CloseCode
            indovinello.Close()

            ' Answering Yes closes every open table, hides the form and returns False; answering
            ' No falls through to the check below and the save continues.
            If Output = Keys.Escape Then
                If MsgBox("Vuoi annullare l'operazione ?", vbYesNo, "Conferma annullamento") = vbYes Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    Me.Hide()
                    Return False
                End If
            End If
            ' Any other close code returns False without asking, leaving tables as they are.
            If Output <> Keys.F7 And Output <> Keys.Escape Then
                Return False
            End If
        End If

        sContaProvvigione = 0
        sContaNonprovvi = 0
        Dim Lcl_VoceContA As String
        ' Only the first character of the account code is looked at. Rows starting with '-' form
        ' one group, rows starting with any other non-space character the other, and blank rows
        ' belong to neither. Having both groups stops the save.
        For iRig = 0 To FlexConti.RowCount - 1
            Lcl_VoceContA = FlexConti.TextMatrix(iRig, 0)
            If Mid(Lcl_VoceContA & Space(7), 1, 1) = "-" Then
                sContaProvvigione = sContaProvvigione + 1
            Else
                If Mid(Lcl_VoceContA & Space(7), 1, 1) <> Space(1) Then
                    sContaNonprovvi = sContaNonprovvi + 1
                End If
            End If
        Next
        If sContaProvvigione > 0 And sContaNonprovvi > 0 Then
            MsgBox("Attenzione. L' operazione contabile immessa contiene" & Chr(13) & "sia voci contrassegnate da '-' che non." & Chr(13) & "Impossibile registrare.", vbInformation)
            Apollo.ApolloAPI.sx_CloseAll()
            Return False
        End If
        ' Both arrays are sized from CurrentRow and filled for each grid row with its account and
        ' the larger of its two columns. CheckLineLimit gets them with the registration date; no
        ' result from it is checked here.
        ReDim IndexERP(CurrentRow)
        ReDim TotaleERP(CurrentRow)
        Dim wImpDare, wImpAvere As Decimal
        For iRig = 0 To FlexConti.RowCount - 1
            IndexERP(iRig) = FlexConti.TextMatrix(iRig, 0)
            wTmp = FlexConti.TextMatrix(iRig, 2)
            wImpDare = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
            wTmp = FlexConti.TextMatrix(iRig, 3)
            wImpAvere = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
            If wImpAvere > wImpDare Then
                TotaleERP(iRig) = wImpAvere
            Else
                TotaleERP(iRig) = wImpDare
            End If
        Next
        AppHelpers.CheckLineLimit(IndexERP, TotaleERP, mskDataReg.Text, UBound(IndexERP, 1))

        bTrovatoDare = False
        bTrovatoIva = False
        bTipoDare = False
        bTipoIva = False
        wContoRif = ""
        iTrovatoBase = 0
        TotBase = 0
        Dim wContoRiga As String
        Dim wDareRiga, wAvereRiga As Decimal
        ' Runs only when AppState.CacheMinutes is 4 and the prefix matches one of the listed
        ' codes. Two of those prefixes set bTipoDare and need a row described by string 58; the
        ' others set bTipoIva and need a row described by string 330.
        If AppState.CacheMinutes = 4 And (Mid(AccountCodePrefix & Space(3), 1, 3) = StringTable.GetString2(317530) Or Mid(AccountCodePrefix & Space(4), 1, 4) = StringTable.GetString2(279902) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282200) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282214)) Then
            If Mid(AccountCodePrefix & Space(4), 1, 4) = StringTable.GetString2(279902) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282200) Then
                bTipoDare = True
            Else
                bTipoIva = True
            End If
            For W_Ind = 0 To FlexConti.RowCount - 1
                wContoRiga = FlexConti.TextMatrix(W_Ind, 0)
                wTmp = FlexConti.TextMatrix(W_Ind, 2)
                wDareRiga = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                wTmp = FlexConti.TextMatrix(W_Ind, 3)
                wAvereRiga = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                ' Rows described by string 82 count as base rows and add their larger column to
                ' TotBase; at least one such row must exist.
                If _rowDescriptions(W_Ind) = StringTable.GetString2(82) Then
                    iTrovatoBase = 1
                    If wDareRiga < wAvereRiga Then
                        TotBase = TotBase + wAvereRiga
                    Else
                        TotBase = TotBase + wDareRiga
                    End If
                End If
                ' Once a row of the other description was seen, a row whose account differs from
                ' the last one seen (wContoRif) stops the save, as SaveEntries checks it. Rows of
                ' the same description may use different accounts.
                If _rowDescriptions(W_Ind) = StringTable.GetString2(58) Then
                    If bTrovatoIva And wContoRif <> "" And wContoRif <> Trim(wContoRiga) Then
                        MsgBox(StringTable.GetString2(325114), MsgBoxStyle.Critical)
                        Return False
                    End If
                    bTrovatoDare = True
                    wContoRif = Trim(wContoRiga)
                End If
                If _rowDescriptions(W_Ind) = StringTable.GetString2(330) Then
                    If bTrovatoDare And wContoRif <> "" And wContoRif <> Trim(wContoRiga) Then
                        MsgBox(StringTable.GetString2(325114), MsgBoxStyle.Critical)
                        Return False
                    End If
                    bTrovatoIva = True
                    wContoRif = Trim(wContoRiga)
                End If
            Next
            If iTrovatoBase <> 1 Then
                MsgBox(StringTable.GetString2(325448), vbInformation)
                Return False
            End If
            ' Only the row kind that the prefix selected above is required; the other may be
            ' absent.
            If Not bTrovatoDare And bTipoDare Then
                MsgBox(StringTable.GetString2(325800), vbInformation)
                Return False
            End If
            If Not bTrovatoIva And bTipoIva Then
                MsgBox(StringTable.GetString2(326146), vbInformation)
                Return False
            End If
        End If

        wCodiceCF = ""
        wImportoCF = 0
        wDescrCF = ""
        wTipoCF = ""
        Dim wCodiceF As String
        Dim wDareCF, wAvereCF As Decimal
        Dim wStaco As String
        ' The schedule scan runs only when its box is checked and visible; otherwise
        ' ScheduleActive is cleared and the schedule step after saving is skipped.
        If chkScadenzario.Checked = True And chkScadenzario.Visible = True Then
            If BatchRunner.OpenReportAmountColumnTable("", True) Then
                ' Only the first record is read; its values become wCodDitta for the account found
                ' below and PaymentCode.
                Apollo.ApolloAPI.sx_Go(1)
                LastVatNature = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(233776))
                LastVatCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(93816))
                PaymentCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(318292))
                Apollo.ApolloAPI.sx_Close()
            End If
            ' Grid rows are scanned in order, and the first account whose record field equals
            ' string 330 or 58 supplies the code, description, amount and type for the invoice
            ' form opened after saving.
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                For W_Ind = 0 To FlexConti.RowCount - 1
                    wCodiceF = FlexConti.TextMatrix(W_Ind, 0)
                    wTmp = FlexConti.TextMatrix(W_Ind, 2)
                    wDareCF = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                    wTmp = FlexConti.TextMatrix(W_Ind, 3)
                    wAvereCF = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                    If wCodiceF.Trim <> "" Then

                        'Sempre per conto....
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        ' The seek uses the first seven characters; an unknown account is
                        ' reported, but the scan carries on with the next row.
                        If Apollo.ApolloAPI.sx_Seek(Mid(wCodiceF, 1, 7)) = 0 Then
                            MsgBox("Conto inesistente su Anagrafica = " & wCodiceF, MsgBoxStyle.OkOnly, "")
                        Else

                            wStaco = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                            If wClick_CodiceF.Trim = "" And (Mid(wCodiceF, 1, 3) = StringTable.GetString2(326544) Or wStaco = StringTable.GetString2(330)) Then
                                wClick_CodiceF = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                            End If
                            If wStaco = StringTable.GetString2(330) Then
                                ' An account of kind 330 needs credit strictly greater than debit,
                                ' while kind 58 also accepts equal columns, so 0 and 0 passes
                                ' there with amount 0. Either failure closes the table and stops
                                ' the save.
                                If wAvereCF > wDareCF Then
                                    wCodiceCF = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                                    wDescrCF = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                    wImportoCF = wAvereCF
                                    wTipoCF = StringTable.GetString2(59224)
                                    ' The company code comes from the nature value for kind 330
                                    ' and from the VAT code for kind 58, both read from the first
                                    ' record above.
                                    wCodDitta = LastVatNature
                                    Exit For
                                Else
                                    MsgBox("Attenzione, conto compenso terzi,deve essere di AVERE" & Chr(13) _
                                           & "Intestazione = ", vbInformation)
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    Apollo.ApolloAPI.sx_Close()
                                    Return False
                                End If

                            ElseIf wStaco = StringTable.GetString2(58) Then
                                If wDareCF >= wAvereCF Then
                                    wCodiceCF = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                                    wDescrCF = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                    wImportoCF = wDareCF
                                    wTipoCF = StringTable.GetString2(132828)
                                    wCodDitta = LastVatCode
                                    Exit For
                                Else
                                    MsgBox("Attenzione, conto Magazzino, deve essere DARE" & Chr(13) & _
                                           "Partite Doppie = ", vbInformation)
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    Apollo.ApolloAPI.sx_Close()
                                    Return False
                                End If
                            End If
                        End If
                    End If
                Next
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                Apollo.ApolloAPI.sx_Close()
            End If
        Else
            AppState.ScheduleActive = False
        End If

        'blocco conti non codificati
        For iRow = 0 To FlexConti.RowCount - 1
            ' A non-blank account shorter than seven characters stops the save before any row is
            ' removed or split.
            If Trim(FlexConti.TextMatrix(iRow, 0)) <> "" And Len(Trim(FlexConti.TextMatrix(iRow, 0))) < 7 Then
                MsgBox("ERRORE: CONTO " & Trim(FlexConti.TextMatrix(iRow, 0)) & " " & Trim(FlexConti.TextMatrix(iRow, 1)), MsgBoxStyle.Exclamation)
                Return False
            End If
        Next

        'elimina le righe senza conto
        iRow = 0

        ' Blank-account rows are removed only when the grid has at least three rows. After a
        ' removal the index stays where it is, because the next row has moved into that position.
        If FlexConti.RowCount - 1 > 1 Then
            Do
                If Trim(FlexConti.TextMatrix(iRow, 0)) = "" Then
                    FlexConti.RemoveItem(iRow)
                Else
                    iRow = iRow + 1
                End If
                If iRow > FlexConti.RowCount - 1 Then Exit Do
            Loop
        End If

        ' With no rows left, the row count is put back to CurrentRow and the function returns
        ' False through the value set at the start.
        If FlexConti.RowCount < 1 Then
            MsgBox("Errore. E' necessario registrare almeno 2 conti." & Chr(13), vbInformation)
            FlexConti.RowCount = CurrentRow
            FlexConti.ResumeLayout()
            Exit Function
        End If

        ' An amount whose absolute value exceeds AppState.Increment is spread over rows appended
        ' at the end, each at most Increment. The original row is set to spaces so that later
        ' steps skip it. With Increment 100, a debit of 250 gives 100, 100 and 50, and 201 gives
        ' 100, 100 and 1. The loop bound is fixed at entry, so appended rows are not split again.
        For iRow = 0 To FlexConti.RowCount - 1
            wTmp = FlexConti.TextMatrix(iRow, 2)
            If Math.Abs(Val(AmountFormatter.NormalizeDecimalText(wTmp))) > CDbl(AppState.Increment) Then
                wContoDare = FlexConti.TextMatrix(iRow, 0)
                wDescriCont = FlexConti.TextMatrix(iRow, 1)
                wTmp = FlexConti.TextMatrix(iRow, 2)
                IL_Importo = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                FlexConti.TextMatrix(iRow, 0) = " "
                FlexConti.TextMatrix(iRow, 1) = " "
                FlexConti.TextMatrix(iRow, 2) = " "
                FlexConti.TextMatrix(iRow, 3) = " "
                If IL_Importo > 0 Then
                    Do
                        IL_Importo = IL_Importo - AppState.Increment
                        FlexConti.AddItem(wContoDare & ";" & wDescriCont & ";" & AmountFormatter.FormatDecimal(AppState.Increment, 2) & ";", -1)
                        If IL_Importo <= AppState.Increment Then
                            FlexConti.AddItem(wContoDare & ";" & wDescriCont & ";" & AmountFormatter.FormatDecimal(IL_Importo, 2) & ";", -1)
                            Exit Do
                        End If
                    Loop
                Else
                    ' A negative debit is written as positive credit rows; further down, a
                    ' negative credit becomes debit rows.
                    IL_Importo = Math.Abs(IL_Importo)
                    Do
                        IL_Importo = IL_Importo - AppState.Increment
                        FlexConti.AddItem(wContoDare & ";" & wDescriCont & ";" & ";" & AmountFormatter.FormatDecimal(AppState.Increment, 2), -1)
                        If IL_Importo <= AppState.Increment Then
                            FlexConti.AddItem(wContoDare & ";" & wDescriCont & ";" & ";" & AmountFormatter.FormatDecimal(IL_Importo, 2), -1)
                            Exit Do
                        End If
                    Loop
                End If
            End If
            ' Column 3 is read after the debit split, so a row already set to spaces parses as
            ' zero here and is not split twice.
            wTmp = FlexConti.TextMatrix(iRow, 3)
            If Math.Abs(Val(AmountFormatter.NormalizeDecimalText(wTmp))) > CDbl(AppState.Increment) Then
                wContoDare = FlexConti.TextMatrix(iRow, 0)
                wTmp = FlexConti.TextMatrix(iRow, 3)
                IL_Importo = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                wDescriCont = FlexConti.TextMatrix(iRow, 1)
                FlexConti.TextMatrix(iRow, 0) = " "
                FlexConti.TextMatrix(iRow, 1) = " "
                FlexConti.TextMatrix(iRow, 2) = " "
                FlexConti.TextMatrix(iRow, 3) = " "
                If IL_Importo > 0 Then
                    Do
                        IL_Importo = IL_Importo - AppState.Increment
                        FlexConti.AddItem(wContoDare & ";" & wDescriCont & ";" & ";" & AppState.Increment, -1)
                        If IL_Importo <= AppState.Increment Then
                            FlexConti.AddItem(wContoDare & ";" & wDescriCont & ";" & ";" & IL_Importo, -1)
                            Exit Do
                        End If
                    Loop
                Else
                    IL_Importo = Math.Abs(IL_Importo)
                    Do
                        IL_Importo = IL_Importo - AppState.Increment
                        FlexConti.AddItem(wContoDare & ";" & wDescriCont & ";" & AmountFormatter.FormatDecimal(AppState.Increment, 2) & ";", -1)
                        If IL_Importo <= AppState.Increment Then
                            FlexConti.AddItem(wContoDare & ";" & wDescriCont & ";" & AmountFormatter.FormatDecimal(IL_Importo, 2) & ";", -1)
                            Exit Do
                        End If
                    Loop
                End If
            End If
        Next
        ' The same length rule is checked again on the rows that the split produced.
        For iRow = 0 To FlexConti.RowCount - 1
            If Trim(FlexConti.TextMatrix(iRow, 0)) <> "" And Len(Trim(FlexConti.TextMatrix(iRow, 0))) < 7 Then
                MsgBox("ERRORE: CONTO " & Trim(FlexConti.TextMatrix(iRow, 0)) & " " & Trim(FlexConti.TextMatrix(iRow, 1)), MsgBoxStyle.Exclamation)
                Exit Function
            End If
        Next
        FlexConti.ResumeLayout()
        ' A sub-progressive number is taken only when CustomerAddress names an existing file; the
        ' same number goes into every record and is saved back to that path after the journal
        ' write.
        If IO.File.Exists(CustomerAddress) AndAlso Trim(CustomerAddress) <> "" Then
            wSottoComp = AppHelpers.NextProgressiveNumber()
        Else
            wSottoComp = ""
        End If
        W_scritto = 0
        If BatchRunner.OpenJournalTable(StringTable.GetString2(70), True) Then
            Dim Lcl_ConQRS, Lcl_ConCPR As Decimal
            Dim Lcl_TESTO As String

            ' A deferred entry keeps the progressive typed in mskProgress and is refused if the
            ' journal already holds it. Otherwise the number is the last record's value,
            ' normalised and raised by IncrementWithLimits.
            If IsDeferred = True Then
                wProgressivo = mskProgress.Text

                ' FormatNumberText is applied both here and when the field is written, so the seek
                ' compares text in the same layout the records store.
                If Apollo.ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(wProgressivo)) <> 0 Then
                    MsgBox("Impossibile aggiungere un progressivo gia' esistente. Progressivo = " & wProgressivo & _
                            Chr(13) & "L'operazione non verra' salvata", vbInformation)
                    Apollo.ApolloAPI.sx_CloseAll()
                    IsDeferred = False
                    SaveJournalEntries = False
                    Exit Function
                End If
            Else
                Apollo.ApolloAPI.sx_GoBottom()
                Lcl_TESTO = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                wProgressivo = AmountFormatter.NormalizeTextSafe(Lcl_TESTO)
                wProgressivo = AmountFormatter.IncrementWithLimits(wProgressivo)
                ' When the increment returns this value, the form closes and nothing is written,
                ' and the result stays False.
                If wProgressivo = StringTable.GetString2(30804) Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    Me.Close()
                    Exit Function
                End If
            End If

            Lcl_ConQRS = Nothing
            Lcl_ConCPR = Nothing

            Lcl_ConQRS = Nothing
            Lcl_ConCPR = Nothing
            iOpzR = 0
            wVoceContab = StringTable.GetString2(360)
            wVocC = Trim(mskDeskOp.Text)

            iPassRow = 0
            ' Grid rows are written in groups of ten, one journal record per group, all sharing
            ' wProgressivo: rows 0-9 fill the first record, rows 10-19 the second. Slots past the
            ' last row, or with a blank account, get an empty code, zero amount and the debit-side
            ' sign.
            For iRow = 0 To FlexConti.RowCount - 1 Step 10
                For iRig = 1 To 10
                    iRiga = iRow + iRig - 1
                    If iRiga <= FlexConti.RowCount - 1 And Trim(FlexConti.TextMatrix(iRiga, 0)) <> "" Then
                        BUFINI_REG(iRig).Part1 = CType(FlexConti.TextMatrix(iRiga, 0), Char())
                        BUFINI_REG(iRig).Part5 = CType(StringTable.GetString2(360), Char())
                        BUFINI_REG(iRig).Part6 = CType(StringTable.GetString2(64), Char())
                        wTmp = FlexConti.TextMatrix(iRiga, 2)
                        IL_Importo = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                        ' A zero debit takes the amount from the credit column and switches the
                        ' sign to the credit-side value; a row with both columns zero stays
                        ' debit-side with 0.
                        If IL_Importo = 0 Then
                            wTmp = FlexConti.TextMatrix(iRiga, 3)
                            IL_Importo = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
                            BUFINI_REG(iRig).Part6 = CType(StringTable.GetString2(46), Char())
                        End If
                        ' Str always uses '.' as the decimal separator whatever the culture, and
                        ' puts a leading space before non-negative values. FormatCheckAmount
                        ' receives that text.
                        BUFINI_REG(iRig).Part2 = CType(Str(IL_Importo), Char())
                        BUFINI_REG(iRig).Part7 = CType(Trim(FlexConti.TextMatrix(iRiga, 4)), Char())
                        BUFINI_REG_V(iRig) = Trim(FlexConti.TextMatrix(iRiga, 4))
                        If New String(BUFINI_REG(iRig).Part6) = StringTable.GetString2(64) Then
                            Lcl_ConQRS = Lcl_ConQRS + IL_Importo
                        Else
                            Lcl_ConCPR = Lcl_ConCPR + IL_Importo
                        End If
                        ' Each filled slot is queued for the balance update; comparing with seven
                        ' spaces excludes only a code of exactly seven blanks.
                        Dim Lcl_Conto As New classConti
                        With Lcl_Conto
                            .sCodice = New String(BUFINI_REG(iRig).Part1)
                            .sDareAvere = New String(BUFINI_REG(iRig).Part6)
                            .dImporto = IL_Importo
                            If .sCodice <> Space(7) Then
                                lstConti.Add(Lcl_Conto)
                            End If
                        End With
                    Else
                        BUFINI_REG(iRig).Part1 = CType("", Char())
                        BUFINI_REG(iRig).Part5 = CType(StringTable.GetString2(360), Char())
                        BUFINI_REG(iRig).Part6 = CType(StringTable.GetString2(64), Char())
                        IL_Importo = 0
                        BUFINI_REG(iRig).Part2 = CType(Str(IL_Importo), Char())
                        BUFINI_REG(iRig).Part7 = CType("", Char())
                        BUFINI_REG_V(iRig) = ""
                    End If
                Next
                'documento
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                Apollo.ApolloAPI.sx_AppendBlank()
                ' The flag field value depends only on whether chkSuReddito is checked.
                If chkSuReddito.Checked = True Then
                    W_Stringa = StringTable.GetString2(106)
                Else
                    W_Stringa = StringTable.GetString2(360)
                End If
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(W_Stringa))
                ' A date in the form dd/mm/yyyy becomes eight digits by taking characters 1-2, 4-5
                ' and 7-10 and dropping the separators.
                data1 = Mid(W_DataDoc, 1, 2) & Mid(W_DataDoc, 4, 2) & Mid(W_DataDoc, 7, 4)
                data2 = Mid(W_DataRegis, 1, 2) & Mid(W_DataRegis, 4, 2) & Mid(W_DataRegis, 7, 4)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(wProgressivo)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(data1))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(data2))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(wVocC))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(AccountCodePrefix))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(wVoceContab & Space(2)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(wSottoComp))
                ' Each slot becomes one 32-character field: account 7, amount 9, sign 1,
                ' sub-account 14 and one character from Part5, each padded with spaces or cut to
                ' width. The field name ends in the slot index 0 to 9, since Trim removes the
                ' space Str puts before it.
                For W_Ind = 1 To 10
                    W_Idx = W_Ind - 1
                    Lcl_Codice_conto = Mid(New String(BUFINI_REG(W_Ind).Part1) & Space(7), 1, 7)
                    ' The amount text from Str is formatted by FormatCheckAmount for nine
                    ' characters, then trimmed and padded back to exactly nine.
                    lcl_WImporto = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(BUFINI_REG(W_Ind).Part2), 9)) & Space(9), 1, 9)
                    Lcl_Dare_ORAvere = Mid(New String(BUFINI_REG(W_Ind).Part6) & Space(1), 1, 1)
                    Lcl_Sottoconto = Mid(New String(BUFINI_REG(W_Ind).Part7) & Space(14), 1, 14)
                    Lcl_VoceContAnalit = Mid(New String(BUFINI_REG(W_Ind).Part5) & Space(1), 1, 1)
                    W_Nome_sotto = StringTable.GetString2(134930) & Trim(Str(W_Idx))
                    Apollo.ApolloAPI.sx_Replace(W_Nome_sotto, 1024, ByteConverter.ToDefaultBytes(Lcl_Codice_conto & lcl_WImporto & Lcl_Dare_ORAvere & Lcl_Sottoconto & Lcl_VoceContAnalit))
                    W_Nome_desc = StringTable.GetString2(134940) & Trim(Str(W_Idx))
                    Apollo.ApolloAPI.sx_Replace(W_Nome_desc, 1024, ByteConverter.ToDefaultBytes(BUFINI_REG_V(W_Ind)))
                Next
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)
                ' CustomerId is stored on the record only for the prefix compared here.
                If Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(327298) Then
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(322432), 1024, ByteConverter.ToDefaultBytes(CustomerId))
                End If
                Apollo.ApolloAPI.sx_Commit()
                iPassRow = iPassRow + 1
            Next
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Close()
        Else
            Apollo.ApolloAPI.sx_CloseAll()
            Exit Function
        End If
        Apollo.ApolloAPI.sx_CloseAll()
        ' At this point BUFINI_REG holds the slots of the last group written, and those are what
        ' WriteRecords receives along with the progressive number.
        If chkRisconti.Checked = True Then
            WriteRecords(AmountFormatter.FormatNumberText(wProgressivo), BUFINI_REG)
        End If
        ' Each positive entry among ItemIds(0) to ItemIds(8) is used as a record position in the
        ' linked table; that record gets a fixed field value and this entry's progressive number,
        ' tying it to the journal record.
        If HasLinkedItems = True Then
            If BatchRunner.OpenLinkedTable(StringTable.GetString2(70), True) = True Then
                Apollo.ApolloAPI.sx_CloseIndexes()
                For W_Idx = 0 To 8
                    If ItemIds(W_Idx) > 0 Then
                        Apollo.ApolloAPI.sx_Go(CInt(ItemIds(W_Idx)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(327312), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(320506), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(wProgressivo)))
                        Apollo.ApolloAPI.sx_Commit()
                    End If
                Next
                Apollo.ApolloAPI.sx_Close()
                LicenseVerifier.RunProcess(AppState.ButtonSelectText, False, False, False)
            End If
        End If

        If Trim(wSottoComp) <> "" Then
            AppHelpers.SaveDocument(CustomerAddress, wSottoComp)
        End If
        ' VAT allocation runs only with an active VAT code and one of the listed prefixes;
        ' wEmissione depends on the first character of AuxiliaryCode. A failed allocation only
        ' shows a message, because the journal records are already committed.
        If Trim(ActiveVatCode) <> "" And (Mid(AccountCodePrefix & Space(4), 1, 4) = StringTable.GetString2(279902) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282200) Or Mid(AccountCodePrefix & Space(4), 1, 3) = StringTable.GetString2(317530) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282214)) Then
            wNumReg = AmountFormatter.FormatNumberText(wProgressivo)
            wDataCompl = Mid(W_DataRegis, 1, 2) & Mid(W_DataRegis, 4, 2) & Mid(W_DataRegis, 7, 4)
            Dim wEmissione As Boolean = False
            If Mid(AuxiliaryCode, 1, 1) = StringTable.GetString2(1474) Then
                wEmissione = True
            End If

            If Not (LedgerUtilities.ApplyAllocation(ActiveVatCode, _keyPrefixes(0), wNumReg, wDataCompl, RoundingAmount, VatAmount, DebitAmount, wEmissione)) Then
                MsgBox("Errore. Registrazione contabile non effettuata con l' elenchi clienti fornitori." & Chr(13) & "Impossibile stampare o andare in prima nota", vbInformation)
            End If
            ' RecalculateBalances receives the account of slot 1 in the last group written.
            bRicalcolo = LedgerUtilities.RecalculateBalances(New String(BUFINI_REG(1).Part1))
        End If
        ' The settlement form reads grid row 2 as it stands after removal and splitting.
        If (AppState.CacheMinutes = 4 Or AppState.IsSecureMode Or AppState.IsReportLocked) And (Mid(AccountCodePrefix & Space(3), 1, 3) = StringTable.GetString2(317530) Or Mid(AccountCodePrefix & Space(4), 1, 4) = StringTable.GetString2(279902) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282200) Or Mid(AccountCodePrefix & Space(5), 1, 5) = StringTable.GetString2(282214)) Then
            Dim W_row As Integer = 2
            Dim Importo_conto_base As String = FlexConti.TextMatrix(W_row, 4)
            wTmp = FlexConti.TextMatrix(W_row, 2)
            Dim Importo_riport As Decimal = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))
            wTmp = FlexConti.TextMatrix(W_row, 3)
            Dim Importo_avere As Decimal = CDec(Val(AmountFormatter.NormalizeDecimalText(wTmp)))

            Dim ximpo As Decimal
            ' The larger of the row's two columns is passed as _decimalValue only when column 4
            ' equals the compared string; otherwise the form keeps its own value.
            ximpo = Importo_riport
            If Importo_avere > Importo_riport Then
                ximpo = Importo_avere
            End If

            Dim wLblVoceCont As String
            wLblVoceCont = FlexConti.TextMatrix(W_row, 4)

            Dim Form As New FlexGridForm
            With Form
                .DocumentType = AccountCodePrefix
                .DocumentCode = wProgressivo
                If Trim(Importo_conto_base) = StringTable.GetString2(327478) Then
                    ._decimalValue = ximpo
                End If
            End With
            ' The dialog is shown only when LoadSettlement reports True; the form is closed either
            ' way.
            If Form.LoadSettlement() = True Then
                Form.ShowDialog()
            End If
            Form.Close()

        End If

        Apollo.ApolloAPI.sx_CloseAll()
        ' Runs after every table is closed, using one entry per written slot with an account.
        LedgerDatabase.UpdateAccountBalances(lstConti, False)

        ' Without a code found by the schedule scan, the box is unchecked and nothing opens.
        ' Otherwise AppState.ProxyPort, read after PostingConfirmDialog closes, chooses the
        ' invoice form set-up.
        If chkScadenzario.Checked = True And chkScadenzario.Visible = True Then
            If Trim(wCodiceCF) = "" Then
                MsgBox("Impossibile vedere lo scadenzario." & Chr(13) & "Registrazione non trovata.", vbInformation)
                chkScadenzario.Checked = False
            Else
                AppState.ScheduleActive = True
                Dim Lcl_Form As New PostingConfirmDialog
                Lcl_Form.ShowDialog()

                ' Set-up 1 turns accounting off, uses DefaultRegistrationCode as the invoice date
                ' and closes the form after the dialog returns.
                If AppState.ProxyPort = 1 Then
                    Dim Lcl_Form1 As New InvoiceEntryForm
                    With Lcl_Form1
                        .AccountingEnabled = False
                        .ForceTotalCalculation = False
                        .txtDatReg.Text = DefaultRegistrationCode
                        .CompanyTypeCode = wTipoCF
                        .txtNumOp.Text = wProgressivo
                        .CustomerCode = ""
                        .ClientCode = wCodiceCF
                        .InvoiceDate = DefaultRegistrationCode
                        .TotalAmount = wImportoCF
                        .OperationDescription = wVocC
                        .CompanyCode = wCodDitta
                        .StatusMessage = StringTable.GetString2(54278)
                        .AllAccounts = True
                        .RefreshDueDates(wProgressivo)
                        .ShowDialog()
                        .Close()
                    End With
                    On Error GoTo 0
                End If
                ' Set-up 2 turns accounting on and uses the document date as the invoice date.
                If AppState.ProxyPort = 2 Then
                    Dim Lcl_Form1 As New InvoiceEntryForm
                    With Lcl_Form1
                        .AccountingEnabled = True
                        .ForceTotalCalculation = False
                        .txtDatReg.Text = DefaultRegistrationCode
                        .CompanyTypeCode = wTipoCF
                        .txtNumOp.Text = wProgressivo
                        .CustomerCode = ""
                        .ClientCode = wCodiceCF
                        .InvoiceDate = W_DataDoc
                        .TotalAmount = wImportoCF
                        .OperationDescription = wVocC
                        .CompanyCode = wCodDitta
                        .StatusMessage = StringTable.GetString2(54278)
                        .AllAccounts = True
                        .RefreshDueDates(wProgressivo)
                        .ShowDialog()
                    End With
                End If
            End If
        End If

        ' DareTest is the debit-side total counted before splitting, used here as both total and
        ' gross amount. wVarCodice is the name read in the compensation check at the start.
        If chkCompensoTerzi.Checked = True Then
            Dim Form As New WithholdingForm

            With Form
                .TotalAmount = DareTest
                .TaxableAmount = Decimal.Zero
                .GrossAmount = DareTest
                .PayeeName = wVarCodice.TrimEnd
                .PayeeCode = W_DataDoc
                .InvoiceNumber = Space(5)
                .AccessCode = StringTable.GetString2(30576)
                .ShowNewRecord()

                ' When Tag holds a form whose Name contains the main-menu name, the dialog is
                ' placed 20 pixels below the top of that menu's top-right panel.
                If Tag Is Nothing = False Then
                    If DirectCast(Tag, System.Windows.Forms.Form).Name.Contains("frm__MainMenu") Then
                        Form.StartPosition = FormStartPosition.Manual
                        Form.Left = My.Forms.frm__MainMenu._TableLayoutPanel_TOP_RIGHT.Left
                        Form.Top = My.Forms.frm__MainMenu._TableLayoutPanel_TOP_RIGHT.Top + 20
                    End If
                End If
                .ShowDialog()
            End With

        End If
        ' In read-only mode one entry, titled with the text shown in mskProgress, is exported
        ' under a name built from AppState.ArchiveKey.
        If AppState.IsReadOnly = True Then
            Dim wArchivio As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
            Dim apo1 As New List(Of FileHelper.RecordEntry)
            Dim Ordine1 As New FileHelper.RecordEntry
            With Ordine1
                .Title = mskProgress.Text
                .Detail = StringTable.GetString2(46)
                .Note = AppState.ArchiveDocumentType
            End With
            apo1.Add(Ordine1)

            FileHelper.ExportRecords(CStr(wArchivio), apo1)
        End If
        ' Reached only after the journal write and every selected follow-up step have run.
        SaveJournalEntries = True
    End Function

End Class
End Namespace
