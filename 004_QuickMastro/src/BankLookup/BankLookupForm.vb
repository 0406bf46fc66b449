' Shows a scrollable list of bank records (ABI, CAB, name, province, address, postal code) read
' from a table through the sx_* calls, and lets the user pick one, add, edit, delete, clear or
' import records. RefreshGrid fills the grid with up to 50 matching records from a search key
' built from _abiCode and _cabCode, then LoadAdjacentRows adds earlier records above. As the user
' moves past the first or last row, RowPostPaint and ScrollGrid load more records in that
' direction. _isFilling keeps paint events from starting loads while the grid is being refilled,
' and _reachedBof/_reachedEof stop loads once an end of the table is reached. Picking a row, by
' Enter, Escape, double-click or closing, hides the form and leaves that row's key, name, ABI and
' CAB in the public fields.
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data

Namespace BankLookup
Partial Friend Class BankLookupForm
    ' Empty key, full-reload mode and search-label text (names of the missing constants as placeholders).
    Private Const TAGTABELLA As String = "", REFRESH_COMPLETO As String = "1", MESSAGGIOSTRINGA As String = "MESSAGGIOSTRINGA"

    Public _displayOrder As Short
    Public _extraCode As String
    ''' <summary>
    ''' Holds the key code of the last key handled by KeyDown; closing by the user sets it to 27,
    ''' and F2/F4 reset it to 0.
    ''' </summary>
    Public _lastKeyCode As Short
    ''' <summary>
    ''' Key passed to sx_Seek when reloading and searched with FindRow afterwards; after a pick it
    ''' holds column 0 of the chosen row.
    ''' </summary>
    Public _searchKey As String
    ''' <summary>
    ''' Reset to TAGTABELLA on each reload, set to the found record's name when RefreshGrid's seek
    ''' succeeds, and set to column 1 (the name) by SelectRow.
    ''' </summary>
    Public _selectedCode As String
    ''' <summary>
    ''' ABI and CAB codes that RefreshGrid joins into the search key; clearing both makes the next
    ''' reload a full reload in order 2.
    ''' </summary>
    Public _abiCode As String
    Public _cabCode As String
    Public _lastMessage As String
    ''' <summary>
    ''' RefreshGrid's fill loop stops once the row counter reaches _startRecord + 50; a full reload
    ''' sets it to 1, so at most 50 rows are added.
    ''' </summary>
    Private _startRecord As Integer
    Private _rowCounter As Integer
    ''' <summary>
    ''' 1 selects index tag BANC02 and 2 selects BANC01 wherever the grid is filled; RefreshGrid
    ''' forces 2 when both codes are blank.
    ''' </summary>
    Private _searchOrder As Short
    ''' <summary>
    ''' _isFilling blocks paint-driven loads during refills; _reachedBof/_reachedEof record that a
    ''' skip hit an end, so loads in that direction stop until they are reset.
    ''' </summary>
    Private _isFilling As Boolean, _reachedBof As Boolean, _reachedEof As Boolean
    Private _editKey As String 'Memorizza la chiave della banca selezionata

    Public IsSearchActive As Boolean

    ''' <summary>
    ''' Index of the row the grid last left; RowPostPaint compares it with the painted row to tell
    ''' downward movement from upward.
    ''' </summary>
    Private _lastRowLeft As Long = -1

    'Tipo campo carattere per sx_Replace
    Private Const FieldTypeChar As Short = 1024

#Region "Initialize"

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Zero until KeyDown records a key.
        _lastKeyCode = 0

        'tag contenuto ultimo oggetto cui si accede
        _selectedCode = TAGTABELLA

        IsSearchActive = False

        'variabili di stato gestione quadrante
        _isFilling = False
        _reachedBof = False
        _reachedEof = False

        'Tipo Ordine  1- ricerca per ABI/CAB   2- ricerca alternativa
        'N.B. Non possono essere selezionati insieme
        _searchOrder = 1 '1 (Default) - Tag codice

        ' Empty means "no record in edit", so SaveBank appends without deleting an original.
        _editKey = ""

        Dim y As UC_FLEXGRID.UC_DataGridView = Me.FlexConti

        y.Visible = False ' Invisibile grid
        y.RowCount = 0 'svuota la griglia
        ' Seven columns match the seven tab-separated fields built per record: key, name, ABI,
        ' CAB, province, address, postal code.
        y.Cols = 7
        y.Clear()

        y.ColWidth(0) = 100
        y.ColWidth(1) = 500
        y.ColWidth(2) = 100
        y.ColWidth(3) = 100
        y.ColWidth(4) = 90
        y.ColWidth(5) = 400
        y.ColWidth(6) = 90

        'Intestazione colonne
        y.HeaderTextValue(0, "Codice ")
        y.HeaderTextValue(1, "Ragione Sociale")
        y.HeaderTextValue(2, "BAABI")
        y.HeaderTextValue(3, "BACAB")
        y.HeaderTextValue(4, "BAPROV")
        y.HeaderTextValue(5, "BAINDI")
        y.HeaderTextValue(6, "BACAP")

        y.ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
        y.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
        y.ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
        y.ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
        y.ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
        y.ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
        y.ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter

        ' The hidden column still carries the ABI+CAB key that FindRow, SelectRow,
        ' EditSelectedBank and DeleteSelectedBank read.
        y.ColHidden(0) = True 'Codice locale
        'Scroll_track
        y.ScrollTrack = True
        y = Nothing
        Me.FlexConti.Visible = True

    End Sub
#End Region

#Region "Funzioni varie"

    ''' <summary>
    ''' Loads the current row's record into the entry panel and keeps its key in _editKey, which
    ''' makes SaveBank replace that record. Rows below 0 are refused. If the key is not found, the
    ''' panel opens empty but _editKey stays set.
    ''' </summary>
    Private Sub EditSelectedBank()
        Me.txtRagioneBanca.Text = ""
        Me.txtABIBanca.Text = ""
        Me.txtCABBanca.Text = ""
        Me.txtCittaBanca.Text = ""
        Me.txtIndirizzoBanca.Text = ""
        Me.txtProvBanca.Text = ""
        Me.txtCAPBanca.Text = ""

        ' A grid with no current cell throws here; when this runs from KeyDown, that handler's
        ' empty Catch ignores the key.
        Dim H As Integer = Me.FlexConti.CurrentCell.RowIndex
        If H >= 0 Then
            'lettura informazioni
            _editKey = Me.FlexConti.TextMatrix(H, 0) 'Tag

            'Apertura archivio banche
            Call BatchRunner.OpenReportLabelTextTable("", True)
            ' BANC02 is the tag used to find a record by its ABI+CAB key, the same tag SaveBank
            ' and DeleteSelectedBank seek on.
            Call sx_SetOrder(sx_TagArea("BANC02"))
            If sx_Seek(_editKey) <> 0 Then
                'dati principali
                Me.txtRagioneBanca.Text = sx_GetString("BADENO").Trim()
                Me.txtABIBanca.Text = sx_GetString("BAABI").Trim()
                Me.txtCABBanca.Text = sx_GetString("BACAB").Trim()
                Me.txtCittaBanca.Text = sx_GetString("BACITT").Trim()
                Me.txtIndirizzoBanca.Text = sx_GetString("BAINDI").Trim()
                Me.txtProvBanca.Text = sx_GetString("BAPROV").Trim()
                Me.txtCAPBanca.Text = sx_GetString("BACAP").Trim()
            End If
            ' Only the text boxes keep the data; the table is closed before the panel opens, and
            ' SaveBank reopens it.
            sx_Close()

            Me.FrameDati.Visible = True

        Else
            MsgBoxOverrides.MsgBox("Selezionare una riga per procedere in modifica", MsgBoxStyle.Information, MasterNew.Messaggio)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the record whose key is in column 0 of the current row after a Yes/No prompt that
    ''' defaults to No, then reloads the grid.
    ''' </summary>
    Private Sub DeleteSelectedBank()

        Dim H As Integer
        Dim varAppo As String

        H = Me.FlexConti.Row
        If H >= 0 Then
            ' The prompt shows the name from column 1 so the user sees which record will go.
            If MsgBoxOverrides.MsgBox("Attenzione Sei sicuro di voler eliminare la Causale " & Me.FlexConti.TextMatrix(H, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, MasterNew.Messaggio) = MsgBoxResult.Yes Then

                varAppo = Me.FlexConti.TextMatrix(H, 0)

                'Apre file principale
                Call BatchRunner.OpenReportLabelTextTable("", True)

                ' The deletion only happens if the key is found under tag BANC02; a missing key
                ' deletes nothing but the success message still follows.
                Call sx_SetOrder(sx_TagArea("BANC02"))
                'se trova il record lo cancella e lo elimina
                If sx_Seek(varAppo) Then
                    Call sx_Delete()
                    Call sx_Pack()
                End If

                Call sx_CloseAll()

                MsgBoxOverrides.MsgBox("La causale è stata correttamente cancellata", MsgBoxStyle.Information, MasterNew.Messaggio)

                ' With both codes blank, RefreshGrid sees no search key, switches to order 2 and
                ' does a full reload.
                _abiCode = "" 'blocca auto ricerca abi
                _cabCode = "" 'blocca auto ricerca cab
                _searchKey = "" 'blocca auto ricerca abi+cab

                RefreshGrid(REFRESH_COMPLETO)

            End If

        Else
            MsgBoxOverrides.MsgBox("Selezionare una riga per procedere in modifica", MsgBoxStyle.Information, MasterNew.Messaggio)
        End If

    End Sub

    ''' <summary>
    ''' After a critical Yes/No prompt defaulting to No, sx_Zap runs on the freshly opened table
    ''' with no seek or order, so it acts on the table as a whole, not on one record.
    ''' </summary>
    Private Sub cmdAzzera_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAzzera.Click

        If MsgBoxOverrides.MsgBox("Attenzione! Sei sicuro di voler annullare tutte le causali?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, MasterNew.Messaggio) = MsgBoxResult.Yes Then

            'Apre file principale
            Call BatchRunner.OpenReportLabelTextTable("", True)

            Call sx_Zap()
            Call sx_Close()

            _abiCode = "" 'blocca auto ricerca abi
            _cabCode = "" 'blocca auto ricerca cab
            _searchKey = "" 'blocca auto ricerca abi+cab

            ' Codes are cleared first so the reload does not seek a record from before the clear.
            RefreshGrid(REFRESH_COMPLETO)

            MsgBoxOverrides.MsgBox("Tutte le causali sono state correttamente annullate", MsgBoxStyle.Information, MasterNew.Messaggio)
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Uses the filter boxes both as the search codes and as prefix filters for every row that
    ''' RefreshGrid and LoadAdjacentRows add.
    ''' </summary>
    Private Sub cmdFiltro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFiltro.Click

        ' The trimmed text is written back because the fill loops compare against the box text and
        ' its length; for example, filter "123 " would otherwise need a 4-character match.
        Me.txtABI_FILTRO.Text = Trim(Me.txtABI_FILTRO.Text)
        Me.txtCAB_FILTRO.Text = Trim(Me.txtCAB_FILTRO.Text)
        'imposta parametri
        _abiCode = Me.txtABI_FILTRO.Text
        _cabCode = Me.txtCAB_FILTRO.Text

        _searchKey = _abiCode & _cabCode
        ' The label is set and the form repainted before the blocking reload, so the text is
        ' visible while the table is read, then cleared afterwards.
        Me.lblRicerca.Text = MESSAGGIOSTRINGA

        Me.Refresh()

        'effettua ricerca e visualizza elenco
        Call RefreshGrid(REFRESH_COMPLETO)

        Me.lblRicerca.Text = ""
        Me.Refresh()

    End Sub

    Private Sub cmdImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImport.Click
        Dim f As New AddressImport.ImportForm
        ' Modal: the reload below only runs after the import dialog closes.
        f.ShowDialog()

        'Azzerare chiavi e ricaricare elenco
        _abiCode = "" 'blocca auto ricerca abi
        ' The codes are cleared so the reload is a full reload from the table rather than a seek
        ' to an earlier selection.
        _cabCode = "" 'blocca auto ricerca cab
        _searchKey = "" 'blocca auto ricerca abi+cab

        RefreshGrid(REFRESH_COMPLETO)
    End Sub

    Private Sub cmdSalva_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSalva.Click

        ' Nothing below runs if validation fails; the entry panel stays open with its text.
        If SaveBank() Then

            MsgBoxOverrides.MsgBox("Registrazione avvenuta con successo", MsgBoxStyle.Information, MasterNew.Messaggio)

            ' The saved ABI and CAB become the search codes, so the reload seeks the new record
            ' and the cursor lands on it.
            _abiCode = Me.txtABIBanca.Text
            _cabCode = Me.txtCABBanca.Text

            _searchKey = Me.txtABIBanca.Text & Me.txtCABBanca.Text

            RefreshGrid(REFRESH_COMPLETO)

        End If

    End Sub

    ''' <summary>
    ''' Validates the entry panel, removes any record being edited and any record with the new key,
    ''' then appends one record; returns True only when the append ran.
    ''' </summary>
    Private Function SaveBank() As Boolean

        SaveBank = False

        ' Both codes are required first; a code shorter than 5 characters after trimming, such as
        ' "1234", gets the same message.
        If Trim(Me.txtABIBanca.Text) = "" Or Trim(Me.txtCABBanca.Text) = "" Then

            MsgBoxOverrides.MsgBox("I campi Abi e Cab sono obbligatori! Inserire le informazioni richieste", MsgBoxStyle.Information, MasterNew.Messaggio)

            'Verificare lunghezza ABI e CAB
        ElseIf Len(Trim(Me.txtABIBanca.Text)) < 5 Or Len(Trim(Me.txtCABBanca.Text)) < 5 Then

            MsgBoxOverrides.MsgBox("I campi Abi e Cab sono obbligatori! Inserire le informazioni richieste", MsgBoxStyle.Information, MasterNew.Messaggio)

        ElseIf Trim(Me.txtRagioneBanca.Text) = "" Then

            MsgBoxOverrides.MsgBox("Inserire una ragione sociale per la banca", MsgBoxStyle.Information, MasterNew.Messaggio)

        Else
            ' The key is ABI then CAB as typed, for example "12345" and "67890" give "1234567890".
            Dim varTag As String

            'settaggio variabili > Tag
            varTag = Me.txtABIBanca.Text & Me.txtCABBanca.Text

            Call BatchRunner.OpenReportLabelTextTable("", True)

            Call sx_SetOrder(sx_TagArea("BANC02"))

            ' In edit mode the original record is removed first, since ABI or CAB may have been
            ' changed and the old key would otherwise remain.
            If _editKey <> "" Then
                'caso modifica: cancella il record originale
                If sx_Seek(_editKey) Then
                    'se esiste cancella la chiave perché la chiave è variata
                    Call sx_Delete()
                    Call sx_Pack()
                End If
            End If

            'controllare se già esiste un record con la stessa chiave
            If sx_Seek(varTag) Then
                'record già esistente: viene eliminato
                Call sx_Delete()
                ' One record already stored under the new key is removed, so the append replaces
                ' it instead of adding a second under that key.
                Call sx_Pack()
            End If

            Call sx_CloseAll()

            'Reopen
            Call BatchRunner.OpenReportLabelTextTable("", True)

            ' The new record is filled field by field; name, city, address and province are stored
            ' upper-cased, while ABI, CAB and postal code are stored as typed.
            Call sx_AppendBlank()

            Call sx_Replace("BADENO", FieldTypeChar, ByteConverter.ToDefaultBytes(UCase(Me.txtRagioneBanca.Text)))
            Call sx_Replace("BAABI", FieldTypeChar, ByteConverter.ToDefaultBytes(Me.txtABIBanca.Text))
            Call sx_Replace("BACAB", FieldTypeChar, ByteConverter.ToDefaultBytes(Me.txtCABBanca.Text))
            Call sx_Replace("BACITT", FieldTypeChar, ByteConverter.ToDefaultBytes(UCase(Me.txtCittaBanca.Text)))
            Call sx_Replace("BAINDI", FieldTypeChar, ByteConverter.ToDefaultBytes(UCase(Me.txtIndirizzoBanca.Text)))
            Call sx_Replace("BAPROV", FieldTypeChar, ByteConverter.ToDefaultBytes(UCase(Me.txtProvBanca.Text)))
            Call sx_Replace("BACAP", FieldTypeChar, ByteConverter.ToDefaultBytes(Me.txtCAPBanca.Text))

            ' Changes are committed before the tables are closed.
            Call sx_Commit()
            Call sx_CloseAll()

            'chiude riquadro inserimento
            Me.FrameDati.Visible = False

            ' Clearing _editKey afterwards means a later save from the panel appends rather than
            ' replacing this record.
            SaveBank = True

            'azzera la chiave del record in modifica
            _editKey = ""

        End If

    End Function

#End Region

#Region "Funzioni zona automatica"

    'Effettua lettura file in base al parametro
    ' 1 - righe successive
    ' negativo - righe precedenti
    Private Sub LoadAdjacentRows(ByVal varCounter As Integer)

        ' Reads records next to the current grid row: 1 walks forward and appends, while callers
        ' pass -50 to walk backward and add earlier records; rows failing the ABI/CAB filters are
        ' skipped and do not count.
        Dim textno As String
        Dim varKey As String
        Dim varTagrecord As String
        Dim varRagioneSociale As String
        Dim varAbi As String
        Dim varCab As String
        Dim varProvincia As String
        Dim varIndirizzo As String
        Dim varCitta As String
        Dim varCap As String
        Dim varSpazio As String
        Dim varNumRecord As Integer
        Dim varTagAppo As Integer
        Dim varRigaCorrente As Integer
        Dim varRecnoInit As Integer
        Dim varPrimo As Boolean

        Dim varLenABI As String
        varLenABI = Len(Me.txtABI_FILTRO.Text)
        Dim varLenCAB As String
        varLenCAB = Len(Me.txtCAB_FILTRO.Text)

        With Me.FlexConti
            'Reperimento codice passato
            If varCounter = 1 Then
                If _reachedEof Then
                    Exit Sub
                End If
                ' The walk starts from the trimmed key in column 0 of the current row.
                varTagrecord = Trim(.TextMatrix(.Row, 0))
            Else
                If _reachedBof Then
                    Exit Sub
                End If
                varTagrecord = Trim(.TextMatrix(.Row, 0))
            End If

            'Memorizza riga corrente per riposizionare la griglia
            varRigaCorrente = .Row

            .ScrollTrack = True
            varTagAppo = .TopRow
        End With

        varNumRecord = 1
        'Numero record partenza
        varRigaCorrente = 1

        Call BatchRunner.OpenReportLabelTextTable("", True)

        ' If the key is not found, nothing is added and neither end flag changes.
        If sx_Seek(varTagrecord) Then

            'memorizza record correlato a filtro attuale
            varRecnoInit = sx_RecNo()

            ' The record number is taken before the order changes and restored with sx_Go after
            ' it, so the skip starts from the found record in the chosen order.
            Call sx_Select(BatchRunner.Setting142)

            If _searchOrder = 2 Then
                'Imposta chiave di ricerca come chiave principale
                Call sx_Select(BatchRunner.Setting142)
                Call sx_SetOrder(sx_TagArea("BANC01"))
            Else
                'Imposta chiave di ricerca come chiave principale
                Call sx_Select(BatchRunner.Setting142)
                Call sx_SetOrder(sx_TagArea("BANC02"))
            End If
            'Riposiziona record principale
            Call sx_Go(varRecnoInit)

            varPrimo = True

            While True

                Call sx_Select(BatchRunner.Setting142)

                If varCounter = 1 Then
                    ' Hitting the end sets _reachedEof, which stops further forward loads until
                    ' RefreshGrid or F2/F4 clears it.
                    Call sx_Skip(1)
                    'Se sono in Eof esco
                    If sx_Eof() Then
                        _reachedEof = True
                        Exit While
                    End If
                Else
                    ' Same for the start of the table with _reachedBof.
                    Call sx_Skip(-1)
                    If sx_Bof() Then
                        _reachedBof = True
                        Exit While
                    End If
                End If

                'Reperimento informazioni delle tabelle aperte
                varSpazio = Space(10)
                Call sx_Select(BatchRunner.Setting142)

                varRagioneSociale = sx_GetString("BADENO")
                varCab = sx_GetString("BACAB")
                varAbi = sx_GetString("BAABI")
                varProvincia = sx_GetString("BAPROV")
                varIndirizzo = sx_GetString("BAINDI")
                varCitta = sx_GetString("BACITT")
                varCap = sx_GetString("BACAP")

                varKey = varAbi & varCab

                'filtri della griglia
                If Me.txtABI_FILTRO.Text <> "" Then
                    ' Prefix filter: the ABI is padded to 5 and cut to the filter length; filter
                    ' "123" keeps ABI "12345" and drops "12945".
                    If Mid(varAbi & Space(5), 1, varLenABI) <> Me.txtABI_FILTRO.Text Then
                        varKey = ""
                    End If
                End If

                If Me.txtCAB_FILTRO.Text <> "" Then
                    If Mid(varCab & Space(5), 1, varLenCAB) <> Me.txtCAB_FILTRO.Text Then
                        varKey = ""
                    End If
                End If

                If varKey <> "" Then
                    ' Field order must match the seven grid columns set up in the constructor.
                    textno = varKey & ControlChars.Tab & varRagioneSociale & ControlChars.Tab & varAbi & ControlChars.Tab & varCab & ControlChars.Tab & varProvincia & ControlChars.Tab & varIndirizzo & ControlChars.Tab & varCap
                    If varCounter < 0 Then
                        ' Rows read backward are passed index 1 and rows read forward index -1, so
                        ' earlier records go toward the top and later ones toward the end.
                        Me.FlexConti.AddItem(textno, 1)
                    Else
                        Me.FlexConti.AddItem(textno, -1)
                    End If
                    ' Counters only grow for rows that pass the filters.
                    varNumRecord += 1
                    varRigaCorrente += 1
                End If

                If varCounter = 1 Then
                    ' The row counter starts at 1: forward stops when it reaches 51, after 50
                    ' added rows; backward with -50 stops when it reaches 50, after 49 added rows.
                    If varRigaCorrente - 50 >= Math.Abs(varCounter) Or _reachedEof Then
                        Exit While
                    End If
                Else
                    If varRigaCorrente >= Math.Abs(varCounter) Or _reachedBof Then
                        Exit While
                    End If
                End If
            End While

        End If

        ' The table is closed on every path, including a failed seek.
        Call sx_Select(BatchRunner.Setting142)
        Call sx_Close()
    End Sub

#End Region

#Region " Eventi "
    ''' <summary>
    ''' Each time the form is activated, the cursor moves to the row whose key equals the current
    ''' ABI+CAB codes, or to row 1.
    ''' </summary>
    Private Sub BankLookupForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

        Dim varrRecCorr As String
        Dim varTagRecordCorrente As String

        ' With an empty grid there is no row to select; the tables are closed and focus is set.
        If FlexConti.RowCount = 0 Then
            Call sx_CloseAll()
            Me.FlexConti.Focus()
            Exit Sub
        End If

        'riposizionamento automatico sul record corrente
        _searchKey = _abiCode & _cabCode

        ' For example, codes "12345" and "67890" search column 0 for "1234567890".
        varTagRecordCorrente = Trim(_searchKey)

        varrRecCorr = FlexConti.FindRow(varTagRecordCorrente, -1, 0, False, False)

        'Posizionamento al record corrente
        If varrRecCorr > 0 Then
            ' Only a result above 0 counts; a match at row 0 goes to the Else branch like a miss.
            FlexConti.Row = varrRecCorr
            Me.FlexConti.RowSel = varrRecCorr
            Me.FlexConti.ShowCell(varrRecCorr, 0)
        Else
            FlexConti.Row = 1
            Me.FlexConti.RowSel = 1
            Me.FlexConti.ShowCell(1, 0)
        End If

        Me.FlexConti.Focus()

    End Sub

#End Region

    ''' <summary>
    ''' Mode "0" seeks the codes and refills only if the seek fails or the codes are blank;
    ''' REFRESH_COMPLETO always refills from the seek position, or from the top if the key is not
    ''' found.
    ''' </summary>
    Public Sub RefreshGrid(Optional ByVal mode As String = "0")

        Dim varLenABI As String
        Dim varLenCAB As String

        Dim varAppo As String
        Dim varKey As String
        Dim varRiga As String
        Dim varSpazio As String

        Dim varRagioneSociale As String
        Dim varAbi As String
        Dim varCab As String
        Dim varProvincia As String
        Dim varIndirizzo As String
        Dim varCitta As String
        Dim varCap As String

        Dim i As Integer

        varLenABI = Len(Me.txtABI_FILTRO.Text)
        varLenCAB = Len(Me.txtCAB_FILTRO.Text)

        'disabilita movimentazione quadrante su evento scrolltrack
        Me.FlexConti.Enabled = True
        'Utilizzata per non far lampeggiare il quadrante
        'durante aggiornamento automatico
        _isFilling = True
        ' End flags are cleared so loads can run again in both directions after the refill.
        _reachedBof = False
        _reachedEof = False

        Me.FlexConti.RowCount = 0

        'Memorizza modalita di accesso+tag
        _selectedCode = TAGTABELLA

        ' Each code is padded or cut to 5 characters only to test for blank codes; "123" and ""
        ' give "123" plus seven spaces, which is not blank.
        varAppo = Mid(_abiCode & Space(5), 1, 5) & Mid(_cabCode & Space(5), 1, 5)

        ' The seek itself uses the codes unpadded.
        _searchKey = _abiCode & _cabCode

        varSpazio = ""

        Call BatchRunner.OpenReportLabelTextTable("", True)

        Dim fullReload As Boolean

        If Trim(varAppo) <> "" Then

            'Leggi tabella anagrafica
            Call sx_Select(BatchRunner.Setting142)

            ' On a hit, the codes and key are replaced by the found record's ABI and CAB, so a
            ' prefix like "123" becomes the full stored code.
            If sx_Seek(_searchKey) Then

                fullReload = False
                'memorizza record correlato a filtro attuale
                _startRecord = sx_RecNo()

                varRagioneSociale = sx_GetString("BADENO")
                varCab = sx_GetString("BACAB")
                varAbi = sx_GetString("BAABI")
                varProvincia = sx_GetString("BAPROV")
                varIndirizzo = sx_GetString("BAINDI")
                varCitta = sx_GetString("BACITT")
                varCap = sx_GetString("BACAP")

                varKey = varAbi & varCab

                ' The found record's name becomes the stored selection text.
                _selectedCode = varRagioneSociale

                _searchKey = varAbi & varCab
                _abiCode = varAbi 'abi
                _cabCode = varCab 'cab

            Else
                fullReload = True
            End If
        Else
            _searchKey = _abiCode & _cabCode

            ' Blank codes always mean order 2 and a full reload.
            _searchOrder = 2
            fullReload = True
        End If

        ' Without a full reload and in mode "0", the fill loop is skipped and only the backward
        ' load below runs.
        If fullReload Or mode = REFRESH_COMPLETO Then

            Dim varLeng As Short

            varLeng = Len(_searchKey)
            varKey = Space(3)

            i = 1

            ' The fill limit counts from 1, giving at most 50 rows.
            _startRecord = i 'memorizza il record corrente di partenza

            If mode = REFRESH_COMPLETO Then

                Dim vbrex As Boolean
                vbrex = False
                Call sx_Select(BatchRunner.Setting142)

                ' In REFRESH_COMPLETO mode a missing key starts the walk from the top of the
                ' table.
                If Not sx_Seek(Trim(_searchKey)) Then
                    vbrex = True
                End If

                If vbrex Then
                    Call sx_GoTop()
                End If

            Else

                'imposta filtri tabella
                Call sx_Select(BatchRunner.Setting142)

                ' Mode "0" with a full reload sets the order from _searchOrder and starts from the
                ' top.
                If _searchOrder = 2 Then
                    Call sx_SetOrder(sx_TagArea("BANC01"))
                Else
                    Call sx_SetOrder(sx_TagArea("BANC02"))
                End If
                Call sx_Select(BatchRunner.Setting142)
                Call sx_GoTop()
            End If

            If Not sx_Seek(_searchKey) Then
                Call sx_GoTop()
            End If

            ' Each pass reads one record, adds it if it passes the ABI/CAB prefix filters, then
            ' skips forward.
            While Not sx_Eof()

                varSpazio = Space(10)

                Call sx_Select(BatchRunner.Setting142)
                If _searchOrder = 2 Then
                    Call sx_SetOrder(sx_TagArea("BANC01"))
                Else
                    Call sx_SetOrder(sx_TagArea("BANC02"))
                End If

                varRagioneSociale = sx_GetString("BADENO")
                varCab = sx_GetString("BACAB")
                varAbi = sx_GetString("BAABI")
                varProvincia = sx_GetString("BAPROV")
                varIndirizzo = sx_GetString("BAINDI")
                varCitta = sx_GetString("BACITT")
                varCap = sx_GetString("BACAP")

                varKey = varAbi & varCab
                'filtri della griglia
                If Me.txtABI_FILTRO.Text <> "" Then
                    If Mid(varAbi & Space(5), 1, varLenABI) <> Me.txtABI_FILTRO.Text Then
                        varKey = ""
                    End If
                End If

                If Me.txtCAB_FILTRO.Text <> "" Then
                    If Mid(varCab & Space(5), 1, varLenCAB) <> Me.txtCAB_FILTRO.Text Then
                        varKey = ""
                    End If
                End If
                If Trim(varKey) <> "" Then
                    varRiga = varKey & ControlChars.Tab & varRagioneSociale & ControlChars.Tab & varAbi & ControlChars.Tab & varCab & ControlChars.Tab & varProvincia & ControlChars.Tab & varIndirizzo & ControlChars.Tab & varCap
                    Me.FlexConti.AddItem(varRiga, -1)

                    ' The first added row's key becomes the key the cursor is placed on after the
                    ' refill.
                    If i = 1 Then
                        _searchKey = varKey
                    End If

                    i = i + 1
                End If
                ' Checked after each record, so for example the 50th added row makes i 51 and ends
                ' the loop.
                If i >= (_startRecord + 50) Then
                    Exit While
                End If

                Call sx_Select(BatchRunner.Setting142)
                Call sx_Skip(1)

                If sx_Eof() Then
                    'Non ci sono records
                    If Me.FlexConti.RowCount - 1 = 0 And _searchKey <> "" Then
                        _searchKey = ""
                        Call sx_GoTop()
                    Else
                        _reachedEof = True
                    End If
                End If

            End While

        End If

        Call sx_Select(BatchRunner.Setting142)
        Call sx_Close()

        ' Kept True through the backward load and repositioning, so RowPostPaint and ScrollGrid do
        ' not start loads from the paint events these changes cause.
        _isFilling = True

        ' Row 1 is made current because LoadAdjacentRows reads its starting key from the current
        ' row.
        If Me.FlexConti.RowCount > 0 Then
            Me.FlexConti.Row = 1
            Me.FlexConti.RowSel = 1
        End If

        ' Adds up to 49 earlier records above the refilled rows.
        Dim VarReg As Integer = -50
        Call LoadAdjacentRows(VarReg)

        Dim nrec As Integer
        ' Rows inserted above shift positions, so the cursor is found again by key rather than by
        ' index.
        nrec = Me.FlexConti.FindRow(_searchKey, -1, 0, False, False)

        If nrec > 0 Then
            Me.FlexConti.CurrentCell = Me.FlexConti.Item(0, nrec)
        End If
        ' The top row is set one above the current row when possible, so the record before it
        ' stays visible.
        If Me.FlexConti.Row > 1 Then
            Me.FlexConti.TopRow = Me.FlexConti.Row - 1
        Else
            Me.FlexConti.TopRow = Me.FlexConti.Row
        End If
        ' From here on, painting near the first or last row can trigger loads again.
        _isFilling = False

    End Sub

    ''' <summary>
    ''' Hides the form and copies columns 0 to 3 of the given row (key, name, ABI, CAB) into the
    ''' public fields.
    ''' </summary>
    Private Sub SelectRow(ByVal varRow As Integer)
        ' The form is only hidden; the chosen values stay in the public fields.
        Me.Visible = False
        _searchKey = ""
        _selectedCode = "" 'azzera chiave memorizzata
        _abiCode = ""
        _cabCode = ""

        Dim rr As UC_FLEXGRID.UC_DataGridView = Me.FlexConti
        ' An invalid row index throws here; FormClosing catches this and cancels the close.
        _searchKey = rr.TextMatrix(varRow, 0)
        _selectedCode = rr.TextMatrix(varRow, 1)
        _abiCode = rr.TextMatrix(varRow, 2)
        _cabCode = rr.TextMatrix(varRow, 3)

        rr = Nothing

    End Sub

    ''' <summary>
    ''' Opens an empty entry panel for a new record and disables the grid until the next RefreshGrid
    ''' re-enables it.
    ''' </summary>
    Private Sub NewBank()

        Me.FrameDati.Visible = True

        Me.FlexConti.Enabled = False

        ' Clears leftovers from a previous edit, since EditSelectedBank fills these same boxes.
        Me.txtABIBanca.Text = ""
        Me.txtCABBanca.Text = ""
        Me.txtCAPBanca.Text = ""
        Me.txtCittaBanca.Text = ""
        Me.txtIndirizzoBanca.Text = ""
        Me.txtProvBanca.Text = ""
        Me.txtRagioneBanca.Text = ""

        'Azzera Chiave
        _editKey = ""

    End Sub

    ''' <summary>
    ''' A close by the user records Escape and selects the current row, so the public fields carry a
    ''' choice; other close reasons pass through unchanged.
    ''' </summary>
    Private Sub BankLookupForm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            _lastKeyCode = 27 'ESC

            Try

                ' With no current cell nothing is selected and the close goes ahead.
                If Me.FlexConti.CurrentCell IsNot Nothing Then
                    Dim n As Integer = Me.FlexConti.CurrentCell.RowIndex
                    SelectRow(n)
                End If

            Catch ex As Exception
                ' If the current row cannot be read, the close is cancelled.
                eventArgs.Cancel = True
                Exit Sub
            End Try

        End If
        eventArgs.Cancel = Cancel
    End Sub

#Region "Risolve il problema della visualizzazione della riga nella griglia"

    Private Sub FlexConti_RowLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.RowLeave
        ' RowPostPaint compares painted rows with this index to decide the scroll direction.
        _lastRowLeft = eventArgs.RowIndex
    End Sub

    ''' <summary>
    ''' Loads more rows when the cursor passes the first row ("UP") or the last row (any other
    ''' direction), unless that end was already reached.
    ''' </summary>
    Private Sub ScrollGrid(ByVal nvarRow As Long, Optional ByVal varDirection As String = "DOWN")
        'verificare che l'oggetto sia visibile
        If Me.Visible = False Then
            Exit Sub
        End If
        ' Re-entry is blocked by setting _isFilling, since the load itself causes repaints that
        ' would call this again.
        If _isFilling = False Then

            _isFilling = True

            ' Without a current cell there is nothing to anchor the load; the flag is reset before
            ' returning so later scrolls still work.
            If Me.FlexConti.CurrentCell Is Nothing Then
                'uscita forzata senza selezione
                _isFilling = False
                Exit Sub
            End If

            Me.FlexConti.Row = nvarRow

            Dim riPrec, recno1, recno2 As Integer

            Dim varCodice As String

            recno2 = Me.FlexConti.Col
            ' The key of the row being left is kept so the cursor can be found again after rows
            ' are inserted above it.
            varCodice = Me.FlexConti.TextMatrix(nvarRow, 0)

            'Tasti cursore
            If varDirection = "UP" Then
                'Caso primo record
                If nvarRow < 1 And Not _reachedBof Then

                    ' Adds up to 49 earlier records above the current ones.
                    riPrec = -50
                    Call LoadAdjacentRows(riPrec)

                    'recupera riga da visualizzare
                    recno1 = Me.FlexConti.FindRow(varCodice, -1, 0, False, False)
                    ' If the key is not found, recno1 becomes 1, so row 0 is made current.
                    If recno1 < 0 Then
                        recno1 = 1
                    End If

                    ' For example, if the key is now at row 49, row 48 becomes current and top and
                    ' row 49 is selected, so the view stays near where the user was.
                    Me.FlexConti.Row = recno1 - 1
                    Me.FlexConti.TopRow = recno1 - 1
                    Me.FlexConti.Rows(recno1).Selected = True

                    Me.FlexConti.Focus()
                End If
            Else

                ' Reaching or passing the last row adds up to 50 later records at the end.
                If nvarRow >= Me.FlexConti.RowCount - 1 And Not _reachedEof Then
                    riPrec = 1
                    Call LoadAdjacentRows(riPrec)
                Else
                    recno2 = Me.FlexConti.Row + 1
                End If

            End If

            ' Reset on every path that got past the guards.
            _isFilling = False

        End If
    End Sub

    ''' <summary>
    ''' Triggers loads when a painted row is at an edge of the grid, but only while no refill is
    ''' running.
    ''' </summary>
    Private Sub FlexConti_RowPostPaint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles FlexConti.RowPostPaint

        'Caso normale
        If _isFilling = False Then
            ' With 50 rows (0 to 49), leaving row 48 and painting row 49 gives 49 > 48 and 49 ≥
            ' 49, so the next records are loaded.
            If _lastRowLeft < eventArgs.RowIndex Then
                'passaggio ultima riga
                If eventArgs.RowIndex >= Me.FlexConti.RowCount - 1 Then
                    'page down
                    ScrollGrid(eventArgs.RowIndex, "DOWN")
                End If
            Else
                ' Moving up: only row 0 painted while the top row is 0 loads earlier records.
                If eventArgs.RowIndex < 1 Then
                    'passaggio prima riga
                    'page up
                    If Me.FlexConti.TopRow < 1 Then
                        ScrollGrid(eventArgs.RowIndex, "UP")
                    End If
                End If
            End If
        End If 'VAR gestione quadrante

    End Sub

    Private Sub FlexConti_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
        'Chiusura della form con selezione della riga
        If eventArgs.RowIndex < 0 Then
            ' Header cells report row index -1 and are ignored.
            Exit Sub
        End If
        SelectRow(eventArgs.RowIndex)
    End Sub

#End Region

    ''' <summary>
    ''' All keys are handled inside one Try whose Catch is empty, so any exception here, such as
    ''' having no current cell, makes the key do nothing.
    ''' </summary>
    Private Sub BankLookupForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim riga As Integer

        Try

            'Gestione Testo Movimento
            riga = Me.FlexConti.CurrentCell.RowIndex
            ' Stored before dispatch, so every key, including F2/F4 before their reset, is
            ' recorded.
            _lastKeyCode = CShort(eventArgs.KeyCode)

            Select Case eventArgs.KeyCode

                ' Enter and Escape both pick the current row.
                Case Keys.Enter

                    'Memorizza la chiave e chiude form
                    SelectRow(riga)

                Case Keys.Escape

                    'chiude form
                    SelectRow(riga)

                ' F7 delete, F9 edit and F10 new all work on the entry panel or the current row.
                Case Keys.F7

                    'Cancellazione riga selezionata
                    DeleteSelectedBank()

                Case Keys.F9

                    'Modifica anagrafica selezionata
                    EditSelectedBank()

                Case Keys.F10

                    'Funzioni di inserimento
                    NewBank()

                ' F2 reloads in order 1 starting at the current row's key and codes.
                Case Keys.F2

                    With Me.FlexConti

                        .Visible = False

                        ' The grid is hidden during the reload so the refill is not shown step by
                        ' step.
                        _searchOrder = 1

                        'chiave di ricerca in testo fisso
                        _searchKey = .TextMatrix(riga, 0)
                        _abiCode = .TextMatrix(riga, 2)
                        _cabCode = .TextMatrix(riga, 3)

                        _lastKeyCode = 0
                        _selectedCode = TAGTABELLA 'azzera chiave memorizzata

                        ' End flags are cleared here as well as in RefreshGrid, so loads can run
                        ' in both directions afterwards.
                        _isFilling = False 'Attivo autoricerca in griglia
                        _reachedBof = False 'Attiva auto-riempimento su evento bof
                        _reachedEof = False 'Attiva auto-riempimento su evento eof

                        RefreshGrid(REFRESH_COMPLETO)

                        .Visible = True ' mostro grid
                        .Focus()
                    End With

                ' F4 reloads in order 2; it leaves _abiCode and _cabCode as they were, and
                ' RefreshGrid rebuilds the search key from those codes.
                Case Keys.F4

                    'modalita di accesso alla tabella per descrizione
                    With Me.FlexConti
                        .Visible = False

                        _searchOrder = 2

                        'chiave di ricerca in testo fisso
                        _searchKey = .TextMatrix(riga, 0)

                        _lastKeyCode = 0
                        _selectedCode = TAGTABELLA 'azzera chiave memorizzata

                        _isFilling = False 'Attivo autoricerca in griglia
                        _reachedBof = False 'Attiva auto-riempimento su evento bof
                        _reachedEof = False 'Attiva auto-riempimento su evento eof

                        RefreshGrid(REFRESH_COMPLETO)

                        .Visible = True ' mostro grid
                        .Focus()
                    End With
                Case Else

                    'Autoricerca tasti alfanumerici
                    Dim varTag As String

                    ' VB's And binds tighter than Or, so the test below accepts A–Z (65–90) or 0–9
                    ' (48–57); letter key codes are upper-case code points, so Keys.B (66) gives
                    ' "B", and numeric-keypad digits fall outside both ranges.
                    varTag = Chr(eventArgs.KeyCode)
                    'Lavora solo sugli alfanumerici
                    If eventArgs.KeyCode >= 65 And eventArgs.KeyCode <= 90 Or eventArgs.KeyCode >= 48 And eventArgs.KeyCode <= 57 Then
                        ' A letter is not numeric, so letters search the name in column 1; only a
                        ' numeric character searches the key column.
                        If Not IsNumeric(varTag) Then
                            'caso testuale
                            riga = Me.FlexConti.FindRow(varTag, -1, 1, False, False)
                        Else
                            'caso numerico > prima colonna
                            riga = Me.FlexConti.FindRow(varTag, -1, 0, False, False)
                        End If
                        ' A negative result means no match, and the cursor stays where it was.
                        If Not riga < 0 Then
                            Me.FlexConti.Row = riga
                            Me.FlexConti.RowSel = riga
                            'visualizza cella corrente
                            Me.FlexConti.ShowCell(riga, 0)
                        End If
                    End If

            End Select

        Catch ex As Exception

        End Try

    End Sub

End Class

''' <summary>
''' Holds the caption passed to every message box shown by the form.
''' </summary>
Friend Module MasterNew
    Public Const Messaggio As String = "Messaggio"
End Module
End Namespace
