' Lists the accounts of a chosen mastro in an 11-column grid and lets the user mark rows by hand,
' by numeric code range or by group membership, keeping the current account code and description
' in SessionState.AppState. The constructor fills the mastro and group combos from Apollo tables.
' cmdMastro_Click then calls Attiva_EVID, which writes the eight MastroFilter prefixes, the group
' type and the starting code into session state before InizializzaMaschera rebuilds the grid from
' those values. Each Apollo read follows the same order: a Data.BatchRunner open call, sx_Select
' of the work area where needed, reads or seeks, then sx_Close. Row marks are stored as text in
' column 0, the marker Chr(255 - 247) versus Chr(1), and the bulk selection routines count them
' into a label.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
Namespace AccountSelection2
Partial Friend Class AccountSelectionForm
	Public StoredCode As Short
	Public ReferenceCode As String
	Public ReferenceDescription As String
	Public CustomerCode As String
	Public CustomerName As String
	Public VatNumber As String
	Public FiscalCode As String
	Public AddressLine As String
	Public ModificaModeratore As Boolean
	Public PaymentTerms As String
	Public BankCode As String
	Public BankName As String
	Public CityName As String
	Public PostalCode As String
	Public ProvinceCode As String
	Public PhoneNumber As String
	Public EmailAddress As String
    ''' <summary>
    ''' When True, KeyDown swallows every key and SelectionChanged skips its repaint; the
    ''' constructor, Attiva_EVID and the end of InizializzaMaschera all set it back to False.
    ''' </summary>
    Dim AvoidAutodimensionamento As Boolean
    Dim AvoidModificaSelTutto As Boolean
    Dim AvoidSelezioneTutto As Boolean
    ''' <summary>
    ''' Set True by Attiva_EVID when it starts loading a mastro into the grid.
    ''' </summary>
    Dim MastroAttivato As Boolean = False
    ''' <summary>
    ''' A selection change forces a grid repaint only while this is True and
    ''' AvoidAutodimensionamento is False.
    ''' </summary>
    Dim AvoidLoadSottocontiRigaBianca As Boolean = False
    ''' <summary>
    ''' InizializzaMaschera resets it to -1 on every reload, and FlexConti_RowLeave overwrites it
    ''' with the index of the row being left.
    ''' </summary>
    Dim nCurRowNumber As Long = -1 'tengo qui traccia dell'ultimo numero di riga che aveva il focus

    ''' <summary>
    ''' The controls are built first, then the mastro and group combos are filled, so comboMastro
    ''' already has its first entry selected when Attiva_EVID later reads its first three
    ''' characters; the grid keeps the layout from the Load handler until a mastro is activated.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        AvoidAutodimensionamento = False
        AvoidModificaSelTutto = False
        AvoidSelezioneTutto = False
        LoadMastro()
        LoadGruppi()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid for the mastro picked in comboMastro. All eight MastroFilter prefixes
    ''' start at "408", then MastroFilter1 is replaced by the first three characters of the combo
    ''' text, so an entry starting "402" gives "402" plus seven "408". The "401" entry added by
    ''' LoadMastro gets its own fixed filter set instead. CurrentGroupType " " lets only type " "
    ''' records through InizializzaMaschera's row test, plus type "C" records while chkFornitori is
    ''' checked, because those are mapped to " " there.
    ''' </summary>
    Private Sub Attiva_EVID()
        MastroAttivato = True
        AvoidAutodimensionamento = False
        AvoidModificaSelTutto = False
        AvoidSelezioneTutto = False
        SessionState.AppState.MastroFilter1 = "408"
        SessionState.AppState.MastroFilter2 = "408"
        SessionState.AppState.MastroFilter3 = "408"
        SessionState.AppState.MastroFilter4 = "408"
        SessionState.AppState.MastroFilter5 = "408"
        SessionState.AppState.MastroFilter6 = "408"
        SessionState.AppState.MastroFilter7 = "408"
        SessionState.AppState.MastroFilter8 = "408"
        SessionState.AppState.CurrentGroupType = " "
        SessionState.AppState.MastroFilter1 = Mid(comboMastro.Text, 1, 3)
        If SessionState.AppState.MastroFilter1 = "401" Then
            SessionState.AppState.MastroFilter1 = "[FILTRO1]"
            SessionState.AppState.MastroFilter2 = "[FILTRO2]"
            SessionState.AppState.MastroFilter3 = "[FILTRO1]"
            SessionState.AppState.MastroFilter4 = "[FILTRO1]"
            SessionState.AppState.MastroFilter5 = "[FILTRO1]"
            SessionState.AppState.MastroFilter6 = "[FILTRO1]"
            SessionState.AppState.MastroFilter7 = "[FILTRO1]"
            SessionState.AppState.MastroFilter8 = "[FILTRO1]"
        End If
        SessionState.AppState.AllMastri = False
        ' AllMastri False makes the prefix filters decide; a seeded code such as "402" has a
        ' trimmed length of 3, not 7, so InizializzaMaschera takes its full-scan branch.
        SessionState.AppState.CurrentCode = SessionState.AppState.MastroFilter1
        InizializzaMaschera()
        FlexConti.Visible = True
        FlexConti.Focus()
    End Sub

    ''' <summary>
    ''' Reloads the mastro list so that type "C" entries appear only while chkFornitori is checked;
    ''' the grid is not rebuilt until cmdMastro is pressed again.
    ''' </summary>
    Private Sub chkFornitori_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFornitori.CheckStateChanged
        Call LoadMastro()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the same mark into column 0 of every row: the marker when chkSelAll is checked,
    ''' Chr(1) when it is cleared. The count is the number of rows marked, so clearing shows 0. With
    ''' fewer than two rows the guard skips the loop and the label shows 0, and the group count
    ''' label is emptied either way.
    ''' </summary>
    Private Sub chkSelAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSelAll.CheckStateChanged
        Dim i As Integer
        Dim star As String

        Dim selTutto As Integer = 0

        ' CheckState 1 is CheckState.Checked.
        If chkSelAll.CheckState = 1 Then
            star = Chr(255 - 247)
        Else
            star = Chr(1)
        End If

        With FlexConti

            If (.RowCount - 1) > 0 Then
                For i = 0 To .RowCount - 1
                    .set_TextMatrix(i, 0, star)
                    If star = Chr(255 - 247) Then selTutto = selTutto + 1
                Next i
            End If
        End With
        Dim o As New QuickMastro.DateFormatter
        labelSelezione.Text = "Elem. selezionati " & o.Format(selTutto, "#,##0")
        labelSelezionati.Text = ""
    End Sub
    ''' <summary>
    ''' While the box is checked, every row whose column 0 does not compare equal to -1 is hidden;
    ''' unchecking passes False for those same rows, so every row becomes visible again, and rows
    ''' that do compare equal are never hidden.
    ''' </summary>
    Private Sub chkSoloSelezionati_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSoloSelezionati.CheckStateChanged
        Dim BooVisibile As Boolean
        Dim i As Integer
        BooVisibile = False
        If chkSoloSelezionati.CheckState = 1 Then
            BooVisibile = True
        End If
        With FlexConti
            For i = 0 To .RowCount - 1
                If .get_TextMatrix(i, 0) = -1 Then
                    .set_RowHidden(i, False)
                Else
                    .set_RowHidden(i, BooVisibile)
                End If
            Next i
        End With

    End Sub
    ''' <summary>
    ''' Empties CurrentCode, then closes; Primanota11_FormClosing still runs on the way out and
    ''' applies its own handling for a user close.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        SessionState.AppState.CurrentCode = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Looks for the first row matching the typed text, trying txtFiltro against the description in
    ''' column 2 first. When that yields no row, it tries txtFiltroPIVA against column 4 and then
    ''' column 9. Each attempt selects cell (0, 0), hides the grid, sorts ascending on the searched
    ''' column, calls FindRow on it and shows the grid again. A hit scrolls to the row and makes it
    ''' current; a miss shows a message.
    ''' </summary>
    Private Sub cmdFiltro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFiltro.Click
        Dim n As String
        Dim Num_Rig As Integer
        Dim corr As String
        corr = Trim(txtFiltro.Text)
        Num_Rig = -1
        ' The message grid built in the Load handler has a single column, so the search does
        ' nothing until InizializzaMaschera has set up the 11-column layout.
        If FlexConti.ColumCount < 9 Then Exit Sub
        If corr <> "" And FlexConti.RowCount > 0 Then
            If FlexConti.Visible = True Then
                With FlexConti
                    .ColSel = 2
                    .Col = 2
                    .RowSel = 0
                    .Row = 0
                    .Visible = False
                    ' The sort runs before the lookup, so the row number returned refers to the
                    ' newly sorted order, and that order is left in place afterwards.
                    .Sort_Manuale({2}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    Num_Rig = .FindRow(corr, -1, 2, False, False)
                    .Visible = True
                End With
                If Num_Rig >= 0 Then
                    FlexConti.Row = Num_Rig
                    FlexConti.TopRow = Num_Rig
                    FlexConti.CurrentCell = FlexConti(0, Num_Rig)
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox("Rigiche...........non c'è nessun codice corrispondente....prego", MsgBoxStyle.Information, "Attenzione....")
                End If
            End If
        End If
        ' Num_Rig is still -1 here when txtFiltro was empty or its lookup missed, and only then
        ' does the VAT number search run; it also needs at least two grid rows.
        If Num_Rig <= 0 And n = "" And (FlexConti.RowCount - 1) > 0 Then
            If FlexConti.Visible = True Then
                corr = Trim(txtFiltroPIVA.Text)
                If corr <> "" Then
                    ' prima ricerca per partita iva
                    With FlexConti
                        .ColSel = 4
                        .Col = 4
                        .RowSel = 0
                        .Row = 0
                        .Visible = False
                        .Sort_Manuale({4}, System.ComponentModel.ListSortDirection.Ascending, 0)
                        Num_Rig = .FindRow(corr, -1, 4, False, False)
                        .Visible = True
                    End With
                    If Num_Rig >= 0 Then
                        FlexConti.Row = Num_Rig
                        FlexConti.TopRow = Num_Rig
                        FlexConti.CurrentCell = FlexConti(0, Num_Rig)
                    Else
                        ' se non la trovo fa la ricerca come recapito elettronico
                        With FlexConti
                            ' Column 9 is the same column the F5 key sorts on.
                            .ColSel = 9
                            .Col = 9
                            .RowSel = 0
                            .Row = 0
                            .Visible = False
                            .Sort_Manuale({9}, System.ComponentModel.ListSortDirection.Ascending, 0)
                            Num_Rig = .FindRow(corr, -1, 9, False, False)
                            .Visible = True
                        End With
                        If Num_Rig >= 0 Then
                            FlexConti.Row = Num_Rig
                            FlexConti.TopRow = Num_Rig
                            FlexConti.CurrentCell = FlexConti(0, Num_Rig)
                        Else
                            If corr <> "" Then QuickMastro.MsgBoxOverrides.MsgBox("Rigiche...........non c'è nessun codice corrispondente....prego", MsgBoxStyle.Information, "Attenzione....")
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the selected mastro, applies any filter text, then sorts by code in column 1 and moves
    ''' TopRow and Row to the last row, so the row the filter picked is not the one left current.
    ''' Both code range boxes are then prefilled with the mastro's three-character prefix and a
    ''' fixed suffix for cmdSelNumerico.
    ''' </summary>
    Private Sub cmdMastro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMastro.Click
        Attiva_EVID()
        cmdFiltro_Click(cmdFiltro, New System.EventArgs())
        With FlexConti
            .ColSel = 1
            .Col = 1
            .RowSel = 0
            .Row = 0
            .Visible = False
            .Sort_Manuale({1}, System.ComponentModel.ListSortDirection.Ascending, 0)
            .Visible = True
            .TopRow = .RowCount - 1
            .Row = .RowCount - 1
        End With
        txtCod1.Text = Mid(comboMastro.Text, 1, 3) & "[SUFFISSO]"
        txtCod2.Text = Mid(comboMastro.Text, 1, 3) & "[SUFFISSO]"
        labelSelezionati.Text = ""
    End Sub
    ''' <summary>
    ''' The group text is uppercased and padded or cut to exactly 15 characters, the width
    ''' SelezionaGruppo uses for the group part of its seek key; " abc " becomes "ABC" followed by
    ''' 12 spaces. An empty combo shows a message instead.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        If Trim(cmbGruppo.Text) <> "" Then
            cmbGruppo.Text = Mid(Trim(UCase(cmbGruppo.Text)) & Space(15), 1, 15)
            SelezionaGruppo()
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("[MESSAGGIO GRUPPO]", MsgBoxStyle.Information, "[TITOLO]")
        End If
    End Sub
    ''' <summary>
    ''' Marks each grid row whose account belongs to the group in cmbGruppo. The seek key is the
    ''' group padded to 15 characters followed by the column 1 code padded or cut to 7, so group
    ''' "ABC" and code "40201" give "ABC", 12 spaces, "40201" and 2 spaces. A non-zero sx_Seek
    ''' result marks the row and anything else resets it to Chr(1), so marks from earlier selections
    ''' are replaced.
    ''' </summary>
    Private Sub SelezionaGruppo()
        Dim codice As Object
        Dim riga As Object
        Dim gruppo As Object
        Dim selTutto As Integer = 0
        Dim primaRiga As Integer = 0
        Dim o As QuickMastro.DateFormatter
        ' With fewer than two rows no table is opened or closed and the count stays 0.
        If (FlexConti.RowCount - 1) > 0 Then
            gruppo = Mid(Trim(cmbGruppo.Text) & Space(15), 1, 15)
            Data.BatchRunner.RunSecondaryIndexedBatch("", True)
            With FlexConti
                riga = 0
                ' Do...Loop Until runs the body before its test, which is why the row-count guard
                ' above is needed.
                Do
                    codice = Mid(FlexConti.get_TextMatrix(riga, 1) & Space(7), 1, 7)
                    If Apollo.ApolloAPI.sx_Seek(gruppo + codice) <> 0 Then
                        .set_TextMatrix(riga, 0, Chr(255 - 247))
                        selTutto = selTutto + 1
                        If primaRiga = 0 Then primaRiga = riga
                    Else
                        .set_TextMatrix(riga, 0, Chr(1))
                    End If
                    riga = riga + 1
                Loop Until riga > .RowCount - 1
                ' With no matches the grid position is left where it was.
                If selTutto > 0 Then
                    .TopRow = primaRiga
                    .Row = primaRiga
                End If
            End With
            ' sx_Close is reached only inside the guard, paired with the open call above it.
            Apollo.ApolloAPI.sx_Close()
        End If
        o = New QuickMastro.DateFormatter
        labelSelezionati.Text = "[SELEZIONATI]" & o.Format(selTutto, "#,##0")
    End Sub
    Private Sub cmdSalva_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSalva.Click
        ChiudiSelezione()
    End Sub
    ''' <summary>
    ''' Marks rows whose column 1 code, read as a number, lies in the inclusive range txtCod1 to
    ''' txtCod2 and resets every other row to Chr(1). Bounds 402001 and 402050 mark codes 402001
    ''' through 402050 and reset "402051". If either bound is 0, which Val gives for empty text or
    ''' text without leading digits, or the first bound exceeds the second, nothing is marked or
    ''' scrolled and the label shows 0.
    ''' </summary>
    Private Sub cmdSelNumerico_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelNumerico.Click
        Dim mClie1 As String
        Dim mClie2 As String
        Dim vCodClie As Integer
        Dim mFlag As Boolean

        Dim i As Integer

        mClie1 = txtCod1.Text
        mClie2 = txtCod2.Text
        mFlag = True

        Dim num_elementi As Integer = 0
        Dim selTutto As Integer = 0

        Dim lCodUscitaNumeric As Integer
        Dim lCodUscita2Numeric As Integer

        lCodUscitaNumeric = Val(mClie1)
        lCodUscita2Numeric = Val(mClie2)
        If lCodUscitaNumeric > lCodUscita2Numeric Then
            mFlag = False
        End If
        If lCodUscitaNumeric = 0 Or lCodUscita2Numeric = 0 Then
            mFlag = False
        End If
        If mFlag = True Then
            With FlexConti
                For i = 0 To .Rows.Count - 1
                    vCodClie = Val(Trim(.get_TextMatrix(i, 1)))
                    If vCodClie >= lCodUscitaNumeric And vCodClie <= lCodUscita2Numeric Then
                        .set_TextMatrix(i, 0, Chr(255 - 247))
                        selTutto = selTutto + 1
                        If num_elementi = 0 Then
                            num_elementi = i
                        End If
                    Else
                        .set_TextMatrix(i, 0, Chr(1))
                    End If
                Next i

                'Sposto i selezionati in alto
                num_elementi = num_elementi + 17
                ' The cursor goes 17 rows past the first match, clamped to the last row, before
                ' ShowCell; a first match on row 40 lands on row 57, or on row 49 in a 50-row
                ' grid.
                If num_elementi > .Rows.Count - 1 Then num_elementi = .Rows.Count - 1
                .Row = num_elementi
                .RowSel = num_elementi
                .ShowCell(num_elementi, 0)
            End With
        End If
        Dim o As New QuickMastro.DateFormatter
        labelSelezione.Text = "Elem. selezionati " & o.Format(selTutto, "#,##0")
        labelSelezionati.Text = ""

        Exit Sub
    End Sub
    ''' <summary>
    ''' Each activation resizes the form, then puts the cursor on the row whose column 1 matches
    ''' SessionState.AppState.CurrentCode, falling back to row 1. A grid with a single row is left
    ''' alone after resizing. Only a result above 0 counts as found, so a match on row 0 also falls
    ''' back to row 1.
    ''' </summary>
    Private Sub Primanota11_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        SetPos()
        If FlexConti.Rows.Count = 1 Then Exit Sub
        Dim codice As String
        Dim Num_Rig As Integer
        codice = Trim(SessionState.AppState.CurrentCode)
        Num_Rig = FlexConti.FindRow(codice, -1, 1, False, False)
        If Num_Rig > 0 Then
            FlexConti.Row = Num_Rig
            FlexConti.RowSel = Num_Rig
            FlexConti.ShowCell(Num_Rig, 0)

        Else
            FlexConti.Row = 1
            FlexConti.RowSel = 1
            FlexConti.ShowCell(1, 0)
        End If
        FlexConti.Focus()
    End Sub

    ''' <summary>
    ''' Sizes the form to the main screen less 60 pixels of height and 40 of width, with the width
    ''' capped at 1280; a 1920 by 1080 screen gives 1280 by 1020.
    ''' </summary>
    Private Sub SetPos()
        Me.Height = (SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60)
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        If Me.Width > 1280 Then Me.Width = 1280
        Dim rect As System.Drawing.Rectangle
        rect = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' Rebuilds comboMastro from the table opened by OpenReportOutputTextTable. The fixed "401
    ''' CLIENTI" entry always comes first; after it, each record of type " " is added, and type "C"
    ''' records are added only while chkFornitori is checked. Each added entry is the code, two
    ''' spaces, the description padded or cut to 30 characters, two spaces and the type, so
    ''' Attiva_EVID can take the mastro code from the first three characters. Selecting index 0
    ''' always picks the fixed entry.
    ''' </summary>
    Private Sub LoadMastro()
        Dim sSql As Object
        Dim sFatt As Object
        Dim numberclie As Object
        comboMastro.Items.Clear()
        Data.BatchRunner.OpenReportOutputTextTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        comboMastro.Items.Add("401" & Space(2) & "CLIENTI" & Space(2) & " ")
        Do While Apollo.ApolloAPI.sx_Eof = False
            numberclie = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoMastroCodice)
            sSql = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoMastroDescrizione).Trim()
            sFatt = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoMastroTipo)
            Dim Mostra As Boolean = False
            If chkFornitori.Checked And sFatt = "C" Then Mostra = True
            If sFatt = " " Then Mostra = True
            If Mostra Then
                comboMastro.Items.Add(numberclie + Space(2) + Mid(sSql + Space(30), 1, 30) + Space(2) + sFatt)
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
        If comboMastro.Items.Count > 0 Then comboMastro.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Fills cmbGruppo with group values, adding a value only when it differs from the previous
    ''' record's, so only runs of equal neighbours collapse: read order A, A, B, A gives A, B, A.
    ''' The list is free of repeats only when the batch returns records grouped by this field.
    ''' </summary>
    Private Sub LoadGruppi()
        Dim GruppoAppo As String
        Dim stringa As String
        cmbGruppo.Items.Clear()
        GruppoAppo = ""
        Data.BatchRunner.RunSecondaryIndexedBatch("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof = False
            stringa = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoGruppo)
            If stringa <> GruppoAppo Then
                cmbGruppo.Items.Add(stringa)
                GruppoAppo = stringa
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
    End Sub
    ''' <summary>
    ''' Rebuilds FlexConti as an 11-column grid. Depending on CurrentCode, it either reads a single
    ''' account or scans every record of the tertiary table, collecting one text line for each
    ''' account that passes the group type and prefix filters. It then adds all the lines at once
    ''' and looks for CurrentCode in column 1. The progress panel is shown and the grid hidden until
    ''' the end.
    ''' </summary>
    Private Sub InizializzaMaschera()
        nCurRowNumber = -1
        PanelProgressBar.Visible = True
        Me.Refresh()
        SessionState.AppState.LastKeyCode = 0
        SessionState.AppState.CurrentDescription = ""
        Dim Num_Rig, campo As Integer
        Dim codice, recapito_elettronico, tipoApp, ContoDescrizione As String
        Dim llGlobal As Integer
        Dim PartitaIva, CodicePartita, tipoSottoconto, codicereperire, tipoMastro, CodiceC2 As String
        Dim arraygson As List(Of String)
        Dim newsaldo As Double
        Dim senzaFiltro As Boolean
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
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            .SetGridStyle = 3
            .ColumnHeadersVisible = True
            .SortRule = ComponentModel.ListSortDirection.Ascending
            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .set_ColDataType(0, GetType(System.Boolean))
            .set_ColWidth(0, 25)
            .set_ColWidth(1, 70)
            .set_ColWidth(2, 350)
            .set_ColWidth(3, 90)
            .set_ColWidth(4, 150)
            .set_ColWidth(5, 90)
            .set_ColWidth(6, 20)
            .set_ColWidth(7, 20)
            .set_ColWidth(8, 20)
            .set_ColWidth(9, 110)
            .set_ColWidth(10, 250)
            ' Columns 3 and 5 to 8 are hidden; of the visible ones, 1, 2, 4 and 9 are used by the
            ' key sorts and the filter search.
            .set_ColHidden(3, True)
            .set_ColHidden(5, True)
            .set_ColHidden(6, True)
            .set_ColHidden(7, True)
            .set_ColHidden(8, True)
            .HeaderTextValue(0, "Sel.")
            .HeaderTextValue(1, "Cod. cliente")
            .HeaderTextValue(2, "Descrizione cliente")
            .HeaderTextValue(3, "")
            .HeaderTextValue(4, "Partita IVA")
            .HeaderTextValue(5, "")
            .HeaderTextValue(9, "indirizzo e-mail")
            .HeaderTextValue(10, "Codice sdi")
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
        End With
        arraygson = New List(Of String)
        SessionState.AppState.CurrentDescription = ""
        CodiceC2 = ""
        Data.BatchRunner.OpenReportTertiaryTable("", True)
        ' A CurrentCode with a positive numeric value is sought directly. Only a 7-character code
        ' whose mastro type equals CurrentGroupType and that passes the prefix filters takes the
        ' single-record branch with senzaFiltro False. Every other case sets senzaFiltro True and
        ' falls through to the full scan below.
        If Val(SessionState.AppState.CurrentCode) > 0 Then
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            If Apollo.ApolloAPI.sx_Seek(SessionState.AppState.CurrentCode) <> 0 Then
                tipoMastro = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoClienteMastro)
            Else
                ' A code that is not found is treated as mastro "401".
                tipoMastro = "401"
            End If
            ' With chkFornitori checked, a type "C" account is handled like type " ", the same
            ' mapping the scan applies to each record.
            If Me.chkFornitori.CheckState = System.Windows.Forms.CheckState.Checked Then If tipoMastro = "C" Then tipoMastro = " "
            If Len(Trim(SessionState.AppState.CurrentCode)) = 7 And tipoMastro = SessionState.AppState.CurrentGroupType Then
                codicereperire = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoClienteCodice)
                ' Each MastroFilterN is compared with the same number of leading characters of the
                ' code, so filter "402" accepts "4020015" but not "4030015"; AllMastri True
                ' accepts any code.
                If SessionState.AppState.AllMastri Or
                    SessionState.AppState.MastroFilter1 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter1)) Or
                    SessionState.AppState.MastroFilter2 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter2)) Or
                    SessionState.AppState.MastroFilter3 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter3)) Or
                    SessionState.AppState.MastroFilter4 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter4)) Or
                    SessionState.AppState.MastroFilter5 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter5)) Or
                    SessionState.AppState.MastroFilter6 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter6)) Or
                    SessionState.AppState.MastroFilter7 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter7)) Or
                    SessionState.AppState.MastroFilter8 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter8)) Then
                    senzaFiltro = False
                    SessionState.AppState.CurrentDescription = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoClienteDescrizione)
                    SessionState.AppState.CurrentCode = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoClienteCodice)
                    tipoSottoconto = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoClienteMastro)
                    ' Both numeric fields are stored as text through Str, which puts a leading
                    ' space before a positive number.
                    SessionState.AppState.CurrentAmount = Str(Apollo.ApolloAPI.sx_GetDouble(Data.BatchRunner.CampoClienteValore1))
                    SessionState.AppState.CurrentBarcode = Str(Apollo.ApolloAPI.sx_GetDouble(Data.BatchRunner.CampoClienteValore2))
                    SessionState.AppState.CurrentGroupType = tipoSottoconto

                    If SessionState.AppState.AllMastri Or
                        SessionState.AppState.MastroFilter1 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter1)) Or
                        SessionState.AppState.MastroFilter2 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter2)) Or
                        SessionState.AppState.MastroFilter3 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter3)) Or
                        SessionState.AppState.MastroFilter4 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter4)) Or
                        SessionState.AppState.MastroFilter5 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter5)) Or
                        SessionState.AppState.MastroFilter6 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter6)) Or
                        SessionState.AppState.MastroFilter7 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter7)) Or
                        SessionState.AppState.MastroFilter8 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter8)) Then
                        ' For types " " and "C" the matching ThirdCursor2 record supplies
                        ' CurrentReference; this branch opens and closes that table itself.
                        If tipoSottoconto = " " Or tipoSottoconto = "C" Then
                            Data.BatchRunner.RunOrderedPageBatch("", True)
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                            Call Apollo.ApolloAPI.sx_Seek(codicereperire)
                            If Apollo.ApolloAPI.sx_Found Then
                                SessionState.AppState.CurrentReference = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoCodiceC2)
                                CodicePartita = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoCodicePartita)
                                PartitaIva = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoPartitaIva)
                            End If
                            Apollo.ApolloAPI.sx_Close()
                        End If

                    End If
                Else
                    senzaFiltro = True
                End If
            Else
                senzaFiltro = True
            End If
        Else
            ' A code with no positive numeric value is only trimmed and uppercased here; it is
            ' matched against the grid after loading.
            SessionState.AppState.CurrentCode = UCase(Trim(SessionState.AppState.CurrentCode))
            senzaFiltro = True
        End If

        If senzaFiltro Then
            'senza filtro
            Data.BatchRunner.RunOrderedPageBatch("", True)
            codicereperire = Space(3)

            ' Records are visited by number, starting at 1 and stepping by 1, until sx_Eof reports
            ' the end.
            llGlobal = 1
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Go(llGlobal)
            Dim contatore As Integer = 0
            Do While Not Apollo.ApolloAPI.sx_Eof

                CodiceC2 = Space(10)

                ' The Seek further down switches the work area to ThirdCursor2, so the tertiary
                ' area is selected again before each read and before each sx_Go.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                codicereperire = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoClienteCodice)
                ContoDescrizione = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoClienteDescrizione)
                tipoMastro = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoClienteMastro)
                Dim importo1 As String = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoImporto1)
                Dim importo2 As String = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoImporto2)
                Dim importo3 As String = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoImporto3)
                Dim importo4 As String = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoImporto4)
                tipoApp = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoClienteMastro)
                Dim valore1 As String = Str(Apollo.ApolloAPI.sx_GetDouble(Data.BatchRunner.CampoClienteValore1))
                Dim valore2 As String = Str(Apollo.ApolloAPI.sx_GetDouble(Data.BatchRunner.CampoClienteValore2))
                ' The four lookup fields are emptied for every record, so values from the previous
                ' account are not carried into a row whose ThirdCursor2 seek fails.
                CodiceC2 = ""
                CodicePartita = ""
                PartitaIva = ""
                recapito_elettronico = ""
                If Me.chkFornitori.CheckState = System.Windows.Forms.CheckState.Checked Then If tipoMastro = "C" Then tipoMastro = " "
                contatore = contatore + 1
                ' The panel is repainted once every 31 records: the counter reaches 31, passes the
                ' test and restarts at 0.
                If contatore > 30 Then
                    contatore = 0
                    PanelProgressBar.Refresh()
                End If
                Dim formatter As New QuickMastro.DateFormatter

                ' A record becomes a row only if its mapped type equals CurrentGroupType and its
                ' code passes AllMastri or one of the eight prefix filters; after Attiva_EVID,
                ' that means type " " accounts under the chosen prefix.
                If SessionState.AppState.CurrentGroupType = tipoMastro And (SessionState.AppState.AllMastri Or
                    SessionState.AppState.MastroFilter1 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter1)) Or
                    SessionState.AppState.MastroFilter2 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter2)) Or
                    SessionState.AppState.MastroFilter3 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter3)) Or
                    SessionState.AppState.MastroFilter4 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter4)) Or
                    SessionState.AppState.MastroFilter5 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter5)) Or
                    SessionState.AppState.MastroFilter6 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter6)) Or
                    SessionState.AppState.MastroFilter7 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter7)) Or
                    SessionState.AppState.MastroFilter8 = Mid(codicereperire, 1, Len(SessionState.AppState.MastroFilter8))) Then

                    If tipoMastro = " " Or tipoMastro = "C" Then
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                        If Apollo.ApolloAPI.sx_Seek(codicereperire) <> 0 Then
                            CodiceC2 = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoCodiceC2)
                            CodicePartita = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoCodicePartita)
                            PartitaIva = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoPartitaIva)
                            recapito_elettronico = Apollo.ApolloAPI.sx_GetString(Data.BatchRunner.CampoRecapitoElettronico)
                        End If
                    End If
                    ' The balance is importo1 + importo3 minus (importo2 + importo4); with 100,
                    ' 50, 30 and 20 it is 130 minus 70, which is 60.
                    newsaldo = Val(importo1) + Val(importo3) - (Val(importo2) + Val(importo4))
                    ' The order of fields in this line must match the column layout configured
                    ' above, because AddItems receives these strings directly.
                    Dim rigaGriglia As String = "[INIZIO]" & codicereperire & "[SEP]" & ContoDescrizione & "[SEP]" & formatter.Format(newsaldo, "[FORMATO]") & "[SEP]" & PartitaIva & "[SEP]" & CodiceC2 & "[SEP]" & tipoApp & "[SEP]" & valore1 & "[SEP]" & valore2 & "[SEP]" & CodicePartita & "[SEP]" & recapito_elettronico
                    ' Accounts whose trimmed description equals the fixed excluded text are left
                    ' out.
                    If Trim(ContoDescrizione) <> Trim("[ESCLUSO]") Then arraygson.Add(rigaGriglia)
                End If

                llGlobal = llGlobal + 1
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                Apollo.ApolloAPI.sx_Go(llGlobal)
            Loop

            ' ThirdCursor2 is closed only when the scan ran; the tertiary area is closed in both
            ' cases.
            Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
            Apollo.ApolloAPI.sx_Close()
        End If
        Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_Close()

        ' Auto-sizing is switched off before the bulk add; when no lines were collected, the grid
        ' keeps only its headers.
        If arraygson.Count > 0 Then
            FlexConti.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            FlexConti.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            FlexConti.AddItems(arraygson, -1)
        End If

        ' Looks for CurrentCode in column 1, dropping its last character after each miss: "ABC"
        ' tries "ABC", then "AB", then "A", and gives up with -1. A hit replaces CurrentCode with
        ' the full code in that row. Only results above 0 count, so a match on row 0 is not taken.
        If Val(SessionState.AppState.CurrentCode) = 0 Then
            codice = SessionState.AppState.CurrentCode
            campo = Len(SessionState.AppState.CurrentCode)
            Do
                Num_Rig = FlexConti.FindRow(codice, -1, 1, False, False)
                If Num_Rig > 0 Then
                    FlexConti.Row = Num_Rig
                    FlexConti.Col = 1
                    SessionState.AppState.CurrentCode = FlexConti.Text
                    Exit Do
                End If
                campo = campo - 1
                If campo <= 0 Then
                    Num_Rig = -1
                    Exit Do
                End If
                codice = Mid(SessionState.AppState.CurrentCode, 1, campo)
            Loop
        Else
            ' The numeric case runs the same shortening search, but only when the grid has at
            ' least two rows; otherwise nothing is matched.
            If (FlexConti.Rows.Count - 1) > 0 Then
                codice = SessionState.AppState.CurrentCode
                campo = Len(SessionState.AppState.CurrentCode)
                Do
                    Num_Rig = FlexConti.FindRow(codice, -1, 1, False, False)
                    If Num_Rig > 0 Then
                        FlexConti.Row = Num_Rig
                        FlexConti.Col = 1
                        SessionState.AppState.CurrentCode = FlexConti.Text
                        Exit Do
                    End If
                    campo = campo - 1
                    If campo <= 0 Then
                        Num_Rig = -1
                        Exit Do
                    End If
                    codice = Mid(SessionState.AppState.CurrentCode, 1, campo)
                Loop
            Else
                Num_Rig = -1
            End If

        End If

        PanelProgressBar.Visible = False
        FlexConti.Visible = True

        ' Only the single-record branch copies the code and description from the found row back
        ' into session state and scrolls to it; after a full scan, such as a load started by
        ' Attiva_EVID with a three-character code, the grid is shown without this step.
        If Num_Rig > 0 And Not senzaFiltro Then
            FlexConti.Row = Num_Rig
            FlexConti.Col = 1
            SessionState.AppState.CurrentCode = FlexConti.Text
            FlexConti.Row = Num_Rig
            FlexConti.Col = 2
            SessionState.AppState.CurrentDescription = FlexConti.Text
            FlexConti.Row = Num_Rig
            FlexConti.RowSel = Num_Rig
            FlexConti.ShowCell(Num_Rig, 0)
            FlexConti.Refresh()
        End If
        AvoidAutodimensionamento = False
    End Sub

    ''' <summary>
    ''' Editing is cancelled for every column except 0, so the mark column is the only one the user
    ''' can change.
    ''' </summary>
    Private Sub FlexConti_CellBeginEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        eventArgs.Cancel = True
        If eventArgs.ColumnIndex = 0 Then eventArgs.Cancel = False
    End Sub
    ''' <summary>
    ''' Empties the session fields that describe the current account, then sets CurrentCode to "XXX"
    ''' and hides the form instead of closing it; cmdSalva, F10 and a user close all end here.
    ''' </summary>
    Private Sub ChiudiSelezione()
        SessionState.AppState.CurrentCode = ""
        SessionState.AppState.CurrentDescription = ""
        SessionState.AppState.CurrentReference = ""
        SessionState.AppState.CurrentGroupType = ""
        SessionState.AppState.CurrentAmount = ""
        SessionState.AppState.CurrentBarcode = ""
        SessionState.AppState.CurrentCode = "XXX"
        Me.Visible = False
    End Sub
    ''' <summary>
    ''' Handles keys at form level: F10 (121) leaves through ChiudiSelezione, Escape empties
    ''' CurrentCode and closes, and F2, F4, F5 and F6 sort the grid on columns 1, 2, 9 and 4. A
    ''' letter key jumps to a row matching that letter. Every key that gets past the
    ''' AvoidAutodimensionamento check is first recorded in LastKeyCode.
    ''' </summary>
    Private Sub Primanota11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 keeps only the modifier bits, so Shift+A gives 1, Ctrl+A
        ' gives 2 and Alt+A gives 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If AvoidAutodimensionamento = True Then
            eventArgs.SuppressKeyPress = True
            Exit Sub
        End If

        SessionState.AppState.LastKeyCode = KeyCode
        Dim n As Object
        Dim KeyAscii As Object

        Select Case KeyCode
            Case 121
                ChiudiSelezione()
                Exit Sub
            Case System.Windows.Forms.Keys.Escape  'Exit
                SessionState.AppState.CurrentCode = ""
                Me.Close()
                Exit Sub
                'ORDINA PER CLIENTE = 1
            Case 113
                With FlexConti
                    .ColSel = 1
                    .Col = 1
                    .RowSel = 0
                    .Row = 0
                    .Sort_Manuale({1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With
                Exit Sub
                'ORDINA PER DESCRIZIONE = 2
            Case 115
                With FlexConti
                    .ColSel = 2
                    .Col = 2
                    .RowSel = 0
                    .Row = 0
                    .Sort_Manuale({2}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With
                Exit Sub
            ' F5 sorts on column 9, the last column the filter search falls back to.
            Case 116
                With FlexConti
                    .ColSel = 9
                    .Col = 9
                    .RowSel = 0
                    .Row = 0
                    .Sort_Manuale({9}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With
                Exit Sub
                'ORDINA PER PARTITA IVA = 4
            Case 117
                With FlexConti
                    .ColSel = 4
                    .Col = 4
                    .RowSel = 0
                    .Row = 0
                    .Sort_Manuale({4}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With
                Exit Sub
            ' F3, F7, F8 and F9 do nothing here.
            Case 114
            Case 118
            Case 119
            Case 120
        End Select
        ' For a letter, Chr gives the letter itself and Val of it is 0, so the search runs on
        ' column 1; pressing B looks for "B" there, and only a row above 0 is jumped to.
        KeyAscii = Chr(KeyCode)
        ' Only the letter key codes 65–90 search; 97–122 are the numeric keypad and F1–F11.
        If KeyCode >= 65 And KeyCode <= 90 Then
            If Val(KeyAscii) = 0 Then
                n = FlexConti.FindRow(KeyAscii, -1, 1, False, False)
            Else
                n = FlexConti.FindRow(KeyAscii, -1, 0, False, False)
            End If
            If n > 0 Then
                FlexConti.Row = n
                FlexConti.RowSel = n
                FlexConti.ShowCell(n, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A user close records key code 27, the value of Keys.Escape, and runs ChiudiSelezione; the
    ''' cancel flag is written back unchanged, so the close is never stopped here.
    ''' </summary>
    Private Sub Primanota11_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        Select Case UnloadMode
            Case System.Windows.Forms.CloseReason.UserClosing
                SessionState.AppState.LastKeyCode = 27
                ChiudiSelezione()
        End Select
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Normalises the text to the number Val reads from it: " 0402abc" becomes "402", and empty or
    ''' non-numeric text becomes "0", which cmdSelNumerico treats as no range.
    ''' </summary>
    Private Sub txtCod1_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCod1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Consegna As Object
        Consegna = Str(Val(Trim(txtCod1.Text)))
        txtCod1.Text = Trim(Consegna)
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Same normalisation for the upper bound of the code range.
    ''' </summary>
    Private Sub txtCod2_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCod2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Consegna As Object
        Consegna = Str(Val(Trim(txtCod2.Text)))
        txtCod2.Text = Trim(Consegna)
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Filling the description filter empties the VAT filter, so cmdFiltro_Click normally has text
    ''' in only one of the two boxes.
    ''' </summary>
    Private Sub txtFiltro_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFiltro.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Consegna As Object
        Consegna = Trim(txtFiltro.Text)
        If Consegna <> "" Then txtFiltroPIVA.Text = ""
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Filling the VAT filter empties the description filter, mirroring txtFiltro_Validating.
    ''' </summary>
    Private Sub txtFiltroPIVA_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtFiltroPIVA.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Consegna As Object
        Consegna = Trim(txtFiltroPIVA.Text)
        If Consegna <> "" Then txtFiltro.Text = ""
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub FlexConti_RowLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.RowLeave
        nCurRowNumber = eventArgs.RowIndex
    End Sub

    ''' <summary>
    ''' Repaints the grid on a selection change only while AvoidLoadSottocontiRigaBianca is True and
    ''' AvoidAutodimensionamento is False.
    ''' </summary>
    Private Sub FlexConti_SelectionChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexConti.SelectionChanged
        If Not AvoidAutodimensionamento Then
            If AvoidLoadSottocontiRigaBianca Then
                FlexConti.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a one-column grid in a 12-point font with a message on its third row.
    ''' InizializzaMaschera replaces this layout, and cmdFiltro_Click ignores the grid while it has
    ''' fewer than 9 columns.
    ''' </summary>
    Private Sub Primanota11_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        With FlexConti
            .Clear()
            .RowCount = 0
            .ColumCount = 1
            .Font = VB6.FontChangeName(.Font, "Microsoft Sans Serif")
            .Font = VB6.FontChangeSize(.Font, 12)
            .set_ColWidth(0, 1000)
            .AddItem("", -1)
            .AddItem("", -1)
            .AddItem("NON C'è NESSUN SOTTOCONTO", -1)
        End With
    End Sub
    Private Sub FlexConti_CellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellContentClick
    End Sub
    ''' <summary>
    ''' Clicking a cell in column 0 toggles its mark: any value other than the marker becomes the
    ''' marker, and the marker becomes Chr(1). Clicks in other columns change nothing, and the count
    ''' labels are not updated here.
    ''' </summary>
    Private Async Sub FlexConti_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellClick
        Dim k, Col As Integer

        k = eventArgs.RowIndex
        Col = eventArgs.ColumnIndex
        If eventArgs.ColumnIndex = 0 Then 'tipo-voce
            Dim itemValore As String = FlexConti.get_TextMatrix(k, 0)
            Dim outValue As String = Chr(255 - 247)
            If itemValore <> Chr(255 - 247) Then
                outValue = Chr(255 - 247)
            Else
                outValue = Chr(1)
            End If

            FlexConti.set_TextMatrix(k, 0, outValue)
            ' Editing ends right after the write, so the cell leaves edit mode holding the toggled
            ' value.
            FlexConti.EndEdit(CType(-1, DataGridViewDataErrorContexts))
        End If
    End Sub

End Class
End Namespace
