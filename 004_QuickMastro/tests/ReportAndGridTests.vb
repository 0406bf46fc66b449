' Reports, grids and printing: jobs of their folders that are in the build.
Public Class ReportAndGridTests
    ' Table paths of a company folder of its own: paths left by another test may name a folder it
    ' has deleted, where the openers' lock loop would ask Retry/Cancel for ever.
    Public Sub New()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "partf" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    ' The lot/model choice the invoice forms open (GridForms.GridSelectionForm): the rows typed in
    ' come back in order, and rows left blank or holding only spaces are skipped.
    <Fact>
    Public Sub SelectionGridReturnsOnlyTheFilledRows()
        Using f As New GridForms.GridSelectionForm()
            f.FlexGrid.TextMatrix(0, 0) = "LOT1"
            f.FlexGrid.TextMatrix(1, 0) = "   "
            f.FlexGrid.TextMatrix(3, 0) = "LOT2 "
            Assert.Equal(New List(Of String) From {"LOT1", "LOT2 "}, f.GetNonBlankItems())
        End Using
    End Sub

    ' The results log the document list and the telematic services show (GridResultsDialog): a line
    ' lands in the Log column, an error line is marked, and configuring again empties the log.
    <Fact>
    Public Sub ResultsLogMarksErrorLinesAndConfigureEmptiesIt()
        Using f As New GridResultsDialog.ResultsForm()
            f.ConfigureGrid()
            f.AddResultLine("ok")
            f.AddResultLine("failed", True)
            Dim g = f.gridResults
            Assert.Equal("failed", g.TextMatrix(g.RowCount - 1, 3))
            Assert.Equal(Drawing.Color.Maroon, g.Rows(g.RowCount - 1).DefaultCellStyle.BackColor)
            Assert.NotEqual(Drawing.Color.Maroon, g.Rows(g.RowCount - 2).DefaultCellStyle.BackColor)
            f.ConfigureGrid()
            Assert.Equal(0, g.RowCount)
        End Using
    End Sub

    ' Gestione tabelle (App.VatDetails.VatRateForm, opened as the archive menu does): each stored VAT
    ' code with a code becomes one grid row, numeric codes lose their leading zeros, and the
    ' requested code is found in the grid.
    <Fact>
    Public Sub VatRateTableListsStoredCodesAndFindsTheSelectedOne()
        Dim t As String = IO.Path.Combine(IO.Path.GetTempPath(), "partf" & Guid.NewGuid().ToString("N") & ".dbf")
        Apollo.ApolloAPI.sx_Use(t, "T")
        For Each r As String() In {New String() {"", "blank"}, New String() {"007", "seven"}, New String() {"EX", "exempt"}}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("CB_HANDOVERS.CNTCODE", 1024, r(0))
            Apollo.ApolloAPI.sx_Replace("CB_HANDOVERS.CNOCNT", 1024, r(1))
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        SessionState.AppState.ReportDateColumn = t
        Using f As New App.VatDetails.VatRateForm()
            f.Hide() : f.IsClosing = True : f.SelectedCode = "EX"
            f.PopulateForm()
            Dim g = f.FlexConti
            Assert.Equal(2, g.RowCount)
            Assert.Equal({"7", "seven"}, {g.TextMatrix(0, 0), g.TextMatrix(0, 1)})
            Assert.Equal("exempt", f.SelectedDescription)
        End Using
        IO.File.Delete(t)
    End Sub
    ' Gestione tabelle again: a dot-prefixed code whose text holds the marker has the marker
    ' stripped from its record and the table is loaded once more, after a message; the grid then
    ' lists each stored code once.
    <Fact>
    Public Sub VatRateTableReloadAfterCleanupListsEachCodeOnce()
        Dim t As String = IO.Path.Combine(IO.Path.GetTempPath(), "partf" & Guid.NewGuid().ToString("N") & ".dbf")
        Dim textField As String = Resources2.StringTable.GetString2(30608), marker As String = Resources2.StringTable.GetString2(1458)
        Apollo.ApolloAPI.sx_Use(t, "T")
        For Each r As String() In {New String() {"007", "seven", ""}, New String() {"EX", "exempt", ""}, New String() {".X", "dot", "note" & marker}}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("CB_HANDOVERS.CNTCODE", 1024, r(0))
            Apollo.ApolloAPI.sx_Replace("CB_HANDOVERS.CNOCNT", 1024, r(1))
            Apollo.ApolloAPI.sx_Replace(textField, 1024, r(2))
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        SessionState.AppState.ReportDateColumn = t
        SessionState.AppState.IsMultiSelect = False : SessionState.AppState.IsSearchEnabled = False
        SessionState.AppState.AllowDelete = False : SessionState.AppState.AllowCreate = False
        ' The message shown before the reload is closed as soon as it shows.
        Using tm As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler tm.Tick, Sub()
                                    For Each m As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                        If m.GetType().Name.Contains("MessageBox") Then m.Close()
                                    Next
                                End Sub
            tm.Start()
            Using f As New App.VatDetails.VatRateForm()
                f.Hide() : f.IsClosing = True : f.SelectedCode = "EX"
                f.PopulateForm()
                Dim g = f.FlexConti
                Assert.Equal(2, g.RowCount)
                Assert.Equal({"7", "EX"}, {g.TextMatrix(0, 0), g.TextMatrix(1, 0)})
            End Using
        End Using
        Apollo.ApolloAPI.sx_Use(t, "T") : Apollo.ApolloAPI.sx_Go(3)
        Assert.Equal("note", Apollo.ApolloAPI.sx_GetString(textField).Trim)
        Apollo.ApolloAPI.sx_CloseAll()
        IO.File.Delete(t)
    End Sub

    ' Gestione tabelle, deleting a code (cmdDelete, answered OK): the code's linked fields are
    ' emptied and the table is loaded once more; the grid then lists each stored code once.
    <Fact>
    Public Sub VatRateTableReloadAfterDeleteListsEachCodeOnce()
        Dim t As String = IO.Path.Combine(IO.Path.GetTempPath(), "partf" & Guid.NewGuid().ToString("N") & ".dbf")
        Apollo.ApolloAPI.sx_Use(t, "T")
        For Each r As String() In {New String() {"007", "seven"}, New String() {"EX", "exempt"}}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("CB_HANDOVERS.CNTCODE", 1024, r(0))
            Apollo.ApolloAPI.sx_Replace("CB_HANDOVERS.CNOCNT", 1024, r(1))
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        SessionState.AppState.ReportDateColumn = t
        SessionState.AppState.IsMultiSelect = False : SessionState.AppState.IsSearchEnabled = False
        SessionState.AppState.AllowDelete = False : SessionState.AppState.AllowCreate = False
        ' The question gets OK, any other message is closed.
        Using tm As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler tm.Tick, Sub()
                                    For Each m As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                        If m.GetType().Name.Contains("MessageBox") AndAlso m.Visible Then
                                            Dim ok = m.Controls.OfType(Of Windows.Forms.Button).FirstOrDefault(Function(b) b.Text = "OK")
                                            If ok IsNot Nothing Then m.BeginInvoke(Sub() ok.PerformClick()) Else m.Close()
                                        End If
                                    Next
                                End Sub
            tm.Start()
            Using f As New App.VatDetails.VatRateForm()
                f.Hide() : f.IsClosing = True : f.SelectedCode = "EX"
                f.PopulateForm()
                Dim g = f.FlexConti
                g.CurrentCell = g.Rows(1).Cells(0)
                GetType(App.VatDetails.VatRateForm).GetMethod("OnDeleteClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
                Assert.Equal(2, g.RowCount)
                Assert.Equal({"7", "EX"}, {g.TextMatrix(0, 0), g.TextMatrix(1, 0)})
            End Using
        End Using
        Apollo.ApolloAPI.sx_CloseAll()
        IO.File.Delete(t)
    End Sub

    ' The digital-preservation lookup (AllocationReport.TrovaDigital) over the table
    ' OpenReportDateColumnTable opens: a code found in the first of two records gives that record's
    ' description and its ABI, not the last record's.
    <Fact>
    Public Sub DigitalLookupGivesTheMatchedRecordsAbi()
        Dim t As String = IO.Path.Combine(IO.Path.GetTempPath(), "partf" & Guid.NewGuid().ToString("N") & ".dbf")
        Apollo.ApolloAPI.sx_Use(t, "T")
        For Each r As String() In {New String() {"A1", "first", "11111"}, New String() {"B2", "second", "22222"}}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("NSCOD", 1024, r(0))
            Apollo.ApolloAPI.sx_Replace("DSCOD", 1024, r(1))
            Apollo.ApolloAPI.sx_Replace("ABI", 1024, r(2))
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        SessionState.AppState.ReportDateColumn = t
        Assert.True(Data.BatchRunner.OpenReportDateColumnTable("", True))
        Dim abi As String = ""
        Assert.Equal("first", ApolloGridReports.AllocationReport.TrovaDigital("A1", abi))
        Assert.Equal("11111", abi.Trim)
        Apollo.ApolloAPI.sx_CloseAll()
        IO.File.Delete(t)
    End Sub
    ' The stock-table rewrite the balance close runs (Reports.Export.ExportTasks): the table opened by
    ' OpenReportExtraColumnCTable and then the one opened by OpenReportExtraColumnDTable are each rewritten in the order of the
    ' first three characters of the order code followed by the article code.
    <Fact>
    Public Sub SortedExportRewritesBothTablesInKeyOrder()
        Dim f As String() = {Resources2.StringTable.GetString2(599924), Resources2.StringTable.GetString2(599934), Resources2.StringTable.GetString2(599944)}
        SessionState.AppState.ReportExtraColumnC = IO.Path.GetTempFileName()
        SessionState.AppState.ReportExtraColumnD = IO.Path.GetTempFileName()
        Data.BatchRunner.OpenReportExtraColumnCTable(Resources2.StringTable.GetString2(70), False)
        Data.BatchRunner.OpenReportExtraColumnDTable(Resources2.StringTable.GetString2(70), False)
        Dim areas As Short() = {Data.BatchRunner.ReportExtraColumnCArea, Data.BatchRunner.FourthPassCursor}
        For Each a In areas
            Apollo.ApolloAPI.sx_Select(a)
            For Each r In {({"ZZZ1", "B"}), ({"AAA9", "C"}), ({"ZZZ0", "A"})}
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Replace(f(0), 1024, r(0)) : Apollo.ApolloAPI.sx_Replace(f(1), 1024, r(1))
                Apollo.ApolloAPI.sx_PutDouble(f(2), 1)
            Next
        Next
        Global.Reports.Export.ExportTasks.ExportSortedRecords()
        For Each a In areas
            Apollo.ApolloAPI.sx_Select(a) : Apollo.ApolloAPI.sx_GoTop()
            Dim got As New List(Of String)
            While Not Apollo.ApolloAPI.sx_Eof()
                got.Add(Apollo.ApolloAPI.sx_GetString(f(0)).Trim & Apollo.ApolloAPI.sx_GetString(f(1)).Trim)
                Apollo.ApolloAPI.sx_Skip(1)
            End While
            Assert.Equal({"AAA9C", "ZZZ0A", "ZZZ1B"}, got.ToArray())
        Next
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' The same rewrite with an order code blank or shorter than three characters: its key is the code
    ' as it is, and both tables are still rewritten.
    <Fact>
    Public Sub SortedExportTakesShortOrderCodes()
        Dim f As String() = {Resources2.StringTable.GetString2(599924), Resources2.StringTable.GetString2(599934), Resources2.StringTable.GetString2(599944)}
        SessionState.AppState.ReportExtraColumnC = IO.Path.GetTempFileName()
        SessionState.AppState.ReportExtraColumnD = IO.Path.GetTempFileName()
        Data.BatchRunner.OpenReportExtraColumnCTable(Resources2.StringTable.GetString2(70), False)
        Data.BatchRunner.OpenReportExtraColumnDTable(Resources2.StringTable.GetString2(70), False)
        Dim areas As Short() = {Data.BatchRunner.ReportExtraColumnCArea, Data.BatchRunner.FourthPassCursor}
        For Each a In areas
            Apollo.ApolloAPI.sx_Select(a)
            For Each r In {({"ZZZ1", "B"}), ({"AB", "C"}), ({"", "A"})}
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Replace(f(0), 1024, r(0)) : Apollo.ApolloAPI.sx_Replace(f(1), 1024, r(1))
            Next
        Next
        Global.Reports.Export.ExportTasks.ExportSortedRecords()
        For Each a In areas
            Apollo.ApolloAPI.sx_Select(a) : Apollo.ApolloAPI.sx_GoTop()
            Dim got As New List(Of String)
            While Not Apollo.ApolloAPI.sx_Eof()
                got.Add(Apollo.ApolloAPI.sx_GetString(f(0)).Trim & Apollo.ApolloAPI.sx_GetString(f(1)).Trim)
                Apollo.ApolloAPI.sx_Skip(1)
            End While
            Assert.Equal({"A", "ABC", "ZZZ1B"}, got.ToArray())
        Next
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' The prorata summary (AllocationReport.BuildProrataSummary, report not locked), monthly, period 2
    ' with the reference date outside it: the carry that period 1 wrote on record 2 is read and, with
    ' nothing to split, carried on to record 3.
    <Fact>
    Public Sub ProrataSummaryCarriesOnThePeriodsOwnCarry()
        Dim carry As String = Resources2.StringTable.GetString2(270498)
        SessionState.AppState.IsReportLocked = False : SessionState.AppState.IsPrepaid = False
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.ClientNote = "24" : SessionState.AppState.UnitOfMeasure = ""
        SessionState.AppState.VatPeriodicity = "" : SessionState.AppState.CurrencySymbol = "31/12/2024"
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportCodeColumn, "L")
        For r = 1 To 14
            Apollo.ApolloAPI.sx_AppendBlank() : Apollo.ApolloAPI.sx_PutDouble(carry, If(r = 2, 90, 0))
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        Dim codes(100) As String, amounts(100, 1) As Decimal, g As New UC_FLEXGRID.UC_DataGridView, a, b, c As Decimal
        For i = 0 To 100 : codes(i) = "" : Next
        ApolloGridReports.AllocationReport.BuildProrataSummary("2", "01/02/2024", "29/02/2024", codes, amounts, amounts, g, a, b, c)
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportCodeColumn, "L")
        Apollo.ApolloAPI.sx_Go(3)
        Assert.Equal(90.0, Apollo.ApolloAPI.sx_GetDouble(carry))
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' The VAT settlement (Accounting2's VAT menu: AllocationReport.WriteRow outside secure mode): only
    ' entries dated inside the period reach the sums (an in-period slot amount cannot be read here: the
    ' amount parser appends a hidden-string placeholder), and the statement ends with the marker row the
    ' secure builder cuts at, then the balance row.
    <Fact>
    Public Sub VatSettlementLeavesOutEntriesOfOtherDates()
        SessionState.AppState.HeaderRowHeight = 15 : SessionState.AppState.IsSecureMode = False
        For Each n In {"ReportSequenceColumn", "ReportIdColumn", "ReportNoteColumn", "ReportTypeColumn", "ReportCategoryColumn", "ReportBranchColumn", "ReportAccountColumn", "ReportRegionColumn", "ReportOwnerColumn"}
            GetType(SessionState.AppState).GetField(n).SetValue(Nothing, IO.Path.GetTempFileName())
        Next
        Data.BatchRunner.OpenReportIdColumnTable(Resources2.StringTable.GetString2(70), False)
        For Each r In {({"15042024", "22", "      900       198 A"}), ({"28022024", "10", "       50         5 D"})}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, r(0))
            Apollo.ApolloAPI.sx_Replace("_MOV_PREVENDIT_1", 1024, r(1))
            Apollo.ApolloAPI.sx_Replace("_gsdm_mov_articoli_1", 1024, "DOC0001" & r(2))
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        Dim g As New UC_FLEXGRID.UC_DataGridView
        Dim t(7) As Decimal
        ApolloGridReports.AllocationReport.WriteRow(g, "", t(0), t(1), t(2), t(3), t(4), t(5), t(6), t(7), False, "01/03/2024", "31/03/2024", 2024)
        Assert.Equal({0D, 0D, 0D}, {t(0), t(1), t(2)})
        Assert.Equal(Resources2.StringTable.GetString2(1199920), g.TextMatrix(g.RowCount - 2, 0))
        Assert.Equal(Format$(0D, "#,##0.00"), g.TextMatrix(g.RowCount - 1, 5))
    End Sub
End Class
