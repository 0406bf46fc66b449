' Loads account-movement records from an indexed table into the FlexConti grid a page at a time,
' and uses grid events to fetch more rows when the user scrolls past the first or last row.
' LoadPage opens the tables through BatchRunner, seeks the key held in column 1 of the current
' row, and walks forward or backward from there. Each record is filtered by balance, session
' filters and the description box, then formatted and appended or inserted. NavigateToRow and
' OnRowPostPaint start those loads, with IsNavigating allowing only one at a time. AtEndReached
' and _pendingValue record that the table's end or start was reached, which stops further loads in
' that direction.
Namespace AccountFilterForms
    Partial Class AccountFilterForm
        Inherits Form

        ''' <summary>
        ''' Direzione 1 walks forward and appends rows at the end; a negative value walks backward
        ''' and inserts rows at the top. rowCount starts at 1 and grows by one per added row, so the
        ''' loop-exit test at the bottom sets the page size.
        ''' </summary>
        Private Sub LoadPage(direzione As Integer)
            ' 1=PageDown
            Dim Dette As Object
            Dim Partita As Object
            Dim Saldo As Object
            Dim Dare As Object
            Dim Avere As Object
            Dim [Static] As Object
            Dim PrimaVisibile As Object
            Dim Aggiunte As Object
            Dim Clifo
            Dim RecGrid
            Dim rowCount As Integer
            Dim AddLine As Boolean
            Dim TipoConto, Descrizione
            Dim Ndoc
            Dim CodInt
            Dim DataDoc
            Dim sTipoConto
            Dim TipoConto2
            Dim PartitaIva
            Dim Clifo1
            Dim ClifoDescriz
            Dim CercaDesumer
            Dim s1 As Boolean
            With FlexConti

                If direzione = 1 Then
                    ' Once an earlier forward load has hit end of file, later forward loads return
                    ' before any table is opened.
                    If AtEndReached = True Then Exit Sub
                    Clifo = Trim(.TextMatrix(.Row, 1))
                Else
                    ' _pendingValue is set when a backward walk hits beginning of file, so later
                    ' backward loads stop here.
                    If CBool(_pendingValue) = True Then Exit Sub
                    Clifo = Trim(.TextMatrix(.Row, 1))
                End If

                RecGrid = .Row
                .ScrollTrack = True
                'posizione nel primo rec visibile
                PrimaVisibile = .TopRow
            End With
            Aggiunte = 1
            rowCount = 1
            ' These open calls must come before the seek below, which runs against whatever work
            ' area they leave selected.
            Data.BatchRunner.RunOrderedPageBatch("", True)
            Data.BatchRunner.OpenReportTertiaryTable("", True)

            ' If the key is not found, no rows are added, but the tables are still closed at the
            ' end.
            If Apollo.ApolloAPI.sx_Seek(Clifo) <> 0 Then 'Trovato nella tabella anagrafica dei conti

                Dim actionrec As Object
                ' The record number is saved before the index order changes, and sx_Go restores
                ' the same record under the new order.
                actionrec = Apollo.ApolloAPI.sx_RecNo()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                ' SortMode 2 selects one index tag and any other value selects a different one.
                ' This changes the order in which the loop visits records.
                If SortMode = 2 Then
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
                Else
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                End If
                Apollo.ApolloAPI.sx_Go(actionrec)
                s1 = True
                'Leggi i movimenti del conto selezionato
                Descrizione = Trim(txtFiltroDescrizione.Text)
                ' Each pass moves one record and adds at most one grid row.
                Do

                    ' The tertiary area is selected again on every pass because the lookup below
                    ' switches to ThirdCursor2.
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    If direzione = 1 Then
                        Apollo.ApolloAPI.sx_Skip(1)
                        ' Reaching end of file sets AtEndReached, which also makes the exit test
                        ' at the bottom true.
                        If Apollo.ApolloAPI.sx_Eof <> 0 Then
                            AtEndReached = True
                            Exit Do
                        End If
                    Else
                        Apollo.ApolloAPI.sx_Skip(-1)
                        If Apollo.ApolloAPI.sx_Bof <> 0 Then
                            _pendingValue = True
                            Exit Do
                        End If
                    End If
                    TipoConto = Space(10) 'Tipo Conto 
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                    Ndoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532)) 'N.doc
                    CodInt = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)) ' Cod.Int
                    DataDoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542)) 'Data Documento
                    Dare = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127554)) 'Dare
                    Avere = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127564)) 'Avere
                    Dette = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127574)) 'Dette (Garanzia)
                    [Static] = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127584)) 'Static
                    Partita = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542)) 'PArtita
                    TipoConto2 = Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127594))) 'Tipo Conto 
                    sTipoConto = Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(127614))) 'Tipo Tabella 
                    ' The balance is Dare plus Dette minus Avere and Static. For example, 100 + 20
                    ' − (50 + 70) = 0, so that record is dropped when chkSaldi is checked. Val
                    ' turns non-numeric text into 0.
                    Saldo = Val(Dare) + Val(Dette) - (Val(Avere) + Val([Static])) 'Saldo Calcolato
                    If Saldo = 0 And chkSaldi.CheckState = CheckState.Checked Then
                        AddLine = False
                    Else
                        AddLine = True
                    End If
                    TipoConto = "" : ClifoDescriz = "" : PartitaIva = "" : Clifo1 = ""
                    ' And binds tighter than Or, so a record passes if AddLine is true and either
                    ' the description filter is active or any prefix test matches. Each prefix
                    ' test compares a filter with the first Len(filter) characters of Ndoc. For
                    ' example, filter "FT" matches Ndoc "FT0012", and an empty filter compares ""
                    ' with "" and matches every record.
                    If AddLine = True And (SessionState.AppState.FiltroDescrizione And SessionState.AppState.TestoFiltro <> Resources2.StringTable.GetString2(408) Or
                        SessionState.AppState.CercaCodice = Mid(Ndoc, 1, Len(SessionState.AppState.CercaCodice)) Or
                        SessionState.AppState.TestoFiltro = Mid(Ndoc, 1, Len(SessionState.AppState.TestoFiltro)) Or
                        SessionState.AppState.FiltroFattura = Mid(Ndoc, 1, Len(SessionState.AppState.FiltroFattura)) Or
                        SessionState.AppState.FiltroDDT = Mid(Ndoc, 1, Len(SessionState.AppState.FiltroDDT)) Or
                        SessionState.AppState.FiltroFattura1 = Mid(Ndoc, 1, Len(SessionState.AppState.FiltroFattura1)) Or
                        SessionState.AppState.FiltroOrdine = Mid(Ndoc, 1, Len(SessionState.AppState.FiltroOrdine)) Or
                        SessionState.AppState.FiltroDDTCliente = Mid(Ndoc, 1, Len(SessionState.AppState.FiltroDDTCliente)) Or
                        SessionState.AppState.FiltroFatturaCliente = Mid(Ndoc, 1, Len(SessionState.AppState.FiltroFatturaCliente))) Then
                        ' A space is appended so that an empty CreatedByText still gives one
                        ' character to compare.
                        Dim Temp_TipoGriglia = Mid(CreatedByText & Space(1), 1, 1)
                        If DataDoc = Resources2.StringTable.GetString2(82) And (CreatedByText = Resources2.StringTable.GetString2(505516) Or CreatedByText = Resources2.StringTable.GetString2(602974)) Then Temp_TipoGriglia = Resources2.StringTable.GetString2(82)

                        ' When CreatedByText starts with either of these two codes, only records
                        ' whose DataDoc equals the grid type are kept.
                        If (Mid(CreatedByText & Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Or Mid(CreatedByText & Space(1), 1, 1) = Resources2.StringTable.GetString2(58)) And Temp_TipoGriglia <> DataDoc Then
                            '....Non registrare la Linea per solo clienti o fornitori
                        Else
                            'CASO LINEA REGISTRABILE
                            CercaDesumer = ""
                            ' The lookup in ThirdCursor2 by Ndoc runs only for these two DataDoc
                            ' values. Every other record keeps the empty fields set just above.
                            If DataDoc = Resources2.StringTable.GetString2(58) Or DataDoc = Resources2.StringTable.GetString2(330) Then
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                                Apollo.ApolloAPI.sx_Seek(Ndoc)
                                If Apollo.ApolloAPI.sx_Found <> 0 Then
                                    ' These four fields and CercaDesumer come from the matched
                                    ' record. A miss leaves all of them empty, so old values never
                                    ' carry over into the next row.
                                    TipoConto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566)) 'DESCRIZIONE
                                    ClifoDescriz = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)) 'DESCRIZIONE
                                    PartitaIva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600))        'Partita Iva
                                    Clifo1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182))       'Partita Iva
                                    CercaDesumer = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127638)).Trim
                                Else
                                    CercaDesumer = ""
                                    TipoConto = "" : ClifoDescriz = ""
                                    PartitaIva = ""
                                    Clifo1 = ""
                                End If
                            End If
                            Dim [myClass] As New QuickMastro.DateFormatter

                            ' The balance is computed again from the same four fields, so it
                            ' equals the value tested above.
                            Saldo = Val(Dare) + Val(Dette) - (Val(Avere) + Val([Static])) 'Saldo Calcolato
                            ' The balance is formatted by a late-bound property get on
                            ' DateFormatter. The property name and format argument are read from
                            ' the string table at run time.
                            Dim valloopback = CallByName([myClass], Resources2.StringTable.GetString2(474480), CallType.Get, Saldo, Resources2.StringTable.GetString2(127652))
                            ' The same separator comes before every field, starting with Ndoc. The
                            ' field order has to match the grid's column layout, because column 1
                            ' is read back as the seek key.
                            Dim flexstring = Resources2.StringTable.GetString2(11550) + Ndoc + Resources2.StringTable.GetString2(11550) + CodInt + Resources2.StringTable.GetString2(11550) + valloopback + Resources2.StringTable.GetString2(11550) + PartitaIva + Resources2.StringTable.GetString2(11550) + TipoConto + Resources2.StringTable.GetString2(11550) + Partita + Resources2.StringTable.GetString2(11550) + TipoConto2 + Resources2.StringTable.GetString2(11550) + sTipoConto + Resources2.StringTable.GetString2(11550) + Clifo1 + Resources2.StringTable.GetString2(11550) + ClifoDescriz + Resources2.StringTable.GetString2(11550) + CercaDesumer
                            Dim addstringa As Boolean
                            ' A non-empty description box keeps only rows whose CodInt contains
                            ' that text, compared case-insensitively; an empty box admits every
                            ' row.
                            If Descrizione <> "" Then
                                If InStr(1, CodInt, Descrizione, vbTextCompare) > 0 Then
                                    addstringa = True
                                Else
                                    addstringa = False
                                End If
                            Else
                                addstringa = True
                            End If

                            ' Rows are skipped when Ndoc is blank or when CodInt equals one
                            ' particular string-table value.
                            If Trim(CodInt) <> Trim(Resources2.StringTable.GetString2(127722)) And addstringa = True And Trim(Ndoc) <> "" Then

                                ' Backward loads read records in reverse and insert each one at
                                ' index 1. Each earlier record therefore lands above the one read
                                ' before it, and the grid keeps its forward order.
                                If direzione < 0 Then
                                    FlexConti.AddItem(flexstring, 1)
                                Else
                                    FlexConti.AddItem(flexstring, -1)
                                End If

                                Aggiunte = Aggiunte + 1
                                rowCount += 1

                            End If

                        End If
                    End If
                    ' Forward loads stop after 50 added rows, since rowCount − 50 ≥ 1 first holds
                    ' when rowCount is 51. With direzione −50, backward loads stop after 49 added
                    ' rows, when rowCount reaches 50.
                    If direzione = 1 Then
                        If rowCount - 50 >= Math.Abs(direzione) Or AtEndReached Then
                            Exit Do
                        End If
                    Else
                        If rowCount >= Math.Abs(direzione) Or _pendingValue Then Exit Do
                    End If
                Loop
            End If
            ' Both areas are closed on every path, including when the seek failed.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
            Apollo.ApolloAPI.sx_Close()
        End Sub

        ''' <summary>
        ''' Records the index of the row being left. OnRowPostPaint compares this index with the
        ''' painted row to tell which way the user is moving.
        ''' </summary>
        Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.RowLeave
            LastClickedRow = e.RowIndex
        End Sub

        ''' <summary>
        ''' IsNavigating is raised for the whole call, and the paint and selection handlers check
        ''' it. This stops the repaints caused by a load from starting another load.
        ''' </summary>
        Private Sub NavigateToRow(ByVal riga As Long, Optional ByVal verso As String = "DOWN")
            'routine pagedown/up. solo UNA PER VOLTA 
            Dim Key As String
            Dim Rec As Integer
            Dim Col As Integer
            If Me.Visible = False Then Exit Sub
            If IsNavigating = True Then Exit Sub
            IsNavigating = True
            With FlexConti
                ' The flag is cleared before this early exit; otherwise no later navigation could
                ' run.
                If .CurrentCell Is Nothing = True Then
                    IsNavigating = False
                    Exit Sub
                End If
                .Row = riga
                Col = .Col
                ' The column 1 text is read before loading, so the row can be found again after
                ' rows are inserted above it.
                Key = .TextMatrix(riga, 1)
                'pagedown "UP"
                If verso = Resources2.StringTable.GetString2(47186) Then
                    ' A backward load of 50 runs only at the top row, and only while the start of
                    ' the table has not yet been reached.
                    If riga < 1 And _pendingValue = False Then
                        Rec = (-50)
                        LoadPage(Rec)
                        Dim I As Integer
                        ' Rows inserted above shift the old row down, so it is found again by its
                        ' saved column-1 key. If the key is not found, row 1 is used.
                        I = FlexConti.FindRow(Key, -1, 1, False, False)
                        If I < 0 Then I = 1
                        ' The current and top rows are set one above the found row, while the
                        ' found row itself is selected.
                        FlexConti.Row = I - 1
                        FlexConti.TopRow = I - 1
                        'selezione riga
                        FlexConti.Rows(I).Selected = True

                        'gira il focus sul flex
                        FlexConti.Focus()
                    End If
                Else
                    ' pagedown "DOWN"
                    If riga >= FlexConti.RowCount - 1 And AtEndReached = False Then
                        ' A forward load runs only when the last grid row is reached and the end
                        ' of the table has not.
                        Rec = 1
                        LoadPage(Rec)
                    Else
                        Dim q As Integer
                        q = FlexConti.Row + 1
                    End If
                End If
                ' Clearing the flag here lets the next paint or selection event page again.
                IsNavigating = False
            End With
        End Sub

        ''' <summary>
        ''' Fires for every painted row while scrolling. A painted row below LastClickedRow that is
        ''' the last grid row triggers a forward page. Row 0 painted while TopRow is 0 triggers a
        ''' backward page.
        ''' </summary>
        Private Sub OnRowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles FlexConti.RowPostPaint
            'ROUTINE PAGE DOWN e PageUp AUTOMATICO
            If IsNavigating = True Then Exit Sub
            If LastClickedRow < e.RowIndex Then
                If e.RowIndex >= FlexConti.RowCount - 1 Then
                    'PAGE DOWN
                    NavigateToRow(e.RowIndex, Resources2.StringTable.GetString2(47194))
                End If
            Else
                If e.RowIndex < 1 Then
                    If FlexConti.TopRow < 1 Then
                        NavigateToRow(e.RowIndex, Resources2.StringTable.GetString2(47186)) 'Chiaramente siamo arrivati al topRow
                    End If
                End If
            End If
        End Sub

        Private Sub OnRefreshRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlexConti.SelectionChanged

            ' Refresh is skipped during a load; otherwise it would repaint in the middle of a page
            ' insert.
            If IsNavigating = True Then Exit Sub
            If NeedsRefresh = True Then FlexConti.Refresh()

        End Sub

        Private Sub OnFocusGrid(ByVal sender As Object, ByVal e As System.EventArgs)
            FlexConti.Select()
            FlexConti.Focus()
        End Sub

        Private Sub OnCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
            ' Only column 0 can be edited, because every edit in any other column is cancelled.
            If e.ColumnIndex <> 0 Then e.Cancel = True
        End Sub

        ''' <summary>
        ''' A click on a data row outside column 0 toggles that row's column-0 marker between two
        ''' string-table values. An empty cell is treated like the first value and switches to the
        ''' second. Clicks on row 0 or column 0 change nothing.
        ''' </summary>
        Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlexConti.Click
            Dim C2
            Dim R2
            With FlexConti
                C2 = .Col : R2 = .Row
                If R2 > 0 And C2 > 0 Then
                    ' Alterna il valore della colonna 0
                    If .TextMatrix(R2, 0) = Resources2.StringTable.GetString2(1580) Or .TextMatrix(R2, 0) = "" Then
                        .TextMatrix(R2, 0) = Resources2.StringTable.GetString2(8578)
                    Else
                        .TextMatrix(R2, 0) = Resources2.StringTable.GetString2(1580)
                    End If
                End If
            End With
        End Sub

        ''' <summary>
        ''' When the grid holds only one row, all tables are closed and the method returns early.
        ''' Otherwise, if HideExtraColumns is set, columns 3 through 9 are hidden. The row whose
        ''' column 1 matches the session's CurrentCode becomes current and visible; if no row
        ''' matches, row 0 is used instead.
        ''' </summary>
        Private Sub OnFormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
            Dim row2 As Integer
            Dim I As Integer
            With FlexConti
                If .RowCount = 1 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    .Focus()
                    Exit Sub
                End If
                Dim valore2cercare = Trim(SessionState.AppState.CurrentCode)
                If HideExtraColumns = True Then
                    'Mi occupo delle colonne nascoste
                    For I = 3 To 9
                        .ColHidden(I) = True
                    Next
                End If
                ' Only a result greater than 0 counts as a match, so a match on row 0 takes the
                ' fallback branch, which lands on row 0 anyway.
                row2 = .FindRow(valore2cercare, -1, 1, False, False)
                If row2 > 0 Then
                    .Row = row2
                    .RowSel = row2
                    .ShowCell(row2, 1)
                Else
                    If .RowCount >= 0 Then
                        .Row = 0
                        .RowSel = 0
                        .ShowCell(0, 1)
                    End If
                End If
                .Focus()
            End With
        End Sub

        Private Sub OnFormVisible(ByVal sender As Object, ByVal e As System.EventArgs)
            FlexConti.Visible = True
        End Sub
    End Class
End Namespace
