Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports SessionState

' The invoice form of Invoicing12, made as the operations navigator makes it
' (New with the command, ContextCode), run through its own code.
<Collection("AppState")>
Public Class AssetSummaryRowsTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i41h_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _saved As Collections.Generic.List(Of (FieldInfo, Object)) = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso (p.FieldType Is GetType(String) OrElse p.FieldType Is GetType(Boolean))).Select(Function(p) (p, p.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Apollo.ApolloAPI.sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    Private Shared Function Open() As Invoicing12.InvoiceForm
        Dim command As String = Resources2.StringTable.GetString2(633266)
        Dim f As New Invoicing12.InvoiceForm(command) With {.ContextCode = command}
        f.Show()
        Return f
    End Function

    ' Two included rows are summed, then the first is left out: the refresh the save runs first
    ' (RefreshAssetTotals(False)) packs the second into summary row 0 and must not leave its old
    ' amount in summary row 1, which the save writes as a document row.
    <Fact>
    Public Sub LeftOutRowLeavesNoStaleSummaryRow()
        Using f = Open()
            f.FlexFA2.TextMatrix(0, 0) = "A1" : f.FlexFA2.TextMatrix(0, 2) = "100,00" : f.FlexFA2.TextMatrix(0, 3) = "R"
            f.FlexFA2.TextMatrix(1, 0) = "A2" : f.FlexFA2.TextMatrix(1, 2) = "50,00" : f.FlexFA2.TextMatrix(1, 3) = "R"
            f.FlexFA.TextMatrix(0, 7) = "-1" : f.FlexFA.TextMatrix(1, 7) = "-1"
            Dim fifty As String = Formatting.AmountFormatter.FormatDecimal(50D, 2)
            Assert.True(f.RefreshAssetTotals(False))
            Assert.Equal(fifty, f.FlexFV.TextMatrix(1, 2))
            f.FlexFA.TextMatrix(0, 7) = "0"
            Assert.True(f.RefreshAssetTotals(False))
            Assert.Equal(fifty, f.FlexFV.TextMatrix(0, 2))
            Assert.NotEqual(fifty, f.FlexFV.TextMatrix(1, 2))
        End Using
    End Sub

    ' A row whose code the rate lookup has just set is marked as included (-1 in column 7), so the
    ' refresh keeps its column 5 text (before, its marker read as 0 and the text became "0").
    <Fact>
    Public Sub LookedUpRowIsIncludedAndKeepsItsText()
        Using f = Open()
            f.FlexFA.TextMatrix(0, 0) = "A1" : f.FlexFA.TextMatrix(0, 2) = "100,00" : f.FlexFA.TextMatrix(0, 5) = "Nota"
            f.ActiveControl = f.FlexFA
            f.FlexFA.CurrentCell = f.FlexFA(3, 0)
            ' The form's loading is over, as after a document's load.
            GetType(Invoicing12.InvoiceForm).GetField("_isLoading", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, False)
            CoreTests.RunEntry(Sub() f.RecalculateTotals(True, 3, 0), AddressOf CoreTests.CloseForm)
            Assert.Equal({"-1", "Nota"}, {f.FlexFA.TextMatrix(0, 7), f.FlexFA.TextMatrix(0, 5)})
        End Using
    End Sub
End Class
