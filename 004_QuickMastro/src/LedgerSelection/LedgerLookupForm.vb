' Lets the user pick accounts from the ledger registry shown in the FlexConti grid, limited to one
' master ledger chosen in comboMastro. CaricaMastri fills the combo from the ledger table.
' ApplicaFiltroMastro turns the chosen entry into the shared AppState filters. CaricaRubrica7
' reads those filters and either resolves AppState.CurrentCode to one account or loads every
' matching account into the grid. Rows are marked in column 0 by clicking, by a numeric range or
' by the select-all box, while text search and letter keys move the current row. Results travel
' back through AppState fields, and isLoading blocks keys while the grid is filling.
Imports Apollo.ApolloAPI
Imports SessionState

Namespace LedgerSelection
Friend Class LedgerLookupForm
	Inherits System.Windows.Forms.Form
	
	'
	'----------------------------------------------
	' Descrizione: GESTIONE DEI CODICI ALFABETICI
	'----------------------------------------------
	'
	
	Public ActiveKeyCode As Short
    Public PendingCustomerCode As String
    Public PendingCustomerName As String
    Public PendingLedgerCode As String
    Public PendingLedgerName As String
    Public PendingVatNumber As String
    Public PendingPhone As String
    Public PendingAddress As String
    Public IsPendingSupplier As Boolean
    Public PendingCity As String
    Public PendingZipCode As String
    Public PendingProvince As String
    Public PendingCountry As String
    Public PendingFiscalCode As String
    Public PendingEmail As String
    Public PendingNotes As String
    Public PendingStatus As String
	''' <summary>
	''' True only while CaricaRubrica7 is filling the grid; Form_KeyDown swallows every key and
	''' FlexConti_SelectionChanged does nothing while it is set.
	''' </summary>
	Private isLoading As Boolean
	Private secondaryFlag As Boolean
	Private tertiaryFlag As Boolean
	
	''' <summary>
	''' Set once ApplicaFiltroMastro has run.
	''' </summary>
	Private filterApplied As Boolean = False
	''' <summary>
	''' FlexConti_SelectionChanged repaints the grid only when this is True.
	''' </summary>
	Private refreshOnSelection As Boolean = False
    ''' <summary>
    ''' Index of the row most recently left in the grid, set by FlexConti_RowLeave; CaricaRubrica7
    ''' resets it to -1 whenever it reloads.
    ''' </summary>
    Private lastRowIndex As Long = -1

    Public Sub New()
        InitializeComponent()
        Me.Text = "Selezione Codici"
        frameRicerca.Text = "Ricerca in anagrafica"
        lblFiltroMastro.Text = "Mastro di aggancio"
        chkFornitori.Text = "Ritorna solo vendite"
        lblCognome.Text = "Ragione sociale"
        lblPartitaIVA.Text = "Codice Fiscale"
        FrameSelezione.Text = "Intervallo"
        lblIntervallo.Text = "Intervallo numerico"
        chkSelAll.Text = "Annullamento selezione"
        _StatusBar1_Panel1.Text = "F.1 Ricerca"
        _StatusBar1_Panel2.Text = "ESC Esci"
        _StatusBar1_Panel3.Text = "F.7 Ordina Codice"
        _StatusBar1_Panel4.Text = "F.8 Ordina Descrizione"
        _StatusBar1_Panel5.Text = "INS Tutti"

        ' The flags start cleared so that keystrokes are accepted before the first load.
        isLoading = False
        secondaryFlag = False
        tertiaryFlag = False
        ' The combo is filled at construction, so comboMastro already holds at least the "all
        ' ledgers" entry before the user presses cmdMastro.
        CaricaMastri()

		' Until a ledger is applied, the grid shows a single wide column holding a blank row and a
		' waiting message; CaricaRubrica7 later rebuilds it with 11 columns.
		With FlexConti
			.Clear()
			.RowCount = 0
            .DefaultCellStyle.Font = New Font("Albertus Extra Bold", 12)
            .ColumnCount = 1
			.ColWidth(0) = 1000
			.AddItem("", -1)
            .AddItem(Space(5) & "In attesa di comporre la rubrica...", -1)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the shared ledger filters from the combo entry and reloads the grid, so every later
    ''' search works on the rows of that ledger only.
    ''' </summary>
    Private Sub ApplicaFiltroMastro()
        filterApplied = True
        isLoading = False
        secondaryFlag = False
        tertiaryFlag = False
        ' All eight prefix filters get the same placeholder value first, so that only the filters
        ' assigned below can match an account code in CaricaRubrica7.
        AppState.LedgerFilter1 = "2.69495990625421E+17"
        AppState.LedgerFilter2 = "2.69495990625421E+17"
        AppState.LedgerFilter3 = "2.69495990625421E+17"
        AppState.LedgerFilter4 = "2.69495990625421E+17"
        AppState.LedgerFilter5 = "2.69495990625421E+17"
        AppState.LedgerFilter6 = "2.69495990625421E+17"
        AppState.LedgerFilter7 = "2.69495990625421E+17"
        AppState.LedgerFilter8 = "2.69495990625421E+17"
        ' "%" is the nature that CaricaRubrica7 compares each account against; with chkFornitori
        ' checked, accounts of nature "G" are also mapped to "%" there.
        AppState.LedgerNature = "%"
        ' Combo entries begin with the ledger code, so the first three characters are the code: an
        ' entry starting "401" gives filter "401", and the "all ledgers" entry gives "%".
        AppState.LedgerFilter1 = Trim(Mid(comboMastro.Text, 1, 3))
        ' The "all ledgers" entry gets its own filter values in place of a literal "%" prefix.
        If AppState.LedgerFilter1 = "%" Then
            AppState.LedgerFilter1 = "2.69495990625421E+17"
            AppState.LedgerFilter2 = "1.02999956371824E+36"
            AppState.LedgerFilter3 = "2.69495990625421E+17"
            AppState.LedgerFilter4 = "2.69495990625421E+17"
            AppState.LedgerFilter5 = "2.69495990625421E+17"
            AppState.LedgerFilter6 = "2.69495990625421E+17"
            AppState.LedgerFilter7 = "2.69495990625421E+17"
            AppState.LedgerFilter8 = "2.69495990625421E+17"
        End If
        AppState.AllLedgers = False
        ' CurrentCode is set to the ledger code so that, after loading, CaricaRubrica7's locate
        ' loop places the cursor on the first account that starts with it.
        AppState.CurrentCode = AppState.LedgerFilter1
        CaricaRubrica7()
        FlexConti.Visible = True
        FlexConti.Focus()
	End Sub
	''' <summary>
	''' Toggling this box changes which ledger natures CaricaMastri offers, so the combo is rebuilt
	''' and its selection goes back to the first entry.
	''' </summary>
	Private Sub chkFornitori_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFornitori.CheckStateChanged
        CaricaMastri()
        Me.Refresh()
	End Sub
	
	''' <summary>
	''' Marks every data row (from row 1, so the header row is skipped) with "*" when checked, or
	''' with "0" when cleared, and shows the number of marked rows.
	''' </summary>
	Private Sub chkSelAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSelAll.CheckStateChanged
		Dim I, J As Integer
		Dim ImpToSearch As Object
		I = 0
		If chkSelAll.CheckState = CheckState.Checked Then
			ImpToSearch = "*"
		Else
			ImpToSearch = "0"
		End If
		With FlexConti
			' With only the header row there is nothing to mark and the count stays at zero.
			If .Rows.Count - 1 > 0 Then
                For I = 1 To .Rows.Count - 1
                    .TextMatrix(I, 0) = ImpToSearch
                    If ImpToSearch = "*" Then J = J + 1
				Next 
			End If
		End With
		labelSelezione.Text = "Selezione  " & Format(J, " ( 0 records), 0 records)")
	End Sub
	
    ''' <summary>
    ''' An empty CurrentCode is what the form leaves behind for its caller when the user exits with
    ''' this button.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        AppState.CurrentCode = ""
        Close()
    End Sub
    ''' <summary>
    ''' Searches the loaded grid in two stages: first the company name in txtFiltro against column
    ''' 2, then, if that gave no hit, the text of txtFiltroPIVA against column 9 and then column 4.
    ''' </summary>
    Private Sub cmdFiltro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFiltro.Click
        Dim CLi, PIVA As String
        Dim RZ As Integer
        PIVA = ""
        ' The name is trimmed and upper-cased before the search: " rossi " becomes "ROSSI".
        CLi = Trim(txtFiltro.Text).ToUpper
        RZ = -1
        ' The search runs only on a visible grid holding more than three rows, so the placeholder
        ' grid from the constructor is never searched.
        If CLi <> "" And FlexConti.Rows.Count - 1 > 2 And FlexConti.Visible Then
            With FlexConti
                ' The grid is hidden during the search and shown again right after it.
                .Visible = False
                RZ = .FindRow(CLi, -1, 2, False, False)
                .Visible = True
                ' A hit is made the current, selected and top row, so it appears at the top of the
                ' visible area.
                If RZ > 0 Then
                    .Row = RZ
                    .TopRow = RZ
                    FlexConti.Row = RZ
                    FlexConti.RowSel = RZ
                    FlexConti.ShowCell(RZ, 0)
                    FlexConti.Refresh()
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox("ERRORE: Nessun soggetto con le caratteristiche richieste", MsgBoxStyle.Information, "")
                End If
            End With

        End If
        ' This stage runs whenever the name search found nothing, also when the name box was
        ' empty; a failed name search therefore shows its message and then still tries the second
        ' box.
        If RZ <= 0 And PIVA = "" And FlexConti.Rows.Count - 1 > 2 And FlexConti.Visible Then
            CLi = Trim(txtFiltroPIVA.Text)
            With FlexConti
                ' An empty second box leaves RZ at its earlier value, so no message is shown for
                ' it.
                If CLi <> "" Then
                    .Visible = False
                    ' Column 9 is the column headed "Telefono" by CaricaRubrica7.
                    RZ = .FindRow(CLi, -1, 9, False, False)
                    .Visible = True
                End If
                If RZ > 0 Then
                    .Row = RZ
                    .TopRow = RZ
                    FlexConti.Row = RZ
                    FlexConti.RowSel = RZ
                    FlexConti.ShowCell(RZ, 0)
                    FlexConti.Refresh()
                Else
                    If CLi <> "" Then
                        .Visible = False
                        ' Column 4 is the column headed "Codice Fiscale".
                        RZ = .FindRow(CLi, -1, 4, False, False)
                        .Visible = True
                    End If
                    If RZ > 0 Then
                        .Row = RZ
                        .TopRow = RZ
                        FlexConti.Row = RZ
                        FlexConti.RowSel = RZ
                        FlexConti.ShowCell(RZ, 0)
                        FlexConti.Refresh()
                    Else
                        If CLi <> "" Then
                            QuickMastro.MsgBoxOverrides.MsgBox("ERRORE: Nessun soggetto con le caratteristiche richieste", MsgBoxStyle.Information, "")
                        End If
                    End If
                End If
                .Visible = True
            End With
        End If
    End Sub
    ''' <summary>
    ''' Applies the chosen ledger, reruns any pending text search on the new rows, and then seeds
    ''' the range boxes from the ledger code.
    ''' </summary>
    Private Sub cmdMastro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMastro.Click
        ApplicaFiltroMastro()
        cmdFiltro_Click(cmdFiltro, New System.EventArgs)
        With FlexConti
            .ColSel = 1
            .Col = 1
            .RowSel = 0
            .Row = 0
            ' Hiding and showing the grid again forces it to repaint after the cursor has moved to
            ' the header row.
            .Visible = False
            .Visible = True
        End With
        ' The bounds default to the ledger code followed by "0000" and "9999": ledger "401" gives
        ' 4010000 to 4019999.
        txtCod1.Text = Mid(comboMastro.Text, 1, 3) & "0000"
        txtCod2.Text = Mid(comboMastro.Text, 1, 3) & "9999"
    End Sub
    Private Sub cmdSalva_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSalva.Click
        ChiudiSelezione()
    End Sub
    ''' <summary>
    ''' Marks with "*" every row whose column 1 code, read as a number, lies within the range typed
    ''' in txtCod1 and txtCod2, clears the mark on all others and scrolls near the first hit.
    ''' </summary>
    Private Sub cmdSelNumerico_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelNumerico.Click
        Dim CodSearch As Integer
        Dim Cod1Rs As String
        Dim Cod2Rs As String
        Dim Cod1Ds, Cod2Ds As Integer
        Dim Row, TopRow, I As Integer
        Dim SelOk As Boolean
        Cod1Rs = txtCod1.Text
        Cod2Rs = txtCod2.Text
        SelOk = True
        Row = 0
        TopRow = 0
        Cod1Ds = CInt(Val(Cod1Rs))
        Cod2Ds = CInt(Val(Cod2Rs))
        ' A reversed range, or a bound that reads as zero (empty or non-numeric text), marks
        ' nothing, and the label then reports zero.
        If Cod1Ds > Cod2Ds Then SelOk = False
        If Cod1Ds = 0 Or Cod2Ds = 0 Then SelOk = False
        If SelOk Then
            With FlexConti
                ' TopRow counts the marked rows and Row keeps the index of the first marked row.
                For I = 0 To .Rows.Count - 1
                    CodSearch = CInt(Val(Trim(.TextMatrix(I, 1))))
                    If CodSearch >= Cod1Ds And CodSearch <= Cod2Ds Then
                        .TextMatrix(I, 0) = "*"
                        TopRow = TopRow + 1
                        If Row = 0 Then
                            Row = I
                        End If
                    Else
                        .TextMatrix(I, 0) = "0"
                    End If
                Next I
                ' Moving 17 rows past the first hit and showing that row brings the hit near the
                ' top of the view; the value is clamped to the last row: a first hit at row 5 in a
                ' 12-row grid gives 22, clamped to 11.
                Row = Row + 17
                If Row > .Rows.Count - 1 Then Row = .Rows.Count - 1
                .Row = Row
                .RowSel = Row
                .ShowCell(Row, 0)
            End With
        End If
        labelSelezione.Text = "Selezione  " & Format(TopRow, " ( 0 records), 0 records)")
    End Sub

    ''' <summary>
    ''' Each activation resizes the form and puts the cursor back on the row whose column 1 matches
    ''' AppState.CurrentCode, or on row 1 when no row matches.
    ''' </summary>
    Private Sub Form_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        SetFormDimension()
        ' A grid with a single row has nothing to position on.
        If FlexConti.Rows.Count = 1 Then Exit Sub
        Dim RZ As Integer
        Dim PosGriglia As String = Trim(AppState.CurrentCode)
        RZ = FlexConti.FindRow(PosGriglia, -1, 1, False, False)
        If RZ > 0 Then
            FlexConti.Row = RZ
            FlexConti.RowSel = RZ
            FlexConti.ShowCell(RZ, 0)
        Else
            FlexConti.Row = 1
            FlexConti.RowSel = 1
            FlexConti.ShowCell(1, 0)
        End If
        FlexConti.Focus()
    End Sub

    ''' <summary>
    ''' Fills comboMastro with an "all ledgers" entry followed by one entry per ledger record whose
    ''' nature is "%", and also per record of nature "G" when chkFornitori is checked.
    ''' </summary>
    Private Sub CaricaMastri()
        comboMastro.Items.Clear()
        Data.BatchRunner.OpenReportOutputTextTable("", True)
        ' The table is read from the top to end-of-file and closed after the loop.
        sx_GoTop()
        comboMastro.Items.Add(("%" & Space(2) & "Tutti i mastri" & Space(2) & "%"))
        Do While sx_Eof() = 0
            Dim Natura, Desc As String
            Dim Mastro As String = sx_GetString("vtr_codice")
            Desc = sx_GetString("vtr_descr").Trim
            Natura = sx_GetString("vtr_natura")
            Dim VisualizzMastro As Boolean = False
            If chkFornitori.CheckState = CheckState.Checked And Natura = "G" Then VisualizzMastro = True
            If Natura = "%" Then VisualizzMastro = True
            ' Each entry is the code, two spaces, the description padded or cut to exactly 30
            ' characters, two spaces and the nature, so the code always sits in the leading
            ' characters that ApplicaFiltroMastro reads.
            If VisualizzMastro Then comboMastro.Items.Add((Mastro & Space(2) & Mid(Desc & Space(30), 1, 30) & Space(2) & Natura))
            sx_Skip(1)
        Loop
        sx_Close()
        ' The first entry, "all ledgers", is selected after every rebuild.
        If comboMastro.Items.Count > 0 Then comboMastro.SelectedIndex = 0
    End Sub
	
	''' <summary>
	''' Rebuilds the grid for the current AppState filters. An account that AppState.CurrentCode
	''' already names and that passes the filters is resolved straight into AppState; in every other
	''' case all matching accounts are read and added to the grid, and the cursor is placed on the
	''' closest code.
	''' </summary>
	Private Sub CaricaRubrica7()
        lastRowIndex = -1
        PanelProgressBar.Visible = True
        AppState.LastKeyCode = 0
        AppState.CurrentDescription = "Ragione Sociale"
        Dim Rsc, TotToCount As Integer
        Dim CliSearch, MyUpdate, EMail, Natura, Descr As String
        Dim RecOrd As Integer
        Dim CodFiscale, Telefono, NaturaConto, Cli, GeLCod, PartitaIva As String
        Dim ToSearch As Boolean
        Dim sc As List(Of String)
        ' The grid gets 11 columns: 0 selection mark, 1 account code, 2 name, 4 and 9 and 10 the
        ' extra details; 3, 5, 6, 7 and 8 are hidden.
        With FlexConti
            .Visible = False
            .MultiSelect = False
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .FixedRows = 1
            .RowCount = 0
            .Cols = 1
            .Cols = 11
            .Clear()
            .IsNewTable = True
            .DefaultCellStyle.Font = New Font("Albertus Extra Bold", 8, FontStyle.Regular)
            .SetGridStyle = 3
            .ColumnHeadersVisible = True
            .SortRule = System.ComponentModel.ListSortDirection.Ascending
            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            ' Column 0 holds the marks written as "*" or "0" by the selection handlers.
            .ColDataType(0) = GetType(Boolean)
            .ColWidth(0) = 25
            .ColWidth(1) = 70
            .ColWidth(2) = 350
            .ColWidth(3) = 90
            .ColWidth(4) = 150
            .ColWidth(5) = 90
            .ColWidth(6) = 20
            .ColWidth(7) = 20
            .ColWidth(8) = 20
            .ColWidth(9) = 110
            .ColWidth(10) = 250
            .ColHidden(3) = True
            .ColHidden(5) = True
            .ColHidden(6) = True
            .ColHidden(7) = True
            .ColHidden(8) = True
            .HeaderTextValue(0, "Sel")
            .HeaderTextValue(1, "Conto")
            .HeaderTextValue(2, "Ragione Sociale")
            .HeaderTextValue(3, "Saldo")
            .HeaderTextValue(4, "Codice Fiscale")
            .HeaderTextValue(5, "Partita Iva")
            .HeaderTextValue(9, "Telefono")
            .HeaderTextValue(10, "E-mail")
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ExtendLastCol = False
            .ScrollTrack = True
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' Sorting by clicking a header is turned off, so row order stays as loaded.
            For Each GC As DataGridViewColumn In .Columns
                GC.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        ' From here until the end of this method, keys and selection events are ignored.
        isLoading = True
        AppState.CurrentDescription = "Ragione Sociale"
        PartitaIva = ""

        Data.BatchRunner.OpenReportTertiaryTable("", True)
        ' A code that IsValidReference accepts is first looked up directly; any other value is
        ' trimmed and upper-cased and leads to a full listing.
        If Formatting.AmountFormatter.IsValidReference(AppState.CurrentCode) Then
            sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            If sx_Seek(AppState.CurrentCode) <> 0 Then
                GeLCod = sx_GetString("vtr_natura")
            Else
                ' "X" marks a code that is not in the table, so it cannot equal any ledger nature
                ' checked below.
                GeLCod = "X"
            End If
            If chkFornitori.CheckState = CheckState.Checked Then
                If GeLCod = "G" Then GeLCod = "%"
            End If
            ' Only a seven-character code whose nature equals AppState.LedgerNature is taken
            ' directly; with chkFornitori checked a "G" account counts as "%".
            If Len(Trim(AppState.CurrentCode)) = 7 And GeLCod = AppState.LedgerNature Then
                Cli = sx_GetString("vtr_codice")
                ' Each filter is compared with the same number of leading characters of the
                ' account code: filter "401" matches code "4010023" because Mid("4010023", 1, 3)
                ' is "401".
                If AppState.AllLedgers Or AppState.LedgerFilter1 = Mid(Cli, 1, Len(AppState.LedgerFilter1)) Or
                        AppState.LedgerFilter2 = Mid(Cli, 1, Len(AppState.LedgerFilter2)) Or
                        AppState.LedgerFilter3 = Mid(Cli, 1, Len(AppState.LedgerFilter3)) Or
                        AppState.LedgerFilter4 = Mid(Cli, 1, Len(AppState.LedgerFilter4)) Or
                        AppState.LedgerFilter5 = Mid(Cli, 1, Len(AppState.LedgerFilter5)) Or
                        AppState.LedgerFilter6 = Mid(Cli, 1, Len(AppState.LedgerFilter6)) Or
                        AppState.LedgerFilter7 = Mid(Cli, 1, Len(AppState.LedgerFilter7)) Or
                        AppState.LedgerFilter8 = Mid(Cli, 1, Len(AppState.LedgerFilter8)) Then
                    ' On a direct hit the grid is not filled; the record's name, code, nature and
                    ' its Dare and Avere values, written as text, go into AppState for the caller.
                    ToSearch = False
                    AppState.CurrentDescription = sx_GetString("vtr_sottoconto")
                    AppState.CurrentCode = sx_GetString("vtr_codice")
                    NaturaConto = sx_GetString("vtr_natura")
                    AppState.CurrentDebit = Str(sx_GetDouble("vtr_Dare"))
                    AppState.CurrentBarcode = Str(sx_GetDouble("vtr_avere"))
                    AppState.LedgerNature = NaturaConto
                    If AppState.AllLedgers Or AppState.LedgerFilter1 = Mid(Cli, 1, Len(AppState.LedgerFilter1)) Or
                            AppState.LedgerFilter2 = Mid(Cli, 1, Len(AppState.LedgerFilter2)) Or
                            AppState.LedgerFilter3 = Mid(Cli, 1, Len(AppState.LedgerFilter3)) Or
                            AppState.LedgerFilter4 = Mid(Cli, 1, Len(AppState.LedgerFilter4)) Or
                            AppState.LedgerFilter5 = Mid(Cli, 1, Len(AppState.LedgerFilter5)) Or
                            AppState.LedgerFilter6 = Mid(Cli, 1, Len(AppState.LedgerFilter6)) Or
                            AppState.LedgerFilter7 = Mid(Cli, 1, Len(AppState.LedgerFilter7)) Or
                            AppState.LedgerFilter8 = Mid(Cli, 1, Len(AppState.LedgerFilter8)) Then
                        ' Only accounts of nature "%" or "G" are looked up in ThirdCursor2, which
                        ' supplies AppState.CurrentReference and the extra details.
                        If NaturaConto = "%" Or NaturaConto = "G" Then
                            Data.BatchRunner.RunOrderedPageBatch("", True)
                            sx_Select(Data.BatchRunner.ThirdCursor2)
                            sx_Seek(Cli)
                            If sx_Found() <> 0 Then
                                AppState.CurrentReference = sx_GetString("vtr_codice_fiscale")
                                Telefono = sx_GetString("vtr_codice")
                                CodFiscale = sx_GetString("vtr_mastro")
                            End If
                            sx_Close()
                        End If
                    End If
                Else
                    ToSearch = True
                End If
            Else
                ToSearch = True
            End If
        Else
            AppState.CurrentCode = UCase(Trim(AppState.CurrentCode))
            ToSearch = True
        End If
        sc = New List(Of String)
        ' Full listing: every account of the right nature whose code matches a filter becomes one
        ' tab-separated grid row.
        If ToSearch Then
            Data.BatchRunner.RunOrderedPageBatch("", True)
            Cli = Space(3)
            RecOrd = 1
            sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Dim cmdSql As String = ""
            ' A query is built only when the first filter is exactly three letters or digits and
            ' is not "%".
            If AppState.LedgerFilter1.Length = 3 And AppState.LedgerFilter1 <> "%" And AppState.LedgerFilter1.All(AddressOf Char.IsLetterOrDigit) Then cmdSql = "select *, Convert(datetime, dateadd(yyyy, -13, dbo.vtr_nj_spaluovuohou.vtr_data_comp)) from dbo.vtr_nj_spaluovuohou where isnull(nj_desk_zoom,'') = " & AppState.LedgerFilter1 & " Order by Convert(datetime, dateadd(yyyy, -13, dbo.vtr_nj_spaluovuohou.vtr_data_comp)) desc "
            ' With chkFornitori checked nothing more is appended to the query; otherwise the join
            ' of the registry with the other table is appended.
            If chkFornitori.CheckState = CheckState.Checked Then
                cmdSql &= ""
            Else
                cmdSql &= "select dbo.vtr_tanagrafica.* from dbo.vtr_tanagrafica left outer join dbo.vtr_nj_spaluovuohou on dbo.vtr_nj_spaluovuohou.vtr_cod_db = dbo.vtr_tanagrafica.vtr_codice "
            End If
            Dim oRs As Object = sx_Query(cmdSql)
            Dim oRsCount As Object = sx_QueryRecCount()
            sx_GoTop()
            Dim perc1 As Integer = 0
            Dim perc2 As Integer = 0
            Do
                ' The loop works on two cursors, so the listing area is selected again before its
                ' end-of-file test and before each skip; the lookup in ThirdCursor2 below changes
                ' the selected area.
                sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                If sx_Eof() <> 0 Then
                    Exit Do
                End If
                Cli = sx_GetString("vtr_codice").Trim
                Descr = sx_GetString("vtr_sottoconto").Trim
                GeLCod = sx_GetString("vtr_natura")
                Natura = sx_GetString("vtr_natura")
                If chkFornitori.CheckState = CheckState.Checked Then
                    If GeLCod = "G" Then GeLCod = "%"
                End If
                If AppState.LedgerNature = GeLCod And (AppState.AllLedgers Or AppState.LedgerFilter1 = Mid(Cli, 1, Len(AppState.LedgerFilter1)) Or
                        AppState.LedgerFilter2 = Mid(Cli, 1, Len(AppState.LedgerFilter2)) Or
                        AppState.LedgerFilter3 = Mid(Cli, 1, Len(AppState.LedgerFilter3)) Or
                        AppState.LedgerFilter4 = Mid(Cli, 1, Len(AppState.LedgerFilter4)) Or
                        AppState.LedgerFilter5 = Mid(Cli, 1, Len(AppState.LedgerFilter5)) Or
                        AppState.LedgerFilter6 = Mid(Cli, 1, Len(AppState.LedgerFilter6)) Or
                        AppState.LedgerFilter7 = Mid(Cli, 1, Len(AppState.LedgerFilter7)) Or
                        AppState.LedgerFilter8 = Mid(Cli, 1, Len(AppState.LedgerFilter8))) Then
                    ' Detail fields are cleared for each account, so an account without a detail
                    ' record never shows the details of the previous one.
                    PartitaIva = ""
                    Telefono = ""
                    CodFiscale = ""
                    EMail = ""
                    If GeLCod = "%" Or GeLCod = "G" Then
                        sx_Select(Data.BatchRunner.ThirdCursor2)
                        If sx_Seek(Cli) <> 0 Then
                            PartitaIva = sx_GetString("vtr_codice_fiscale")
                            Telefono = sx_GetString("vtr_codice").Trim
                            CodFiscale = sx_GetString("vtr_mastro").Trim
                            EMail = sx_GetString("vtr_sede").Trim
                            Dim CodRisc As String = sx_GetString("vtr_cliente").Trim
                            ' When the vtr_sede field is blank, the E-mail column shows the
                            ' vtr_cliente field in its place.
                            If EMail = "" Then EMail = CodRisc
                        End If
                    End If
                    ' The fields follow the column order set above: empty mark, code, name, empty
                    ' balance, vtr_mastro value, vtr_codice_fiscale value, nature, two empty
                    ' columns, vtr_codice value, then e-mail.
                    MyUpdate = vbTab & Cli & vbTab & Descr & vbTab & vbTab & CodFiscale & vbTab & PartitaIva & vbTab & Natura & vbTab & vbTab & vbTab & Telefono & vbTab & EMail
                    sc.Add(MyUpdate)
                End If
                RecOrd = RecOrd + 1
                sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                sx_Skip(1)
                perc1 += 1
                ' The progress panel is repainted only after more than 150 further records: at
                ' record 151, then 302, and so on.
                If perc2 + 150 < perc1 Then
                    ProgressBar1.Refresh()
                    PanelProgressBar.Refresh()
                    perc2 = perc1
                End If
            Loop
            sx_Select(Data.BatchRunner.ThirdCursor2)
            sx_Close()
        End If
        sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        sx_Close()
        ' All rows are added in one call after the loop, with auto-sizing turned off.
        If sc.Count > 0 Then
            FlexConti.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            FlexConti.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            FlexConti.AddItems(sc, -1)
        End If
        ' The cursor is placed by shortening the code until a row of column 1 matches: "ABC" tries
        ' "ABC", then "AB", then "A", and gives -1 when even one character fails; a match copies
        ' that row's code back into CurrentCode.
        If Val(AppState.CurrentCode) = 0 Then
            CliSearch = AppState.CurrentCode
            TotToCount = Len(AppState.CurrentCode)
            Do
                Rsc = FlexConti.FindRow(CliSearch, -1, 1, False, False)
                If Rsc > 0 Then
                    FlexConti.Row = Rsc
                    FlexConti.Col = 1
                    AppState.CurrentCode = FlexConti.Text
                    Exit Do
                Else
                    TotToCount = TotToCount - 1
                    If TotToCount <= 0 Then
                        Rsc = -1
                        Exit Do
                    ElseIf TotToCount > 0 Then
                        CliSearch = Mid(AppState.CurrentCode, 1, TotToCount)
                    End If
                End If
            Loop
        Else
            ' Numeric codes go through the same shortening search, but only when the grid has rows
            ' beyond the header.
            If FlexConti.Rows.Count - 1 > 0 Then
                CliSearch = AppState.CurrentCode
                TotToCount = Len(AppState.CurrentCode)
                Do
                    Rsc = FlexConti.FindRow(CliSearch, -1, 1, False, False)
                    If Rsc > 0 Then
                        FlexConti.Row = Rsc
                        FlexConti.Col = 1
                        AppState.CurrentCode = FlexConti.Text
                        Exit Do
                    Else
                        TotToCount = TotToCount - 1
                        If TotToCount <= 0 Then
                            Rsc = -1
                            Exit Do
                        ElseIf TotToCount > 0 Then
                            CliSearch = Mid(AppState.CurrentCode, 1, TotToCount)
                        End If
                    End If
                Loop
            Else
                Rsc = -1
            End If
        End If
        PanelProgressBar.Visible = False
        FlexConti.Visible = True
        ' The grid row is copied back into CurrentCode and CurrentDescription and selected only
        ' when a row matched and the code was taken directly rather than listed.
        If Rsc > 0 And Not ToSearch Then
            FlexConti.Row = Rsc
            FlexConti.Col = 1
            AppState.CurrentCode = FlexConti.Text
            FlexConti.Row = Rsc
            FlexConti.Col = 2
            AppState.CurrentDescription = FlexConti.Text
            FlexConti.Row = Rsc
            FlexConti.RowSel = Rsc
            FlexConti.ShowCell(Rsc, 0)
            FlexConti.Refresh()
        End If
        ' Cleared last, so keys stay blocked until the grid is fully loaded and positioned.
        isLoading = False
    End Sub

    ''' <summary>
    ''' Blanks every AppState result field, leaves CurrentCode as "Annullato" and hides the form
    ''' instead of closing it; cmdSalva, F10 and a user-initiated close all go through here.
    ''' </summary>
    Private Sub ChiudiSelezione()
        AppState.CurrentCode = ""
        AppState.CurrentDescription = ""
        AppState.CurrentReference = ""
        AppState.LedgerNature = ""
        AppState.CurrentDebit = ""
        AppState.CurrentBarcode = ""
        AppState.CurrentCode = "Annullato"
        Me.Visible = False
    End Sub
	''' <summary>
	''' Keys are ignored while the grid is loading; otherwise the key is stored in
	''' AppState.LastKeyCode, function keys move the cursor to a column's header cell, and letter
	''' keys jump to matching rows.
	''' </summary>
	Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If isLoading Then
            eventArgs.SuppressKeyPress = True
            Exit Sub
        End If
        AppState.LastKeyCode = KeyCode
        Dim Riga As Integer
        Dim Car As String
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F10
                ChiudiSelezione()
                Exit Sub
            Case System.Windows.Forms.Keys.Escape
                AppState.CurrentCode = ""
                ' The close raises Form_FormClosing, where a close reason of UserClosing also runs
                ' ChiudiSelezione.
                Me.Close()
                Exit Sub
            ' F2, F4, F5 and F6 move the cursor to the header cell of columns 1, 2, 9 and 4: code,
            ' name, phone and tax code.
            Case System.Windows.Forms.Keys.F2
                With FlexConti
                    .ColSel = 1
                    .Col = 1
                    .RowSel = 0
                    .Row = 0
                    .Visible = True
                End With
            Case System.Windows.Forms.Keys.F4
                With FlexConti
                    .ColSel = 2
                    .Col = 2
                    .RowSel = 0
                    .Row = 0
                    .Visible = True
                End With
            Case System.Windows.Forms.Keys.F5
                With FlexConti
                    .ColSel = 9
                    .Col = 9
                    .RowSel = 0
                    .Row = 0
                    .Visible = True
                End With
            Case System.Windows.Forms.Keys.F6
                With FlexConti
                    .ColSel = 4
                    .Col = 4
                    .RowSel = 0
                    .Row = 0
                    .Visible = True
                End With
            Case System.Windows.Forms.Keys.F3
                '-- Ricerca la prossima posizione
            Case System.Windows.Forms.Keys.F7
                '-- Ordina per codice
            Case System.Windows.Forms.Keys.F8
                '-- Ordina per descrizione
            Case System.Windows.Forms.Keys.F9
        End Select
        ' For a letter key the key code equals the character code, so Keys.A gives "A"; Val of a
        ' letter is 0, so the first row whose column 1 matches that letter becomes current.
        Car = Chr(KeyCode)
        If KeyCode >= Asc("A") And KeyCode <= Asc("Z") Or KeyCode >= Asc("a") And KeyCode <= Asc("z") Then
            If Val(Car) = 0 Then
                Riga = FlexConti.FindRow(Car, -1, 1, False, False)
            Else
                Riga = FlexConti.FindRow(Car, -1, 0, False, False)
            End If
            If Riga > 0 Then
                FlexConti.Row = Riga
                FlexConti.RowSel = Riga
                FlexConti.ShowCell(Riga, 0)
            End If
        End If
	End Sub
	
	Private Sub FlexConti_RowLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.RowLeave
		lastRowIndex = eventArgs.RowIndex
	End Sub
	
	''' <summary>
	''' Nothing is repainted during a load, and outside a load only when refreshOnSelection is set.
	''' </summary>
	Private Sub FlexConti_SelectionChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexConti.SelectionChanged
		If isLoading Then Exit Sub
		If refreshOnSelection Then FlexConti.Refresh()
	End Sub
	
    ''' <summary>
    ''' A click on column 0 toggles the mark between "*" and "0"; EndEdit commits the new value at
    ''' once, so it shows before the cell loses focus.
    ''' </summary>
    Private Async Sub FlexConti_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellClick
        Dim NewRow As Integer
        Dim NewCol As Integer
        Dim Sel As String
        Dim CodSet As String
        NewRow = eventArgs.RowIndex
        NewCol = eventArgs.ColumnIndex
        If eventArgs.ColumnIndex = 0 Then
            Sel = FlexConti.TextMatrix(NewRow, 0)
            CodSet = "*"
            If Sel <> "*" Then
                CodSet = "*"
            Else
                CodSet = "0"
            End If
            FlexConti.TextMatrix(NewRow, 0) = CodSet
            FlexConti.EndEdit(CType(-1, DataGridViewDataErrorContexts))
        End If
    End Sub

    ''' <summary>
    ''' Every edit is cancelled except in column 0, so only the selection mark can be changed by the
    ''' user.
    ''' </summary>
    Private Sub FlexConti_CellBeginEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        eventArgs.Cancel = True
        If eventArgs.ColumnIndex = 0 Then eventArgs.Cancel = False
    End Sub
    ''' <summary>
    ''' Sizes the form to the main screen minus 60 pixels in height and 40 in width, with the width
    ''' capped at 1280: a 1920x1080 screen gives 1280 by 1020.
    ''' </summary>
    Private Sub SetFormDimension()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        If Me.Width > 1280 Then Me.Width = 1280
        ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' A close started by the user runs ChiudiSelezione and records Escape as the last key; the
    ''' cancel flag is written back unchanged, so the close always goes ahead.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            AppState.LastKeyCode = System.Windows.Forms.Keys.Escape
            ChiudiSelezione()
        End If
        eventArgs.Cancel = Cancel
    End Sub
    '
    Private Sub txtCod1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCod1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CCo As String
        CCo = Str(Val(Trim(txtCod1.Text)))
        txtCod1.Text = Trim(CCo)
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Same normalisation for the upper bound, so cmdSelNumerico always reads plain numbers from
    ''' both boxes.
    ''' </summary>
    Private Sub txtCod2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCod2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CCo As String
        CCo = Str(Val(Trim(txtCod2.Text)))
        txtCod2.Text = Trim(CCo)
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Typing a name clears the second search box, so cmdFiltro searches with one of the two boxes
    ''' at a time.
    ''' </summary>
    Private Sub txtFiltro_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFiltro.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CLi As String
        CLi = Trim(txtFiltro.Text)
        If CLi <> "" Then
            txtFiltroPIVA.Text = ""
        End If
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Typing in the second box clears the name box, which sends cmdFiltro straight to its column 9
    ''' and column 4 search.
    ''' </summary>
    Private Sub txtFiltroPIVA_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFiltroPIVA.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CLi As String
        CLi = Trim(txtFiltroPIVA.Text)
        If CLi <> "" Then
            txtFiltro.Text = ""
        End If
        eventArgs.Cancel = Cancel
    End Sub
End Class
End Namespace
