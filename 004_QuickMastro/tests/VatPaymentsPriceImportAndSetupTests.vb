Imports System.IO
Imports System.Linq
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports SessionState

' Mended screens, made as their callers make them, on a temp company folder.
<Collection("AppState")>
Public Class VatPaymentsPriceImportAndSetupTests
    Implements IDisposable
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i47d" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly saved As List(Of (Reflection.FieldInfo, Object)) = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()

    Public Sub New()
        Directory.CreateDirectory(dir)
        AppState.ClientCode = dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Try
            Directory.Delete(dir, True)
        Catch ex As IOException
        End Try
    End Sub

    ' VAT payments, period 3: debits 500 and credits 1500 load as a credit of 1000; an adjustment of
    ' 1500 typed in makes it a debit of 500, which OK saves with its sign reversed (-500), as
    ' AllocationReport.6 writes the same field.
    <Fact>
    Public Sub VatPaymentsSaveTheBalanceWithTheSignOfTheEditedFigures()
        AppState.UnitOfMeasure = GetString2(360) : AppState.ButtonStopText = "RS" : AppState.ButtonGoText = "RG" : AppState.FormNoteText = "PL"
        For Each t In {"RS24", "RG24", "PL24"}
            sx_Use(dir & t, "", 2, 3)
            For r = 1 To 13 : sx_AppendBlank() : Next
            If t = "PL24" Then sx_Go(3) : sx_PutDouble(GetString2(787790), 500.0) : sx_PutDouble(GetString2(787806), 1500.0)
            sx_Commit() : sx_Close()
        Next
        Using f As New VatAdjustment.VatAdjustmentForm With {.FiscalCode = "2024", .PeriodCode = "3", .ReferenceCode = "03/2024"}
            f.LoadFromArchive() : f.Show()
            f.txtRettifica.Text = "1500.00"
            GetType(VatAdjustment.VatAdjustmentForm).GetMethod("Ricalc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
            CoreTests.RunEntry(AddressOf f.cmdOK.PerformClick, AddressOf CoreTests.CloseForm)
        End Using
        sx_Use(dir & "PL24", "", 1, 3)
        sx_Go(3)
        Assert.Equal(-500.0, sx_GetDouble(GetString2(787772)))
    End Sub

    ' CSV price import (VatCsvImport): with "." as decimal separator a net price of 1.5 is stored
    ' as 1.5, not cut to 1 (NormalizeDecimal makes the separator a comma, where Val stops).
    <Fact>
    Public Sub CsvImportStoresTheDecimalsOfTheNetPrice()
        AppState.ReportExtraColumnAF = dir & "SC" : AppState.ReportTertiaryTable = dir & "MG" : AppState.ButtonNoneText = dir & "none"
        Using f As New VatCsvImport.ImportForm
            f.txtSepDecimali.Text = "."
            For Each i In {0, 1, 3}
                f.cmbField(i).Items.AddRange({"", "Col 1", "Col 2", "Col 3"}) : f.cmbField(i).SelectedIndex = If(i = 3, 3, i + 1)
            Next
            f.FlexConti.Cols = 3 : f.FlexConti.RowCount = 2
            f.FlexConti.TextMatrix(1, 0) = "ART1" : f.FlexConti.TextMatrix(1, 1) = "V" : f.FlexConti.TextMatrix(1, 2) = "1.5"
            CoreTests.RunEntry(Sub() GetType(VatCsvImport.ImportForm).GetMethod("ImportRecords", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing), AddressOf CoreTests.CloseForm)
        End Using
        sx_Use(dir & "SC", "", 1, 3)
        sx_GoTop()
        Assert.Equal(1.5, sx_GetDouble("PREZZO"))
    End Sub

    ' Company setup (VatOptionsForm): an end date that is not a date, left while the session holds
    ' no year end, is reported and kept refused (Cancel) instead of failing on CDate.
    <Fact>
    Public Sub CompanySetupRefusesAnEndDateThatIsNotADate()
        AppState.CurrencySymbol = ""
        Dim e As New ComponentModel.CancelEventArgs()
        CoreTests.RunEntry(Sub()
                               Using f As New VatDeclarationForms.VatOptionsForm
                                   f.txtFineAnno.Text = "31-13-2024"
                                   GetType(VatDeclarationForms.VatOptionsForm).GetMethod("OnFineAnnoValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.txtFineAnno, e})
                               End Using
                           End Sub, AddressOf CoreTests.CloseForm)
        Assert.True(e.Cancel)
    End Sub
End Class
