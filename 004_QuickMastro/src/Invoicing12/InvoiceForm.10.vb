' Recalculates the rate columns of one edited row in the FlexFA2 grid, then rebuilds the FlexFV
' summary grid and the two total boxes from the grids' current contents. The first phase runs only
' while a table opened through Data.BatchRunner is available. It looks up the row's code with a
' VatRateForm, and for linked codes it also picks a target row and fills it through an
' AccountLookupForm. Each time a dialog opens, that table is closed first and reopened afterwards.
' The second phase reads FlexFA and FlexFA2 row by row, packs the included rows into FlexFV from
' the top and blanks every remaining row. The totals are then recomputed from the amount and tax
' columns.
Imports Resources2

Namespace Invoicing12
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Returns False whenever it exits early, and True only after both totals are written. CalcTot
    ''' enables the per-row recalculation, nRigCalc selects the row (-1 means the grid's current
    ''' row), and aggiornaPrezzi is not read here.
    ''' </summary>
    Public Function RefreshAssetTotals(Optional ByVal CalcTot As Boolean = False, Optional ByVal nRigCalc As Integer = -1, Optional ByVal aggiornaPrezzi As Boolean = True) As Boolean
        RefreshAssetTotals = False
        Dim imp As Decimal, Percent As Decimal, PercAdd As Decimal, iva As Decimal
        Dim tot As Decimal, IvaDoc As Decimal, impDoc As Decimal
        Dim contaRigo As Integer
        Dim rigoIn As Integer
        Dim rigoFin As Integer
        ' If the table cannot be opened, the whole recalculation phase is skipped, but the summary
        ' and totals below are still rebuilt and the function returns True.
        If Data.BatchRunner.OpenReportTertiaryTable("", True) Then
            If nRigCalc < 0 Then
                nRigCalc = FlexFA2.CurrentCell.RowIndex
            End If
            rigoIn = nRigCalc
            rigoFin = 0

            ' Every row is visited, but only a non-empty row whose index equals nRigCalc is
            ' changed, and only when CalcTot is set.
            For contaRigo = 0 To FlexFA2.RowCount - 1
                If Trim(FlexFA2.TextMatrix(contaRigo, 0)) <> "" Then
                    If CalcTot Then
                        Dim colSc1 As Integer = 3
                        If contaRigo = nRigCalc Then
                            With FlexFA2

                                Dim aliq As String = Trim(UCase(.TextMatrix(contaRigo, colSc1)))
                                If aliq IsNot Nothing AndAlso aliq <> "" Then
                                    Dim descSpesaCollegata As String = ""

                                    ' The linked branch needs the first character to equal the
                                    ' prefix and characters 2 to 3 to read as a number above zero.
                                    ' The prefix followed by 10 qualifies, while the prefix
                                    ' followed by 00 or by letters falls to the ordinary branch
                                    ' below. Padding with spaces keeps Mid from failing on short
                                    ' codes.
                                    If Mid(aliq & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(aliq & Space(2), 2, 2)) > 0 Then
                                        Dim codiceSerie As String = Mid(aliq & Space(6), 2, 5)
                                        codiceSerie = Replace(codiceSerie, StringTable.GetString2(1308), StringTable.GetString2(480))

                                        ' The hidden form first tries to resolve the code on its
                                        ' own. The dialog opens only when PopulateForm leaves the
                                        ' sentinel description in place, meaning no match was
                                        ' found.
                                        Dim FEsel1 As New App.VatDetails.VatRateForm
                                        FEsel1.SkipUnmatchedItems = True
                                        FEsel1.Visible = False
                                        FEsel1.IsClosing = False
                                        FEsel1.SelectedCode = Trim(codiceSerie)
                                        FEsel1.SelectedDescription = StringTable.GetString2(30560)
                                        FEsel1.CurrentFilter = Trim(ContextCode)
                                        FEsel1.PopulateForm()
                                        If FEsel1.SelectedDescription = StringTable.GetString2(30560) Then
                                            FEsel1.ShowDialog()

                                        End If
                                        FEsel1.Dispose()

                                        ' Linked codes are accepted only on rows 0 to 7. Like the
                                        ' next two guards, this one closes the table before
                                        ' showing its message, clears column 3, moves input back
                                        ' to column 3 and returns False.
                                        If contaRigo > 7 Then
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()
                                            Dim MsgBox1 As New Dialogs.MessageDialog
                                            MsgBox1.lblTesto.Text = StringTable.GetString2(487866)
                                            MsgBox1.ShowDialog()

                                            FlexFA2.TextMatrix(contaRigo, 3) = StringTable.GetString2(480)
                                            FlexFA2.NextCurrentCol = 3
                                            Exit Function

                                        End If


                                        ' Blocks linked codes in secure mode when the first three
                                        ' characters of ContextCode match a given value.
                                        If SessionState.AppState.IsSecureMode And Mid(ContextCode & Space(3), 1, 3) = StringTable.GetString2(332372) Then

                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            Dim MsgBox1 As New Dialogs.MessageDialog
                                            MsgBox1.lblTesto.Text = StringTable.GetString2(487956)
                                            MsgBox1.ShowDialog()

                                            FlexFA2.TextMatrix(contaRigo, 3) = StringTable.GetString2(480)
                                            FlexFA2.NextCurrentCol = 3
                                            Exit Function
                                        End If


                                        ' Blocks linked codes while the report is locked or the
                                        ' session is connected.
                                        If SessionState.AppState.IsReportLocked Or SessionState.AppState.IsConnected Then
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                            Apollo.ApolloAPI.sx_Close()

                                            Dim MsgBox1 As New Dialogs.MessageDialog
                                            MsgBox1.lblTesto.Text = StringTable.GetString2(488150)
                                            MsgBox1.ShowDialog()

                                            FlexFA2.TextMatrix(contaRigo, 3) = StringTable.GetString2(480)
                                            FlexFA2.NextCurrentCol = 3
                                            Exit Function
                                        End If

                                        ' Row 8 being filled means linked rows already exist. The
                                        ' count includes the edited row itself, since the loop
                                        ' covers rows 0 to 7, where linked rates are allowed.
                                        Dim riga_nuova As Integer = 0


                                        'conto le righe COMPILATE
                                        If Len(Trim(FlexFA2.TextMatrix(8, 0))) > 0 Then
                                            'piene
                                            Dim contaRighePiene As Integer = 0
                                            ' Counts rows 0 to 7 whose column 3 holds a valid
                                            ' linked code, using the same test as the branch
                                            ' condition. The edited row is one of them, so the
                                            ' count is at least 1.
                                            For contaRighePerContarLePiene As Integer = 7 To 0 Step -1
                                                Dim comm As String = Trim(UCase(FlexFA2.TextMatrix(contaRighePerContarLePiene, 3)))
                                                If Mid(comm & Space(1), 1, 1) = StringTable.GetString2(342) And Val(Mid(comm & Space(2), 2, 2)) > 0 Then
                                                    contaRighePiene += 1
                                                End If
                                            Next
                                            ' The target row is placed upward from row 8. A count
                                            ' of 1 gives row 8, and a count of 3 gives row 6. A
                                            ' count of 5 gives 4, which falls below 5, so the code
                                            ' shows a message and falls back to row 8.
                                            riga_nuova = 9 - contaRighePiene
                                            If riga_nuova < 5 Then
                                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488308), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                                riga_nuova = 8
                                            Else
                                                'associo la descrizione COLLEGATA alla spesa di cui desidero la descrizione oggetto collegata 
                                                descSpesaCollegata = Trim(FlexFA2.TextMatrix(contaRigo, 0))

                                            End If
                                        Else
                                            'vuote
                                            riga_nuova = 8
                                            ' When row 8 is empty, it becomes the target and takes
                                            ' column 1 of the edited row.
                                            FlexFA2.TextMatrix(riga_nuova, 1) = FlexFA2.TextMatrix(contaRigo, 1)
                                        End If
                                        ' Both the edited row and the target row get the same
                                        ' column 4 marker. The target row's column 3 gets the code
                                        ' that the ordinary branch and the summary loop recognise.
                                        FlexFA2.TextMatrix(contaRigo, 4) = StringTable.GetString2(488440)
                                        FlexFA2.TextMatrix(riga_nuova, 4) = StringTable.GetString2(488440)
                                        FlexFA2.TextMatrix(riga_nuova, 3) = StringTable.GetString2(386244)
                                        FlexFA2.TextMatrix(riga_nuova, 2) = StringTable.GetString2(31134)

                                        Dim imp_riga As Decimal = Math.Round(Decimal.Zero, 2)

                                        ' The target amount is the edited row's amount times the
                                        ' two digits after the prefix. For example, 10 and 250.00
                                        ' give 25.000, which is rounded to three places before
                                        ' RoundAmount is applied.
                                        If UCase(Mid(.TextMatrix(contaRigo, 3), 1, 1)) = StringTable.GetString2(342) Then
                                            'calcolo l'imponibile
                                            Dim perc As Decimal = Val(Mid(.TextMatrix(contaRigo, 3), 2, 2))
                                            Dim imp_prec As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(contaRigo, 2)))
                                            Dim imp_nuo As Decimal = CDbl(Math.Round(perc / 100 * imp_prec, 3))
                                            imp_riga = AmountTools.AppHelpers.RoundAmount(imp_nuo)
                                        End If

                                        ' Replaces the placeholder written to column 2 of the
                                        ' target row just above.
                                        FlexFA2.TextMatrix(riga_nuova, 2) = Formatting.AmountFormatter.FormatDecimal(imp_riga, 2)
                                        Dim DescSpesaSanitaria As Object = descSpesaCollegata

                                        ' The lookup key is the edited row's description, or
                                        ' FallbackDescription for one SourceKey value. If the
                                        ' value read through CallByName is empty, the description
                                        ' of row 0 is used instead.
                                        If SourceKey = StringTable.GetString2(16796) Then
                                            DescSpesaSanitaria = FallbackDescription
                                        End If
                                        If CallByName(DescSpesaSanitaria, StringTable.GetString2(488788), CallType.Get) = "" Then DescSpesaSanitaria = Trim(FlexFA2.TextMatrix(0, 0))

                                        ' The table is closed while the account lookup runs and
                                        ' reopened after it.
                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Close()

                                        Dim FA As New AccountLookup.AccountLookupForm

                                        ' SessionState carries the search into AccountLookupForm
                                        ' and carries the result back. CurrentCode goes in, and
                                        ' CurrentCode and CurrentDescription are read afterwards.
                                        SessionState.AppState.CurrentCode = CStr(DescSpesaSanitaria)
                                        SessionState.AppState.CurrentDescription = StringTable.GetString2(30560)
                                        SessionState.AppState.ViaProvenienzaVs5 = True
                                        SessionState.AppState.ru_Riga = StringTable.GetString2(46092)
                                        SessionState.AppState.ru_Tipo = StringTable.GetString2(16796)
                                        SessionState.AppState.ru_DaRig = StringTable.GetString2(44972)
                                        SessionState.AppState.ru_Clausola = StringTable.GetString2(45954)
                                        SessionState.AppState.ru_CodArr = StringTable.GetString2(46104)
                                        SessionState.AppState.rimbor_ru_AziOrigine = StringTable.GetString2(46098)
                                        SessionState.AppState.ru_Utente = StringTable.GetString2(45960)
                                        SessionState.AppState.rua_pegTipoDoc = StringTable.GetString2(16802)

                                        FA.ActionCode = ""

                                        ' The dialog appears only when the automatic lookup
                                        ' returns an empty string and the description still holds
                                        ' the sentinel, meaning no automatic match was made.
                                        If FA.LookupItemCode(StringTable.GetString2(1580)) = "" Then
                                            If SessionState.AppState.CurrentDescription = StringTable.GetString2(30560) Then
                                                SessionState.AppState.CurrentCode = CStr(DescSpesaSanitaria)
                                                FA.ShowDialog(Me)
                                            End If
                                        End If

                                        FA.Close()
                                        FA.Dispose()
                                        ' If the table cannot be reopened, the function returns
                                        ' False and the marks already written to the target row
                                        ' stay in place.
                                        If Not Data.BatchRunner.OpenReportTertiaryTable("", True) Then
                                            Exit Function
                                        End If

                                        descSpesaCollegata = SessionState.AppState.CurrentCode

                                        ' Whatever the lookup left in SessionState fills the
                                        ' target row's code and description, even when the dialog
                                        ' was cancelled.
                                        .TextMatrix(riga_nuova, 0) = SessionState.AppState.CurrentCode
                                        .TextMatrix(riga_nuova, 1) = SessionState.AppState.CurrentDescription

                                        Call Me.RecalculateSecondGridRow(contaRigo, riga_nuova)

                                    ElseIf Mid(aliq & Space(1), 1, 3) <> StringTable.GetString2(386244) Then
                                        Dim ValoreAccanto5eur As String = .TextMatrix(contaRigo, 5)
                                        ' A given four-character value in column 5 is cleared
                                        ' whenever a new code is entered.
                                        If Mid(ValoreAccanto5eur, 1, 4) = StringTable.GetString2(483160) Then
                                            .TextMatrix(contaRigo, 5) = StringTable.GetString2(480) 'qualificazione rapporto sp.san.
                                        End If

                                        aliq = Replace(aliq, StringTable.GetString2(1308), StringTable.GetString2(480))


                                        ' Unlike the linked branch, this form is created without
                                        ' SkipUnmatchedItems.
                                        Dim fep1 As New App.VatDetails.VatRateForm
                                        fep1.Visible = False
                                        fep1.IsClosing = False
                                        fep1.SelectedCode = Trim(aliq)
                                        fep1.SelectedDescription = StringTable.GetString2(30560)
                                        fep1.CurrentFilter = Trim(ContextCode)
                                        fep1.PopulateForm()

                                        If fep1.SelectedDescription = StringTable.GetString2(30560) Then
                                            fep1.ShowDialog()
                                        End If

                                        ' The selected code and description are copied out before
                                        ' the form is disposed.
                                        Dim aliquota As String = fep1.SelectedCode
                                        Dim prezzo As String = fep1.SelectedDescription
                                        fep1.Close()
                                        fep1.Dispose()
                                        ' A code starting with the rejected character is refused
                                        ' twice: once as typed in the grid and once as returned by
                                        ' the form. The second check also empties the values that
                                        ' are written back.
                                        If UCase(Mid(.TextMatrix(contaRigo, 3), 1, 1)) = StringTable.GetString2(46) Then
                                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488464), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                            FlexFA2.TextMatrix(contaRigo, 3) = StringTable.GetString2(480)
                                            FlexFA2.TextMatrix(contaRigo, 4) = StringTable.GetString2(480)
                                        End If


                                        If Mid(aliquota, 1, 1) = StringTable.GetString2(46) Then
                                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(488940), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                            aliquota = ""
                                            prezzo = ""
                                        End If

                                        .TextMatrix(contaRigo, 3) = aliquota

                                        ' A code that reads as zero is treated as a
                                        ' description-only code. Column 4 shows its description
                                        ' cut to 11 characters instead of a tax amount.
                                        If Val(aliquota) = 0 Then
                                            .TextMatrix(contaRigo, 4) = Mid(prezzo & Space(11), 1, 11).TrimEnd 'non lo formatto
                                        Else
                                            ' The tax is truncated to tenths before it is divided
                                            ' by 100. For example, rate 22 on 10.37 gives 228.14,
                                            ' which truncates to 228.1 and then becomes 2.281
                                            ' before RoundAmount is applied.
                                            Dim gfdf As Decimal = CDec(Fix(Val(aliquota) * CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(contaRigo, 2)))) * 10)) / 10
                                            Dim imp_iva As Decimal = CDbl(Math.Round(gfdf / 100, 3))

                                            .TextMatrix(contaRigo, 4) = Formatting.AmountFormatter.FormatDecimal(AmountTools.AppHelpers.RoundAmount(imp_iva), 2)
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    End If
                End If
            Next
            ' Closes the table after the loop so it is not left open on the normal path.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()
        End If

        ' s is the next free row in FlexFV. It never exceeds Crg, so blanking row Crg below cannot
        ' erase a row that has already been packed.
        Dim s As Integer = 0
        Dim importoSpesaSanitaria As Decimal = Decimal.Zero
        Dim perc_iva As Decimal = Decimal.Zero
        Dim epuipmnet As Decimal = Decimal.Zero




        ' FlexFA, FlexFA2 and FlexFV are indexed by the same row number, so FlexFA2 and FlexFV
        ' need at least FlexFA.RowCount rows.
        For Crg As Integer = 0 To FlexFA.RowCount - 1
            Dim imponibile_riga As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexFA2.TextMatrix(Crg, 2)))
            Dim aliquota_riga_string As String = Trim(UCase(FlexFA2.TextMatrix(Crg, 3)))
            Dim imposta_riga As Decimal = Decimal.Zero


            If aliquota_riga_string IsNot Nothing AndAlso aliquota_riga_string <> "" Then

                ' A code starting with the marker is emptied, so that row is left out of the
                ' summary.
                If aliquota_riga_string.ToUpper.StartsWith(StringTable.GetString2(386244)) Then aliquota_riga_string = "" 'qualificazione rapporto sp.san.

                ' Tax applies only to linked codes. Every prefix character is stripped before Val
                ' runs, so amount 100.00 with rate 22 gives 22.00. Any other non-empty code stays
                ' included, but its tax is zero.
                If aliquota_riga_string.ToUpper.StartsWith(StringTable.GetString2(342)) Then
                    aliquota_riga_string = aliquota_riga_string.Replace(StringTable.GetString2(342), "")
                    Dim aliquota_riga_valore As Decimal = Val(aliquota_riga_string)
                    imposta_riga = Math.Round(imponibile_riga * (aliquota_riga_valore / 100), 2)
                End If




            Else
                aliquota_riga_string = ""
            End If

            ' A row is included only when FlexFA column 7 reads -1 and the row still has a code.
            If Val(FlexFA.TextMatrix(Crg, 7)) = -1 And aliquota_riga_string <> "" Then
                importoSpesaSanitaria += imponibile_riga
                epuipmnet += imposta_riga


                FlexFV.TextMatrix(s, 2) = (Formatting.AmountFormatter.FormatDecimal(imponibile_riga, 2))
                FlexFV.TextMatrix(s, 3) = aliquota_riga_string
                FlexFV.TextMatrix(s, 4) = (Formatting.AmountFormatter.FormatDecimal(imposta_riga, 2))

                FlexFV.TextMatrix(s, 6) = FlexFA2.TextMatrix(Crg, 6)


                ' Only row 0, or a row whose FlexFA column 0 has text, gets the blank cell value
                ' and the category name. Other included rows get empty cells in columns 0 and 1.
                If Trim(FlexFA.TextMatrix(Crg, 0)) <> "" Or Crg = 0 Then
                    FlexFV.TextMatrix(s, 0) = BlankCellValue
                    ' CategoryName is kept in a field, so the record lookup runs at most once
                    ' while that field is non-empty.
                    If CategoryName = "" Then

                        If Data.BatchRunner.OpenReportTertiaryTable("", True) Then

                            Dim VecchiDesc As String = BlankCellValue
                            Dim codicePrimario As String = VecchiDesc
                            Dim Giapresente As String = ""
                            CodeUtils.RecordLookup.FindRecord(VecchiDesc, codicePrimario, Giapresente, True)


                            ' The category name is taken from whatever Giapresente holds after
                            ' FindRecord returns.
                            CategoryName = Giapresente

                            Apollo.ApolloAPI.sx_Close()
                        End If
                    End If

                    FlexFV.TextMatrix(s, 1) = CategoryName

                Else
                    FlexFV.TextMatrix(s, 0) = StringTable.GetString2(480)
                    FlexFV.TextMatrix(s, 1) = StringTable.GetString2(480)
                End If
                s += 1


            Else
                ' Rows that are not included are blanked at their own index. Later packed rows may
                ' overwrite them.
                BlankSummaryRow(Crg)
            End If

        Next

        ' Clears every row after the last packed one, so rows left from an earlier run do not
        ' remain.
        For Crg As Integer = s To FlexFA.RowCount - 1
            BlankSummaryRow(Crg)
        Next

        ' The summary total is taxable amount plus tax for the included rows only.
        tot = epuipmnet + importoSpesaSanitaria
        Me.txtTotFV.Text = Formatting.AmountFormatter.FormatDecimal(tot, 2)




        tot = 0
        IvaDoc = 0

        For crgRiga As Integer = 0 To FlexFA.RowCount - 1
            impDoc = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(crgRiga, 2))), 2)
            iva = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(crgRiga, 4))), 2)               '  questa funzione serve a prendere il num puro dentro la casella anche se addizionali carattere strani verso sinistra
            IvaDoc = Math.Round(IvaDoc + impDoc + iva, 2)
        Next

        ' The FlexFA2 total sums columns 2 and 4 on every row, each rounded to two places, with
        ' the running total rounded again after each addition.
        For crgRiga As Integer = 0 To FlexFA2.RowCount - 1
            imp = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexFA2.TextMatrix(crgRiga, 2))), 2)
            iva = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(FlexFA2.TextMatrix(crgRiga, 4))), 2)
            tot = Math.Round(tot + imp + iva, 2)
        Next
        Me.txtTotFA2.Text = Formatting.AmountFormatter.FormatDecimal(tot, 2)

        RefreshAssetTotals = True
    End Function

    ''' <summary>
    ''' Resets the amount and tax columns and the text columns of one summary row, and copies column
    ''' 6 from FlexFA. Column 0 is not changed here.
    ''' </summary>
    Private Sub BlankSummaryRow(ByVal row As Integer)
        FlexFV.TextMatrix(row, 1) = StringTable.GetString2(480)
        FlexFV.TextMatrix(row, 2) = StringTable.GetString2(31134)
        FlexFV.TextMatrix(row, 3) = StringTable.GetString2(480)
        FlexFV.TextMatrix(row, 4) = StringTable.GetString2(31134)
        FlexFV.TextMatrix(row, 5) = StringTable.GetString2(480)
        FlexFV.TextMatrix(row, 6) = FlexFA.TextMatrix(row, 6)
    End Sub


End Class

End Namespace
