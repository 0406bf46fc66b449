' Accounting, ledgers, banks: jobs of their folders that are in the build.
Public Class JournalBookDialogAndLedgerTests
    Shared Sub New()
        ' Tables the screens open go to a fresh folder (the stand-in creates them empty).
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "b2_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        SessionState.AppState.ReportTertiaryTable = IO.Path.Combine(dir, "tert.dbf")
        SessionState.AppState.ReportExtraColumnAG = IO.Path.Combine(dir, "conv.dbf")
        SessionState.AppState.CurrencyCode = "01/01/2024"
        SessionState.AppState.CurrencySymbol = "31/12/2024"
    End Sub
    Public Sub New()
        ' Dates are day/month/year text, read as the program's Italian machines read them.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' The journal-book entry (btnLibroGiornale / cmdLibroGiornale) opens frmLibroGiornale with the
    ' year's dates, then reads its choices once it hides: 0 = print, with the page numbering asked.
    <Fact>
    Public Sub JournalBookConfirmReturnsTheChosenRangeAndNumbering()
        Using frm As New JournalBook.frmLibroGiornale()
            frm.Show()
            Assert.Equal("01/01/2024", frm.mskData1.Text)
            frm.mskData2.Text = "30/06/2024"
            frm.chkNumPage.CheckState = Windows.Forms.CheckState.Checked
            frm.txtNumPag.Text = "7"
            frm.cmdOK.PerformClick()
            Assert.Equal(0, frm.DialogResultCode)
            Assert.Equal("30/06/2024", frm.EndDateText)
            Assert.Equal(7, frm.PageNumber)
            Assert.False(frm.IsPrimaNotaMode)
            Assert.False(frm.Visible)
        End Using
    End Sub

    ' Exit reports 3, which ends the menu's loop without printing.
    <Fact>
    Public Sub JournalBookExitEndsTheLoop()
        Using frm As New JournalBook.frmLibroGiornale()
            frm.Show()
            frm.cmdExit.PerformClick()
            Assert.Equal(3, frm.DialogResultCode)
        End Using
    End Sub

    ' The draft option turns the confirm button into the draft one and opens the number range.
    <Fact>
    Public Sub JournalBookDraftOptionOpensTheNumberRange()
        Using frm As New JournalBook.frmLibroGiornale()
            frm.Show()
            Assert.False(frm.FrameBrogliaccio.Enabled)
            frm.chkBrogliaccio.CheckState = Windows.Forms.CheckState.Checked
            Assert.Equal("Brogliaccio", frm.cmdOK.Text)
            Assert.True(frm.FrameBrogliaccio.Enabled)
            frm.txtStartNum.Text = "12"
            frm.cmdOK.PerformClick()
            Assert.True(frm.IncludeBrogliaccio)
            Assert.Equal("12", frm.StartNumber)
        End Using
    End Sub

    ' The invoice screens open the exchange-rate dialog for one channel; a changed rate is kept
    ' for the session when the dialog closes.
    <Fact>
    Public Sub CashChangeDialogKeepsAChangedRate()
        SessionState.AppState.ScaleFactorX = 1
        Using dlg As New CashChangeForm.CashChangeDialog()
            dlg.ChannelIndex = 2
            dlg.txtChange_Val.Text = "3"
            dlg.Show()
            dlg.cmdOK.PerformClick()
            Assert.Equal("3", dlg.EnteredValue)
            dlg.Close()
        End Using
        Assert.Equal(3, SessionState.AppState.ScaleFactorX)
    End Sub
    ' The ledger balances gather the journal entries of a date range from the index table: each
    ' filled code slot of an entry in range gives one row (a code once per entry); others are left.
    <Fact>
    Public Sub IndexRecordsListEachCodeOfTheEntriesInRange()
        SessionState.AppState.ReportQuantityColumn = IO.Path.Combine(IO.Path.GetTempPath(), "b2_" & Guid.NewGuid().ToString("N") & ".dbf")
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportQuantityColumn, "", 2, 3)
        For Each e In {({"1020304", "", "4010101", "1020304"}, "15032024"), ({"2020202"}, "15032023")}
            Apollo.ApolloAPI.sx_AppendBlank()
            For i = 0 To 10
                Apollo.ApolloAPI.sx_Replace("rec_str" & i, 1024, If(i < e.Item1.Length, e.Item1(i), "").PadRight(30))
            Next
            Apollo.ApolloAPI.sx_Replace("data_reg", 1024, e.Item2)
            Apollo.ApolloAPI.sx_Replace("num_reg", 1024, "00012")
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_Close()
        Dim rows As New List(Of QuickMastro.clsFaIndiciReturn)
        Assert.True(IndexLookup.IndexQueries.LoadIndexRecords("01/01/2024", "31/12/2024", rows, False))
        Assert.Equal({"1020304", "4010101"}, rows.Select(Function(r) r.sCodice))
        Assert.Equal("24/03/15", rows(0).sData)
        Assert.Equal("4010101240315" & "00012", rows(1).sOrdina)
    End Sub
    ' The article screen's bulk-update button opens the cost-accounts list: one row per account of
    ' the cost table whose description holds the filter text (case aside). The row's cells are
    ' joined with a string-table separator, so only the row count can be read.
    <Fact>
    Public Sub CostAccountsListTheAccountsMatchingTheFilter()
        Dim d As String = IO.Path.Combine(IO.Path.GetTempPath(), "b2_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(d)
        SessionState.AppState.ClientCode = d & "/" : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = ""
        FileServices.FileSetup.rll_setfile()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        SessionState.AppState.ScreenInfo = SessionState.AppState.MainMenuForm
        Apollo.ApolloAPI.sx_Use(IO.Path.Combine(d, "OpenMainArea.dbf"), "", 2, 3)
        For Each r In {({"C01", "Gas forniture"}), ({"C02", "Affitti"}), ({"C03", "Gas cucina"})}
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("#31266", 1024, r(0))
            Apollo.ApolloAPI.sx_Replace("#31282", 1024, r(1))
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        Using frm As New CostAccounts.CostAccountForm()
            frm.Show()
            frm.txtFiltro.Text = "gas"
            frm.cmdOk.PerformClick()
            Assert.Equal(2, frm.FlexConti.RowCount)
        End Using
    End Sub
End Class
