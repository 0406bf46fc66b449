Imports System.IO
Imports System.Linq
Imports Apollo.ApolloAPI

' The account registry (Invoicing2.AccountEntryForm), opened the way its callers
' open it (New AccountEntryForm, e.g. Accounting2 cmdAnagrafica) on a temp company folder.
<Collection("AppState")>
Public Class AccountRegistryTests
    Implements IDisposable
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i41d" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly saved As List(Of (Reflection.FieldInfo, Object)) = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        ' The company's bank table (rll_setfile leaves its path unset) exists but holds no records.
        SessionState.AppState.ReportSubtotalText = dir & "BANCHE.dbf"
        AccountLookupAndStockTests.Fill(SessionState.AppState.ReportSubtotalText, "", "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Try
            Directory.Delete(dir, True)
        Catch ex As IOException
        End Try
    End Sub

    ' A company whose bank table has no records: the registry opens (its reset no longer selects
    ' a black-list entry that isn't there) and each due-date list holds its 24 terms once.
    <Fact>
    Public Sub RegistryOpensWithAnEmptyBankTableAndListsEachDueDateOnce()
        Using f As New Invoicing2.AccountEntryForm
            Assert.Equal(0, f.cmbBlackList.Items.Count)
            Assert.Equal(24, f.cmbScadenze1.Items.Count)
            Assert.Equal(f.cmbScadenze1.Items.Count, f.cmbScadenze1.Items.Cast(Of Object)().Distinct().Count())
        End Using
    End Sub

    ' The sequence grid of the registry, loaded with group 2 typed in and a column table that
    ' gives group 2 three columns, runs to its end (before, the full-page flag was set on an
    ' object never made and the load threw).
    <Fact>
    Public Sub SequenceGridLoadsWhenTheGroupHasThreeColumns()
        SessionState.AppState.ReportSourceTable = dir & "PK.dbf"
        AccountLookupAndStockTests.Fill(SessionState.AppState.ReportSourceTable, "", "",
            Enumerable.Range(1, 9).Select(Function(i) {"PK_DESCR", "G" & i, "PK_COLS", If(i = 2, "3", "2")}).ToArray())
        Using f As New Invoicing2.AccountEntryForm
            f.mskGruppo.Text = "2"
            Dim load = GetType(Invoicing2.AccountEntryForm).GetMethod("LoadSequenceGrid", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.Null(Record.Exception(Sub() load.Invoke(f, Nothing)))
        End Using
    End Sub

    ' Saving a subject whose country is left blank (domestic, as every later check of the save
    ' treats it) with a valid VAT number and postcode: the checks pass.
    <Fact>
    Public Sub SaveChecksAcceptABlankCountry()
        Using f As New Invoicing2.AccountEntryForm
            Dim t = GetType(Invoicing2.AccountEntryForm)
            t.GetField("SubjectType", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, "Modify")
            f.mskGruppo.Text = "6" : f.mskMastro.Text = "01" : f.txtConto.Text = "0001"
            f.txtDescriConto.Text = "ROSSI MARIO"
            f.txtSTATO.Text = "" : f.txtCap.Text = "00100" : f.txtPIVA.Text = "01234567897"
            Dim ok As Boolean
            CoreTests.RunEntry(Sub() ok = CBool(t.GetMethod("ValidateInput", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)), Function(x) False)
            Assert.True(ok)
        End Using
    End Sub
End Class
