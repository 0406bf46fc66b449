Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The tax calculator's stored grids, read back as the form opens, over a
' company folder of year 24.
<Collection("AppState")>
Public Class TaxCalculatorLoadTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i47b_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly saved As Collections.Generic.List(Of (Reflection.FieldInfo, Object))
    Private ReadOnly menu As QuickMastro.frm__MainMenu = AppState.MainMenuForm

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        saved = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1" : AppState.ClientNote = "24"
        FileServices.FileSetup.rll_setfile()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppState.MainMenuForm.Dispose()
        AppState.MainMenuForm = menu
        sx_CloseAll()
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        FileServices.FileSetup.rll_setfile()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Records 1 and 2 hold the deduction "Bollo" of 50 in field 6, as a save writes it: the form
    ' opens with it in the first IRES deduction row, so the next OK stores it again, not blanks.
    <Fact>
    Public Sub TaxCalculatorLoadsTheStoredDeductions()
        sx_Use(AppState.ReportExtraColumnY, "T", 2, 3)
        For r = 1 To 3
            sx_AppendBlank()
            If r < 3 Then sx_Replace("VARIRES6", 1024, "Bollo") : sx_PutDouble("IMPORTOIRE6", 50)
        Next
        sx_CloseAll()
        Using f As New TaxCalculator.TaxCalculatorForm()
            Assert.Equal("Bollo 50.00", f.flexDetraIRES.TextMatrix(0, 0).Trim & " " & f.flexDetraIRES.TextMatrix(0, 1))
        End Using
    End Sub
End Class
