' Keeps a grid of accrual rows in step with the invoice line grid, saves those rows as one keyed
' record in the accruals archive, and manages the invoice's attachment file. UpdateAccruals
' rebuilds FlexRatei from FlexFA and runs again after each start or end date edit and each tab
' change, storing each row's progressive amount in AttachmentNames at index row + 1.
' SaveInstallments then reads grid rows 0 to 8, those AttachmentNames entries and the caller's
' righe array. It writes them into numbered fields of a new or replaced record, then stores that
' record's key on the record found by the caller's key. The attachment handlers share
' AttachmentName and _attachmentRemoved, and SoloVisualizza locks the form for viewing only.
Imports Accounting
Imports AmountTools
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports DatabaseAccess
Imports Formatting
Imports QuickMastro.MsgBoxOverrides
Imports ReportProcessing
Imports SessionState

Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
    '   *******************************************
    '   * Parametri passati al Form
    '   ******************************************
    '   *******************************************
    '   * Chiave Movimento Contabile
    '   *******************************************
    '   *******************************************
    '   * Variabile Array
    '   *******************************************
    '   *******************************************
    '   * NOME FILE Allegato
    '   *******************************************
    '   *******************************************
    '   * Variabile da Impostare per settare
    '   * Cancellazione PATH Allegato
    '   *******************************************
    '   *******************************************
    '   * Nome File Allegato esistente
    '   *******************************************

    '   *********************************************
    '   * FUNZIONE APERTURA TELA GESTIONE RATEI
    '   *********************************************
    Private Sub UpdateAccruals()
        ' Rebuilds the accrual grid from scratch while chkRatei is checked. The first three
        ' columns of each FlexFA row are copied into the same FlexRatei row, so FlexRatei needs at
        ' least as many rows as FlexFA. Columns 3 and 4 are not copied, so dates typed there
        ' survive each rerun. Rows whose code starts with SimRate get shares computed from their
        ' date range, and all other rows are reset to neutral values. When chkRatei is unchecked,
        ' the frame is hidden only if the form is already shown.
        Dim inizio As Date
        Dim fine As Date
        Dim testoData As String
        Dim dataInizio As String
        Dim dataFine As String
        Dim dataDoc As String
        Dim dataCorrente As String
        Dim giorni As Integer
        Dim progressivo As Decimal       'progressivo imponibile
        Dim sommaRatei As Decimal       'variabile per somma ratei
        Dim differenza As Decimal       'per calcolare differenza
        Dim numeroGiorni As Integer
        Dim codice As String
        Dim imponibile As Decimal
        Dim importoTesto As String
        '   *****************************************************
        '   * START PROGRAM
        '   *****************************************************
        If chkRatei.Checked = True Then
            frameRatei.Visible = True
            '   *****************************************************
            '   * Carica Codici Beni
            '   *****************************************************
            For riga As Integer = 0 To FlexFA.RowCount - 1
                With FlexRatei
                    For colonna As Integer = 0 To 2
                        .TextMatrix(riga, colonna) = FlexFA.TextMatrix(riga, colonna)
                    Next
                    codice = .TextMatrix(riga, 0).Trim
                    importoTesto = .TextMatrix(riga, 2)
                    imponibile = Val(AmountFormatter.NormalizeDecimalText(importoTesto))
                    differenza = 0
                    ' Appending a space makes an empty code yield a space instead of an empty Mid
                    ' result, so blank rows compare cleanly and fall into the non-accrual branch.
                    If Mid(codice & Space(1), 1, 1) = SimRate Then
                        testoData = .TextMatrix(riga, 3).Trim
                        ' Both bounds default to the date held in AppState.CurrencyCode, which is
                        ' used whenever column 3 or 4 does not hold a parseable date.
                        inizio = CDate(AppState.CurrencyCode)
                        fine = CDate(AppState.CurrencyCode)
                        If IsDate(testoData) Then
                            inizio = CDate(testoData)
                        End If
                        testoData = .TextMatrix(riga, 4).Trim
                        If IsDate(testoData) Then
                            fine = CDate(testoData)
                        End If
                        ' The end date is rebuilt as day, month and year text separated by
                        ' SEPARATOREDATA, the same layout as dataInizio, before both are passed to
                        ' ComputeInstallmentShares.
                        dataFine = fine.Day.ToString(FORMATOGIORNO) & SEPARATOREDATA & fine.Month.ToString(FORMATOGIORNO) & SEPARATOREDATA & fine.Year.ToString(FORMATOANNO)
                        dataDoc = mskDataDoc.Text
                        dataCorrente = AppState.CurrencySymbol
                        ' A negative day difference means the start precedes the
                        ' AppState.CurrencyCode date. The start is then clamped to that date, both
                        ' in column 3 and in inizio, so shares are never computed from an earlier
                        ' start.
                        giorni = CInt(DateDiff(INTERVALLOGIORNI, CDate(AppState.CurrencyCode), inizio))
                        If giorni < 0 Then
                            .TextMatrix(riga, 3) = AppState.CurrencyCode
                            inizio = CDate(AppState.CurrencyCode)
                        End If
                        dataInizio = inizio.Day.ToString(FORMATOGIORNO) & SEPARATOREDATA & inizio.Month.ToString(FORMATOGIORNO) & SEPARATOREDATA & inizio.Year.ToString(FORMATOANNO)
                        ' The four accumulators are zeroed before each row's call so nothing
                        ' carries over from the previous accrual row. Their values after the call
                        ' are what gets written to the grid below.
                        progressivo = 0
                        sommaRatei = 0
                        numeroGiorni = 0
                        differenza = 0
                        Call RecordProcessor.ComputeInstallmentShares(dataInizio, dataFine, dataDoc, dataCorrente, imponibile, progressivo, sommaRatei, numeroGiorni, differenza)
                        ' Column 6 receives sommaRatei and column 7 the day count.
                        ' AttachmentNames(riga + 1) receives the progressive amount; the +1 offset
                        ' lets SaveInstallments read AttachmentNames(n) for grid row n - 1.
                        .TextMatrix(riga, 6) = AmountFormatter.FormatDecimal(sommaRatei, 2)
                        .TextMatrix(riga, 7) = Str(numeroGiorni)
                        AttachmentNames(riga + 1) = AmountFormatter.FormatDecimal(progressivo, 2)
                    Else
                        ' Non-accrual rows show the registration date and AppState.CurrencySymbol
                        ' as their range, zero shares and days, and "****" in place of a
                        ' progressive amount.
                        .TextMatrix(riga, 3) = mskDataReg.Text
                        .TextMatrix(riga, 4) = AppState.CurrencySymbol
                        .TextMatrix(riga, 6) = "0"
                        .TextMatrix(riga, 7) = "0"
                        AttachmentNames(riga + 1) = "****"
                        differenza = 0
                    End If
                    ' Column 5 shows differenza, which stays 0 for non-accrual rows because it is
                    ' reset both at the top of the loop and in the else branch.
                    .TextMatrix(riga, 5) = AmountFormatter.FormatDecimal(differenza, 2)
                    ' Columns 3 and 4 are the only cells OnInstallmentCellBeginEdit lets the user
                    ' edit, and they get the panel background on every rebuild.
                    .CellBack(riga, 3, riga, 3) = AppState.PanelBackColor
                    .CellBack(riga, 4, riga, 4) = AppState.PanelBackColor
                End With
            Next
            '
        Else
            If Me.Visible = True Then
                frameRatei.Visible = False
            End If
        End If

    End Sub
    '
    Private Sub OnInstallmentCellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles FlexRatei.CellBeginEdit
        ' Restricts editing of the accrual grid to start and end date columns 3 and 4, and only on
        ' rows whose code begins with SimRate. Editing a date cell on any other row is cancelled
        ' and MSGCODICERATEO is shown, while every other column is cancelled silently. Nothing is
        ' checked while the grid is hidden.
        Dim codice As String
        Dim riga As Integer
        Dim colonna As Integer

        '
        If FlexRatei.Visible = True Then
            With FlexRatei

                'flag che controlla quale riga è selezionata
                riga = e.RowIndex
                'flag che controlla quale colonna è selezionata
                colonna = e.ColumnIndex

                'legge codice conto
                codice = .TextMatrix(riga, 0).Trim
                '
                If colonna = 3 Or colonna = 4 Then
                    If Mid(codice & Space(1), 1, 1) = SimRate Then
                        'permette codice
                    Else
                        e.Cancel = True
                        MsgBox(MSGCODICERATEO, vbInformation + vbOKOnly, TITOLOPROGRAMMA)
                    End If
                Else
                    e.Cancel = True
                End If
            End With
        End If

    End Sub
    '
    Private Sub OnInstallmentCellChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexRatei.CellEndEdit
        ' Validates a finished date edit in column 3 or 4 while chkRatei is checked, then reruns
        ' UpdateAccruals so the shares reflect the new range. Text of exactly 10 characters is
        ' kept as typed; any other length is first passed through LedgerDatabase.NormalizeDate and
        ' written back.
        Dim testoData As String
        Dim riga As Integer
        Dim colonna As Integer

        '
        If FlexRatei.Visible = True Then
            With FlexRatei

                'flag che controlla quale riga è selezionata
                riga = e.RowIndex
                'flag che controlla quale colonna è selezionata
                colonna = e.ColumnIndex

                If colonna = 3 Then
                    If chkRatei.Checked = True Then
                        'legge data inizio
                        testoData = .TextMatrix(riga, 3).Trim
                        If testoData.Length <> 10 Then
                            ' va convertita
                            testoData = LedgerDatabase.NormalizeDate(testoData)
                            .TextMatrix(riga, 3) = testoData
                        End If
                        '
                        If Not IsDate(testoData) Then
                            ' An unparseable start date is replaced by the AppState.CurrencyCode
                            ' date, the same default UpdateAccruals uses, so the recomputation
                            ' that follows still has a usable start.
                            MsgBox(ERRDATA, vbOKOnly + vbInformation, TITOLOPROGRAMMA)
                            .TextMatrix(riga, 3) = AppState.CurrencyCode
                        End If
                        Call UpdateAccruals()
                    End If
                End If

                If colonna = 4 Then
                    If chkRatei.Checked = True Then
                        'legge data fine
                        testoData = .TextMatrix(riga, 4).Trim
                        If testoData.Length <> 10 Then
                            ' va convertita
                            testoData = LedgerDatabase.NormalizeDate(testoData)
                            .TextMatrix(riga, 4) = testoData
                        End If
                        '
                        If Not IsDate(testoData) Then
                            ' An unparseable end date is replaced by AppState.CurrencySymbol, the
                            ' value UpdateAccruals also puts in column 4 of non-accrual rows.
                            MsgBox(ERRDATA, vbOKOnly + vbInformation, TITOLOPROGRAMMA)
                            .TextMatrix(riga, 4) = AppState.CurrencySymbol
                        End If
                        Call UpdateAccruals()
                    End If
                End If
            End With

        End If

    End Sub

    ''' <summary>
    ''' Writes the accrual grid as one record of ARCHIVIORATEI and then stores that record's key on
    ''' the record found by chiave. If _fileDescription holds a key, that record is deleted and its
    ''' key reused; otherwise a new key is built from AppState.ClientNote and a progressive number.
    ''' If the chosen key already exists, an error is shown and nothing is written. righe is read at
    ''' indexes 1 to 9 and paired with grid rows 0 to 8.
    ''' </summary>
    Private Sub SaveInstallments(ByVal chiave As String, ByRef righe As RecordExporter.FixedCharLayoutOne())
        Dim riga As Integer
        Dim nomeDataDoc As String
        Dim nomeDataReg As String
        Dim nomeProgressivo As String
        Dim nomeRatei As String
        Dim nomeResiduo As String
        Dim nomeImporto As String
        Dim nomeEvidenza As String
        Dim nomeNumDoc As String
        Dim residuoTesto As String
        Dim residuo As Decimal
        Dim evidenza As String
        Dim progressivoImp As String
        Dim ratei As String
        Dim importo As String
        Dim numDoc As String
        Dim dataDocRiga As String
        Dim dataRegRiga As String
        Dim fineRiga As String
        Dim inizioRiga As String
        Dim dataDoc As String
        Dim dataReg As String
        Dim chiaveNuova As String
        Dim progressivoTesto As String
        Dim progressivo As Integer
        Dim ultimaChiave As String
        '   *******************************************
        '   * Toglie gli spazi iniziali e finali
        '   *******************************************
        _fileDescription = Trim(_fileDescription)
        '   *****************************************
        '   * INIZIALIZZAZIONE DB
        '   *****************************************
        BatchRunner.OpenReportExtraColumnXTable(ARCHIVIORATEI, True)

        ' A non-empty _fileDescription means the record is being saved again, so the old record is
        ' deleted and its key reused rather than a second record being added. sx_Pack runs only
        ' when AppState.IsValidated is set.
        If _fileDescription <> "" Then
            '   *****************************************
            '   * Cancella il movimento esistente
            '   *****************************************
            If sx_Seek(_fileDescription) Then
                sx_Delete()
                If AppState.IsValidated Then
                    sx_Pack()
                End If
            End If
            chiaveNuova = _fileDescription
        Else
            '   *****************************************
            '   * Calcola l'ultima chiave
            '   *****************************************
            sx_GoBottom()
            ' The last record's key decides the next number. If its first two characters match
            ' AppState.ClientNote, characters 3 to 7 are read as the progressive. For example, a
            ' last key made of ClientNote followed by "00041" gives 41, and 42 formatted with
            ' FRMT14 becomes the new suffix. An empty table, or a key with another prefix, starts
            ' from CHIAVEINIZIALE.
            If sx_Eof() = False Then
                ultimaChiave = sx_GetString(CAMPOCHIAVE)
                '   *****************************************
                '   * Controlla se chiave nota
                '   *****************************************
                If Mid(ultimaChiave, 1, 2) = AppState.ClientNote Then
                    progressivo = Val(Mid(ultimaChiave, 3, 5))
                    'incrementa
                    progressivoTesto = (progressivo + 1).ToString(FRMT14)
                Else
                    progressivoTesto = CHIAVEINIZIALE
                End If
            Else
                progressivoTesto = CHIAVEINIZIALE
            End If
            chiaveNuova = AppState.ClientNote & progressivoTesto
        End If

        ' On a hit the message is shown, all areas are closed and no record is appended or linked.
        If sx_Seek(chiaveNuova) Then
            MsgBox(ERRCHIAVE, vbInformation + vbOKOnly, TITOLOPROGRAMMA) 'chiave già esistente
            sx_CloseAll()
        Else
            '   *******************************************
            '   * Inizializza Variabili
            '   *******************************************
            dataReg = Mid(mskDataReg.Text, 1, 2) & Mid(mskDataReg.Text, 4, 2) & Mid(mskDataReg.Text, 7, 4)
            dataDoc = Mid(mskDataDoc.Text, 1, 2) & Mid(mskDataDoc.Text, 4, 2) & Mid(mskDataDoc.Text, 7, 4)
            sx_AppendBlank()
            sx_Replace(CAMPOCHIAVE, 1024, ByteConverter.ToDefaultBytes(chiaveNuova)) 'chiave
            sx_Replace(CAMPODATAREG, 1024, ByteConverter.ToDefaultBytes(dataReg)) 'data registrazione
            sx_Replace(CAMPODATADOC, 1024, ByteConverter.ToDefaultBytes(dataDoc)) 'data documento
            '
            '   ****************************************************
            '   *Primo Ciclo Di Registrazioni
            '   ****************************************************
            For riga = 1 To 9
                inizioRiga = FlexRatei.TextMatrix(riga - 1, 3)
                fineRiga = FlexRatei.TextMatrix(riga - 1, 4)
                ' The row's start and end dates from columns 3 and 4 go into the CAMPODATAREGRIGA
                ' and CAMPODATADOCRIGA fields, using the same separator stripping as the header
                ' dates.
                dataRegRiga = Mid(inizioRiga, 1, 2) & Mid(inizioRiga, 4, 2) & Mid(inizioRiga, 7, 4)
                dataDocRiga = Mid(fineRiga, 1, 2) & Mid(fineRiga, 4, 2) & Mid(fineRiga, 7, 4)
                sx_Replace(CAMPOTIPODOC, 1024, ByteConverter.ToDefaultBytes(DefaultDocType))
                numDoc = Mid$(righe(riga).Part1, 1, 7)
                ' The amount is trimmed, then padded with spaces to exactly 12 characters; Val
                ' ignores the padding when residuo is computed.
                importo = Mid$(Trim$(righe(riga).Part2) & Space(12), 1, 12)
                ratei = AmountFormatter.NormalizeDecimalText(FlexRatei.TextMatrix(riga - 1, 6))
                progressivoImp = AmountFormatter.NormalizeDecimalText(AttachmentNames(riga))

                evidenza = Mid(righe(riga).Part6, 1, 1)

                ' The residue is the row amount minus both the accrual share and the progressive
                ' amount, rounded to two decimals. For example, 1200 minus (300 + 500) gives 400.
                residuo = Math.Round(Val(importo) - (Val(ratei) + Val(progressivoImp)), 2)
                residuoTesto = AmountFormatter.FormatDecimal(residuo, 2)

                ' Str puts a leading space before positive numbers, so Trim is needed to get names
                ' such as the base name followed directly by "3".
                nomeNumDoc = CAMPONUMDOC & Trim(Str(riga))
                nomeEvidenza = CAMPOEVIDENZA & Trim(Str(riga))
                nomeImporto = CAMPOCODICE & Trim(Str(riga))
                nomeResiduo = CAMPOIMPONIBILE & Trim(Str(riga))
                nomeRatei = CAMPOIMPOSTA & Trim(Str(riga))
                nomeProgressivo = CAMPORATEO & Trim(Str(riga))
                nomeDataReg = CAMPODATAREGRIGA & Trim(Str(riga))
                nomeDataDoc = CAMPODATADOCRIGA & Trim(Str(riga))

                ' Whether a row counts as an accrual is decided by the first character of
                ' righe(riga).Part1, not by the grid code. Only such rows get the number, flag,
                ' amount, residue, share and progressive fields; other rows have those fields
                ' written blank. The two date fields are written in both branches.
                If Mid(numDoc, 1, 1) = SimRate Then
                    sx_Replace(nomeNumDoc, 1024, ByteConverter.ToDefaultBytes(numDoc)) 'Num documento
                    sx_Replace(nomeEvidenza, 1024, ByteConverter.ToDefaultBytes(evidenza)) 'Evidenza
                    ' The padded amount goes to the CAMPOCODICE field, the residue to
                    ' CAMPOIMPONIBILE, the share to CAMPOIMPOSTA and the progressive amount to
                    ' CAMPORATEO, each with the row number appended.
                    sx_Replace(nomeImporto, 1024, ByteConverter.ToDefaultBytes(importo))
                    sx_Replace(nomeResiduo, 1024, ByteConverter.ToDefaultBytes(residuoTesto))
                    sx_Replace(nomeRatei, 1024, ByteConverter.ToDefaultBytes(ratei))
                    sx_Replace(nomeProgressivo, 1024, ByteConverter.ToDefaultBytes(progressivoImp))
                    sx_Replace(nomeDataReg, 1024, ByteConverter.ToDefaultBytes(dataRegRiga)) 'Data registraz
                    sx_Replace(nomeDataDoc, 1024, ByteConverter.ToDefaultBytes(dataDocRiga)) 'Data documento
                Else
                    sx_Replace(nomeNumDoc, 1024, ByteConverter.ToDefaultBytes("")) 'Num documento
                    sx_Replace(nomeEvidenza, 1024, ByteConverter.ToDefaultBytes("")) 'Evidenza
                    sx_Replace(nomeImporto, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(nomeResiduo, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(nomeRatei, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(nomeProgressivo, 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Replace(nomeDataReg, 1024, ByteConverter.ToDefaultBytes(dataRegRiga)) 'Data registraz
                    sx_Replace(nomeDataDoc, 1024, ByteConverter.ToDefaultBytes(dataDocRiga)) 'Data documento
                End If
            Next riga

            ' The new record is committed and its area closed before the archive is reopened
            ' through BatchRunner.ReopenArchive for the key update below.
            sx_Commit()
            sx_Select(BatchRunner.ReportExtraColumnXArea)
            sx_Close()
            BatchRunner.ReopenArchive(ARCHIVIORATEI, True)
            '   *************************************************
            '   * Aggiorna la chiave sul movimento
            '   **************************************************
            If sx_Seek(chiave) Then
                sx_Replace(CAMPOCHIAVE, 1024, ByteConverter.ToDefaultBytes(chiaveNuova))   'chiave movimento
                sx_Commit()
                sx_Close()
            Else
                sx_CloseAll()
                MsgBox(ERRALTERFS & chiave & ERRALTERFSFINE, vbOKOnly + vbCritical, TITOLOPROGRAMMA)
            End If
        End If
    End Sub


    '   ********************************************************
    '   * OPERAZIONE: Cambio scheda
    '   * Aggiorna la gestione ratei
    '   ********************************************************
    Private Sub OnTabSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Every tab switch reruns UpdateAccruals, so the accrual grid picks up changes made to
        ' FlexFA on another tab. Being Static, _lastTabIndex keeps its value between calls.
        Static _lastTabIndex As Short = TabControl1.SelectedIndex
        Call UpdateAccruals()
        _lastTabIndex = TabControl1.SelectedIndex()
    End Sub
    '
    '   ********************************************************
    '   * OPERAZIONE: Ha premuto il Comando Allega
    '   * Seleziona il file da allegare
    '   ********************************************************
    Private Sub AddAttachment(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAllegaIns.Click

        ' AttachmentName is cleared while the dialog is open and restored from previousName if no
        ' file is chosen, so cancelling leaves any existing attachment as it was. Choosing a file
        ' clears _attachmentRemoved and shows the view and erase buttons. The ShowDialog result is
        ' not read; an empty FileName is what marks a cancelled dialog.
        Dim nomeFile As String
        Dim dialogo As System.Windows.Forms.OpenFileDialog
        '   ****************************************************************
        '   * INSERIMENTO NOME FILE
        '   ****************************************************************
        Dim previousName As String = AttachmentName
        AttachmentName = ""
        dialogo = New System.Windows.Forms.OpenFileDialog
        With dialogo
            .FileName = ""
            .Title = TITOLOALLEGATO
            .ShowDialog()
            nomeFile = Trim(.FileName)
        End With

        If nomeFile <> "" Then
            _attachmentRemoved = False
            AttachmentName = nomeFile
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True

        Else
            AttachmentName = previousName
        End If

    End Sub
    '
    '   ****************************************************************
    '   * EVENTO: Cambio numero fattura
    '   ****************************************************************
    Private Sub OnEmptyClick(ByVal sender As Object, ByVal e As EventArgs) Handles mskNumFT.TextChanged

    End Sub
    '
    '   ****************************************************************
    '   * Visualizzazione file allegato
    '   ****************************************************************
    Private Sub SyncAttachmentFile(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShowAllegato.Click
        '
        If Trim$(AttachmentName) = "" Then
            ' With AttachmentName blank, SearchText is opened instead, passed as the second
            ' argument to AppHelpers.OpenFileExternally. When both are blank nothing is opened,
            ' and a non-blank AttachmentName always takes precedence.
            If Trim$(SearchText) = "" Then
                '   ****************************************************************
                '   * Non esiste nessun allegato associato
                '   ****************************************************************
            Else
                AppHelpers.OpenFileExternally("", SearchText)
            End If
        Else
            '   ****************************************************************
            '   * Apre allegato
            '   ****************************************************************
            AppHelpers.OpenFileExternally(AttachmentName, "")
        End If
    End Sub
    '
    '   ****************************************************************
    '   * EVENTO: Cancella Allegato
    '   ****************************************************************
    Private Sub RemoveAttachment(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEraseAllegato.Click
        '
        If MsgBox(ALLEGATOCANCEL, vbQuestion + vbYesNo + vbDefaultButton2, TITOLOPROGRAMMA) = MsgBoxResult.Yes Then
            '
            '   ****************************************************************
            '   * Rimuove file
            '   ****************************************************************
            AttachmentName = ""
            ' _attachmentRemoved is set only after the user confirms, with No as the default
            ' button, and AddAttachment clears it again when a new file is picked.
            _attachmentRemoved = True
            cmdEraseAllegato.Visible = False
            cmdShowAllegato.Visible = False

        End If

    End Sub
    '
    '   ****************************************************************
    '   * EVENTO: Cambio codice cliente
    '   ****************************************************************
    Private Sub OnPlaceholderClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtCodCliente.TextChanged
    End Sub

    ''' <summary>
    ''' Switches the form to view-only. The tabs, invoice fields, line grid and frames are disabled,
    ''' and cmdCancella, cmdOK and the attach and erase buttons are hidden. cmdShowAllegato is left
    ''' as it is, so an existing attachment can still be opened. _readOnlyMode is set to True.
    ''' </summary>
    Public Sub SoloVisualizza()


        '   ********************************************************
        '   * VISTA SOTTOMASCHERA ( Sola posizione Cliente)
        '   ********************************************************
        TabPage1.Enabled = False
        TabPage2.Enabled = False
        mskConto.Enabled = False
        mskNumFT.Enabled = False


        '   *******************************************************
        '   * VISTA SOTTOMASCHERA OPZIONI RIGA
        '   *******************************************************
        mskDeskOp.Enabled = False
        mskTotFattura.Enabled = False
        FlexFA.Enabled = False

        FrameFV.Enabled = False
        FrameGC.Enabled = False
        FrameData.Enabled = False

        '   ********************************************************
        '   * IMPOSTA BOTTONI
        '   ********************************************************
        cmdCancella.Visible = False
        cmdOK.Visible = False
        cmdAllegaIns.Visible = False
        cmdEraseAllegato.Visible = False
        _readOnlyMode = True
        FrameProtIVA.Enabled = False

    End Sub


End Class
End Namespace
