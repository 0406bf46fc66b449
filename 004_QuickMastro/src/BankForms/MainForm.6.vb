' Copies the form's text boxes and control arrays into the class's fields and one-based item
' arrays, one section after another, and turns each monetary entry into a padded string on the
' way. Every amount goes through NormalizeDecimalText, then Val, then ReadPaddedValue with the
' format string from resource 60400. Row amounts that parse to zero become empty strings, while
' section totals are always formatted. Each section's balance is split into a sign marker, picked
' from two resource strings, and a padded absolute value. The fields hold whatever the controls
' contained at the latest call.
Namespace BankForms
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single pass over the whole form with no validation. Text fields are copied verbatim, so an
    ''' empty box yields an empty string, and amounts are reduced to what Val can parse.
    ''' </summary>
    Private Sub CollectDeclarationData()
        ' Shared loop counter for every row loop below. The largest bound it reaches is 6.
        Dim y As Short
        ' Identity and header fields are copied untrimmed, so any spaces typed by the user are
        ' kept as they are.
        LastName = txtCognome.Text
        FirstName = txtNome.Text
        FiscalCode = txtCodFiscale.Text
        BirthDate = txtDataNascita.Text
        AltText = txtSesso.Text
        BirthPlace = txtComuneNascita.Text
        BirthProvince = txtProvNascita.Text
        Owner = txtComuneFiscale.Text
        Category = txtProvFiscale.Text
        Location = txtViaFiscale.Text
        _textValue38 = erarioCodUfficio.Text
        _textValue40 = erarioCodAtto.Text
        _textValue42 = txtCodIdentificativo.Text
        _textValue43 = txtCodFiscaleErede.Text
        _textValue46 = txtAnnoNonCoincidente.Text
        _textValue48 = txtCAB.Text
        _textValue45 = txtAgenzia.Text
        _textValue49 = txtProvBanca.Text
        _textValue44 = txtCodBanca.Text
        _textValue50 = txtDataF24.Text
        _textValue47 = txtDelegaIrrevocabile.Text
        ' Val reads only the leading numeric part and returns 0 for empty or non-numeric text. A
        ' blank box or "abc" therefore leaves _textValue51 as "" instead of a padded zero.
        If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtDetrazioneICI.Text)) <> 0 Then
            _textValue51 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtDetrazioneICI.Text)), Resources2.StringTable.GetString2(60400))
        Else
            _textValue51 = ""
        End If
        ' The counter runs from 1 to 6 while the control arrays are zero-based, so target row y
        ' reads control y-1. Element 0 of each target array is not written by this method.
        For y = 1 To 6
            Items11Part01(y) = txtCodTrib(y - 1).Text
        Next y
        For y = 1 To 6
            Items11Part02(y) = txtRate(y - 1).Text
        Next y
        For y = 1 To 6
            Items11Part03(y) = txtAnno(y - 1).Text
        Next y
        For y = 1 To 6
            ' Debit rows are formatted only when nonzero. If the normalized text of txtDebito(2)
            ' is "0" or empty, Items11Part04(3) becomes "", otherwise the parsed number is padded.
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtDebito(y - 1).Text)) <> 0 Then
                Items11Part04(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtDebito(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items11Part04(y) = ""
            End If
        Next y
        For y = 1 To 6
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtCredito(y - 1).Text)) <> 0 Then
                Items11Part05(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtCredito(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items11Part05(y) = ""
            End If
        Next y
        ' Totals skip the zero check, so an empty total box is still passed to ReadPaddedValue as
        ' 0 and produces a formatted value rather than "".
        _textValue02 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotA.Text)), Resources2.StringTable.GetString2(60400))
        _textValue03 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotB.Text)), Resources2.StringTable.GetString2(60400))
        ' Zero counts as non-negative and receives the same marker string as a positive balance.
        ' Only a parsed value below 0 selects the other string.
        If Val(Formatting.AmountFormatter.NormalizeDecimalText(erarioSaldo.Text)) < 0 Then _textValue04 = Resources2.StringTable.GetString2(684) Else _textValue04 = Resources2.StringTable.GetString2(88796)
        ' Stores the balance magnitude, since the sign is carried separately in _textValue04. If
        ' the normalized text is "-12.5", the marker above is string 684 and this field receives
        ' ReadPaddedValue(12.5, …).
        _textValue05 = ReadPaddedValue(Math.Abs(Val(Formatting.AmountFormatter.NormalizeDecimalText(Formatting.AmountFormatter.NormalizeDecimalText(erarioSaldo.Text)))), Resources2.StringTable.GetString2(60400))
        _textValue38 = erarioCodUfficio.Text
        _textValue40 = erarioCodAtto.Text
        ' This section has four rows. Its first five columns are plain text copies with no numeric
        ' handling.
        For y = 1 To 4
            Items11Part06(y) = RemarkBoxes(y - 1).Text
        Next y
        For y = 1 To 4
            Items11Part07(y) = AmountBoxes(y - 1).Text
        Next y
        For y = 1 To 4
            Items11Part08(y) = NoteBoxes(y - 1).Text
        Next y
        For y = 1 To 4
            Items11Part09(y) = CodeBoxes(y - 1).Text
        Next y
        For y = 1 To 4
            Items11Part10(y) = DateBoxes(y - 1).Text
        Next y
        For y = 1 To 4
            ' The debit and credit columns of this section use the same rule: nonzero values are
            ' padded, and zero or unparsable values give "".
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsDebito(y - 1).Text)) <> 0 Then
                Items11Part11(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsDebito(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items11Part11(y) = ""
            End If
        Next y
        For y = 1 To 4
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsCredito(y - 1).Text)) <> 0 Then
                Items11Part12(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsCredito(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items11Part12(y) = ""
            End If
        Next y
        _textValue06 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsTotC.Text)), Resources2.StringTable.GetString2(60400))
        _textValue07 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsTotD.Text)), Resources2.StringTable.GetString2(60400))
        ' The sign and magnitude are split in the same way as the first section's balance, with
        ' _textValue08 as the marker and _textValue09 as the absolute value.
        If Val(Formatting.AmountFormatter.NormalizeDecimalText(inpsSaldo.Text)) < 0 Then _textValue08 = Resources2.StringTable.GetString2(684) Else _textValue08 = Resources2.StringTable.GetString2(88796)
        _textValue09 = ReadPaddedValue(Math.Abs(Val(Formatting.AmountFormatter.NormalizeDecimalText(Formatting.AmountFormatter.NormalizeDecimalText(inpsSaldo.Text)))), Resources2.StringTable.GetString2(60400))

        ' A single loop fills all six columns of each row. The text columns are copied first, then
        ' the two amount columns are formatted or blanked individually.
        For y = 1 To 4
            Items11Part13(y) = regioniCodice(y - 1).Text
            Items11Part14(y) = regioniTributo(y - 1).Text
            Items11Part15(y) = regioniRateazione(y - 1).Text
            Items11Part16(y) = regioniAnno(y - 1).Text
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniDebito(y - 1).Text)) <> 0 Then
                Items11Part17(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniDebito(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items11Part17(y) = ""
            End If
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniCredito(y - 1).Text)) <> 0 Then
                Items11Part18(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniCredito(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items11Part18(y) = ""
            End If
        Next y
        ' The two totals of this section are always formatted, even when they read as 0.
        _textValue10 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniTotE.Text)), Resources2.StringTable.GetString2(60400))
        _textValue11 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniTotF.Text)), Resources2.StringTable.GetString2(60400))
        ' The balance sign selects marker string 684 for negatives and 88796 otherwise, and the
        ' magnitude is stored in _textValue13.
        If Val(Formatting.AmountFormatter.NormalizeDecimalText(regioniSaldoEF.Text)) < 0 Then _textValue12 = Resources2.StringTable.GetString2(684) Else _textValue12 = Resources2.StringTable.GetString2(88796)
        _textValue13 = ReadPaddedValue(Math.Abs(Val(Formatting.AmountFormatter.NormalizeDecimalText(Formatting.AmountFormatter.NormalizeDecimalText(regioniSaldoEF.Text)))), Resources2.StringTable.GetString2(60400))
        ' The first six columns of this four-row section are copied as raw text in one loop. The
        ' remaining columns follow in separate loops.
        For y = 1 To 4
            Items5Part01(y) = HandlingBoxes(y - 1).Text
            Items5Part02(y) = SummaryBoxes(y - 1).Text
            Items5Part03(y) = LedgerBoxes(y - 1).Text
            Items5Part04(y) = TaxBoxes(y - 1).Text
            Items5Part05(y) = ExportBoxes(y - 1).Text
            Items5Part06(y) = ArchiveBoxes(y - 1).Text
        Next y

        For y = 1 To 4
            Items5Part07(y) = ImportBoxes(y - 1).Text
        Next y

        For y = 1 To 4
            Items5Part08(y) = ReportBoxes(y - 1).Text
        Next y

        For y = 1 To 4
            Items5Part09(y) = ShippingBoxes(y - 1).Text
        Next y

        ' Amount columns of this section: a nonzero parsed value is padded, anything that parses
        ' to 0 becomes "".
        For y = 1 To 4
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(ReceiptBoxes(y - 1).Text)) <> 0 Then
                Items5Part10(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(ReceiptBoxes(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items5Part10(y) = ""
            End If
        Next y

        For y = 1 To 4
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(InvoiceBoxes(y - 1).Text)) <> 0 Then
                Items5Part11(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(InvoiceBoxes(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items5Part11(y) = ""
            End If
        Next y
        ' Totals and the balance of this section follow the same pattern, with _textValue16 as the
        ' sign marker and _textValue17 as the magnitude.
        _textValue14 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(entiTotG.Text)), Resources2.StringTable.GetString2(60400))
        _textValue15 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(entiTotH.Text)), Resources2.StringTable.GetString2(60400))
        If Val(Formatting.AmountFormatter.NormalizeDecimalText(entiSaldoGH.Text)) < 0 Then _textValue16 = Resources2.StringTable.GetString2(684) Else _textValue16 = Resources2.StringTable.GetString2(88796)
        _textValue17 = ReadPaddedValue(Math.Abs(Val(Formatting.AmountFormatter.NormalizeDecimalText(Formatting.AmountFormatter.NormalizeDecimalText(entiSaldoGH.Text)))), Resources2.StringTable.GetString2(60400))
        ' This section has three rows, so only indices 1 to 3 of the Items4 arrays are written.
        For y = 1 To 3
            Items4Part01(y) = SortBoxes(y - 1).Text
        Next y
        For y = 1 To 3
            Items4Part02(y) = inailNumero(y - 1).Text
        Next y
        For y = 1 To 3
            Items4Part03(y) = SearchBoxes(y - 1).Text
        Next y
        For y = 1 To 3
            Items4Part04(y) = inailRiferimento(y - 1).Text
        Next y
        For y = 1 To 3
            Items4Part05(y) = FilterBoxes(y - 1).Text
        Next y
        For y = 1 To 3
            ' Debit and credit rows here apply the same nonzero check as the other sections.
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(inailDebito(y - 1).Text)) <> 0 Then
                Items4Part06(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(inailDebito(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items4Part06(y) = ""
            End If
        Next y
        For y = 1 To 3
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(inailCredito(y - 1).Text)) <> 0 Then
                Items4Part07(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(inailCredito(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items4Part07(y) = ""
            End If
        Next y

        ' Totals are always formatted. The balance is split into the marker in _textValue20 and
        ' the magnitude in _textValue21.
        _textValue18 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(inailTotI.Text)), Resources2.StringTable.GetString2(60400))
        _textValue19 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(inailTotL.Text)), Resources2.StringTable.GetString2(60400))
        If Val(Formatting.AmountFormatter.NormalizeDecimalText(inailSaldoIL.Text)) < 0 Then _textValue20 = Resources2.StringTable.GetString2(684) Else _textValue20 = Resources2.StringTable.GetString2(88796)
        _textValue21 = ReadPaddedValue(Math.Abs(Val(Formatting.AmountFormatter.NormalizeDecimalText(Formatting.AmountFormatter.NormalizeDecimalText(inailSaldoIL.Text)))), Resources2.StringTable.GetString2(60400))
        ' The last itemized section has two rows, so only indices 1 and 2 of the Items3 arrays are
        ' set.
        For y = 1 To 2
            Items3Part01(y) = TotalBoxes(y - 1).Text
        Next y
        For y = 1 To 2
            Items3Part02(y) = StatusBoxes(y - 1).Text
        Next y
        For y = 1 To 2
            Items3Part03(y) = ValueBoxes(y - 1).Text
        Next y
        For y = 1 To 2
            Items3Part04(y) = DiscountBoxes(y - 1).Text
        Next y

        For y = 1 To 2
            ' Only these two columns are trimmed, so leading and trailing spaces are removed here
            ' but nowhere else in the method.
            Items3Part05(y) = Trim(TitleBoxes(y - 1).Text)
            Items3Part06(y) = Trim(NameBoxes(y - 1).Text)
        Next y

        For y = 1 To 2
            ' A nonzero parsed value is padded, otherwise "" is stored. The same rule applies to
            ' the next column.
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(PriceBoxes(y - 1).Text)) <> 0 Then
                Items3Part07(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(PriceBoxes(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items3Part07(y) = ""
            End If
        Next y
        For y = 1 To 2
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(QuantityBoxes(y - 1).Text)) <> 0 Then
                Items3Part08(y) = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(QuantityBoxes(y - 1).Text)), Resources2.StringTable.GetString2(60400))
            Else
                Items3Part08(y) = ""
            End If
        Next y
        _textValue22 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(altriTotM.Text)), Resources2.StringTable.GetString2(60400))
        _textValue23 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(altriTotN.Text)), Resources2.StringTable.GetString2(60400))
        _textValue25 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(altriSaldoMN.Text)), Resources2.StringTable.GetString2(60400))
        ' As in the other sections, a balance below 0 picks string 684 and any other value picks
        ' 88796.
        If Val(Formatting.AmountFormatter.NormalizeDecimalText(altriSaldoMN.Text)) < 0 Then _textValue24 = Resources2.StringTable.GetString2(684) Else _textValue24 = Resources2.StringTable.GetString2(88796)
        ' This assignment determines the final content of _textValue25: the absolute value of the
        ' balance, so that, for example, -3 and 3 both pad as 3.
        _textValue25 = ReadPaddedValue(Math.Abs(Val(Formatting.AmountFormatter.NormalizeDecimalText(Formatting.AmountFormatter.NormalizeDecimalText(altriSaldoMN.Text)))), Resources2.StringTable.GetString2(60400))
        ' The overall total is padded with its sign kept, and no separate marker is stored for it.
        ' A negative value is passed to ReadPaddedValue unchanged.
        _textValue41 = ReadPaddedValue(Val(Formatting.AmountFormatter.NormalizeDecimalText(SaldoFinale.Text)), Resources2.StringTable.GetString2(60400))
    End Sub
End Class
End Namespace
