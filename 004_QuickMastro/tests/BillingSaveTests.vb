Imports System.IO
Imports Apollo.ApolloAPI
Imports SessionState

' The billing screen's save (Billing.InvoiceEntry, opened from the reminders
' screen AccountImport5.ImportForm), run through the program's own code.
<Collection("AppState")>
Public Class BillingSaveTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i37bill_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    Private Shared Function G(n As Integer) As String
        Return Resources2.StringTable.GetString2(n)
    End Function

    ' Save (cmdOK): a document of 17 grid lines is stored as two records of 16 body slots, the
    ' second starting 15 lines on (line 16 again, then line 17), as the reminders screen reads them.
    <Fact>
    Public Sub SavingSeventeenLinesStoresTwoRecords()
        sx_CloseAll()
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        AppState.CurrencyCode = "01/01/2024" : AppState.CurrentDateTimeText = "15/03/2024"
        ' The company record the screen reloads from after the save (last memo number 0).
        AppState.ReportExtraColumnAG = _dir & "ditta.dbf"
        AccountLookupAndStockTests.Fill(AppState.ReportExtraColumnAG, "", "", {G(77616), "0"})
        ' The memo table, open in the area the save writes to.
        AppState.ReportExtraColumnAC = _dir & "memo.dbf"
        AccountLookupAndStockTests.Fill(AppState.ReportExtraColumnAC, G(30350), G(29616))
        sx_Use(AppState.ReportExtraColumnAC, "M", 0, 3) : sx_IndexTag(0, G(190076), G(29616)) : sx_CloseAll()
        Data.BatchRunner.OpenReportExtraColumnACTable(G(70), False)
        Using f As New Billing.InvoiceEntry.InvoiceEntryForm()
            f.ConfigureInvoiceGrid()
            f.flexFatture.RowCount = 17
            For r = 0 To 16
                f.flexFatture.TextMatrix(r, 0) = "ART" & (r + 1).ToString("00")
                f.flexFatture.TextMatrix(r, 1) = "Riga " & (r + 1)
            Next
            f.txtCliente.Text = "C001" : f.txtDataDoc.Text = "15/03/2024"
            f.ActiveControl = f.cmdOK
            CoreTests.RunEntry(Sub() GetType(Billing.InvoiceEntry.InvoiceEntryForm).GetMethod("HandleSaveClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.cmdOK, EventArgs.Empty}), AddressOf CoreTests.CloseForm)
        End Using
        sx_CloseAll()
        sx_Use(AppState.ReportExtraColumnAC, "M", 0, 3)
        Dim codes As New List(Of String)
        For rec = 1 To sx_RecCount()
            sx_Go(rec)
            For n = 1 To 16
                codes.Add(rec & ":" & Left(sx_GetString(G(29806) & n.ToString(G(498))), 13).Trim())
            Next
        Next
        sx_CloseAll()
        Dim expected As New List(Of String)
        For n = 1 To 16 : expected.Add("1:ART" & n.ToString("00")) : Next
        expected.AddRange({"2:ART16", "2:ART17"})
        For n = 3 To 16 : expected.Add("2:") : Next
        Assert.Equal(expected.ToArray(), codes.ToArray())
    End Sub
End Class
