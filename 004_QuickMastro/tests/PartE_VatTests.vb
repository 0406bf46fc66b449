Imports System.IO

' Part E (VAT, tax and withholding): jobs of its folders that are in the build.
Public Class PartE_VatTests

    ' The receipts import (frm_FTE_Import_FTELE_XML) loads each file through InvoiceLoader; a file
    ' that is not the expected document must fail whole rather than give a half-filled invoice.
    <Fact>
    Public Sub ReceiptLoaderRefusesAFileWithoutTheExpectedRoot()
        Dim f As String = Path.Combine(Path.GetTempPath(), "parte" & Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(f, "<other><x>1</x></other>")
        Try
            Assert.ThrowsAny(Of Exception)(Function() FiscalDocuments.InvoiceLoader.LoadInvoice(f))
        Finally
            File.Delete(f)
        End Try
    End Sub
End Class
