' Account lookup dialog that fills a grid from a table opened through BatchRunner and walked with
' the sx_ calls, and returns the chosen row through AppState. LoadItems reads the search text from
' AppState.CurrentCode and picks a key order: DICODCON for plain text, or CODDIC when the text
' starts with a dot. It seeks the longest matching prefix, appends up to 50 rows and then asks
' LoadMoreRows to insert the rows that come before them. As the user scrolls, RowLeave and
' RowPostPaint detect the grid edges and LoadAtEdge pages in more rows through LoadMoreRows;
' IsLoading blocks re-entry and ReachedTop/ReachedBottom stop paging at the table ends. Enter,
' Escape, double-click and closing by the user all go through ConfirmSelection, which clears the
' shared AppState fields, copies the current row back and hides the form.
Imports QuickMastro.MsgBoxOverrides
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports System.Windows.Forms
Imports Data
Imports AmountTools
Imports ControlTheming
Imports SessionState

Namespace ItemLookup
Friend Class ItemLookupForm

    Public MaxCodeLength As Short
    Public valmD As String
    Public SelectedDescription As String

    Public IsSelectionConfirmed As Boolean

    Public ResultCode As String

    ''' <summary>
    ''' False while InitGrid rebuilds the grid, True once it is set up.
    ''' </summary>
    Private GridReady As Boolean
    Private StartRecordNo As Integer
    Private SavedRecordNo As Integer
    ''' <summary>
    ''' 1 selects the DICODCON order and 2 selects CODDIC. LoadItems, LoadMoreRows and the read loop
    ''' all choose their key order from this value, so it carries the mode from one load to the
    ''' next.
    ''' </summary>
    Private ModoRicerca As Short
    ''' <summary>
    ''' Re-entry guard. While True, RowPostPaint and SelectionChanged do nothing and LoadAtEdge
    ''' returns at once.
    ''' </summary>
    Private IsLoading As Boolean
    ''' <summary>
    ''' Set when a backward skip hits the start of the table. Once True, backward paging returns at
    ''' once until InitGrid or F2/F4 clears it.
    ''' </summary>
    Private ReachedTop As Boolean
    ''' <summary>
    ''' Set when a forward skip hits the end of the table, with the same effect on forward paging as
    ''' ReachedTop has on backward paging.
    ''' </summary>
    Private ReachedBottom As Boolean

    Private SiRiordina As Boolean = False
    Private SiAggiornaSelezione As Boolean = False
    Private UnicoContoRisultato As Boolean

    ''' <summary>
    ''' Index of the row the user last left. Starting at -1 means the first painted row counts as a
    ''' downward move in RowPostPaint.
    ''' </summary>
    Private PosizRigaPiuVecchia As Long = -1

    Private Sub ItemLookupForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated

        If Me.Visible Then
            ' RowCount of 1 means only fixed row 0 exists and there are no data rows. In that case
            ' every open sx table is closed and only focus is set.
            If FlexConti.RowCount = 1 Then
                sx_CloseAll()
                FlexConti.Focus()
            Else
                Dim riga As Integer
                Dim ProchiConti As String = Trim(AppState.CurrentCode)

                If FlexConti.RowCount > 1 Then
                    ' Column 0 is searched for the current code. Row 0 is the fixed row, so only a
                    ' result above 0 counts as a match, and anything else falls back to the first
                    ' data row.
                    riga = FlexConti.FindRow(ProchiConti, -1, 0, False, False)

                    If riga > 0 Then
                        FlexConti.Row = riga
                        FlexConti.RowSel = riga
                        FlexConti.ShowCell(riga, 0)
                    Else
                        FlexConti.Row = 1
                        FlexConti.RowSel = 1
                        FlexConti.ShowCell(1, 0)
                    End If

                    If Me.Visible Then
                        FlexConti.Focus()
                    End If

                End If

            End If
        End If

    End Sub

    Private Sub InitGrid()

        ' The grid is rebuilt from scratch. The shared search fields are reset here so the first
        ' LoadItems starts from empty text and search mode 1.
        GridReady = False

        AppState.LastKeyCode = 0
        AppState.CurrentDescription = "CODCON"
        AppState.CurrentSearchText = ""
        AppState.CurrentVat = ""

        UnicoContoRisultato = False

        IsLoading = False
        ReachedTop = False
        ReachedBottom = False

        ModoRicerca = 1

        'Gestione Flex_Griglia CONTI
        With FlexConti
            .Visible = False

            .MultiSelect = False

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


            .FixedRows = 1

            ' Cleared before Clear and the column setup. LoadItems later sets RowCount back to 1,
            ' keeping row 0 as the fixed row.
            .RowCount = 0   ' vado a zero
            .Cols = 3       ' 2 Colonne più Lock

            .Clear()
            .IsNewTable = True

            .DefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Regular)

            .SetGridStyle = 3
            .ColumnHeadersVisible = True

            .SortRule = System.ComponentModel.ListSortDirection.Ascending

            .AllowUserToOrderColumns = False

            .EditMode = DataGridViewEditMode.EditProgrammatically

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .ClearSelection()


            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ColWidth(0) = 380
            .ColWidth(1) = 180

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft

            .HeaderTextValue(0, "Sottoconto")
            .HeaderTextValue(1, "Piano Conti")

        End With

        FlexConti.Visible = True

        GridReady = True

    End Sub

    Public Sub LoadItems(Optional ByVal FreccePADC_PAGI As String = "0")

        Dim resi As String
        Dim gg As String
        Dim Conta As String
        Dim conto As String
        Dim Sottoconto As String

        Dim xTemp As String

        Dim mbusd As Integer

        Dim Riga As String
        Dim Riga2 As String
        Dim RigheIndietro As String

        Dim XCerca As String
        Dim LenXCerca As Short

        Dim NrRighe As Integer
        Dim NonTrovato As Boolean
        Dim CaricaElenco As Boolean

        Dim ricerca_per_codice As Boolean = False

        IsLoading = True

        ' Only fixed row 0 is kept. Data rows therefore start at 1, and RowCount - 1 is the number
        ' of loaded rows.
        FlexConti.RowCount = 1

        AppState.CurrentDescription = "CODCON"

        ' Devo caricare in grid dei conti che corrispondevano
        ' alla descrizione o codice inserito

        XCerca = Trim(AppState.CurrentCode)

        resi = Space(20)

        ' A leading dot asks for a search by code. For ".1234", xTemp is "1234", and soft seeks in
        ' CODDIC try 1234, 123, 12 and 1 until one hits. That record's first value then becomes
        ' CurrentCode.
        If Len(XCerca) > 0 And Mid(XCerca, 1, 1) = "." Then
            'ricerca per codice sottoconto

            ricerca_per_codice = True

            ' sottrae il primo carattere .
            xTemp = Mid(XCerca + Space(20), 2, Len(XCerca) - 1)

            BatchRunner.OpenSecondFolderPathTable("", True)

            sx_SetOrder(sx_TagArea("CODDIC"))
            sx_SetSoftSeek(-1)

            ' Cleared so that, when no prefix hits, CurrentCode ends up as just "*".
            AppState.CurrentCode = ""

            For mbusd = Len(xTemp) To 1 Step -1

                Sottoconto = Mid(xTemp, 1, mbusd)

                If sx_Seek(Sottoconto) Then
                    AppState.CurrentCode = sx_GetString(31548).Trim()
                    resi = sx_GetString(31592).Trim
                    Exit For
                End If

            Next

            sx_SetSoftSeek(0)

            sx_Close()

            ' The trailing asterisk stays in the text that the prefix loop below starts from. That
            ' loop drops characters from the end until a seek hits.
            AppState.CurrentCode = AppState.CurrentCode + "*"

        End If


        xTemp = ""

        'Seleziono il dbf che mi tornerà tutti i sottoconti corrispondenti
        ' alla ricerca dell'utente
        BatchRunner.OpenSecondFolderPathTable("", True)

        sx_SetOrder(sx_TagArea("DICODCON"))

        XCerca = Trim(AppState.CurrentCode)

        ' Plain text is looked up as a description in DICODCON order, padded or cut to exactly 30
        ' characters. For example, "ROSSI" is followed by 25 spaces.
        If ((AppState.CurrentCode <> "") And (ricerca_per_codice = False)) Then

            ' RIcerca per descrizione

            sx_Select(BatchRunner.SecondFolderPathArea)

            ' Cerca in con IDCO.RIC la descrizione eguale a quella inserita dall'utente
            If sx_Seek(Mid(AppState.CurrentCode + Space(30), 1, 30)) Then

                conto = sx_GetString(31548)

                ' A description hit loads no rows here unless the caller passed "9". Otherwise the
                ' only rows added come from the LoadMoreRows call at the end.
                CaricaElenco = False

                ' memorizzo posizione del codconto
                StartRecordNo = sx_RecNo()

                AppState.CurrentDescription = sx_GetString(31548)
                Conta = sx_GetString(31592)

                AppState.CurrentVat = Conta

            Else

                CaricaElenco = True

            End If
        Else

            ' ModoRicerca changes only in this branch. The description branch keeps the previous
            ' mode, so a mode chosen with F2 or F4 survives the reload.
            If ricerca_per_codice Then
                ModoRicerca = 2
            Else
                ' Uppercase
                AppState.CurrentCode = UCase(Trim(AppState.CurrentCode))

                ModoRicerca = 1
            End If

            CaricaElenco = True

        End If

        ' F2 and F4 pass "9", which forces the list to load even after a description hit.
        If CaricaElenco Or FreccePADC_PAGI = "9" Then

            LenXCerca = Len(AppState.CurrentCode)

            Sottoconto = Space(3)

            NrRighe = 1

            ' StartRecordNo is 1 here, so the read loop below stops once NrRighe reaches 51, which
            ' is after 50 rows.
            StartRecordNo = NrRighe

            If FreccePADC_PAGI = "9" Then

                NonTrovato = False

                ' On the "9" path the seek uses the trimmed code and falls back to the top when it
                ' misses. The prefix loop below still runs afterwards and can move the position
                ' again.
                If Not sx_Seek(Trim(AppState.CurrentCode)) Then NonTrovato = True

                If NonTrovato Then sx_GoTop()

            Else

                If ModoRicerca = 2 Then

                    sx_SetOrder(sx_TagArea("CODDIC"))

                    ' In code order the prefix search starts from at most 11 characters. A
                    ' 14-character text therefore first tries its first 11.
                    If LenXCerca > 11 Then LenXCerca = 11

                Else

                    sx_SetOrder(sx_TagArea("DICODCON"))

                End If

                sx_GoTop()

            End If

            If sx_RecCount() > 0 Then

                While True

                    ' This stops at the longest prefix of CurrentCode that seeks. For
                    ' example "ROSSX" tries ROSSX, then ROSS, and stops there if ROSS matches. If
                    ' no prefix matches, LenXCerca reaches 0 and the read starts from the top.
                    If LenXCerca < 1 Then Exit While

                    AppState.CurrentCode = Mid(AppState.CurrentCode, 1, LenXCerca)

                    If sx_Seek(AppState.CurrentCode) Then
                        Exit While
                    End If

                    LenXCerca = LenXCerca - 1

                End While

            End If

            If LenXCerca = 0 Then

                sx_GoTop()

            End If

            Do While Not sx_Eof()

                xTemp = Space(10)

                If ModoRicerca = 2 Then

                    sx_SetOrder(sx_TagArea("CODDIC"))

                Else

                    sx_SetOrder(sx_TagArea("DICODCON"))

                End If

                Sottoconto = sx_GetString(31548)
                Riga2 = sx_GetString(31548)
                Conta = sx_GetString(31592)

                ' The row text is the first value, 15 spaces, then the second value.
                gg = Sottoconto + Space(15) + Conta

                resi = AppHelpers.NormalizeCode(Riga2)

                ' A code that NormalizeCode changes is only reported. The row is still
                ' added.
                If Trim(resi) <> Trim(Riga2) Then
                    MsgBox(Riga2 & " Incompatibilita'", MsgBoxStyle.Critical, "Ricerca")
                End If

                FlexConti.AddItem(gg, -1)

                ' The first loaded row's code is saved so that FindRow can select it again after
                ' the earlier rows are inserted above it.
                If NrRighe = 1 Then
                    'memorizzo il Sottoconto x reselezionarlo
                    ' al cambio mastro cercato
                    AppState.CurrentCode = Sottoconto
                End If

                NrRighe = NrRighe + 1


                ' Worked example: NrRighe starts at 1 and rises after each row, so the loop exits
                ' after the 50th row, when NrRighe is 51.
                If NrRighe >= StartRecordNo + 50 Then Exit Do

                sx_Skip(1)

                ' At the end of the table, if the grid holds no data rows and a code remains, the
                ' code is cleared and reading restarts from the top. Otherwise the bottom is
                ' marked so forward paging stops.
                If sx_Eof() Then

                    If (FlexConti.RowCount - 1) = 0 And AppState.CurrentCode <> "" Then

                        AppState.CurrentCode = ""

                        sx_GoTop()

                    Else

                        ReachedBottom = True

                    End If

                End If

            Loop

        End If

        sx_Select(BatchRunner.SecondFolderPathArea)

        sx_Close()

        ' IsLoading stays True through LoadMoreRows and the reselection, so repaints and selection
        ' changes cannot start paging while the grid is being filled.
        IsLoading = True

        If FlexConti.RowCount - 1 >= 1 Then
            FlexConti.Row = 1
            FlexConti.RowSel = 1

        End If

        ' RigheIndietro is a String, and "-50" converts to the Integer -50. That makes
        ' LoadMoreRows read backward and insert earlier rows at the top.
        RigheIndietro = -50
        LoadMoreRows(RigheIndietro)

        ' Ricerco in FlexConti il Conto trovato
        Riga = FlexConti.FindRow(Trim(AppState.CurrentCode), -1, 0, False, False)

        ' Se posso ricerco 
        If Riga > 0 Then FlexConti.Row = Riga

        ' Posizionamento sul primo avanti, sempre
        If FlexConti.Row > 1 Then
            ' TopRow is set one row above the selection, so a row before the selected one stays
            ' visible.
            FlexConti.TopRow = FlexConti.Row - 1
        Else
            FlexConti.TopRow = FlexConti.Row
        End If

        IsLoading = False

    End Sub

    Private Sub ConfirmSelection()

        ' All ten shared fields are cleared first, so a caller sees empty values when no data row
        ' is current.
        AppState.CurrentCode = ""
        AppState.CurrentDescription = ""
        AppState.CurrentReference = ""
        AppState.CurrentNote = ""
        AppState.CurrentGroup = ""
        AppState.CurrentBarcode = ""
        AppState.CurrentUnit = ""
        AppState.CurrentVat = ""
        AppState.CurrentLocation = ""
        AppState.CurrentLot = ""

        With FlexConti

            ' Row 0 is the fixed row, so only data rows are returned. Column 0 fills both code and
            ' description, and column 1 fills CurrentVat.
            If .Row > 0 Then
                AppState.CurrentCode = .TextMatrix(.CurrentCell.RowIndex, 0)
                AppState.CurrentDescription = .TextMatrix(.CurrentCell.RowIndex, 0)
                AppState.CurrentVat = .TextMatrix(.CurrentCell.RowIndex, 1)
            End If
        End With

        ' The form is hidden, not closed, so the instance and its grid persist and Activated can
        ' reselect CurrentCode the next time it is shown.
        Me.Hide()

    End Sub

    Private Sub LoadMoreRows(ByVal FreccePADC_PAGI As Integer)

        Dim gg As String
        Dim Conta As String
        Dim codconto As String
        Dim Descrizione As String
        Dim xcertaSelezione As String = ""

        Dim Riga As Integer
        Dim RecNo As Integer
        Dim rifPosizRec As Integer = 0
        Dim rifPosizRicerca As Integer

        Dim PrimaVolta As Boolean

        With FlexConti

            ' When there is no current cell, xcertaSelezione stays empty and the seek below runs
            ' on an empty key.
            If Not .CurrentCell Is Nothing Then

                ' An argument of 1 means forward paging. Any other value, such as -50, means
                ' backward paging.
                If FreccePADC_PAGI = 1 Then
                    ' avanti

                    If ReachedBottom = True Then
                        Exit Sub
                    End If

                    ' Rilevo il Codice Conto
                    xcertaSelezione = Trim(.TextMatrix(.CurrentCell.RowIndex, 0))

                Else

                    If ReachedTop = True Then
                        Exit Sub
                    End If

                    ' Dietro
                    ' Rilevo il Codice Conto
                    xcertaSelezione = Trim(.TextMatrix(.CurrentCell.RowIndex, 0))

                End If

                ' Riga preselezionata
                rifPosizRicerca = .CurrentCell.RowIndex

                .ScrollTrack = True

                rifPosizRec = .TopRow

            End If

        End With


        Riga = 1

        ' The counter restarts at 1 whatever row was current, so the stop tests below depend only
        ' on how many rows were read.
        rifPosizRicerca = 1

        BatchRunner.OpenSecondFolderPathTable("", True)

        If sx_RecCount() > 0 Then

            ' The current row's code is sought in the table's opening order. RecNo and Go then
            ' keep the same record after the switch to the mode's order, so the skips follow that
            ' order.
            If sx_Seek(xcertaSelezione) Then

                RecNo = sx_RecNo()

                ' Selezione una chiave avanti o dietro

                If ModoRicerca = 2 Then
                    sx_SetOrder(sx_TagArea("CODDIC"))
                Else
                    sx_SetOrder(sx_TagArea("DICODCON"))
                End If

                sx_Go(RecNo)

                ' *****************************************************

                PrimaVolta = True

                Do

                    If FreccePADC_PAGI = 1 Then
                        ' +++++++++++++++++
                        sx_Skip(1)

                        If sx_Eof() Then
                            ReachedBottom = True
                            Exit Do
                        End If

                    Else
                        ' -----------------
                        sx_Skip(-1)

                        If sx_Bof() Then
                            ReachedTop = True
                            Exit Do
                        End If

                    End If

                    Conta = sx_GetString(31548)
                    codconto = sx_GetString(31548)
                    Descrizione = sx_GetString(31592)

                    gg = Conta + Space(15) + Descrizione


                    If FreccePADC_PAGI < 0 Then
                        ' Backward rows are inserted at row 1. Each earlier record lands above the
                        ' one inserted before it, so the grid stays in ascending order.
                        FlexConti.AddItem(gg, 1)
                    Else
                        FlexConti.AddItem(gg, -1)
                    End If


                    Riga += 1

                    rifPosizRicerca += 1


                    ' Worked example: the counter starts at 1 and rises after each row. Forward
                    ' with 1 stops at 51, after 50 rows; backward with -50 stops at 50, after 49
                    ' rows.
                    If FreccePADC_PAGI = 1 Then
                        If (rifPosizRicerca - 50) >= Math.Abs(FreccePADC_PAGI) Or ReachedBottom = True Then Exit Do
                    Else
                        If rifPosizRicerca >= Math.Abs(FreccePADC_PAGI) Or ReachedTop = True Then Exit Do
                    End If


                Loop

                ' *****************************************************

            End If

        End If

        ' The table is closed after every page, so the next call repositions by seeking the code
        ' again.
        sx_Select(BatchRunner.SecondFolderPathArea)

        sx_Close()

    End Sub

    Private Sub FlexConti_RowLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexConti.RowLeave
        ' Remembered so that RowPostPaint can tell whether painting moved below the row that was
        ' last left.
        PosizRigaPiuVecchia = e.RowIndex
    End Sub

    Private Sub LoadAtEdge(ByVal riga As Long, Optional ByVal czry As String = "DOWN")

        Dim i, nI2 As Integer
        Dim ContoOk As String
        Dim colonnaMemorizzata As Integer

        If Me.Visible = False Then
            Exit Sub
        End If

        ' RowPostPaint calls this method, so a load already in progress must not start another.
        If IsLoading Then

            Exit Sub
        End If


        IsLoading = True

        With FlexConti

            ' controllo movimento su riga confermata

            If .CurrentCell Is Nothing Then
                ' IsLoading is reset before leaving here. Otherwise it would stay True and block
                ' all later paging.
                IsLoading = False
                Exit Sub
            End If

            .Row = riga

            ' rilevo la colonna su cui ero posizionato
            colonnaMemorizzata = .Col

            ContoOk = .TextMatrix(riga, 0)

            If czry = "UP" Then

                ' A row index below 1 is the fixed row, meaning the top edge has been reached. Up
                ' to 49 earlier rows are inserted above the current ones.
                If riga < 1 And ReachedTop = False Then

                    nI2 = -50

                    LoadMoreRows(nI2)

                    ' Finds where the edge row's code moved after the insert, falling back to row
                    ' 1 when it is not found.
                    i = .FindRow(ContoOk, -1, 0, False, False)

                    If i < 0 Then
                        i = 1
                    End If

                    .Row = i - 1
                    .TopRow = i - 1

                    .Rows.Item(i).Selected = True

                    .Focus()

                End If
            Else

                ' The last data row is RowCount - 1. Reaching it appends the next 50 rows unless
                ' the end of the table has already been hit.
                If (riga >= FlexConti.RowCount - 1) And ReachedBottom = False Then

                    nI2 = 1

                    LoadMoreRows(nI2)

                Else

                    nI2 = FlexConti.Row + 1

                End If

            End If

        End With

        IsLoading = False

    End Sub


    Private Sub FlexConti_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles FlexConti.RowPostPaint

        If IsLoading = False Then

            ' Painting a row below the last one left is treated as downward movement. For example,
            ' after leaving row 48, painting row 50 with RowCount 51 pages down.
            If PosizRigaPiuVecchia < e.RowIndex Then

                If e.RowIndex >= FlexConti.RowCount - 1 Then
                    LoadAtEdge(e.RowIndex, "DOWN")
                End If

            ElseIf e.RowIndex < 1 Then

                If FlexConti.TopRow < 1 Then

                    LoadAtEdge(e.RowIndex, "UP")

                End If

            End If

        End If

    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        AppUtilities.ApplyDefaultTheme(Me, Nothing, Nothing)

        AppHelpers.StyleStatusBar(Me.StatusBar1)

        ' Only the empty grid is built here. Within this class, LoadItems is called only from the
        ' F2 and F4 keys.
        InitGrid()

    End Sub

    Private Sub FlexConti_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FlexConti.SelectionChanged

        If IsLoading = False Then

            If SiAggiornaSelezione Then
                FlexConti.Refresh()
            End If

        End If

    End Sub

    Private Sub ItemLookupForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        ' The grid gets focus so the arrow keys and letter keys act on it from the start.
        FlexConti.Select()

        FlexConti.Focus()

    End Sub

    Private Sub FlexConti_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick

        ' Header clicks have a RowIndex of -1 and are ignored.
        If e.RowIndex >= 0 Then
            ConfirmSelection()
        End If

    End Sub


    Private Sub ItemLookupForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown

        Dim ks As Integer
        Dim Carattere As String

        ks = e.KeyCode
        ' The key is recorded before anything else. Enter and Escape both go through
        ' ConfirmSelection, so LastKeyCode is what tells them apart.
        AppState.LastKeyCode = ks

        Select Case ks
            Case Keys.Enter

                e.SuppressKeyPress = True

                ConfirmSelection()

            Case Keys.Escape

                e.SuppressKeyPress = True

                ConfirmSelection()

            Case Keys.F2

                e.SuppressKeyPress = True


                With FlexConti
                    ' The grid is hidden during the reload. The current row's code becomes the
                    ' text that LoadItems("9") searches from in the new mode.
                    .Visible = False

                    ' Tempo scadenza x Annullare
                    ModoRicerca = 1


                    If .Row > 0 Then

                        AppState.CurrentCode = .TextMatrix(.CurrentCell.RowIndex, 0)

                    End If

                End With


                AppState.LastKeyCode = 0
                AppState.CurrentDescription = "CODCON"

                IsLoading = False
                ReachedTop = False
                ReachedBottom = False

                LoadItems("9")

                FlexConti.Visible = True
                FlexConti.Focus()

            Case Keys.F4

                e.SuppressKeyPress = True

                With FlexConti
                    .Visible = False

                    ' Ricerca per contenuto
                    ModoRicerca = 2


                    If .Row > 0 Then

                        AppState.CurrentCode = .TextMatrix(.CurrentCell.RowIndex, 0)

                    End If

                End With


                AppState.LastKeyCode = 0
                AppState.CurrentDescription = "CODCON"

                IsLoading = False
                ReachedTop = False
                ReachedBottom = False

                LoadItems("9")

                FlexConti.Visible = True
                FlexConti.Focus()


            Case Else

                Dim riga As Integer

                Carattere = Chr(ks)

                ' Only the keys A to Z are handled here. Val of a single letter is 0, so the
                ' search runs on column 1.
                If (ks >= 65 And ks <= 90) Then

                    If Val(Carattere) = 0 Then
                        riga = FlexConti.FindRow(Carattere, -1, 1, False, False)
                    Else
                        riga = FlexConti.FindRow(Carattere, -1, 0, False, False)
                    End If

                    ' Jumps to the found row. Unlike in Activated, a result of 0 is accepted here.
                    If riga >= 0 Then
                        FlexConti.CurrentCell = FlexConti(0, riga)
                    End If

                End If


        End Select

    End Sub

    Private Sub FlexConti_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellContentClick

    End Sub


    Private Sub ItemLookupForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A close by the user is recorded as Escape and still returns the current row. e.Cancel is
        ' not set, so the form closes after ConfirmSelection hides it.
        If e.CloseReason = CloseReason.UserClosing Then
            AppState.LastKeyCode = Keys.Escape
            ConfirmSelection()
        End If
    End Sub

End Class
End Namespace
