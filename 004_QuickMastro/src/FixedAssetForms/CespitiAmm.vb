' Sets up the fixed-asset form and three grids that share one column layout. InitializeForm makes
' sure a client folder exists and titles the form and first tab with the current year. It fills
' the year list, builds the grid and loads records, and sets edit rights from TryLoadAssetFile. It
' then reads one field from the first record of a table through the Apollo API to decide which of
' two buttons is enabled. The three Configure routines give FlexIniCespiti or flexCespiti 14
' columns, numeric types, widths, alignments and a two-row gray header band.
Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Set to 50 by InitializeForm.
    ''' </summary>
    Private _rowBlockSize As Short
    ''' <summary>
    ''' Runs the whole form setup under one error handler. Any failure shows a message and setup
    ''' continues with the next statement, so one failed step does not stop the remaining controls
    ''' from being set.
    ''' </summary>
    Private Sub InitializeForm()
        On Error GoTo ERR_Form_Load
        Dim StrDitta As String
        Dim Filtro As String
        Dim TMore As Integer
        Dim I As Integer
        ' Folder path built from the client code, the region, the trimmed spacer and a fixed
        ' suffix. CreateDirectory also builds any missing parent folders, so later file access
        ' under this path finds the folder in place.
        StrDitta = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Trim(SessionState.AppState.SpacerTwenty) + Resources2.StringTable.GetString2(362164)
        If Not IO.Directory.Exists(StrDitta) Then IO.Directory.CreateDirectory(StrDitta)
        _hasChanges = False

        ' Mid takes four characters from position 7 of the current date text and uses them as the
        ' year. For a text such as 15/03/2024 this gives 2024. The same slice titles the form and
        ' fills the grid header.
        SSTabCelle.TabPages(0).Text = Resources2.StringTable.GetString2(371106) + Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

        _rowBlockSize = 50

        flexCespiti.Clear()
        FlexIniCespiti.Clear()
        FlexTmp.Clear()

        ' _isInitialized is True only from here until the end of this routine. Because errors
        ' resume, the reset below is still reached after a failed step.
        _isInitialized = True

        Me.Text = Resources2.StringTable.GetString2(371134) + SessionState.AppState.SpacerThirty + Resources2.StringTable.GetString2(371208) + Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)

        _fontSize = 9

        _defaultPeriodDays = 180

        ' Fills the list with the years 1985 to 2040 and remembers the index of the current year.
        ' If the current year falls outside that range, TMore stays 0 and 1985 is selected.
        cmbAnno.Items.Clear()
        For I = 1985 To 2040
            cmbAnno.Items.Add(Trim(Str(I)))
            If I = Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Then TMore = cmbAnno.Items.Count - 1
        Next I

        cmbAnno.SelectedIndex = TMore

        InitializeGrid()
        LoadRecords("")

        ' When TryLoadAssetFile succeeds, the grid is locked: cells change only from code.
        ' Otherwise typing edits cells directly and the grid is enabled. The button caption
        ' follows the state either way.
        If TryLoadAssetFile() Then
            cmdLock_Unlock.Text = Resources2.StringTable.GetString2(369820)
            _isLocked = True
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
        Else
            _isLocked = False
            cmdLock_Unlock.Text = Resources2.StringTable.GetString2(369856)
            flexCespiti.EditMode = DataGridViewEditMode.EditOnKeystroke
            flexCespiti.Enabled = True
        End If

        ' Opens the table, goes to record 1 and reads one trimmed field. The table is closed
        ' before the value is used, so only the first record decides the button state.
        Global.Data.BatchRunner.OpenReportAmountColumnTable("", True)

        Apollo.ApolloAPI.sx_Go(1)

        Filtro = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(363512)).Trim
        Apollo.ApolloAPI.sx_Close()

        ' A match enables only cmdCancellaAmmti. Any other value, including an empty field,
        ' enables only cmdContabilizzaAmm. Exactly one of the two buttons is usable after setup.
        If Filtro = Resources2.StringTable.GetString2(30576) Then

            cmdContabilizzaAmm.Enabled = False
            cmdCancellaAmmti.Enabled = True

        Else
            cmdCancellaAmmti.Enabled = False
            cmdContabilizzaAmm.Enabled = True
        End If

        _isInitialized = False

        Exit Sub
ERR_Form_Load:
        StrDitta = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Trim(SessionState.AppState.SpacerTwenty) + Resources2.StringTable.GetString2(362164)
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, vbExclamation, Resources2.StringTable.GetString2(2244))
        Resume Next

    End Sub
    ''' <summary>
    ''' Lays out FlexIniCespiti from scratch. It sets 10 rows and clears the contents before
    ''' styling. Columns 2 and 5 to 13 hold Double values, and column 1 accepts at most 60
    ''' characters.
    ''' </summary>
    Private Sub ConfigureInitialGrid()

        Dim I As Integer

        With FlexIniCespiti

            ' The grid is hidden while its many format changes are applied and shown again at the
            ' end.
            .Visible = False

            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(196698), 8)

            .Cols = 14

            .ColDataType(2) = GetType(Double)
            .ColDataType(5) = GetType(Double)
            .ColDataType(6) = GetType(Double)
            .ColDataType(7) = GetType(Double)
            .ColDataType(8) = GetType(Double)
            .ColDataType(9) = GetType(Double)
            .ColDataType(10) = GetType(Double)
            .ColDataType(11) = GetType(Double)
            .ColDataType(12) = GetType(Double)
            .ColDataType(13) = GetType(Double)

            .DecimalSeparator = Resources2.StringTable.GetString2(584)
            .FixedRows = 0
            .FixedCols = 0

            .RowCount = 10

            .Clear()

            .ColWidth(0) = 70
            .ColWidth(1) = 500
            .ColWidth(2) = 100
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight

            ' Widths set here are partly overridden further down. The final widths are 70, 400,
            ' 90, 60 and 60 for columns 0 to 4, and 90 for columns 6 to 13. Column 5 keeps the 100
            ' set here because the later loop only widens columns above 5.
            For I = 3 To 11

                .ColWidth(I) = 100
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight

            Next I

            .ColWidth(3) = 70
            .ColWidth(4) = 70
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            CType(FlexIniCespiti.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 60

            ' Row 0 cells in columns 1 and 8 are bold. Column 8 also carries the heading text with
            ' the current year.
            .CellFont(0, 1, 0, 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .CellAlign(0, 1, 0, 1) = DataGridViewContentAlignment.MiddleLeft

            .CellFont(0, 8, 0, 8, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .TextMatrix(0, 8) = Resources2.StringTable.GetString2(370584) + Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            .CellAlign(0, 8, 0, 8) = DataGridViewContentAlignment.MiddleLeft


            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight

            For I = 0 To 12
                .CellAlign(0, 11, 0, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(1, I, 2, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(2, I, 2, I) = DataGridViewContentAlignment.MiddleCenter
            Next I

            .ColWidth(0) = 70
            .ColWidth(1) = 400
            .ColWidth(2) = 90
            .ColWidth(3) = 60
            .ColWidth(4) = 60

            ' For each column, rows 1 and 2 are centered. Those two rows are then shaded light
            ' gray as a header band.
            For I = 0 To .ColumnCount - 1

                .CellAlign(0, 11, 0, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(1, I, 2, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(2, I, 2, I) = DataGridViewContentAlignment.MiddleCenter

                If I > 5 Then .ColWidth(I) = 90

            Next

            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .CellBack(1, 0, 2, .ColumnCount - 1) = System.Drawing.Color.LightGray
            ' Everything from row 3, column 2, to the last cell is right-aligned. The range uses
            ' the row count of the moment, so rows added later do not get this cell format.
            .CellAlign(3, 2, .RowCount - 1, .ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight
            .CellFont(0, 1, 0, 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .CellFont(0, 8, 0, 8, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold

            .Visible = True

        End With

    End Sub

    ''' <summary>
    ''' Gives FlexIniCespiti the same columns, types, widths and header styling as
    ''' ConfigureInitialGrid. It neither sets the row count nor clears the grid, so existing rows
    ''' and their values stay. The final column widths match, including 100 for column 5.
    ''' </summary>
    Private Sub ConfigureInitialGridSimple()
        Dim I As Integer

        With FlexIniCespiti

            .Visible = False

            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(196698), 8)

            .Cols = 14

            .FixedRows = 0
            .FixedCols = 0

            .ColWidth(0) = 70
            .ColWidth(1) = 500
            .ColWidth(2) = 100
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight

            For I = 3 To 11

                .ColWidth(I) = 100
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight

            Next I

            .ColWidth(3) = 70
            .ColWidth(4) = 70
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            CType(FlexIniCespiti.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 60

            .CellFont(0, 1, 0, 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .CellAlign(0, 1, 0, 1) = DataGridViewContentAlignment.MiddleLeft

            .CellFont(0, 8, 0, 8, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .TextMatrix(0, 8) = Resources2.StringTable.GetString2(370584) + Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            .CellAlign(0, 8, 0, 8) = DataGridViewContentAlignment.MiddleLeft


            .ColDataType(2) = GetType(Double)
            .ColDataType(5) = GetType(Double)
            .ColDataType(6) = GetType(Double)
            .ColDataType(7) = GetType(Double)
            .ColDataType(8) = GetType(Double)
            .ColDataType(9) = GetType(Double)
            .ColDataType(10) = GetType(Double)
            .ColDataType(11) = GetType(Double)
            .ColDataType(12) = GetType(Double)
            .ColDataType(13) = GetType(Double)

            .DecimalSeparator = Resources2.StringTable.GetString2(584)

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight

            For I = 0 To 12
                .CellAlign(0, 11, 0, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(1, I, 2, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(2, I, 2, I) = DataGridViewContentAlignment.MiddleCenter
            Next I

            .ColWidth(0) = 70
            .ColWidth(1) = 400
            .ColWidth(2) = 90
            .ColWidth(3) = 60
            .ColWidth(4) = 60

            For I = 0 To .ColumnCount - 1

                .CellAlign(0, 11, 0, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(1, I, 2, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(2, I, 2, I) = DataGridViewContentAlignment.MiddleCenter

                If I > 5 Then .ColWidth(I) = 90

            Next

            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .CellBack(1, 0, 2, .ColumnCount - 1) = System.Drawing.Color.LightGray
            ' The right-aligned body range ends at whatever row count the grid already has, since
            ' this routine does not set one.
            .CellAlign(3, 2, .RowCount - 1, .ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight
            .CellFont(0, 1, 0, 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .CellFont(0, 8, 0, 8, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold

            .Visible = True

        End With

    End Sub

    ''' <summary>
    ''' Styles flexCespiti with the shared 14-column layout. Column sizing is turned off so the
    ''' fixed widths hold. Columns 2 to 12 are typed Decimal, while column 13 keeps its existing
    ''' type.
    ''' </summary>
    Private Sub ConfigureAssetGrid()

        Dim I As Integer
        With flexCespiti

            .Visible = False
            .Cols = 14
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(196698), 8)

            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft

            CType(flexCespiti.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 60

            .CellFont(0, 1, 0, 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .CellAlign(0, 1, 0, 1) = DataGridViewContentAlignment.MiddleLeft
            .CellFont(0, 8, 0, 8, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .CellAlign(0, 8, 0, 8) = DataGridViewContentAlignment.MiddleLeft

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight

            ' The decimal separator comes from the string table, so the same resource governs
            ' number entry in all three grids.
            .DecimalSeparator = Resources2.StringTable.GetString2(584)


            For I = 2 To 12
                .ColDataType(I) = GetType(Decimal)
            Next

            .ColWidth(0) = 70
            .ColWidth(1) = 400
            .ColWidth(2) = 90
            .ColWidth(3) = 60
            .ColWidth(4) = 60

            ' Here the width rule starts above column 4. Columns 5 to 13 end at 90, unlike
            ' FlexIniCespiti where column 5 stays at 100.
            For I = 0 To .ColumnCount - 1

                .CellAlign(0, 11, 0, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(1, I, 2, I) = DataGridViewContentAlignment.MiddleCenter
                .CellAlign(2, I, 2, I) = DataGridViewContentAlignment.MiddleCenter

                If I > 4 Then .ColWidth(I) = 90

            Next

            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .CellBack(1, 0, 2, .ColumnCount - 1) = System.Drawing.Color.LightGray
            ' Right-aligns from row 3, column 2, across the rows present now. No row count is set
            ' in this routine, so the range depends on how many rows the grid already holds.
            .CellAlign(3, 2, .RowCount - 1, .ColumnCount - 1) = DataGridViewContentAlignment.MiddleRight
            .CellFont(0, 1, 0, 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            .CellFont(0, 8, 0, 8, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold

            .Visible = True

        End With
    End Sub
End Class

End Namespace
