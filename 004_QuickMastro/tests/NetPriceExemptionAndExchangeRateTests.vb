Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports Apollo.ApolloAPI
Imports SessionState

' The invoice form of Invoicing7 and the register settings of Invoicing8, over a
' company folder.
<Collection("AppState")>
Public Class NetPriceExemptionAndExchangeRateTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "h004i43c" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly _saved As Collections.Generic.List(Of (FieldInfo, Object))

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        _saved = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(_dir & "AZ1")
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each v In _saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    Private Shared Sub Run(f As Object, name As String)
        GetType(Invoicing7.InvoiceForm).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
    End Sub

    ' F7 on a row priced 122.00 (as the grid writes a price) with 22 in the VAT column: the net
    ' price is 122 / 1.22 = 100.00, not 10000.00.
    <Fact>
    Public Sub NetPriceOfAPriceWithCents()
        Using f As New Invoicing7.InvoiceForm()
            f.flexFatture.ColumnCount = 14 : f.flexFatture.RowCount = 3
            f.flexFatture.TextMatrix(0, 4) = "122.00"
            f.flexFatture.TextMatrix(0, 6) = "22"
            f.flexFatture.CurrentCell = f.flexFatture(4, 0)
            Run(f, "RecalculateNetPrice")
            Assert.Equal("100.00", f.flexFatture.TextMatrix(0, 4).Trim)
        End Using
    End Sub

    ' An exemption table of 101 codes: the form loads the first 100 (its room) instead of stopping
    ' with an index out of range.
    <Fact>
    Public Sub ExemptionTableOfMoreThanAHundredCodesLoads()
        AccountLookupAndStockTests.Fill(AppState.ReportDateColumn, "", "", Enumerable.Range(1, 101).Select(Function(n) {"#30350", "E" & n}).ToArray())
        Using f As New Invoicing7.InvoiceForm()
            Run(f, "LoadRows")
        End Using
    End Sub

    ' Register 1 saved with an exchange rate of 1.08: the session takes 1.08 back from the settings
    ' table, not the whole number 1.
    <Fact>
    Public Sub RegisterSaveKeepsAFractionalExchangeRate()
        AccountLookupAndStockTests.Fill(AppState.ReportExtraColumnAG, "", "", Enumerable.Range(1, 12).Select(Function(n) {"#77854", ""}).ToArray())
        Dim rate As Double = AppState.ScaleFactorY
        Try
            Using f As New Invoicing8.InvoiceSettingsForm()
                f.txtCodRitenute.Text = "R1" : f.txtCodRicRivalsa.Text = "R2" : f.txtCodCostoArticoli.Text = "C1" : f.txtRegistro234.Text = "2"
                f.txtChange_Val.Text = "1.08"
                GetType(Invoicing8.InvoiceSettingsForm).GetMethod("SaveInvoiceData", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
            End Using
            Assert.Equal(1.08, AppState.ScaleFactorY)
        Finally
            AppState.ScaleFactorY = rate
        End Try
    End Sub

    ' Settings, payment codes (CollectionCodeForm): F7 on the first row of the grid deletes that
    ' article's record (before, rows 0 and 1 were refused as a wrong position).
    <Fact>
    Public Sub PaymentCodeOfTheFirstRowIsDeletedByF7()
        Dim rec = Function(art As String) {"restUnderArt", "codunderart", "restarticolo", Left(art & Space(50), 50), "restIVA", "RB"}
        AccountLookupAndStockTests.Fill(AppState.ReportExtraColumnAM, "#30350", "restUnderArt+restarticolo", rec("ART1"), rec("ART2"))
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        Using f As New CollectionCodes.CollectionCodeForm()
            f.Show()
            Assert.Equal(2, f.FlexConti.RowCount)
            f.FlexConti.CurrentCell = f.FlexConti(0, 0)
            Dim keyDown = GetType(CollectionCodes.CollectionCodeForm).GetMethod("frmCentriCosto_KeyDown", BindingFlags.Instance Or BindingFlags.NonPublic)
            CoreTests.RunEntry(Sub() keyDown.Invoke(f, {f, New Windows.Forms.KeyEventArgs(Windows.Forms.Keys.F7)}), Function(x) False)
            Assert.Equal(1, f.FlexConti.RowCount)
            Assert.Equal("ART2", f.FlexConti.TextMatrix(0, 0).Trim)
        End Using
    End Sub
End Class
