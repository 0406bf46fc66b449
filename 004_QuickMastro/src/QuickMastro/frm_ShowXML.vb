Imports System.IO
Imports System.Threading.Tasks

Namespace QuickMastro
''' <summary>
''' Viewer of an electronic-invoice file (missing from the first commit; written from its callers in
''' InvoiceExportForm, frm_FTE_ServiziTelematici and frm_FTE_DettaglioFV): the caller sets
''' pub_xml_filename (.xml or signed .p7m), LoadXml reads it and reports whether there is something to show.
''' </summary>
Public Class frm_ShowXML
    Inherits Form
    Public pub_xml_filename As String = ""
    Public txtXml As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Font = New Font(FontFamily.GenericMonospace, 9)}

    Public Sub New()
        Text = Path.GetFileName(pub_xml_filename)
        Size = New Size(900, 650)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(txtXml)
    End Sub

    ''' <summary>
    ''' Reads the file (the XML inside a .p7m envelope); when stylesheet names an existing file the text
    ''' shown is the document transformed through it. False, after a message, when nothing can be read.
    ''' </summary>
    Public Async Function LoadXml(ByVal stylesheet As String) As Task(Of Boolean)
        Dim fileName As String = pub_xml_filename
        Try
            Dim xml As String = Await Task.Run(Function() If(fileName.ToUpper.EndsWith(".P7M"), New clsFTE_XML().ConvertP7MtoXML_CryptoSysPKI(fileName), File.ReadAllText(fileName)))
            If stylesheet <> "" AndAlso File.Exists(stylesheet) Then
                xml = AmountTools.AppHelpers.TransformXml(xml, File.ReadAllText(stylesheet))
            Else
                xml = XDocument.Parse(xml).ToString()
            End If
            txtXml.Text = xml.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)
            Text = Path.GetFileName(fileName)
            Return True
        Catch ex As Exception
            MsgBoxOverrides.MsgBox(ex.Message & " (" & fileName & ")", MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Return False
        End Try
    End Function
End Class
End Namespace
