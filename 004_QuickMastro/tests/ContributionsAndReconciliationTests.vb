Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The contributions list (PaymentsReport), its load and its movement deletion
' run as the form runs them, and the accruals reconciliation (ReportProcessing), over a company
' folder.
<Collection("AppState")>
Public Class ContributionsAndReconciliationTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "h004i45a" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _saved As Collections.Generic.List(Of (FieldInfo, Object))
    Private ReadOnly _fourth As String = App.Launcher.Bootstrapper.FourthFolderPath
    Private ReadOnly _fifth As String = App.Launcher.Bootstrapper.FifthFolderPath
    Private Shared ReadOnly G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        _saved = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        App.Launcher.Bootstrapper.FourthFolderPath = _dir & "R.mdf"
        App.Launcher.Bootstrapper.FifthFolderPath = _dir & "T.mdf"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppState.MainMenuForm.Dispose()
        App.Launcher.Bootstrapper.FourthFolderPath = _fourth
        App.Launcher.Bootstrapper.FifthFolderPath = _fifth
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Writes records (field, value, ...) to a table; a tag on the key field is added when named.
    Private Shared Sub Fill(table As String, tag As String, key As String, ParamArray records As Object()())
        sx_Use(table, "F", 0, 3)
        For Each r In records
            sx_AppendBlank()
            For i = 0 To r.Length - 1 Step 2
                If TypeOf r(i + 1) Is String Then sx_Replace(r(i), 1024, r(i + 1)) Else sx_PutDouble(r(i), CDbl(r(i + 1)))
            Next
        Next
        If tag <> "" Then sx_IndexTag(0, tag, key)
        sx_Commit() : sx_CloseAll()
    End Sub

    ' Two movements of model 03, one in register 2024 and one in 2025; only the first has a ledger
    ' row (its description "Quota gennaio"). Each "Totale conto" row sums its own group only (the
    ' 2025 one shows 50,00, not 150,00), and the 2025 movement shows no description rather than
    ' the 2024 one's.
    <Fact>
    Public Sub ContributionGroupsAreTotalledAndDescribedOnTheirOwn()
        Fill(App.Launcher.Bootstrapper.FourthFolderPath, "", "", {"NRECORD", 0})
        Fill(App.Launcher.Bootstrapper.FifthFolderPath, "Tag3", "IDREGGIUR",
             {"IDMODELLO", "03", "IDREGGIUR", "2024", "PIVA", "A", "IMPORTO", "100", "IMPCONTR", "0", "NUMREG", 1},
             {"IDMODELLO", "03", "IDREGGIUR", "2025", "PIVA", "B", "IMPORTO", "50", "IMPCONTR", "0", "NUMREG", 2})
        Fill(AppState.SecondaryTablePath, "Tag5", "IDREG",
             {"IDREG", "1", "CODICE", "01", "DESCRIZ", "Quota gennaio", "IMPUTILE", "0", "IMPCOGLIERE", "0"})
        Dim rows As String()
        Using f As New PaymentsReport.PaymentsForm With {.pIdRegGiur = "", ._monthFilter = "", ._codeFilter = ""}
            CoreTests.RunEntry(Sub() GetType(PaymentsReport.PaymentsForm).GetMethod("FmPrevidenzaContributi_Load", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {f, EventArgs.Empty}), Function(w) CoreTests.CloseForm(w))
            rows = Enumerable.Range(0, f.FlexVersamenti.RowCount).Select(Function(r) f.FlexVersamenti.TextMatrix(r, 1) & " " & f.FlexVersamenti.TextMatrix(r, 3) & " " & f.FlexVersamenti.TextMatrix(r, 4) & " " & f.FlexVersamenti.TextMatrix(r, 5)).ToArray()
        End Using
        Assert.Equal({"2024 A Quota gennaio 100,00", "2024 Totale conto  100,00", "2025 B  50,00", "2025 Totale conto  50,00"}, rows)
    End Sub

    ' Deleting movement 7 (DeleteMovement, as F7 runs it) whose three ledger rows come after a row
    ' of movement 3 in the IDREG order: all three are unlinked (IDREG 0, CAUSALE 25 -> 15), not only
    ' the first, which moves ahead of movement 3's row when its key changes.
    <Fact>
    Public Sub DeletingAMovementUnlinksAllItsLedgerRows()
        Fill(App.Launcher.Bootstrapper.FifthFolderPath, "", "", {"IDMODELLO", "03", "IDREGGIUR", "2024", "NUMREG", 7})
        Fill(AppState.SecondaryTablePath, "Tag1", "IDREG",
             {"IDREG", "7", "CAUSALE", "25"}, {"IDREG", "7", "CAUSALE", "25"}, {"IDREG", "7", "CAUSALE", "25"}, {"IDREG", "3", "CAUSALE", "25"})
        Using f As New PaymentsReport.PaymentsForm
            CoreTests.RunEntry(Sub() GetType(PaymentsReport.PaymentsForm).GetMethod("DeleteMovement", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {CShort(1)}), Function(w) CoreTests.CloseForm(w))
        End Using
        sx_CloseAll()
        sx_Use(AppState.SecondaryTablePath, "F", 0, 3)
        sx_SetOrder(0)
        sx_GoTop()
        Dim rows As String = ""
        While sx_Eof() = 0
            rows &= sx_GetInteger("IDREG") & "/" & sx_GetString("CAUSALE").Trim() & ";"
            sx_Skip(1)
        End While
        sx_CloseAll()
        Assert.Equal("0/15;0/15;0/15;3/25;", rows)
    End Sub

    ' The reconciliation for 2024 (as the year-end closing runs it, client and bank masters 400 and
    ' 500 set) first purges the accrual rows dated before the year start 01/07/2024. One row has an
    ' empty date: the purge goes on past it, removing the row of 01/01/2023 and keeping the one of
    ' 15/03/2025.
    <Fact>
    Public Sub ReconciliationPurgeGoesPastARowWithoutDate()
        AppState.CurrencyCode = "01/07/2024" : AppState.CurrencySymbol = "30/06/2025"
        Fill(AppState.ReportAmountColumn, "", "", {G(375088), "400", G(375110), "500"})
        Fill(AppState.ReportOutputText, G(30350), "CODICE", {"CODICE", "400"}, {"CODICE", "500"})
        Fill(AppState.ReportExtraColumnX, "", "", {G(258972), "01012023"}, {G(258972), ""}, {G(258972), "15032025"})
        CoreTests.RunEntry(Sub() ReportProcessing.RecordProcessor.ReconcileRecords("24", Nothing), Function(w) CoreTests.CloseForm(w))
        sx_Use(AppState.ReportExtraColumnX, "F", 0, 3)
        Dim dates As String = ""
        While sx_Eof() = 0
            If sx_GetString(G(258972)).Trim() <> "" Then dates &= sx_GetString(G(258972)).Trim() & ";"
            sx_Skip(1)
        End While
        sx_CloseAll()
        Assert.Equal("15032025;", dates)
    End Sub
End Class
