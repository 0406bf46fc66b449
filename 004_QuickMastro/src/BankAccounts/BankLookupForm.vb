' Lists the bank records (name, ABI, CAB, province, address, CAP) in a lookup grid with ABI and
' CAB prefix filters, and an inline detail frame for adding, editing, deleting, importing and
' zapping records. RefreshGrid loads up to 50 matching records from a start key, then calls
' LoadMoreRows(-50) to add up to 49 earlier records above them. When the user scrolls to either
' edge, RowPostPaint calls ScrollLoad, which calls LoadMoreRows for one more batch. These methods
' share isRefreshing, reachedTop, reachedBottom and navigationMode, which decide when loading may
' run, how far it goes and which index tag it walks. The choice is handed back through SearchKey,
' SelectedCode, AbiValue, CabValue and LastKeyCode after SelectCurrentRow hides the form.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2

Namespace BankAccounts
''' <summary>
''' The public fields are both input and output: AbiValue and CabValue set the start position for
''' RefreshGrid, and SearchKey, SelectedCode, AbiValue and CabValue hold the chosen row once the
''' form hides.
''' </summary>
Friend Class BankLookupForm
    Inherits System.Windows.Forms.Form
    '*******************************************************************************************************
    'Maschera Lista e Ricerca integrata con Dettaglio
    '*******************************************************************************************************

    Public ReservedCode As Short
    Public ReservedText As String
    ''' <summary>
    ''' Key code of the last key handled by Form_KeyDown. It is set to Escape when the user closes
    ''' the window and to 0 by the constructor and the F2 and F4 reloads, so a caller can tell how
    ''' the lookup ended.
    ''' </summary>
    Public LastKeyCode As Short
    ''' <summary>
    ''' ABI and CAB joined without padding, the same text as hidden column 0. RefreshGrid rebuilds
    ''' it from AbiValue and CabValue, seeks it, and later uses it to pick the row to make current.
    ''' </summary>
    Public SearchKey As String
    ''' <summary>
    ''' On output, the column 1 text of the chosen row. RefreshGrid resets it to a fixed
    ''' string-table value and replaces it with the seeked record's name when the start key is
    ''' found.
    ''' </summary>
    Public SelectedCode As String
    ''' <summary>
    ''' Start ABI for RefreshGrid and, after SelectCurrentRow, the chosen row's column 2; CabValue
    ''' works the same way with column 3.
    ''' </summary>
    Public AbiValue As String
    Public CabValue As String
    Public ReservedNote As String
    ''' <summary>
    ''' Base for the 50-row limit in RefreshGrid. A successful seek stores the record number here,
    ''' but the fill loop sets it back to 1 before counting.
    ''' </summary>
    Private startRecord As Integer
    Private lastRowTop As Integer
    ''' <summary>
    ''' Either 1 or 2, choosing which of two index tags the loaders set before walking the table.
    ''' RefreshGrid switches it to 2 when AbiValue and CabValue are both blank; F2 sets 1 and F4
    ''' sets 2.
    ''' </summary>
    Private navigationMode As Short
    ''' <summary>
    ''' True while the grid is being repopulated, so the paint and selection events raised by that
    ''' work don't start another load through RowPostPaint, SelectionChanged or ScrollLoad.
    ''' </summary>
    Private isRefreshing As Boolean
    ''' <summary>
    ''' Set when a load hits the start or the end of the table, so further scrolling that way reads
    ''' nothing. After the constructor, only RefreshGrid and the F2 and F4 handlers clear the two
    ''' flags.
    ''' </summary>
    Private reachedTop As Boolean
    Private reachedBottom As Boolean
    ''' <summary>
    ''' Key of the record opened by EditSelectedBank. SaveBank deletes that record before appending,
    ''' so changing ABI or CAB while editing moves the record instead of copying it. It is empty for
    ''' a new bank.
    ''' </summary>
    Private editingKey As String
    Private refreshOnSelection As Boolean = False
    ''' <summary>
    ''' Index of the row the grid last left, starting at -1. RowPostPaint compares it with the row
    ''' being painted to tell downward movement from upward.
    ''' </summary>
    Private lastLeftRow As Long = -1

    ''' <summary>
    ''' Sets up FlexConti with seven columns in the same order the loaders join their row text: 0
    ''' the ABI+CAB key, 1 name, 2 ABI, 3 CAB, 4 province, 5 address, 6 CAP. No rows are loaded
    ''' here, so the list stays empty until RefreshGrid runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        Dim vTemp As String
        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing) 'APPLICA COLORI GLOBALI
        LastKeyCode = 0
        SelectedCode = StringTable.GetString2(30560)
        vTemp = False
        isRefreshing = False
        reachedTop = False
        reachedBottom = False
        navigationMode = 1
        editingKey = ""
        With FlexConti
            .Visible = False
            .MultiSelect = False
            .SetGridStyle = 6
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .ColumnCount = 7
            .Clear()
            .ClearSelection()
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Font = New Font(StringTable.GetString2(14926), 7, FontStyle.Regular)
            .ColumnHeadersHeight = 30
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Regular)
            .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Regular)
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersVisible = True
            .ColWidth(0) = 100
            .ColWidth(1) = 500
            .ColWidth(2) = 100
            .ColWidth(3) = 100
            .ColWidth(4) = 90
            .ColWidth(5) = 400
            .ColWidth(6) = 90
            .HeaderTextValue(0, StringTable.GetString2(193806))
            .HeaderTextValue(1, StringTable.GetString2(28800))
            .HeaderTextValue(2, StringTable.GetString2(9270))
            .HeaderTextValue(3, StringTable.GetString2(9280))
            .HeaderTextValue(4, StringTable.GetString2(116192))
            .HeaderTextValue(5, StringTable.GetString2(193824))
            .HeaderTextValue(6, StringTable.GetString2(4880))
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
            ' Hidden, but edit, delete, selection and both loaders still read it through
            ' TextMatrix(row, 0) and use it as the seek key.
            .ColHidden(0) = True    'chiave primaria
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .IsNewTable = False

            .RowsDefaultCellStyle.BackColor = .DefaultCellStyle.BackColor
            .ScrollTrack = True
        End With
        FlexConti.Visible = True
    End Sub
    ''' <summary>
    ''' Sizes the form to the main screen less 60 pixels of height and 40 of width, with width
    ''' capped at 1400, then lets PositionForm place it. For example, a 1920 x 1080 screen gives a
    ''' height of 1020 and a width of 1880, capped to 1400.
    ''' </summary>
    Private Sub ResizeToScreen()
        Me.Height = (SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Height - 60)
        Me.Width = (SessionState.AppState.ScreenInfo.pubMainScreen.Bounds.Width - 40)
        If Me.Width > 1400 Then Me.Width = 1400

        Dim screenRect As Rectangle
        screenRect = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub
    ''' <summary>
    ''' Fills the detail frame from the record behind the current row. The fields are cleared first,
    ''' so if the seek finds nothing the frame still opens blank, with editingKey already set to
    ''' that row's key.
    ''' </summary>
    Private Sub EditSelectedBank()
        '---------------------------------------------
        'RICARICA BANCA
        '---------------------------------------------
        Dim rowIndex As Integer
        txtRagioneBanca.Text = ""
        txtABIBanca.Text = ""
        txtCABBanca.Text = ""
        txtCittaBanca.Text = ""
        txtIndirizzoBanca.Text = ""
        txtProvBanca.Text = ""
        txtCAPBanca.Text = ""
        rowIndex = FlexConti.Row
        ' Rows below index 0, or an empty grid, count as no selection here.
        If rowIndex >= 0 And rowIndex < FlexConti.RowCount Then
            ' Set before the seek, so a later save replaces this record even if its ABI or CAB is
            ' changed in the frame.
            editingKey = FlexConti.TextMatrix(rowIndex, 0)
            Data.BatchRunner.OpenReportLabelTextTable("", True)
            ' The same tag that SaveBank and DeleteSelectedBank use, so the hidden-column key is
            ' looked up in the same order in all three.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            If sx_Seek(editingKey) Then
                txtRagioneBanca.Text = sx_GetString(StringTable.GetString2(29926)).Trim
                txtABIBanca.Text = sx_GetString(StringTable.GetString2(9270)).Trim
                txtCABBanca.Text = sx_GetString(StringTable.GetString2(9280)).Trim
                txtCittaBanca.Text = sx_GetString(StringTable.GetString2(193846)).Trim
                txtIndirizzoBanca.Text = sx_GetString(StringTable.GetString2(193824)).Trim
                txtProvBanca.Text = sx_GetString(StringTable.GetString2(193860)).Trim
                txtCAPBanca.Text = sx_GetString(StringTable.GetString2(4880)).Trim
            End If
            sx_Close()
            FrameDati.Visible = True
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(193872), vbInformation, StringTable.GetString2(1720))
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation, naming the row and with No as the default button. It then seeks the
    ''' hidden key, deletes and packs the record, and reloads from the same reset start values that
    ''' import and zap use. A row outside the grid only shows a message.
    ''' </summary>
    Private Sub DeleteSelectedBank()
        '-----------------------------------------------
        'CANCELLA BANCA
        '-----------------------------------------------
        Dim deleteKey As String
        Dim rowIndex As Integer
        rowIndex = FlexConti.Row
        If rowIndex >= 0 And rowIndex < FlexConti.RowCount Then
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(193934) & FlexConti.TextMatrix(rowIndex, 1), vbQuestion + vbYesNo + vbDefaultButton2, StringTable.GetString2(1720)) = vbYes Then
                deleteKey = FlexConti.TextMatrix(rowIndex, 0)
                Data.BatchRunner.OpenReportLabelTextTable(StringTable.GetString2(70), True)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                If sx_Seek(deleteKey) Then
                    sx_Delete()
                    sx_Pack()
                End If
                sx_CloseAll()
                MsgBoxOverrides.MsgBox(StringTable.GetString2(194018), vbInformation, StringTable.GetString2(1720))
                ' These three values are the start position RefreshGrid reads, so the reload
                ' starts from the same place as after an import or a zap.
                AbiValue = StringTable.GetString2(894)
                CabValue = StringTable.GetString2(894)
                SearchKey = StringTable.GetString2(121786)

                RefreshGrid(StringTable.GetString2(16796))
            End If
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(193872), vbInformation, StringTable.GetString2(1720))
        End If
    End Sub
    ''' <summary>
    ''' After a critical-style prompt whose default button is No, zaps the opened table and reloads
    ''' the grid from the reset start values. The success message appears only after the reload.
    ''' </summary>
    Private Sub cmdAzzera_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAzzera.Click
        '-----------------------------------------------------------------
        'AZZERA BANCA
        '-----------------------------------------------------------------
        If MsgBoxOverrides.MsgBox(StringTable.GetString2(194066), vbCritical + vbYesNo + vbDefaultButton2, StringTable.GetString2(1720)) = vbYes Then
            Data.BatchRunner.OpenReportLabelTextTable(StringTable.GetString2(70), True)
            sx_Zap()
            sx_Close()
            AbiValue = StringTable.GetString2(894)
            CabValue = StringTable.GetString2(894)
            SearchKey = StringTable.GetString2(121786)

            RefreshGrid(StringTable.GetString2(16796))
            MsgBoxOverrides.MsgBox(StringTable.GetString2(194188), vbInformation, StringTable.GetString2(1720))
        End If
    End Sub
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Close()
    End Sub
    ''' <summary>
    ''' Applies the ABI and CAB filter boxes. They are trimmed in place because both loaders compare
    ''' each record's padded field prefix with the box text and use the box length. Refresh repaints
    ''' the form so the status label stays visible while the reload blocks the UI thread.
    ''' </summary>
    Private Sub cmdFiltro_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFiltro.Click
        txtABI_FILTRO.Text = Trim(txtABI_FILTRO.Text)
        txtCAB_FILTRO.Text = Trim(txtCAB_FILTRO.Text)
        AbiValue = txtABI_FILTRO.Text
        CabValue = txtCAB_FILTRO.Text
        SearchKey = AbiValue & CabValue
        lblRicerca.Text = StringTable.GetString2(194238)
        Refresh()

        RefreshGrid(StringTable.GetString2(16796))
        lblRicerca.Text = ""
        Refresh()
    End Sub
    ''' <summary>
    ''' Shows the import dialog modally, then reloads from the reset start values whatever the
    ''' dialog returned.
    ''' </summary>
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImport.Click
        Dim importDialog As New AddressImport.ImportForm
        importDialog.ShowDialog()
        AbiValue = StringTable.GetString2(894)
        CabValue = StringTable.GetString2(894)
        SearchKey = StringTable.GetString2(121786)
        RefreshGrid(StringTable.GetString2(16796))
    End Sub
    ''' <summary>
    ''' After a successful save the reload starts at the saved key, so the new or changed bank
    ''' becomes the current row. For example, ABI 12345 and CAB 67890 give SearchKey 1234567890.
    ''' </summary>
    Private Sub cmdSalva_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSalva.Click
        If SaveBank() Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(76800), vbInformation, StringTable.GetString2(1720))
            AbiValue = txtABIBanca.Text
            CabValue = txtCABBanca.Text
            SearchKey = txtABIBanca.Text & txtCABBanca.Text

            RefreshGrid(StringTable.GetString2(16796))
        End If
    End Sub
    ''' <summary>
    ''' Validates the detail frame, then writes it as one record. It deletes the edited record and
    ''' any record already under the new key, closes, reopens, appends a blank record and fills it.
    ''' It returns False with a message when ABI or CAB is blank or shorter than 5 characters after
    ''' trimming (for example ABI "123"), or when the name is blank. Name, city, address and
    ''' province are stored upper-cased; ABI, CAB and CAP are stored as typed.
    ''' </summary>
    Private Function SaveBank() As Boolean
        Dim saved As Boolean
        Dim bankKey As String
        saved = False
        If Trim(txtABIBanca.Text) = "" Or Trim(txtCABBanca.Text) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(194304), vbInformation, StringTable.GetString2(1720))
            Exit Function
        End If
        If Len(Trim(txtABIBanca.Text)) < 5 Or Len(Trim(txtCABBanca.Text)) < 5 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(194304), vbInformation, StringTable.GetString2(1720))
            Exit Function
        End If
        If Trim(txtRagioneBanca.Text) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(194354), vbInformation, StringTable.GetString2(1720))
            Exit Function
        End If
        ' The same unpadded ABI+CAB join the loaders place in hidden column 0.
        bankKey = txtABIBanca.Text & txtCABBanca.Text
        Data.BatchRunner.OpenReportLabelTextTable(StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
        If editingKey <> "" Then
            If sx_Seek(editingKey) Then
                sx_Delete()
                sx_Pack()
            End If
        End If
        ' Deleting any record already under the new key keeps keys unique. Saving a new bank with
        ' an existing ABI and CAB therefore replaces that bank instead of adding a second one.
        If sx_Seek(bankKey) Then
            sx_Delete()
            sx_Pack()
        End If
        sx_CloseAll()
        Data.BatchRunner.OpenReportLabelTextTable(StringTable.GetString2(70), True)
        sx_AppendBlank()

        sx_Replace(StringTable.GetString2(29926), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRagioneBanca.Text)))
        sx_Replace(StringTable.GetString2(9270), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtABIBanca.Text))
        sx_Replace(StringTable.GetString2(9280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCABBanca.Text))
        sx_Replace(StringTable.GetString2(193846), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCittaBanca.Text)))
        sx_Replace(StringTable.GetString2(193824), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtIndirizzoBanca.Text)))
        sx_Replace(StringTable.GetString2(193860), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtProvBanca.Text)))
        sx_Replace(StringTable.GetString2(4880), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCAPBanca.Text))
        sx_Commit()
        sx_CloseAll()

        ' The frame is hidden here, but the grid that NewBank disabled is re-enabled only by the
        ' RefreshGrid that cmdSalva_Click runs next.
        FrameDati.Visible = False

        saved = True
        editingKey = ""
        Return saved
    End Function

    ''' <summary>
    ''' Adds one batch of rows beside the current row. Direction 1 walks forward and appends; any
    ''' other value walks backward and inserts each row at the front of the list, so the list stays
    ''' in table order. It seeks the current row's key, switches to the tag chosen by navigationMode
    ''' and returns to that record, then skips one record at a time, using the same prefix filters
    ''' as RefreshGrid.
    ''' </summary>
    Private Sub LoadMoreRows(ByVal direction As Integer)
        Dim rowText, accountKey, cap, city, address, province, abi, cab, bankName, blankKey As String
        Dim addedCount As Integer
        Dim cabLen As String
        Dim abiLen As String = Len(txtABI_FILTRO.Text)
        cabLen = Len(txtCAB_FILTRO.Text)
        Dim startKey As String
        Dim topRow, recordNumber, currentRow, loadedCount As Integer
        Dim rows As List(Of String)
        Dim jumpFast As Boolean

        '//INIZIALIZZAZIONI VARIABILI PER REFRESH
        With FlexConti
            If direction = 1 Then
                'PER IL DOWN
                If reachedBottom Then Exit Sub
                ' The walk starts from the current row's hidden key and skips before reading, so
                ' that row itself is not added again.
                startKey = Trim(.TextMatrix(.Row, 0))
            Else
                'PER UP
                If reachedTop Then Exit Sub
                startKey = Trim(.TextMatrix(.Row, 0))
            End If
            currentRow = .Row
            .ScrollTrack = True
            topRow = .TopRow
        End With
        addedCount = 1

        'INIZIALIZZO IL CONTATORE DELLE RIGHE INSERITE IN GRIGLIA
        loadedCount = 1
        Data.BatchRunner.OpenReportLabelTextTable("", True)
        rows = New List(Of String)
        ' If the start key is not found, no record is read and an empty list is added.
        If sx_Seek(startKey) Then
            ' The record number is kept so that, after the order tag changes, sx_Go returns to the
            ' same record and the skips follow the chosen tag from there.
            recordNumber = sx_RecNo()
            sx_Select(Data.BatchRunner.Setting142)
            If navigationMode = 2 Then
                sx_Select(Data.BatchRunner.Setting142)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
            Else
                sx_Select(Data.BatchRunner.Setting142)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            End If
            sx_Go(recordNumber)

            jumpFast = True
            Do
                sx_Select(Data.BatchRunner.Setting142)
                If direction = 1 Then
                    sx_Skip(1)
                    If sx_Eof() Then
                        reachedBottom = True
                        Exit Do
                    End If
                Else
                    sx_Skip(-1)
                    If sx_Bof() Then
                        reachedTop = True
                        Exit Do
                    End If
                End If

                blankKey = Space(10)
                sx_Select(Data.BatchRunner.Setting142)
                bankName = sx_GetString(StringTable.GetString2(29926))
                cab = sx_GetString(StringTable.GetString2(9280)) 'CAB
                abi = sx_GetString(StringTable.GetString2(9270)) 'ABI
                province = sx_GetString(StringTable.GetString2(193860))
                address = sx_GetString(StringTable.GetString2(193824))
                city = sx_GetString(StringTable.GetString2(193846))
                cap = sx_GetString(StringTable.GetString2(4880))
                accountKey = abi + cab

                'la condizione deve poter far leggere una account con tutto vuoto
                If txtABI_FILTRO.Text <> "" Then
                    ' The field is padded to 5 so Mid always yields abiLen characters. For
                    ' example, filter 030 keeps ABI 03012 and drops 04000. A failed filter blanks
                    ' accountKey, which makes the code below skip the record.
                    If Mid(abi + Space(5), 1, abiLen) <> txtABI_FILTRO.Text Then
                        accountKey = ""
                    End If
                End If

                If txtCAB_FILTRO.Text <> "" Then
                    If Mid(cab + Space(5), 1, cabLen) <> txtCAB_FILTRO.Text Then
                        accountKey = ""
                    End If
                End If

                If accountKey <> "" Then
                    rowText = accountKey & StringTable.GetString2(11550) & bankName & StringTable.GetString2(11550) & abi & StringTable.GetString2(11550) & cab & StringTable.GetString2(11550) & province & StringTable.GetString2(11550) & address & StringTable.GetString2(11550) & cap

                    ' Walking backward meets records in reverse order, so inserting at the front
                    ' keeps the list in table order.
                    If direction < 0 Then
                        rows.Insert(0, rowText)
                    Else
                        rows.Add(rowText)
                    End If

                    'INCREMENTO IL NUMERO DI RIGHE
                    addedCount = addedCount + 1
                    loadedCount = loadedCount + 1
                End If

                If direction = 1 Then
                    ' loadedCount starts at 1, so going down stops after 50 matching records
                    ' (loadedCount - 50 >= 1). Going up with direction -50 stops when loadedCount
                    ' reaches 50, that is, after 49 records.
                    If (loadedCount - 50) >= Math.Abs(direction) Or reachedBottom Then Exit Do
                Else
                    If (loadedCount >= Math.Abs(direction)) Or reachedTop Then Exit Do
                End If
            Loop
        End If
        sx_Select(Data.BatchRunner.Setting142)
        sx_Close()

        FlexConti.AddItems(rows, -1)
    End Sub
    ''' <summary>
    ''' When the grid has rows, selects the row that FindRow returns for the trimmed AbiValue &amp;
    ''' CabValue in column 0. If nothing is found it selects row 1, the second row. With an empty
    ''' grid it only closes the tables and takes focus.
    ''' </summary>
    Private Sub Form_Activated(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If FlexConti.RowCount = 0 Then
            sx_CloseAll()
            FlexConti.Focus()
            Exit Sub
        End If
        SearchKey = AbiValue & CabValue
        Dim foundRow As String
        Dim searchText As String = Trim(SearchKey)

        foundRow = FlexConti.FindRow(searchText, -1, 0, False, False)
        If foundRow >= 0 Then
            FlexConti.Row = foundRow
            FlexConti.RowSel = foundRow
            FlexConti.ShowCell(foundRow, 0)
        Else
            FlexConti.Row = 1
            FlexConti.RowSel = 1
            FlexConti.ShowCell(1, 0)
        End If
        FlexConti.Focus()
    End Sub
    Private Sub Form_Load(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from AbiValue and CabValue, which are first seeked as a key; on a hit, the
    ''' stored values replace SelectedCode, SearchKey, AbiValue and CabValue. It then walks from
    ''' that key, or from the top, collecting up to 50 rows that pass the filter boxes.
    ''' LoadMoreRows(-50) adds earlier rows, and the row matching SearchKey is made current. Every
    ''' caller in this form passes the same string-table value for complete, which forces the walk
    ''' even after a successful seek.
    ''' </summary>
    Public Sub RefreshGrid(Optional ByVal complete As String = "0")
        Dim foundRow, loadStep As Integer
        Dim rowText As String
        Dim recordCount As Integer
        Dim accountKey, cap, city, address, province, abi, cab, bankName, blankKey, searchCode, cabLen As String
        Dim abiLen As String = Len(txtABI_FILTRO.Text)
        cabLen = Len(txtCAB_FILTRO.Text)
        FlexConti.Enabled = True
        isRefreshing = True
        reachedTop = False
        reachedBottom = False
        'PER PRIMA COSA RIMUOVO TUTTO DALLA GRIGLIA
        FlexConti.RowCount = 0
        SelectedCode = StringTable.GetString2(30560)

        ' Each part is padded or cut to 5 characters only to test for blankness. For example,
        ' AbiValue "123" with an empty CabValue is not blank, while two empty values give ten
        ' spaces and take the full-list branch with navigationMode 2.
        searchCode = (Mid(AbiValue & Space(5), 1, 5) & Mid(CabValue & Space(5), 1, 5))

        SearchKey = AbiValue & CabValue
        blankKey = ""

        Data.BatchRunner.OpenReportLabelTextTable("", True)
        Dim notFound As Boolean
        If Trim(searchCode) <> "" Then
            sx_Select(Data.BatchRunner.Setting142)
            If sx_Seek(SearchKey) Then
                notFound = False
                startRecord = sx_RecNo()
                bankName = sx_GetString(StringTable.GetString2(29926))
                cab = sx_GetString(StringTable.GetString2(9280))   'cab
                abi = sx_GetString(StringTable.GetString2(9270)) 'abi

                province = sx_GetString(StringTable.GetString2(193860))
                address = sx_GetString(StringTable.GetString2(193824))
                city = sx_GetString(StringTable.GetString2(193846))
                cap = sx_GetString(StringTable.GetString2(4880))

                accountKey = abi + cab

                SelectedCode = bankName
                ' Replaced with the stored fields, so later FindRow calls compare against the same
                ' text the grid shows in column 0.
                SearchKey = abi + cab

                AbiValue = abi
                CabValue = cab

            Else
                notFound = True
            End If
        Else
            SearchKey = AbiValue + CabValue
            navigationMode = 2
            notFound = True
        End If

        Dim keyLength As Short
        Dim seekFailed As Boolean
        Dim rows As New List(Of String)

        ' With the complete value the walk runs even after a successful seek; otherwise it runs
        ' only when nothing was found or the start code was blank.
        If notFound Or (complete = StringTable.GetString2(16796)) Then
            keyLength = Len(SearchKey)

            accountKey = Space(3)
            ' recordCount and startRecord both start at 1, so the exit test below fires once 50
            ' rows have been added, when recordCount reaches 51.
            recordCount = 1

            startRecord = recordCount

            If complete = StringTable.GetString2(16796) Then
                seekFailed = False
                sx_Select(Data.BatchRunner.Setting142)
                If Not sx_Seek(Trim(SearchKey)) Then seekFailed = True

                If seekFailed Then sx_GoTop()
            Else
                sx_Select(Data.BatchRunner.Setting142)
                If navigationMode = 2 Then
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                Else
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                End If
                sx_Select(Data.BatchRunner.Setting142)
                sx_GoTop()
            End If

            ' Seeks again with the untrimmed key. On a miss the walk starts from the first record,
            ' so a key with no exact match lists from the top.
            If Not sx_Seek(SearchKey) Then sx_GoTop()
            Do While Not sx_Eof()
                blankKey = Space(10)

                sx_Select(Data.BatchRunner.Setting142)

                If navigationMode = 2 Then
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                Else
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                End If

                bankName = sx_GetString(StringTable.GetString2(29926))
                cab = sx_GetString(StringTable.GetString2(9280))
                abi = sx_GetString(StringTable.GetString2(9270))

                province = sx_GetString(StringTable.GetString2(193860))
                address = sx_GetString(StringTable.GetString2(193824))
                city = sx_GetString(StringTable.GetString2(193846))
                cap = sx_GetString(StringTable.GetString2(4880))

                accountKey = abi + cab

                'la condizione deve poter far leggere una account con tutto vuoto
                If txtABI_FILTRO.Text <> "" Then
                    If Mid(abi + Space(5), 1, abiLen) <> txtABI_FILTRO.Text Then
                        accountKey = ""
                    End If
                End If

                If txtCAB_FILTRO.Text <> "" Then
                    If Mid(cab + Space(5), 1, cabLen) <> txtCAB_FILTRO.Text Then
                        accountKey = ""
                    End If
                End If

                If Trim(accountKey) <> "" Then
                    rowText = accountKey + StringTable.GetString2(11550) +
                                  bankName + StringTable.GetString2(11550) + abi + StringTable.GetString2(11550) +
                                  cab + StringTable.GetString2(11550) +
                                  province + StringTable.GetString2(11550) +
                                  address + StringTable.GetString2(11550) +
                                  cap

                    rows.Add(rowText)

                    'IMPOSTO LA RIGA SELEZIONATA SEMPRE ALLA PRIMA RIGA GRIGLIA
                    If recordCount = 1 Then
                        ' The first row added becomes SearchKey, so when the start key had no
                        ' match or was filtered out, the first listed row is the one made current.
                        SearchKey = accountKey
                    End If

                    recordCount = recordCount + 1
                End If

                'SE RAGGIUNTO IL NUMERO DI RECORD ESCO
                If recordCount >= startRecord + 50 Then Exit Do

                'passo al record successivo
                sx_Select(Data.BatchRunner.Setting142)
                sx_Skip(1)

                If sx_Eof() Then
                    ' At the first end of table with nothing collected, SearchKey is cleared and
                    ' the walk restarts from the top, so records before the start key are also
                    ' checked. At the second end SearchKey is still empty, so reachedBottom is set
                    ' and the loop stops, which allows only one restart.
                    If (rows.Count = 0 And SearchKey <> "") Then
                        SearchKey = ""
                        sx_GoTop()
                    Else
                        reachedBottom = True
                    End If
                End If

            Loop
        End If
        'CHIUDO L'ARCHIVIO
        sx_Select(Data.BatchRunner.Setting142)
        sx_Close()
        FlexConti.AddItems(rows, -1)

        ' isRefreshing stays True through the extra load and repositioning, so the grid events
        ' they raise don't reach ScrollLoad.
        isRefreshing = True
        Try
            If FlexConti.RowCount - 1 >= 0 Then
                ' Making row 0 current gives LoadMoreRows its start key, so the backward load
                ' begins just before the first listed record. Any exception here is swallowed.
                FlexConti.CurrentCell = FlexConti.Item(0, 0)
            End If
        Catch ex As Exception

        End Try

        loadStep = -50
        LoadMoreRows(loadStep)

        foundRow = FlexConti.FindRow(SearchKey, -1, 0, False, False)

        Try
            If foundRow >= 0 Then
                FlexConti.CurrentCell = FlexConti.Item(0, foundRow)
            End If
            ' Leaves one row visible above the target when the target is past row 1. For example,
            ' with the match at row 49 after 49 earlier rows were added, TopRow becomes 48.
            If FlexConti.Row > 1 Then
                FlexConti.TopRow = FlexConti.CurrentCell.RowIndex - 1
            Else
                FlexConti.TopRow = FlexConti.CurrentCell.RowIndex
            End If
        Catch ex As Exception

        End Try

        isRefreshing = False

    End Sub
    Private Sub SelectCurrentRow()
        ' Hides the form and hands the current row back through SearchKey, SelectedCode, AbiValue
        ' and CabValue. They are cleared first, so the caller gets empty values when no row at
        ' index 0 or above is current.
        Me.Visible = False
        SearchKey = ""
        SelectedCode = ""
        AbiValue = ""
        CabValue = ""
        Try
            With FlexConti
                ' If CurrentCell is Nothing, reading RowIndex throws and the Catch leaves all four
                ' values empty.
                If .CurrentCell.RowIndex >= 0 Then
                    SearchKey = .TextMatrix(.CurrentCell.RowIndex, 0)
                    SelectedCode = .TextMatrix(.CurrentCell.RowIndex, 1)
                    AbiValue = .TextMatrix(.CurrentCell.RowIndex, 2)
                    CabValue = .TextMatrix(.CurrentCell.RowIndex, 3)
                End If
            End With

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Opens an empty detail frame for a new bank. The grid stays disabled until a successful save
    ''' runs RefreshGrid. Because editingKey is cleared, SaveBank deletes only a record that already
    ''' has the new key.
    ''' </summary>
    Private Sub NewBank()
        FrameDati.Visible = True
        FlexConti.Enabled = False
        txtABIBanca.Text = ""
        txtCABBanca.Text = ""
        txtCAPBanca.Text = ""
        txtCittaBanca.Text = ""
        txtIndirizzoBanca.Text = ""
        txtProvBanca.Text = ""
        txtRagioneBanca.Text = ""
        editingKey = ""
    End Sub
    ''' <summary>
    ''' Return and Escape both hide the form and hand back the current row; LastKeyCode tells them
    ''' apart. F7 deletes, F9 edits and F10 adds a bank. F2 and F4 reload with navigationMode 1 or
    ''' 2, which means with one of two index tags. Letter keys jump to a matching row.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        LastKeyCode = KeyCode

        Select Case KeyCode
            Case Keys.Return
                SelectCurrentRow()
            Case Keys.Escape
                SelectCurrentRow()
            Case Keys.F7
                DeleteSelectedBank()
                KeyCode = 0
            Case Keys.F9
                EditSelectedBank()
                KeyCode = 0
            Case Keys.F10
                NewBank()
                KeyCode = 0
            Case Keys.F2
                With FlexConti
                    .Visible = False
                    navigationMode = 1
                    If .Row > 0 Then SearchKey = .TextMatrix(.Row, 0)
                    LastKeyCode = 0
                    SelectedCode = StringTable.GetString2(30560)
                    isRefreshing = False
                    reachedTop = False
                    reachedBottom = False
                    RefreshGrid(StringTable.GetString2(16796))
                    .Visible = True
                    .Focus()
                End With
            Case Keys.F4
                With FlexConti
                    .Visible = False
                    navigationMode = 2
                    If .Row > 0 Then SearchKey = .TextMatrix(.Row, 0)
                    LastKeyCode = 0
                    SelectedCode = StringTable.GetString2(30560)
                    isRefreshing = False
                    reachedTop = False
                    reachedBottom = False
                    RefreshGrid(StringTable.GetString2(16796))
                    .Visible = True
                    .Focus()
                End With
            Case Else ' CONTROLLO SE E' STATO DIGITATO QUALCOSA
                Dim found As Object
                Dim searchChar As Object

                searchChar = Chr(KeyCode)
                ' Key codes 65 to 90 are the letters A to Z, whose Val is 0, so the search runs on
                ' column 1, the name. For example, pressing B searches column 1 for "B".
                If (KeyCode >= 65 And KeyCode <= 90) Then
                    If Val(searchChar) = 0 Then
                        found = FlexConti.FindRow(searchChar, -1, 1, False, False)
                    Else
                        found = FlexConti.FindRow(searchChar, -1, 0, False, False)
                    End If
                    If found >= 0 Then
                        FlexConti.Row = found
                        FlexConti.RowSel = found
                        FlexConti.ShowCell(found, 0)
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' A user close is treated like Escape: LastKeyCode is set and the current row is handed back.
    ''' Cancel is written back unchanged, so nothing here stops the close.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As CloseReason = eventArgs.CloseReason
        Select Case UnloadMode
            Case CloseReason.UserClosing
                LastKeyCode = Keys.Escape
                SelectCurrentRow()
        End Select
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub FlexConti_CellDoubleClick(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
        SelectCurrentRow()
    End Sub
    ''' <summary>
    ''' Records the row being left, so RowPostPaint can compare it with rows painted afterward.
    ''' </summary>
    Private Sub FlexConti_RowLeave(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.RowLeave
        lastLeftRow = eventArgs.RowIndex
    End Sub
    ''' <summary>
    ''' Drives paging from painting. When the painted row is past the last row left and is the
    ''' grid's last row, it loads downward. When row 0 is painted while the grid's top row is 0, it
    ''' loads upward. It does nothing while isRefreshing is set.
    ''' </summary>
    Private Sub FlexConti_RowPostPaint(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles FlexConti.RowPostPaint
        If isRefreshing = True Then Exit Sub
        If lastLeftRow < eventArgs.RowIndex Then
            If eventArgs.RowIndex < FlexConti.RowCount - 1 Then
            Else
                ' ScrollLoad takes its upward branch only for the entry passed in the upward call
                ' below; this entry sends it down.
                ScrollLoad(eventArgs.RowIndex, StringTable.GetString2(47194))
            End If
        Else
            If eventArgs.RowIndex < 1 Then
                If FlexConti.TopRow < 1 Then ScrollLoad(eventArgs.RowIndex, StringTable.GetString2(47186))
            End If
        End If
    End Sub
    Private Sub FlexConti_SelectionChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexConti.SelectionChanged
        If isRefreshing = True Then Exit Sub
        If refreshOnSelection = True Then FlexConti.Refresh()
    End Sub
    ''' <summary>
    ''' Runs one page load for the edge the user reached. It holds isRefreshing while it works, so
    ''' the grid changes it makes can't call it again. Nothing happens while the form is hidden,
    ''' while another load is running, or when there is no current cell.
    ''' </summary>
    Private Sub ScrollLoad(ByVal rowIndex As Long, Optional ByVal Direction As String = "DOWN")
        If Not Me.Visible Then Exit Sub

        Dim colSel As Integer
        Dim rowKey As String
        Dim foundRow As Integer
        Dim loadStep As Integer

        If isRefreshing = False Then
            isRefreshing = True
            If FlexConti.CurrentCell Is Nothing Then
                isRefreshing = False
                Exit Sub
            End If
            FlexConti.Row = rowIndex

            colSel = FlexConti.Col

            ' Key of the edge row, captured before loading so the view can be put back on it after
            ' rows are added above.
            rowKey = FlexConti.TextMatrix(rowIndex, 0)
            If Direction = StringTable.GetString2(47186) Then
                'VERSO L'ALTO
                If rowIndex <= 0 And Not reachedTop Then
                    loadStep = -50
                    LoadMoreRows(loadStep)

                    ' The edge row moves down by the number of rows added. For example, after 49
                    ' rows are prepended it is found at 49 and the view starts at 48, with one new
                    ' row above it. A missing key falls back to 0.
                    foundRow = FlexConti.FindRow(rowKey, -1, 0, False, False)
                    If foundRow < 0 Then foundRow = 0

                    FlexConti.Row = foundRow - 1
                    FlexConti.TopRow = foundRow - 1

                    FlexConti.Rows(foundRow).Selected = True
                    FlexConti.Focus()
                End If
            Else
                'VERSO IL BASSO
                If rowIndex >= FlexConti.RowCount - 1 And Not reachedBottom Then
                    ' Direction 1 makes LoadMoreRows append up to 50 more records after the last
                    ' row.
                    loadStep = 1
                    LoadMoreRows(loadStep)
                Else
                    Dim nextRow As Integer
                    nextRow = FlexConti.Row + 1
                End If
            End If
            isRefreshing = False
        End If
    End Sub
End Class
End Namespace
