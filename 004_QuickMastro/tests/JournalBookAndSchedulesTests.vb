Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' Accounts, accounting, ledgers, banks, payments: jobs opened the way their callers open them.
<Collection("AppState")>
Public Class JournalBookAndSchedulesTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "bs2_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        AppState.CurrencyCode = "01/01/2024" : AppState.CurrencySymbol = "31/12/2024"
        FileServices.FileSetup.rll_setfile()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        AppState.MainMenuForm.Dispose()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Appends records (field, value pairs) to a table through the Apollo stand-in.
    Private Shared Sub Fill(table As String, ParamArray records()() As String)
        sx_Use(table, "F", 0, 3)
        For Each rec In records
            sx_AppendBlank()
            For i = 0 To rec.Length - 1 Step 2
                sx_Replace(rec(i), 1024, rec(i + 1))
            Next
        Next
        sx_Commit()
        sx_CloseAll()
    End Sub

    ' A journal entry of the movements file: slot 0 of ten holds account (7) + amount (9) + sign, dated ddmmyyyy.
    Private Shared Function JournalEntry(account As String, amount As String, day As String) As String()
        Dim G = Function(n As Integer) Resources2.StringTable.GetString2(n)
        Dim rec As New List(Of String) From {G(134930) & "0", account & amount.PadRight(9) & "A", G(134882), day, G(134866), day, G(132866), "Fattura 7", G(134958), Space(17)}
        For i = 1 To 9 ' the other slots of the fixed record are blank
            rec.AddRange({G(134930) & i, Space(17)})
        Next
        Return rec.ToArray()
    End Function

    ' Opens the journal book the way the main window's handler does after frmLibroGiornale (first
    ' and last date), lists with the date-filter button and returns the grid's rows.
    Private Shared Function JournalBookRows() As List(Of String)
        Dim rows As New List(Of String)
        Dim frm As New AccountOperations.AccountOperationsForm
        frm._filterTextOne = AppState.CurrencyCode : frm._endCode = AppState.CurrencySymbol
        CoreTests.RunEntry(Sub() frm.ShowDialog(),
            Function(f)
                frm.cmdFiltroData.PerformClick()
                For r = 0 To frm.GridLibGio.RowCount - 1
                    rows.Add(frm.GridLibGio.TextMatrix(r, 0) & "|" & frm.GridLibGio.TextMatrix(r, 2) & "|" & frm.GridLibGio.TextMatrix(r, 5).Trim)
                Next
                Return CoreTests.CloseForm(f)
            End Function)
        Return rows
    End Function

    ' Journal book (btnLibroGiornale): an entry of the year is listed with its date, description
    ' and account, then the totals row.
    <Fact>
    Public Sub JournalBookListsAnEntryOfThePeriodAndTheTotals()
        Fill(AppState.ReportExtraColumnG, JournalEntry("4010001", "120.50", "15032024"))
        Dim rows = JournalBookRows()
        Assert.Equal(2, rows.Count)
        Assert.StartsWith("15/03/2024|Fattura 7|4010001", rows(0))
        Assert.StartsWith("|Totale", rows(1))
    End Sub

    ' An entry dated outside the book's period is left out: only the totals row stays.
    <Fact>
    Public Sub JournalBookLeavesOutAnEntryOutsideThePeriod()
        Fill(AppState.ReportExtraColumnG, JournalEntry("4010001", "120.50", "15032023"))
        Assert.Equal({"|Totale  |"}, JournalBookRows())
    End Sub

    ' Journal book: the totals row puts the Dare and Avere totals under the running Dare Val. and
    ' Avere Val. columns (10, 11), where the last entry shows the same sums.
    <Fact>
    Public Sub JournalBookTotalsStandUnderTheirColumns()
        Fill(AppState.ReportExtraColumnG, JournalEntry("4010001", "120.50", "15032024"))
        Dim frm As New AccountOperations.AccountOperationsForm
        frm._filterTextOne = AppState.CurrencyCode : frm._endCode = AppState.CurrencySymbol
        Dim cells As New List(Of String)
        CoreTests.RunEntry(Sub() frm.ShowDialog(),
            Function(f)
                frm.cmdFiltroData.PerformClick()
                For Each r In {0, 1}
                    cells.Add(frm.GridLibGio.TextMatrix(r, 10) & "|" & frm.GridLibGio.TextMatrix(r, 11))
                Next
                Return CoreTests.CloseForm(f)
            End Function)
        Assert.Equal(cells(0), cells(1))
    End Sub

    ' Main menu, cash control: the account asked has no movements file for the year, so no ledger
    ' opens and the prompt comes back; Esc on it ends the entry.
    <Fact>
    Public Sub CashControlWithoutMovementsAsksAgainAndEscEnds()
        Dim asks As Integer
        Dim seen = CoreTests.RunEntry(AddressOf AppState.MainMenuForm.ControlloDiCassaToolStripMenuItem.PerformClick,
            Function(f)
                Dim ask = TryCast(f, QuickMastro.frm_AskCassa)
                If ask Is Nothing Then Return CoreTests.CloseForm(f)
                asks += 1
                If asks > 1 Then ask.cmdEsci.PerformClick() : Return True
                ask.txtConto.Text = "1800001"
                ask.cmdOK.PerformClick()
                Return True
            End Function)
        Assert.Equal({"QuickMastro.frm_AskCassa", "QuickMastro.frm_AskCassa"}, seen)
    End Sub

    ' Customer schedules (cmdScadClienti): LoadPeriods opens the dates one year before the
    ' accounting year to one after; a load that finds no documents leaves the 27 columns empty.
    <Fact>
    Public Sub CustomerSchedulesWidenThePeriodAndLoadNoRowsWithoutDocuments()
        Dim frm As New Accounting3.AccountingForm
        frm.OperationMode = Resources2.StringTable.GetString2(58)
        frm.LoadPeriods()
        CoreTests.RunEntry(Sub() frm.ShowDialog(),
            Function(f)
                frm.cmdLoadDati.PerformClick()
                Return CoreTests.CloseForm(f)
            End Function)
        Assert.Equal("01/01/2023", frm.mskData1.Text)
        Assert.Equal("31/12/2025", frm.mskData2.Text)
        Assert.Equal(27, frm.FlexConti.ColumnCount)
        Assert.Equal(0, frm.FlexConti.RowCount)
    End Sub

    ' Operation navigator (RunStartupChecks): it opens on the last operation of the file, with its
    ' number as the total and the amount of its first line.
    <Fact>
    Public Sub OperationNavigatorOpensOnTheLastOperation()
        Dim G = Function(n As Integer) Resources2.StringTable.GetString2(n)
        Fill(AppState.ClientCode & AppState.SpacerTwenty & "OpenTable.dbf",
             {G(134854), "1", G(318612), "4010001" & "80.00".PadRight(9)},
             {G(134854), "2", G(318612), "1800001" & "250.00".PadRight(9)})
        Dim navigator As New NumOpForms.OperationNavigatorForm
        navigator.RefreshOnShow = True
        navigator.OperationMode = G(493574)
        Dim shown As String = ""
        CoreTests.RunEntry(Sub() navigator.ShowDialog(),
            Function(f)
                shown = navigator.txtNumOp.Text & "|" & navigator.TotalOpsLabel.Text & "|" & navigator.lblImporto.Text
                Return CoreTests.CloseForm(f)
            End Function)
        Assert.StartsWith("2|2|250.00", shown)
    End Sub
End Class
