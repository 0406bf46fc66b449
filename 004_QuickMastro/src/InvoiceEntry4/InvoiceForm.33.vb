' Keeps the four installment rows of an invoice's payment schedule consistent, where each row has
' a percentage box and an amount box tied to the net total in txtNetto. Leaving a percentage box
' runs RecalculateInstallmentAmounts, which turns every percentage into an amount. Leaving an
' amount box runs RecalculateRatePercentages, which turns every amount back into a percentage.
' Both reject totals that overshoot and push a rounding residue of one to three cents onto the
' largest installment. The other handlers normalize the country code box, reveal attachment
' buttons, and fill or clear the declaration-of-intent fields from a lookup dialog.
Imports System.ComponentModel
Imports Formatting.AmountFormatter
Imports QuickMastro

Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, this stops the attachment click handler below from changing anything; it is only
    ''' read in this part of the class.
    ''' </summary>
    Private _readOnlyMode As Boolean

    ''' <summary>
    ''' Turns the four percentage boxes into amounts of the net total. index is the row the user
    ''' just left; only that row gets its due flag set, and only that row is cleared if the
    ''' percentages overflow. Nothing happens while chkNoScadAliq is ticked.
    ''' </summary>
    Private Sub RecalculateInstallmentAmounts(ByVal index As Integer)
        Dim i As Integer
        Dim rataScad As Decimal
        Dim diffScad As Decimal
        Dim sommaRataScad As Decimal

        Dim IMPRIVC As Decimal
        Dim nettoFT As Decimal
        Dim ENASARCO As Decimal

        IMPRIVC = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtContributi.Text))

        ENASARCO = 0
        If optENASARCO.Checked = True Then
            ENASARCO = IMPRIVC
        End If
        ' Every amount is derived from this net. A zero net makes every amount zero, so diffScad
        ' below is 0 and no adjustment happens.
        nettoFT = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text))


        If Me.chkNoScadAliq.Checked = False Then

            Dim aliqRata0 As Decimal
            Dim aliqRata1 As Decimal
            Dim aliqRata2 As Decimal
            Dim aliqRata3 As Decimal

            aliqRata0 = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata0.Text))
            aliqRata1 = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata1.Text))
            aliqRata2 = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata2.Text))
            aliqRata3 = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata3.Text))

            Dim sommaAliq As Decimal = 0

            sommaAliq += aliqRata0
            sommaAliq += aliqRata1
            sommaAliq += aliqRata2
            sommaAliq += aliqRata3

            ' The edited row's due checkbox is only ever ticked here, never cleared, so setting a
            ' rate back to zero leaves it ticked.
            If index = 0 Then
                If aliqRata0 <> 0 Then
                    chkScade0.Checked = True
                End If
            End If

            If index = 1 Then
                If aliqRata1 <> 0 Then
                    chkScade1.Checked = True
                End If
            End If

            If index = 2 Then
                If aliqRata2 <> 0 Then
                    chkScade2.Checked = True
                End If
            End If

            If index = 3 Then
                If aliqRata3 <> 0 Then
                    chkScade3.Checked = True
                End If
            End If


            ' When the four percentages total more than 100, only the edited row is reset. Its
            ' percentage and amount boxes become 0.00 and its local rate becomes 0, so the loop
            ' below computes that row as zero while the other rows keep their values.
            If sommaAliq > 100 Then
                Call MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(98072), MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))

                If index = 0 Then
                    txtAliqRata0.Text = FormatDecimal(0, 2)
                    txtRataScad0.Text = FormatDecimal(0, 2)
                    aliqRata0 = 0
                End If

                If index = 1 Then
                    txtAliqRata1.Text = FormatDecimal(0, 2)

                    txtRataScad1.Text = FormatDecimal(0, 2)
                    aliqRata1 = 0
                End If

                If index = 2 Then
                    txtAliqRata2.Text = FormatDecimal(0, 2)

                    txtRataScad2.Text = FormatDecimal(0, 2)
                    aliqRata2 = 0
                End If

                If index = 3 Then
                    txtAliqRata3.Text = FormatDecimal(0, 2)
                    txtRataScad3.Text = FormatDecimal(0, 2)
                    aliqRata3 = 0
                End If

            End If

            sommaRataScad = 0

            Dim MaxInd As Integer = 0
            Dim MaxRata As Decimal
            MaxRata = 0

            ' Each amount is the row's percentage of the net, rounded to two decimals. MaxInd and
            ' MaxRata track the first row holding the strictly largest amount, so ties go to the
            ' lower index.
            For i = 0 To 3

                rataScad = 0
                If i = 0 Then
                    rataScad = Math.Round(aliqRata0 * nettoFT / 100, 2)
                    txtRataScad0.Text = FormatDecimal(rataScad, 2)
                End If

                If i = 1 Then
                    rataScad = Math.Round(aliqRata1 * nettoFT / 100, 2)
                    txtRataScad1.Text = FormatDecimal(rataScad, 2)
                End If

                If i = 2 Then
                    rataScad = Math.Round(aliqRata2 * nettoFT / 100, 2)
                    txtRataScad2.Text = FormatDecimal(rataScad, 2)
                End If

                If i = 3 Then
                    rataScad = Math.Round(aliqRata3 * nettoFT / 100, 2)
                    txtRataScad3.Text = FormatDecimal(rataScad, 2)
                End If

                sommaRataScad += rataScad

                If rataScad > MaxRata Then
                    MaxInd = i
                    MaxRata = rataScad
                End If

            Next i

            ' Example: net 100.00 with rates 33.33, 33.33, 33.33 and 0 gives three amounts of
            ' 33.33 summing to 99.99. diffScad is then 0.01, and MaxInd stays 0 because later
            ' equal amounts do not replace it.
            diffScad = Math.Round(nettoFT - sommaRataScad, 2)

            ' Only a gap of 0.01 to 0.03 is treated as rounding and added to the largest amount,
            ' so in the example row 0 becomes 33.34. Larger gaps, such as percentages totalling
            ' less than 100, are left as they are.
            If (Math.Abs(diffScad) > 0) And Math.Abs(diffScad) < 0.04 Then
                If MaxInd = 0 Then
                    txtRataScad0.Text = FormatDecimal(MaxRata + diffScad, 2)
                    ' Re-derives the percentages from the adjusted amounts, so row 0 in the
                    ' example shows 33.34 percent. RecalculateRatePercentages never calls back
                    ' here, and setting Text from code does not raise Validating, so no loop
                    ' arises.
                    RecalculateRatePercentages(0)
                ElseIf MaxInd = 1 Then
                    txtRataScad1.Text = FormatDecimal(MaxRata + diffScad, 2)
                    RecalculateRatePercentages(1)
                ElseIf MaxInd = 2 Then
                    txtRataScad2.Text = FormatDecimal(MaxRata + diffScad, 2)
                    RecalculateRatePercentages(2)
                ElseIf MaxInd = 3 Then
                    txtRataScad3.Text = FormatDecimal(MaxRata + diffScad, 2)
                    RecalculateRatePercentages(3)
                Else
                End If
            Else
            End If
        End If

    End Sub
    ''' <summary>
    ''' Works in the reverse direction, deriving each row's percentage from its amount over the net
    ''' total; index is the row the user just edited. When chkNoScadAliq is ticked, all arithmetic
    ''' is skipped and the method only flags the edited row as due.
    ''' </summary>
    Private Sub RecalculateRatePercentages(ByVal index As Integer)
        Dim i As Object
        Dim newImp As Decimal
        Dim sommaScade As Decimal
        Dim diffScad As Decimal
        Dim MaxRata As Decimal
        Dim MaxInd As Short

        sommaScade = 0
        Dim nettoFT As Decimal
        nettoFT = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text))
        If Me.chkNoScadAliq.Checked = False Then
            ' A zero net total skips the whole block, which also keeps the divisions below from
            ' dividing by zero.
            If nettoFT <> 0 Then

                ' sommaScade first holds the total of all four amounts; inside the loop it is
                ' reused for the single row being converted.
                sommaScade = sommaScade + Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                sommaScade = sommaScade + Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
                sommaScade = sommaScade + Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
                sommaScade = sommaScade + Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))

                ' If the amounts exceed the net, only the edited row is zeroed, shown with three
                ' decimals. The loop then rereads the boxes and so picks up that zero.
                If sommaScade > nettoFT Then
                    Call MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(98170) & txtNetto.Text & Resources2.StringTable.GetString2(98242), MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))

                    If index = 0 Then
                        txtRataScad0.Text = FormatDecimal(0, 3)
                    End If
                    If index = 1 Then
                        txtRataScad1.Text = FormatDecimal(0, 3)
                    End If

                    If index = 2 Then
                        txtRataScad2.Text = FormatDecimal(0, 3)

                    End If

                    If index = 3 Then
                        txtRataScad3.Text = FormatDecimal(0, 3)
                    End If

                End If

                MaxRata = 0
                MaxInd = 0
                Dim sommaAliq As Decimal
                sommaAliq = 0
                For i = 0 To 3
                    newImp = 0
                    If i = 0 Then
                        sommaScade = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                        If sommaScade > 0 Then

                            ' The ratio is rounded to four places before scaling, so percentages
                            ' carry two decimals. For example, amount 50 over net 150 gives
                            ' 0.333333, which rounds to 0.3333 and shows as 33.33. Zero or
                            ' negative amounts show a 0.00 percentage.
                            newImp = Math.Round(sommaScade / nettoFT, 4) * 100
                            txtAliqRata0.Text = FormatDecimal(newImp, 2)
                        Else
                            txtAliqRata0.Text = FormatDecimal(0, 2)
                        End If
                    End If

                    If i = 1 Then
                        sommaScade = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
                        If sommaScade > 0 Then

                            newImp = Math.Round(sommaScade / nettoFT, 4) * 100
                            txtAliqRata1.Text = FormatDecimal(newImp, 2)
                        Else
                            txtAliqRata1.Text = FormatDecimal(0, 2)
                        End If
                    End If

                    If i = 2 Then
                        sommaScade = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
                        If sommaScade > 0 Then

                            newImp = Math.Round(sommaScade / nettoFT, 4) * 100
                            txtAliqRata2.Text = FormatDecimal(newImp, 2)
                        Else
                            txtAliqRata2.Text = FormatDecimal(0, 2)
                        End If
                    End If

                    If i = 3 Then
                        sommaScade = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
                        If sommaScade > 0 Then

                            newImp = Math.Round(sommaScade / nettoFT, 4) * 100
                            txtAliqRata3.Text = FormatDecimal(newImp, 2)
                        Else
                            txtAliqRata3.Text = FormatDecimal(0, 2)
                        End If
                    End If

                    ' sommaAliq accumulates amounts rather than percentages, including zero or
                    ' negative ones, so the check below compares it with the net total.
                    sommaAliq += sommaScade

                    If sommaScade > MaxRata Then
                        MaxInd = i
                        MaxRata = sommaScade
                    End If

                Next i

                ' Applies the same one-to-three-cent rule as RecalculateInstallmentAmounts, but
                ' only the largest amount box is adjusted here. Its percentage box keeps the value
                ' computed in the loop.
                diffScad = Math.Round(nettoFT - sommaAliq, 2)

                If (Math.Abs(diffScad) > 0) And Math.Abs(diffScad) < 0.04 Then
                    If MaxInd = 0 Then
                        txtRataScad0.Text = FormatDecimal(MaxRata + diffScad, 2)
                    ElseIf MaxInd = 1 Then
                        txtRataScad1.Text = FormatDecimal(MaxRata + diffScad, 2)
                    ElseIf MaxInd = 2 Then
                        txtRataScad2.Text = FormatDecimal(MaxRata + diffScad, 2)
                    ElseIf MaxInd = 3 Then
                        txtRataScad3.Text = FormatDecimal(MaxRata + diffScad, 2)
                    Else
                    End If
                Else
                End If
            End If
        End If

        ' With chkNoScadAliq ticked, a non-zero amount in the edited row ticks its due checkbox; a
        ' zero amount leaves the checkbox unchanged.
        If Me.chkNoScadAliq.Checked = True Then
            If index = 0 Then
                If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)) <> 0 Then
                    chkScade0.Checked = True
                End If

            End If
            If index = 1 Then
                If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)) <> 0 Then
                    chkScade1.Checked = True
                End If
            End If

            If index = 2 Then
                If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)) <> 0 Then
                    chkScade2.Checked = True
                End If
            End If

            If index = 3 Then
                If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)) <> 0 Then
                    chkScade3.Checked = True
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the typed percentage with three decimals, then recomputes all amounts. The four
    ''' rate handlers differ only in the box they read and the row index they pass.
    ''' </summary>
    Private Sub OnRate0Validating(sender As Object, e As CancelEventArgs) Handles txtAliqRata0.Validating
        Dim aliq As Decimal
        aliq = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata0.Text))
        Me.txtAliqRata0.Text = FormatDecimal(aliq, 3)
        RecalculateInstallmentAmounts(0)
    End Sub

    Private Sub OnRate1Validating(sender As Object, e As CancelEventArgs) Handles txtAliqRata1.Validating
        Dim aliq As Decimal
        aliq = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata1.Text))
        Me.txtAliqRata1.Text = FormatDecimal(aliq, 3)
        RecalculateInstallmentAmounts(1)
    End Sub

    Private Sub OnRate2Validating(sender As Object, e As CancelEventArgs) Handles txtAliqRata2.Validating
        Dim aliq As Decimal
        aliq = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata2.Text))
        Me.txtAliqRata2.Text = FormatDecimal(aliq, 3)
        RecalculateInstallmentAmounts(2)
    End Sub

    Private Sub OnRate3Validating(sender As Object, e As CancelEventArgs) Handles txtAliqRata3.Validating
        Dim aliq As Decimal
        aliq = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata3.Text))
        Me.txtAliqRata3.Text = FormatDecimal(aliq, 3)
        RecalculateInstallmentAmounts(3)
    End Sub
    ''' <summary>
    ''' Leaving an amount box recomputes every row's percentage. The row index is passed so that an
    ''' overflow resets only that row.
    ''' </summary>
    Private Sub OnInstallmentAmount0Validating(sender As Object, e As CancelEventArgs) Handles txtRataScad0.Validating
        RecalculateRatePercentages(0)
    End Sub

    Private Sub OnInstallmentAmount1Validating(sender As Object, e As CancelEventArgs) Handles txtRataScad1.Validating
        RecalculateRatePercentages(1)
    End Sub

    Private Sub OnInstallmentAmount2Validating(sender As Object, e As CancelEventArgs) Handles txtRataScad2.Validating
        RecalculateRatePercentages(2)
    End Sub

    Private Sub OnInstallmentAmount3Validating(sender As Object, e As CancelEventArgs) Handles txtRataScad3.Validating
        RecalculateRatePercentages(3)
    End Sub
    ''' <summary>
    ''' Accepts IT, ITA, IM or SM in any letter case; any other text, including an empty box, is
    ''' replaced with IT. Accepted text is left as typed, so lower-case input stays lower-case.
    ''' </summary>
    Private Sub OnCeeCodeValidating(sender As Object, e As CancelEventArgs) Handles CeeCodeBox.Validating

        Dim testoCee As String = CeeCodeBox.Text.ToUpper
        Dim bCeePossibili As Boolean
        bCeePossibili = False
        Select Case testoCee
            Case "IT"
                bCeePossibili = True
            Case "ITA"
                bCeePossibili = True
            Case "IM"
                bCeePossibili = True
            Case "SM"
                bCeePossibili = True
        End Select
        If bCeePossibili = False Then
            CeeCodeBox.Text = "IT"
        End If
    End Sub
    ''' <summary>
    ''' Only when CancelOnEscape and _readOnlyMode are both False does the click copy _exportPath
    ''' into _agentCode and show the erase and show buttons. Otherwise it changes nothing.
    ''' </summary>
    Private Sub RefreshAttachmentButtons(sender As Object, e As EventArgs) Handles btnAllegatoAnagrafica.Click
        If CancelOnEscape = False And _readOnlyMode = False Then
            _agentCode = _exportPath
            Me.cmdEraseAllegato.Visible = True
            Me.cmdShowAllegato.Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Opens the declaration dialog as a modal picker for the current customer, then copies the
    ''' chosen declaration's data back into this form's fields.
    ''' </summary>
    Private Sub OnDeclarationClick(sender As Object, e As EventArgs) Handles cmdRicercaIntento.Click
        Dim frmDicInt As New frm_FT_DicIntento

        frmDicInt.pubNumFattura = InvoiceNumberTextBox.Text.Trim
        frmDicInt.pubNumRegFattura = CStr(OperationMode)
        ' Passes characters 9 and 10 of the document date text as the year. For a ten-character
        ' day/month/four-digit-year text, these are the last two digits of the year.
        frmDicInt.pubAnnoFattura = Mid(txtDataDoc.Text, 9, 2)

        Dim codCliente As String

        codCliente = txtCliente.Text

        ' The customer code must be exactly seven characters. Otherwise a message is shown, the
        ' dialog is disposed without being displayed, and nothing else changes.
        If Len(codCliente) = 7 Then
            frmDicInt.cmdSeleziona.Visible = True
            frmDicInt.txtContoCliente.Text = codCliente
            frmDicInt.lblDeskConto.Text = mskDeskConto.Text.TrimEnd
            frmDicInt.lblDeskContoFiltro.Text = mskDeskConto.Text.TrimEnd
        Else
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(114068), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            frmDicInt.Dispose()
            Exit Sub
        End If

        ' The account box is locked so the customer passed in cannot be changed inside the dialog.
        ' pubSelezione is set and the grid is loaded before ShowDialog, which blocks until the
        ' dialog closes.
        frmDicInt.txtContoCliente.Enabled = False

        frmDicInt.pubSelezione = True
        With frmDicInt
            .LoadData(.flexDicIntento)
        End With

        frmDicInt.ShowDialog()

        ' Fields are copied when the dialog returns a non-empty declaration ID or its account
        ' equals this customer code. CustomerCode2 receives the declaration ID, which may be empty
        ' in the second case.
        If frmDicInt.pubID_Dichiarazione <> "" Or frmDicInt.pubCodConto = codCliente Then
            txtDichiarazioneIntento.Text = frmDicInt.pubDichiarazione
            txtDataDichiarazione.Text = frmDicInt.pubDataIniDic
            txtScadenzaDichiarazione.Text = frmDicInt.pubDataScadDic
            txtDichiaraImportoMax.Text = frmDicInt.pubImportoMaxDic
            txtDichiaraUtilizzato.Text = frmDicInt.pubImportoUtilizzato
            txtCodClienteDicInt.Text = frmDicInt.pubCodConto
            CustomerCode2 = frmDicInt.pubID_Dichiarazione
        End If
        ' If any entry in the dialog's cancelled-declarations list satisfies IsSelectedVatCode,
        ' the declaration fields are cleared and the checkbox unticked, as in
        ' ClearDeclarationFields. This runs after the copy above, so it overrides it. The dialog
        ' is disposed on both paths.
        If frmDicInt.pubLstDicCancellate.FindIndex(AddressOf IsSelectedVatCode) >= 0 Then
            txtDichiarazioneIntento.Text = ""
            txtDataDichiarazione.Text = ""
            txtScadenzaDichiarazione.Text = ""
            txtDichiaraImportoMax.Text = ""
            txtDichiaraUtilizzato.Text = ""
            txtCodClienteDicInt.Text = ""
            CustomerCode2 = ""
            chkDichiarazioneIntento.Checked = False
        End If
        frmDicInt.Dispose()

    End Sub

    ''' <summary>
    ''' Empties every declaration-of-intent field, resets CustomerCode2 and unticks the checkbox, so
    ''' no partial declaration data remains.
    ''' </summary>
    Private Sub ClearDeclarationFields(sender As Object, e As EventArgs) Handles cmdClearDicIntento.Click
        txtDichiarazioneIntento.Text = ""
        txtDataDichiarazione.Text = ""
        txtScadenzaDichiarazione.Text = ""
        txtDichiaraImportoMax.Text = ""
        txtDichiaraUtilizzato.Text = ""
        txtCodClienteDicInt.Text = ""
        CustomerCode2 = ""
        chkDichiarazioneIntento.Checked = False
    End Sub

End Class
End Namespace
