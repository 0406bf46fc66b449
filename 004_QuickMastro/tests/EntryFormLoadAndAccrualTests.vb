Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The entry forms of Invoicing5 and Invoicing6, opened the way the operation
' list opens them, over a company folder.
<Collection("AppState")>
Public Class EntryFormLoadAndAccrualTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i43b_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private Shared ReadOnly G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)
    Private ReadOnly saved As Collections.Generic.List(Of (Reflection.FieldInfo, Object))
    Private ReadOnly menu As QuickMastro.frm__MainMenu = AppState.MainMenuForm

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        saved = GetType(AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(_dir & "AZ1")
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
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

    ' A document of three movements (101 invoice, 102 customs, 103 shipping) whose customs movement
    ' is in the register but missing from the movements table: each form stops its load, and it
    ' reports the load as failed, so the list does not show the half-loaded form.
    <Fact>
    Public Sub MissingMovementFailsTheLoad()
        Dim values() As String = {"101", "102", "103", G(59224)}
        For Each table In {AppState.ReportQuantityColumn, AppState.ReportSequenceColumn}
            sx_Use(table, "F", 0, 3)
            For Each n In values.Take(3)
                If table = AppState.ReportSequenceColumn AndAlso n = "102" Then Continue For
                sx_AppendBlank()
                sx_Replace("NUMOP", 1024, n)
                sx_Replace(G(490636), 1024, CStr(16 - AppState.HeaderRowHeight))
                sx_Replace(G(135022), 1024, "FT" & n)
            Next
            sx_Commit()
            sx_IndexTag(0, G(30350), "NUMOP")
            sx_IndexTag(0, G(30080), "NUMOP")
            sx_CloseAll()
        Next
        Dim failed As New Collections.Generic.List(Of Boolean)
        CoreTests.RunEntry(Sub()
                               Using f As New Invoicing5.InvoiceEntryForm(G(282228))
                                   f.CurrentNumber = "101" : f.CurrentUser = G(282228) : f.OperationMode = G(97196)
                                   f.SetModCancella(values)
                                   failed.Add(f.HasFailed)
                               End Using
                               Using f As New Invoicing6.InvoiceEntryForm(G(332446))
                                   f.CurrentNumber = "101" : f.DocumentType = G(332446) : f.OperationMode = G(97196)
                                   f.SetModCancella(values)
                                   failed.Add(f.HasFailed)
                               End Using
                           End Sub,
                           Function(w) CoreTests.CloseForm(w))
        Assert.Equal({True, True}, failed)
    End Sub
    ' An EU-account row ("^" code) of the accruals grid whose start date lies before the year start
    ' (CurrencyCode): the start is moved to the year start in the grid, and the split is worked out
    ' from that moved date too.
    <Fact>
    Public Sub AccrualSplitUsesTheMovedStartDate()
        AppState.CurrencyCode = "01/07/2024" : AppState.CurrencySymbol = "30/06/2025"
        Dim shown As String
        Using f As New Invoicing5.InvoiceEntryForm(G(282228))
            f.FlexFA.TextMatrix(0, 0) = "^000001" : f.FlexFA.TextMatrix(0, 2) = "1000,00"
            f.FlexRatei.TextMatrix(0, 3) = "01/01/2024" : f.FlexRatei.TextMatrix(0, 4) = "31/12/2024"
            f.mskDataDoc.Text = "15/03/2025"
            f.chkRatei.Checked = True
            shown = f.FlexRatei.TextMatrix(0, 3) & "|" & f.FlexRatei.TextMatrix(0, 6)
        End Using
        Dim residual, accrued, percent As Decimal, days As Integer
        ReportProcessing.RecordProcessor.ComputeInstallmentShares("01/07/2024", "31/12/2024", "15/03/2025", "30/06/2025", 1000D, residual, accrued, days, percent)
        Assert.Equal("01/07/2024|" & Formatting.AmountFormatter.FormatDecimal(accrued, 2), shown)
    End Sub
End Class
