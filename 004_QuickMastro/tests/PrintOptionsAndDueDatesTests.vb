Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

' The VAT register's print options, the due-date dialog and its posting, run
' through the program's own code.
<Collection("AppState")>
Public Class PrintOptionsAndDueDatesTests
    Implements IDisposable
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i41e" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly saved As List(Of (Reflection.FieldInfo, Object)) = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Apollo.ApolloAPI.sx_CloseAll()
        Directory.Delete(dir, True)
    End Sub

    ' Print options (Invoicing.PrintOptions.PrintOptionsForm, shown modally as the main window's
    ' loop shows it): page numbering checked and the page-number box cleared, OK is taken with page
    ' number 0 instead of stopping on the conversion of the empty box.
    <Fact>
    Public Sub PrintOptionsTakeOkWithAnEmptyPageNumberBox()
        Dim f As New Invoicing.PrintOptions.PrintOptionsForm()
        Dim err As Exception = Nothing
        Try
            CoreTests.RunEntry(Sub() f.ShowDialog(),
                Function(x)
                    Try
                        f.chkNumPage.Checked = True
                        f.txtNumPag.Text = ""
                        f.cmdOK.PerformClick()
                    Catch ex As Exception
                        err = ex
                        f.Close()
                    End Try
                    Return True
                End Function)
            Assert.Null(err)
            Assert.Equal(13S, f.ExitCode)
            Assert.Equal(0S, f.PageNumber)
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Due-date dialog (Invoicing.InvoiceEntryForm, made as the due-date list makes it) for a
    ' customer document (type "CM"): it keeps the customer labels and the customer's cash side set
    ' for that type, so every instalment row's m/z column holds the opposite side "_".
    <Fact>
    Public Sub DueDatesOfACustomerDocumentKeepTheCustomerSide()
        SessionState.AppState.CurrentDateTimeText = "15/03/2024"
        Dim f As Invoicing.InvoiceEntryForm = Nothing
        Try
            ' The lookups of the empty company tables answer with a message, which RunEntry takes.
            CoreTests.RunEntry(Sub()
                                   f = New Invoicing.InvoiceEntryForm()
                                   f.txtDatReg.Text = "15/03/2024"
                                   f.AllAccounts = True
                                   f.AccountingEnabled = False
                                   f.ForceTotalCalculation = True
                                   f.IsDirty = True
                                   f.CompanyTypeCode = "CM"
                                   f.TotalAmount = 0
                                   f.RefreshDueDates("")
                               End Sub, AddressOf CoreTests.CloseForm)
            Assert.Equal("Cliente", f.lblForCli.Text)
            Assert.Equal("Pag/Inc-", f.lblPagInc.Text)
            Assert.Equal(".", f.CashCode)
            Assert.Equal("_", f.FlexScadenze.TextMatrix(0, 6))
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' Payment schedule (PaymentSchedules.PaymentScheduleForm): a due date typed as six digits in the
    ' date column is taken as day, month and two-digit year.
    <Fact>
    Public Sub ScheduleDateTypedAsSixDigitsIsKept()
        SessionState.AppState.CurrentDateTimeText = "15/03/2024"
        Dim f As PaymentSchedules.PaymentScheduleForm = Nothing
        Try
            CoreTests.RunEntry(Sub()
                                   f = New PaymentSchedules.PaymentScheduleForm()
                                   f.flexScadenze.ColumnCount = 4 : f.flexScadenze.RowCount = 0
                                   f.flexScadenze.TextMatrix(f.flexScadenze.AddItem("", -1), 0) = "051224"
                                   GetType(PaymentSchedules.PaymentScheduleForm).GetMethod("OnGridCellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.flexScadenze, New DataGridViewCellEventArgs(0, 0)})
                               End Sub, AddressOf CoreTests.CloseForm)
            Assert.Equal("05/12/24", f.flexScadenze.TextMatrix(0, 0))
        Finally
            If f IsNot Nothing Then f.Dispose()
        End Try
    End Sub

    ' Due-date dialog with accounting on (as the purchase-invoice save opens it): posting an invoice
    ' dated 01/03/2024 on registration date 15/03/2024 stores the invoice's date as the journal
    ' record's document date and keeps 15/03/2024 as its registration date.
    <Fact>
    Public Sub PostingStoresTheInvoiceDateAsTheDocumentDate()
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrentDateTimeText = "15/03/2024"
        Dim f As New Invoicing.InvoiceEntryForm()
        Try
            With f
                .CompanyTypeCode = "FA"
                .txtNumOp.Text = "7"
                .CustomerCode = "12"
                .ClientCode = "C100"
                .InvoiceDate = "01/03/2024"
                .TotalAmount = 100
                .OperationDescription = "12"
                .CompanyCode = "1"
                .AccountingEnabled = True
                .txtDatReg.Text = "15/03/2024"
                .ForceTotalCalculation = False
            End With
            CoreTests.RunEntry(Sub()
                                   f.RefreshDueDates("7")
                                   f.ShowDialog()
                               End Sub,
                Function(x)
                    If x IsNot f Then Return CoreTests.CloseForm(x)
                    ' The test's empty company holds no accounts, so the lookups leave the codes
                    ' to be typed; the first instalment takes the whole total.
                    f.txtCodCassa.Text = "1" : f.txtCodCliForni.Text = "C100"
                    f.FlexScadenze.TextMatrix(0, 1) = "100"
                    f.cmdContabilizza.PerformClick()
                    ' The closing run of the dialog's field checks looks for the contract files
                    ' of the test's empty company and keeps the dialog open, so it is hidden.
                    If f.Visible Then f.Hide()
                    Return True
                End Function)
            Data.BatchRunner.RunPrimaryCapture("", False)
            Apollo.ApolloAPI.sx_GoTop()
            Assert.Equal("01032024", Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134866)).Trim)
            Assert.Equal("15032024", Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882)).Trim)
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
