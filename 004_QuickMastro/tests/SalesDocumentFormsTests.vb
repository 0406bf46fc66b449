Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The document forms the sales-document list opens for a row (orders, quotes, invoices and the
' 54286 register), made and opened the way the list makes them, over a company folder.
<Collection("AppState")>
Public Class SalesDocumentFormsTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i30_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private Shared ReadOnly G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)

    ' The main window made as RunStartup makes it; the working date as the start's date dialog sets it; a
    ' company year across two calendar years (in a one-year company the order and quote forms filter their
    ' table by an expression made of hidden strings).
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

    ' One document record, sought by its number (tag 30350 on field 29616, as the forms' tables are opened).
    Private Shared Sub Fill(table As String, ParamArray rec() As String)
        sx_Use(table, "F", 0, 3)
        sx_AppendBlank()
        For i = 0 To rec.Length - 1 Step 2
            sx_Replace(rec(i), 1024, rec(i + 1))
        Next
        sx_IndexTag(0, G(30350), G(29616))
        sx_Commit()
        sx_CloseAll()
    End Sub

    ' Each form, opened on number 5 (8 for InvoiceEntry4) of register 1 through SetModCancella and then
    ' shown, holds the document: customer, name, date and its line. The documents carry the field names
    ' the forms' writers use (number formatted as they format it); InvoiceEntry4's loader reads names of its
    ' own that no writer of the program writes, so its document carries those.
    <Fact>
    Public Sub EachDocumentFormOpensTheListedDocument()
        Dim doc = Function(number As String) {G(29616), number, G(29648), "C001", G(29926), "ROSSI SRL", G(29676), "15/03/2025", G(29806) & 1.ToString(G(498)), "ART1         Articolo uno"}
        Fill(AppState.ReportExtraColumnBE, doc(5.ToString(G(894))))
        Fill(AppState.TertiaryScanSource, doc(5.ToString(G(894))))
        Fill(AppState.ReportExtraColumnAD, doc(5.ToString(G(894))))
        Fill(AppState.ReportExtraColumnAE, doc("5"))
        Fill(AppState.ReportExtraColumnAE, G(29616), 8.ToString(G(894)), "CODICE_CONTO", 8.ToString(G(894)), "NOME_CONTO", "C001", "DESK_CONTO", "ROSSI SRL", "DATADOC", "15/03/2025", G(29806) & 1.ToString(G(498)), "ART1         Articolo uno")
        Dim forms As New Collections.Generic.List(Of Func(Of Object)) From {
            Function() New Invoicing11.InvoiceForm With {.DocumentType2 = "5", .ActionKind = 1},
            Function() New Invoicing9.InvoiceForm With {.FormattedNumber = "5", .SearchMode = 1},
            Function() New Invoicing4.InvoiceForm With {.InvoiceNumber = "5", .ModeIndex = 1},
            Function() New Invoicing10.InvoiceForm With {.InvoiceNumber = "5", .ActionMode = 1},
            Function() New InvoiceEntry4.InvoiceForm With {.InvoiceNumber = "8", .OperationMode = 1}}
        For Each make In forms
            Dim f As Object = Nothing, shown As String = Nothing
            CoreTests.RunEntry(Sub()
                                   f = make()
                                   If f.SetModCancella() Then f.ShowDialog()
                               End Sub,
                               Function(w)
                                   If w Is f Then shown = f.txtCliente.Text & "|" & f.mskDeskConto.Text & "|" & f.txtDataDoc.Text & "|" & f.flexFatture.TextMatrix(0, 1)
                                   Return CoreTests.CloseForm(w)
                               End Function)
            Assert.Equal(f.GetType().FullName & ":C001|ROSSI SRL|15/03/2025|Articolo uno", f.GetType().FullName & ":" & shown)
        Next
        ' Duplica (the list's way for orders, quotes and 54286) opens the first three on the same document
        ' as a new copy: its customer and line, the number after the table's last (the number format is the
        ' placeholder "#894", so number 5 is stored as "5894" and the next one is 5895 so formatted) and today.
        Dim boxes = {"InvoiceNumberTextBox", "InvoiceNumberBox", "_txtNumFT"}
        For i = 0 To 2
            Dim f As Object = forms(i)(), box = boxes(i), shown As String = Nothing
            CoreTests.RunEntry(Sub() If f.Duplica() Then f.ShowDialog(),
                               Function(w)
                                   If w Is f Then shown = f.txtCliente.Text & "|" & f.flexFatture.TextMatrix(0, 1) & "|" & CallByName(f, box, CallType.Get).Text & "|" & f.txtDataDoc.Text
                                   Return CoreTests.CloseForm(w)
                               End Function)
            Assert.Equal(f.GetType().FullName & ":C001|Articolo uno|" & 5895.ToString(G(894)) & "|" & Now.ToString("dd/MM/yyyy"), f.GetType().FullName & ":" & shown)
        Next
    End Sub

    ' Each form's steps on customer C001's ledger entries of invoice 5 (in the table each opener opens):
    ' taking the number off them (sought by customer, tag 61350) and marking them (sought by number and
    ' customer, tag 30080) leave the next customer's entry of number 5 as it was. Entries: mark/number.
    <Fact>
    Public Sub LedgerStepsStopAtTheNextCustomer()
        Dim byCustomer = (G(61350), G(29648), "/;/000005;"), byNumber = (G(30080), G(93306) & "+" & G(29648), G(106) & "/000005;/000005;")
        Dim expected = "", got = ""
        For Each c In {(GetType(Invoicing4.InvoiceForm), "_txtNumFT", "OpenLedgerArchive", "ClearLedgerInvoiceNumber", byCustomer),
                       (GetType(Invoicing9.InvoiceForm), "InvoiceNumberBox", "RunIndexedBatch", "ClearMatchingInvoiceNumber", byCustomer),
                       (GetType(Invoicing10.InvoiceForm), "InvoiceNumberBox", "ProcessMovementsBatch", "ReplaceMatchingRecords", byCustomer),
                       (GetType(InvoiceEntry4.InvoiceForm), "InvoiceNumberTextBox", "ProcessMovementsBatch", "ReplaceInvoiceNumber", byCustomer),
                       (GetType(Invoicing4.InvoiceForm), "_txtNumFT", "OpenTable", "MarkCustomerInvoices", byNumber),
                       (GetType(Invoicing9.InvoiceForm), "InvoiceNumberBox", "OpenTable", "MarkInvoiceRows", byNumber),
                       (GetType(Invoicing10.InvoiceForm), "InvoiceNumberBox", "OpenTable", "MarkInvoiceRows", byNumber),
                       (GetType(InvoiceEntry4.InvoiceForm), "InvoiceNumberTextBox", "OpenTable", "MarkMatchingInvoices", byNumber)}
            Dim table = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & c.Item3 & ".dbf", entries = ""
            File.Delete(table)
            sx_Use(table, "L", 0, 3)
            For Each customer In {"C001", "C002"}
                sx_AppendBlank() : sx_Replace(G(29648), 1024, customer) : sx_Replace(G(93946), 1024, "") : sx_Replace(G(93306), 1024, "000005")
            Next
            sx_IndexTag(0, c.Item5.Item1, c.Item5.Item2)
            sx_Commit() : sx_CloseAll()
            Using f As Object = Activator.CreateInstance(c.Item1)
                f.txtCliente.Text = "C001" : CallByName(f, c.Item2, CallType.Get).Text = "000005"
                CoreTests.RunEntry(Sub() c.Item1.GetMethod(c.Item4, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing), AddressOf CoreTests.CloseForm)
            End Using
            sx_Use(table, "L", 0, 3)
            While sx_Eof() = 0
                entries &= sx_GetString(G(93946)).Trim() & "/" & sx_GetString(G(93306)).Trim() & ";" : sx_Skip(1)
            End While
            sx_CloseAll()
            expected &= c.Item1.FullName & "." & c.Item4 & ":" & c.Item5.Item3 & "|" : got &= c.Item1.FullName & "." & c.Item4 & ":" & entries & "|"
        Next
        Assert.Equal(expected, got)
    End Sub
End Class
