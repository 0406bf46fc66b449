Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' Account forms: the screens opened as their callers open them.
<Collection("AppState")>
Public Class CustomerSchedulesSelectionTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i35af_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _menu As QuickMastro.frm__MainMenu = AppState.MainMenuForm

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
        AppState.MainMenuForm = _menu
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Customer schedules (Accounting2.MainForm's cmdScadClienti steps) in the one-row selection mode
    ' (CacheMinutes 4): ticking a row above the row already ticked leaves one selected, and the
    ' total shown stays the one of the row that stays ticked.
    <Fact>
    Public Sub OneRowSelectionKeepsTheTotalOfTheRowThatStaysTicked()
        Dim mode As Integer = AppState.CacheMinutes
        AppState.CacheMinutes = 4
        Dim frm As New Accounting3.AccountingForm
        frm.OperationMode = Resources2.StringTable.GetString2(58)
        frm.LoadPeriods()
        Dim click = Sub(row As Integer)
                        frm.FlexConti.TextMatrix(row, 0) = "-1"
                        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.FlexConti, {New DataGridViewCellEventArgs(0, row)})
                    End Sub
        Dim shown As String = "", kept As String = "", count As String = ""
        Try
            CoreTests.RunEntry(Sub() frm.ShowDialog(),
                Function(f)
                    If f IsNot frm Then Return CoreTests.CloseForm(f)
                    frm.cmdLoadDati.PerformClick()
                    ' The load lists nothing under the placeholders, so three documents are put in
                    ' the grid it laid out: 100 in the first row, 40 in the second, 250 in the third.
                    frm.FlexConti.RowCount = 3
                    frm.FlexConti.TextMatrix(0, 8) = "100"
                    frm.FlexConti.TextMatrix(1, 8) = "40"
                    frm.FlexConti.TextMatrix(2, 8) = "250"
                    click(2)
                    kept = frm.lblTotaleSel.Text
                    click(0)
                    shown = frm.lblTotaleSel.Text
                    count = frm.lblSelezioni.Text.Trim
                    Return CoreTests.CloseForm(f)
                End Function)
        Finally
            AppState.CacheMinutes = mode
        End Try
        Assert.Equal("1", count)
        Assert.Equal(kept, shown)
        frm.Dispose()
    End Sub
End Class
