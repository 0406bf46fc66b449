' Code behind an invoice form that reads and updates record-based tables through the Apollo cursor
' API. It collects document numbers across yearly archives, subtracts line quantities from
' per-article counters, fills a delivery-destination picker and writes a rounding row into the
' invoice grid. The archive in use is chosen by AppState.ClientNote and AppState.ArchiveKey
' followed by FileSetup.rll_setfile. Methods that switch archives restore the original key before
' returning. Each table access follows the same order: open through BatchRunner (or select a work
' area), seek or query, read and skip, then close. LoadCustomerDestinations fills ArticleRows, and
' OnDestinationSelected reads it back by combo index.
Imports QuickMastro
Imports Data
Imports SessionState
Imports FileServices
Imports Calculations
Imports Formatting
Imports Lookup

Namespace Invoicing9
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills MatriceNrDoc and MatriceDataDoc (indices 1 to 30) with distinct document numbers and
    ''' the archive key each came from. It scans one archive per year from daData to aData, both
    ''' read as dd/mm/yyyy. A record is collected when its date falls in the range, its series is
    ''' "FTdiVE" and its type equals NumDoc. With Prior set, documents whose total is zero are left
    ''' out. Any runtime error shows a message, closes all tables and restores the original archive
    ''' key.
    ''' </summary>
    Public Sub ExportDocumentRows(ByVal NumDoc As String, ByVal daData As String, ByVal aData As String, ByRef MatriceNrDoc As Object, ByRef MatriceDataDoc As Object, ByVal Prior As Boolean)
        On Error GoTo wrapErr
        Dim Totale As Decimal
        Dim SerieFatt, NrDocEv As String
        Dim NrDoc, TipoDoc, NrDocPrecedente, SerieDoc As String
        Dim DataDocInizio, DataDocFine, DataDoc As String
        Dim RicercaNrDoc As String
        Dim DateEuro1, DateEuro2, DateEuro3 As Integer
        Dim Dd, Mm, Aa, Gg, Mmf, Aaf As Integer
        Dim bb As Integer
        Dim r, RecCount As Integer
        Dim FattOK As Boolean
        Dim Rf As Integer
        Dim CodIva As Integer
        '
        For i = 1 To 30
            ' Both arrays are cleared first, so slots past the last match stay empty and callers
            ' can stop at the first blank.
            MatriceNrDoc(i) = ""
            MatriceDataDoc(i) = ""
        Next i
        '
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        '
        Apollo.ApolloAPI.sx_Go(Me.SearchMode)
        '
        If Me.CustomerCode = "FT" Then Apollo.ApolloAPI.sx_Go(Me.SearchMode + 4)
        '
        CodIva = Apollo.ApolloAPI.sx_GetInteger("IDPDXCC")
        ' The IDPDXCC value of the record at position SearchMode is kept in RecordCount. When
        ' CustomerCode is "FT", the record four positions further on is used instead.
        RecordCount = CodIva
        '
        Apollo.ApolloAPI.sx_Close()
        '
        Dim Cicl As Integer
        ' Characters 7 to 10 hold the year. For 15/03/2022 to 10/01/2024 the span is 2, so three
        ' archives are scanned. When the end year is before the start year, only the current
        ' archive is scanned.
        Dim AnnoInizio As Integer = Val(Mid(daData, 7, 4))
        Dim AnnoFine As Short = Val(Mid(aData, 7, 4))
        Cicl = 0
        If Not (AnnoFine < AnnoInizio) Then Cicl = AnnoFine - AnnoInizio
        RicercaNrDoc = AppState.ClientNote
        Dim contarighe As Short = 0
        Dim VariatoNrDoc As Boolean = False
        Dim sQuery As String
        For Rf = Cicl To 0 Step -1
            ' Rf counts down, so archives are visited from oldest to newest. With a saved key of
            ' 2024 and Cicl 2, the keys are 02022, 02023 and 02024.
            AppState.ClientNote = (Val(RicercaNrDoc) - Rf).ToString("00000")
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            ' Archives whose file does not exist are skipped silently.
            If System.IO.File.Exists(AppState.ReportDestinationText) Then
                Select Case SearchMode
                    Case 1 : BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2 : BatchRunner.AcquireOrderLock("")
                    Case 3 : BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4 : BatchRunner.RunScanSequence("", True)
                End Select
                '
                DataDocInizio = (daData) : DataDocFine = (aData) : sQuery = "IDPDXCCDATA"
                r = Apollo.ApolloAPI.sx_Query(sQuery) : RecCount = Apollo.ApolloAPI.sx_QueryRecCount()
                Apollo.ApolloAPI.sx_GoTop()        ' Posiziona il puntatore del file alla prima registrazione.
                ' An empty result in the current archive, or SearchMode 0, ends the pass; the search
                ' stops only if nothing has been collected yet.
                If (Apollo.ApolloAPI.sx_Eof() And AppState.ClientNote = RicercaNrDoc) Or Me.SearchMode = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    If contarighe = 0 Then Exit For
                Else
                    '
                    NrDocPrecedente = ""
                    ' The number of the first record returned seeds LastDocumentNumber, which is
                    ' used to detect when the number changes.
                    Me.LastDocumentNumber = Apollo.ApolloAPI.sx_GetString("IDPDXCCNRDO")
                    Do While True
                        Select Case SearchMode
                            Case 1 : Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnADArea)
                            Case 2 : Apollo.ApolloAPI.sx_Select(BatchRunner.Setting68)
                            Case 3 : Apollo.ApolloAPI.sx_Select(BatchRunner.QuaternaryCursor)
                            Case 4 : Apollo.ApolloAPI.sx_Select(BatchRunner.ScanCursor)
                        End Select
                        '
                        If Apollo.ApolloAPI.sx_Eof() Or contarighe = 30 Then Exit Do
                        NrDoc = Apollo.ApolloAPI.sx_GetString("IDPDXCCNRDO")
                        TipoDoc = Apollo.ApolloAPI.sx_GetString("IDPDXCCTİDO")
                        SerieDoc = Apollo.ApolloAPI.sx_GetString("IDPDXCCSERI").Trim()
                        DataDoc = Apollo.ApolloAPI.sx_GetString("IDPDXCCDATA")
                        Dd = Val(Mid(DataDocInizio, 1, 2)) : Mm = Val(Mid(DataDocInizio, 4, 2)) : Aa = Val(Mid(DataDocInizio, 7, 4))
                        Gg = Val(Mid(DataDocFine, 1, 2)) : Mmf = Val(Mid(DataDocFine, 4, 2)) : Aaf = Val(Mid(DataDocFine, 7, 4))
                        '
                        DateEuro1 = Val(Mid(DataDoc, 7, 4)) : DateEuro2 = Val(Mid(DataDoc, 4, 2)) : DateEuro3 = Val(Mid(DataDoc, 1, 2))
                        ' The record is considered only when the range check leaves bb at 1. The
                        ' first six date parts are recomputed on every row, but they do not
                        ' change.
                        bb = 0 : DateChecks.IsDatePartsInRange(bb, DateEuro1, DateEuro2, DateEuro3, Aa, Mm, Dd, Aaf, Mmf, Gg)
                        If bb = 1 And SerieDoc = "FTdiVE" Then
                            If Trim(NumDoc) = TipoDoc Then
                                '
                                NrDocEv = TipoDoc
                                ' Consecutive records share a document number, so only the first
                                ' record of each number is collected. NrDocPrecedente blocks the
                                ' repeats.
                                If NrDoc = LastDocumentNumber And NrDocPrecedente <> NrDoc Then
                                    NrDocPrecedente = NrDoc
                                    VariatoNrDoc = True
                                    '
                                    TipoDoc = Apollo.ApolloAPI.sx_GetString("IDPDXCCTİDO")
                                    '
                                    If Apollo.ApolloAPI.sx_GetString("IDPDXCCCFDO") = "FT" Then optFattura.Checked = True : optNota.Checked = False Else optFattura.Checked = False : optNota.Checked = True
                                    txtDataDoc.Text = Apollo.ApolloAPI.sx_GetString("IDPDXCCDATA") : SerieFatt = Apollo.ApolloAPI.sx_GetString("IDPDXCCSERI")
                                    Totale = Apollo.ApolloAPI.sx_GetDouble("IDPDXCCTOTDOC")
                                    FattOK = True
                                    ' Totale is read as a double and compared to zero, so a
                                    ' document totalling exactly 0 is dropped only when Prior is
                                    ' set.
                                    If Prior = True And Totale = 0 Then FattOK = False
                                    '
                                    If FattOK Then
                                        contarighe += 1
                                        MatriceNrDoc(contarighe) = NrDoc
                                        ' The archive key is stored rather than the record date,
                                        ' so a caller can reopen the archive that holds this
                                        ' document.
                                        MatriceDataDoc(contarighe) = AppState.ClientNote
                                    End If
                                Else
                                    ' When a new number appears, LastDocumentNumber takes it and
                                    ' the loop restarts without skipping. The same record then
                                    ' matches and is collected. A repeat of the current number is
                                    ' stepped over instead. For records A, A, B: the first A is
                                    ' collected, the second A is skipped, and B updates the number
                                    ' and is collected on the second pass.
                                    If NrDoc <> LastDocumentNumber Then
                                        LastDocumentNumber = Apollo.ApolloAPI.sx_GetString("IDPDXCCNRDO")
                                    Else
                                        Apollo.ApolloAPI.sx_Skip(1)
                                    End If
                                    Continue Do
                                End If
                            End If
                        End If
                        ' Records that fail the filters are passed over here.
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    Loop
                    '
                End If
                Apollo.ApolloAPI.sx_CloseAll()
            End If
        Next
        '
        AppState.ClientNote = RicercaNrDoc
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()
        '
        Exit Sub
' RicercaNrDoc is Nothing only if the error happened before the key was saved. In that case the
' archive was never switched.
wrapErr:
        MsgBox(Err.Description, MsgBoxStyle.Critical, ksMsgTitle)
        Apollo.ApolloAPI.sx_CloseAll()
        If RicercaNrDoc IsNot Nothing Then
            AppState.ClientNote = RicercaNrDoc
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
        End If
    End Sub
    ''' <summary>
    ''' For each listed entry whose archive key matches the current one, it seeks the document and
    ''' walks its consecutive records. Each article code found in those records has its quantity
    ''' subtracted from that article's counter. The counter field is named after SearchMode, so for
    ''' mode 2 it is IDARXCCQELI2 or IDARXCCQANC2. The sub exits with a message if the page cannot
    ''' be resolved, or if an entry is not found.
    ''' </summary>
    Private Sub ApplyPaymentsToBalances()
        Dim campoAnc, campoEli, ss2, big1 As String
        Dim xxx As Integer
        Dim nrDocCorr As String
        Dim MaxRiga As Integer
        Dim nrDocBase, idpf As String
        Dim cc As Integer
        Dim qta, qta0, qta30 As Decimal
        Dim strappo1 As String
        Dim eraBase As Boolean = False
        Call BatchRunner.OpenReportExtraColumnAFTable("z0", True)
        '
        Dim xNumPagina As Short
        ' A result of -1 means no work area was resolved, so nothing is read or changed.
        xNumPagina = ScheduleHelper.ResolveActionCode("IDPDVE", Me.SearchMode, gsBOTH) : If xNumPagina = -1 Then MsgBox("errore in ricerca pagina", MsgBoxStyle.Critical, ksErrorTitle) : Exit Sub
        '
        For cc = 1 To 300
            ' The entry is taken as an integer key. For example, "12.0" becomes "12", and blank
            ' entries are ignored.
            If Trim(QuantityList(cc)) <> "" Then idpf = Val(QuantityList(cc)).ToString("0") Else idpf = ""
            ' Entries tied to another archive key are not processed. The eraBase flag makes sure
            ' the warning appears at most once per call.
            If idpf <> "" And DiscountList(cc) <> AppState.ClientNote And Not eraBase Then
                MsgBox("Attenzione : questa conversione è previsto solo per la Fattura Base" & vbCrLf & "e non per le Fatture successive", vbInformation, ksMsgTitle) : eraBase = True
            End If
            '
            If idpf <> "" And DiscountList(cc) = AppState.ClientNote Then
                '
                Apollo.ApolloAPI.sx_Select(xNumPagina)
                ' A failed seek ends the whole sub, not just this entry. Counters already updated
                ' for earlier entries stay committed.
                If Apollo.ApolloAPI.sx_Seek(idpf) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    If Not _isBusy Then MsgBox("Attenzione il Articolo <" & idpf & "> non è presente in archivio.", vbExclamation, ksMsgTitle)
                    Exit Sub
                End If
                '
                nrDocBase = Apollo.ApolloAPI.sx_GetString("IDPDXCCNRDO")
                '
                MaxRiga = 1
                ' A document spans consecutive records with the same IDPDXCCNRDO. MaxRiga rises by
                ' 15 per record and stops the walk once it reaches 1465, so at most 98 records are
                ' read.
                Do While True
                    nrDocCorr = Apollo.ApolloAPI.sx_GetString("IDPDXCCNRDO")
                    If nrDocCorr = nrDocBase And MaxRiga < 1465 Then
                        strappo1 = Apollo.ApolloAPI.sx_GetString("IDPDXCCCFDO")
                        For i = MaxRiga To MaxRiga + 15
                            Apollo.ApolloAPI.sx_Select(xNumPagina)
                            ' xxx runs from 1 to 16 in every record, regardless of MaxRiga, so
                            ' fields IDPDXCCCOAR00001 to IDPDXCCCOAR00016 are read from each one.
                            xxx = 1 + (i - MaxRiga)
                            big1 = Apollo.ApolloAPI.sx_GetString("IDPDXCCCOAR" + Val(xxx).ToString("00000"))   ' Codice Articolo di collegamento
                            ' The first 13 characters hold the article code. Blank slots and the
                            ' VARI placeholders are skipped.
                            ss2 = Mid(big1 + Space(13), 1, 13)
                            If Trim(ss2) <> "" And Trim(ss2) <> Trim("VARI") And Trim(ss2) <> Trim("VARI-SERV/MO") Then
                                ' The quantity sits at characters 161 to 167 of the slot text. The
                                ' article work area is selected before the seek, and the page is
                                ' reselected at the top of each slot.
                                qta = Val(Mid(big1, 161, 7)) : Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                If Apollo.ApolloAPI.sx_Seek(ss2) <> 0 Then
                                    If strappo1 = "IDPDVE" Then
                                        ' Documents whose CFDO is IDPDVE reduce the QELI counter.
                                        ' Every other value reduces QANC. Str adds a leading space
                                        ' before a positive number, and Trim removes it.
                                        campoEli = "IDARXCCQELI" + Trim(Str(SearchMode))
                                        qta30 = Apollo.ApolloAPI.sx_GetDouble(campoEli)
                                        Apollo.ApolloAPI.sx_PutDouble(campoEli, qta30 - qta)
                                    Else
                                        campoAnc = "IDARXCCQANC" + Trim(Str(SearchMode))
                                        qta0 = Apollo.ApolloAPI.sx_GetDouble(campoAnc)
                                        Apollo.ApolloAPI.sx_PutDouble(campoAnc, qta0 - qta)
                                    End If
                                    Apollo.ApolloAPI.sx_Commit()                              ' Scrive il record
                                End If
                            End If
                        Next
                    Else
                        Exit Do
                    End If
                    '
                    Apollo.ApolloAPI.sx_Select(xNumPagina)
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    MaxRiga = MaxRiga + 15
                Loop
            End If
        Next
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub
    ''' <summary>
    ''' Resets ArticleRows and lists up to 119 destinations stored under the customer code in
    ''' txtCliente. The combo starts disabled and is enabled only when at least one destination is
    ''' found.
    ''' </summary>
    Private Sub LoadCustomerDestinations()
        cmbSelDestinatario.Items.Clear() : cmbSelDestinatario.Enabled = False
        Dim strName As String
        Dim i, j As Integer
        For i = 1 To 150
            For j = 1 To 10
                ArticleRows(i, j) = ""
            Next
        Next
        Dim ScriviCliFor As String = txtCliente.Text.Trim
        Call BatchRunner.RunOrderedItemBatch("", True) : i = 1
        ' Records are read in key order from the seek, and reading stops at the first record whose
        ' A01COD differs.
        If Apollo.ApolloAPI.sx_Seek(ScriviCliFor) Then
            Do While True
                ' Rows are capped at 119, well below the 150 rows cleared above.
                If i < 120 Then
                    If Apollo.ApolloAPI.sx_Eof Then Exit Do
                    strName = Apollo.ApolloAPI.sx_GetString("A01COD").Trim
                    If strName <> ScriviCliFor Then Exit Do
                    ArticleRows(i, 1) = Apollo.ApolloAPI.sx_GetString("CF1COD").Trim
                    ArticleRows(i, 2) = Apollo.ApolloAPI.sx_GetString("CF1RAG").Trim
                    ArticleRows(i, 3) = Apollo.ApolloAPI.sx_GetString("CF1RAG1").Trim
                    ArticleRows(i, 4) = Apollo.ApolloAPI.sx_GetString("CF1IND").Trim
                    ArticleRows(i, 5) = Apollo.ApolloAPI.sx_GetString("CF1LOC").Trim
                    ArticleRows(i, 6) = Apollo.ApolloAPI.sx_GetString("CF1PRV").Trim
                    ArticleRows(i, 7) = Apollo.ApolloAPI.sx_GetString("CF1CAP").Trim
                    ' The code is padded to 15 characters so that the names line up in the list.
                    Me.cmbSelDestinatario.Items.Add(
                        Mid(ArticleRows(i, 1) + Space(15), 1, 15) + " - " + ArticleRows(i, 2))
                    i += 1 : Apollo.ApolloAPI.sx_Skip(1)
                Else
                    Exit Do
                End If
            Loop
        End If
        '
        Apollo.ApolloAPI.sx_Close()
        If cmbSelDestinatario.Items.Count > 0 Then
            ' The placeholder at index 0 shifts the list, so combo index n matches ArticleRows row
            ' n. SelectedIndex is set while the combo is still disabled. The change handler
            ' therefore runs without touching the destination boxes.
            cmbSelDestinatario.Items.Insert(0, " >> Stesso Cliente ESCLUSO") : cmbSelDestinatario.SelectedIndex = 0 : cmbSelDestinatario.Enabled = True
        Else
            cmbSelDestinatario.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Copies the chosen destination from ArticleRows into the destination text boxes, indexed by
    ''' the combo position.
    ''' </summary>
    Private Sub OnDestinationSelected(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSelDestinatario.SelectedIndexChanged
        Dim ind As Integer
        Dim sel As String
        ' The boxes are cleared only while the combo is enabled. When it is disabled, sel stays
        ' Nothing, which compares equal to "", so nothing is filled in.
        If cmbSelDestinatario.Enabled Then
            sel = Trim(cmbSelDestinatario.Text)
            txtDestina0.Text = ""
            txtDestina1.Text = ""
            txtIndirizzoDesti0.Text = ""
            txtIndirizzoDesti1.Text = ""
            txtIndirizzoDesti2.Text = ""
        End If
        '
        If sel <> Trim(" >> Stesso Cliente ESCLUSO") And sel <> "" Then
            '
            ind = cmbSelDestinatario.SelectedIndex
            ' Row 0 is never read here, because index 0 is the placeholder excluded above.
            txtDestina0.Text = ArticleRows(ind, 2)
            txtDestina1.Text = ArticleRows(ind, 3)
            txtIndirizzoDesti0.Text = ArticleRows(ind, 4)
            txtIndirizzoDesti1.Text = ArticleRows(ind, 5)
            txtIndirizzoDesti2.Text = Trim(ArticleRows(ind, 6)) + " - " + ArticleRows(ind, 7)
        End If
    End Sub
    ''' <summary>
    ''' Removes the first VARI/na rounding row and recalculates. It then writes a new rounding row
    ''' so the net total reaches a whole number.
    ''' </summary>
    Private Sub RemoveRowAndRebalance()
        With flexFatture
            '
            For i = 1 To .RowCount - 1
                ' The loop starts at row 1 and removes at most one matching row, because Exit For
                ' follows the removal.
                If Trim(.TextMatrix(i, 0)) = Trim("VARI") And Trim(.TextMatrix(i, 1)) = Trim("na") Then
                    .RemoveItem(i) : Me.RecalculateTotals(False) : Exit For
                End If
            Next
            'ricarica arrotondamenti
            Dim Netto, netto0, Diff As Decimal
            Dim IDPRMax As Short
            ' Diff is the amount needed to round the net total to a whole number. For 123.46 the
            ' rounded value is 123, so Diff is -0.46. Decimal rounding sends halves to the even
            ' number, so 122.50 becomes 122.
            Netto = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)) : netto0 = System.Math.Round(Netto, 0) : Diff = System.Math.Round(netto0 - Netto, 2)

            Dim Xx, Prog, Cicli As Decimal
            IDPRMax = 0 : Prog = 0 : Xx = -1
            'memorizzo il progressivo maggiore
            For i = 0 To .RowCount - 1
                ' The first row with an empty code becomes the target for the rounding row. If no
                ' row is empty, IDPRMax stays 0 and row 0 is overwritten.
                If Trim(.TextMatrix(i, 0)) = "" Then
                    IDPRMax = i
                    Exit For
                End If
                Prog = Val(AmountFormatter.RoundToDecimals(.TextMatrix(i, 5), 2))
                Cicli = Val(.TextMatrix(i, 9))
                If Prog > Xx And Cicli = 0 Then
                    Xx = Prog
                End If
            Next

            ' Columns 4 and 5 both carry Diff, and column 6 is set to 22. RecalculateTotals then
            ' includes this row in the totals.
            .TextMatrix(IDPRMax, 0) = "VARI" : .TextMatrix(IDPRMax, 1) = "na"
            .TextMatrix(IDPRMax, 2) = "na" : .TextMatrix(IDPRMax, 3) = "" : .TextMatrix(IDPRMax, 13) = "na"
            .TextMatrix(IDPRMax, 4) = AmountFormatter.NormalizeDecimalText(Diff)
            .TextMatrix(IDPRMax, 5) = AmountFormatter.NormalizeDecimalText(Diff)
            .TextMatrix(IDPRMax, 6) = "22"
        End With
        Call RecalculateTotals(False)
    End Sub

End Class
End Namespace
