' Fills the import form's mapping grids from two report tables and handles its help, confirm,
' refresh and preview buttons. The three loaders rebuild flexAbbinamento with one row per record
' of the report output text table, and keep a NumberingKey per row in _flexHeaderItems that holds
' that row's grid index. LoadImportData also builds _detailRows from the report date column table
' for flexCodIVA. BatchRunner opens each table, and the sx_ calls then walk it in the order GoTop,
' Eof, Skip and Close. OnConfirmClick checks the headers for the selected option and runs the
' import, and closes the form unless RunImport returns False.
Imports Activation
Imports Apollo.ApolloAPI
Imports Data
Imports Ledger.Numbering.DocumentNumbering
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AccountingImport
Partial Friend Class ImportForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two-dimensional text array that OnPreviewClick reads: grid row i of flexAbbinamento maps to
    ''' array row i + 1, with one array column per grid column. It must be sized to at least
    ''' RowCount + 1 rows and Cols columns before the preview runs, or the lookup goes out of
    ''' bounds.
    ''' </summary>
    Dim miaLINEA(,) As String


    ''' <summary>
    ''' Full first load: header grid, detail rows, earlier selections, then the first tab with
    ''' FrameCEE shown. Any run-time error shows its text in a critical message box, and Resume Next
    ''' continues with the following statement, so one failure does not stop the rest of the load.
    ''' </summary>
    Sub LoadImportData()

        On Error GoTo ERRORE_DD

        Dim miaFattura As String = ""
        Dim fatVecchia As String = ""

        txtDataFiltro1.Text = AppState.CurrencyCode
        txtDataFiltro2.Text = AppState.CurrencySymbol
        lblDescrive3.Text = StringTable.GetString2(584752)

        ' A new list is started on each load, so keys from an earlier load never point at rows of
        ' the rebuilt grid.
        _flexHeaderItems = New List(Of NumberingKey)

        With flexAbbinamento
            .DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DodgerBlue
            .DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
            .RowHeadersDefaultCellStyle.BackColor = Color.FromArgb(238, 200, 104)
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            ' FixedCols is cleared before RowCount is reset to zero and the column count is set,
            ' then one fixed column is set again, which gives a grid of 11 columns that starts
            ' with no rows.
            .FixedCols = 0
            .FixedRows = 0
            .RowCount = 0
            .Cols = 11
            .FixedCols = 1

            BatchRunner.OpenReportOutputTextTable("", True)
            sx_GoTop()
            Do While sx_Eof() = False

                Dim NunoveProt As String = sx_GetString(StringTable.GetString2(79034)) & StringTable.GetString2(480) & sx_GetString(StringTable.GetString2(79042))

                Dim chiave As New NumberingKey
                chiave.Prefix = sx_GetString(StringTable.GetString2(79034))
                chiave.StationCode = sx_GetString(StringTable.GetString2(79050))

                ' AddItem returns the index of the new row. Storing it in StatusText ties each key
                ' in _flexHeaderItems to its grid row. Str puts a leading blank before
                ' non-negative numbers, so row 3 is stored as " 3".
                Dim rigaEsterna As Integer = .AddItem(StringTable.GetString2(480), -1)
                chiave.StatusText = Str(rigaEsterna)
                _flexHeaderItems.Add(chiave)

                .Rows(rigaEsterna).HeaderCell.Value = NunoveProt & StringTable.GetString2(480) & chiave.StationCode

                sx_Skip(1)
            Loop
            sx_Close()

            ' Every column, including the fixed one, gets the same width of 120.
            For i As Integer = 0 To .Cols - 1
                .ColWidth(i) = 120
            Next


        End With

        _detailRows = New List(Of JournalEntry)
        With flexCodIVA
            .DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DodgerBlue
            .DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
            .RowHeadersDefaultCellStyle.BackColor = Color.FromArgb(238, 200, 104)
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .Cols = 1
            .FixedCols = 1
            .RowCount = 0
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft

            BatchRunner.OpenReportDateColumnTable("", True)
            ' Selects the date column area and selects it again at the top of each pass, so every
            ' read in the loop comes from that table.
            sx_Select(BatchRunner.ReportDateColumnArea)

            Dim Codiva1 As String = Space(3)
            sx_GoTop()
            Do While Not sx_Eof()
                sx_Select(BatchRunner.ReportDateColumnArea)

                Codiva1 = sx_GetString(StringTable.GetString2(135564)).Trim()
                Dim codiConto As String = sx_GetString(StringTable.GetString2(135572)).Trim()

                Dim CodMast As String = sx_GetString(StringTable.GetString2(30632)).Trim()
                Dim miAliquota As String = sx_GetString(StringTable.GetString2(135772))
                Dim miDetraibile As String = sx_GetString(StringTable.GetString2(135780))
                Dim miDESEsigibile As String = sx_GetString(StringTable.GetString2(135802))
                Dim miCODEsenzione As String = sx_GetString(StringTable.GetString2(385282))
                Dim miPerUnoNumerico As String = sx_GetString(StringTable.GetString2(30402))
                Dim miPerDue As String = sx_GetString(StringTable.GetString2(385306))
                Dim miPerTre As String = sx_GetString(StringTable.GetString2(385328))
                Dim miPerQuattro As String = sx_GetString(StringTable.GetString2(385342))
                Dim miPerCinque As String = sx_GetString(StringTable.GetString2(385362))
                Dim miPerSei As String = sx_GetString(StringTable.GetString2(385382))
                Dim miPercInde As String = sx_GetString(StringTable.GetString2(385400)).Trim()
                Dim miPercAnal As String = sx_GetString(StringTable.GetString2(385420)).Trim()
                Dim miPercLoco As String = sx_GetString(StringTable.GetString2(30608)).Trim()
                Dim recOrigi As Integer = sx_RecNo()
                ' Strips leading zeros from codes that start with a number. For example, "022"
                ' gives Val 22 and Str " 22", and Trim makes it "22". A code such as "N1" has Val
                ' 0 and stays as it is.
                If Val(Codiva1) > 0 Then _
                    Codiva1 = Trim(Str(Val(Codiva1)))

                ' Appending a space means Mid always has a first character to compare, even when
                ' the code is empty. When all four AppState flags are off and that first character
                ' matches, the code is blanked, so the Len test below skips the record.
                If (Not AppState.IsMultiSelect) And (Not AppState.IsSearchEnabled) And (Not AppState.AllowDelete) And (Not AppState.AllowCreate) _
                    And (Mid(Codiva1 & Space(1), 1, 1) = StringTable.GetString2(46)) Then Codiva1 = ""
                If (Not AppState.IsSecureMode) And (fatVecchia = StringTable.GetString2(16796)) Then Codiva1 = ""

                miaFattura = Trim(Codiva1) & StringTable.GetString2(11550) & codiConto

                ' Only records whose code is still non-empty become JournalEntry rows, with the
                ' code as AccountCode and the account text as Description.
                If Len(Trim(Codiva1)) > 0 Then

                    Dim fsd As New JournalEntry With {
                        .AccountCode = Codiva1.Trim(),
                        .Description = codiConto
                    }

                    _detailRows.Add(fsd)


                End If

                sx_Skip(1)
            Loop

            sx_Select(BatchRunner.ReportDateColumnArea)
            sx_Close()
        End With

        ' Runs after both grids and their backing lists are built, so earlier selections have rows
        ' to land on.
        LoadPreviousSelections()

        SSTab.TabPages(1).Enabled = False
        SSTab.SelectedIndex = 0


        FrameCEE.Visible = True

        FlexSource.Row = 0
        FlexSource.Col = 0

        FlexSource.Focus()

        Exit Sub
ERRORE_DD:
        MsgBox(Err.Description, vbCritical, StringTable.GetString2(1720))
        Resume Next
    End Sub

    ''' <summary>
    ''' Rebuilds only the header grid with the same steps as LoadImportData, under a different label
    ''' text. It leaves the currency fields and the selected tab alone and calls PrepareGridColumns
    ''' instead of reloading earlier selections.
    ''' </summary>
    Sub LoadHeaderGrid()

        _flexHeaderItems = New List(Of NumberingKey)
        lblDescrive3.Text = StringTable.GetString2(585110)

        With flexAbbinamento
            .DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DodgerBlue
            .DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
            .RowHeadersDefaultCellStyle.BackColor = Color.FromArgb(238, 200, 104)
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .FixedCols = 0
            .FixedRows = 0
            .RowCount = 0
            .Cols = 11
            .FixedCols = 1

            BatchRunner.OpenReportOutputTextTable("", True)
            sx_GoTop()
            Do While sx_Eof() = False

                Dim rigaesterna As Integer = .AddItem(StringTable.GetString2(480), -1)

                Dim NunoveProt As String = sx_GetString(StringTable.GetString2(79034)) & StringTable.GetString2(480) & sx_GetString(StringTable.GetString2(79042))

                Dim chiave As New NumberingKey
                chiave.Prefix = sx_GetString(StringTable.GetString2(79034))
                chiave.StationCode = sx_GetString(StringTable.GetString2(79050))
                chiave.StatusText = Str(rigaesterna)
                _flexHeaderItems.Add(chiave)

                .Rows(rigaesterna).HeaderCell.Value = NunoveProt & StringTable.GetString2(480) & chiave.StationCode

                sx_Skip(1)
            Loop
            sx_Close()

            For i As Integer = 0 To .Cols - 1
                .ColWidth(i) = 120
            Next

        End With

        SSTab.TabPages(1).Enabled = False
        PrepareGridColumns()
        FlexSource.Row = 0
        FlexSource.Col = 0
        FlexSource.Focus()
    End Sub

    ''' <summary>
    ''' Refreshes the currency fields and the header grid the same way LoadImportData does, but
    ''' skips the flexCodIVA pass and restores state through ReloadPreviousGrids.
    ''' </summary>
    Sub ReloadHeaderView()

        txtDataFiltro1.Text = AppState.CurrencyCode
        txtDataFiltro2.Text = AppState.CurrencySymbol
        lblDescrive3.Text = StringTable.GetString2(584752)


        _flexHeaderItems = New List(Of NumberingKey)

        With flexAbbinamento
            .DefaultCellStyle.SelectionBackColor = System.Drawing.Color.DodgerBlue
            .DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
            .RowHeadersDefaultCellStyle.BackColor = Color.FromArgb(238, 200, 104)
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .FixedCols = 0
            .FixedRows = 0
            .RowCount = 0
            .Cols = 11
            .FixedCols = 1

            BatchRunner.OpenReportOutputTextTable("", True)
            sx_GoTop()
            Do While sx_Eof() = False

                Dim NunoveProt As String = sx_GetString(StringTable.GetString2(79034)) & StringTable.GetString2(480) & sx_GetString(StringTable.GetString2(79042))

                Dim rigaesterna As Integer = .AddItem(StringTable.GetString2(480), -1)

                Dim chiave As New NumberingKey
                chiave.Prefix = sx_GetString(StringTable.GetString2(79034))
                chiave.StationCode = sx_GetString(StringTable.GetString2(79050))
                chiave.StatusText = Str(rigaesterna)
                _flexHeaderItems.Add(chiave)

                .Rows(rigaesterna).HeaderCell.Value = NunoveProt & StringTable.GetString2(480) & chiave.StationCode
                sx_Skip(1)
            Loop
            sx_Close()

            For i As Integer = 0 To .Cols - 1
                .ColWidth(i) = 120
            Next


        End With
        SSTab.TabPages(1).Enabled = False
        SSTab.SelectedIndex = 0
        ReloadPreviousGrids()


        FlexSource.Row = 0
        FlexSource.Col = 0

        FlexSource.Focus()


    End Sub


    Private Sub OnHelpClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        Dim helpForm As New frm_HELP
        helpForm.SetInfo(StringTable.GetString2(585474))
        ' ShowDialog blocks until the help window is dismissed, so Close runs only after the user
        ' is done with it.
        helpForm.ShowDialog()
        helpForm.Close()
    End Sub

    ''' <summary>
    ''' Checks run in order: the license field check, then duplicate source headers, then the checks
    ''' of the selected option. Any failure leaves the form as it is.
    ''' </summary>
    Private Sub OnConfirmClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImport.Click
        Dim decideOk As Boolean

        If Not LicenseChecks.IsFieldEditable(StringTable.GetString2(585498), False) Then Exit Sub

        If CheckDuplicateHeaders(flexSourceHeader, StringTable.GetString2(585534)) Then Exit Sub

        ' Only the RunImport calls below can set this to False. The plan-of-accounts branch, or no
        ' checked option, leaves it True, so the form closes after that branch.
        decideOk = True

        If optPDC.Checked Then

            If Not ValidateHeaders() Then Exit Sub

            If Not HasMatchingSourceRows() Then
                MsgBox(StringTable.GetString2(585598), vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If

            labeltop.Visible = True
            Me.ProgressBar.Visible = True


            ProcessGridRows()

            labeltop.Visible = False
            Me.ProgressBar.Visible = False

        End If

        If optPrimaNota.Checked Then

            If Not ValidateOptionalHeaders() Then Exit Sub

            If Not HasMatchingSourceRows() Then
                MsgBox(StringTable.GetString2(585598), vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If

            labeltop.Visible = True
            Me.ProgressBar.Visible = True

            ' The second step runs only if RunImport succeeded. Its own result does not affect
            ' whether the form closes.
            decideOk = RunImport()
            If decideOk Then
                If ProcessFlexGrid() Then
                End If
            End If

            labeltop.Visible = False
            Me.ProgressBar.Visible = False

        End If

        If optFV.Checked Or optFA.Checked Then

            If Not ValidateHeaderColumns() Then Exit Sub

            If Not HasMatchingSourceRows() Then
                MsgBox(StringTable.GetString2(585704), vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If

            labeltop.Visible = True
            Me.ProgressBar.Visible = True

            ' Same two-step pattern as the previous branch, used for both FV and FA, with
            ' RunImport2 as the second step.
            decideOk = RunImport()
            If decideOk Then
                If RunImport2() Then
                End If
            End If
            labeltop.Visible = False
            Me.ProgressBar.Visible = False


        End If

        ' The frames are switched first. If the import failed, the branch below restores the tab
        ' view, with the second tab disabled and the first one selected.
        SSTab.Visible = False
        FrameImporta.Visible = False
        FrameHeader.Visible = True
        FrameHeader.Enabled = True

        FrameCEE.Visible = False


        If decideOk Then
            Me.Close()

        Else
            SSTab.Visible = True
            SSTab.TabPages(1).Enabled = False
            SSTab.SelectedIndex = 0
            FrameImporta.Visible = False

            FrameHeader.Visible = False

        End If


    End Sub

    Private Sub OnRefreshClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRicaricaFile.Click

        ' The grids are reset before the mapping is read again from the file, so the new mapping
        ' is not added to old rows.
        PrepareImportGrids()

        PopulateMappingFromFile()


    End Sub

    ''' <summary>
    ''' Reloads the grids, then shows a modal list with one line per non-blank miaLINEA cell, each
    ''' prefixed by its grid row's header text. The return value of HasMatchingSourceRows is not
    ''' used here.
    ''' </summary>
    Private Sub OnPreviewClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdVerificaConti.Click

        ReloadFlexGrids()
        HasMatchingSourceRows()
        Dim i As Integer


        Dim elenco = New MessageLists.MappingCheckForm

        elenco.FlexGrid.RowCount = 0
        elenco.FlexGrid.Cols = 2

        elenco.FlexGrid.ColWidth(0) = 500
        elenco.FlexGrid.ColWidth(1) = 100
        elenco.FlexGrid.ExtendLastCol = False
        elenco.Text = StringTable.GetString2(585818)

        For i = 0 To flexAbbinamento.RowCount - 1
            For k As Integer = 0 To flexAbbinamento.Cols - 1
                ' Array row i + 1 matches grid row i. Cells that are blank after trimming are left
                ' out of the list.
                If miaLINEA(i + 1, k).Trim <> "" Then

                    With elenco
                        Dim PROTAMS As String
                        PROTAMS = CStr(flexAbbinamento.Rows(i).HeaderCell.Value)

                        .AddGridRow(PROTAMS & StringTable.GetString2(11550) & miaLINEA(i + 1, k).Trim(), "", False)

                    End With

                End If
            Next
        Next
        ' Modal, so the import frame is decided only after the list is closed.
        elenco.ShowDialog()

        ' For FV and FA the import frame appears only when MapSourceCodes succeeds. For the other
        ' option below it always appears.
        If optFV.Checked Or optFA.Checked Then
            If MapSourceCodes() Then
                FrameImporta.Top = 0
                FrameImporta.Visible = True
            Else
                FrameImporta.Visible = False
            End If
        End If

        If optPrimaNota.Checked Then
            FrameImporta.Top = 0
            FrameImporta.Visible = True
        End If
    End Sub

End Class
End Namespace
