Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The invoice form of Invoicing10, made and opened the way the register list
' opens it, over a company folder.
<Collection("AppState")>
Public Class InvoiceFormFullGridTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i41b_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private Shared ReadOnly G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir & "AZ1")
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        AppState.ScreenInfo = AppState.MainMenuForm
        AppState.CurrentDateTimeText = "20/03/2025" : AppState.AccountingDate = "20/03/2025" : AppState.LastRunStamp = "20/03/2025"
        AppState.CurrencyCode = "01/07/2024" : AppState.CurrencySymbol = "30/06/2025" : AppState.ClientNote = "25"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppState.MainMenuForm.Dispose()
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Invoice 5 of register 1, opened through SetModCancella and shown; every grid row then holds a
    ' line, so the rounding button finds no free row: the first line stays as it was instead of being
    ' overwritten by the rounding line.
    <Fact>
    Public Sub RoundingOnAFullGridKeepsTheFirstLine()
        StoreInvoice5()
        Dim f As New Invoicing10.InvoiceForm With {.InvoiceNumber = "5", .ActionMode = 1}, shown As String = Nothing
        Try
            CoreTests.RunEntry(Sub() If f.SetModCancella() Then f.ShowDialog(),
                               Function(w)
                                   If w Is f Then
                                       For r = 1 To f.flexFatture.RowCount - 1
                                           f.flexFatture.TextMatrix(r, 0) = "ART2" : f.flexFatture.TextMatrix(r, 1) = "Articolo due"
                                       Next
                                       f.txtNetto.Text = "10,40"
                                       f.cmdArrotonda.PerformClick()
                                       shown = f.flexFatture.TextMatrix(0, 0) & "|" & f.flexFatture.TextMatrix(0, 1)
                                   End If
                                   Return CoreTests.CloseForm(w)
                               End Function)
        Finally
            f.Dispose()
        End Try
        Assert.Equal("ART1|Articolo uno", shown)
    End Sub

    ' Invoice 5 of register 1 (the register-1 table of the form, as the list's documents carry it),
    ' with one line, sought by its number.
    Private Shared Sub StoreInvoice5()
        AccountLookupAndStockTests.Fill(AppState.ReportExtraColumnAE, G(30350), G(29616),
                                 {G(29616), "5", G(29648), "C001", G(29926), "ROSSI SRL", G(29676), "15/03/2025", G(29806) & 1.ToString(G(498)), "ART1         Articolo uno"})
    End Sub

    ' Invoice 5 opened through SetModCancella and shown; every grid row then holds a line (text lines,
    ' the last one an article), and OK saves it: the stored records hold the last line too.
    <Fact>
    Public Sub SavingAFullGridStoresTheLastLine()
        StoreInvoice5()
        Dim f As New Invoicing10.InvoiceForm With {.InvoiceNumber = "5", .ActionMode = 1}, rows As Integer
        Try
            CoreTests.RunEntry(Sub() If f.SetModCancella() Then f.ShowDialog(),
                               Function(w)
                                   If w Is f Then
                                       rows = f.flexFatture.RowCount
                                       For r = 1 To rows - 1
                                           f.flexFatture.TextMatrix(r, 0) = If(r = rows - 1, "ART9", G(30530)) : f.flexFatture.TextMatrix(r, 1) = "Riga " & r
                                       Next
                                       f.cmdOK.PerformClick()
                                   End If
                                   Return CoreTests.CloseForm(w)
                               End Function)
        Finally
            f.Dispose()
        End Try
        Dim codes As New Collections.Generic.List(Of String)
        sx_Use(AppState.ReportExtraColumnAE, "F", 0, 3)
        Do While sx_Eof() = 0
            For slot = 1 To 16
                codes.Add(Trim(Mid(sx_GetString(G(29806) & slot.ToString(G(498))), 1, 13)))
            Next
            sx_Skip(1)
        Loop
        sx_CloseAll()
        Assert.Contains("ART9", codes)
    End Sub
End Class
