Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

' The ledger viewer and the ledger book dialog, run through the program's own code.
<Collection("AppState")>
Public Class LedgerViewerAndPrintTests
    Implements IDisposable
    Private ReadOnly dir As String
    Private ReadOnly saved As Collections.Generic.List(Of (Reflection.FieldInfo, Object))

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        dir = ReportScreensTests.NewData()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Apollo.ApolloAPI.sx_CloseAll()
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        FileServices.FileSetup.rll_setfile()
        Directory.Delete(dir, True)
    End Sub

    ' Ledger viewer (LedgerViewer.LedgerForm): moving to another row shows that row's running Dare,
    ' Avere and difference; the totals row, which has no running figures, leaves them and throws
    ' nothing. (Before, the handler listened to the mouse-cursor change, so the labels never moved.)
    <Fact>
    Public Sub MovingToARowShowsItsRunningTotals()
        Dim f As New LedgerViewer.LedgerForm With {.SkipInitialLoad = True}
        Try
            f.Show()
            Dim t = vbTab
            f.FlexGridMastri.AddItems(New Collections.Generic.List(Of String) From {
                "01/02/24" & t & t & t & "Fattura" & t & t & t & "100,00" & t & t & "100,00" & t & "100,00" & t & "0,00",
                "05/02/24" & t & t & t & "Incasso" & t & t & t & t & "30,00" & t & "70,00" & t & "100,00" & t & "30,00",
                "Totali" & t & "100,00" & t & "30,00" & t & "70,00"}, -1)
            f.FlexGridMastri.Visible = True
            f.FlexGridMastri.CurrentCell = f.FlexGridMastri.Rows(1).Cells(0)
            Assert.Equal(("100,00", "30,00", "70,00"), (f.lblProgDare.Text, f.lblProgAvere.Text, f.lblProgDiff.Text))
            f.FlexGridMastri.CurrentCell = f.FlexGridMastri.Rows(2).Cells(0)
            Assert.Equal("70,00", f.lblProgDiff.Text)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Ledger book dialog (LedgerReports.Dialogs.LedgerPrintForm): with page numbering ticked and the
    ' page box left empty, Print gives a message and the dialog stays open for a page number.
    ' (Before, CShort threw from the button and the print stopped there.)
    <Fact>
    Public Sub PrintWithAnEmptyPageNumberAsksForItInsteadOfThrowing()
        Data.BatchRunner.OpenReportOutputTextTable("", True)
        Apollo.ApolloAPI.sx_AppendBlank()
        Apollo.ApolloAPI.sx_Replace("Livello1", 1024, "01") : Apollo.ApolloAPI.sx_Replace("DescrCont", 1024, "CASSA") : Apollo.ApolloAPI.sx_Replace("Prg", 1024, "10")
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        Dim thrown As Exception = Nothing, stayedOpen As Boolean
        Dim d As New LedgerReports.Dialogs.LedgerPrintForm
        CoreTests.RunEntry(Sub() d.ShowDialog(),
                           Function(f)
                               If f IsNot d Then Return False
                               d.chkNumPage.Checked = True : d.txtNumPag.Text = ""
                               Try
                                   d.cmdPrint.PerformClick()
                               Catch ex As Exception
                                   thrown = ex
                               End Try
                               stayedOpen = d.Visible
                               d.cmdCancel.PerformClick()
                               Return True
                           End Function)
        d.Dispose()
        Assert.Null(thrown)
        Assert.True(stayedOpen)
    End Sub

    ' Ledger search (AccountDialogs.DocumentSearchForm, as the accounts screen's F6 opens it for a
    ' ledger): dates and a group, then OK. The form hides itself and ends; the search is not taken
    ' as a cancel and the ledger it fills gets the group and the dates. (Before, the form's own close
    ' counted as a user close: ExitKey became 27 and the ledger got no criteria.)
    <Fact>
    Public Sub LedgerSearchByGroupGivesTheLedgerItsCriteria()
        Dim ledger As New LedgerViewer.LedgerForm With {.SkipInitialLoad = True}
        Dim search As New AccountDialogs.DocumentSearchForm With {._resultRecord = ledger}
        Try
            CoreTests.RunEntry(Sub() search.ShowDialog(),
                               Function(f)
                                   If f IsNot search Then Return False
                                   search.mskData1.Text = "01/01/2024" : search.txtDataProg.Text = "01/01/2024" : search.mskData2.Text = "31/12/2024"
                                   search.mskGruppo.Text = "01"
                                   search.cmdOK.PerformClick()
                                   Return True
                               End Function)
            Assert.NotEqual(27S, search.ExitKey)
            Assert.Equal(("01", "01/01/2024", "31/12/2024"), (ledger.FirstAccount, ledger.FirstDate, ledger.LastDate))
        Finally
            search.Dispose() : ledger.Dispose()
        End Try
    End Sub
End Class
