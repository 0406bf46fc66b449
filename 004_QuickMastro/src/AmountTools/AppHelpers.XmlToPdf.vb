Imports System.Threading.Tasks

Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>
    ''' PDF copy of an e-invoice file (missing from the first commit; written from InvoiceExportForm's caller):
    ''' the XML (from inside a .p7m envelope too) is laid out as text on A4 pages, saved beside the file as
    ''' .pdf through PdfExport.SaveImagesAsPdf (which keeps its feature check), then opened like ShellOpen does.
    ''' </summary>
    Public Async Function ConvertXmlToPdfAsync(ByVal xmlPath As String, ByVal docCode As String) As Task
        Dim xml As String = Await Task.Run(Function() If(xmlPath.ToUpper.EndsWith(".P7M"), New QuickMastro.clsFTE_XML().ConvertP7MtoXML_CryptoSysPKI(xmlPath), IO.File.ReadAllText(xmlPath)))
        Try
            xml = XDocument.Parse(xml).ToString()
        Catch ex As Xml.XmlException
        End Try
        Dim lines() As String = xml.Replace(vbCr, "").Split(CChar(vbLf))
        Const perPage As Integer = 70
        ' SaveImagesAsPdf starts at index 1.
        Dim pages((lines.Length + perPage - 1) \ perPage) As Image
        Using f As New Font(FontFamily.GenericMonospace, 7)
            For p As Integer = 1 To pages.Length - 1
                Dim bmp As New Bitmap(827, 1169)
                bmp.SetResolution(100, 100)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    For i As Integer = 0 To perPage - 1
                        Dim n As Integer = (p - 1) * perPage + i
                        If n >= lines.Length Then Exit For
                        g.DrawString(lines(n), f, Brushes.Black, 40, 40 + i * 15)
                    Next
                End Using
                pages(p) = bmp
            Next
        End Using
        Dim pdfPath As String = IO.Path.ChangeExtension(xmlPath, ".pdf")
        PdfExport.SaveImagesAsPdf(pdfPath, pages, False, False)
        If IO.File.Exists(pdfPath) Then ShellOpen(pdfPath, docCode)
    End Function
End Module
End Namespace
