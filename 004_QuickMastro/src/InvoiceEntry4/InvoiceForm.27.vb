' These InvoiceForm routines work in three ways. TrySaveDeclaration adds the customer's
' declaration data as one row to the CSV file at SessionState.AppState.LastOperatorNote.
' UpdateInvoiceBalances deletes the TipoArt records keyed by customer, document and document
' number, then writes them again from the article rows of the current flexFatture block.
' DeductInvoiceAmounts walks an invoice's header records and subtracts each line quantity from a
' per-mode field of the matching article record. The sx_ calls act on whichever table is currently
' selected, so the two table routines reselect areas before reading and close their tables before
' returning.
Imports Apollo.ApolloAPI

Namespace InvoiceEntry4
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' Invoice number. TrySaveDeclaration stores it as a column of the saved row, and
        ''' DeductInvoiceAmounts uses it as the seek key for the header records.
        ''' </summary>
        Public WithEvents txtNumFT As mrTextbox.mrTextbox

        ''' <summary>
        ''' Returns True only after the row has been added and the CSV written back. Every other
        ''' path returns False.
        ''' </summary>
        Public Function TrySaveDeclaration() As Boolean
            Dim Ok As Boolean = False
            Dim frm As New QuickMastro.frm_FT_DicIntento
            Dim RagioneSociale As String = txtCliente.Text.Trim
            Dim DichiarazioneClientiSN As String = AmountTools.AppHelpers.CleanText(txtDichiarazioneIntento.Text.Trim)
            Dim ImportoMax As String = Formatting.AmountFormatter.NormalizeDecimalText(txtDichiaraImportoMax.Text.Trim)
            Dim dataDichiarazione As String = txtDataDichiarazione.Text.Trim
            Dim ScadenzaDichiarazione As String = txtScadenzaDichiarazione.Text.Trim
            Dim DtaDich As Date
            Dim DtaScad As Date
            ' Both date fields must hold valid dates. Otherwise the method returns False
            ' here, before the guard below is checked.
            If Not IsDate(dataDichiarazione) OrElse Not IsDate(ScadenzaDichiarazione) Then Return False
            DtaDich = dataDichiarazione
            DtaScad = ScadenzaDichiarazione
            Dim ImportoMaxDouble As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtDichiaraImportoMax.Text))
            Dim TotaleFattura As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotFattura.Text))

            ' The name check is on the exact trimmed length: "ABC1234" passes, but "ABC123" falls
            ' through to Ok = False with no message, as do an empty declaration and a zero maximum
            ' amount.
            If RagioneSociale.Trim.Length = 7 AndAlso DichiarazioneClientiSN <> "" AndAlso Val(ImportoMax) <> 0 Then
                ' Among the records loaded for CustomerCode2, at least one must be accepted by
                ' MatchesVatRow. If none is, the user is warned and nothing is written.
                Dim cliente As List(Of ControlTheming.AppUtilities.GridRecord) = ControlTheming.AppUtilities.LoadMatchingRecords(CustomerCode2, "", "", -1, "")
                Dim index = cliente.FindIndex(AddressOf MatchesVatRow)
                If index < 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Il codice di Ianua codice fiscale " & CustomerCode2 & " non è compreso nella dichiarazione d'intento " & txtDichiarazioneIntento.Text, MsgBoxStyle.Exclamation, Chiave)
                    Return False
                End If

                Dim codiceCliente = CustomerCode2
                Dim myCliForm As New UC_FLEXGRID.UC_DataGridView
                ' The grid is handed to frm before it is filled. This method does not show frm.
                frm.SetGriglia(myCliForm)
                myCliForm.RowCount = 0

                ' An existing file is loaded first so the new row is added to its rows, and the
                ' column count is set to 12 only in that case. Without a file, only the new row is
                ' saved.
                If IO.File.Exists(SessionState.AppState.LastOperatorNote) Then
                    myCliForm.LoadGridContentCSV(SessionState.AppState.LastOperatorNote, chrSeparatoreCSVutenti, Chiave)
                    myCliForm.ColumnCount = 12
                End If
                Dim NumFt As String = txtNumFT.Text.Trim
                Dim Su__ As String = OperationMode.ToString(Chiave)
                Dim m_Per As String = SessionState.AppState.ArchiveKey
                Dim Importo = Str(TotaleFattura)

                ' The row starts with Chr(chP) and joins eleven values with Chr(vttT): code, name,
                ' account, declaration, date, maximum, expiry, invoice number, mode, archive key
                ' and invoice total. The dates are stored as the text typed.
                Dim NumberOfRowCliFor As Integer = myCliForm.AddItem(Chr(chP) & codiceCliente & Chr(vttT) & RagioneSociale & Chr(vttT) & mskDeskConto.Text.TrimEnd & Chr(vttT) & DichiarazioneClientiSN & Chr(vttT) _
                                         & dataDichiarazione & Chr(vttT) & ImportoMax & Chr(vttT) & ScadenzaDichiarazione & Chr(vttT) & NumFt & Chr(vttT) & Su__ & Chr(vttT) & m_Per & Chr(vttT) & Importo, -1)

                ' Writes the whole grid back to the same path, so the file then holds the earlier
                ' rows plus this one.
                myCliForm.SaveGridContentCSV(SessionState.AppState.LastOperatorNote, chrSeparatoreCSVutenti, Chiave, False)
                Ok = True
            Else
                Ok = False
            End If

            Return Ok

        End Function

        ''' <summary>
        ''' Works in two phases on TipoArt. First it deletes the records matching the three keys and
        ''' collects their field 61448 values for the DistinctValueReports calls. Then it writes one
        ''' record per article row of the current grid block and runs RunDistinctReport.
        ''' </summary>
        Private Sub UpdateInvoiceBalances(RagSociale As String, Documento As String, NDocumento As String)
            Dim DOCTXT As String = If(optFattura.Checked, RagionerialeSql.DbasTxtNames.TXT_LAV, RagionerialeSql.DbasTxtNames.TXT_IMP)
            ' Room for 10001 values. Slot 0 is set empty so the first matching record fills it.
            Dim ArticoliAssociatiAlDocumento(10000) As String
            ArticoliAssociatiAlDocumento(0) = ""
            Data.BatchRunner.OpenNextNumeroLockFileTable("TipoArt", True)
            sx_SetOrder(sx_TagArea(2))
            ' Filters on the concatenated index fields with the keys separated by "#". For
            ' example, customer "C1", document "FT" and number "12" give a match string ending in
            ' "#C1#FT#12#".
            Dim strQ As String = "OCodice_>20 OProvenienza+OCodDocCliFor+OProgr_RegIva+OTipoRigo=#" & RagSociale & "#" & Documento & "#" & NDocumento & "#"
            sx_SetFilter(strQ)
            Dim nQuery = sx_Query(strQ)
            Dim count As Long = sx_QueryRecCount()
            If count > 0 Then
                Dim NumeriDistintiIndex As Integer = 0
                While sx_Eof() = 0

                    Dim giacenzaString As String = sx_GetString(61510).Trim
                    Dim codArticoloStringa As String = sx_GetString(61490).Trim
                    Dim Articolo As String = sx_GetString(61528).Trim
                    Dim qta As String = sx_GetString(61448)

                    ' A new slot is used only when the value differs from the current slot. Runs
                    ' of equal consecutive values collapse, but a value that comes back later is
                    ' stored again: A, A, B, A gives A, B, A.
                    If ArticoliAssociatiAlDocumento(NumeriDistintiIndex) = "" Then
                        ArticoliAssociatiAlDocumento(NumeriDistintiIndex) = qta
                    Else
                        If ArticoliAssociatiAlDocumento(NumeriDistintiIndex) <> qta Then
                            NumeriDistintiIndex += 1
                            ArticoliAssociatiAlDocumento(NumeriDistintiIndex) = qta
                        End If
                    End If
                    ' Each matched record is deleted before skipping, and sx_Pack runs once after
                    ' the loop instead of once per record.
                    sx_Delete()
                    sx_Skip(1)
                End While
                sx_Pack()
            End If
            sx_Close()

            ' The save loop below fills field 61448 with the padded article code, so the collected
            ' values are the article codes stored earlier for this document.
            Call AmountReconciliation.DistinctValueReports.LoadDistinctValues(DOCTXT, Documento, NDocumento, RagSociale, ArticoliAssociatiAlDocumento)


            If Trim(ArticoliAssociatiAlDocumento(0)) <> "" Then
                Call AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(ArticoliAssociatiAlDocumento)
            End If


            Dim nCTRL As Integer
            Dim ArtU(1000, 4) As String

            ' The current row must be past header row 0 for any block to be found.
            With flexFatture
                Dim nRow As Integer = .Row
                If nRow > 0 Then
                    Dim startingRow As Integer = nRow
                    Dim startRiga = 0
                    ' Walks upward to the nearest row whose column 0 is a real account code,
                    ' meaning not empty and not one or two Chr(chP). If none is found down to row
                    ' 1, startRiga stays 0 and nothing is saved.
                    While startingRow > 0
                        Dim conto As String = .TextMatrix(startingRow, 0) 'Conto Codice
                        If conto <> "" And conto <> Chr(chP) & Chr(chP) And conto <> Chr(chP) Then
                            startRiga = startingRow
                            Exit While
                        End If
                        startingRow -= 1
                        If startingRow < 1 Then
                            Exit While
                        End If
                    End While


                    If startRiga > 0 Then
                        Dim RigaStart As Integer = startRiga + 1
                        Dim riga As Integer = 0
                        Dim RigaFin As Integer = 0
                        ' Walks down from the row after the start while column 0 holds one or two
                        ' Chr(chP). The first other row, an empty one included, ends the block on
                        ' the row above it.
                        While RigaStart > 0
                            Dim contoFin As String = .TextMatrix(RigaStart, 0) 'Conto Codice
                            If contoFin <> Chr(chP) & Chr(chP) And contoFin <> Chr(chP) Then
                                RigaFin = RigaStart - 1
                                Exit While
                            End If

                            RigaStart += 1
                        End While

                        riga = 0
                        For nCTRL = startRiga To RigaFin
                            Dim MatricolaValue As String = .TextMatrix(nCTRL, 1) 'Codice Matricola
                            ' Only rows whose column 1 contains Chr(vttT) carry an article. Up to
                            ' 15 characters after the separator are the code, and column 2 is the
                            ' quantity text. ArtU holds at most 1001 rows.
                            Dim nC As Integer = InStr(1, MatricolaValue, Chr(vttT), CompareMethod.Binary)
                            If nC > 0 Then
                                ArtU(riga, 0) = Mid(MatricolaValue, nC + Len(Chr(vttT)), 15)
                                ArtU(riga, 1) = .TextMatrix(nCTRL, 2)
                                riga += 1
                            End If
                        Next

                        Data.BatchRunner.OpenNextNumeroLockFileTable("TipoArt", True)
                        sx_SetOrder(sx_TagArea(2))
                        For nCTRL = 0 To riga - 1
                            ' Pads or cuts the code to exactly 15 characters. "AB12" becomes
                            ' "AB12" plus 11 spaces, the form used both in the seek keys and in
                            ' the stored field 61448.
                            Dim saveInx As String = Mid(Trim(ArtU(nCTRL, 0)) & Space(15), 1, 15)
                            Dim Quantita As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(ArtU(nCTRL, 1)))

                            ' The article must exist under code & Chr(13). A missing one is
                            ' reported and skipped, and the remaining rows are still saved.
                            If sx_Seek(saveInx & Chr(13)) = 0 Then
                                QuickMastro.MsgBoxOverrides.MsgBox("Articolo non trovato > " & saveInx, MsgBoxStyle.Critical, Chiave)
                            Else
                                DatabaseAccess.LedgerDatabase.TransferRecord("DOCCOD")
                                ' Seeks the record for this code and document type and appends a
                                ' blank one only when it is absent, so an existing record is
                                ' overwritten rather than duplicated.
                                If sx_Seek(saveInx & DOCTXT) = 0 Then
                                    sx_AppendBlank()
                                End If
                                DatabaseAccess.LedgerDatabase.TransferRecord("DOCCOD")
                                sx_Replace(61448, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(saveInx))
                                sx_Replace(61470, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DOCTXT))
                                sx_Replace(61490, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Documento))
                                sx_Replace(61510, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RagSociale))
                                sx_Replace(61528, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NDocumento))
                                ' The quantity goes to 61562 for an invoice and to 61546
                                ' otherwise, following the same option that chose DOCTXT.
                                If optFattura.Checked Then
                                    sx_PutDouble(61562, Quantita)
                                Else
                                    sx_PutDouble(61546, Quantita)
                                End If
                                sx_Commit()
                            End If
                        Next
                        sx_Close()
                        Call AmountReconciliation.DistinctValueReports.RunDistinctReport(DOCTXT, Documento, NDocumento, RagSociale)
                    End If
                End If
            End With
        End Sub

        ''' <summary>
        ''' Subtracts invoice txtNumFT's line quantities from the article records in the AF table,
        ''' opening the header table that matches OperationMode 1 to 4. With an empty invoice number
        ''' it only opens and closes the AF table.
        ''' </summary>
        Private Sub DeductInvoiceAmounts()
            Data.BatchRunner.OpenReportExtraColumnAFTable("TipoArt", True)
            Dim Magazzino As String
            Dim jkl_Giacenza As String
            Dim mTmp As String
            Dim codice As String
            Dim rigo As Integer
            Dim i As Integer
            Dim numero As String
            Dim inizio As Integer
            Dim NumeroFattura As String = Trim(txtNumFT.Text)
            If NumeroFattura <> "" Then
                Select Case OperationMode
                    Case 1
                        Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select
                ' A missing invoice closes all tables and returns. The warning is suppressed when
                ' SkipDateValidation is set.
                If sx_Seek(NumeroFattura) = 0 Then
                    sx_CloseAll()
                    If Not SkipDateValidation Then QuickMastro.MsgBoxOverrides.MsgBox("Fattura non trovata: " & NumeroFattura, MsgBoxStyle.Exclamation, Chiave)
                    Exit Sub
                End If
                inizio = 1
                ' Consumes consecutive header records with the same invoice number, adding 15 to
                ' inizio after each. The inizio < 1465 bound allows at most 98 records (inizio 1,
                ' 16, ..., 1456).
                Do
                    numero = sx_GetString(29616).Trim
                    If numero = NumeroFattura And inizio < 1465 Then
                        Dim QuantitaRigo As Decimal
                        Dim ImpegnatoSegnoMeno As Decimal
                        Dim GiacenzaNow As Decimal
                        Dim TipoDocumento As String = sx_GetString(61138)
                        ' Each record is read as 16 line slots, rigo 1 to 16. The field name is
                        ' the slot number in two digits appended to 29806, for example "2980601".
                        For i = inizio To inizio + 15
                            ' The header area is reselected on every pass because the previous
                            ' pass may have left the AF area selected.
                            Select Case OperationMode
                                Case 1
                                    sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                                Case 2
                                    sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                                Case 3
                                    sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                                Case 4
                                    sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                            End Select
                            rigo = 1 + (i - inizio)
                            codice = sx_GetString(29806 & rigo.ToString("00"))
                            mTmp = Mid(codice & Space(13), 1, 13)
                            ' Skips empty slots and slots holding only one or two Chr(chP). The
                            ' first 13 characters, padded, form the article key.
                            If Trim(mTmp) <> "" And Trim(mTmp) <> Trim(Chr(chP)) And Trim(mTmp) <> Trim(Chr(chP) & Chr(chP)) Then
                                ' The line quantity is taken from characters 161 to 167 of the
                                ' slot text.
                                QuantitaRigo = Val(Mid(codice, 161, 7))
                                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                                If sx_Seek(mTmp) <> 0 Then
                                    ' Type TXT_LAV lowers "MGRTXC51A02+" plus the mode, and any
                                    ' other type lowers "MGRAC51A01+" plus the mode. For example,
                                    ' a stored 30 with quantity 5 becomes 25. Articles not found
                                    ' in AF are passed over.
                                    If TipoDocumento = RagionerialeSql.DbasTxtNames.TXT_LAV Then
                                        jkl_Giacenza = "MGRTXC51A02+" & Trim(OperationMode.ToString)
                                        GiacenzaNow = sx_GetDouble(jkl_Giacenza)
                                        sx_PutDouble(jkl_Giacenza, GiacenzaNow - QuantitaRigo)
                                    Else
                                        Magazzino = "MGRAC51A01+" & Trim(OperationMode.ToString)
                                        ImpegnatoSegnoMeno = sx_GetDouble(Magazzino)
                                        sx_PutDouble(Magazzino, ImpegnatoSegnoMeno - QuantitaRigo)
                                    End If
                                    sx_Commit()
                                End If
                            End If
                        Next
                    Else
                        Exit Do
                    End If
                    ' The header area is reselected before skipping because the line loop left AF
                    ' selected. Reaching the end of the table ends the walk.
                    Select Case OperationMode
                        Case 1
                            sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                        Case 2
                            sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                        Case 3
                            sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                        Case 4
                            sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                    End Select
                    sx_Skip(1)
                    If sx_Eof() <> 0 Then Exit Do
                    inizio += 15
                Loop
            End If
            ' Runs on every path that reaches the end, including an empty invoice number, and
            ' releases the AF table too.
            sx_CloseAll()
        End Sub
    End Class
End Namespace
