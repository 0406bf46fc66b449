Imports System.IO
Imports System.Linq
Imports Apollo.ApolloAPI

' The invoice screen of Invoicing9, made the way its callers make it (New
' Invoicing9.InvoiceForm), its grid laid out by the form's own ConfigureGrid, on a temp company folder.
<Collection("AppState")>
Public Class InvoiceGridTotalsTests
    Implements IDisposable
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i43d" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly saved As List(Of (Reflection.FieldInfo, Object)) = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Try
            Directory.Delete(dir, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Shared Sub Run(f As Invoicing9.InvoiceForm, name As String)
        GetType(Invoicing9.InvoiceForm).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
    End Sub

    ' F7 on a row whose price the grid holds as the form writes it ("122.00") and whose column 6
    ' holds 22: the price is divided by 1.22, not read as 12200.
    <Fact>
    Public Sub F7DividesTheRowPriceAsShown()
        Using f As New Invoicing9.InvoiceForm
            Run(f, "ConfigureGrid")
            With f.flexFatture
                .TextMatrix(0, 0) = "ART1" : .TextMatrix(0, 2) = "1" : .TextMatrix(0, 4) = "122.00" : .TextMatrix(0, 6) = "22"
                .CurrentCell = f.flexFatture(4, 0)
                CoreTests.RunEntry(Sub() Run(f, "RecalculateRowAmount"), Function(w) False)
                Assert.Equal("100.00", Trim(.TextMatrix(0, 4)))
            End With
        End Using
    End Sub

    ' Totals of a row with no VAT code followed by a row with code 22: only the second row is
    ' taxed (22.00 on 100 + 100), the first stays out of every VAT group.
    <Fact>
    Public Sub ARowWithoutVatCodeIsNotTaxedUnderTheNextCode()
        Using f As New Invoicing9.InvoiceForm
            Run(f, "ConfigureGrid")
            With f.flexFatture
                .TextMatrix(0, 0) = "ART1" : .TextMatrix(0, 2) = "1" : .TextMatrix(0, 4) = "100"
                .TextMatrix(1, 0) = "ART2" : .TextMatrix(1, 2) = "1" : .TextMatrix(1, 4) = "100" : .TextMatrix(1, 6) = "22"
                .CurrentCell = f.flexFatture(0, 0)
            End With
            CoreTests.RunEntry(Sub() GetType(Invoicing9.InvoiceForm).GetMethod("RecalculateTotals", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {True}), Function(w) False)
            Assert.Equal("22.00", f.txtIVA.Text)
        End Using
    End Sub
End Class
