' Posts the invoices ticked in the grid DGWLista to the accounting archive. Each selected row that
' has a supplier name points at an ordinary or simplified electronic invoice. Supplier data from
' that invoice's header goes into an IAccountContext, which is passed to ImportRecord. The account
' code and name that come back are written into the invoice, and the context then goes to
' BuildAccountingEntries. All of this runs only after three BatchRunner steps on the same table
' succeed. Afterwards the areas are packed, a header counter is advanced by the number of posted
' invoices, and the balance tables are rebuilt.
Imports DataFileTools.FileHelper
Imports Ledger.Numbering.DocumentNumbering
Imports Apollo.ApolloAPI
Imports Data
Imports SessionState
Imports ApolloFormatting
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    Public WithEvents cmbMastroForni As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Returns True only when at least one invoice was posted and no row returned "ERRORE". A
    ''' failed BatchRunner step, an exception or zero postings all give False.
    ''' </summary>
    Private Function EseguiContabilizzazioneFA() As Boolean

        ' Starts an empty list on each run, so ExportRecords later receives only the records
        ' queued during this run.
        PendingRecords = New List(Of RecordEntry)

        ' The ledger entry chosen in cmbMastroForni drives the run. Its Prefix is used to purge
        ' duplicates before any row is posted.
        _currentRecord = _entryListOne(cmbMastroForni.SelectedIndex)


        ElectronicInvoiceImport.InvoiceUtilities.PurgeDuplicateRecords(_currentRecord.Prefix)

        Dim Result As Boolean = False
        Dim Errore As Boolean = False
        ' Counts only the rows for which BuildAccountingEntries returned an empty string. That
        ' count feeds the archive counter, the final message and the return value.
        Dim ContaFatture As Long = 0

        Try

            ' All three steps must succeed in order: open the table, run the ordered batch, then
            ' get a nonzero handle. If any one fails, the whole posting block is skipped, and the
            ' method falls through to sx_CloseAll and returns False.
            If BatchRunner.OpenReportTertiaryTable(Resources2.StringTable.GetString2(70), True) Then
                If BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True) Then
                    If BatchRunner.AcquirePrimaryHandle(Resources2.StringTable.GetString2(70)) <> 0 Then

                        With DGWLista
                            Dim CountF As Long = 0
                            Dim TotaleRec As Long = .RowCount
                            Dim c As Integer = 0
                            ' Walks every grid row, including unselected ones, so the progress bar
                            ' tracks all RowCount rows. With no rows, nothing is posted and the
                            ' later steps still run.
                            For r As Integer = 0 To .RowCount - 1

                                Try
                                    ' The progress is shown before CountF is incremented, so row r
                                    ' displays r/TotaleRec. With 4 rows the label reads 0.00,
                                    ' 25.00, 50.00 and 75.00 percent and never reaches 100 inside
                                    ' the loop. Any error while updating the progress display is
                                    ' swallowed.
                                    ProgressBar1.Value = CountF

                                    LabelProgressBottom.Text = ((CountF / TotaleRec) * 100).ToString("0.00") + "% elaborati."

                                Catch ex As Exception

                                End Try

                                ' The bar's Maximum is set and the panel shown only on the first
                                ' row. Value is set to 0 just before this, which is already within
                                ' any range.
                                If CountF = 0 Then
                                    ProgressBar1.Maximum = TotaleRec
                                    PanelProgressBar.Visible = True
                                    Me.ProgressBar1.Show()
                                End If
                                PanelProgressBar.Refresh()

                                CountF += 1

                                ' Column 0 holds the selection mark. The other columns are read at
                                ' offsets from BaseColumn.
                                Dim Sel As String = .TextMatrix(r, 0)
                                Dim nomeForn As String = .TextMatrix(r, BaseColumn + 21).Trim
                                Dim codForn As String = .TextMatrix(r, BaseColumn + 9).Trim


                                ' A row is posted only if its mark contains "X" and the trimmed
                                ' supplier name is not empty. Other rows are still counted for
                                ' progress.
                                If Sel.Contains("X") And nomeForn <> "" Then

                                    ' Val turns a blank or non-numeric cell into 0, so such a row
                                    ' uses invoice 0 and body 0.
                                    Dim NumFatt As Long = Val(.TextMatrix(r, BaseColumn + 1))
                                    Dim DettaglioIndex As Long = Val(.TextMatrix(r, BaseColumn + 2))
                                    Dim apottid As String = Trim(.TextMatrix(r, BaseColumn + 3))
                                    Dim apparto As String = ""
                                    Dim ApInd As String = ""


                                    ' The ordinary and simplified checks are two separate Ifs, not
                                    ' ElseIf. An invoice that reports both flags would be posted
                                    ' by both blocks.
                                    If listaFATTURE(NumFatt).IsFatturaOrdinaria Then

                                        Dim DatiFornitoreXML As IAccountContext = Nothing ' Anagrafica

                                        ' A fresh context per row, so no supplier data carries
                                        ' over from the previous invoice.
                                        DatiFornitoreXML = New IAccountContext
                                        DatiFornitoreXML.FirstName = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Nome
                                        DatiFornitoreXML.LastName = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Cognome
                                        DatiFornitoreXML.CompanyName = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Denominazione
                                        ' The account code comes from the invoice's own field and
                                        ' may be blank. ImportRecord can set it, and the code
                                        ' further down copies it back into the invoice.
                                        DatiFornitoreXML.AccountCode = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.xxxCodiceConto
                                        DatiFornitoreXML.TaxCode = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale
                                        DatiFornitoreXML.VatNumber = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice
                                        DatiFornitoreXML.CountryCode = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese

                                        'SEDE
                                        DatiFornitoreXML.PostalCode = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP
                                        DatiFornitoreXML.City = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune
                                        DatiFornitoreXML.Province = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia
                                        DatiFornitoreXML.Address = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo
                                        DatiFornitoreXML.StreetNumber = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico

                                        DatiFornitoreXML.DefaultCostCode = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.xxxContoAbbinato
                                        ' String 360 is the default note. It is replaced by string
                                        ' 106 only when a withholding entry in body DettaglioIndex
                                        ' has a nonzero amount.
                                        DatiFornitoreXML.WithholdingNote = Resources2.StringTable.GetString2(360)

                                        'CONTROLLA RITENUTE
                                        Dim rit As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiRitenuta
                                        ' Stops at the first withholding entry whose amount is
                                        ' nonzero; entries that Val reads as 0 are ignored.
                                        For Each rit In listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaBody(DettaglioIndex).DatiGenerali.DatiGeneraliDocumento.DatiRitenuta
                                            If Val(rit.ImportoRitenuta) <> 0 Then
                                                DatiFornitoreXML.WithholdingNote = Resources2.StringTable.GetString2(106)
                                                Exit For
                                            End If
                                        Next

                                        DatiFornitoreXML.Email = listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.Contatti.Email
                                        ' The indeductible rate and VAT code come from the invoice
                                        ' wrapper, not from the XML header.
                                        DatiFornitoreXML.IndeductibleRate = listaFATTURE(NumFatt).ALIQ_INDE
                                        DatiFornitoreXML.IndeductibleVatCode = listaFATTURE(NumFatt).CODIVA_IND

                                        DatiFornitoreXML.PensionFundNote = Resources2.StringTable.GetString2(360)
                                        Try
                                            ' This checks body DettaglioIndex and its first
                                            ' pension fund entry, as the withholding check does.
                                            ' A failure here shows a message,
                                            ' and posting continues with the default note.
                                            If listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaBody(DettaglioIndex).DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale IsNot Nothing Then
                                                If listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaBody(DettaglioIndex).DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Count > 0 Then
                                                    If Val(listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaBody(DettaglioIndex).DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Item(0).ImportoContributoCassa) <> 0 Then
                                                        DatiFornitoreXML.PensionFundNote = Resources2.StringTable.GetString2(106)
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception
                                            MsgBoxOverrides.MsgBox(ex.Message, 16, "ERRROE")
                                        End Try


                                        ' ImportRecord receives the filled context. Its
                                        ' AccountCode and CompanyName are read back right after,
                                        ' so they carry whatever ImportRecord leaves there.
                                        ImportRecord(DatiFornitoreXML)

                                        ' Stores the resolved account back into the invoice
                                        ' header, so later uses of this invoice see the ledger
                                        ' account and not the original XML value.
                                        listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.xxxCodiceConto = DatiFornitoreXML.AccountCode
                                        listaFATTURE(NumFatt).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.xxxDescrizioneConto = DatiFornitoreXML.CompanyName

                                        ' An empty result counts as one posted invoice. "ERRORE"
                                        ' stops the row loop. Any other value skips the row
                                        ' without counting it.
                                        Dim res As String = BuildAccountingEntries(NumFatt, DettaglioIndex, c, DatiFornitoreXML, codForn)
                                        If res = "" Then ContaFatture += 1

                                        ' Exit For leaves only the row loop. Packing, the counter
                                        ' update and the balance rebuild still run, but the method
                                        ' returns False at the end.
                                        If res = "ERRORE" Then
                                            Errore = True
                                            Exit For
                                        End If

                                    End If

                                    ' A simplified invoice keeps its supplier fields directly
                                    ' under CedentePrestatore, without DatiAnagrafici or
                                    ' Anagrafica.
                                    If listaFATTURE(NumFatt).IsFatturaSemplificata Then

                                        Dim DatiFornitoreXML As IAccountContext = Nothing

                                        DatiFornitoreXML = New IAccountContext
                                        DatiFornitoreXML.FirstName = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Nome
                                        DatiFornitoreXML.LastName = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Cognome
                                        DatiFornitoreXML.CompanyName = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Denominazione
                                        DatiFornitoreXML.AccountCode = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxCodiceConto
                                        DatiFornitoreXML.TaxCode = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale
                                        DatiFornitoreXML.VatNumber = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice
                                        DatiFornitoreXML.CountryCode = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdPaese

                                        'SEDE
                                        DatiFornitoreXML.PostalCode = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP
                                        DatiFornitoreXML.City = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune
                                        DatiFornitoreXML.Province = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia
                                        DatiFornitoreXML.Address = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo
                                        DatiFornitoreXML.StreetNumber = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico

                                        DatiFornitoreXML.DefaultCostCode = listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxContoAbbinato
                                        DatiFornitoreXML.WithholdingNote = Resources2.StringTable.GetString2(360)

                                        ' The e-mail is left blank, and both notes keep the
                                        ' default string 360. No withholding or pension fund check
                                        ' is made for simplified invoices.
                                        DatiFornitoreXML.Email = ""

                                        DatiFornitoreXML.IndeductibleRate = listaFATTURE(NumFatt).ALIQ_INDE
                                        DatiFornitoreXML.IndeductibleVatCode = listaFATTURE(NumFatt).CODIVA_IND

                                        DatiFornitoreXML.PensionFundNote = Resources2.StringTable.GetString2(360)

                                        ImportRecord(DatiFornitoreXML)

                                        ' Writes the resolved account back into the simplified
                                        ' header, as the ordinary branch does.
                                        listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxCodiceConto = DatiFornitoreXML.AccountCode
                                        listaFATTURE(NumFatt).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxDescrizioneConto = DatiFornitoreXML.CompanyName

                                        ' Same result handling as the ordinary branch: an empty
                                        ' string counts, and "ERRORE" ends the loop.
                                        Dim res As String = BuildAccountingEntries(NumFatt, DettaglioIndex, c, DatiFornitoreXML, codForn)
                                        If res = "" Then ContaFatture += 1


                                        If res = "ERRORE" Then
                                            Errore = True
                                            Exit For
                                        End If

                                    End If

                                End If


                            Next
                        End With

                        ' Packs the tertiary area and then the output area, and closes every area
                        ' before the counter table is reopened.
                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                        sx_Pack()

                        sx_Select(BatchRunner.ReportOutputTextArea)
                        sx_Pack()
                        sx_CloseAll()

                        ' Reopens the table with an unordered batch to update its first record. If
                        ' this fails, the counter stays unchanged, while the export and balance
                        ' rebuild still run.
                        If BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True) Then
                            sx_Go(1)
                            ' Adds this run's postings to the stored count in field "04". For
                            ' example, a stored 120 with 3 posted invoices becomes 123, written
                            ' back through sx_PutDouble.
                            Dim PRivV As Integer = sx_GetInteger("04")
                            PRivV = PRivV + ContaFatture
                            sx_PutDouble("04", PRivV)
                            ' Writes AppState.KeyInput into field "AN" as a 1024-byte value.
                            sx_Replace("AN", 1024, ByteConverter.ToDefaultBytes(AppState.KeyInput))
                            sx_Close()
                        End If

                        ' The queued PendingRecords are exported to a name built from ArchiveKey,
                        ' and only when AppState.IsReadOnly is set.
                        If AppState.IsReadOnly Then
                            Dim ENV As Object
                            ENV = BuildStampedName(AppState.ArchiveKey)
                            ExportRecords(ENV, PendingRecords)
                        End If


                        PanelProgressBar.Visible = False
                        Me.Refresh()

                        ' Price sequences and balance tables are refreshed after every successful
                        ' open, even if no invoice was posted.
                        DataImport2.DataImporter.UpdatePriceSequences()

                        Dim LL As Integer = 0
                        Dim messa2 As String = AppState.CurrencySymbol

                        ' LL starts at 0 and messa2 starts at the currency symbol. Both are handed
                        ' to both balance calls.
                        ProcessRunner.BalanceReports5.BuildBalanceSheet(LL, messa2, "12", True, False, False, False)
                        ProcessRunner.BalanceReports5.RefreshBalanceTable(LL, messa2, False)

                        MsgBoxOverrides.MsgBox("Contabilizzazione importo fatture XML eseguita. Inserite " & ContaFatture.ToString & " Fatture." & vbCrLf & "Ricordarsi di salvare l'archivio, al completamento dell'operazione." & vbCrLf & "Al termine del salvataggio uscire ed entrare in QuickMastro.", 64, "...")

                        ' The message reports the count even when it is 0, but only a positive
                        ' count makes Result True.
                        If ContaFatture > 0 Then
                            Result = True
                        End If
                    End If
                End If
            End If
            ' Closes all areas on the normal path as well, including when a BatchRunner step fails
            ' and the block is skipped.
            sx_CloseAll()
        Catch ex As Exception
            ' On any exception, the areas are closed and the progress panel is hidden before the
            ' message. Result keeps its initial False unless the failure came after it was set.
            sx_CloseAll()
            PanelProgressBar.Visible = False
            MsgBoxOverrides.MsgBox(ex.Message, 16, "Contabilizzazione Fatture da portale di Fatturazione Elettronica")
        End Try
        ' A row that returned "ERRORE" forces False even if other invoices were posted and
        ' counted.
        If Errore = True Then Return False
        Return Result
    End Function


End Class
End Namespace
