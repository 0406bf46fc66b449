Imports System.IO
Imports Apollo.ApolloAPI
Imports SessionState

' Issue 24, items 3-4: the cash-desk posting and the manual e-invoice, on a company folder.
<Collection("AppState")>
Public Class Issue24_PostingTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i24_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private Shared ReadOnly G As Func(Of Integer, String) = Function(n) Resources2.StringTable.GetString2(n)

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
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
        Fill(_dir & "AZ1OpenSourceBatch.dbf", "", "", "TipOpe", "G01", "NumOp", "150", "DataOp", "1410001", "DataAcc", "1010001")
        Fill(_dir & "AZ1OpenSourceBatch.dbf", "", "", "TipOpe", "G02", "NumOp", "80", "DataOp", "4010001", "DataAcc", "1010001")
        For row = 1 To 2
            Dim frmOp As New CashDeskEntry.OperationEntryForm
            frmOp._rowNumber = row
            CoreTests.RunEntry(Sub() frmOp.ShowDialog(), Function(f) f Is frmOp AndAlso frmOp.txtCodCliForni.Text <> "" AndAlso Click(frmOp))
        Next
        Assert.Equal(150.0, Amount("1410001", "ImporDare"))
        Assert.Equal(150.0, Amount("1010001", "ImporAp"))
        Assert.Equal(80.0, Amount("4010001", "ImporDare") + Amount("4010001", "ImporAp"))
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

    Private Shared Function Click(f As CashDeskEntry.OperationEntryForm) As Boolean
        f.cmdOK.PerformClick()
        Return True
    End Function
End Class
