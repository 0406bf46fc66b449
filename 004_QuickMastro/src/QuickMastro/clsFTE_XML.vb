' Written from its callers (e-invoice import, its detail screens, the contact import): one received
' e-invoice file read into the ordinary (FTE_ORD) or simplified (FTE_SEMP) document, with the notes the
' import screens keep on it. Signed files (.p7m) are opened through the CMS envelope they are wrapped in.
Imports System.IO
Imports System.Security.Cryptography.Pkcs
Imports System.Xml.Serialization

Namespace QuickMastro
Public Class clsFTE_XML
    Public FTE_ORD As clsFatturaXML_Ordinaria
    Public FTE_SEMP As clsFatturaXML_Semplificata
    Public IsFatturaOrdinaria As Boolean
    Public IsFatturaSemplificata As Boolean
    ''' <summary>A credit note (document type TD04, or TD08 for the simplified form).</summary>
    Public IsNotaDiCredito As Boolean
    ''' <summary>Paths of the file read and of its SDI metadata file, when the caller knows one.</summary>
    Public NOMEFILE_XML_FULL As String = ""
    Public NOMEFILEMETA_XML_FULL As String = ""
    ' What the import screens note on the document while they work on it.
    Public IDSDI As String = "", DATARICEZIONE As String = "", ESITO As String = "", NUMOP As String = "", IDPROG_RECORD As String = ""
    Public IsFAI, IsFARC, IsFAES As Boolean
    Public CODIVA_IND As String = "", ALIQ_INDE As String = ""
    Public Index As Integer
    ''' <summary>Per VAT summary row (from 1), whether the row is reverse charge.</summary>
    Public arrRevChargeRows(100) As String

    ''' <summary>Reads the e-invoice in fileName (XML or signed .p7m). Returns "" when it was read,
    ''' else the reason; with showMessage the reason is also shown. Document dates become dd/MM/yyyy.</summary>
    Public Function ReadXML(fileName As String, Optional showMessage As Boolean = False) As String
        IsFatturaOrdinaria = False : IsFatturaSemplificata = False : IsNotaDiCredito = False
        FTE_ORD = Nothing : FTE_SEMP = Nothing
        Dim result As String = ""
        Try
            NOMEFILE_XML_FULL = fileName
            Dim text As String = If(fileName.ToUpper.EndsWith(".P7M"), ConvertP7MtoXML_CryptoSysPKI(fileName), File.ReadAllText(fileName))
            Dim doc = XDocument.Parse(text)
            Dim root = doc.Root
            Select Case root.Name.LocalName
                Case "FatturaElettronica"
                    FTE_ORD = CType(New XmlSerializer(GetType(clsFatturaXML_Ordinaria), New XmlRootAttribute(root.Name.LocalName) With {.Namespace = root.Name.NamespaceName}).Deserialize(root.CreateReader()), clsFatturaXML_Ordinaria)
                    For Each b In FTE_ORD.FatturaElettronicaBody
                        b.DatiGenerali.DatiGeneraliDocumento.Data = ItalianDate(b.DatiGenerali.DatiGeneraliDocumento.Data)
                    Next
                    IsFatturaOrdinaria = True
                Case "FatturaElettronicaSemplificata"
                    FTE_SEMP = CType(New XmlSerializer(GetType(clsFatturaXML_Semplificata), New XmlRootAttribute(root.Name.LocalName) With {.Namespace = root.Name.NamespaceName}).Deserialize(root.CreateReader()), clsFatturaXML_Semplificata)
                    For Each b In FTE_SEMP.FatturaElettronicaBody
                        b.DatiGenerali.DatiGeneraliDocumento.Data = ItalianDate(b.DatiGenerali.DatiGeneraliDocumento.Data)
                    Next
                    IsFatturaSemplificata = True
                Case Else
                    result = "Il file non è una fattura elettronica: " & fileName
            End Select
            IsNotaDiCredito = doc.Descendants().Any(Function(e) e.Name.LocalName = "TipoDocumento" AndAlso (e.Value.Trim = "TD04" OrElse e.Value.Trim = "TD08"))
        Catch ex As Exception
            result = ex.Message & " (" & fileName & ")"
        End Try
        If result <> "" AndAlso showMessage Then MsgBoxOverrides.MsgBox(result, MsgBoxStyle.Critical, "")
        Return result
    End Function

    ''' <summary>The XML text inside a signed (CMS/PKCS#7) .p7m file, binary or base64.</summary>
    Public Function ConvertP7MtoXML_CryptoSysPKI(fileName As String) As String
        Dim data As Byte() = File.ReadAllBytes(fileName)
        Dim cms As New SignedCms()
        Try
            cms.Decode(data)
        Catch ex As System.Security.Cryptography.CryptographicException
            cms.Decode(Convert.FromBase64String(Text.Encoding.ASCII.GetString(data)))
        End Try
        Dim content As Byte() = cms.ContentInfo.Content
        Using r As New StreamReader(New MemoryStream(content), Text.Encoding.UTF8, True)
            Return r.ReadToEnd()
        End Using
    End Function

    Private Shared Function ItalianDate(isoDate As String) As String
        Dim d As Date
        If Date.TryParseExact(Trim(isoDate), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d.ToString("dd/MM/yyyy")
        Return isoDate
    End Function
End Class
End Namespace
