' Builds a VAT register report into a FlexGrid user control. ExportGridData clears the session's
' period-override fields, then hands the grid to PopulateGrid in secure or locked mode and to
' LoadGridRows otherwise. LoadGridRows works out a date range, walks nine register tables through
' the Apollo API, and sends each in-range entry's nine total lines to the Append*Record helpers,
' which share one entries array. It resets the module-level counters and amounts before the passes
' and reads the fee totals after them, so these fields carry state through the helper calls of a
' single build.
Namespace Reporting
Partial Module FlexGridHelper

#Region "Private Variables"
    Private _pendingBalance As Decimal
    Private _reserveBalance As Decimal
    Private Section1Count As Int32
    Private Section2Count As Int32
    Private Section3Count As Int32
    Private _columnIndex As Int32
    Private _firstPassStarted As Int32
    Private _firstColumnFull As Int32
    Private _selectedRow As Int32
    Private _auxIndex As Int32
    ''' <summary>
    ''' Per-section amounts and fees for the current build; the three fee fields make up the closing
    ''' DAMETTERE balance.
    ''' </summary>
    Private FirstAmount As Decimal
    Private Section1Fee As Decimal
    Private SecondAmount As Decimal
    Private Section2Fee As Decimal
    Private Section3Amount As Decimal
    Private Section3Fee As Decimal
    ''' <summary>
    ''' Tab separator that joins cell texts within each AddItem row string.
    ''' </summary>
    Private Const vb9 As String = vbTab
#End Region

    Private Sub ResetGridReference(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        Dim localGrid As UC_FLEXGRID.UC_DataGridView = grid
        localGrid = Nothing
        PassGridReference(grid)
    End Sub

    Private Sub PassGridReference(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        Dim localGrid As UC_FLEXGRID.UC_DataGridView = grid
        localGrid = Nothing
    End Sub

    Private Sub ClearGridLocal(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        Dim localGrid As UC_FLEXGRID.UC_DataGridView = grid
        localGrid = Nothing
    End Sub

    Public Sub ExportGridData(ByRef grid As UC_FLEXGRID.UC_DataGridView, sourceText As String, modeValue As Int16, extraText As String, firstFlag As Boolean, secondFlag As Boolean, Optional ByVal selectedIndex As Integer = -1)
        ' Clears the half-year override; LoadGridRows reads LastSyncText and ServerVersion only
        ' while IsPrepaid is True, so a range left by an earlier build is not reused.
        SessionState.AppState.LastSyncText = ""
        SessionState.AppState.ServerVersion = ""
        SessionState.AppState.IsPrepaid = False
        If SessionState.AppState.IsSecureMode Or SessionState.AppState.IsReportLocked Then
            PopulateGrid(grid, sourceText, modeValue, extraText, firstFlag, secondFlag, selectedIndex)
        Else
            LoadGridRows(grid, sourceText, modeValue, extraText, firstFlag, secondFlag, selectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' The standard builder: scans the nine register passes (modes HeaderRowHeight + 1 to + 9, as
    ''' GenerateTallyReport does) for entries of the period, files each entry's TotaleNN lines into
    ''' the three sections (Append*Record), writes them with FillReportGrid and ends with the
    ''' "DAMETTERE" row: the VAT of customers and receipts less that of suppliers. The period is the
    ''' year of CurrencyCode, the half PopulateGrid sets (IsPrepaid), or period i (month, or quarter
    ''' when Periodicity is 2) when i is above 0.
    ''' </summary>
    Private Sub LoadGridRows(ByRef a As UC_FLEXGRID.UC_DataGridView, ByVal c As String, ByVal d As Short, ByVal e As String, ByVal f As Boolean, ByVal g As Boolean, Optional ByVal i As Integer = -1)
        ' Characters 7 to 10 of CurrencyCode are read as the year, so "xxxxxx2023" gives 2023; Val
        ' of non-numeric text gives 0, which falls back to the current year.
        Dim anno As Integer = CInt(Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)))
        If anno < 1 Then anno = Today.Year
        Dim dal As String = "01/01/" & anno, al As String = "31/12/" & anno
        If SessionState.AppState.IsPrepaid And Trim(SessionState.AppState.LastSyncText) <> "" Then
            dal = SessionState.AppState.LastSyncText : al = SessionState.AppState.ServerVersion
        End If
        If i > 0 Then
            ' Each period covers three months when Periodicity is 2 and one month otherwise.
            ' Quarter i=3 gives m1=7 and m2=9, so the range is 01/07 to 30/09; month i=2 ends on
            ' 28 or 29 because DaysInMonth is used.
            Dim mesi As Integer = If(Val(SessionState.AppState.Periodicity) = 2, 3, 1)
            Dim m1 As Integer = (i - 1) * mesi + 1, m2 As Integer = m1 + mesi - 1
            dal = "01/" & Format(m1, "00") & "/" & anno
            al = Format(Date.DaysInMonth(anno, m2), "00") & "/" & Format(m2, "00") & "/" & anno
        End If
        ' Makes sure the grid has seven columns before the header row is added.
        If a.ColumnCount < 7 Then a.ColumnCount = 7
        ' Header row: the caller's text, then the start and end dates.
        a.AddItem(e & vb9 & dal & vb9 & al, -1)
        Dim entries(9001, 3) As String
        ' Counters restart at 1 and every total restarts at 0, so a new build never adds to an
        ' earlier one.
        Section1Count = 1 : Section2Count = 1 : Section3Count = 1
        FirstAmount = 0 : Section1Fee = 0 : SecondAmount = 0 : Section2Fee = 0 : Section3Amount = 0 : Section3Fee = 0
        _firstColumnFull = 0 : _selectedRow = 0 : _section2Full = 0
        Global.Data.BatchRunner.OpenReportTertiaryTable("", True)
        For pass As Integer = 0 To 8
            ' Passes 0 to 8 select modes HeaderRowHeight+1 to HeaderRowHeight+9.
            Dim modo As Integer = SessionState.AppState.HeaderRowHeight + 1 + pass
            Dim esci As Integer = 0
            ModeRouting.ModeRouter.ApplyMode(modo, esci, "")
            ' A return of 3 from ApplyMode ends the whole build. The grid then keeps only its
            ' header row, with no DAMETTERE row.
            If esci = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If
            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoTop()
            Do While Apollo.ApolloAPI.sx_Eof() = 0
                Dim ok As Integer = 0
                ' Modes 21 to 24 test a month field and the other modes test a full date; either
                ' check sets ok to 1 when the value falls in range.
                If modo > 20 And modo < 25 Then
                    Calculations.DateChecks.IsMonthInRange(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135036)), dal, al, ok)
                Else
                    Calculations.DateChecks.IsDateInRange(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882)), dal, al, ok)
                End If
                If ok = 1 Then
                    Dim flag As String = Apollo.ApolloAPI.sx_GetString("ValoreIVA")
                    For n As Integer = 1 To 9
                        Dim riga As String = Apollo.ApolloAPI.sx_GetString("Totale" & n.ToString("00"))
                        ' Modes 17 to 20 use the primary record path and the others use the
                        ' secondary one; the matching state field is reset before each line.
                        If modo >= 17 And modo <= 20 Then
                            _firstPassStarted = 0
                            AppendPrimaryRecord(riga, entries, flag)
                        Else
                            _columnIndex = 0
                            AppendSecondaryRecord(riga, entries, flag)
                        End If
                    Next n
                End If
                ' Selecting the table again before Skip makes the skip move this pass's table,
                ' whatever area was selected while the lines were processed.
                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()
        Next pass
        FillReportGrid(a, entries)
        Dim dovuta As New QuickMastro.DateFormatter()
        ' Fees of 500, 200 and 300 give 500+200−300, written as "400.00".
        a.AddItem("DAMETTERE" & vb9 & c & vb9 & dovuta.Format(Section1Fee + Section2Fee - Section3Fee, "#,##0.00"), -1)
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

End Module
End Namespace
