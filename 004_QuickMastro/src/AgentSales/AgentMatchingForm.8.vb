' Loads client records into a grid for matching clients to agents, and writes edits made in the
' sales and agent grids back to the database. LoadClients reads a filtered cursor into delimited
' row strings that fill the twelve columns ConfigureClientGrid lays out, and toggling
' chkSoloNonAbbinati rebuilds and reloads that grid. Each sales or agent edit opens a table, seeks
' the row's key, writes one field, commits and closes. The shared _isCalculating flag is raised
' while SaveSaleRow runs, which changes how the sales grid's begin-edit and click handlers behave.
' The Activated event reloads agents only when _isDirty is set.
Imports ApolloFormatting
Imports Data
Imports FlexGridLookup
Imports SessionState

Namespace AgentSales
Partial Friend Class AgentMatchingForm
    Inherits System.Windows.Forms.Form

#Region " ONLOAD "

    ''' <summary>
    ''' Procedura di inizializzazione dati
    ''' </summary>
    Private Sub LoadClients()
        ' The batch run and the index close happen before ThirdCursor2 is selected, so the client
        ' query below starts only after both have finished.
        BatchRunner.RunOrderedPageBatch("", True)
        Apollo.ApolloAPI.sx_CloseIndexes()

        ' The grid stays hidden while rows are gathered, and the progress label and bar are shown
        ' instead. The grid is made visible again only after all rows are added and sorted.
        With flexClienti
            .Visible = False
            labeltop.Visible = True
            labelfondo.Visible = True
            ProgressBar.Visible = True

            labeltop.Text = Resources2.StringTable.GetString2(190694)  'Caricamento Clienti
            ' The label shows Value as a share of Maximum; with Maximum at 100 it reads " 100"
            ' plus the suffix, because Str puts a leading space before positive numbers.
            ProgressBar.Value = 100
            labelfondo.Text = Str(Int(CDbl(ProgressBar.Value) / CDbl(ProgressBar.Maximum) * 100)) & Resources2.StringTable.GetString2(118050) 'Percentuale
            Me.Refresh()

            Dim TotaleProgressBar As Integer
            Dim idx As Integer = 1
            Dim idx_precedente As Integer = -1
            Dim PercentProgressBar As Integer = 0
            Dim IntNumRecord As Integer

            Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
            IntNumRecord = Apollo.ApolloAPI.sx_Query("")

            Dim QueryClienti As String = Resources2.StringTable.GetString2(190752)
            Apollo.ApolloAPI.sx_SetFilter(QueryClienti)
            IntNumRecord = Apollo.ApolloAPI.sx_Query(QueryClienti)
            ' The filtered record count is the denominator for every later percentage. When it is
            ' zero, the loop exits at its first check without reading any record.
            TotaleProgressBar = Apollo.ApolloAPI.sx_QueryRecCount()

            Apollo.ApolloAPI.sx_GoTop()
            Dim t As New List(Of String)

            ' Each pass reselects ThirdCursor2 before reading and again before skipping, so the
            ' field reads and the skip both act on the client cursor. The loop ends at end of
            ' file.
            Do
                Dim Riga As Boolean = True

                Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                If TotaleProgressBar = 0 Then Exit Do

                Dim cliente As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(103644)).Trim
                Dim indirizzo As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548)).Trim
                Dim cap As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592))
                Dim citta As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600))
                Dim provincia As String = UCase(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632)).Trim)
                Dim telefono As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616)).Trim
                Dim agente As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31582))
                Dim che_agente As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(188290))
                ' The agent code is the first seven characters of the field. Its name comes from
                ' column 2 of the FlexAgenti row whose column 1 matches it; a blank code skips the
                ' lookup, and an unmatched code leaves the name empty.
                Dim cod_age As String = Mid(che_agente, 1, 7)
                Dim IdxAgente As Integer = -1
                If cod_age.Trim <> "" Then IdxAgente = FlexAgenti.FindRow(cod_age, -1, 1, False, False)
                Dim nome_agente As String = ""
                If IdxAgente >= 0 Then nome_agente = Trim(FlexAgenti.TextMatrix(IdxAgente, 2))

                Dim aggiungi_riga As Boolean = True

                ' With the checkbox set, clients that already have a non-blank agent code are left
                ' out. They still advance idx, so the progress bar still covers every filtered
                ' record.
                If chkSoloNonAbbinati.Checked And Trim(cod_age) <> "" Then aggiungi_riga = False

                If aggiungi_riga Then

                    Dim riga_testo As String
                    ' Twelve fields are joined with the same separator: prefix, cliente,
                    ' indirizzo, citta, cap, provincia, telefono, three empty fields, the agent
                    ' code and the agent name. These line up with columns 0–11 of
                    ' ConfigureClientGrid, where 7–9 are hidden and 10 and 11 hold the agent.
                    riga_testo = Resources2.StringTable.GetString2(1580) & (Resources2.StringTable.GetString2(11550) & cliente & Resources2.StringTable.GetString2(11550) & indirizzo & Resources2.StringTable.GetString2(11550) & citta & Resources2.StringTable.GetString2(11550) & cap & Resources2.StringTable.GetString2(11550) & provincia & Resources2.StringTable.GetString2(11550) & telefono & Resources2.StringTable.GetString2(11550)) _
                    & Resources2.StringTable.GetString2(11550) & Resources2.StringTable.GetString2(11550) _
                    & Resources2.StringTable.GetString2(11550) & cod_age & Resources2.StringTable.GetString2(11550) & nome_agente

                    t.Add(riga_testo)

                End If

                Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                Apollo.ApolloAPI.sx_Skip(1)

                ' idx starts at 1 and rises after each record, so after the last of, say, 400
                ' records it is 401. That gives Int(100.25) = 100 before the clamp.
                idx = idx + 1

                'ProgressBar

                If (idx > 1) Or (idx_precedente <> PercentProgressBar) Then

                    ' For example, with 400 records and idx 2, Int(0.5) is 0 and the next line
                    ' raises it to 1. With idx 5 it is still 1, so the branch below skips the
                    ' redraw; the bar is redrawn only when the whole percentage changes.
                    PercentProgressBar = Int(CDbl(idx) / CDbl(TotaleProgressBar) * 100)

                    If PercentProgressBar = 0 Then PercentProgressBar = 1
                    If PercentProgressBar > 100 Then PercentProgressBar = 100

                    If idx_precedente <> PercentProgressBar Then

                        ProgressBar.Maximum = 100

                        ProgressBar.Value = PercentProgressBar
                        labeltop.Text = Resources2.StringTable.GetString2(190796) 'Caricamento Clienti
                        labelfondo.Text = Str(Int(CDbl(ProgressBar.Value) / CDbl(ProgressBar.Maximum) * 100)) & Resources2.StringTable.GetString2(118050) 'Percentuale
                        idx_precedente = PercentProgressBar
                        ProgressBar.Refresh()
                        labelfondo.Refresh()

                    End If

                End If

            Loop

            ' Rows are added in one batch after the loop ends. They are then sorted ascending on
            ' column 2, which holds indirizzo in the row layout above.
            .AddItems(t, -1)
            .Sort_Manuale(New Integer() {2}, System.ComponentModel.ListSortDirection.Ascending, 0)
            .Visible = True
        End With

        ' The client cursor is closed only after the grid is filled, because every read in the
        ' loop depends on it.
        Apollo.ApolloAPI.sx_Close()

    End Sub

#End Region

#Region "FORMAT GRIGLIA CLIENTI"

    ''' <summary>
    ''' Empties the client grid and rebuilds twelve columns with one fixed header row. Column 0 is
    ''' typed Boolean and is the only column RestrictClientGridEdit lets the user edit. Columns 7–9
    ''' are hidden and get no header or width. Sorting is turned off on every column, so row order
    ''' comes only from Sort_Manuale in LoadClients.
    ''' </summary>
    Private Sub ConfigureClientGrid()

        With flexClienti
            .RowCount = 0
            .FixedRows = 1
            .Cols = 12
            .Clear()

            .Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(.Font, 8)

            .HeaderTextValue(0, Resources2.StringTable.GetString2(48626))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(127366))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(130724))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(189762))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(116178))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(116192))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(4880))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(189834))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(190878))

            .ColDataType(0) = GetType(System.Boolean)

            .ColHidden(7) = True
            .ColHidden(8) = True
            .ColHidden(9) = True

            .ColWidth(0) = 40
            .ColWidth(1) = 60
            .ColWidth(2) = 380
            .ColWidth(3) = 130
            .ColWidth(4) = 110
            .ColWidth(5) = 50
            .ColWidth(6) = 60
            .ColWidth(10) = 80
            .ColWidth(11) = 220

            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleLeft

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

            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

    End Sub

#End Region

#Region " FiltroAgente "

    ''' <summary>
    ''' Rewrites non-blank filter text on validation as a fixed prefix followed by the number read
    ''' from characters 2–7, formatted with a stored format string. Padding with seven spaces keeps
    ''' Mid in range for short input; for example, "A12" gives "12    ", which Val reads as 12. Text
    ''' with no digits there becomes 0. e.Cancel is restored unchanged, so this handler never blocks
    ''' leaving the box.
    ''' </summary>
    Private Sub FormatAgentFilter(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtFiltroAgente.Validating
        Dim cancel1 As Boolean = e.Cancel
        Dim pc As String
        Dim pc1 As String
        pc = Trim(txtFiltroAgente.Text)

        If pc <> "" Then
            pc1 = Resources2.StringTable.GetString2(46) & Val(Mid$(pc & Space(7), 2, 6)).ToString(Resources2.StringTable.GetString2(103462))

            txtFiltroAgente.Text = pc1
        End If
        e.Cancel = cancel1
    End Sub

#End Region

#Region " FlexVendite "

    ''' <summary>
    ''' Writes one field of a sales row back to its table. Column 15 picks one of four tables,
    ''' column 2 is the seek key, and pctipo chooses which field gets written: a key built from the
    ''' stored description and the column 9 account, the numeric agent code from column 11, or a
    ''' flag chosen by the column 16 text. Column 15 text is converted to Short, so it must be
    ''' numeric.
    ''' </summary>
    Private Sub SaveSaleRow(ByVal pctipo As String, ByVal prow As Short)
        Dim codagente As Decimal = Val(FlexVendite.TextMatrix(prow, 11))
        Dim FieldIdxValue As Short = FlexVendite.TextMatrix(prow, 15)
        ' While this flag is set, OnSalesCellBeginEdit stops cancelling edits and
        ' HandleSaleCellClick ignores clicks.
        _isCalculating = True
        Dim Cliente As String = FlexVendite.TextMatrix(prow, 2)
        Dim Conto As String = FlexVendite.TextMatrix(prow, 9)
        Dim pc1 As String = Trim(FlexVendite.TextMatrix(prow, 16))

        Select Case FieldIdxValue
            Case 1
                BatchRunner.OpenReportExtraColumnAETable(Resources2.StringTable.GetString2(70), True)
            Case 2
                BatchRunner.OpenReportExtraColumnAATable(Resources2.StringTable.GetString2(70), True)
            Case 3
                BatchRunner.OpenReportExtraColumnASTable(Resources2.StringTable.GetString2(70), True)
            Case 4
                BatchRunner.OpenReportExtraColumnATTable(Resources2.StringTable.GetString2(70), True)
        End Select

        ' The commit runs only when the seek finds the client, but the table is closed in every
        ' case.
        If Apollo.ApolloAPI.sx_Seek(Cliente) <> 0 Then
            Dim strDescrizione_Cliente As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))

            Dim Chiave As String

            If pctipo = Resources2.StringTable.GetString2(104686) Then
                Chiave = strDescrizione_Cliente & Resources2.StringTable.GetString2(88116) & Conto
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91320), CType(1024, Short), ByteConverter.ToDefaultBytes(Chiave))
            End If

            If pctipo = Resources2.StringTable.GetString2(189148) Then
                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(189148), codagente)
            End If

            If pctipo = Resources2.StringTable.GetString2(190912) Then
                If pc1 = Resources2.StringTable.GetString2(8578) Then
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(189172), CType(1024, Short), ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                Else
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(189172), CType(1024, Short), ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                End If
            End If

            Apollo.ApolloAPI.sx_Commit()
        End If

        Apollo.ApolloAPI.sx_Close()
        _isCalculating = False

    End Sub

    ''' <summary>
    ''' When no save is running, every edit is cancelled except on rows above the last one. Columns
    ''' 11 and 16 may be edited directly, while column 9 opens a lookup dialog.
    ''' </summary>
    Private Sub OnSalesCellBeginEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexVendite.CellBeginEdit
        If Not _isCalculating Then
            e.Cancel = True

            If e.RowIndex < FlexVendite.RowCount - 1 Then

                If e.ColumnIndex = 11 Or e.ColumnIndex = 16 Then
                    e.Cancel = False
                End If

                If e.ColumnIndex = 9 Then
                    'Visualizzazione form lista agenti

                    Dim ss1 As String = FlexVendite.TextMatrix(e.RowIndex, 9)

                    e.Cancel = False

                    Dim GF3 As New ProductLookupForm
                    GF3.vNomeAziDaCercare = ss1
                    GF3.ShowDialog()

                    ' The row is written only when the lookup's current code differs from the
                    ' cell's previous value and LookupMode is not 27. The new code and description
                    ' then go into columns 9 and 10 and are saved through the key branch of
                    ' SaveSaleRow.
                    If ss1 <> AppState.CurrentCode And GF3.LookupMode <> 27 Then

                        FlexVendite.TextMatrix(e.RowIndex, 9) = AppState.CurrentCode
                        FlexVendite.TextMatrix(e.RowIndex, 10) = AppState.CurrentDescription

                        SaveSaleRow(Resources2.StringTable.GetString2(104686), CShort(e.RowIndex))

                    End If
                    GF3.Dispose()
                End If

            End If

        End If

    End Sub

#End Region

    ''' <summary>
    ''' A double-click captures the selected agent and closes the form, but only when CloseOnEnter
    ''' is False.
    ''' </summary>
    Private Sub SelectAgentAndClose(sender As System.Object, e As System.EventArgs) Handles FlexAgenti.DoubleClick
        If Not CloseOnEnter Then
            CaptureSelectedAgent()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Only column 0 and column 6 of the agent grid can be edited.
    ''' </summary>
    Private Sub BlockNonEditableCells(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexAgenti.CellBeginEdit
        If e.ColumnIndex <> 6 And e.ColumnIndex <> 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Runs when an edit ends. For column 6 only, it normalises the entered text and stores it on
    ''' the agent record whose key is in column 1.
    ''' </summary>
    Private Sub HandleAgentCellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexAgenti.CellEndEdit
        With FlexAgenti

            If e.ColumnIndex = 6 And e.RowIndex >= 0 Then

                Dim prov_rata_provv As String
                Dim prov_rata_provv1 As String
                Dim codagente As String
                Dim contoavere As String
                Dim contodare As String
                Dim pc1 As String

                pc1 = Trim(.TextMatrix(e.RowIndex, e.ColumnIndex))

                ' The substitution happens before Val because Val stops at the first character it
                ' does not read as numeric. The parsed number is written back to the cell, so the
                ' value re-read from column 6 below is the normalised one.
                prov_rata_provv1 = Val(Replace(pc1, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584)))
                .TextMatrix(e.RowIndex, e.ColumnIndex) = prov_rata_provv1
                BatchRunner.RunPrimaryScanWithRetry(Resources2.StringTable.GetString2(70), True)

                codagente = Trim(.TextMatrix(e.RowIndex, 1))
                prov_rata_provv = Trim(.TextMatrix(e.RowIndex, 4))

                pc1 = Trim(.TextMatrix(e.RowIndex, 6))
                contoavere = Trim(.TextMatrix(e.RowIndex, 7))
                contodare = Trim(.TextMatrix(e.RowIndex, 8))


                If contoavere = Resources2.StringTable.GetString2(8578) Then
                    contoavere = Resources2.StringTable.GetString2(106)
                Else
                    contoavere = Resources2.StringTable.GetString2(360)
                End If

                ' The field is replaced only when the agent code is found, but commit and close
                ' run whether or not the seek succeeds.
                If Apollo.ApolloAPI.sx_Seek(codagente) Then
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104708), CShort(1024), ByteConverter.ToDefaultBytes(pc1))

                End If
                Apollo.ApolloAPI.sx_Commit()
                Apollo.ApolloAPI.sx_Close()

            End If

        End With
    End Sub

    Private Sub RestrictClientGridEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexClienti.CellBeginEdit
        If e.ColumnIndex <> 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Runs on every activation but does work only when _isDirty is set. It resizes the form,
    ''' reloads both date boxes from AppState, clears the flag and then reloads the agents.
    ''' </summary>
    Private Sub ReloadIfDirty(sender As System.Object, e As System.EventArgs) Handles MyBase.Activated
        If _isDirty Then
            AdjustFormSize()

            txtData1.Text = AppState.AlternatePeriodText '-->Carico la nuova data 
            txtData2.Text = AppState.CurrentDate

            _isDirty = False
            LoadAgents()
        End If
    End Sub

    ''' <summary>
    ''' The grid is rebuilt before reloading because ConfigureClientGrid resets the row count and
    ''' clears the cells. Without it, the new rows would be added after the old ones.
    ''' </summary>
    Private Sub InitializeAndLoad(sender As System.Object, e As System.EventArgs) Handles chkSoloNonAbbinati.CheckedChanged
        ConfigureClientGrid()
        LoadClients()
    End Sub

    ''' <summary>
    ''' Clicking content in column 11 saves the agent code, and clicking content in column 16 saves
    ''' the flag; either one then regenerates the report. Clicks are ignored while a save is
    ''' running.
    ''' </summary>
    Private Sub HandleSaleCellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexVendite.CellContentClick
        If Not _isCalculating Then

            If e.ColumnIndex = 11 Then
                SaveSaleRow(Resources2.StringTable.GetString2(189148), CShort(e.RowIndex))
                GenerateReport()

            End If
            If e.ColumnIndex = 16 Then
                SaveSaleRow(Resources2.StringTable.GetString2(190912), CShort(e.RowIndex))
                GenerateReport()

            End If

        End If
    End Sub
End Class
End Namespace
