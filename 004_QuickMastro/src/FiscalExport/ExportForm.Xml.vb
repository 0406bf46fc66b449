Imports System.Xml

Namespace FiscalExport
''' <summary>The company data the ASL send reads (the current company's folder and VAT number).</summary>
Friend Class CompanyRecord
    Public pathDitta As String = ""
    Public Nome_Schedina As String = ""
    Public PartitaIVA As String = ""
    Public Codice_ASL As String = ""
End Class

Partial Friend Class ExportForm
    ''' <summary>Current company: its folder (client code + region + company folder) and VAT number, read when asked.</summary>
    Private ReadOnly Property rec_ditte As CompanyRecord
        Get
            Return New CompanyRecord With {.pathDitta = AmountTools.AppHelpers.GetDataFolder() & Trim(SessionState.AppState.SpacerTwenty), .PartitaIVA = If(Trim(txtPIVAProp.Text) <> "", Trim(txtPIVAProp.Text), SessionState.AppState.VatNumber)}
        End Get
    End Property

    ''' <summary>
    ''' Builds _exportXml from the register grid: a root element, the body element SaveXmlDocumentAs
    ''' cuts the file at, and one row element per grid row holding its non-blank cells, each named
    ''' after its column header (or C + index when the header is blank).
    ''' </summary>
    Private Sub myDocLoadInitialize()
        _exportXml = New XmlDocument()
        Dim root As XmlElement = Nothing
        Dim body As XmlNode = Nothing
        Dim rowNode As XmlNode = Nothing
        CreateRootElement(_exportXml, root, "Documento", "", "")
        AppendChildElement(_exportXml, root, body, "FatturaElettronicaBody", "", "")
        For r As Integer = 0 To flexRegistro.RowCount - 1
            AppendChildElement(_exportXml, body, rowNode, "Riga", "n", CStr(r + 1))
            For c As Integer = 0 To flexRegistro.ColumnCount - 1
                Dim v As String = Trim(flexRegistro.TextMatrix(r, c))
                If v <> "" Then
                    Dim h As String = Trim(flexRegistro.Columns(c).HeaderText)
                    AppendXmlElement(_exportXml, rowNode, If(h = "", "C" & c, XmlConvert.EncodeLocalName(h)), v, "", "")
                End If
            Next
        Next
    End Sub
End Class
End Namespace
