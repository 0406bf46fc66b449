' Fills the agent matching form. LoadAgents first looks up the code in AppState.CurrentCode with a
' prefix search. It then walks the agent table on BatchRunner.FirstPassCursor, reading each
' agent's name and optional detail rows on ThirdCursor2, and adds rows to FlexAgenti and entries
' to the agent combos. Because both cursors share one current selection, each switch back to
' FirstPassCursor needs an explicit sx_Select before reading or skipping. _isCalculating stops a
' second load from starting while one is under way. OnTabChanged builds the client grid the first
' time its tab is opened.
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides
Imports Data
Imports SessionState

Namespace AgentSales
Partial Friend Class AgentMatchingForm
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------
    ' Inizializzo tutti gli elementi che compongono la videata
    '----------------------------------------------------------------------------
    Private Sub LoadAgents()

        ' A call made while a load is in progress returns at once; the flag is cleared again at
        ' the normal end of the method.
        If _isCalculating = True Then Exit Sub

        _isCalculating = True

        ConfigureAgendaGrid()

        Dim Ord As Integer
        Dim Query As Integer
        Dim NomeAgente As String
        Dim NumRecQuery As Integer
        Dim Selezionato As Integer
        Dim TotClienteTeso As String
        Dim AgeRagSoc As String
        Dim Agente As String
        Dim ImportoFatturato As String
        Dim ImportoScadenza As String
        Dim CodTac As String

        Dim Codice As String

        Dim Colonna As String


        Codice = UCase(Trim(AppState.CurrentCode))

        ' Reset before the lookup, so a failed seek leaves CODCLI_ZERO as the description.
        AppState.CurrentDescription = CODCLI_ZERO

        If Len(Codice) > 0 Then

            ' A dot followed by a number is rewritten with numberFormat, so ".7" and ".007" give
            ' the same key. Val stops at the first non-digit, so ".12X" gives Ord 12. A dot
            ' followed by no number leaves the code as it was.
            If Len(Codice) > 1 Then
                Ord = Val(Mid(Codice, 2, Len(Codice) - 1))
                If Mid(Codice, 1, 1) = "." And Ord > 0 Then Codice = "." & Ord.ToString(numberFormat)
            End If

            BatchRunner.RunPrimaryScanWithRetry("", True)

            sx_SetOrder(sx_TagArea("RskAaTAz"))
            sx_SetSoftSeek(True)

            AppState.CurrentCode = ""

            ' Tries ever shorter prefixes, longest first: for "ABC" it seeks "ABC", then "AB",
            ' then "A", and takes Codice from the first seek that returns non-zero. CurrentCode
            ' stays empty if none does.
            For a = Len(Codice) To 1 Step -1

                If sx_Seek(Mid(Codice, 1, a)) <> 0 Then
                    AppState.CurrentCode = sx_GetString("Codice").Trim()
                    Exit For
                End If

            Next
            sx_SetSoftSeek(False)
            sx_Close()

            ' With a match, the description is read under the RskCod order. If CloseOnEnter is
            ' False, the form closes here and the grid is never built.
            If AppState.CurrentCode <> "" Then

                BatchRunner.RunOrderedPageBatch("", True)

                sx_SetOrder(sx_TagArea("RskCod"))
                If sx_Seek(AppState.CurrentCode) <> 0 Then
                    AppState.CurrentDescription = sx_GetString("RagSoc").Trim()
                End If
                sx_Close()

                If Not CloseOnEnter Then
                    Me.Close()
                    Exit Sub
                End If

            End If

        End If


        Dim FilAgente As String
        Dim strRicerca As String

        Dim toAppendIfUspa As String

        FilAgente = Trim(txtFiltroAgente.Text)
        strRicerca = Trim(txtTestoRicerca.Text)

        ' Both agent combos are rebuilt from scratch; the sales combo keeps a summary entry at
        ' index 0, which is selected.
        ComboAgenti.Items.Clear()
        comboAgenteVendite.Items.Clear()
        comboAgenteVendite.Items.Add(LINEA_RIEPILOGO & Space(2) & RAGSOC_TUTTI)
        comboAgenteVendite.SelectedIndex = 0

        ' Each month combo gets "(Tutti)" plus twelve entries: the month number formatted with
        ' CONVERT_UTL, the separator and AppState.ClientNote.
        With ComboMese
            .Items.Clear()
            .Items.Add("(Tutti)")
            For b = 1 To 12
                .Items.Add(b.ToString(CONVERT_UTL) & SEPARATORE_MESE_ANNO & AppState.ClientNote)
            Next
            .SelectedIndex = 0
        End With

        With ComboMeseScad
            .Items.Clear()
            .Items.Add("(Tutti)")
            For b = 1 To 12
                .Items.Add(b.ToString(CONVERT_UTL) & SEPARATORE_MESE_ANNO & AppState.ClientNote)
            Next
            .SelectedIndex = 0
        End With


        BatchRunner.RunOrderedPageBatch("", True)

        BatchRunner.RunPrimaryScanWithRetry("", True)

        sx_Select(BatchRunner.FirstPassCursor)

        toAppendIfUspa = Space(7)

        sx_GoTop()

        Do While Not sx_Eof()


            ' Reselected on every pass because the agent seek and query below switch to
            ' ThirdCursor2.
            sx_Select(BatchRunner.FirstPassCursor)

            toAppendIfUspa = sx_GetString("Codice").Trim()

            CodTac = sx_GetString("Cod_TAC").Trim()

            Agente = sx_GetString("Agente")

            AgeRagSoc = sx_GetString("TipoAgen").Trim()

            TotClienteTeso = sx_GetString("CodPag")

            Selezionato = sx_RecNo()

            ImportoScadenza = ""

            ' TipoAgen "S" in either case gives "S"; any other value, including empty, gives "N".
            If UCase(AgeRagSoc) = "S" Then

                ImportoFatturato = "S"

            Else

                ImportoFatturato = "N"

            End If

            NomeAgente = ""

            sx_Select(BatchRunner.ThirdCursor2)

            sx_SetOrder(sx_TagArea("RskAaTAz"))
            sx_SetFilter("")

            ' If the agent code is not found, a message is shown for that record and NomeAgente
            ' stays empty, but the record is still listed.
            If sx_Seek(CodTac) <> 0 Then

                NomeAgente = sx_GetString("RagSoc").Trim()

            Else

                MsgBox("Cod. Agente : " & CodTac & " non trovato nella videata Agenti [" & toAppendIfUspa, MsgBoxStyle.Information, APPLICATION_TITLE)

            End If


            ' The combos receive every agent before filtering, so the filters below only limit the
            ' grid.
            ComboAgenti.Items.Add(toAppendIfUspa & Space(2) & NomeAgente)
            comboAgenteVendite.Items.Add(toAppendIfUspa & Space(2) & NomeAgente)

            Dim inserisci As Boolean = True


            ' The code filter needs an exact match, while the search text may appear anywhere in
            ' the agent name, ignoring case. An empty filter or empty search text lets every
            ' record through.
            If (FilAgente <> "" And FilAgente <> toAppendIfUspa) Then
                inserisci = False

            End If

            Dim posizFiltro As Integer = InStr(1, NomeAgente, strRicerca, CompareMethod.Text)

            If (strRicerca <> "" And posizFiltro <= 0) Then
                inserisci = False
            End If

            If inserisci = False Then
                GoTo NextReadQuery
            End If

            Dim Stringa As String
            Dim toRead As String

            Stringa = ""

            sx_Select(BatchRunner.ThirdCursor2)

            ' The query key is built from FrmPCTes.gHPcTesXANtsAG and the agent code; its record
            ' count decides how many grid rows this agent gets.
            toRead = FrmPCTes.gHPcTesXANtsAG & toAppendIfUspa & ".|2"


            Query = sx_Query(toRead)
            NumRecQuery = sx_QueryRecCount()

            Dim RagSocFORC As String

            RagSocFORC = ""

            Dim NumDes As String
            NumDes = ""

            ' With the analytic box unchecked the query count is ignored, so each agent gets
            ' exactly one row.
            If chkAnalitico.Checked = False Then NumRecQuery = 0

            If NumRecQuery > 0 Then

                sx_GoTop()

                ' One grid row per query record, carrying that record's RagSoc and NumDes in the
                ' last two columns; the other columns repeat the agent's values.
                For r = 1 To NumRecQuery

                    RagSocFORC = sx_GetString("RagSoc").Trim()
                    NumDes = sx_GetString("NumDes").Trim()

                    Colonna = vbTab &
                          Trim(toAppendIfUspa) & SEPARATORE_COLONNE &
                          CStr(NomeAgente) & SEPARATORE_COLONNE &
                          Str(Selezionato) & SEPARATORE_COLONNE &
                          CStr(CodTac) & SEPARATORE_COLONNE &
                          SEPARATORE_COLONNE &
                          Agente & SEPARATORE_COLONNE &
                          ImportoFatturato & SEPARATORE_COLONNE &
                          TotClienteTeso & SEPARATORE_COLONNE &
                          ImportoScadenza & SEPARATORE_COLONNE &
                          RagSocFORC & SEPARATORE_COLONNE &
                          NumDes

                    Dim Item As Integer

                    Item = FlexAgenti.AddItem(Colonna, -1)

                    ' Highlights the cell that holds the Agente field in this column layout.
                    FlexAgenti.CellBack(Item, 6, Item, 6) = _highlightColor

                    sx_Skip(1)

                Next

            Else

                ' Single row for the agent, with RagSocFORC and NumDes left empty.
                Colonna = vbTab &
                      Trim(toAppendIfUspa) & SEPARATORE_COLONNE &
                      CStr(NomeAgente) & SEPARATORE_COLONNE &
                      Str(Selezionato) & SEPARATORE_COLONNE &
                      CStr(CodTac) & SEPARATORE_COLONNE &
                      SEPARATORE_COLONNE &
                      Agente & SEPARATORE_COLONNE &
                      ImportoFatturato & SEPARATORE_COLONNE &
                      TotClienteTeso & SEPARATORE_COLONNE &
                      ImportoScadenza & SEPARATORE_COLONNE &
                      RagSocFORC & SEPARATORE_COLONNE &
                      NumDes

                Dim Item As Integer

                Item = FlexAgenti.AddItem(Colonna, -1)

                FlexAgenti.CellBack(Item, 6, Item, 6) = _highlightColor

            End If

NextReadQuery:

            ' The inner query moved ThirdCursor2, so the outer cursor must be selected again before
            ' skipping.
            sx_Select(BatchRunner.FirstPassCursor)

            sx_Skip(1)

        Loop

        sx_CloseAll()

        If FlexAgenti.RowCount > 0 Then

            Dim Riga As Integer
            Riga = 0

            ' Only a dot-plus-number code is matched against column 1. A row found by FindRow
            ' whose trimmed text differs from the code counts as no match.
            If Len(Codice) > 1 Then
                Ord = Val(Mid(Codice, 2, Len(Codice) - 1))
                If Mid(Codice, 1, 1) = "." And Ord > 0 Then
                    Riga = FlexAgenti.FindRow(Codice, -1, 1, False, False)
                    If Riga >= 0 Then
                        If Trim(FlexAgenti.TextMatrix(Riga, 1)) <> Codice Then
                            Riga = 0
                        End If
                    End If
                End If
            End If

            If Riga > 0 Then
                SelectedAgentCode = FlexAgenti.TextMatrix(Riga, 1)
                SelectedAgentName = FlexAgenti.TextMatrix(Riga, 2)

                FlexAgenti.Row = Riga
                FlexAgenti.RowSel = Riga
                ' ShowCell(Integer Row, Integer Col)

                FlexAgenti.ShowCell(Riga, 0)
            Else

                ' Fallback search of column 0 using the code without its first character, longest
                ' prefix first. It is skipped when the code starts with PRINT_SEQUENCE_SEPARATOR,
                ' and an empty code runs no search at all.
                If Mid(Codice, 1, 2) <> PRINT_SEQUENCE_SEPARATOR Then

                    For w = Len(Codice) To 1 Step -1

                        Riga = FlexAgenti.FindRow(Mid(Codice, 2, w), -1, 0, False, False)

                        If Riga >= 0 Then Exit For

                    Next

                End If

                ' Row 0 is never selected; a missing or zero result falls back to row 1.
                If Riga <= 0 Then Riga = 1

                FlexAgenti.Row = Riga
                FlexAgenti.RowSel = Riga
                FlexAgenti.ShowCell(Riga, 1)

            End If

        End If

        ' Columns 10 and 11 hold RagSocFORC and NumDes, which are only filled in analytic mode.
        If chkAnalitico.CheckState = CheckState.Unchecked Then
            FlexAgenti.ColHidden(10) = True
            FlexAgenti.ColHidden(11) = True
        End If

        FlexAgenti.Visible = True

        _isCalculating = False

    End Sub


    Private Sub OnTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        Static _cachedTabIndex As Short = SSTab1.SelectedIndex
        ' The client grid is configured and loaded the first time tab 1 is shown; after that, a
        ' non-empty grid is left as it is.
        If SSTab1.SelectedIndex = 1 Then
            If flexClienti.RowCount = 0 Then
                ConfigureClientGrid()
                LoadClients()
            End If
        End If
        _cachedTabIndex = SSTab1.SelectedIndex
    End Sub
End Class
End Namespace
