Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports QuickMastro.DocCommercialeAdE

' Electronic receipts: DigitalReceiptForm made as the invoice entry form makes it, its
' saved-data file pointing ReceiptSubmitter at the receipt-service stand-in (stubs/ReceiptService)
' on 127.0.0.1.
<Collection("AppState")>
Public Class DigitalReceiptTests
    Implements IDisposable

    ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "h004rec" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    ReadOnly Messages As New List(Of String)
    ' Started once, as 002's tests start theirs; its settings and the documents it keeps go to a
    ' folder of its own.
    Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "h004recsvc" & Process.GetCurrentProcess().Id) & Path.DirectorySeparatorChar
    Shared ReadOnly Service As ReceiptService.Server = StartService()

    Shared Function StartService() As ReceiptService.Server
        Directory.CreateDirectory(Root)
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Directory.Delete(Root, True)
        File.WriteAllLines(Root & "service.txt", {"login=NEGOZIO1", "password=segreta", "pin=12345678", "partitaIva=IT01234567897"})
        Return New ReceiptService.Server(0, Root & "service.txt")
    End Function

    Shared Function Kept() As String()
        Return If(File.Exists(Root & "service.txt.documents"), File.ReadAllLines(Root & "service.txt.documents"), {})
    End Function

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(Dir)
        SessionState.AppState.ClientCode = Dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.ApproverName = Dir & "invii" : SessionState.AppState.nr_days_to_go = ""
        FileServices.FileSetup.rll_setfile()
        ReturnReceiptSubmission.ReceiptSubmitter.SavedDataPath = "" : ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount = 0
        ' The issuer's record (name in two parts) that SubmitReceipt reads from the company table.
        Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), False)
        For Each part In {"Bar", "Rossi"}
            sx_AppendBlank()
            sx_Replace(Resources2.StringTable.GetString2(79050), 1024, part)
            sx_Replace(Resources2.StringTable.GetString2(104088), 1024, "01234567897")
        Next
        sx_Commit() : sx_CloseAll()
        SaveData("segreta")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    Sub SaveData(password As String)
        File.WriteAllLines(Dir & "ReceiptSubmitter.dat", {"url=" & Service.Url, "login=NEGOZIO1", "password=" & password, "pin=12345678",
                           "confirm=Bar Rossi", "attempts=3", "vat=01234567897", "maxamount=1000"})
    End Sub

    ' The form as InvoiceEntryForm.SaveInvoice makes it for a 12,50 sale.
    Private Function NewForm() As ElectronicReceipts.DigitalReceiptForm
        Dim f As New ElectronicReceipts.DigitalReceiptForm
        f._issuerName = "7"
        f.Recipients = New List(Of String) From {"Caffè   12,50"}
        f.MaxAmount = 12.5D : f.TaxAmount = 2.25D : f.DiscountAmount2 = 12.5D
        f.SubmitReceipt()
        f.Sale = New InvoiceDataTypes.InvoiceData With {.TotalAmount = 12.5D, .VatAmount = 2.25D, .TaxableAmount = 10.25D, .CashAmount = 12.5D}
        f.Sale.Lines.Add(New InvoiceModels.InvoiceLine With {.Description = "Caffè", .Quantity = 1, .TaxableAmount = 10.25D, .TaxAmount = 2.25D, .LineTotal = 12.5D, .VatCode = "22"})
        Return f
    End Function

    ' Shows the form modally (return mode) and sends a return of amount on receipt number: the
    ' message boxes' texts go to Messages.
    Private Function SendReturn(number As String, amount As String) As ElectronicReceipts.DigitalReceiptForm
        Dim f = NewForm()
        f.ShowReturnMode()
        Dim seen As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each m In Linq.Enumerable.ToList(Linq.Enumerable.Cast(Of Form)(Application.OpenForms))
                                       If m.GetType().Name = "MessageBoxForm" AndAlso seen.Add(m) Then Messages.Add(CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m)))
                                   Next
                               End Sub
            t.Start()
            CoreTests.RunEntry(Sub() f.ShowDialog(),
                Function(x)
                    x.Controls.Find("txtNumScontrinoPrec", True)(0).Text = number
                    x.Controls.Find("txtPSW_INVIO_SCODIG2", True)(0).Text = "Bar Rossi"
                    f.txtImportoReso.Text = amount
                    f.cmdReso.PerformClick()
                    Return CoreTests.CloseForm(x)
                End Function)
        End Using
        Return f
    End Function

    ' Job: a receipt issued as the form issues it (ReceiptSubmitter.SubmitDocument; the form's own
    ' OK stops at the licence-days check, see below) gets a progressive number; a return of 5.50
    ' (the box's decimal sign is ".") on that number is accepted for 5.50, numbered, and logged in
    ' the month's send log.
    <Fact>
    Public Sub ReturnOnAnIssuedReceiptIsAcceptedNumberedAndLogged()
        Dim doc As New RootObject With {.documentoCommerciale = New DocumentoCommerciale With {.ammontareComplessivo = "12.50",
            .elementoContabile = New List(Of ElementiContabili) From {New ElementiContabili With {.quantita = 1, .descrizioneProdotto = "Caffè", .totale = "12.50"}}}}
        NewForm().Dispose() ' loads the saved data (the service's url) as the form does before a send
        Dim issued = ReturnReceiptSubmission.ReceiptSubmitter.SubmitDocument(doc, "NEGOZIO1", "segreta", "12345678", "01234567897IT")(0)
        Assert.True(issued.esito)
        Dim f = SendReturn(issued.progressivo, "5.50")
        Assert.Single(Messages)
        Assert.Equal("Esito ricezione: OK IDPA: " & f.LastTransactionId & ", PROGRESSIVO: " & f.LastProgressiveNumber, Messages(0))
        Assert.NotEqual(issued.progressivo, f.LastProgressiveNumber)
        Dim log = File.ReadAllText(Directory.GetFiles(Dir, "invii*.txt")(0))
        Assert.Contains(f.LastTransactionId & "#11550" & f.LastProgressiveNumber & "#11550RESO DSCD NR.SINS DC", log)
        Assert.Contains("""tipo"":""reso"",""partitaIva"":""01234567897"",""importo"":5.50", Kept().Last())
    End Sub

    ' The sale's own send (OK) shows the sale's total and stops at the licence-days check while the
    ' licence is refused: nothing reaches the service.
    <Fact>
    Public Sub SendOfTheSaleStopsAtTheLicenceDaysCheck()
        Dim f = NewForm(), count = Kept().Length
        Dim total As String = ""
        CoreTests.RunEntry(Sub() f.ShowDialog(),
            Function(x)
                total = x.Controls.Find("txtTotale", True)(0).Text
                f.btnOK.PerformClick()
                Return CoreTests.CloseForm(x)
            End Function)
        Assert.Equal("12,50", total)
        Assert.False(f.IsConfirmed)
        Assert.Equal(0, ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount)
        Assert.Equal(count, Kept().Length)
    End Sub

    ' Refused credentials (HTTP 403) and a return on a receipt never issued: the form's refusal
    ' branch shows the service's code and restarts the retry window; nothing is logged.
    <Fact>
    Public Sub RefusedCredentialsAndAReturnOfAReceiptNeverIssuedAreRefused()
        SaveData("sbagliata")
        Dim before = Date.Now
        Dim f = SendReturn("DC2026/0000000099", "5.50")
        Assert.StartsWith("403, ", Messages(0))
        Assert.True(ReturnReceiptSubmission.ReceiptSubmitter.StartedAt >= before)
        SaveData("segreta")
        f = SendReturn("DC2026/0000000099", "5.50")
        Assert.StartsWith("COLLEGATO, ", Messages(1))
        Assert.Null(f.LastTransactionId)
        Assert.Empty(Directory.GetFiles(Dir, "invii*.txt"))
    End Sub
End Class
