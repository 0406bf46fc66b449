' Partial form code that rewrites stored invoice numbers and saves rate settings through the sx_
' record calls. Two routines take arrays of invoice numbers and drop the duplicates. For each
' remaining number they open a table chosen by ModeIndex, seek the matching records, and overwrite
' the NUMFT field with the trimmed _txtNumFT text plus a space. A third routine writes the form's
' rate boxes and check boxes into one record, picked by ModeIndex. The sx_ calls act on the table
' opened just before them, and each pass ends with sx_Close.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace Invoicing4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites NUMFT once for each distinct pair of number in ColumnValues and series in
    ''' ColumnKeys. It reports numbers it cannot find, and shows a reminder when more than one
    ''' invoice was found and ShowAllRows is False.
    ''' </summary>
    Private Sub UpdateInvoiceNumbers()
        Dim currentNumber As String
        Dim seekKey As String
        Dim j As Integer
        Dim currentValue As String
        Dim idx As Integer
        Dim lastNum As Integer = 0
        Dim firstProm As Short = 0

        ' Index 0 is never read. Any later entry with the same number and the same series in
        ' ColumnKeys is blanked, so each invoice is updated once.
        For idx = 1 To UBound(ColumnValues)
            ' currentValue is read before the inner loop, so an entry already blanked only blanks
            ' other empty entries, which the second loop skips anyway.
            currentValue = ColumnValues(idx)
            For j = 1 To UBound(ColumnValues)
                If currentValue = ColumnValues(j) And ColumnKeys(idx) = ColumnKeys(j) And idx <> j Then
                    ColumnValues(j) = ""
                End If
            Next
        Next

        For idx = 1 To UBound(ColumnValues)
            If Trim(ColumnValues(idx)) <> "" Then
                ' ModeIndex 1 to 4 picks which table to open; any other value opens nothing here.
                Select Case ModeIndex
                    Case 1
                        Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
                End Select
                ' A series other than ClientNote is found by number and series together in tag 6,
                ' one record per seek; the ClientNote series uses tag 1 and may update several
                ' records.
                If ColumnKeys(idx) <> SessionState.AppState.ClientNote Then
                    ' Val keeps only the leading number and the result is padded to six digits:
                    ' "123" in series "A" gives the key "000123/A", and text with no leading
                    ' digits gives "000000/A".
                    seekKey = Val(ColumnValues(idx)).ToString("000000") & "/" & ColumnKeys(idx)
                    sx_SetOrder(sx_TagArea("6"))
                    If sx_Seek(seekKey) Then
                        ' lastNum counts invoices found, not records changed, and only feeds the
                        ' closing reminder.
                        lastNum += 1
                        If firstProm = 0 Then firstProm = idx
                        ' The field is written and committed at once, before the next entry is
                        ' handled.
                        Call sx_Replace("NUMFT", 1024,
                        ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(_txtNumFT.Text) & " "))
                        sx_Commit()
                    Else
                        ' A missing invoice is only reported; the loop goes on with the next
                        ' entry.
                        MsgBoxOverrides.MsgBox("Fattura numero " & ColumnValues(idx) &
                        " del " & ColumnKeys(idx),
                        MsgBoxStyle.Information, "PROMEMORIA")
                    End If
                Else
                    Call sx_SetOrder(sx_TagArea("1"))
                    If sx_Seek(Val(ColumnValues(idx)).ToString("000000")) Then
                        lastNum += 1
                        If firstProm = 0 Then firstProm = idx
                        ' Tag 1 keeps records with the same NUMFT next to each other. Every
                        ' consecutive record still holding the old number is rewritten, and the
                        ' loop stops at the first different value or at end of file. A rewritten
                        ' record moves in tag 1, so the old number is sought again.
                        Do
                            currentNumber = sx_GetString("NUMFT").Trim
                            If currentNumber = Val(ColumnValues(idx)).ToString("000000") Then
                                Call sx_Replace("NUMFT", 1024,
                                ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(_txtNumFT.Text) & " "))
                                sx_Commit()
                                ' When the new number equals the old one the record does not move
                                ' in tag 1, and seeking the old number would return that same
                                ' record forever, so the loop steps forward instead.
                                If Trim(_txtNumFT.Text) = currentNumber Then
                                    sx_Skip(1)
                                ElseIf Not sx_Seek(currentNumber) Then
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Loop Until sx_Eof()
                    Else
                        MsgBoxOverrides.MsgBox("Fattura numero " & ColumnValues(idx) &
                        " del " & ColumnKeys(idx),
                        MsgBoxStyle.Information, "PROMEMORIA")
                    End If
                End If
            End If
            ' sx_Close runs on every pass, including entries blanked as duplicates, so a table
            ' opened for one entry is not left open for the next.
            Call sx_Close()
        Next
        ' The reminder needs at least two found invoices, and ShowAllRows set to True suppresses
        ' it.
        If lastNum > 1 And ShowAllRows = False Then
            MsgBoxOverrides.MsgBox("Al cliente verranno inviati documenti integrativi per le fatture elencate.",
            MsgBoxStyle.Information, "PROMEMORIA")
        End If

    End Sub

    ''' <summary>
    ''' Same NUMFT rewrite as UpdateInvoiceNumbers, driven by ReferenceNumbers with their series in
    ''' ReferenceSeries, and with different table-opening calls for each ModeIndex.
    ''' </summary>
    Private Sub UpdateReferenceNumbers()
        Dim currentNumber As String
        Dim j As Integer
        Dim currentValue As String
        Dim idx As Integer
        Dim foundCount As Integer = 0
        Dim firstFound As Short = 0
        For idx = 1 To UBound(ReferenceNumbers)
            ' Duplicates are matched on the number alone, ignoring ReferenceSeries, so the same
            ' number in two series is handled once, at its first index.
            currentValue = ReferenceNumbers(idx)
            For j = 1 To UBound(ReferenceNumbers)
                If currentValue = ReferenceNumbers(j) And idx <> j Then
                    ReferenceNumbers(j) = ""
                End If
            Next
        Next

        For idx = 1 To UBound(ReferenceNumbers)
            If Trim(ReferenceNumbers(idx)) <> "" Then
                Select Case ModeIndex
                    Case 1
                        Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    Case 2
                        Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    Case 3
                        Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    Case 4
                        Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                End Select
                If ReferenceSeries(idx) <> SessionState.AppState.ClientNote Then
                Else
                    ' Only entries whose series equals ClientNote reach this tag 1 search, and its
                    ' rewrite loop works like the one in UpdateInvoiceNumbers.
                    Call sx_SetOrder(sx_TagArea("1"))
                    If sx_Seek(Val(ReferenceNumbers(idx)).ToString("000000")) Then
                        foundCount += 1
                        If firstFound = 0 Then firstFound = idx
                        Do
                            currentNumber = sx_GetString("NUMFT").Trim
                            If currentNumber = Val(ReferenceNumbers(idx)).ToString("000000") Then
                                Call sx_Replace("NUMFT", 1024,
                                ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(_txtNumFT.Text) & " "))
                                sx_Commit()
                                ' Stepping with sx_Skip when the old and new numbers match keeps
                                ' the loop from seeking the same record forever.
                                If Trim(_txtNumFT.Text) = currentNumber Then
                                    sx_Skip(1)
                                ElseIf Not sx_Seek(currentNumber) Then
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Loop Until sx_Eof()
                    Else
                        MsgBoxOverrides.MsgBox("Fattura numero " & ReferenceNumbers(idx) &
                        " del " & ReferenceSeries(idx),
                        MsgBoxStyle.Information, "PROMEMORIA")
                    End If
                End If
            End If
            Call sx_Close()
        Next
        ' Unlike UpdateInvoiceNumbers, this reminder ignores ShowAllRows and appears whenever two
        ' or more numbers were found.
        If foundCount > 1 Then
            MsgBoxOverrides.MsgBox("Ricordarsi di inviare al cliente un documento integrativo per i prodotti esclusi!!",
            MsgBoxStyle.Information, "PROMEMORIA")
        End If
    End Sub

    ''' <summary>
    ''' Copies the form's rate boxes and option check boxes into a single record of the table opened
    ''' by OpenReportExtraColumnAGTable, then closes that table.
    ''' </summary>
    Private Sub SaveRatesToRecord()
        Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)
        ' sx_Go positions on ModeIndex, so every field below is written to that one record.
        Call sx_Go(ModeIndex)
        Dim tipoPrev As String
        Dim aliqIva As String
        Dim aliqRitAcc As String
        Dim aliqContrib As String
        Dim aliqRivalsa As String = txtAliqRivalsa.Text
        aliqContrib = txtAliqContrib.Text
        aliqRitAcc = txtAliqRitAcc.Text
        aliqIva = txtAliqIVA.Text
        tipoPrev = "1"
        If optENASARCO.Checked = True Then
            tipoPrev = "0"
        End If

        ' These rates are stored as their raw text, with no trimming or number check; only
        ' ALIQ_RPC and ALIQ_RP below are parsed into numbers.
        Call sx_Replace("ALIQPC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aliqContrib))
        Call sx_Replace("ALIQRPC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aliqRivalsa))
        Call sx_Replace("ALIQRT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aliqRitAcc))
        Call sx_Replace("ALIQ_IVA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aliqIva))
        Call sx_Replace("TIPO_PREV", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tipoPrev))

        ' Each check box maps to a flag field holding "1" when checked and "0" otherwise, so an
        ' indeterminate state also writes "0".
        If chkRivIVA.CheckState = CheckState.Checked Then
            Call sx_Replace("IVACATRIV", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("1"))
        Else
            Call sx_Replace("IVACATRIV", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("0"))
        End If

        If chkRivContrib.CheckState = CheckState.Checked Then
            Call sx_Replace("ENCATPC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("1"))
        Else
            Call sx_Replace("ENCATPC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("0"))
        End If

        If chkRivRit.CheckState = CheckState.Checked Then
            Call sx_Replace("ENCATPR", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("1"))
        Else
            Call sx_Replace("ENCATPR", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("0"))
        End If

        If chkContrIVA.CheckState = CheckState.Checked Then
            Call sx_Replace("IVACATPC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("1"))
        Else
            Call sx_Replace("IVACATPC", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("0"))
        End If
        If chkContriRit.CheckState = CheckState.Checked Then
            Call sx_Replace("IVACATPR", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("1"))
        Else
            Call sx_Replace("IVACATPR", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("0"))
        End If

        If chkTrattContrib.CheckState = CheckState.Checked Then
            Call sx_Replace("SPLITCONT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("1"))
        Else
            Call sx_Replace("SPLITCONT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes("0"))
        End If

        ' Val reads the normalized text with a period as the only decimal point and stops at the
        ' first character it cannot use; empty text gives 0.
        Call sx_PutDouble("ALIQ_RPC",
        Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifContrib.Text)))
        Call sx_PutDouble("ALIQ_RP",
        Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifRivalsa.Text)))
        Call sx_Close()
    End Sub

    ''' <summary>
    ''' Needs a non-blank client name before ImportInvoices runs; a blank or space-only name shows a
    ''' message and nothing is imported.
    ''' </summary>
    Private Sub cmdPromemoria_Click(sender As Object, e As EventArgs) Handles cmdPromemoria.Click
        If Trim(txtCliente.Text) = "" Then
            MsgBoxOverrides.MsgBox("Inserire una ragione sociale.", MsgBoxStyle.Information, "PROMEMORIA")
            Exit Sub
        End If

        Call ImportInvoices()
        ' Focus moves to the invoice grid only after the import returns.
        flexFatture.Focus()

    End Sub

End Class
End Namespace
