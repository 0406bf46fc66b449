Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The invoicing, billing and sales screens opened the way their callers open them.
<Collection("AppState")>
Public Class AgentWithholdingAndRegistrationTests
    Implements IDisposable
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004cd" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly fourth As String = App.Launcher.Bootstrapper.FourthFolderPath

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
        AppState.ClientCode = dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        ' The folder stays: later tests of the collection open the company paths set here.
        App.Launcher.Bootstrapper.FourthFolderPath = fourth
    End Sub

    ' Writes records (field, value, ...) to a table of the Apollo stand-in; tag = "name:field" adds an index tag.
    Friend Shared Sub Fill(table As String, tag As String, ParamArray records As String()())
        sx_Use(table, "CD", 0, 3)
        For Each r In records
            sx_AppendBlank()
            For i = 0 To r.Length - 1 Step 2
                sx_Replace(r(i), 1024, r(i + 1))
            Next
        Next
        If tag <> "" Then sx_IndexTag(0, tag.Split(":"c)(0), tag.Split(":"c)(1))
        sx_Commit() : sx_Close()
    End Sub

    ' Opens the agent screen the way the invoice form's agent button does (Invoicing9 OnSearchAgentClicked)
    ' over two customers with agents T1/T2; pick() runs on it while it shows, then it is closed.
    Private Function ShowAgents(filter As String, pick As Action(Of AgentSales.AgentMatchingForm)) As AgentSales.AgentMatchingForm
        Fill(AppState.ReportExtraColumnBJ, "", {"Codice", "A1", "Cod_TAC", "T1", "TipoAgen", "S"}, {"Codice", "A2", "Cod_TAC", "T2"})
        Fill(AppState.ReportDestinationText, "RskAaTAz:Codice", {"Codice", "T1", "RagSoc", "ROSSI AGENTE"}, {"Codice", "T2", "RagSoc", "BIANCHI"})
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        Dim folder As New AgentSales.AgentMatchingForm
        folder.txtFiltroAgente.Text = filter : folder.SelectedAgentCode = "" : folder.SelectedAgentName = "" : folder.CloseOnEnter = False
        CoreTests.RunEntry(Sub() folder.ShowDialog(), Function(f)
                                                             Try
                                                                 ' Activation loads the lists (raised here too: Xvfb has no window manager to activate it).
                                                                 GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
                                                                 pick(folder)
                                                             Finally
                                                                 If f.Visible Then f.Close()
                                                             End Try
                                                             Return True
                                                         End Function)
        Return folder
    End Function

    ' The agent screen lists each customer's agent with its name from the agents table; a double-click
    ' hands the row's agent back to the invoice form.
    <Fact>
    Public Sub AgentScreenListsTheAgentsAndHandsBackTheChosenOne()
        Dim rows As New List(Of String)
        Dim folder = ShowAgents("", Sub(a)
                                        For r = 0 To a.FlexAgenti.RowCount - 1
                                            rows.Add(a.FlexAgenti.TextMatrix(r, 1) & "|" & a.FlexAgenti.TextMatrix(r, 2))
                                        Next
                                        a.FlexAgenti.CurrentCell = a.FlexAgenti.Rows(rows.FindIndex(Function(r) r.StartsWith("A1|"))).Cells(1)
                                        GetType(DataGridView).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(a.FlexAgenti, {EventArgs.Empty})
                                    End Sub)
        Assert.Equal({"A1", "A2"}, rows.Where(Function(r) r <> "|").Select(Function(r) r.Split("|"c)(0)).ToArray())
        Assert.Contains("A1|ROSSI AGENTE", rows)
        Assert.Equal("A1", folder.SelectedAgentCode)
        Assert.Equal("ROSSI AGENTE", folder.SelectedAgentName)
    End Sub

    ' The agent filter keeps only the agent with exactly that code in the grid; the agent combos still get all.
    <Fact>
    Public Sub AgentFilterKeepsOnlyTheExactAgentInTheGrid()
        Dim codes As New List(Of String), combo As Integer
        ShowAgents("A1", Sub(a)
                             For r = 0 To a.FlexAgenti.RowCount - 1
                                 codes.Add(a.FlexAgenti.TextMatrix(r, 1))
                             Next
                             combo = a.ComboAgenti.Items.Count
                         End Sub)
        Assert.Equal({"A1"}, codes.Where(Function(c) c <> "").ToArray())
        Assert.Equal(2, combo)
    End Sub

    ' The registry button (Accounting2 cmdAnagrafica: New AccountEntryForm) opens it with the black-list codes of the
    ' bank table listed and the "#BL" entry chosen (the registry's own ledger view needs hidden-string queries).
    <Fact>
    Public Sub CustomerRegistryListsTheBlackListCodesAndChoosesTheBlackListEntry()
        Fill(AppState.ReportSubtotalText, "", {"B_NOMBANCA", "IT", "B_IMPORTO", "1", "B_DESCRI", "ITALIA"}, {"B_NOMBANCA", "#BL", "B_DESCRI", "BLACK LIST"})
        Using f As New Invoicing2.AccountEntryForm
            Assert.Contains(f.cmbBlackList.Items.Cast(Of String)(), Function(i) i.Contains("ITALIA"))
            Assert.Contains("BLACK LIST", f.cmbBlackList.Text)
        End Using
    End Sub
    ' Opens the withholding list the way GridReportForm's F-key does (New InvoiceSummaryForm with the March period and
    ' the chosen invoice filter) over four withholdings, and hands it to check() while it shows.
    Private Sub ShowWithholdings(filter As String, check As Action(Of InvoiceSummary.Forms.InvoiceSummaryForm))
        App.Launcher.Bootstrapper.FourthFolderPath = dir & "R.mdf"
        Fill(AppState.SecondaryTablePath, "KEY_LIQ:data_fat",
             {"DAVERE", "A", "data_fat", "10/03/2024", "numeroFat", "7", "codicei", "100.50", "CAMPO_A", "20"},
             {"DAVERE", "1", "data_fat", "11/03/2024", "numeroFat", "8", "codicei", "999"},
             {"DAVERE", "A", "data_fat", "10/05/2024", "numeroFat", "9", "codicei", "50"},
             {"DAVERE", "A", "data_fat", "20/03/2024", "numeroFat", "10", "codicei", "1000", "CAMPO_A", "5"})
        Using f As New InvoiceSummary.Forms.InvoiceSummaryForm With {._fromDateText = "01/03/2024", ._toDateText = "31/03/2024", ._paymentFilter = filter}
            f.Show()
            check(f)
        End Using
    End Sub

    Private Shared Function Listed(f As InvoiceSummary.Forms.InvoiceSummaryForm) As String()
        Return Enumerable.Range(0, f.FlexVersamenti.RowCount).Select(Function(r) f.FlexVersamenti.TextMatrix(r, 3)).ToArray()
    End Function

    ' Only the withholdings dated in the period and not marked "1" are listed and totalled; their record numbers
    ' are kept aside in the work table.
    <Fact>
    Public Sub WithholdingSummaryListsAndTotalsThePeriodsWithholdings()
        ShowWithholdings("", Sub(f)
                                 Assert.Equal({"7", "10"}, Listed(f))
                                 Assert.Equal("1.100,50", f.lblTotImponi.Text)
                                 Assert.Equal("25,00", f.lblTotRitFiscale.Text)
                             End Sub)
        sx_Use(App.Launcher.Bootstrapper.FourthFolderPath, "R", 0, 3)
        Assert.Equal(2, sx_RecCount())
    End Sub

    ' An invoice filter keeps only that invoice's withholding.
    <Fact>
    Public Sub WithholdingSummaryFilterKeepsOnlyTheChosenInvoice()
        ShowWithholdings("10", Sub(f) Assert.Equal({"10"}, Listed(f)))
    End Sub
    ' Registrazioni contabili: the type picker lists the company's document types; the ALFA type opens its
    ' entry form with that type, whose Cancel ends it (it is not made again); the next picker, closed, ends the entry.
    <Fact>
    Public Sub RegistrationsEntryOpensTheChosenTypesRegistration()
        Data.BatchRunner.RunOrderedGroupBatch(Resources2.StringTable.GetString2(70), False)
        sx_AppendBlank() : sx_Replace("cod_tipo_doc_pre", 1024, "ALFA") : sx_Commit() : sx_CloseAll()
        Dim menu As New QuickMastro.frm__MainMenu(), type As String = Nothing, pickers As Integer
        Try
            CoreTests.RunEntry(Sub() menu.btnRegistrazioni.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(menu.btnRegistrazioni, {EventArgs.Empty}),
                Function(f)
                    Dim picker = TryCast(f, DocumentTypes.DocumentTypeForm)
                    pickers += If(picker Is Nothing, 0, 1)
                    If picker IsNot Nothing AndAlso pickers = 1 Then
                        picker.cTipoDoc.SelectedIndex = picker.cTipoDoc.FindString("ALFA") : picker.cmdOK.PerformClick()
                    Else
                        Dim entry = TryCast(f, InvoiceForms.InvoiceEntryForm)
                        If entry Is Nothing Then f.Close() Else type &= entry.DocTypeCode : entry.cmdCancel.PerformClick()
                    End If
                    Return True
                End Function)
            Assert.Equal(2, pickers)
            Assert.Equal("ALFA", type)
        Finally
            menu.Dispose()
        End Try
    End Sub
End Class
