' Routines of the e-invoice import screen that its other parts call and that were lost, written from
' their callers (what they pass, and the lists, grids and tables read after the call).
Imports System.IO
Imports Apollo.ApolloAPI
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML

#Region "List resets and progress"
    ''' <summary>Sales mode: a new, empty invoice list and counters before the list is read.</summary>
    Private Sub ResetCountProgr()
        ' A new list rather than a cleared one, so AddInvoice, which numbers by Count, gives the
        ' next invoice read Index 0 again.
        listaFATTURE = New List(Of clsFTE_XML)
        ResetProgress()
    End Sub

    ''' <summary>Receipts mode: a new, empty receipts list.</summary>
    Private Sub ResetImportGrid()
        ' A new list, so ImportaXML_CO numbers the first receipt read 0 again, as its Index comes
        ' from Count.
        listaCORRISPETTIVI = New List(Of clsCORRI_XML)
        ResetProgress()
    End Sub

    ''' <summary>Online commercial documents mode (the caller empties InvoiceLoader.Invoices).</summary>
    Private Sub ResetGridState()
        ' Only the grid and progress are reset here, and InvoiceLoader.Invoices is left as it is.
        ResetProgress()
    End Sub

    ''' <summary>
    ''' The three list resets share this: it clears the stop flag, hides the result message, sets
    ''' the bar to zero and empties the grid, so each read starts from an empty grid.
    ''' </summary>
    Private Sub ResetProgress()
        pubIsStopTasks = False
        lblMessaggioResult.Visible = False
        ProgressBar1.Value = 0
        ' Dropping every row means no row still points at an invoice of a list that has just been
        ' replaced.
        DGWLista.RowCount = 0
    End Sub

    Private Sub ShowProgress(done As Long, total As Long)
        ' A total of zero or less would divide by zero in the percentage and set a zero Maximum,
        ' so nothing is shown.
        If total <= 0 Then Exit Sub
        ' Taking the larger of total and done keeps Value within Maximum even when done goes past
        ' total.
        ProgressBar1.Maximum = CInt(Math.Max(total, done))
        ProgressBar1.Value = CInt(done)
        PanelProgressBar.Visible = True
        ' For example, done 3 of total 8 gives 3/8*100 = 37.5, which shows as "37.50% elaborati."
        ' with the current culture's decimal separator.
        LabelProgressBottom.Text = (done / total * 100).ToString("0.00") & "% elaborati."
        PanelProgressBar.Refresh()
        ' This lets the form repaint and handle input between files during a long loop.
        Application.DoEvents()
    End Sub

    ''' <summary>The colours of every row (-1) follow its state.</summary>
    Private Sub CambiaStatoFile(riga As Long)
        FormatGridRows(riga)
    End Sub

    ''' <summary>The row shown in a detail screen is drawn again after the screen closes.</summary>
    Private Sub AggRigaX(riga As Long)
        FormatGridRows(riga)
    End Sub
#End Region

#Region "Reading the files into the lists"
    ''' <summary>Sales mode: reads one invoice file into listaFATTURE, unless the VAT filter leaves it out.</summary>
    Private Sub ImportaXML(registro As String, codiceCliente As String, ByRef ragSoc As String, filtroPIVA As String, fileXML As String,
                           ByRef percorso As String, ByRef cliRagSoc As String, nFile As Long, totale As Long, partitaIVA As String)
        ' The bar moves before the read, so files that fail or are filtered out still count toward
        ' the progress.
        ShowProgress(nFile, totale)
        Dim ft As New clsFTE_XML
        ' Any non-empty text from ReadXML skips the file, and the ByRef arguments keep their
        ' earlier values.
        If ft.ReadXML(fileXML, False) <> "" Then Exit Sub
        ' Both start empty, so a header without the buyer's VAT id leaves pivaCess as "".
        Dim pivaCess As String = "", cfCess As String = ""
        ' Ordinary and simplified invoices keep the buyer's data in different parts of the header,
        ' so each kind is read from its own place.
        If ft.IsFatturaOrdinaria Then
            With ft.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici
                If .IdFiscaleIVA IsNot Nothing Then pivaCess = .IdFiscaleIVA.IdCodice
                cfCess = .CodiceFiscale
                ' Trim removes the spaces left by missing parts, so "ACME" with no surname or
                ' first name gives "ACME", and "" & " Rossi Mario" gives "Rossi Mario".
                cliRagSoc = Trim(.Anagrafica.Denominazione & " " & .Anagrafica.Cognome & " " & .Anagrafica.Nome)
            End With
        Else
            With ft.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente
                ' IdentificativiFiscali is checked before its VAT id is read, because in this
                ' header it may be Nothing.
                If .IdentificativiFiscali IsNot Nothing AndAlso .IdentificativiFiscali.IdFiscaleIVA IsNot Nothing Then pivaCess = .IdentificativiFiscali.IdFiscaleIVA.IdCodice
                If .IdentificativiFiscali IsNot Nothing Then cfCess = .IdentificativiFiscali.CodiceFiscale
                cliRagSoc = Trim(.AltriDatiIdentificativi.Denominazione & " " & .AltriDatiIdentificativi.Cognome & " " & .AltriDatiIdentificativi.Nome)
            End With
        End If
        ' An empty filter keeps every file. Otherwise the file is kept when its VAT number or
        ' fiscal code contains the filter, for example "0123" in "IT01234567890". Adding "" turns
        ' Nothing into "" before ToUpper is called.
        If filtroPIVA <> "" AndAlso Not (pivaCess & "").ToUpper.Contains(filtroPIVA) AndAlso Not (cfCess & "").ToUpper.Contains(filtroPIVA) Then Exit Sub
        ' ragSoc is taken from the first kept invoice only when the caller passed it empty, and
        ' later calls leave it unchanged.
        If ragSoc = "" Then ragSoc = cliRagSoc
        ft.IDPROG_RECORD = codiceCliente
        AddInvoice(ft)
        ' The path is set only for files that were actually added, so the caller sees the last
        ' file kept.
        percorso = fileXML
    End Sub

    ''' <summary>Adds a read invoice to listaFATTURE, numbering it, its bodies and summary rows as the grid rows refer to them.</summary>
    Private Sub AddInvoice(ft As clsFTE_XML)
        ' Index is taken from Count before Add, so it equals the invoice's position in the list.
        ' The grid carries it in column BaseColumn+1, and posting passes it back to
        ' BuildInvoiceExport.
        ft.Index = listaFATTURE.Count
        If ft.IsFatturaOrdinaria Then
            For b As Integer = 0 To ft.FTE_ORD.FatturaElettronicaBody.Count - 1
                ' The body's number is what column BaseColumn+2 of its grid row holds.
                ft.FTE_ORD.FatturaElettronicaBody(b).Index = b
                For j As Integer = 0 To ft.FTE_ORD.FatturaElettronicaBody(b).DatiBeniServizi.DatiRiepilogo.Count - 1
                    ' Summary rows are numbered within their own body, starting at 0 in each body.
                    ft.FTE_ORD.FatturaElettronicaBody(b).DatiBeniServizi.DatiRiepilogo(j).Index = j
                Next
            Next
        Else
            For b As Integer = 0 To ft.FTE_SEMP.FatturaElettronicaBody.Count - 1
                ft.FTE_SEMP.FatturaElettronicaBody(b).Index = b
            Next
        End If
        listaFATTURE.Add(ft)
    End Sub

    ''' <summary>Receipts mode: reads one daily-receipts file into listaCORRISPETTIVI.</summary>
    Private Sub ImportaXML_CO(codice As String, fileXML As String, dataDoc As String, dataElab As String, ditta As String, partitaIVA As String,
                              dataFattura As String, nFile As Long, totale As Long)
        ShowProgress(nFile, totale)
        Dim co As New clsCORRI_XML
        ' As in sales mode, any non-empty text from ReadXML skips the file without adding it.
        If co.ReadXML(fileXML) <> "" Then Exit Sub
        co.IDPROG_RECORD = codice
        co.NOP_CORRI = codice
        ' The caller's VAT number is used only when the file gave none.
        If co.PartitaIVA = "" Then co.PartitaIVA = partitaIVA
        ' The Index is the receipt's position in listaCORRISPETTIVI, taken before it is added.
        co.Index = listaCORRISPETTIVI.Count
        listaCORRISPETTIVI.Add(co)
    End Sub

    ''' <summary>Online commercial documents mode: reads one file into InvoiceLoader.Invoices; the list position is its RecordId.</summary>
    Private Sub ImportaXML_DCO(dbName As String, fileXML As String, dataDoc As String, persona As String, destinatario As String, mittente As String,
                               aggiornato As Integer, nFile As Long, totale As Long)
        ShowProgress(nFile, totale)
        Dim doc As FiscalDocuments.InvoiceLoader.InvoiceDocument
        ' Any exception while loading skips the file, as a Nothing result does.
        Try
            doc = FiscalDocuments.InvoiceLoader.LoadInvoice(fileXML)
        Catch ex As Exception
            Exit Sub
        End Try
        If doc Is Nothing Then Exit Sub
        doc.Notes = mittente
        doc.Reference = fileXML
        doc.Description = destinatario
        ' A value of 0 makes the document active, and any other value makes it inactive.
        doc.IsActive = (aggiornato = 0)
        ' The RecordId is the position of the document in Invoices, taken before Add.
        doc.RecordId = FiscalDocuments.InvoiceLoader.Invoices.Count
        FiscalDocuments.InvoiceLoader.Invoices.Add(doc)
    End Sub

    ''' <summary>Purchase mode: the received invoices of the documents table, one grid row per body
    ''' (supplier account at BaseColumn+9 and name at BaseColumn+21, as the posting reads them).</summary>
    Private Sub LoadDataFA()
        ' The grid is set up before ResetCountProgr, which then empties its rows and the invoice
        ' list.
        ConfigureImportGrid("")
        ResetCountProgr()
        ' A zero handle means no record is read, but sx_CloseAll below still runs.
        If Data.BatchRunner.AcquirePrimaryHandle("") <> 0 Then
            sx_GoTop()
            Do While sx_Eof() = 0
                Dim fileXML As String = sx_GetString("xmlFile").TrimEnd
                ' Records with an empty path, or a path to a file that no longer exists, are
                ' skipped.
                If fileXML <> "" AndAlso File.Exists(fileXML) Then
                    Dim ft As New clsFTE_XML
                    If ft.ReadXML(fileXML, False) = "" Then
                        ft.IDPROG_RECORD = sx_GetString("Iddoc").TrimEnd
                        AddInvoice(ft)
                    End If
                End If
                ' The skip sits outside every If, so each record advances, including skipped ones,
                ' and the loop reaches Eof.
                sx_Skip(1)
            Loop
        End If
        sx_CloseAll()
        Dim sep As String = Resources2.StringTable.GetString2(11550)
        Dim sel As String = If(chkSelAll.Checked, Resources2.StringTable.GetString2(8578), Resources2.StringTable.GetString2(1580))
        Dim righe As New List(Of String)
        For Each ft In listaFATTURE
            Dim nBody As Integer = If(ft.IsFatturaOrdinaria, ft.FTE_ORD.FatturaElettronicaBody.Count, ft.FTE_SEMP.FatturaElettronicaBody.Count)
            For b As Integer = 0 To nBody - 1
                ' c(25) has 26 slots, 0 to 25. Slot 0 is not joined, and the Join below takes
                ' slots 1 to 25.
                Dim c(25) As String
                ' Every slot holds "", so each column with no value becomes an empty field.
                For k As Integer = 0 To 25 : c(k) = "" : Next
                c(1) = ft.Index.ToString : c(2) = b.ToString : c(16) = ft.NOMEFILE_XML_FULL : c(14) = ft.IDPROG_RECORD
                If ft.IsFatturaOrdinaria Then
                    With ft.FTE_ORD
                        c(3) = .FatturaElettronicaBody(b).DatiGenerali.DatiGeneraliDocumento.Data
                        c(4) = .FatturaElettronicaBody(b).DatiGenerali.DatiGeneraliDocumento.Numero
                        c(5) = .FatturaElettronicaBody(b).DatiGenerali.DatiGeneraliDocumento.TipoDocumento
                        ' Simplified bodies leave c(12), the document total, empty.
                        c(12) = .FatturaElettronicaBody(b).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
                        With .FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici
                            c(7) = .CodiceFiscale : c(8) = If(.IdFiscaleIVA Is Nothing, "", .IdFiscaleIVA.IdCodice)
                            ' xxxCodiceConto fills c(9), the supplier's account column that the
                            ' posting reads at BaseColumn+9.
                            c(9) = .Anagrafica.xxxCodiceConto
                            c(21) = Trim(.Anagrafica.Denominazione & " " & .Anagrafica.Cognome & " " & .Anagrafica.Nome)
                        End With
                    End With
                Else
                    With ft.FTE_SEMP
                        c(3) = .FatturaElettronicaBody(b).DatiGenerali.DatiGeneraliDocumento.Data
                        c(4) = .FatturaElettronicaBody(b).DatiGenerali.DatiGeneraliDocumento.Numero
                        c(5) = .FatturaElettronicaBody(b).DatiGenerali.DatiGeneraliDocumento.TipoDocumento
                        With .FatturaElettronicaHeader.CedentePrestatore
                            c(7) = .CodiceFiscale : c(8) = If(.IdFiscaleIVA Is Nothing, "", .IdFiscaleIVA.IdCodice)
                            c(9) = .xxxCodiceConto
                            c(21) = Trim(.Denominazione & " " & .Cognome & " " & .Nome)
                        End With
                    End With
                End If
                ' The selection text, one separator and BaseColumn more separators come before
                ' c(1), so c(k) lands in column BaseColumn+k. For example, with BaseColumn 2 there
                ' are three separators before c(1), which puts it in column 3.
                righe.Add(sel & sep & String.Concat(Enumerable.Repeat(sep, BaseColumn)) & String.Join(sep, c, 1, 25))
            Next
        Next
        DGWLista.AddItems(righe, -1)
        FormatGridRows()
        PanelProgressBar.Visible = False
    End Sub
#End Region

#Region "Quick checks of a file before it is imported"
    ''' <summary>
    ''' A failed full read returns the default result, with every text "" and bAllegati False.
    ''' </summary>
    Private Function ControllaFTXML(fileXML As String) As strctControlloXML
        Dim r As New strctControlloXML
        Dim ft As New clsFTE_XML
        If ft.ReadXML(fileXML, False) <> "" Then Return r
        ' The file is parsed a second time. .P7M files, matched in any case, go through
        ' ConvertP7MtoXML_CryptoSysPKI to get their XML text, and other files are read as plain
        ' text.
        Dim doc = XDocument.Parse(If(fileXML.ToUpper.EndsWith(".P7M"), ft.ConvertP7MtoXML_CryptoSysPKI(fileXML), File.ReadAllText(fileXML)))
        ' This returns the first element anywhere with that local name, whatever its namespace,
        ' trimmed, or "" when there is none. In a file with several bodies, that is the first
        ' body's value.
        Dim v = Function(name As String) As String
                    Dim e = doc.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = name)
                    Return If(e Is Nothing, "", e.Value.Trim)
                End Function
        ' The name is searched only under the first element called parent, so IdCodice under
        ' CedentePrestatore is the seller's and not the buyer's.
        Dim part = Function(parent As String, name As String) As String
                       Dim p = doc.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = parent)
                       If p Is Nothing Then Return ""
                       Dim e = p.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = name)
                       Return If(e Is Nothing, "", e.Value.Trim)
                   End Function
        ' A readable e-invoice is of kind "FT" followed by its document type (TD01 ...).
        r.sTipoFile = "FT" & v("TipoDocumento")
        r.sDataDoc = v("Data")
        r.sNumDoc = v("Numero")
        r.sCedentePartitaIVA = part("CedentePrestatore", "IdCodice")
        r.sCedenteCodFiscale = part("CedentePrestatore", "CodiceFiscale")
        r.sNomeCedente = part("CedentePrestatore", "Nome")
        r.sCognomeCedente = part("CedentePrestatore", "Cognome")
        ' A seller that is a company has Denominazione in place of Cognome, so that text fills the
        ' surname field.
        If r.sCognomeCedente = "" Then r.sCognomeCedente = part("CedentePrestatore", "Denominazione")
        r.sCessionarioPartivaIVA = part("CessionarioCommittente", "IdCodice")
        r.sCessionarioCodFiscale = part("CessionarioCommittente", "CodiceFiscale")
        r.sSoggettoEmittente = v("SoggettoEmittente")
        ' This is True when any Allegati element appears anywhere in the file.
        r.bAllegati = doc.Descendants().Any(Function(x) x.Name.LocalName = "Allegati")
        Return r
    End Function

    Private Function ControllaCORRI_XML(fileXML As String) As strctControlloCO_XML
        Dim r As New strctControlloCO_XML
        Dim co As New clsCORRI_XML
        ' As in ControllaFTXML, a failed read returns the defaults, including dTotale 0.
        If co.ReadXML(fileXML) <> "" Then Return r
        r.sFormato = co.FTE_CO.Trasmissione.Formato
        ' This takes the first ten characters, or the whole text when it is shorter. For an ISO
        ' date-time, that is its date part.
        r.sDataDoc = Strings.Left(co.FTE_CO.DataOraRilevazione, 10)
        r.Progressivo = co.FTE_CO.Trasmissione.Progressivo
        r.sPartitaIVA = co.PartitaIVA
        r.sCodFiscale = co.FTE_CO.Trasmissione.CodiceFiscaleEsercente
        r.dTotale = co.dTOTALE
        Return r
    End Function
#End Region

#Region "Customers and accounts"
    ''' <summary>The customer account of the registry whose VAT number, else fiscal code, matches.</summary>
    Private Function Ricerca_Codice_Cliente_FTE(lettera As String, prefisso As String, codFisc As String, partIVA As String, idPaese As String,
                                                ByRef suffissoPred As String, ByRef descConto As String, ByRef codIVAInd As String, ByRef aliqInd As String) As String
        sx_Select(Data.BatchRunner.RegistryArea)
        ' The keys are pairs of tag name and value, VAT number first and fiscal code second.
        Dim keys() As String = {Resources2.StringTable.GetString2(46454), partIVA.Trim, Resources2.StringTable.GetString2(151274), codFisc.Trim}
        ' With Step 2, k is 0 and then 2, so the VAT pair is tried before the fiscal-code pair.
        For k As Integer = 0 To 2 Step 2
            ' An empty value is never sought, so a missing VAT number goes straight to the fiscal
            ' code.
            If keys(k + 1) <> "" Then
                sx_SetOrder(sx_TagArea(keys(k)))
                ' The first successful seek decides the result. If CustomerFound rejects that
                ' record's account, "" is returned and the fiscal code is not tried.
                If sx_Seek(lettera & keys(k + 1)) <> 0 Then Return CustomerFound(prefisso, descConto)
            End If
        Next
        Return ""
    End Function

    ''' <summary>The customer account of the registry with the same name (customers without identifiers).</summary>
    Private Function Ricerca_Codice_Cliente_SDOT(ragSoc As String, prefisso As String, codFisc As String, partIVA As String, idPaese As String,
                                                 ByRef suffissoPred As String, ByRef descConto As String, ByRef codIVAInd As String, ByRef aliqInd As String) As String
        ' Adding "" turns Nothing into "", and an empty name returns "" without scanning the
        ' table.
        Dim nome As String = (ragSoc & "").Trim.ToUpper
        If nome = "" Then Return ""
        sx_Select(Data.BatchRunner.RegistryArea)
        sx_GoTop()
        Do While sx_Eof() = 0
            ' Names are compared trimmed and upper-cased, so "Rossi Mario " matches "ROSSI MARIO".
            If sx_GetString(Resources2.StringTable.GetString2(104746)).Trim.ToUpper = nome Then
                Dim r As String = CustomerFound(prefisso, descConto)
                ' A same-name record whose account is rejected does not end the scan, so later
                ' records with that name are still tried.
                If r <> "" Then Return r
            End If
            sx_Skip(1)
        Loop
        Return ""
    End Function

    Private Function CustomerFound(prefisso As String, ByRef descConto As String) As String
        ' This reads the registry record the caller has positioned on.
        Dim conto As String = sx_GetString(Resources2.StringTable.GetString2(1002692)).Trim
        ' An empty account, or one not starting with prefisso, gives "". An empty prefisso accepts
        ' any account, and descConto is set only when the account is accepted.
        If conto = "" OrElse (prefisso <> "" AndAlso Not conto.StartsWith(prefisso)) Then Return ""
        descConto = sx_GetString(Resources2.StringTable.GetString2(104746)).Trim
        Return conto
    End Function

    ''' <summary>The revenue account the rate grid gives for this VAT rate and register (1-4), or "".</summary>
    Private Function CalcolaCodiceContoClasse(aliquota As String, registro As Integer) As String
        ' A register outside 1 to 4 falls back to the combo's choice, so register 0 with
        ' SelectedIndex 2 gives 3.
        If registro < 1 OrElse registro > 4 Then registro = cmbNumReg.SelectedIndex + 1
        ' With nothing selected, SelectedIndex -1 gives 0 above, which ends up here as register 1.
        If registro < 1 OrElse registro > 4 Then registro = 1
        ' Commas become dots before Val, which ignores culture, so "22,00" and "22.00" both give
        ' 22, and an empty rate gives 0.
        Dim rate As Double = Val((aliquota & "").Replace(",", "."))
        For r As Integer = 0 To gridAliqRicavi.RowCount - 1
            Dim cell As String = gridAliqRicavi.TextMatrix(r, 0).Trim
            ' Rates are compared as numbers, so "22" matches "22,00", and the first matching row
            ' wins. The account column is registro*2-1: register 1 reads column 1, register 2
            ' column 3, and register 4 column 7.
            If cell <> "" AndAlso Val(cell.Replace(",", ".")) = rate Then Return gridAliqRicavi.TextMatrix(r, registro * 2 - 1).Trim
        Next
        Return ""
    End Function
#End Region

#Region "Posting"
    ''' <summary>Posts the marked sales invoices (one body per row) through BuildInvoiceExport.
    ''' True when at least one was posted.</summary>
    Private Function EseguiContabilizzazioneFV() As Boolean
        ' A new list is made for each run, so records gathered by an earlier posting are not
        ' exported again.
        PendingRecords = New List(Of DataFileTools.FileHelper.RecordEntry)
        Dim conta As Long = 0, nOut As Integer = 0
        Try
            ' If the open fails, the loop is skipped but the closing message still runs and
            ' reports 0 invoices.
            If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) <> 0 Then
                With DGWLista
                    For r As Integer = 0 To .RowCount - 1
                        ShowProgress(r, .RowCount)
                        Dim sel As String = .TextMatrix(r, 0)
                        ' Only rows whose first column holds an X or a * are posted.
                        If Not (sel.Contains("X") Or sel.Contains("*")) Then Continue For
                        ' The invoice index, body index, file path and record id are read from
                        ' columns BaseColumn+1, +2, +16 and +14, as LoadDataFA lays them out.
                        Dim res As String = BuildInvoiceExport(CLng(Val(.TextMatrix(r, BaseColumn + 1))), CLng(Val(.TextMatrix(r, BaseColumn + 2))), nOut,
                                                               .TextMatrix(r, BaseColumn + 16).Trim, .TextMatrix(r, BaseColumn + 14).Trim)
                        If res = "" Then conta += 1
                        ' An empty result counts as posted. This particular string-table text
                        ' stops the whole run, and any other result skips just that row.
                        If res = Resources2.StringTable.GetString2(1002764) Then Exit For
                    Next
                End With
            End If
            sx_CloseAll()
            ' In a read-only session, the gathered records go to a file named by BuildStampedName
            ' from the archive key.
            If SessionState.AppState.IsReadOnly AndAlso PendingRecords.Count > 0 Then DataFileTools.FileHelper.ExportRecords(DataFileTools.FileHelper.BuildStampedName(SessionState.AppState.ArchiveKey), PendingRecords)
            PanelProgressBar.Visible = False
            MsgBoxOverrides.MsgBox("Contabilizzazione fatture XML eseguita. Inserite " & conta.ToString & " Fatture.", 64, "...")
        Catch ex As Exception
            sx_CloseAll()
            PanelProgressBar.Visible = False
            MsgBoxOverrides.MsgBox(ex.Message, 16, "Contabilizzazione Fatture")
        End Try
        Return conta > 0
    End Function

    ''' <summary>Posts the marked online commercial documents (one per document) through ImportDailyRecords.
    ''' True when at least one was posted.</summary>
    Private Function ImportFteLines() As Boolean
        PendingRecords = New List(Of DataFileTools.FileHelper.RecordEntry)
        ' ultimo starts at -1 so that the first marked row always differs from it.
        Dim conta As Long = 0, ultimo As Long = -1
        ' AndAlso opens the report table only after the handle has been acquired.
        If Data.BatchRunner.AcquireTertiaryHandle(Resources2.StringTable.GetString2(70)) <> 0 AndAlso Data.BatchRunner.OpenReportTertiaryTable("", True) Then
            With DGWLista
                For r As Integer = 0 To .RowCount - 1
                    ShowProgress(r, .RowCount)
                    Dim idx As Long = CLng(Val(.TextMatrix(r, BaseColumn + 17)))
                    ' Only "*" marks count here, and a row with the same index as the previous
                    ' posted row is skipped. For example, indexes 5, 5, 6, 5 post 5, then 6, then
                    ' 5 again.
                    If Not .TextMatrix(r, 0).Contains("*") OrElse idx = ultimo Then Continue For
                    ultimo = idx
                    Dim res As String = ImportDailyRecords(idx, r)
                    If res = "" Then conta += 1
                    ' The same string-table text as in EseguiContabilizzazioneFV stops the run.
                    If res = Resources2.StringTable.GetString2(1002764) Then Exit For
                Next
            End With
        End If
        ' The tables are closed whether or not the opens above succeeded.
        sx_CloseAll()
        PanelProgressBar.Visible = False
        Return conta > 0
    End Function

    ''' <summary>Saves the default accounts of the online documents mode: those it shares with the
    ''' receipts mode, then its own VAT code field.</summary>
    Private Sub RegistraContiPredefinitiDCO()
        ' The shared accounts are written first, and the online documents' own field follows in
        ' its own table.
        RegistraContiPredefinitiCO()
        If Data.BatchRunner.OpenReportAmountColumnTable(Resources2.StringTable.GetString2(70), True) Then
            ' The setting is written to the table's first record.
            sx_Go(1)
            sx_Replace(Resources2.StringTable.GetString2(320724), 1024, ByteConverter.ToDefaultBytes(txtCodIvaCorrispettivi.Text))
            sx_Close()
        End If
    End Sub

    ''' <summary>The journal protocol of an entry already made in this register for this invoice
    ''' number (the number sits at positions 4-13 of the notes), with the sign a credit note or an
    ''' invoice gives; "" when there is none.</summary>
    Private Function NumProtDaNumFatt(registro As String, numFattura As String, notaCredito As Boolean) As String
        Dim trovato As String = ""
        ' If the journal cannot be opened, "" is returned before anything else is read.
        If Not Data.BatchRunner.OpenJournal(Resources2.StringTable.GetString2(70), True) Then Return ""
        ' The sign is the first character of one of two string-table texts, chosen by notaCredito,
        ' and is compared with character 17 of an entry field.
        Dim segno As String = Strings.Left(Resources2.StringTable.GetString2(If(notaCredito, 46, 64)), 1)
        sx_GoTop()
        Do While sx_Eof() = 0
            ' All three must match: the register, the invoice number in characters 4 to 13 of the
            ' notes compared trimmed (so "123" matches a padded "123"), and the sign character.
            If sx_GetString(Resources2.StringTable.GetString2(134900)).Trim = registro.Trim AndAlso
               Mid(sx_GetString(Resources2.StringTable.GetString2(132866)), 4, 10).Trim = numFattura.Trim AndAlso
               Mid(sx_GetString(Resources2.StringTable.GetString2(135150)), 17, 1) = segno Then
                trovato = sx_GetString(Resources2.StringTable.GetString2(134854)).Trim
                ' The first match in table order wins.
                Exit Do
            End If
            sx_Skip(1)
        Loop
        sx_Close()
        Return trovato
    End Function

    ''' <summary>Writes the invoice's due dates to the schedule table, numbering on from its last line.</summary>
    Private Sub ScriviScadenze(conto As String, note As String, scadenze As List(Of InvoiceLine), numReg As Integer, numFattura As String, dataFattura As String,
                               numDoc As String, notaCredito As Boolean, totaleIVA As Decimal, voceIVA As String)
        If Not Data.BatchRunner.OpenScheduleTable(Resources2.StringTable.GetString2(70), True) Then Exit Sub
        Dim riga As Integer = 1
        sx_GoBottom()
        ' Numbering continues from the last record's line field plus one, so a last line of "7"
        ' numbers two new due dates 8 and 9. An empty table, or a field that is not a number,
        ' starts at 1.
        If sx_Eof() = 0 Then riga = CInt(Val(sx_GetString(Resources2.StringTable.GetString2(258990)))) + 1
        For Each s In scadenze
            sx_AppendBlank()
            sx_Replace(Resources2.StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(s.DueDate))
            sx_Replace(Resources2.StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(riga.ToString(Resources2.StringTable.GetString2(486))))
            sx_Replace(Resources2.StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(conto))
            sx_Replace(Resources2.StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(s.Description))
            sx_Replace(Resources2.StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(numDoc))
            sx_Replace(Resources2.StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(259258)))
            ' Credit notes store negative amounts, so 150 is written as -150.
            sx_PutDouble(Resources2.StringTable.GetString2(259002), If(notaCredito, -s.Amount, s.Amount))
            riga += 1
        Next
        ' A single commit follows once every due date has been appended.
        sx_Commit()
        sx_Close()
    End Sub

    ''' <summary>Flat-rate regime (the caller asks only then): True when the entry goes to a sales
    ''' register, whose invoices such a taxpayer issues without VAT.</summary>
    Private Function Controlli_RegForfettario(registro As String, numFattura As String, descConto As String) As Boolean
        ' Only the register is checked: the result is True when it starts with this string-table
        ' text.
        Return registro.StartsWith(Resources2.StringTable.GetString2(132828))
    End Function
#End Region

End Class
End Namespace
