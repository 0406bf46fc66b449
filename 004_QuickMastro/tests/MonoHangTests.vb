Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI

' The screens that hung under Mono (F24 slip, company deletion, balance sheet), each run
' behind a watchdog so a hang fails the test instead of stopping the run.
<Collection("AppState")>
Public Class MonoHangTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004s3h" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly menu As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrentDateTimeText = "31/12/2024"
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SessionState.AppState.MainMenuForm.Dispose()
        SessionState.AppState.MainMenuForm = menu
        sx_CloseAll()
        Directory.Delete(dir, True)
    End Sub

    ' Runs a modal entry (answered by act, as CoreTests.RunEntry does); after 30 s the test's thread
    ' is stopped and the test fails with the stack it was stuck in.
    Friend Shared Function RunGuarded(entry As Action, act As Func(Of Form, Boolean)) As Collections.Generic.List(Of String)
        Dim t = Threading.Thread.CurrentThread, done As New Threading.ManualResetEvent(False)
        Dim dog As New Threading.Thread(Sub() If Not done.WaitOne(30000) Then t.Abort())
        dog.Start()
        Try
            Return CoreTests.RunEntry(entry, act)
        Catch ex As Threading.ThreadAbortException
            Threading.Thread.ResetAbort()
            Throw New Xunit.Sdk.XunitException("Hung at:" & vbLf & ex.StackTrace)
        Finally
            done.Set()
        End Try
    End Function

    ' VAT page, F24 archive, New F24: the slip opens (its theming walked every nested container once
    ' per sibling and never ended) and a debit typed in sums the section: 150 debit less 50 credit.
    <Fact>
    Public Sub NewF24FromTheArchiveOpensTheSlipWithItsTotals()
        Dim page As New QuickMastro.frm_MenuIVA()
        page.Show()
        page.btnF24.PerformClick()
        Dim reg = Linq.Enumerable.OfType(Of IvaRegistry.RegistryForm)(Application.OpenForms).Single()
        Dim total As String = Nothing
        Dim seen = RunGuarded(AddressOf reg.NewF24Button.PerformClick,
            Function(f)
                Dim slip = TryCast(f, BankForms.MainForm)
                If slip IsNot Nothing Then
                    slip.txtCredito(1).Text = "50" : slip.txtDebito(0).Text = "150"
                    total = slip.SaldoFinale.Text
                End If
                Return CoreTests.CloseForm(f)
            End Function)
        page.Dispose()
        Assert.Contains("BankForms.MainForm", seen)
        Assert.Equal("100.00", total)
    End Sub

    ' Main menu, company deletion, whole company: once the opening notice (no company with data for
    ' the year) is answered, the chosen company's folder goes and the other company's stays.
    <Fact>
    Public Sub CompanyDeletionRemovesTheChosenCompanysFolder()
        For Each c In {"AZ1", "AZ2"}
            Directory.CreateDirectory(dir & c & "#313882")
            File.WriteAllText(dir & c & "#313882" & Path.DirectorySeparatorChar & "x.dbf", "x")
        Next
        Dim main As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm
        RunGuarded(AddressOf main.CancellaAziendaToolStripMenuItem.PerformClick,
            Function(f)
                Dim w = TryCast(f, YearDataCleanup.CleanupForm)
                If w Is Nothing Then Return CoreTests.CloseForm(f)
                ' Under Mono the form stays disabled while its notice shows: act once it is enabled.
                Dim go As EventHandler = Nothing
                go = Sub()
                         If Not w.Enabled Then Return
                         RemoveHandler w.EnabledChanged, go
                         w.OptCancelloTutto.Checked = True : w.lblAzienda.Text = "AZ2"
                         w.cmdCancella.PerformClick()
                     End Sub
                AddHandler w.EnabledChanged, go
                go(Nothing, Nothing)
                Return True
            End Function)
        Assert.False(Directory.Exists(dir & "AZ2#313882"))
        Assert.True(Directory.Exists(dir & "AZ1#313882"))
    End Sub

    ' Balance sheet: the closing-entries question keeps the button chosen (Mono closes a dialog its
    ' button hid as a user close), so the report goes on to ask the period; closing that cancels.
    <Fact>
    Public Sub BalanceSheetKeepsTheClosingAnswerAndAsksThePeriod()
        Dim f As New BalanceReports2.BalanceSheetForm
        Dim r As Integer, period As String = "", choice As String = Nothing
        Dim seen = RunGuarded(Sub() BalanceReports.BalanceReportBuilder.BuildBalanceReport(f._FlexBilancio_2, r, period, "", "", "", 0, 0, 0, 0, 0, -1, True, choice),
            Function(w)
                Dim q = TryCast(w, ChoiceDialog.ChoiceDialogForm)
                If q Is Nothing Then Return CoreTests.CloseForm(w)
                q.Button1.PerformClick()
                Return True
            End Function)
        f.Dispose()
        Assert.Equal({"ChoiceDialog.ChoiceDialogForm", "QuickMastro.frm_AskDataPeriodo"}, seen.ToArray())
        Assert.Equal(Resources2.StringTable.GetString2(106), choice)
        Assert.Equal(-1, r)
    End Sub
End Class
