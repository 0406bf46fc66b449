' Lets the user move customer or supplier accounts between two grids. FlexConti lists ledger
' accounts read from the tertiary report table, each with a computed balance. flexGridAnaComune
' lists registry entries read from the row-header table. Export passes checked ledger rows to
' DatabaseMaintenance.SaveRecord, import upserts checked registry rows under the mastro chosen in
' comboMastro, and delete removes checked registry records by key; afterwards abilitafrmanacomune
' rebuilds both grids and the combo. Each grid load reads up to 10000 rows and then pages backward
' from the first row. The Apollo work area selected last is shared state, so most reads follow an
' sx_Select, and AppState.CurrentCode carries the seek key into each load, which rewrites it.
Option Strict Off
Option Explicit On

Imports Apollo
Imports Data
Imports LegacyDbSync
Imports SessionState
Imports AmountTools
Imports Resources2
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace AccountSelection
''' <summary>
''' Paging state comes in two parallel field groups with the same meaning: the _ledger fields drive
''' FlexConti and the _registry fields drive flexGridAnaComune.
''' </summary>
Friend Class AccountExportImportForm
    Inherits System.Windows.Forms.Form

    Public _exportMode As Short
    Public _auxCode As String
    Public _lastLedgerCode As String
    Public _lastLedgerName As String
    Public _lastContractCode As String
    Public _lastContractName As String
    Public _lastContractTitle As String
    Public _keepSelection As Boolean
    Public _sortColumnName As String
    Public _sortDirectionText As String
    Public _exportFileName As String
    Public _importFileName As String
    Public _importSource As String
    Public _auxText As String
    Public _exportSource As String
    Public _exportTarget As String
    ''' <summary>
    ''' Set to "C" when OptionClienti is checked and to "F" otherwise at the start of each grid
    ''' load, and used to keep only customer or supplier rows. TryFindAccount also accepts "CF" and
    ''' "FC".
    ''' </summary>
    Public _partyType As String
    Public _currentFilterCode As String
    Public _isReady As Boolean
    ''' <summary>
    ''' Row counter value at which the current batch began. Each grid load sets it to 1 and stops
    ''' adding rows once its counter reaches _batchStart + 10000.
    ''' </summary>
    Private _batchStart As Integer
    Private _recordCounter As Integer
    ''' <summary>
    ''' 1 selects the IDCONTO index for FlexConti reads and 2 selects the descrizione index. The F2
    ''' and F4 keys switch between them.
    ''' </summary>
    Private _ledgerOrder As Short
    ''' <summary>
    ''' True while LoadLedgerGrid and its backward page are running, and reset to False when the
    ''' load finishes.
    ''' </summary>
    Private _ledgerLoading As Boolean
    ''' <summary>
    ''' Set when a backward walk over ledger records hits BOF. While it is set, LoadLedgerPage
    ''' returns at once in that direction, so it is cleared before every fresh load.
    ''' </summary>
    Private _ledgerAtStart As Boolean
    ''' <summary>
    ''' Set when a forward walk over ledger records hits EOF, either in LoadLedgerPage or in
    ''' LoadLedgerGrid. It blocks further forward pages until cleared.
    ''' </summary>
    Private _ledgerAtEnd As Boolean
    ''' <summary>
    ''' Same meaning as _ledgerOrder for the registry grid. LoadRegistryGrid always sets it to 2
    ''' before reading.
    ''' </summary>
    Private _registryOrder As Short
    Private _registryLoading As Boolean
    ''' <summary>
    ''' Registry counterparts of the ledger BOF and EOF flags. They are checked by LoadRegistryPage
    ''' before it walks in the matching direction.
    ''' </summary>
    Private _registryAtStart As Boolean
    Private _registryAtEnd As Boolean

    ''' <summary>
    ''' Lays out flexGridAnaComune as a 12-column grid with fixed widths and headers. It also clears
    ''' AppState.CurrentCode, so the first load's key-shortening loop has nothing to seek and starts
    ''' from the top. AccountExportImportForm_Load later restyles the same grid with other widths.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
        AppState.CurrentCode = ""

        flexGridAnaComune.RowCount = 0
        With flexGridAnaComune
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .FixedRows = 1
            .RowCount = 0
            .Cols = 12
            .Clear()
            .IsNewTable = True
            .DefaultCellStyle.Font = New Font("Courier New", 8, FontStyle.Regular)
            .SetGridStyle = 3
            .ColumnHeadersVisible = True
            .SortRule = System.ComponentModel.ListSortDirection.Ascending

            .AllowUserToOrderColumns = False
            .ClearSelection()
            .Clear()
            ' Column 0 is the selection column. Every handler treats a row as selected when this
            ' column's text is "V".
            .set_ColDataType(0, GetType(Boolean))
            .set_ColWidth(0, 35)
            .set_ColWidth(1, 55)
            .set_ColWidth(2, 240)
            .set_ColWidth(3, 130)
            .set_ColWidth(4, 65)
            .set_ColWidth(5, 55)
            .set_ColWidth(6, 70)
            .set_ColWidth(7, 70)
            .set_ColWidth(8, 70)
            .set_ColWidth(9, 90)
            .set_ColWidth(10, 250)

            .HeaderTextValue(0, "")
            .HeaderTextValue(1, "Mastro")
            .HeaderTextValue(2, "Descrizione")
            .HeaderTextValue(3, "Stato")
            .HeaderTextValue(4, "Tipo")
            .HeaderTextValue(9, "Chiave")
            .HeaderTextValue(10, "Note")

            .ExtendLastCol = False
            .ScrollTrack = True
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' Sorting is disabled on every column so that row order keeps following the index
            ' walk. The paging methods rely on this when they seek from a row's key and insert the
            ' rows they find.
            For Each d As DataGridViewColumn In .Columns
                d.SortMode = DataGridViewColumnSortMode.NotSortable
            Next d
        End With
    End Sub

    ''' <summary>
    ''' Full refresh called after export, import, delete and filter. It hides each grid while it
    ''' reloads, clears that grid's start and end flags and resets its order to 1. It then reloads
    ''' the ledger grid and the registry grid in "CG" mode and refills comboMastro from the MASTRI
    ''' table.
    ''' </summary>
    Private Sub abilitafrmanacomune()
        FlexConti.Visible = False

        _isReady = False
        _ledgerLoading = False
        _ledgerAtStart = False
        _ledgerAtEnd = False
        _ledgerOrder = 1

        ' The AccountPrefix values and ShowAllAccounts feed the prefix test in TryFindAccount.
        ' LoadLedgerGrid sets ShowAllAccounts back to True before it reads.
        AppState.ShowAllAccounts = False
        AppState.AccountPrefix1 = "L"
        AppState.AccountPrefix2 = "L"
        AppState.AccountPrefix3 = "L"
        AppState.AccountPrefix4 = "L"
        AppState.AccountPrefix5 = "L"
        AppState.AccountPrefix6 = "L"
        AppState.AccountPrefix7 = "CG"
        AppState.AccountPrefix8 = "CP"

        FlexConti.RowCount = 0
        ' In mode "CG", the key-shortening loop in LoadLedgerGrid trims AppState.CurrentCode all
        ' the way down and then goes to the top. The reload therefore starts from the first record
        ' rather than from a remembered key.
        LoadLedgerGrid("CG")
        FlexConti.Visible = True

        flexGridAnaComune.Visible = False
        _registryLoading = False
        _registryAtStart = False
        _registryAtEnd = False
        _registryOrder = 1
        flexGridAnaComune.RowCount = 0
        ' Mode "CG" has the same effect on LoadRegistryGrid: a successful seek never stops its
        ' shortening loop, so the read begins at the top.
        LoadRegistryGrid("CG")
        flexGridAnaComune.Visible = True

        comboMastro.Items.Clear()
        Call BatchRunner.OpenReportOutputTextTable("", True)
        ApolloAPI.sx_GoTop()
        ' Only mastri whose LD_DRF_MAS code starts with "CG" or "CP" are listed. Their LC_DRF_MAS
        ' type must also match the option button: "C" for customers, "F" for suppliers.
        Do While ApolloAPI.sx_Eof() = 0
            Dim tipo As String
            Dim d As String = ApolloAPI.sx_GetString("MASTRI->LD_DRF_MAS")

            Dim DescrImpo As String = ApolloAPI.sx_GetString("MASTRI->LE_DRF_MAS").Trim
            tipo = ApolloAPI.sx_GetString("MASTRI->LC_DRF_MAS")
            If "CG" = Mid(d, 1, 2) Or "CP" = Mid(d, 1, 2) Then
                If (tipo = "C" And OptionClienti.Checked) Or
                    (tipo = "F" And OptionFornitori.Checked) Then
                    ' Each item is the code, two spaces, the trimmed description padded or cut to
                    ' exactly 30 characters, two spaces and the type letter. For example, a
                    ' 14-character description gets 16 trailing spaces, so the type letter always
                    ' sits 34 characters after the code.
                    comboMastro.Items.Add(d & Space(2) & (Mid(DescrImpo & Space(30), 1, 30)) & Space(2) & tipo)
                End If

            End If
            ApolloAPI.sx_Skip(1)
        Loop
        ApolloAPI.sx_Close()
        ' Selecting index 0 puts the first mastro's text into comboMastro, which cmdImport_Click
        ' reads.
        If comboMastro.Items.Count > 0 Then
            comboMastro.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The two check boxes are kept mutually exclusive. If Import was checked, unchecking it runs
    ''' the import handler first; that handler hides FrameFiltro because Export is already checked.
    ''' The lines after it here then show FrameFiltro again, so the filter stays visible in export
    ''' mode.
    ''' </summary>
    Private Sub CheckExport_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckExport.CheckStateChanged
        If CheckExport.CheckState = System.Windows.Forms.CheckState.Checked Then
            CheckImport.CheckState = System.Windows.Forms.CheckState.Unchecked
            FrameExport.Visible = True
            FrameFiltro.Visible = True
            ' The registry grid is emptied while exporting. The next abilitafrmanacomune call
            ' refills it.
            flexGridAnaComune.RowCount = 0
        Else
            FrameExport.Visible = False
        End If
        If CheckImport.CheckState = System.Windows.Forms.CheckState.Checked Then
            FrameFiltro.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Checking Import unchecks Export, which runs the export handler. It then shows the import
    ''' frame, hides the filter and rebuilds both grids. Finally it empties FlexConti so only
    ''' registry rows remain on screen.
    ''' </summary>
    Private Sub CheckImport_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckImport.CheckStateChanged
        If CheckImport.CheckState = System.Windows.Forms.CheckState.Checked Then
            CheckExport.CheckState = System.Windows.Forms.CheckState.Unchecked
            FrameImport.Visible = True
            FrameFiltro.Visible = False
            abilitafrmanacomune()
            FlexConti.RowCount = 0
        Else
            FrameImport.Visible = False
        End If
        ' Also reached when Import has just been unchecked. If Export is not checked either, the
        ' form returns to browse mode with the filter shown and both grids reloaded.
        If CheckExport.CheckState = System.Windows.Forms.CheckState.Unchecked And CheckImport.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            FrameFiltro.Visible = True
            abilitafrmanacomune()
        Else
            FrameFiltro.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default. For each registry row whose column 0 reads
    ''' "V", it seeks the column-11 value and deletes the matching record. Keys that cannot be found
    ''' are reported with the row's description, and the loop carries on with the next row.
    ''' </summary>
    Private Sub cmdDeleteAnaComune_Click(sender As Object, e As EventArgs) Handles cmdDeleteAnaComune.Click
        Dim ris As Integer
        ris = QuickMastro.MsgBoxOverrides.MsgBox("Sei sicuro di voler eliminare i conti selezionati ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Quick-Mastro")
        If ris <> MsgBoxResult.Yes Then Exit Sub
        With flexGridAnaComune
            Dim kj As Object
            Dim chiave As Object
            ' Leaves without touching the table when the grid has fewer than two rows, because
            ' RowCount - 1 <= 0.
            If .RowCount - 1 <= 0 Then
                Exit Sub
            End If
            Call BatchRunner.OpenReportRowHeaderTable("CG", True)
            Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
            ' The IDCONTO order is set on SecondaryCursor6 before the loop, so each sx_Seek looks
            ' the key up in that index.
            Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("IDCONTO"))
            For kj = 0 To .RowCount - 1
                If .get_TextMatrix(kj, 0) = "V" Then
                    chiave = .get_TextMatrix(kj, 11)
                    If ApolloAPI.sx_Seek(chiave) Then
                        ' sx_Delete only marks the record. The marked records are removed together
                        ' by the pack after the loop.
                        ApolloAPI.sx_Delete()
                    Else
                        Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(602418) & .get_TextMatrix(kj, 2), MsgBoxStyle.Information, "Quick-Mastro")
                    End If
                End If
            Next kj
            ' One pack after the loop physically removes every record marked above, instead of
            ' packing once per row.
            Call ApolloAPI.sx_Pack()
            ' Closing every area first lets the refresh below open its tables itself.
            Call ApolloAPI.sx_CloseAll()
            Call abilitafrmanacomune()
            Call QuickMastro.MsgBoxOverrides.MsgBox("Eliminazione eseguita con successo.", MsgBoxStyle.Information, "Quick-Mastro")
        End With

    End Sub

    ''' <summary>
    ''' For every FlexConti row whose column 0 reads "V", passes the trimmed account id from column
    ''' 1 to DatabaseMaintenance.SaveRecord and counts the calls that return True. The refresh and
    ''' the message happen only when FlexConti had rows; an empty grid ends with no message.
    ''' </summary>
    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        Dim xEsito As Boolean
        Dim xMastro As String
        Dim kj As Integer
        Dim contaRighe As Integer
        With FlexConti
            contaRighe = 0
            If .RowCount > 0 Then
                For kj = 0 To .RowCount - 1
                    If .get_TextMatrix(kj, 0) = "V" Then
                        xMastro = Trim(.get_TextMatrix(kj, 1))
                        xEsito = DatabaseMaintenance.SaveRecord(xMastro, "")
                        If xEsito Then
                            contaRighe = contaRighe + 1
                        End If
                    End If
                Next kj
                Call abilitafrmanacomune()
                ' Str puts a leading space before a non-negative number, so 3 exports show
                ' "Esportati  3" followed by the string-table text.
                Call QuickMastro.MsgBoxOverrides.MsgBox("Esportati " & Str(contaRighe) & StringTable.GetString2(602544), MsgBoxStyle.Information, "Quick-Mastro")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Each grid load reads txtFiltroDescrizione itself, so rebuilding both grids is enough to
    ''' apply the filter.
    ''' </summary>
    Private Sub cmdFiltro_Click(sender As Object, e As EventArgs) Handles cmdFiltro.Click
        Call abilitafrmanacomune()
    End Sub

    ''' <summary>
    ''' The mastro is the first three characters of comboMastro's text and the party letter comes
    ''' from the option button. Each checked registry row with a non-blank column-11 key goes to
    ''' DatabaseMaintenance.UpsertRecord. The count reports rows passed on, not confirmed upserts,
    ''' because the call's result is not read.
    ''' </summary>
    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        Dim i As Integer
        Dim xMastro As String
        Dim DescriMastro As String

        ' Padding with three spaces before cutting always yields exactly 3 characters. For
        ' example, "7" becomes "7  " and an empty combo gives "   ".
        xMastro = Mid(Trim(comboMastro.Text) & Space(3), 1, 3)
        ' Val reads only leading digits. "12A" gives 12 and passes, while "   " or any text
        ' starting with a letter gives 0 and stops the import.
        If Val(xMastro) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Selezionare un Mastro valido", MsgBoxStyle.Information, "Quick-Mastro")
            Exit Sub
        End If

        If xMastro = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Selezionare un Mastro quindi elaborare l'importazione", MsgBoxStyle.Information, "Quick-Mastro")
            Exit Sub
        Else
            If OptionClienti.Checked = True Then
                DescriMastro = "C"
            Else
                DescriMastro = "F"
            End If
            Dim contaimportati As Integer
            With flexGridAnaComune
                ' The refresh and the message run only when the registry grid has rows. With an
                ' empty grid the sub ends silently.
                If .RowCount > 0 Then
                    contaimportati = 0
                    For i = 0 To .RowCount - 1
                        If .get_TextMatrix(i, 0) = "V" Then
                            Dim chiave As String
                            chiave = Trim(.get_TextMatrix(i, 11))
                            If chiave <> "" Then
                                Call DatabaseMaintenance.UpsertRecord(chiave, xMastro, DescriMastro)
                                contaimportati = contaimportati + 1
                            End If
                        End If
                    Next i
                    Call abilitafrmanacomune()
                    Call QuickMastro.MsgBoxOverrides.MsgBox("Importati " & contaimportati, MsgBoxStyle.Information, "Quick-Mastro")
                    Exit Sub
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' FlexConti cells can be edited only in column 0 and only while Export is checked. Every other
    ''' edit is cancelled, so outside selection the grid cannot be changed.
    ''' </summary>
    Private Sub FlexConti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        If Me.CheckExport.Checked = True And e.ColumnIndex = 0 Then
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub FlexConti_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellContentClick

    End Sub

    ''' <summary>
    ''' In the registry grid, only the selection column in column 0 can be edited, whatever the
    ''' mode.
    ''' </summary>
    Private Sub flexGridAnaComune_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexGridAnaComune.CellBeginEdit
        If e.ColumnIndex = 0 Then
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Extends FlexConti starting from the key in the current row's column 1. passo = 1 walks
    ''' forward from that record and any other value walks backward. Records are kept when their
    ''' type matches the party, their id starts with "CG" or "CP", and the description filter
    ''' matches. If the flag for the chosen direction is already set, it returns at once.
    ''' </summary>
    Private Sub LoadLedgerPage(passo As Integer)
        Dim FlexRiga As String
        Dim dSalD As Decimal
        Dim AssPdc As String
        Dim vLE_DRF_MAS As String
        Dim vLD_DRF_MAS As String
        Dim vLC_DRF_MAS As String
        Dim vImpos As String
        Dim vImponibile As String
        Dim vStato As String
        Dim vDareReda As String
        Dim vAvereReda As String
        Dim vDareAnno As String
        Dim vAvereAnno As String
        Dim vTipoConto As String
        Dim vAcronimoConto As String
        Dim IDConto As String
        Dim Mastro As String
        Dim FiltraDescrizione As String
        Dim conta As Integer
        Dim Chiave As String
        Dim TopRow As Integer
        Dim RecnoIni As Integer
        Dim iniz_riga As Integer
        Dim numero_record As Integer
        Dim Importa As Boolean
        Dim Includi As Boolean

        With FlexConti
            ' Both branches read the same key. Only the early-exit flag checked differs.
            If passo = 1 Then
                If _ledgerAtEnd Then Exit Sub
                Chiave = Trim(.get_TextMatrix(.Row, 1))
            Else
                If _ledgerAtStart Then Exit Sub
                Chiave = Trim(.get_TextMatrix(.Row, 1))
            End If
            iniz_riga = .Row
            .ScrollTrack = True
            TopRow = .TopRow
        End With
        conta = 1
        numero_record = 1

        Call BatchRunner.RunOrderedPageBatch("", True)
        Call BatchRunner.OpenReportTertiaryTable("", True)
        ' A key that is not found adds nothing, but both areas are still closed at the end.
        If ApolloAPI.sx_Seek(Chiave) Then
            RecnoIni = ApolloAPI.sx_RecNo()
            Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            If _ledgerOrder = 2 Then
                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("descrizione"))
            Else
                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("IDCONTO"))
            End If
            ' Going to the saved record number puts the pointer back on the seeked record after
            ' the order change. The first skip then moves to its neighbour in the chosen order.
            ApolloAPI.sx_Go(RecnoIni)
            Importa = True
            FiltraDescrizione = Trim(txtFiltroDescrizione.Text)
            Do
                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' A forward walk stops and sets _ledgerAtEnd at EOF. A backward walk sets
                ' _ledgerAtStart at BOF, so later calls in that direction return early.
                If passo = 1 Then
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then
                        _ledgerAtEnd = True
                        Exit Do
                    End If
                Else
                    ApolloAPI.sx_Skip(-1)
                    If ApolloAPI.sx_Bof() <> 0 Then
                        _ledgerAtStart = True
                        Exit Do
                    End If

                End If

                Mastro = Space(10)
                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                IDConto = ApolloAPI.sx_GetString("IDCONTO")
                vAcronimoConto = ApolloAPI.sx_GetString("ACRONIMOCONTO")
                vTipoConto = ApolloAPI.sx_GetString("TIPOCONTO")
                vAvereAnno = ApolloAPI.sx_GetString("AVEREANNO")
                vDareAnno = ApolloAPI.sx_GetString("DAREANNO")
                vAvereReda = ApolloAPI.sx_GetString("AVEREREDA")
                vDareReda = ApolloAPI.sx_GetString("DAREREDA")
                vStato = ApolloAPI.sx_GetString("TIPOCONTO")
                vImponibile = Str(ApolloAPI.sx_GetDouble("SALDISPONI"))
                vImpos = Str(ApolloAPI.sx_GetDouble("SALDODARE"))

                Mastro = ""
                vLC_DRF_MAS = ""
                vLD_DRF_MAS = ""
                vLE_DRF_MAS = ""
                Dim cma As New QuickMastro.DateFormatter
                ' Keeps only customer accounts (TIPOCONTO "C") when _partyType is "C" and supplier
                ' accounts ("F") when it is "F". Among those, only ids starting with "CG" or "CP"
                ' get a row.
                If (vTipoConto = "C" And _partyType = "C") Or
                  (vTipoConto = "F" And _partyType = "F") Then
                    If Mid(IDConto, 1, 2) = "CG" Or Mid(IDConto, 1, 2) = "CP" Then
                        AssPdc = ""
                        Call ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                        Call ApolloAPI.sx_Seek(IDConto)
                        Mastro = ApolloAPI.sx_GetString("LC_DRF_MAS")
                        vLC_DRF_MAS = ApolloAPI.sx_GetString("LD_DRF_MAS")
                        vLD_DRF_MAS = ApolloAPI.sx_GetString("LE_DRF_MAS")
                        vLE_DRF_MAS = ApolloAPI.sx_GetString("LF_DRF_MAS")
                        AssPdc = ApolloAPI.sx_GetString("RIF_PDC").Trim ' pdc associato al pdc comune anagrafica

                        ' The balance is credit minus debit over the year and carry-forward
                        ' fields. For example, AVEREANNO 100 + AVEREREDA 50 - (DAREANNO 30 +
                        ' DAREREDA 20) gives 100. Val reads these text fields, so a blank field
                        ' counts as 0.
                        dSalD = CDec(Val(vAvereAnno) + Val(vAvereReda) - (Val(vDareAnno) + Val(vDareReda)))
                        ' Column 0 is left empty, so rows added while paging start unselected even
                        ' when ChkSelAll is checked.
                        FlexRiga = Chr(9) & IDConto & Chr(9) & vAcronimoConto & Chr(9) & cma.Format(dSalD, StringTable.GetString2(127652)) & Chr(9) &
                            vLD_DRF_MAS & Chr(9) &
                            Mastro & Chr(9) &
                            vStato & Chr(9) &
                            vImponibile & Chr(9) &
                            vImpos & Chr(9) &
                            vLE_DRF_MAS & Chr(9) & vLC_DRF_MAS & Chr(9) & AssPdc

                        ' The match is a case-insensitive substring test: the filter "ross" keeps
                        ' "Rossi Mario". An empty filter keeps every row.
                        If FiltraDescrizione <> "" Then
                            If InStr(1, vAcronimoConto, FiltraDescrizione, CompareMethod.Text) > 0 Then
                                Includi = True
                            Else
                                Includi = False
                            End If
                        Else
                            Includi = True
                        End If

                        ' Rows with a blank description are never added, even when they pass the
                        ' filter.
                        If Trim(vAcronimoConto) <> Trim("") And Includi Then
                            ' Backward pages pass position 1 instead of -1, so records found while
                            ' stepping back go near the top of the grid rather than after the rows
                            ' already there.
                            If passo < 0 Then
                                FlexConti.AddItem(FlexRiga, 1)
                            Else
                                FlexConti.AddItem(FlexRiga, -1)
                            End If
                            conta = conta + 1
                            numero_record = numero_record + 1
                        End If
                    End If
                End If
                ' numero_record starts at 1. A forward page stops once numero_record - 10000 >= 1,
                ' which is after 10000 added rows. A backward page stops when numero_record
                ' reaches |passo|, which for passo = -10000 is after 9999 rows.
                If passo = 1 Then
                    If (numero_record - 10000 >= Math.Abs(passo)) Or _ledgerAtEnd Then
                        Exit Do
                    End If
                ElseIf numero_record >= Math.Abs(passo) Or _ledgerAtStart Then
                    Exit Do
                End If
            Loop
        End If

        ' Both areas are closed here whether or not the seek succeeded.
        Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        Call ApolloAPI.sx_Close()
        Call ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
        Call ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Registry counterpart of LoadLedgerPage. It seeks the current row's column-1 code and walks
    ''' SecondaryCursor6 forward or backward in the index chosen by _registryOrder. It keeps codes
    ''' whose prefix matches the party and whose description matches the filter.
    ''' </summary>
    Private Sub LoadRegistryPage(passo As Integer)
        Dim FlexRiga As String
        Dim eXtConto As String
        Dim eXtMastro As String
        Dim eXtSottoMastro As String
        Dim vTipoConto As String
        Dim AssPdc As String
        Dim vLF_DRF_MAS As String
        Dim vLE_DRF_MAS As String
        Dim vLD_DRF_MAS As String
        Dim vCodice As String
        Dim vDescrizione As String
        Dim vLC_DRF_MAS As String
        Dim FiltraDescrizione As String
        Dim numero_record As Integer
        Dim Mastro As String
        Dim TopRow As Integer
        Dim RecnoIni As Integer
        Dim iniz_riga As Integer
        Dim conta As Integer
        Dim Importa As Boolean
        Dim Includi As Boolean

        With flexGridAnaComune
            If passo = 1 Then
                If _registryAtEnd Then Exit Sub
                Mastro = Trim(.get_TextMatrix(.Row, 1))
            Else
                If _registryAtStart Then Exit Sub
                Mastro = Trim(.get_TextMatrix(.Row, 1))
            End If
            iniz_riga = .Row
            .ScrollTrack = True
            TopRow = .TopRow
        End With
        ' conta, not numero_record, decides when to stop. Both start at 1 and grow together.
        numero_record = 1
        conta = 1

        Call BatchRunner.OpenReportRowHeaderTable("", True)
        If ApolloAPI.sx_Seek(Mastro) Then
            RecnoIni = ApolloAPI.sx_RecNo()
            Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
            If _registryOrder = 2 Then
                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("descrizione"))
            Else
                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("IDCONTO"))
            End If
            ApolloAPI.sx_Go(RecnoIni)
            Importa = True
            FiltraDescrizione = Trim(txtFiltroDescrizione.Text)
            Do
                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                If passo = 1 Then
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then
                        _registryAtEnd = True
                        Exit Do
                    End If
                Else
                    ApolloAPI.sx_Skip(-1)
                    If ApolloAPI.sx_Bof() <> 0 Then
                        _registryAtStart = True
                        Exit Do
                    End If
                End If
                vLC_DRF_MAS = Space(10)
                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                vCodice = ApolloAPI.sx_GetString(StringTable.GetString2(103644))
                vDescrizione = ApolloAPI.sx_GetString(StringTable.GetString2(31548))
                vLC_DRF_MAS = ApolloAPI.sx_GetString("LC_DRF_MAS")
                vLD_DRF_MAS = ApolloAPI.sx_GetString("LD_DRF_MAS")
                vLE_DRF_MAS = ApolloAPI.sx_GetString("LE_DRF_MAS")
                vLF_DRF_MAS = ApolloAPI.sx_GetString("LF_DRF_MAS")
                AssPdc = ApolloAPI.sx_GetString("RIF_PDC").Trim
                vTipoConto = ApolloAPI.sx_GetString("LH_DRF_MAS").Trim
                ' The party is judged only by code prefix: "CG" codes for customers and "CP" codes
                ' for suppliers.
                If (Mid(vCodice, 1, 2) = "CG" And _partyType = "C") Or
                    (Mid(vCodice, 1, 2) = "CP" And _partyType = "F") Then
                    ' The three eXt variables are never assigned, so they add empty columns.
                    ' Column 11 receives the trimmed LH_DRF_MAS value, which the import and delete
                    ' handlers read as the key.
                    FlexRiga = Chr(9) & vCodice & Chr(9) & vDescrizione & Chr(9) & vLE_DRF_MAS & Chr(9) & vLC_DRF_MAS & Chr(9) &
                        eXtConto & Chr(9) & eXtMastro & Chr(9) & eXtSottoMastro & Chr(9) &
                        vLF_DRF_MAS & Chr(9) & vLD_DRF_MAS & Chr(9) & AssPdc & Chr(9) & vTipoConto

                    If FiltraDescrizione <> "" Then
                        If InStr(1, vDescrizione, FiltraDescrizione, CompareMethod.Text) > 0 Then
                            Includi = True
                        Else
                            Includi = False
                        End If
                    Else
                        Includi = True
                    End If

                    If Trim(vDescrizione) <> Trim("") And Includi Then
                        If passo < 0 Then
                            flexGridAnaComune.AddItem(FlexRiga, 1)
                        Else
                            flexGridAnaComune.AddItem(FlexRiga, -1)
                        End If
                        numero_record = numero_record + 1
                        conta = conta + 1
                    End If
                End If
                If passo = 1 Then
                    ' Same limits as the ledger page: forward stops after 10000 added rows,
                    ' backward once conta reaches |passo|.
                    If (conta - 10000 >= Math.Abs(passo)) Or _registryAtEnd Then
                        Exit Do
                    End If
                ElseIf conta >= Math.Abs(passo) Or _registryAtStart Then
                    Exit Do
                End If
            Loop
        End If

        Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
        Call ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Rebuilds flexGridAnaComune. It clears the grid, positions SecondaryCursor6 from
    ''' AppState.CurrentCode and appends up to 10000 matching rows in description order. It then
    ''' runs LoadRegistryPage(-10000) from row 0 and reselects the row holding CurrentCode.
    ''' _partyType is taken from the option button here, so a change of option takes effect on the
    ''' next load.
    ''' </summary>
    Private Sub LoadRegistryGrid(Optional modo As String = "0")
        Dim rv As Integer
        Dim param1 As Integer
        Dim FlexRiga As String = ""
        Dim eXtSottoMastro As String = ""
        Dim eXtMastro As String = ""
        Dim eXtConto As String = ""
        Dim TipoParam As String
        Dim vTipoConto As String
        Dim AssPdc As String = ""
        Dim vLF_DRF_MAS As String = ""
        Dim vLE_DRF_MAS As String = ""
        Dim vLD_DRF_MAS As String = ""
        Dim vDescrizione As String = ""
        Dim vLC_DRF_MAS As String = ""
        Dim FiltraDescrizione As String = ""
        Dim numero_record As Integer
        Dim vCodice As String = ""
        Dim Chiave As String = ""
        Dim eXpr As String = ""
        Dim Tutti As Boolean = True
        ' _registryLoading stays True through the whole load, including the backward page, and is
        ' cleared at the end.
        _registryLoading = True
        flexGridAnaComune.RowCount = 0
        Dim OrdinaPerCodice As Boolean
        Dim LenChiave As Short
        Dim OkSeek As Boolean
        Dim Includi As Boolean

        With flexGridAnaComune
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .FixedRows = 1
            .RowCount = 0
            .Cols = 12
            .Clear()
            .ClearSelection()
        End With

        AppState.CurrentDescription = "C"
        AppState.ShowAllAccounts = True
        If OptionClienti.Checked Then
            _partyType = "C"
        Else
            _partyType = "F"
        End If
        eXpr = ""
        Chiave = Space(20)
        ' OrdinaPerCodice is fixed to False just above. As a result _registryOrder becomes 2 (the
        ' descrizione index) and the stored code is uppercased and trimmed for the seeks below.
        OrdinaPerCodice = False
        If OrdinaPerCodice Then
            _registryOrder = 1
        Else
            AppState.CurrentCode = UCase(Trim(AppState.CurrentCode))
            _registryOrder = 2
        End If
        Tutti = True
        If Tutti Or modo = "CG" Then
            LenChiave = CShort(Len(AppState.CurrentCode))
            Call BatchRunner.OpenReportRowHeaderTable("", True)
            vCodice = Space(3)
            numero_record = 1
            _batchStart = numero_record
            ' In "CG" mode no order is set here, and a failed seek of the trimmed code moves to
            ' the top. Other modes set the order from _registryOrder and start at the top.
            If modo = "CG" Then
                OkSeek = False
                ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                If Not ApolloAPI.sx_Seek(Trim(AppState.CurrentCode)) Then OkSeek = True
                If OkSeek Then ApolloAPI.sx_GoTop()
            Else
                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                If _registryOrder = 2 Then
                    Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("descrizione"))
                Else
                    Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("IDCONTO"))
                End If
                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                ApolloAPI.sx_GoTop()
            End If

            ' The code is cut one character at a time until a seek succeeds. With modo "0" and
            ' code "ABC", a miss on "ABC" and a hit on "AB" stops on the first "AB" key. In "CG"
            ' mode a hit never stops the loop, so CurrentCode ends as its first character and the
            ' read starts from the top. An empty code skips the loop.
            Do
                If LenChiave < 1 Then Exit Do
                AppState.CurrentCode = Mid(AppState.CurrentCode, 1, LenChiave)
                If ApolloAPI.sx_Seek(AppState.CurrentCode) And modo <> "CG" Then Exit Do
                LenChiave = LenChiave - 1
            Loop
            FiltraDescrizione = Trim(txtFiltroDescrizione.Text)
            ' LenChiave is 0 when no prefix matched, and always in "CG" mode, so reading starts
            ' from the first record.
            If LenChiave = 0 Then ApolloAPI.sx_GoTop()
            Do While Not ApolloAPI.sx_Eof()
                vLC_DRF_MAS = Space(10)
                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                If _registryOrder = 2 Then
                    Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("descrizione"))
                Else
                    Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("IDCONTO"))
                End If
                vCodice = ApolloAPI.sx_GetString(StringTable.GetString2(103644))
                vDescrizione = ApolloAPI.sx_GetString(StringTable.GetString2(31548)).TrimEnd()
                If FiltraDescrizione <> "" Then
                    If InStr(1, vDescrizione, FiltraDescrizione, CompareMethod.Text) > 0 Then
                        Includi = True
                    Else
                        Includi = False
                    End If
                Else
                    Includi = True
                End If
                If Trim(vDescrizione) <> Trim("") And Includi Then
                    vLC_DRF_MAS = ""
                    vLD_DRF_MAS = ""
                    vLE_DRF_MAS = ""
                    vLF_DRF_MAS = ""
                    ' In VB, And binds tighter than Or, so this test reads as (customers and "CG")
                    ' or (suppliers and "CP").
                    If _partyType = "C" And Mid(vCodice, 1, 2) = "CG" Or _partyType = "F" And Mid(vCodice, 1, 2) = "CP" Then
                        Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                        vLC_DRF_MAS = ApolloAPI.sx_GetString("LC_DRF_MAS")
                        vLD_DRF_MAS = ApolloAPI.sx_GetString("LD_DRF_MAS")
                        vLE_DRF_MAS = ApolloAPI.sx_GetString("LE_DRF_MAS")
                        vLF_DRF_MAS = ApolloAPI.sx_GetString("LF_DRF_MAS")
                        AssPdc = ApolloAPI.sx_GetString("RIF_PDC").Trim
                        vTipoConto = ApolloAPI.sx_GetString("LH_DRF_MAS").Trim
                        ' Registry rows always get "L" in column 0, so they start unselected until
                        ' the user edits that column.
                        TipoParam = "L"
                        FlexRiga = TipoParam & Chr(9) & vCodice & Chr(9) & vDescrizione & Chr(9) & vLE_DRF_MAS & Chr(9) & vLC_DRF_MAS & Chr(9) &
                            eXtConto & Chr(9) & eXtMastro & Chr(9) & eXtSottoMastro & Chr(9) &
                            vLF_DRF_MAS & Chr(9) & vLD_DRF_MAS & Chr(9) & AssPdc & Chr(9) & vTipoConto
                        flexGridAnaComune.AddItem(FlexRiga, -1)
                        ' The code of the first row added becomes CurrentCode, which the FindRow
                        ' at the end of the method reselects.
                        If numero_record = 1 Then
                            AppState.CurrentCode = vCodice
                        End If
                        numero_record = numero_record + 1
                    End If
                End If
                ' numero_record and _batchStart both start at 1, so the limit of 10001 is reached
                ' after the 10000th added row.
                If numero_record >= _batchStart + 10000 Then Exit Do

                Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
                ApolloAPI.sx_Skip(1)
                ' At EOF with an empty grid and a non-empty CurrentCode, the code is cleared and
                ' the walk restarts from the top once. The next EOF finds CurrentCode empty and
                ' sets _registryAtEnd.
                If ApolloAPI.sx_Eof() <> 0 Then
                    If flexGridAnaComune.RowCount = 0 And AppState.CurrentCode <> "" Then
                        AppState.CurrentCode = ""
                        ApolloAPI.sx_GoTop()
                    Else
                        _registryAtEnd = True
                    End If
                End If
            Loop
            Call ApolloAPI.sx_Select(BatchRunner.SecondaryCursor6)
            Call ApolloAPI.sx_Close()
        End If
        ' Selecting row 0 makes LoadRegistryPage seek the first loaded row's code and walk
        ' backward from it.
        _registryLoading = True
        If flexGridAnaComune.RowCount > 0 Then
            flexGridAnaComune.Row = 0
            flexGridAnaComune.RowSel = 0
        End If
        param1 = -10000
        Call LoadRegistryPage(param1)

        ' A non-negative result selects the matching row. The scroll leaves one row visible above
        ' the selection when it is not the first row.
        rv = flexGridAnaComune.FindRow(Trim(AppState.CurrentCode), -1, 1, False, False)
        If rv >= 0 Then flexGridAnaComune.Row = rv
        If flexGridAnaComune.Row > 0 Then
            flexGridAnaComune.TopRow = flexGridAnaComune.Row - 1
        Else
            flexGridAnaComune.TopRow = flexGridAnaComune.Row
        End If
        _registryLoading = False
    End Sub

    ''' <summary>
    ''' Rebuilds FlexConti for the current party. It positions ReportTertiaryTableArea from
    ''' CurrentCode and applies a query built from the filter text and _partyType. It then reads up
    ''' to 10000 accounts, adding only those found in ThirdCursor2, where their mastro fields come
    ''' from. A progress bar replaces both grids during the read. Afterwards it pages backward from
    ''' row 0 and reselects CurrentCode's row.
    ''' </summary>
    Private Sub LoadLedgerGrid(Optional modo As String = "0")
        If OptionClienti.Checked Then
            _partyType = "C"
        Else
            _partyType = "F"
        End If
        _ledgerLoading = True
        FlexConti.RowCount = 0

        AppState.CurrentDescription = "C"
        AppState.ShowAllAccounts = True
        Call BatchRunner.OpenReportTertiaryTable("", True)

        Dim rv As Integer
        Dim param1 As Integer
        Dim FlexRiga As String
        Dim TipoParam As String
        Dim AssPdc As String
        Dim vLF_DRF_MAS As String
        Dim vLE_DRF_MAS As String
        Dim vLD_DRF_MAS As String
        Dim vImpos As String
        Dim vImponibile As String
        Dim vStato As String
        Dim vDareReda As String
        Dim vAvereReda As String
        Dim vDareAnno As String
        Dim vAvereAnno As String
        Dim vTipoConto As String
        Dim vAcronimoConto As String
        Dim Mastro As String
        Dim perc_step_prece As Integer
        Dim nls_eff As Integer
        Dim perc_step As Integer
        Dim n_step As Integer
        Dim nls As Integer
        Dim lsi As Integer
        Dim no_desc_par As String
        Dim FiltraDescrizione As String
        Dim numero_record As Integer
        Dim vIDconto As String
        Dim SALD As Double
        Dim Tutti As Boolean = True
        If Tutti Or modo = "CG" Then
            Dim LenChiave As Short = CShort(Len(AppState.CurrentCode))
            Call BatchRunner.RunOrderedPageBatch("", True)
            vIDconto = Space(3)
            numero_record = 1
            _batchStart = numero_record
            Dim OkSeek As Boolean
            ' Positioning works as in LoadRegistryGrid. In "CG" mode the failed-seek check applies
            ' and no order is set yet; other modes set the order and go to the top.
            If modo = "CG" Then
                OkSeek = False
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                If Not ApolloAPI.sx_Seek(Trim(AppState.CurrentCode)) Then OkSeek = True
                If OkSeek Then ApolloAPI.sx_GoTop()
            Else
                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                If _ledgerOrder = 2 Then
                    Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("descrizione"))
                Else
                    Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("IDCONTO"))
                End If
                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_GoTop()
            End If

            ' Same key-shortening loop as in LoadRegistryGrid. In "CG" mode it always runs down to
            ' length 0 and the next line goes to the top.
            Do
                If LenChiave < 1 Then Exit Do
                AppState.CurrentCode = Mid(AppState.CurrentCode, 1, LenChiave)
                If ApolloAPI.sx_Seek(AppState.CurrentCode) And modo <> "CG" Then Exit Do
                LenChiave = LenChiave - 1
            Loop
            FiltraDescrizione = Trim(txtFiltroDescrizione.Text)
            If LenChiave = 0 Then ApolloAPI.sx_GoTop()

            ' Both grids stay hidden and the progress labels stay shown until the end of this
            ' method.
            flexGridAnaComune.Visible = False
            FlexConti.Visible = False
            labeltop.Visible = True
            labelfondo.Visible = True
            ProgressBar.Visible = True

            labeltop.Text = "Elabora Importazione"
            ProgressBar.Value = 1
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            Me.Refresh()

            no_desc_par = UCase(Trim(FiltraDescrizione))

            Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            If _ledgerOrder = 2 Then
                Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("descrizione"))
            Else
                Call ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("IDCONTO"))
            End If
            Dim Importa As Boolean
            Dim sQuery As String
            ' The query joins string-table text with the uppercased filter, when it is not blank,
            ' and with _partyType. sx_QueryRecCount then gives the total used for the percentage.
            If Trim(no_desc_par) <> "" Then
                sQuery = StringTable.GetString2(602824) & no_desc_par & StringTable.GetString2(602836) & _partyType & StringTable.GetString2(1978)
            Else
                sQuery = StringTable.GetString2(602930) & _partyType & StringTable.GetString2(1978)
            End If
            lsi = ApolloAPI.sx_Query(sQuery)
            nls = ApolloAPI.sx_QueryRecCount()
            n_step = 1
            perc_step = 0
            nls_eff = nls
            Do While Not ApolloAPI.sx_Eof()
                n_step = n_step + 1
                ' The percent is n_step / total * 100, truncated and kept between 1 and 100. The
                ' bar and label are redrawn only when it exceeds the last shown value by more than
                ' 5. With 200 records, n_step 13 gives 6% (0 + 5 < 6) and the next redraw comes at
                ' 12%, when n_step is 24.
                If n_step > 1 Or Not (perc_step_prece = perc_step) Then
                    perc_step = CInt(Int(n_step / nls_eff * 100))
                    If perc_step = 0 Then perc_step = 1
                    If perc_step > 100 Then perc_step = 100
                    If perc_step_prece + 5 < perc_step Then
                        ProgressBar.Maximum = 100
                        ProgressBar.Value = perc_step
                        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                        perc_step_prece = perc_step
                        ProgressBar.Refresh()
                        labelfondo.Refresh()
                    End If
                End If
                Mastro = Space(10)
                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                vIDconto = ApolloAPI.sx_GetString("IDCONTO")
                vAcronimoConto = ApolloAPI.sx_GetString("ACRONIMOCONTO")
                vTipoConto = ApolloAPI.sx_GetString("TIPOCONTO")
                vAvereAnno = ApolloAPI.sx_GetString("AVEREANNO")
                vDareAnno = ApolloAPI.sx_GetString("DAREANNO")
                vAvereReda = ApolloAPI.sx_GetString("AVEREREDA")
                vDareReda = ApolloAPI.sx_GetString("DAREREDA")
                vStato = ApolloAPI.sx_GetString("TIPOCONTO")
                vImponibile = Str(ApolloAPI.sx_GetDouble("SALDISPONI"))
                vImpos = Str(ApolloAPI.sx_GetDouble("SALDODARE"))
                ' Importa is always True, so only the blank-description test filters at this
                ' point.
                Importa = True

                Dim cma As New QuickMastro.DateFormatter

                If Trim(vAcronimoConto) <> Trim("") And Importa Then
                    Mastro = ""
                    vLD_DRF_MAS = ""
                    vLE_DRF_MAS = ""
                    vLF_DRF_MAS = ""
                    AssPdc = ""
                    ' Precedence reads this as (customer and "C") or (supplier and "F").
                    If vTipoConto = "C" And _partyType = "C" Or vTipoConto = "F" And _partyType = "F" Then
                        Call ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                        ' Accounts with no record in ThirdCursor2 get no row.
                        If ApolloAPI.sx_Seek(vIDconto) Then
                            Mastro = ApolloAPI.sx_GetString("LC_DRF_MAS")
                            vLD_DRF_MAS = ApolloAPI.sx_GetString("LD_DRF_MAS")
                            vLE_DRF_MAS = ApolloAPI.sx_GetString("LE_DRF_MAS")
                            vLF_DRF_MAS = ApolloAPI.sx_GetString("LF_DRF_MAS")
                            AssPdc = ApolloAPI.sx_GetString("RIF_PDC").Trim
                            SALD = Val(vAvereAnno) + Val(vAvereReda) - (Val(vDareAnno) + Val(vDareReda))

                            ' When ChkSelAll is checked, every row loaded here starts with "V" and
                            ' is therefore selected for export. Rows added later by LoadLedgerPage
                            ' have an empty column 0 and are not preselected.
                            TipoParam = "L"
                            If ChkSelAll.CheckState = CheckState.Checked Then
                                TipoParam = "V"
                            End If
                            FlexRiga = TipoParam & Chr(9) &
                                    vIDconto & Chr(9) &
                                    vAcronimoConto & Chr(9) &
                                    cma.Format(SALD, StringTable.GetString2(127652)) & Chr(9) &
                                    vLE_DRF_MAS & Chr(9) &
                                    Mastro & Chr(9) &
                                    vStato & Chr(9) &
                                    vImponibile & Chr(9) &
                                    vImpos & Chr(9) &
                                    vLF_DRF_MAS & Chr(9) &
                                    vLD_DRF_MAS & Chr(9) & AssPdc

                            FlexConti.AddItem(FlexRiga, -1)

                            ' The id of the first row added becomes CurrentCode and is reselected
                            ' after the backward page.
                            If numero_record = 1 Then
                                AppState.CurrentCode = vIDconto
                            End If
                            numero_record = numero_record + 1
                        End If
                    End If

                End If

                If numero_record >= _batchStart + 10000 Then Exit Do ' 1 step di 10000; altrimenti il grid diventa ingestibile
                Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                ApolloAPI.sx_Skip(1)
                ' An empty grid with a non-empty CurrentCode restarts once from the top with the
                ' code cleared. Any other EOF sets _ledgerAtEnd.
                If ApolloAPI.sx_Eof() <> 0 Then
                    If FlexConti.RowCount = 0 And AppState.CurrentCode <> "" Then
                        AppState.CurrentCode = ""
                        ApolloAPI.sx_GoTop()
                    Else
                        _ledgerAtEnd = True
                    End If
                End If
            Loop

            ' ThirdCursor2 is closed only when the read ran. ReportTertiaryTableArea is closed
            ' below in every case.
            Call ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
            Call ApolloAPI.sx_Close()

        End If
        Call ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        Call ApolloAPI.sx_Close()

        _ledgerLoading = True

        If FlexConti.RowCount > 0 Then
            FlexConti.Row = 0
            FlexConti.RowSel = 0
        End If

        ' The backward page starts from row 0, which is selected just above when the grid has
        ' rows.
        param1 = -10000
        Call LoadLedgerPage(param1)

        rv = FlexConti.FindRow(Trim(AppState.CurrentCode), -1, 1, False, False)
        If rv > 0 Then
            FlexConti.Row = rv
        End If

        If FlexConti.Row > 0 Then
            FlexConti.TopRow = FlexConti.Row - 1
        Else
            FlexConti.TopRow = FlexConti.Row
        End If

        _ledgerLoading = False
        flexGridAnaComune.Visible = True
        FlexConti.Visible = True

    End Sub

    ''' <summary>
    ''' On every activation, a grid whose current row index is above 1 is moved back to row 1 and
    ''' scrolled into view. In that case FlexConti also takes focus. Rows 0 and 1 are left as they
    ''' are.
    ''' </summary>
    Private Sub AccountExportImportForm_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        With flexGridAnaComune
            If .Row - 1 > 0 Then
                .Row = 1
                .RowSel = 1
                .ShowCell(1, 0)
            End If
        End With
        With FlexConti
            If .Row - 1 > 0 Then
                .Row = 1
                .RowSel = 1
                .ShowCell(1, 0)
                .Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resets shared AppState values and the ledger and registry flags, then lays out both grids.
    ''' Each gets 12 columns, a selection column 0, hidden work columns, fixed widths, headers and
    ''' alignment.
    ''' </summary>
    Private Sub AccountExportImportForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        AppState.LastKeyCode = 0
        AppState.CurrentDescription = "C"
        AppState.CurrentCategory = ""
        AppState.CurrentVat = ""
        _isReady = False
        _ledgerLoading = False
        _ledgerAtStart = False
        _ledgerAtEnd = False
        _ledgerOrder = 1


        With FlexConti
            .Visible = False
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .FixedRows = 1
            .RowCount = 0
            .Cols = 12
            .Clear()

            .IsNewTable = True

            .DefaultCellStyle.Font = New Font("Courier New", 8, FontStyle.Regular)
            .SetGridStyle = 3
            .ColumnHeadersVisible = True
            .SortRule = System.ComponentModel.ListSortDirection.Ascending

            .AllowUserToOrderColumns = False
            .ClearSelection()
            .Clear()

            .set_ColWidth(0, 40)
            .set_ColWidth(1, 90)
            .set_ColWidth(2, 370)
            .set_ColWidth(3, 130)
            .set_ColWidth(4, 160)
            .set_ColWidth(5, 900)
            .set_ColWidth(6, 20)
            ' The hidden columns still carry row data. TryFindAccount copies columns 5 to 8 and
            ' column 10 into AppState.
            .set_ColHidden(6, True)
            .set_ColWidth(7, 20)
            .set_ColHidden(7, True)
            .set_ColWidth(8, 20)
            .set_ColHidden(8, True)
            .set_ColWidth(9, 20)
            .set_ColHidden(9, True)
            .set_ColWidth(10, 160)
            .set_ColWidth(11, 230)
            .Font = VB6.FontChangeSize(.Font, 8)

            .HeaderTextValue(0, "")
            .HeaderTextValue(1, "Mastro")
            .HeaderTextValue(2, "Descrizione")
            .HeaderTextValue(3, "Saldo")
            .HeaderTextValue(4, "Stato")
            .HeaderTextValue(5, "Tipo")
            .HeaderTextValue(10, "Chiave")
            .HeaderTextValue(11, "Note")


            .set_ColDataType(0, GetType(Boolean))
            '
            'columns format
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)

            .ExtendLastCol = False
            .ScrollTrack = True
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke

            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            For Each d As DataGridViewColumn In .Columns
                d.SortMode = DataGridViewColumnSortMode.NotSortable
            Next d
        End With


        FlexConti.Visible = True

        _registryLoading = False
        _registryAtStart = False
        _registryAtEnd = False
        _registryOrder = 1

        With flexGridAnaComune
            .Visible = False
            .IsNewTable = True
            .DefaultCellStyle.Font = New Font("Courier New", 8, FontStyle.Regular)
            .SetGridStyle = 3
            .ColumnHeadersVisible = True

            .AllowUserToOrderColumns = False

            .RowCount = 0
            .Cols = 12
            .ClearSelection()

            .Clear()
            .set_ColDataType(0, GetType(Boolean))
            .set_ColWidth(0, 40)
            .set_ColWidth(1, 90)
            .set_ColWidth(2, 390)
            .set_ColWidth(3, 180)
            .set_ColWidth(4, 100)
            .set_ColWidth(5, 30)
            .set_ColHidden(5, True)
            .set_ColWidth(6, 30)
            .set_ColHidden(6, True)
            .set_ColWidth(7, 30)
            .set_ColHidden(7, True)
            .set_ColWidth(8, 30)
            .set_ColHidden(8, True)
            .set_ColWidth(9, 170)
            .set_ColWidth(10, 240)

            .HeaderTextValue(0, "")
            .HeaderTextValue(1, "Mastro")
            .HeaderTextValue(2, "Descrizione")
            .HeaderTextValue(3, "Stato")
            .HeaderTextValue(4, "Tipo")

            .HeaderTextValue(9, "Chiave")
            .HeaderTextValue(10, "Note")
            .HeaderTextValue(11, "Chiave Nativa")

            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)

            ' Column 11 is hidden but holds the key read by cmdImport_Click and
            ' cmdDeleteAnaComune_Click.
            .set_ColHidden(11, True)
            .ExtendLastCol = False
            .ScrollTrack = True
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke

            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            For Each d As DataGridViewColumn In .Columns
                d.SortMode = DataGridViewColumnSortMode.NotSortable
            Next d


        End With

    End Sub

    ''' <summary>
    ''' F2 reloads FlexConti in code order and F4 in description order. Each first stores the
    ''' current row's column-1 code as CurrentCode and clears the end flags. Letter keys jump to a
    ''' matching row. Enter and Escape are only recorded in AppState.LastKeyCode.
    ''' </summary>
    Private Sub AccountExportImportForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = e.KeyCode
        ' Dividing KeyData by &H10000 keeps only the modifier bits, so Shift, Control and Alt give
        ' 1, 2 and 4.
        Dim Shift As Short = e.KeyData \ &H10000
        AppState.LastKeyCode = KeyCode
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
            Case System.Windows.Forms.Keys.Escape
            Case System.Windows.Forms.Keys.F2
                With FlexConti
                    .Visible = False
                    _ledgerOrder = 1
                    ' Only a row after the first updates CurrentCode. Otherwise the previous value
                    ' is passed to the load.
                    If .Row > 0 Then
                        AppState.CurrentCode = (.get_TextMatrix(.Row, 1))
                    End If
                    AppState.LastKeyCode = 0
                    AppState.CurrentDescription = "C"
                    _ledgerLoading = False
                    _ledgerAtStart = False
                    _ledgerAtEnd = False
                    LoadLedgerGrid("CG")
                    .Visible = True
                    .Focus()
                End With
            Case System.Windows.Forms.Keys.F4
                With FlexConti
                    .Visible = False
                    _ledgerOrder = 2
                    If .Row > 0 Then
                        AppState.CurrentCode = (.get_TextMatrix(.Row, 1))
                    End If
                    AppState.LastKeyCode = 0
                    AppState.CurrentDescription = "C"
                    _ledgerLoading = False
                    _ledgerAtStart = False
                    _ledgerAtEnd = False
                    LoadLedgerGrid("CG")
                    .Visible = True
                    .Focus()
                End With
            Case Else
                Dim t As String
                Dim cpos As Object
                t = Chr(KeyCode)
                ' Only A–Z (65–90) are handled. Val of a single letter is 0, so for these keys the
                ' column-3 search is the one that runs.
                If (KeyCode >= 65 And KeyCode <= 90) Then
                    If Val(t) = 0 Then
                        cpos = FlexConti.FindRow(t, -1, 3, False, False)
                    Else
                        cpos = FlexConti.FindRow(t, -1, 2, False, False)
                    End If
                    ' A negative result leaves the selection unchanged.
                    If cpos >= 0 Then
                        FlexConti.Row = cpos
                        FlexConti.RowSel = cpos
                        FlexConti.ShowCell(cpos, 0)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A close started by the user is stored as Escape in LastKeyCode, so code that reads it
    ''' afterwards sees the same value as an Escape press. e.Cancel is written back unchanged, so
    ''' this handler never stops a close.
    ''' </summary>
    Private Sub AccountExportImportForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            AppState.LastKeyCode = Keys.Escape
        End If
        e.Cancel = Cancel

    End Sub

    ''' <summary>
    ''' Queries for NewMastro, and also for NewDescri when it is given. The matching accounts are
    ''' loaded into FlexConti, filtered by account prefix and party type. It then looks up
    ''' AppState.CurrentCode in the grid, shortening it until a row matches, and copies that row's
    ''' fields into AppState. NewMastro is uppercased and trimmed through ByRef, so the caller's
    ''' variable changes too.
    ''' </summary>
    Public Function TryFindAccount(ByRef NewMastro As String, ByRef NewDescri As String) As Boolean
        AppState.CurrentDescription = "C"

        ' For these four party values ShowAllAccounts becomes True, which turns off the prefix
        ' test below. Any other value leaves it as it was.
        If _partyType = "F" Or _partyType = "C" Or _partyType = "CF" Or _partyType = "FC" Then
            AppState.ShowAllAccounts = True
        End If

        Dim Esito As Boolean
        Dim LenCerca As Integer
        Dim cpos As Integer
        Dim t As String
        Dim FlexRiga As String
        Dim AssPdc As String
        Dim Stringa1 As String
        Dim vLF_DRF_MAS As String
        Dim vLE_DRF_MAS As String
        Dim vLD_DRF_MAS As String
        Dim vImpos As String
        Dim vImponibile As String
        Dim vStato As String
        Dim vDareReda As String
        Dim vAvereReda As String
        Dim vDareAnno As String
        Dim vAvereAnno As String
        Dim vTipoConto As String
        Dim vAcronimoConto As String
        Dim record_num As Integer
        Dim IDConto As String
        Dim nRec As Integer
        Dim lsi As Integer
        Dim vLC_DRF_MAS As String = ""

        NewMastro = UCase(Trim(NewMastro))
        Call BatchRunner.OpenReportTertiaryTable("", True)
        Dim d As String
        If Trim(NewDescri) <> "" Then
            d = StringTable.GetString2(602824) & NewMastro & StringTable.GetString2(602982) & NewDescri & StringTable.GetString2(1978)
        Else
            d = StringTable.GetString2(602824) & NewMastro & StringTable.GetString2(603074)
        End If
        lsi = ApolloAPI.sx_Query(d)
        nRec = ApolloAPI.sx_QueryRecCount()
        Dim SaldoConto As Double
        Dim Trovato As Boolean
        Dim cma As QuickMastro.DateFormatter
        ' With zero query records nothing is added, but the grid search below still runs over the
        ' rows already in FlexConti.
        If nRec = 0 Then
            Esito = False
        Else
            Call BatchRunner.RunOrderedPageBatch("", True)
            IDConto = Space(3)
            record_num = 1
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_GoTop()
            Do While Not ApolloAPI.sx_Eof()
                vLC_DRF_MAS = Space(10)
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                IDConto = ApolloAPI.sx_GetString("IDCONTO")
                vAcronimoConto = ApolloAPI.sx_GetString("ACRONIMOCONTO")
                vTipoConto = ApolloAPI.sx_GetString("TIPOCONTO")
                vAvereAnno = ApolloAPI.sx_GetString("AVEREANNO")
                vDareAnno = ApolloAPI.sx_GetString("DAREANNO")
                vAvereReda = ApolloAPI.sx_GetString("AVEREREDA")
                vDareReda = ApolloAPI.sx_GetString("DAREREDA")
                vStato = ApolloAPI.sx_GetString("TIPOCONTO")
                vImponibile = Str(ApolloAPI.sx_GetDouble("SALDISPONI"))
                vImpos = Str(ApolloAPI.sx_GetDouble("SALDODARE"))
                vLC_DRF_MAS = ""
                vLD_DRF_MAS = ""
                vLE_DRF_MAS = ""
                vLF_DRF_MAS = ""
                cma = New QuickMastro.DateFormatter

                ' When ShowAllAccounts is False, an id is kept only if it starts with one of
                ' AccountPrefix1 to AccountPrefix8, for example "CG123" with "CG". Each prefix is
                ' compared with as many leading characters as it has.
                If AppState.ShowAllAccounts Or (AppState.AccountPrefix1 = Mid(IDConto, 1, Len(AppState.AccountPrefix1))) Or (AppState.AccountPrefix2 = Mid(IDConto, 1, Len(AppState.AccountPrefix2))) Or (AppState.AccountPrefix3 = Mid(IDConto, 1, Len(AppState.AccountPrefix3))) Or (AppState.AccountPrefix4 = Mid(IDConto, 1, Len(AppState.AccountPrefix4))) Or (AppState.AccountPrefix5 = Mid(IDConto, 1, Len(AppState.AccountPrefix5))) Or (AppState.AccountPrefix6 = Mid(IDConto, 1, Len(AppState.AccountPrefix6))) Or (AppState.AccountPrefix7 = Mid(IDConto, 1, Len(AppState.AccountPrefix7))) Or (AppState.AccountPrefix8 = Mid(IDConto, 1, Len(AppState.AccountPrefix8))) Then
                    ' Stringa1 is the first character of _partyType, or "D" for a "D" account when
                    ' _partyType is "CF" or "FC". When that first character is "F" or "C" and
                    ' differs from Stringa1, the record is skipped. With "CF", "C" and "D"
                    ' accounts are kept but "F" accounts are not.
                    Stringa1 = Mid(_partyType & Space(1), 1, 1)
                    If vTipoConto = "D" And (_partyType = "FC" Or _partyType = "CF") Then
                        Stringa1 = "D"
                    End If
                    If (Mid(_partyType & Space(1), 1, 1) = "F" Or Mid(_partyType & Space(1), 1, 1) = "C") And Stringa1 <> vTipoConto Then
                    Else
                        ' Only "C" and "F" accounts look up mastro fields in ThirdCursor2. A miss
                        ' there leaves those fields blank.
                        If vTipoConto = "C" Or vTipoConto = "F" Then
                            Call ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            Call ApolloAPI.sx_Seek(IDConto)
                            ' sx_Found reports whether the seek just before it succeeded.
                            If ApolloAPI.sx_Found() <> 0 Then
                                vLC_DRF_MAS = ApolloAPI.sx_GetString("LC_DRF_MAS")
                                vLD_DRF_MAS = ApolloAPI.sx_GetString("LD_DRF_MAS")
                                vLE_DRF_MAS = ApolloAPI.sx_GetString("LE_DRF_MAS")
                                vLF_DRF_MAS = ApolloAPI.sx_GetString("LF_DRF_MAS")
                                AssPdc = ApolloAPI.sx_GetString("RIF_PDC")
                            Else
                                AssPdc = ""
                                vLC_DRF_MAS = ""
                                vLD_DRF_MAS = ""
                                vLE_DRF_MAS = ""
                                vLF_DRF_MAS = ""
                            End If
                        End If

                        SaldoConto = Val(vAvereAnno) + Val(vAvereReda) - (Val(vDareAnno) + Val(vDareReda))

                        ' Column 0 stays empty, so rows loaded here start unselected.
                        FlexRiga = Chr(9) & IDConto & Chr(9) &
                                vAcronimoConto & Chr(9) &
                                cma.Format(SaldoConto, StringTable.GetString2(127652)) & Chr(9) &
                                vLE_DRF_MAS & Chr(9) &
                                vLC_DRF_MAS & Chr(9) &
                                vStato & Chr(9) &
                                vImponibile & Chr(9) &
                                vImpos & Chr(9) &
                                vLF_DRF_MAS & Chr(9) &
                                vLD_DRF_MAS & Chr(9) &
                                AssPdc

                        If Trim(vAcronimoConto) <> Trim("") Then
                            FlexConti.AddItem(FlexRiga, -1)
                        End If
                    End If
                End If

                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Skip(1)
            Loop
            Call ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
            Call ApolloAPI.sx_Close()
            Esito = True
        End If

        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        ApolloAPI.sx_Close()

        With FlexConti
            .ColSel = 1
            .Col = 1
            .RowSel = 0
            .Row = 0
            .Visible = False
            .Visible = True
        End With

        ' Tries CurrentCode, then ever shorter prefixes: "ABC", then "AB", then "A". The first hit
        ' stores that row's columns 1 and 3 in CurrentCode and CurrentLot. If no prefix matches,
        ' cpos ends as -1; an empty code is searched once and then gives -1.
        t = AppState.CurrentCode
        LenCerca = Len(t)
        Do
            cpos = FlexConti.FindRow(t, -1, 2, False, False)
            If cpos >= 0 Then
                ' ricerca riuscita
                AppState.CurrentCode = (FlexConti.get_TextMatrix(cpos, 1))
                AppState.CurrentLot = (FlexConti.get_TextMatrix(cpos, 3))
                Exit Do
            End If
            LenCerca = LenCerca - 1
            If Not LenCerca > 0 Then
                cpos = -1
                Exit Do
            End If
            t = Mid(AppState.CurrentCode, 1, LenCerca)
        Loop

        ' Trovato keeps its default False, so this reduces to cpos > 0. A hit in row 0 therefore
        ' sets only CurrentCode and CurrentLot, from the loop above.
        If cpos > 0 And Not Trovato Then
            With FlexConti
                AppState.CurrentCode = (.get_TextMatrix(cpos, 1))
                AppState.CurrentDescription = (.get_TextMatrix(cpos, 1))
                AppState.CurrentLot = (.get_TextMatrix(cpos, 2))
                AppState.CurrentReference = UCase(.get_TextMatrix(cpos, 4))
                AppState.CurrentExtra5 = (.get_TextMatrix(cpos, 5))
                AppState.CurrentExtra6 = (.get_TextMatrix(cpos, 6))
                AppState.CurrentBarcode = (.get_TextMatrix(cpos, 7))
                AppState.CurrentUnit = (.get_TextMatrix(cpos, 8))
                AppState.CurrentLocation = (.get_TextMatrix(cpos, 10))
            End With
        End If
        ' Esito is True whenever the query reported records, even if no row matched CurrentCode.
        Return Esito
    End Function

End Class
End Namespace
