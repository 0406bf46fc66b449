' Writes the current invoice number into database records linked to the invoice's rows, and stores
' the form's rate texts and flags. The three row routines walk their arrays from index 1, open a
' table chosen by OperationMode (1 to 4), seek each row's key, write into the WTX field and close
' the table before the next row. The ticket and rate routines first blank duplicate keys in place,
' then count the rows whose key was found and warn when more than one matched.
' SaveInvoiceDocuments switches the shared ClientNote and vstCodMaga session values row by row and
' restores them with a final setup call. The Next button imports invoices only when a client code
' is filled in.
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides
Imports QuickMastro.mdIVA

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks the document records of each row with the invoice number. When a row's amount value
    ''' differs from the current ClientNote, the session values are switched and the file setup is
    ''' rerun before that row's records are checked.
    ''' </summary>
    Private Sub SaveInvoiceDocuments()
        Dim vvAppoi As Integer
        Dim vvRisorsa As String
        Dim vvEsiste As Boolean
        ' Captured before the loop changes ClientNote; it is used both in the text written to each
        ' record and in the final restore.
        Dim vvUltimo As String = SessionState.AppState.ClientNote
        Dim vvLetto As String
        ' Index 0 is never read; rows start at 1.
        For vvAppoi = 1 To UBound(_rowCodes)
            vvEsiste = False
            If Trim(_rowCodes(vvAppoi)) <> "" Then
                ' The setup reruns only when this row's string differs from the current
                ' ClientNote. The value stored is the Val of the amount formatted with FSO, not
                ' the raw text.
                If _documentAmounts(vvAppoi) <> SessionState.AppState.ClientNote Then
                    SessionState.AppState.ClientNote = Val(_documentAmounts(vvAppoi)).ToString(FSO)
                    SessionState.AppState.vstCodMaga = SessionState.AppState.ClientNote
                    FileServices.FileSetup.rll_setfile()
                End If
                '------------------------------------
                'verifica l'esistenza del file
                '------------------------------------
                If Dir(SessionState.AppState.ReportDestinationText, FileAttribute.Archive) = "" Then
                    MsgBox(STD0185 + _rowCodes(vvAppoi) + STD0145 + _documentAmounts(vvAppoi), MsgBoxStyle.Information, STD0057)
                    ' Despite its name, the flag is set when the file is missing, so the row is
                    ' skipped below after the message.
                    vvEsiste = True
                End If
                If Not vvEsiste Then
                    ' An OperationMode outside 1 to 4 opens no table here.
                    Select Case OperationMode
                        Case 1
                            Data.BatchRunner.OpenReportExtraColumnADTable(Resources2.StringTable.GetString2(70), True)
                        Case 2
                            Data.BatchRunner.AcquireOrderLock(Resources2.StringTable.GetString2(70))
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnAPTable(Resources2.StringTable.GetString2(70), True)
                        Case 4
                            Data.BatchRunner.RunScanSequence(Resources2.StringTable.GetString2(70), True)
                    End Select
                    ' The key is the code passed through Val and formatted with RIS. Val stops at
                    ' the first character it can't read, so "12" and "12x" give the same key.
                    If sx_Seek(Val(_rowCodes(vvAppoi)).ToString(RIS)) <> 0 Then
                        vvRisorsa = Val(_rowCodes(vvAppoi)).ToString(RIS)
                        ' The records read after the seek are taken in the current order. Each
                        ' record whose key matches is rewritten, and the loop stops at the first
                        ' mismatch or at end of file.
                        Do Until sx_Eof <> 0
                            vvLetto = sx_GetString(FLD_DTT_CodCausale).Trim
                            If vvLetto = vvRisorsa Then
                                ' The text joins the trimmed invoice number, resource string 684
                                ' and the ClientNote captured on entry, not the per-row value set
                                ' above.
                                sx_Replace(WTX, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberTextBox.Text) + Resources2.StringTable.GetString2(684) + vvUltimo))
                                sx_Commit()
                            Else
                                Exit Do
                            End If
                            sx_Skip(1)
                        Loop
                        ' This commit runs after the loop even when the first record read already
                        ' mismatched.
                        sx_Commit()
                    Else
                        ' A failed seek shows the same message as a missing file.
                        MsgBox(STD0185 + _rowCodes(vvAppoi) + STD0145 + _documentAmounts(vvAppoi), MsgBoxStyle.Information, STD0057)
                    End If
                    ' The table is closed only for rows that reached the open above.
                    sx_Close()
                End If

            End If
        Next
        '------------------------------
        'resetta le variabili globali
        '------------------------------
        SessionState.AppState.ClientNote = vvUltimo
        ' Restoring the entry value and rerunning the setup returns the session to its state from
        ' before the method.
        SessionState.AppState.vstCodMaga = SessionState.AppState.ClientNote
        FileServices.FileSetup.rll_setfile()
    End Sub

    ''' <summary>
    ''' Writes the invoice number into ticket records. Each distinct code and marker pair is looked
    ''' up, and the number of rows found decides whether a warning is shown.
    ''' </summary>
    Private Sub SaveTicketRows()
        Dim vvColl As String
        Dim vvLetto As String
        Dim vvPosio As Integer
        Dim vvAppoi As Integer
        Dim vvTrovati As Integer = 0
        Dim vvPrimo As Short = 0
        '--------------------------------------------------------------------------------
        'elimina i doppioni dal vettore
        '--------------------------------------------------------------------------------
        For vvPosio = 1 To UBound(_codeValues)
            ' Duplicates are blanked in place, keeping the first occurrence. A later row with the
            ' same code and the same marker is dropped, while the arrays keep their positions.
            vvLetto = _codeValues(vvPosio)
            ' Every pair is compared. With codes ("12","12","7") and markers ("A","A","B"), index
            ' 2 is blanked; with markers ("A","B","B"), both "12" rows are kept. The comparison is
            ' on raw strings, so "12" and "012" both survive, although the Val-based lookups below
            ' turn them into the same key.
            For vvAppoi = 1 To UBound(_codeValues)
                If vvLetto = _codeValues(vvAppoi) And _codeMarkers(vvPosio) = _codeMarkers(vvAppoi) And vvPosio <> vvAppoi Then
                    _codeValues(vvAppoi) = ""
                End If
            Next
        Next
        ' Only the codes that survived deduplication and are not blank are processed.
        For vvAppoi = 1 To UBound(_codeValues)
            If Trim(_codeValues(vvAppoi)) <> "" Then

                Select Case OperationMode
                    Case 1
                        Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
                End Select
                ' A marker that differs from ClientNote selects one record by a combined key in
                ' the Ordini_Cliente order. An equal marker rewrites every record under the code
                ' in the Clienti_Codice order.
                If _codeMarkers(vvAppoi) <> SessionState.AppState.ClientNote Then
                    ' The combined key is the RIS-formatted code, the SFS separator, then the
                    ' marker.
                    vvColl = (Val(_codeValues(vvAppoi)).ToString(RIS) + SFS + _codeMarkers(vvAppoi))
                    sx_SetOrder(sx_TagArea(Ordini_Cliente))
                    If sx_Seek(vvColl) <> 0 Then
                        ' vvTrovati counts rows found, not records rewritten.
                        vvTrovati = vvTrovati + 1
                        If vvPrimo = 0 Then
                            vvPrimo = CShort(vvAppoi)
                        End If
                        ' Only the first record matching the combined key gets the trimmed invoice
                        ' number followed by a tab.
                        sx_Replace(WTX, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberTextBox.Text) + vbTab))
                        sx_Commit()
                    Else
                        MsgBox(STD0155 + _codeValues(vvAppoi) + STD0145 + _codeMarkers(vvAppoi), MsgBoxStyle.Information, STD0057)
                    End If

                Else

                    sx_SetOrder(sx_TagArea(Clienti_Codice))
                    If sx_Seek(Val(_codeValues(vvAppoi)).ToString(RIS)) <> 0 Then
                        vvTrovati = vvTrovati + 1
                        If vvPrimo = 0 Then
                            vvPrimo = CShort(vvAppoi)
                        End If
                        ' Stops when the key read no longer matches the code, when a repeat seek
                        ' fails, or at end of file.
                        Do
                            vvLetto = sx_GetString(FLD_DTT_CodCausale).Trim
                            If vvLetto <> Val(_codeValues(vvAppoi)).ToString(RIS) Then
                                Exit Do
                            Else
                                sx_Replace(WTX, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberTextBox.Text) + vbTab))
                                sx_Commit()
                                ' A rewritten record moves in the tag, so the old number is sought again.
                                If Trim(InvoiceNumberTextBox.Text) = vvLetto Then
                                    ' When the invoice number equals the key just read, the cursor
                                    ' steps forward. Otherwise the key is sought again and the
                                    ' loop ends once nothing is found.
                                    sx_Skip(1)
                                ElseIf sx_Seek(vvLetto) = 0 Then
                                    Exit Do
                                End If
                                If sx_Eof <> 0 Then
                                    Exit Do
                                End If
                            End If
                        Loop
                    Else
                        MsgBox(STD0155 + _codeValues(vvAppoi) + STD0145 + _codeMarkers(vvAppoi), MsgBoxStyle.Information, STD0057)
                    End If
                End If
            End If
            sx_Close()
        Next
        ' Example: two rows found with RoundTotals False shows STD0156. One row found, or
        ' RoundTotals True, shows nothing.
        If vvTrovati > 1 And Not RoundTotals Then
            MsgBox(STD0156, MsgBoxStyle.Information, STD0057)
        End If
    End Sub

    ''' <summary>
    ''' Writes the invoice number into the records of each distinct buyer number. Only rows whose
    ''' date value equals ClientNote are processed.
    ''' </summary>
    Private Sub SaveRateRows()
        Dim vvLetto As String
        Dim vvPosio As Integer
        Dim vvAppoi As Integer
        Dim vvTrovati As Integer = 0
        Dim vvPrimo As Short = 0
        '--------------------------------------------------------------------------------
        'elimina i doppioni dal vettore
        '--------------------------------------------------------------------------------
        For vvPosio = 1 To UBound(_buyerNumbers)
            vvLetto = _buyerNumbers(vvPosio)
            For vvAppoi = 1 To UBound(_buyerNumbers)
                ' Duplicates are judged on the number alone. With numbers ("40","40") and
                ' different dates, the second row is blanked anyway.
                If vvLetto = _buyerNumbers(vvAppoi) And vvPosio <> vvAppoi Then
                    _buyerNumbers(vvAppoi) = ""
                End If
            Next
        Next
        For vvAppoi = 1 To UBound(_buyerNumbers)
            If Trim(_buyerNumbers(vvAppoi)) <> "" Then
                Select Case OperationMode
                    Case 1
                        Data.BatchRunner.RunTertiaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    Case 2
                        Data.BatchRunner.RunQuaternaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    Case 3
                        Data.BatchRunner.RunQuinaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                    Case 4
                        Data.BatchRunner.RunSenaryScanWithRetry(Resources2.StringTable.GetString2(70), True)
                End Select
                ' Rows whose date differs from ClientNote get no lookup and no message. The table
                ' opened above is still closed at the end of the pass.
                If _buyerDates(vvAppoi) = SessionState.AppState.ClientNote Then
                    sx_SetOrder(sx_TagArea(Clienti_Codice))
                    If sx_Seek(Val(_buyerNumbers(vvAppoi)).ToString(RIS)) <> 0 Then
                        vvTrovati = vvTrovati + 1
                        If vvPrimo = 0 Then
                            vvPrimo = CShort(vvAppoi)
                        End If
                        ' Same rewrite loop as in SaveTicketRows: it ends on a key mismatch, a
                        ' failed repeat seek, or end of file.
                        Do
                            vvLetto = sx_GetString(FLD_DTT_CodCausale).Trim
                            If vvLetto <> Val(_buyerNumbers(vvAppoi)).ToString(RIS) Then
                                Exit Do
                            Else
                                sx_Replace(WTX, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberTextBox.Text) + vbTab))
                                sx_Commit()
                                ' A rewritten record moves in the tag, so the old number is sought again.
                                If Trim(InvoiceNumberTextBox.Text) = vvLetto Then
                                    sx_Skip(1)
                                ElseIf sx_Seek(vvLetto) = 0 Then
                                    Exit Do
                                End If
                                If sx_Eof <> 0 Then
                                    Exit Do
                                End If
                            End If
                        Loop
                    Else
                        MsgBox(STD0158 + _buyerNumbers(vvAppoi) + STD0145 + _buyerDates(vvAppoi), MsgBoxStyle.Information, STD0057)
                    End If
                End If
            End If
            sx_Close()
        Next
        ' Unlike the ticket check, RoundTotals plays no part here: any count above 1 shows
        ' STD0159.
        If vvTrovati > 1 Then
            MsgBox(STD0159, MsgBoxStyle.Information, STD0057)
        End If
    End Sub

    ''' <summary>
    ''' Stores the form's rate texts, the society text and six yes/no flags into one record of the
    ''' table opened first.
    ''' </summary>
    Private Sub SaveAliquotSettings()
        Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)
        ' Positions on the record whose number equals OperationMode, so each mode keeps its own
        ' settings record.
        sx_Go(OperationMode)
        '--------------------------------------------
        'aggiorna il testo dei parametri nella letter
        '--------------------------------------------
        Dim vvTxtRival As String = txtAliqRivalsa.Text.Trim
        Dim vvTxtContrib As String = txtAliqContrib.Text.Trim
        Dim vvRitAcc As String = txtAliqRitAcc.Text.Trim
        Dim vvTxtIVA As String = txtAliqIVA.Text.Trim
        'versione 8.01
        Dim vvTxtSoc As String = STD0289
        ' The ENASARCO option replaces the default society text STD0289 with STD0016.
        If optENASARCO.Checked Then
            vvTxtSoc = STD0016
        End If
        'comincio ad aggiornare i testi standard
        sx_Replace(FLD_cli_rifContributo, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vvTxtContrib))
        sx_Replace(FLD_cli_rifRivalsa, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vvTxtRival))
        sx_Replace(FLD_cli_rifRitAcc, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vvRitAcc))
        sx_Replace(FLD_cli_rifAliq, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vvTxtIVA))
        'versione 8.01
        sx_Replace(FLD_cli_rifSoc, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(vvTxtSoc))

        '-------------------------------------------------------
        ' versione 4.23
        'prima verificava se esisteva il flag dell'IVA del Rivalsa. ora viene sempre scritto perchè comunque c'è o non c'è
        'conpreso il flag di non presente
        '-------------------------------------------------------
        If chkRivIVA.CheckState = CheckState.Checked Then
            ' Only CheckState.Checked writes STD0021. Unchecked and Indeterminate both write
            ' STD0133, and the same rule holds for the five flags below.
            sx_Replace(FLD_cli_rifIVA1, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0021))
        Else
            sx_Replace(FLD_cli_rifIVA1, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0133))
        End If

        If chkRivContrib.CheckState = CheckState.Checked Then
            sx_Replace(FLD_cli_rifIVA2, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0021))
        Else
            sx_Replace(FLD_cli_rifIVA2, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0133))
        End If

        If chkRivRit.CheckState = CheckState.Checked Then
            sx_Replace(FLD_cli_rifIVA3, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0021))
        Else
            sx_Replace(FLD_cli_rifIVA3, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0133))
        End If

        If chkContrIVA.CheckState = CheckState.Checked Then
            sx_Replace(FLD_cli_rifIVA4, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0021))
        Else
            sx_Replace(FLD_cli_rifIVA4, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0133))
        End If

        If chkContriRit.CheckState = CheckState.Checked Then
            sx_Replace(FLD_cli_rifIVA5, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0021))
        Else
            sx_Replace(FLD_cli_rifIVA5, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0133))
        End If

        If chkTrattContrib.CheckState = CheckState.Checked Then
            sx_Replace(FLD_cli_rifIVA6, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0021))
        Else
            sx_Replace(FLD_cli_rifIVA6, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(STD0133))
        End If
        '-------------------------------
        'scrive i dati effettivi usati
        '-------------------------------
        sx_PutDouble(FLD_Cli_AliqContrib, Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifContrib.Text)))
        ' Val reads a period as the decimal point and stops at the first character it can't parse,
        ' so "4.5%" stores 4.5 and "abc" stores 0.
        sx_PutDouble(FLD_Cli_AliqRivalsa, Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifRivalsa.Text)))
        sx_Close()
    End Sub

    ''' <summary>
    ''' Handles the Next (promemoria) button.
    ''' </summary>
    Private Sub OnNextClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPromemoria.Click
        ' Text made only of spaces counts as blank: the STD0182 message is shown and nothing is
        ' imported.
        If Trim(txtCliente.Text) = "" Then
            MsgBox(STD0182, MsgBoxStyle.Information, STD0057)
        Else
            ImportInvoices()
            ' The invoice grid takes focus once the import returns.
            flexFatture.Focus()
        End If
    End Sub
End Class
End Namespace
