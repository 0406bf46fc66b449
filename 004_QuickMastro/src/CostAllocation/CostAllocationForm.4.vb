' Rebuilds the form's four grids: first it reads every record of the item table into CostEntries,
' then it lays the entries out as item lists and allocation matrices. Records are sorted by the
' first character of their code into cost items, revenue items and others. Each cost or revenue
' item is counted either as a group item, whose reclassification equals the group code and which
' becomes a matrix column, or as an ordinary item, which becomes a matrix row. Account balances
' are then summed into each entry's MonthAmount and Actual, and the matrices show the net amount
' per row. LoadAllocations and ImportRevenueRows run last, over the filled grids.
Imports UC_FLEXGRID.UC_DataGridView
Imports Formatting.AmountFormatter
Imports QuickMastro

Namespace CostAllocation
Partial Friend Class CostAllocationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the number of cost group items, which is the count of allocation columns in the cost
    ''' matrix. Errors while building a grid are shown in message boxes and do not stop the method,
    ''' but an error while reading records goes to the caller.
    ''' </summary>
    Public Function RefreshGrids() As Integer
        Dim strDOTCP As String
        Dim strDOTDP As String
        Dim strDOTEE As String

        'Inizializzo l'elenco delle voci
        CostEntries.Clear()

        ' Each list starts with a leading entry of two quote characters, so after the split at "|"
        ' the real item entries start at index 1.
        strDOTCP = String.Concat(ChrW(34), ChrW(34))
        strDOTDP = String.Concat(ChrW(34), ChrW(34))
        strDOTEE = String.Concat(ChrW(34), ChrW(34))

        Data.BatchRunner.OpenReportOutputTextTable("", True)
        'Imposto il puntatore in testa al file
        Apollo.ApolloAPI.sx_GoTop()

        ' The "Colonne" counters size the matrix columns and the "Righe" counters size the matrix
        ' rows; the "Voci" counters size the item-list grids.
        Dim nCostiColonne As Integer = 0 'Num. Voci di Costo con codice di gruppo
        Dim nRicaviColonne As Integer = 0 'Num. Voci di Ricavo con codice di gruppo
        Dim nVociCosto As Integer = 0 'Num. Voci di Costo
        Dim nCostiRighe As Integer = 0 'Num. Voci di Costo senza codice di gruppo
        Dim nVociRicavo As Integer = 0 'Num. Voci di Ricavo
        Dim nRicaviRighe As Integer = 0 'Num. Voci di Ricavo senza codice di gruppo



        ' Reads the current table from the top, one record per pass, until the Apollo cursor
        ' reports end of file.
        Do Until Apollo.ApolloAPI.sx_Eof
            ' Code is stored with trailing spaces removed, so the balance lookup below matches
            ' only when the stored code is exactly the three-character key prefix.
            Dim codiceVoce = Apollo.ApolloAPI.sx_GetString("BL2.BL2_CODICE").TrimEnd()
            Dim riferimento = Apollo.ApolloAPI.sx_GetString("BL2.BL2_RIF").TrimEnd.ToUpper
            Dim descrizione = Apollo.ApolloAPI.sx_GetString("BL2.BL2_DESC").TrimEnd
            ' The reclassification is kept untrimmed here: the cost branch trims it before storing
            ' and comparing it, but the revenue branch uses it as read.
            Dim riclassifica = Apollo.ApolloAPI.sx_GetString("BL2.BL2_RICLAS")
            Dim codiceRipartizione = Apollo.ApolloAPI.sx_GetString("BL2.BL2_RRTOI")

            ' A new entry is created for every record, so each record is added to CostEntries
            ' exactly once, in table order.
            Dim voce As AccountRow2 = New AccountRow2()

            If Mid(codiceVoce, 1, 1) = CostPrefix Then 'Voce di Costo
                strDOTCP = strDOTCP & "|" & codiceVoce & "-" & riferimento
                ' SourceIndex is the entry's position among items of the same kind, counted from
                ' 0; for example, the third cost record read gets 2.
                voce.SourceIndex = nVociCosto
                voce.ClassRef = riclassifica.Trim
                voce.Code = codiceVoce
                voce.Description = riferimento.TrimEnd
                voce.AllocationCode = codiceRipartizione

                CostEntries.Add(voce)

                nVociCosto = nVociCosto + 1 'Conto Voci di Costo
                ' A cost item whose trimmed reclassification is anything other than the group
                ' code, including blank, is counted as a row.
                If riclassifica.Trim <> CostGroupCode Then
                    nCostiRighe = nCostiRighe + 1
                Else
                    nCostiColonne = nCostiColonne + 1
                End If
            End If

            If Mid(codiceVoce, 1, 1) = RevenuePrefix Then 'Voce di Ricavo
                strDOTDP = strDOTDP & "|" & codiceVoce & "-" & riferimento
                ' Only revenue group items go into strDOTEE, which becomes the choice list of the
                ' cost grid's allocation column.
                If riclassifica = RevenueGroupCode Then
                    strDOTEE = strDOTEE & "|" & codiceVoce & "-" & riferimento
                End If
                voce.SourceIndex = nVociRicavo
                voce.ClassRef = riclassifica
                voce.Code = codiceVoce
                voce.Description = riferimento.TrimEnd
                voce.AllocationCode = codiceRipartizione

                CostEntries.Add(voce)

                nVociRicavo = nVociRicavo + 1 'Conto Voci di Ricavo
                ' The untrimmed comparison matches the revenue column loop further down, which
                ' also compares ClassRef without trimming.
                If riclassifica <> RevenueGroupCode Then
                    nRicaviRighe = nRicaviRighe + 1
                Else
                    nRicaviColonne = nRicaviColonne + 1
                End If
            End If

            ' Other records are still added, with SourceIndex 0, so balances can accumulate into
            ' them, but no grid shows them.
            If Mid(codiceVoce, 1, 1) <> CostPrefix And Mid(codiceVoce, 1, 1) <> RevenuePrefix Then
                'Non è una voce di costo e nemmeno di ricavo
                voce.SourceIndex = 0
                voce.ClassRef = riclassifica
                voce.Code = codiceVoce
                voce.Description = riferimento.TrimEnd
                voce.AllocationCode = codiceRipartizione

                CostEntries.Add(voce)

            End If

            Apollo.ApolloAPI.sx_Skip(1)

        Loop

        ' The table is closed before any grid is built; everything after this works only from
        ' CostEntries.
        Apollo.ApolloAPI.sx_Close()

        Try
            '########################################
            'Carico Flex Costi: Centri di Costo
            '########################################
            Dim srtFlxSmCeCo = strDOTCP.Split("|")
            Dim srtFlxSmCeRi = strDOTDP.Split("|")
            ' Index n of this array lines up with the n-th piece of strDOTEE, including the
            ' quote-pair piece at index 0.
            Dim srtFlxSmCeEE = strDOTEE.Split("|")

            With Me.flexCentriCosto
                .IsNewTable = False
                .ReadOnly = False
                .MultiSelect = False
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .MultiSelect = False

                'Intestazione della Griglia
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
                .EnableHeadersVisualStyles = False
                .Font = New Font(GridFontName, 8, FontStyle.Bold)
                .DefaultCellStyle.Font = New Font(GridFontName, 9, FontStyle.Regular)
                .DefaultCellStyle.BackColor = Color.White
                .DefaultCellStyle.ForeColor = Color.Black
                ' Background and grid lines both take the cell colour, so the grid lines blend
                ' into the cells.
                .BackgroundColor = .DefaultCellStyle.BackColor
                .GridColor = .DefaultCellStyle.BackColor

                'Stili della Griglia
                .SetGridStyle = Stile_Griglia_3

                'Carico le Intestazioni della Flex
                .Clear()

                'Fisso griglia
                .FixedCols = 0
                .FixedRows = 1

                'Colonne della Flex
                .ColumnCount = 5
                .ColHidden(0) = True
                .ColHidden(3) = True
                ' With ColumnCount set to 5, this loop hides only column 4.
                For colIdx As Integer = 4 To .ColumnCount - 1
                    .ColHidden(colIdx) = True
                Next

                .ColDataType(1) = GetType(Boolean)
                .ColDataType(4) = GetType(ComboBox)

                .HeaderTextValue(0, "")
                .HeaderTextValue(1, "BL2.BL2_RRTOI")
                .HeaderTextValue(2, CostItemHeader)
                .HeaderTextValue(3, "")
                .HeaderTextValue(4, AllocationHeader)

                .ColWidth(0) = 10
                .ColWidth(1) = 50
                .ColWidth(2) = 300
                .ColWidth(3) = 10
                .ColWidth(4) = 300

                ' The allocation choices are the revenue group items, in the order they were read.
                .ColComboList(4) = strDOTEE

                ' There is one row per cost item, and row i is the i-th cost entry in CostEntries.
                .RowCount = nVociCosto

                Dim i As Integer = 0
                Dim strCodiceVoce As String = ""

                ' The prefix test here picks out the same entries as the first-character test used
                ' while reading, as long as the prefix is one character, so row numbers follow
                ' cost-entry order.
                For Each voce As AccountRow2 In CostEntries
                    If voce.Code.StartsWith(CostPrefix) = True Then
                        Try
                            'Inserisco il codice voce di Costo
                            .TextMatrix(i, 2) = String.Concat(voce.Code, "-", voce.Description)
                            If voce.ClassRef.Trim <> "" Then
                                .TextMatrix(i, 1) = CheckedMark
                                If voce.AllocationCode.Trim <> "" Then
                                    For idx = 0 To srtFlxSmCeEE.Length - 1
                                        ' Each choice is padded with three spaces and cut to three
                                        ' characters before it is compared with the untrimmed
                                        ' AllocationCode; for example, "R05-SALES" gives "R05",
                                        ' and a piece shorter than three characters is padded out
                                        ' to three.
                                        If String.Concat(srtFlxSmCeEE(idx), Space(3)).Substring(0, 3) = voce.AllocationCode Then
                                            With CType(.Item(4, i), DataGridViewComboBoxCell)
                                                ' The matching index is used directly on the combo
                                                ' cell's Items, so the selection depends on those
                                                ' items being in the same order as the split pieces.
                                                .Value = .Items(idx)
                                            End With
                                        End If
                                    Next
                                End If
                            End If

                        Catch ex As Exception
                            ' A failure on one row, such as a cell that is not a combo cell or an
                            ' index past the end of Items, only reports the item's description;
                            ' the loop goes on.
                            MsgBox(ex.Message & Space(5) & "Voce Non utilizzata in Splafi: " & voce.Description, MsgBoxStyle.Exclamation, CostCentresErrorTitle)
                        End Try
                        ' The row counter is advanced outside the Try, so a failed row does not
                        ' shift later items into the wrong rows.
                        i = i + 1
                    End If
                Next

                'La prima colonna non comparirà, perchè colonna nascosta.
                'Quindi devo riapplicare gli allineamenti
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            End With

            '########################################
            'Carico Flex Ricavi: Centri di Costo
            '########################################

            With Me.flexCentriRicavo
                .IsNewTable = False
                .ReadOnly = False
                .MultiSelect = False
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                ' Unlike the cost grid, rows here grow to fit wrapped text.
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .MultiSelect = False

                'Intestazione della Griglia
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersDefaultCellStyle.BackColor = Color.LightGray
                .EnableHeadersVisualStyles = False
                .Font = New Font(GridFontName, 8, FontStyle.Bold)
                .DefaultCellStyle.Font = New Font(GridFontName, 9, FontStyle.Regular)
                .DefaultCellStyle.BackColor = Color.White
                .DefaultCellStyle.ForeColor = Color.Black
                .BackgroundColor = .DefaultCellStyle.BackColor
                .GridColor = .DefaultCellStyle.BackColor

                'Stili della Griglia
                .SetGridStyle = Stile_Griglia_3

                'Carico le Intestazioni della Flex
                .Clear()

                'Fisso griglia
                .FixedCols = 0
                .FixedRows = 1

                'Colonne della Flex
                .ColumnCount = 3
                .ColHidden(0) = True
                .ColDataType(1) = GetType(Boolean)

                .HeaderTextValue(0, "")
                .HeaderTextValue(1, "BL2.BL2_RRTOI")
                .HeaderTextValue(2, RevenueItemHeader)


                .ColWidth(0) = 10
                .ColWidth(1) = 50
                .ColWidth(2) = 270


                ' There is one row per revenue item, filled in CostEntries order in the same way
                ' as the cost grid.
                .RowCount = nVociRicavo

                Dim i As Integer = 0
                Dim strCodiceVoce As String = ""

                For Each voce As AccountRow2 In CostEntries
                    If voce.Code.StartsWith(RevenuePrefix) = True Then

                        'Inserisco il codice voce di Ricavo
                        .TextMatrix(i, 2) = String.Concat(voce.Code, "-", voce.Description)
                        If voce.ClassRef.Trim <> "" Then
                            .TextMatrix(i, 1) = CheckedMark
                        End If
                        i = i + 1
                    End If
                Next

                'La prima colonna non comparirà, perchè colonna nascosta.
                'Quindi devo riapplicare gli allineamenti
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            End With

            '###############################################################
            'CALCOLO IMPORTI DELLE VOCI DI COSTO E RICAVO DAI CONTI ABBINATI
            '###############################################################

            Try
                ' Totals are reset and recomputed only when balances are present.
                If _accountBalances IsNot Nothing AndAlso _accountBalances.Count > 0 Then
                    'Inizializzo i totali per ogni voce
                    For k As Integer = 0 To CostEntries.Count - 1
                        CostEntries.Item(k).Actual = 0
                        CostEntries.Item(k).MonthAmount = 0
                    Next

                    For Each saldo As KeyValuePair(Of String, strcFaSaldi) In _accountBalances
                        ' The first three characters of the balance key pick the item. A key
                        ' shorter than three characters throws, and the catch below then stops the
                        ' accumulation with only partial sums.
                        Dim accountPrefix As String = saldo.Key.Substring(0, 3)

                        ' FindIndex returns the first entry whose code equals the prefix, so if
                        ' codes are duplicated, only the earliest entry receives amounts.
                        Dim idxVoce As Integer = CostEntries.FindIndex(Function(r As AccountRow2)
                                                                           Return r.Code = accountPrefix
                                                                       End Function)
                        If idxVoce < 0 Then
                            Continue For
                        End If
                        ' MonthAmount sums fields 3 and 8 of every matching balance, and Actual
                        ' sums fields 4 and 9.
                        CostEntries.Item(idxVoce).MonthAmount = CostEntries.Item(idxVoce).MonthAmount + Convert.ToDouble(saldo.Value.Amount3) + Convert.ToDouble(saldo.Value.Amount8)
                        CostEntries.Item(idxVoce).Actual = CostEntries.Item(idxVoce).Actual + Convert.ToDouble(saldo.Value.Amount4) + Convert.ToDouble(saldo.Value.Amount9)
                    Next


                End If

            Catch ex As Exception
                ' An error here leaves whatever totals were already summed and continues to the
                ' matrices.
                MsgBox(ex.Message, MsgBoxStyle.Critical, BalancesErrorTitle)
            End Try

            '***************************************************************************
            '                   GRIGLIA DEGLI ABBINAMENTI delle voci di COSTO
            '***************************************************************************

            With flexAbbinamentiCosti
                .IsNewTable = False
                .ReadOnly = False
                .MultiSelect = False
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .MultiSelect = False

                'Stili della Griglia
                .SetGridStyle = Stile_Griglia_1

                'Intestazione della Griglia
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersDefaultCellStyle.BackColor = BackdropColor
                .EnableHeadersVisualStyles = False
                .Font = New Font(GridFontName, 8, FontStyle.Bold)
                .DefaultCellStyle.Font = New Font(GridFontName, 9, FontStyle.Regular)
                .DefaultCellStyle.BackColor = Color.WhiteSmoke
                .DefaultCellStyle.ForeColor = Color.Black
                .BackgroundColor = .DefaultCellStyle.BackColor

                'Carico le Intestazioni della Flex
                .Clear()
                .ColumnHeadersVisible = False
                .RowHeadersVisible = True
                'Fisso griglia
                .FixedCols = 0
                .FixedRows = 1

                'Colonne della Flex

                .ColumnCount = nCostiColonne + FixedColumnCount + 1
                .ColumnHeadersHeight = 55
                'Righe della Flex
                .RowCount = nCostiRighe

                .ColDataType(0) = GetType(Boolean)

                .HeaderTextValue(0, "CoAn")
                .HeaderTextValue(1, "")
                .HeaderTextValue(2, CostDescriptionHeader)
                .HeaderTextValue(3, AmountHeader)
                .HeaderTextValue(4, AllocatedHeader)
                .HeaderTextValue(5, RemainderHeader)

                .ColWidth(0) = 26
                .ColWidth(1) = 26
                .ColWidth(2) = 200
                .ColWidth(3) = 90
                .ColWidth(4) = 90
                .ColWidth(5) = 90

                ' Column headers are assigned by incrementing first, so the first group item gets
                ' column FixedColumnCount + 1.
                Dim colonna As Integer = FixedColumnCount
                Try
                    For Each voce As AccountRow2 In CostEntries
                        If voce.ClassRef = CostGroupCode Then
                            colonna = colonna + 1

                            .HeaderTextValue(colonna, String.Concat(voce.Code, " - ", voce.Description))
                            .ColWidth(colonna) = 100

                        End If
                    Next voce


                    Dim riga As Integer = 0
                    Dim strVoce As String = ""
                    For Each voce As AccountRow2 In CostEntries
                        ' A row is filled only when the entry is a cost item with a blank
                        ' reclassification, in CostEntries order.
                        If voce.ClassRef.Trim = "" And voce.Code.StartsWith(CostPrefix) Then
                            .Rows(riga).Cells(1).Value = voce.Code
                            .Rows(riga).Cells(2).Value = voce.Description.TrimEnd
                            ' The cost amount is MonthAmount minus Actual; for example, 1200 and
                            ' 200 give 1000, formatted with two decimals.
                            .Rows(riga).Cells(3).Value = FormatDecimalPlaces(voce.MonthAmount - voce.Actual, 2)

                            riga = riga + 1
                        End If
                    Next voce
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Errore GRIGLIA Abbinamenti")
                End Try

                'Allineamenti delle colonne
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' The group columns after the fixed block are right-aligned as amounts.
                Dim primaCol As Integer = FixedColumnCount + 1
                For col As Integer = primaCol To flexAbbinamentiCosti.ColumnCount - 1
                    .Columns(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Next col

            End With

            '***************************************************************************
            '                   GRIGLIA DEGLI ABBINAMENTI delle voci di RICAVO
            '***************************************************************************

            With flexAbbinamentiRicavi
                .IsNewTable = False
                .ReadOnly = False
                .MultiSelect = False
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .MultiSelect = False

                'Stili della Griglia
                .SetGridStyle = Stile_Griglia_1

                'Intestazione della Griglia
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnHeadersDefaultCellStyle.BackColor = BackdropColor
                .EnableHeadersVisualStyles = False
                .Font = New Font(GridFontName, 8, FontStyle.Bold)
                .DefaultCellStyle.Font = New Font(GridFontName, 9, FontStyle.Regular)
                .DefaultCellStyle.BackColor = Color.WhiteSmoke
                .DefaultCellStyle.ForeColor = Color.Black
                .BackgroundColor = .DefaultCellStyle.BackColor

                'Carico le Intestazioni della Flex
                .Clear()
                .ColumnHeadersVisible = False
                .RowHeadersVisible = True
                'Fisso griglia
                .FixedCols = 0
                .FixedRows = 1

                'Colonne della Flex

                .ColumnCount = nRicaviColonne + FixedColumnCount + 1
                .ColumnHeadersHeight = 55
                'Righe della Flex
                .RowCount = nRicaviRighe

                .ColDataType(0) = GetType(Boolean)

                .HeaderTextValue(0, "CoAn")
                .HeaderTextValue(1, "")
                .HeaderTextValue(2, RevenueDescriptionHeader)
                .HeaderTextValue(3, AmountHeader)
                .HeaderTextValue(4, AllocatedHeader)
                .HeaderTextValue(5, RemainderHeader)

                .ColWidth(0) = 26
                .ColWidth(1) = 26
                .ColWidth(2) = 200
                .ColWidth(3) = 90
                .ColWidth(4) = 90
                .ColWidth(5) = 90

                Dim colonna As Integer = FixedColumnCount
                Try
                    For Each voce As AccountRow2 In CostEntries
                        ' The comparison uses the untrimmed ClassRef, which is the same rule used
                        ' when counting nRicaviColonne.
                        If voce.ClassRef = RevenueGroupCode Then
                            colonna = colonna + 1

                            .HeaderTextValue(colonna, String.Concat(voce.Code, " - ", voce.Description))
                            .ColWidth(colonna) = 100

                        End If
                    Next voce


                    Dim riga As Integer = 0
                    Dim strVoce As String = ""
                    For Each voce As AccountRow2 In CostEntries
                        If voce.ClassRef.Trim = "" And voce.Code.StartsWith(RevenuePrefix) Then
                            .Rows(riga).Cells(1).Value = voce.Code
                            .Rows(riga).Cells(2).Value = voce.Description.TrimEnd
                            ' For revenue the sign is reversed: Actual minus MonthAmount. For
                            ' example, Actual 500 and MonthAmount 100 give 400.
                            .Rows(riga).Cells(3).Value = FormatDecimalPlaces(voce.Actual - voce.MonthAmount, 2)

                            riga = riga + 1
                        End If
                    Next voce
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Errore GRIGLIA Abbinamenti")
                End Try

                'Allineamenti delle colonne
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' The revenue group columns are right-aligned as amounts, as in the cost matrix.
                For col As Integer = FixedColumnCount + 1 To flexAbbinamentiRicavi.ColumnCount - 1
                    .Columns(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Next col

            End With

        Catch ex As Exception
            ' A failure while setting up one grid skips the grids that come after it, but the
            ' steps below still run.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        End Try

        ' The freshly loaded state is marked unchanged before the follow-up loads run.
        _isDirty = False
        ' This runs only after both matrices have been sized and filled.
        LoadAllocations()
        ImportRevenueRows()
        ' The returned count comes from the reading loop, so it is returned even when building a
        ' grid failed.
        Return nCostiColonne    'Num. Voci di Costo con codice di gruppo
    End Function


End Class
End Namespace
