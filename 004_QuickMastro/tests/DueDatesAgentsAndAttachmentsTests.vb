' The due-dates totals, the agents' report headings, the attachment search and
' the simplified e-invoice, run through the program's own code.
<Collection("AppState")>
Public Class DueDatesAgentsAndAttachmentsTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Runs the due-dates screen's totals step (btnTotali: GroupRowsByCode) over rows of the given accounts
    ' (column 11) and returns the grid.
    Private Shared Function GroupTotals(ParamArray accounts As String()) As UC_FLEXGRID.UC_DataGridView
        Dim f As New AllDueDatesForms.InvoiceSearchForm
        With f.FlexConti
            .ColumnCount = 21
            .RowCount = 0
            For Each a In accounts
                Dim r As Integer = .AddItem("", -1)
                .TextMatrix(r, 1) = "10/03/2024" : .TextMatrix(r, 2) = "31/03/2024" : .TextMatrix(r, 9) = "100" : .TextMatrix(r, 11) = a
            Next
        End With
        GetType(AllDueDatesForms.InvoiceSearchForm).GetMethod("GroupRowsByCode", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.FlexConti})
        Return f.FlexConti
    End Function

    ' Rows the totals step added for an account: its total row and the blank row after it.
    Private Shared Function Added(g As UC_FLEXGRID.UC_DataGridView, account As String) As Integer
        Return Enumerable.Range(0, g.RowCount).Count(Function(r) g.TextMatrix(r, 0).StartsWith(account) AndAlso g.TextMatrix(r, 11) = "")
    End Function

    ' The last account, on a row of its own, gets its total row like the others.
    <Fact>
    Public Sub DueDatesTotalsCloseTheLastAccountToo()
        Dim g = GroupTotals("1000001", "1000001", "2000002")
        Assert.Equal(7, g.RowCount)
        Assert.Equal(2, Added(g, "1000001"))
        Assert.Equal(2, Added(g, "2000002"))
    End Sub

    ' The agents' report (cmdElaboraReport) heads each month's pair of columns with that month,
    ' October to December included.
    <Fact>
    Public Sub AgentReportHeadsOctoberToDecemberWithTheirMonths()
        Dim dir = NewCompany()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        SessionState.AppState.ClientNote = "2024"
        Try
            Using f As New AgentSales.AgentMatchingForm
                f.ConfigureReportGrid()
                For m = 1 To 12
                    Assert.Equal(UCase(New Date(2024, m, 1).ToString("MMMM")) & "gCol1", f.FlexReport.Columns(2 * m).HeaderText)
                Next
            End Using
        Finally
            Apollo.ApolloAPI.sx_CloseAll()
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' A new company folder whose tables the program's table names point at.
    Friend Shared Function NewCompany() As String
        Apollo.ApolloAPI.sx_CloseAll()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "h004t35" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        Return dir
    End Function

    ' The attachment search (InvoiceExportForm's text filter) on a record whose attached file is gone
    ' finds nothing instead of failing.
    <Fact>
    Public Sub AttachmentSearchOfAMissingFileFindsNothing()
        Dim dir = NewCompany()
        Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportExtraColumnBA, "T35", 0, 3)
        Apollo.ApolloAPI.sx_AppendBlank()
        Apollo.ApolloAPI.sx_Replace("KEY", 1024, "ALL1")
        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113260), 1024, "gone" & Resources2.StringTable.GetString2(98330))
        Apollo.ApolloAPI.sx_IndexTag(0, Resources2.StringTable.GetString2(30350), "KEY")
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_Close()
        Try
            Assert.False(AmountTools.AppHelpers.FileContainsText("ALL1", "ROSSI"))
        Finally
            Apollo.ApolloAPI.sx_CloseAll()
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' The simplified e-invoice (SaveSimplifiedInvoice) is written as well-formed XML with its root, and
    ' the save tells it succeeded.
    <Fact>
    Public Sub SimplifiedEInvoiceIsSavedWellFormed()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "IT01234567897_" & Guid.NewGuid().ToString("N") & ".xml")
        Dim w As New QuickMastro.clsFatturaXML_Semplificata_Write With {.versione = "FSM10"}
        w.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio = "00015"
        Try
            Dim saved = AmountTools.AppHelpers.SaveSimplifiedInvoice(w, file, w.versione)
            Dim doc = Xml.Linq.XDocument.Parse(IO.File.ReadAllText(file))
            Assert.Equal("FatturaElettronicaSemplificata", doc.Root.Name.LocalName)
            Assert.Contains("<ProgressivoInvio>00015</ProgressivoInvio>", IO.File.ReadAllText(file))
            Assert.True(saved)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub
End Class
