' Adds up the amounts typed into six sections of a payment form, each a pair of text-box arrays
' with fixed row counts, and writes each section's two totals, its balance and an overall final
' balance back into read-only boxes. Every amount is read by passing the box text through
' NormalizeDecimalText and then Val. ValidateInputs then checks that each row carrying a nonzero
' amount has its companion code field filled and that the final balance is not negative.
' ValidateInputs reads SaldoFinale.Text rather than recomputing it, so CalculateTotals must run
' first for the balance check to reflect the current amounts.
Namespace BankForms
Partial Friend Class MainForm
  Inherits System.Windows.Forms.Form

#Region "METODI GESTIONE STRUMENTER TELEMATICA"

    '«FUNZIONE DI CALCOLO STAMPE TELEMATICA»
    Private Sub CalculateTotals()
        ' Loop index shared by all six sections; the bounds below assume the arrays hold at least
        ' 6, 4, 4, 4, 3 and 2 boxes respectively.
        Dim i As Short

        ' Each letter pair holds one section's sums: the first from the left-hand array, the
        ' second from the right-hand array, and the section balance is first minus second.
        Dim TotSalA As Object = 0
        Dim TotSalB As Object = 0

        Dim TotSalC As Object = 0
        Dim TotSalD As Object = 0

        Dim TotSalE As Object = 0
        Dim TotSalF As Object = 0

        Dim TotSalG As Object = 0
        Dim TotSalH As Object = 0

        Dim TotSalI As Object = 0
        Dim TotSalL As Object = 0

        Dim TotSalM As Object = 0
        ' Unlike the Object accumulators, TotSalN is Decimal, so each Double returned by Val is
        ' converted to Decimal on every addition.
        Dim TotSalN As Decimal = 0

        'Popolamento sezione: ERARIO C/IVA.
        For i = 0 To 5
            ' Val takes the leading numeric part of the normalized text and yields 0 when there is
            ' none, so blank or non-numeric rows add nothing to the total.
            TotSalA += Val(Formatting.AmountFormatter.NormalizeDecimalText(txtDebito(i).Text))
            TotSalB += Val(Formatting.AmountFormatter.NormalizeDecimalText(txtCredito(i).Text))
        Next

        'Popolamento sezione: INPS DIPENDENTI/PREVIDENZIALI
        For i = 0 To 3
            TotSalC += Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsDebito(i).Text))
            TotSalD += Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsCredito(i).Text))
        Next

        'Popolamento sezione: REGIONI/ENTI LOCALI/ALTRO.
        For i = 0 To 3
            TotSalE += Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniDebito(i).Text))
            TotSalF += Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniCredito(i).Text))
        Next

        ' Popolamento sezione: ENTI PRODUTTORI
        For i = 0 To 3
            TotSalG += Val(Formatting.AmountFormatter.NormalizeDecimalText(ReceiptBoxes(i).Text))
            TotSalH += Val(Formatting.AmountFormatter.NormalizeDecimalText(InvoiceBoxes(i).Text))
        Next

        'Popolamento sezione: INAIL
        For i = 0 To 2
            TotSalI += Val(Formatting.AmountFormatter.NormalizeDecimalText(inailDebito(i).Text))
            TotSalL += Val(Formatting.AmountFormatter.NormalizeDecimalText(inailCredito(i).Text))
        Next

        'Popolamento sezione: ALTRO.
        For i = 0 To 1
            TotSalM += Val(Formatting.AmountFormatter.NormalizeDecimalText(PriceBoxes(i).Text))
            TotSalN += Val(Formatting.AmountFormatter.NormalizeDecimalText(QuantityBoxes(i).Text))
        Next

        txtTotA.Text = Formatting.AmountFormatter.FormatDecimal(TotSalA, 2)
        txtTotB.Text = Formatting.AmountFormatter.FormatDecimal(TotSalB, 2)
        ' Section balance rounded to two decimals, e.g. debits 100.50 and credits 30.25 give
        ' 70.25; credits larger than debits give a negative balance.
        erarioSaldo.Text = Formatting.AmountFormatter.FormatDecimal(Math.Round(TotSalA - TotSalB, 2), 2)

        inpsTotC.Text = Formatting.AmountFormatter.FormatDecimal(TotSalC, 2)
        inpsTotD.Text = Formatting.AmountFormatter.FormatDecimal(TotSalD, 2)
        inpsSaldo.Text = Formatting.AmountFormatter.FormatDecimal(Math.Round(TotSalC - TotSalD, 2), 2)

        regioniTotE.Text = Formatting.AmountFormatter.FormatDecimal(TotSalE, 2)
        regioniTotF.Text = Formatting.AmountFormatter.FormatDecimal(TotSalF, 2)
        regioniSaldoEF.Text = Formatting.AmountFormatter.FormatDecimal(Math.Round(TotSalE - TotSalF, 2), 2)

        entiTotG.Text = Formatting.AmountFormatter.FormatDecimal(TotSalG, 2)
        entiTotH.Text = Formatting.AmountFormatter.FormatDecimal(TotSalH, 2)
        entiSaldoGH.Text = Formatting.AmountFormatter.FormatDecimal(Math.Round(TotSalG - TotSalH, 2), 2)

        inailTotI.Text = Formatting.AmountFormatter.FormatDecimal(TotSalI, 2)
        inailTotL.Text = Formatting.AmountFormatter.FormatDecimal(TotSalL, 2)
        inailSaldoIL.Text = Formatting.AmountFormatter.FormatDecimal(Math.Round(TotSalI - TotSalL, 2), 2)

        altriTotM.Text = Formatting.AmountFormatter.FormatDecimal(TotSalM, 2)
        altriTotN.Text = Formatting.AmountFormatter.FormatDecimal(TotSalN, 2)
        altriSaldoMN.Text = Formatting.AmountFormatter.FormatDecimal(Math.Round(TotSalM - TotSalN, 2), 2)

        ' The final balance is rebuilt by parsing the six balance boxes just written, so it sums
        ' the values as displayed rather than the raw accumulators.
        Dim tmp As Decimal = (Val(Formatting.AmountFormatter.NormalizeDecimalText(erarioSaldo.Text)))

        ' Example: section balances 70.25, -20.00 and four zeros give a final balance of 50.25.
        SaldoFinale.Text = Formatting.AmountFormatter.FormatDecimal(Math.Round(tmp + Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsSaldo.Text)) + Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniSaldoEF.Text)) + Val(Formatting.AmountFormatter.NormalizeDecimalText(entiSaldoGH.Text)) + Val(Formatting.AmountFormatter.NormalizeDecimalText(inailSaldoIL.Text)) + Val(Formatting.AmountFormatter.NormalizeDecimalText(altriSaldoMN.Text)), 2), 2)
    End Sub

    '«FUNZIONI CONTROLLO GENERAZIONE COMUNICAZIONE TELEMATICA»
    Private Function ValidateInputs() As Boolean
        ' Row index for the per-section checks; bounds match the row counts used in
        ' CalculateTotals.
        Dim r As Short

        ' Starts as False so every early Exit Function after a warning reports failure.
        ValidateInputs = False

        'Controllo Compilazione Documento.
        '«SEZ. ERARIO C/IVA».
        For r = 0 To 5
            ' A row with a nonzero amount on either side but a blank code box fails, e.g. debit 10
            ' with an empty txtCodTrib; a row whose amounts are both zero passes even when its
            ' code is blank.
            If (Val(Formatting.AmountFormatter.NormalizeDecimalText(txtDebito(r).Text)) <> 0 Or Val(Formatting.AmountFormatter.NormalizeDecimalText(txtCredito(r).Text)) <> 0) _
                    And Trim(txtCodTrib(r).Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.en_Msg.TELEMATICA_NON_COMPILABILE_SCHEDA_ERARIO, MsgBoxStyle.Information, My.Resources.en_Msg.TITOLO_TELEMATICA)
                Exit Function
            End If
     Next
     'SEZ. INPS
     For r = 0 To 3
            ' Same rule per section, each with its own required box: RemarkBoxes here, then
            ' regioniCodice, HandlingBoxes, SortBoxes and StatusBoxes below.
            If (Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsDebito(r).Text)) <> 0 Or Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsCredito(r).Text)) <> 0) _
               And Trim(RemarkBoxes(r).Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.en_Msg.TELEMATICA_NON_COMPILABILE_SCHEDA_INPS, MsgBoxStyle.Information, My.Resources.en_Msg.TITOLO_TELEMATICA)
                Exit Function
            End If
     Next
     'SEZ.REGIONI.
     For r = 0 To 3
            If (Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniDebito(r).Text)) <> 0 Or Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniCredito(r).Text)) <> 0) _
                      And Trim(regioniCodice(r).Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.en_Msg.TELEMATICA_NON_COMPILABILE_SCHEDA_REGIONI, MsgBoxStyle.Information, My.Resources.en_Msg.TITOLO_TELEMATICA)
                Exit Function
            End If
     Next
     'SEZ.ENTI PRODUTTORI.
     For r = 0 To 3
            If (Val(Formatting.AmountFormatter.NormalizeDecimalText(ReceiptBoxes(r).Text)) <> 0 Or Val(Formatting.AmountFormatter.NormalizeDecimalText(InvoiceBoxes(r).Text)) <> 0) _
                                       And Trim(HandlingBoxes(r).Text) = "" Then
                ' Only the first offending row in section order is reported; later sections are
                ' not checked once one fails.
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.en_Msg.TELEMATICA_NON_COMPILABILE_SCHEDA_ENTI_PRODUTTORI, MsgBoxStyle.Information, My.Resources.en_Msg.TITOLO_TELEMATICA)
                Exit Function
            End If
     Next
     'SEZ.INAIL.
     For r = 0 To 2
            If (Val(Formatting.AmountFormatter.NormalizeDecimalText(inailDebito(r).Text)) <> 0 Or Val(Formatting.AmountFormatter.NormalizeDecimalText(inailCredito(r).Text)) <> 0) _
                                                     And Trim(SortBoxes(r).Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.en_Msg.TELEMATICA_NON_COMPILABILE_SCHEDA_INAIL, MsgBoxStyle.Information, My.Resources.en_Msg.TITOLO_TELEMATICA)
                Exit Function
            End If
     Next
     'SEZ.ALTRO.
     For r = 0 To 1
            If (Val(Formatting.AmountFormatter.NormalizeDecimalText(PriceBoxes(r).Text)) <> 0 Or Val(Formatting.AmountFormatter.NormalizeDecimalText(QuantityBoxes(r).Text)) <> 0) _
               And Trim(StatusBoxes(r).Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.en_Msg.TELEMATICA_NON_COMPILABILE_SCHEDA_ALTRO, MsgBoxStyle.Information, My.Resources.en_Msg.TITOLO_TELEMATICA)
                Exit Function
            End If
     Next

     'SALDO DEVE ESSERE OBBLIGATORIAMENTE >= 0.
     If Val(Formatting.AmountFormatter.NormalizeDecimalText(SaldoFinale.Text)) < 0 Then
         ' Uses the value CalculateTotals last wrote, so a final balance of -5.00 blocks
         ' generation while 0.00 is allowed.
         QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.en_Msg.TELEMATICA_SALDO_NEGATIVO_NON_GENERABILE, MsgBoxStyle.Information, My.Resources.en_Msg.TITOLO_TELEMATICA)
         Exit Function
     End If

        ' Reached only when every row passes and the final balance is zero or positive.
        ValidateInputs = True
    End Function

#End Region

End Class
End Namespace
