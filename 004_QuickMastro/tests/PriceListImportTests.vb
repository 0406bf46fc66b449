Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports SessionState

' The price import of the warehouse price lists, run through its own code.
<Collection("AppState")>
Public Class PriceListImportTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i43g_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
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

    ' An imported file holds the item code in column 0, another field in column 1 and prices from
    ' column 2: only column 2 is a price, so only its list gets a record (the code and the second
    ' field were saved as prices of lists 0 and 1).
    <Fact>
    Public Sub PriceImportSavesOnlyThePriceColumns()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        Using f As New PriceListMaintenance.PriceListForm
            f.Show()
            f.FlexImport.Cols = 3
            f.FlexImport.RowCount = 1
            f.FlexImport.TextMatrix(0, 0) = "ART1" : f.FlexImport.TextMatrix(0, 1) = "7" : f.FlexImport.TextMatrix(0, 2) = "12,50"
            Dim save = GetType(PriceListMaintenance.PriceListForm).GetMethod("SaveImportedPrices", BindingFlags.NonPublic Or BindingFlags.Instance)
            CoreTests.RunEntry(Sub() save.Invoke(f, Nothing), Function(x) False)
        End Using
        Apollo.ApolloAPI.sx_CloseAll()
        Dim keys As New Collections.Generic.List(Of String)
        Apollo.ApolloAPI.sx_Use(AppState.ReportExtraColumnAI, "PRICES", 1, 3)
        Apollo.ApolloAPI.sx_GoTop()
        While Not Apollo.ApolloAPI.sx_Eof()
            keys.Add(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(110632)).Trim())
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        Assert.Equal({Resources2.StringTable.GetString2(31362) & "2"}, keys.ToArray())
    End Sub
End Class
