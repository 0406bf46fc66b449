Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' The entry screen's journal export (AccountEntry.DeferredVatForm) and the invoices
' import's schedule (AccountImport.ImportForm), made as their callers make them, behind the licence
' check, on a company folder of their own.
<Collection("AppState")>
Public Class EntryExportAndInvoiceImportTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i35e" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly menu As QuickMastro.frm__MainMenu, before As QuickMastro.frm__MainMenu = AppState.MainMenuForm
    Private ReadOnly culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    Private ReadOnly saved = GetType(AppState).GetFields().Where(Function(f) f.FieldType Is GetType(String) AndAlso Not f.IsLiteral AndAlso Not f.IsInitOnly).Select(Function(f) (f, f.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir & "AZ1")
        AppState.ClientCode = dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        menu = New QuickMastro.frm__MainMenu()
        AppState.MainMenuForm = menu
        menu.pubMainScreen = Screen.FromPoint(Cursor.Position)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        menu.Dispose()
        AppState.MainMenuForm = before
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        sx_CloseAll()
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Directory.Delete(dir, True)
    End Sub

    ' Runs a job and answers the modal screens it opens: a file dialog takes the given file (its
    ' folder and name, then Save), a message box its No button where it has one, else its first.
    Private Shared Sub Answer(job As Action, file As String)
        Dim done As New Collections.Generic.HashSet(Of Form)
        Using t As New Timer With {.Interval = 150}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not f.Visible OrElse Not f.Modal OrElse Not done.Add(f) Then Continue For
                                       Dim owner = f.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f)
                                       Dim buttons = f.Controls.OfType(Of Button)().ToList()
                                       Dim no = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "No")
                                       If TypeOf owner Is FileDialog Then
                                           f.BeginInvoke(Sub()
                                                             GetType(FileDialog).GetMethod("SetFileAndDirectory", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(owner, {file})
                                                             buttons.First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                                                         End Sub)
                                       ElseIf no IsNot Nothing Then
                                           f.BeginInvoke(Sub() no.PerformClick())
                                       ElseIf buttons.Count > 0 Then
                                           f.BeginInvoke(Sub() buttons(0).PerformClick())
                                       End If
                                   Next
                               End Sub
            t.Start()
            job()
        End Using
    End Sub

    ' Entry screen, export button: every row of the entry has its account, and the exported
    ' file holds all of them, the last one too.
    <Fact>
    Public Sub EntryExportWritesEveryRowOfTheEntry()
        Dim file = dir & "giornale.csv"
        Dim entry As New AccountEntry.DeferredVatForm(menu)
        Try
            With entry.FlexConti
                .Cols = 5 : .RowCount = 2
                .TextMatrix(0, 0) = "0101001" : .TextMatrix(0, 1) = "Cassa" : .TextMatrix(0, 2) = "100,00"
                .TextMatrix(1, 0) = "0202002" : .TextMatrix(1, 1) = "Banca" : .TextMatrix(1, 3) = "100,00"
            End With
            Answer(Sub() MainMenuTests.Click(entry.cmdPDF), file)
            Dim text = IO.File.ReadAllText(file)
            Assert.Contains("0101001", text)
            Assert.Contains("0202002", text)
            Assert.Equal(2, entry.FlexConti.RowCount)
        Finally
            entry.Dispose()
        End Try
    End Sub

    ' Entry screen, deferrals of an entry of eleven rows: the schedule holds nine rows a record, so
    ' rows 10 and 11 go into a second record, and the first record keeps row 1 in its first slot.
    <Fact>
    Public Sub EntryDeferralsPastTheNinthRowGoIntoASecondRecord()
        Dim entry As New AccountEntry.DeferredVatForm(menu)
        Try
            entry.mskDataReg.Text = "01/03/2024" : entry.mskDataDoc.Text = "01/03/2024"
            With entry.FlexRatei
                .Cols = 8 : .RowCount = 11
                For r = 0 To 10 : .TextMatrix(r, 0) = "D" & (100 + r).ToString("000000") : .TextMatrix(r, 3) = "01/03/2024" : Next
            End With
            Dim records(11) As Accounting.RecordExporter.FixedCharLayoutOne
            CoreTests.RunEntry(Sub() GetType(AccountEntry.DeferredVatForm).GetMethod("WriteRecords", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(entry, {"1", records}), AddressOf CoreTests.CloseForm)
            Dim firstSlots As New Collections.Generic.List(Of String)
            sx_Use(AppState.ReportExtraColumnX, "T", 0, 3)
            sx_GoTop()
            Do Until sx_Eof()
                firstSlots.Add(sx_GetString("DAREAVERE(1").Trim())
                sx_Skip(1)
            Loop
            sx_CloseAll()
            Assert.Equal({"D000100", "D000109"}, firstSlots)
        Finally
            entry.Dispose()
        End Try
    End Sub

    ' Invoices import, schedule: a row with two instalments (amount and due date each) writes two
    ' schedule records, each with the order number of its instalment.
    <Fact>
    Public Sub InvoiceImportNumbersEachInstalmentOfARow()
        Dim import As New AccountImport.ImportForm()
        Try
            With import.flexFatture
                .Cols = 24 : .RowCount = 1
                .TextMatrix(0, 6) = "31/03/2024" : .TextMatrix(0, 12) = "100"
                .TextMatrix(0, 7) = "30/04/2024" : .TextMatrix(0, 13) = "200"
            End With
            import.flexConti.Cols = 2 : import.flexConti.RowCount = 1
            GetType(AccountImport.ImportForm).GetMethod("ExportRow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(import, {0, "FT1", "01/03/2024", "1", "1"})
            Dim numbers As New Collections.Generic.List(Of String)
            sx_Use(AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & "OpenTable.dbf", "S", 0, 3)
            sx_GoTop()
            Do Until sx_Eof()
                numbers.Add(sx_GetString("nordine").Trim())
                sx_Skip(1)
            Loop
            sx_CloseAll()
            Assert.Equal({"M.R./1", "M.R./2"}, numbers)
        Finally
            import.Dispose()
        End Try
    End Sub
End Class
