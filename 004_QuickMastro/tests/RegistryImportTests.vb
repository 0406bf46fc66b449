Imports System.IO
Imports Apollo.ApolloAPI
Imports SessionState

' Accounting: jobs whose mends a run can show.
<Collection("AppState")>
Public Class RegistryImportTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i35a_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
        AppState.ReportTertiaryTable = Path.Combine(_dir, "tert.dbf")
        AppState.ReportOutputText = Path.Combine(_dir, "sec.dbf")
        AppState.ReportDestinationText = Path.Combine(_dir, "page.dbf")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Common registry import (account lookup's button opens the screen): ticking import lists
    ' the masters of the chosen kind (customers) whose code starts with CG or CP.
    <Fact>
    Public Sub RegistryImportListsTheCustomerMasters()
        AccountLookupAndStockTests.Fill(AppState.ReportOutputText, "", "",
             {"MASTRI->LD_DRF_MAS", "CG1", "MASTRI->LE_DRF_MAS", "CLIENTI ITALIA", "MASTRI->LC_DRF_MAS", "C"},
             {"MASTRI->LD_DRF_MAS", "CP2", "MASTRI->LE_DRF_MAS", "FORNITORI", "MASTRI->LC_DRF_MAS", "F"},
             {"MASTRI->LD_DRF_MAS", "401", "MASTRI->LE_DRF_MAS", "ALTRI", "MASTRI->LC_DRF_MAS", "C"})
        Using f As New AccountSelection.AccountExportImportForm()
            ' A click, as the user's: setting Checked raises no CheckStateChanged under Mono.
            GetType(Windows.Forms.CheckBox).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.CheckImport, {EventArgs.Empty})
            Assert.Equal({"CG1"}, f.comboMastro.Items.Cast(Of String)().Select(Function(s) s.Substring(0, 3)).ToArray())
        End Using
    End Sub
End Class
