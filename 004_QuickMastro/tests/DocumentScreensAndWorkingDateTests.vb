Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' Documents opened from a VAT register row, the working-date dialog of the start, the
' cash-desk posting and the manual e-invoice, on a company folder.
<Collection("AppState")>
Public Class DocumentScreensAndWorkingDateTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i24_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private Shared ReadOnly G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir & "AZ1")
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Appends one record (field, value pairs) to a table and indexes it on key under each tag named
    ' (comma-separated).
    Private Shared Sub Fill(table As String, tags As String, key As String, ParamArray rec() As String)
        sx_Use(table, "F", 0, 3)
        sx_AppendBlank()
        For i = 0 To rec.Length - 1 Step 2
            sx_Replace(rec(i), 1024, rec(i + 1))
        Next
        For Each t In tags.Split(","c)
            If t <> "" Then sx_IndexTag(0, t, key)
        Next
        sx_Commit()
        sx_CloseAll()
    End Sub

    Private Shared Function Amount(account As String, field As String) As Double
        sx_Use(AppState.ReportTertiaryTable, "F", 0, 3)
        sx_SetOrder(sx_TagArea("PRIMA010"))
        Amount = If(sx_Seek(account), sx_GetDouble(field), -1)
        sx_CloseAll()
    End Function

    ' Cash desk posting, opened as the due-date dialog opens it (New, row of the movement, ShowDialog), OK
    ' pressed: a customer's payment and a supplier's movement each post to their own account (the code the
    ' form shows), the customer's on the opposite side of the cash account.
    <Fact>
    Public Sub CashDeskPostsCustomerAndSupplierMovementsToTheirOwnAccounts()
        For Each acc In {"1010001", "1410001", "4010001"} ' cash, customer, supplier; the chart is sought by these tags
            Fill(AppState.ReportTertiaryTable, "2047,PRIMA010", "PIACONM", "PIACONM", acc, "PIACONRAGSOC", "Conto " & acc)
            Fill(AppState.ReportOutputText, G(30350), "MASNUM", "MASNUM", Left(acc, 3))
        Next
        Fill(AppState.ReportQuantityColumn, G(30350), "CODE", "CODE", "G01", "DatiAnagCli", "CLIENTE", "RagSoc", "Rossi", "ClaBancheA", "1", "NumDoc", "41")
        Fill(AppState.ReportQuantityColumn, G(30350), "CODE", "CODE", "G02", "DatiAnagCli", G(59224), "RagSoc", "Bianchi", "ClaBancheA", "1", "NumDoc", "41")
        Fill(AppState.ReportKeyColumn, "", "", "RecnoCassa", "0")
        Fill(AppState.ReportExtraColumnH, "", "", "TipOpe", "G01", "NumOp", "150", "DataOp", "1410001", "DataAcc", "1010001")
        Fill(AppState.ReportExtraColumnH, "", "", "TipOpe", "G02", "NumOp", "80", "DataOp", "4010001", "DataAcc", "1010001")
        For row = 1 To 2
            Dim frmOp As New CashDeskEntry.OperationEntryForm
            frmOp._rowNumber = row
            CoreTests.RunEntry(Sub() frmOp.ShowDialog(), Function(f) f Is frmOp AndAlso frmOp.txtCodCliForni.Text <> "" AndAlso Click(frmOp))
        Next
        Assert.Equal(150.0, Amount("1410001", "ImporDare"))
        Assert.Equal(150.0, Amount("1010001", "ImporAp"))
        Assert.Equal(80.0, Amount("4010001", "ImporDare") + Amount("4010001", "ImporAp"))
        sx_Use(AppState.ReportExtraColumnH, "F", 0, 3) : sx_Go(2)
        Assert.Equal("X", sx_GetString(G(327312)).Trim()) ' the movement marked processed
    End Sub

    ' Manual e-invoice, as the launcher's btnXMLMANUALE prepares it (New, CreaFatturaManuale, ShowDialog):
    ' the screen opens on the company's settings (fiscal regime, denomination) with the number open to input.
    <Fact>
    Public Sub ManualEInvoiceOpensOnTheCompanySettings()
        Fill(AppState.ReportKeyColumn, "", "", "Settings.NodiDatiTrasmissione.Codice_RegimeFiscale", "RF01", G(79050), "ALFA SRL")
        Dim frmXml As New QuickMastro.frm_FT_CREA_XML_15
        frmXml.CreaFatturaManuale()
        Dim shown As String = Nothing
        CoreTests.RunEntry(Sub() frmXml.ShowDialog(),
            Function(f)
                shown = frmXml.cmb_DatiTrasm_RegimeFiscale.Text & "|" & frmXml.txt_CedPre_DenominazContrib.Text & "|" & frmXml.txt_DatiGen_NumDoc.Enabled
                Return CoreTests.CloseForm(f)
            End Function)
        Assert.Equal("RF01|ALFA SRL|True", shown)
    End Sub

    ' A register row's document (three movements, each in the movements table and in register 16)
    ' opened in each entry form the way DocumentDispatcher.OpenDocumentLoop opens it (its type
    ' comparisons cannot match under the placeholders): the form is made, loads the document and
    ' is shown with the document number of the register.
    <Fact>
    Public Sub RegisterRowOpensItsDocumentInBothEntryForms()
        Dim values() As String = {"101", "102", "103", G(59224)}
        For Each table In {AppState.ReportQuantityColumn, AppState.ReportSequenceColumn}
            sx_Use(table, "F", 0, 3)
            For Each n In values.Take(3)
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
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() ' made as RunStartup makes it
        AppState.MainMenuForm.pubMainScreen = Screen.PrimaryScreen
        Dim shown As New Collections.Generic.List(Of String)
        CoreTests.RunEntry(Sub()
                               With New Invoicing5.InvoiceEntryForm(G(282228))
                                   .CurrentNumber = "101" : .CurrentUser = G(282228) : .OperationMode = G(97196)
                                   .SetModCancella(values) : .SoloVisualizza()
                                   If Not .HasFailed Then .ShowDialog()
                               End With
                               With New InvoiceEntry7.InvoiceEntryForm(G(332434))
                                   .CurrentNumber = "101" : .ContoText = G(332434) : .OperationMode = G(97196)
                                   .SetModCancella(values) : .SoloVisualizza()
                                   If Not .HasDeferredRates Then .ShowDialog()
                               End With
                           End Sub,
                           Function(f)
                               shown.Add(f.GetType().FullName & " " & CObj(f).mskNumFT.Text)
                               f.Dispose() ' a close would run its field checks on the focused box
                               Return True
                           End Function)
        Assert.Equal({"Invoicing5.InvoiceEntryForm FT101", "InvoiceEntry7.InvoiceEntryForm FT101"}, shown)
    End Sub

    ' The main window made and shown as RunStartup shows it asks the working date in its Load, and
    ' its Load goes on only once the date is answered. A taken date hides the dialog
    ' (DateEntryForm_KeyPress); under the placeholders no date can be taken (the version year is
    ' hidden text), so the test hides it as that Enter does: Mono then raises a user close, which
    ' must not ask the exit question. (Load then stops on the hidden version year.)
    <Fact>
    Public Sub StartAsksTheWorkingDateAndGoesOnOnlyOnceItIsAnswered()
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu()
        Dim menu As QuickMastro.frm__MainMenu = AppState.MainMenuForm
        menu.pubStartSelAzienda = True
        Dim steps As New Collections.Generic.List(Of String), ticks As Integer
        Dim wentOn As Threading.ThreadExceptionEventHandler = Sub(o, e) steps.Add("went on")
        AddHandler Application.ThreadException, wentOn
        Using t As New Timer With {.Interval = 250}
            AddHandler t.Tick, Sub()
                                   ticks += 1
                                   Dim d = Application.OpenForms.OfType(Of DateEntry.DateEntryForm).FirstOrDefault()
                                   Dim question = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name.Contains("MessageBox") AndAlso f.Visible)
                                   If question IsNot Nothing Then
                                       If ticks <= 12 Then steps.Add("question") ' later: the main window's own closing notice
                                       question.BeginInvoke(Sub() question.Controls.OfType(Of Button).OrderBy(Function(b) If(b.Text = "No", 0, 1)).First().PerformClick())
                                   ElseIf ticks = 8 AndAlso d IsNot Nothing AndAlso d.Visible Then
                                       steps.Add("shown")
                                       d.BeginInvoke(Sub() d.Visible = False)
                                   ElseIf ticks = 13 Then
                                       menu.Dispose()
                                   End If
                               End Sub
            t.Start()
            Try
                menu.ShowDialog()
            Catch ex As ObjectDisposedException
            Finally
                RemoveHandler Application.ThreadException, wentOn
            End Try
        End Using
        Assert.Equal({"shown", "went on"}, steps)
    End Sub
    Private Shared Function Click(f As CashDeskEntry.OperationEntryForm) As Boolean
        f.cmdOK.PerformClick()
        Return True
    End Function
End Class
