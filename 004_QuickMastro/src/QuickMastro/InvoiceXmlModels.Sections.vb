' Written from its callers (the e-invoice creation screen frm_FT_CREA_XML_15 and AppHelpers.Save*Invoice):
' the e-invoice documents the program writes (FatturaPA ordinary v1.2 and simplified form), their fields in the
' order of the published schema. XmlSerializer writes them through IXmlSerializable: a field is written only
' when it holds text, a section only when something in it does, so no empty element reaches the file.
' ReadXML reads such a file back (any namespace, signed files excluded).
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization

Namespace QuickMastro
    <XmlRoot("FatturaElettronica")>
    Partial Public Class clsFatturaXML_Ordinaria_Write
        Implements IXmlSerializable
        ''' <summary>
        ''' Excluded from the field walk, so it is not a child element; WriteRoot writes it as the
        ''' root's attribute and ReadRoot fills it from there.
        ''' </summary>
        <XmlIgnore> Public versione As String
        Public FatturaElettronicaHeader As New _FatturaElettronicaHeader
        ''' <summary>
        ''' Each entry is written as its own FatturaElettronicaBody element; an empty list writes
        ''' none.
        ''' </summary>
        Public FatturaElettronicaBody As New List(Of _FatturaElettronicaBody)
        ''' <summary>Set by ReadXML when the file read is a simplified invoice.</summary>
        <XmlIgnore> Public pubIsSemplificata As Boolean

        ''' <summary>
        ''' The reader sets pubIsSemplificata through the ByRef argument and fills this object's
        ''' fields.
        ''' </summary>
        Public Function ReadXML(fileName As String) As String
            Return FatturaXmlIO.ReadFile(Me, fileName, pubIsSemplificata)
        End Function
        Private Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function
        ''' <summary>
        ''' The whole element at the reader's position is loaded as an XElement and mapped onto the
        ''' fields by reflection.
        ''' </summary>
        Private Sub ReadXmlImpl(reader As XmlReader) Implements IXmlSerializable.ReadXml
            FatturaXmlIO.ReadRoot(Me, DirectCast(XNode.ReadFrom(reader), XElement))
        End Sub
        ''' <summary>
        ''' XmlSerializer has already opened the root element, so WriteRoot adds the attribute and
        ''' then the children.
        ''' </summary>
        Private Sub WriteXmlImpl(writer As XmlWriter) Implements IXmlSerializable.WriteXml
            FatturaXmlIO.WriteRoot(Me, writer)
        End Sub

        ''' <summary>
        ''' These nested classes become elements named after the fields that hold them, in the order
        ''' the fields are declared; moving a field moves its element in the file.
        ''' </summary>
        Public Class _IdFiscaleIVA
            Public IdPaese, IdCodice As String
        End Class
        Public Class _Anagrafica
            Public Denominazione, Nome, Cognome As String
        End Class
        Public Class _DatiAnagrafici
            Public IdFiscaleIVA As New _IdFiscaleIVA
            Public CodiceFiscale As String
            Public Anagrafica As New _Anagrafica
            Public RegimeFiscale As String
        End Class
        Public Class _Sede
            Public Indirizzo, NumeroCivico, CAP, Comune, Provincia, Nazione As String
        End Class

        ''' <summary>
        ''' TerzoIntermediarioOSoggettoEmittente reuses the _RappresentanteFiscale shape, so it is
        ''' written as a single DatiAnagrafici section.
        ''' </summary>
        Public Class _FatturaElettronicaHeader
            Public DatiTrasmissione As New _DatiTrasmissione
            Public CedentePrestatore As New _CedentePrestatore
            Public RappresentanteFiscale As New _RappresentanteFiscale
            Public CessionarioCommittente As New _CessionarioCommittente
            Public TerzoIntermediarioOSoggettoEmittente As New _RappresentanteFiscale
            Public SoggettoEmittente As String
            Public Class _DatiTrasmissione
                Public IdTrasmittente As New _IdFiscaleIVA
                Public ProgressivoInvio, FormatoTrasmissione, CodiceDestinatario As String
                Public ContattiTrasmittente As New _Contatti
                Public PECDestinatario As String
            End Class
            Public Class _Contatti
                Public Telefono, Fax, Email As String
            End Class
            Public Class _CedentePrestatore
                Public DatiAnagrafici As New _DatiAnagrafici
                Public Sede As New _Sede
                Public StabileOrganizzazione As New _Sede
                Public IscrizioneREA As New _IscrizioneREA
                Public Contatti As New _Contatti
                Public RiferimentoAmministrazione As String
            End Class
            Public Class _IscrizioneREA
                Public Ufficio, NumeroREA, CapitaleSociale, SocioUnico, StatoLiquidazione As String
            End Class
            Public Class _RappresentanteFiscale
                Public DatiAnagrafici As New _DatiAnagrafici
            End Class
            Public Class _CessionarioCommittente
                Public DatiAnagrafici As New _DatiAnagrafici
                Public Sede As New _Sede
                Public StabileOrganizzazione As New _Sede
                Public RappresentanteFiscale As New _RappresentanteFiscaleCC
            End Class
            ''' <summary>
            ''' Unlike the header's representative, which wraps a DatiAnagrafici section, the
            ''' buyer's representative is flat: IdFiscaleIVA and the name fields sit directly under
            ''' it.
            ''' </summary>
            Public Class _RappresentanteFiscaleCC
                Public IdFiscaleIVA As New _IdFiscaleIVA
                Public Denominazione, Nome, Cognome As String
            End Class
        End Class

        Public Class _FatturaElettronicaBody
            Public DatiGenerali As New _DatiGenerali
            Public DatiBeniServizi As New _DatiBeniServizi
            Public DatiVeicoli As New _DatiVeicoli
            ''' <summary>
            ''' List fields write one element per item, named after the field, with no wrapping
            ''' element.
            ''' </summary>
            Public DatiPagamento As New List(Of _DatiPagamento)
            Public Allegati As New List(Of _Allegati)

            Public Class _DatiGenerali
                Public DatiGeneraliDocumento As New _DatiGeneraliDocumento
                Public DatiOrdineAcquisto As New List(Of _DatiOrdineAcquisto)
                Public DatiContratto As New List(Of _DatiContratto)
                Public DatiConvenzione As New List(Of _DatiConvenzione)
                Public DatiRicezione As New List(Of _DatiRicezione)
                Public DatiFattureCollegate As New List(Of _DatiFattureCollegate)
                Public DatiSAL As New List(Of _DatiSAL)
                Public DatiDDT As New List(Of _DatiDDT)
                Public DatiTrasporto As New _DatiTrasporto
                Public FatturaPrincipale As New _FatturaPrincipale

                Public Class _DatiGeneraliDocumento
                    Public TipoDocumento, Divisa, Data, Numero As String
                    Public DatiRitenuta As New List(Of _DatiRitenuta)
                    Public DatiBollo As New _DatiBollo
                    Public DatiCassaPrevidenziale As New List(Of _DatiCassaPrevidenziale)
                    Public ScontoMaggiorazione As New List(Of _ScontoMaggiorazione)
                    Public ImportoTotaleDocumento, Arrotondamento As String
                    ''' <summary>
                    ''' Each non-blank string is its own Causale element; reading adds one string
                    ''' per Causale element found.
                    ''' </summary>
                    Public Causale As New List(Of String)
                    Public Art73 As String
                    Public Class _DatiRitenuta
                        Public TipoRitenuta, ImportoRitenuta, AliquotaRitenuta, CausalePagamento As String
                    End Class
                    Public Class _DatiBollo
                        Public BolloVirtuale, ImportoBollo As String
                    End Class
                    Public Class _DatiCassaPrevidenziale
                        Public TipoCassa, AlCassa, ImportoContributoCassa, ImponibileCassa, AliquotaIVA, Ritenuta, Natura, RiferimentoAmministrazione As String
                    End Class
                    Public Class _ScontoMaggiorazione
                        Public Tipo, Percentuale, Importo As String
                    End Class
                End Class
                ''' <summary>The shape shared by the order, contract, agreement, receipt and linked-invoice references.</summary>
                Public Class _DatiDocumentoCorrelato
                    ''' <summary>
                    ''' Declared first, so line references are written before IdDocumento.
                    ''' </summary>
                    Public RiferimentoNumeroLinea As New List(Of String)
                    Public IdDocumento, Data, NumItem, CodiceCommessaConvenzione, CodiceCUP, CodiceCIG As String
                End Class
                ''' <summary>
                ''' These types add no fields and differ only in the element name that the field
                ''' holding them gives.
                ''' </summary>
                Public Class _DatiOrdineAcquisto : Inherits _DatiDocumentoCorrelato : End Class
                Public Class _DatiContratto : Inherits _DatiDocumentoCorrelato : End Class
                Public Class _DatiConvenzione : Inherits _DatiDocumentoCorrelato : End Class
                Public Class _DatiRicezione : Inherits _DatiDocumentoCorrelato : End Class
                Public Class _DatiFattureCollegate : Inherits _DatiDocumentoCorrelato : End Class
                Public Class _DatiSAL
                    Public RiferimentoFase As String
                End Class
                Public Class _DatiDDT
                    Public NumeroDDT, DataDDT As String
                    Public RiferimentoNumeroLinea As New List(Of String)
                End Class
                Public Class _DatiTrasporto
                    Public DatiAnagraficiVettore As New _DatiAnagraficiVettore
                    ''' <summary>
                    ''' Plain text fields; each one is written only when it holds non-blank text.
                    ''' </summary>
                    Public MezzoTrasporto, CausaleTrasporto, NumeroColli, Descrizione, UnitaMisuraPeso, PesoLordo, PesoNetto, DataOraRitiro, DataInizioTrasporto, TipoResa As String
                    Public IndirizzoResa As New _Sede
                    Public DataOraConsegna As String
                    Public Class _DatiAnagraficiVettore
                        Public IdFiscaleIVA As New _IdFiscaleIVA
                        Public CodiceFiscale As String
                        Public Anagrafica As New _Anagrafica
                        Public NumeroLicenzaGuida As String
                    End Class
                End Class
                Public Class _FatturaPrincipale
                    Public NumeroFatturaPrincipale, DataFatturaPrincipale As String
                End Class
            End Class

            Public Class _DatiBeniServizi
                ''' <summary>
                ''' Both lists can be empty; then DatiBeniServizi is written only if something else
                ''' in it has content.
                ''' </summary>
                Public DettaglioLinee As New List(Of _DettaglioLinee)
                Public DatiRiepilogo As New List(Of _DatiRiepilogo)
                Public Class _DettaglioLinee
                    Public NumeroLinea, TipoCessionePrestazione As String
                    Public CodiceArticolo As New List(Of _CodiceArticolo)
                    Public Descrizione, Quantita, UnitaMisura, DataInizioPeriodo, DataFinePeriodo, PrezzoUnitario As String
                    Public ScontoMaggiorazione As New List(Of _ScontoMaggiorazione_DL)
                    Public PrezzoTotale, AliquotaIVA, Ritenuta, Natura, RiferimentoAmministrazione As String
                    ''' <summary>
                    ''' Repeated management data per line, read back item by item into new
                    ''' _AltriDatiGestionali objects.
                    ''' </summary>
                    Public AltriDatiGestionali As New List(Of _AltriDatiGestionali)
                    Public Class _CodiceArticolo
                        Public CodiceTipo, CodiceValore As String
                    End Class
                    Public Class _ScontoMaggiorazione_DL
                        Public Tipo, Percentuale, Importo As String
                    End Class
                    Public Class _AltriDatiGestionali
                        Public TipoDato, RiferimentoTesto, RiferimentoNumero, RiferimentoData As String
                    End Class
                End Class
                Public Class _DatiRiepilogo
                    Public AliquotaIVA, Natura, SpeseAccessorie, Arrotondamento, ImponibileImporto, Imposta, EsigibilitaIVA, RiferimentoNormativo As String
                End Class
            End Class

            Public Class _DatiVeicoli
                ''' <summary>
                ''' Written only when Data or TotalePercorso holds text.
                ''' </summary>
                Public Data, TotalePercorso As String
            End Class

            Public Class _DatiPagamento
                Public CondizioniPagamento As String
                ''' <summary>
                ''' Each payment condition can carry several DettaglioPagamento elements.
                ''' </summary>
                Public DettaglioPagamento As New List(Of _DettaglioPagamento)
                Public Class _DettaglioPagamento
                    Public Beneficiario, ModalitaPagamento, DataRiferimentoTerminiPagamento, GiorniTerminiPagamento, DataScadenzaPagamento, ImportoPagamento, CodUfficioPostale As String
                    Public CognomeQuietanzante, NomeQuietanzante, CFQuietanzante, TitoloQuietanzante As String
                    Public IstitutoFinanziario, IBAN, ABI, CAB, BIC, ScontoPagamentoAnticipato, DataLimitePagamentoAnticipato, PenalitaPagamentiRitardati, DataDecorrenzaPenale, CodicePagamento As String
                End Class
            End Class

            Public Class _Allegati
                ''' <summary>
                ''' Attachment holds the file content as text; it is written trimmed like every
                ''' other field.
                ''' </summary>
                Public NomeAttachment, AlgoritmoCompressione, FormatoAttachment, DescrizioneAttachment, Attachment As String
            End Class
        End Class
    End Class

    <XmlRoot("FatturaElettronicaSemplificata")>
    Partial Public Class clsFatturaXML_Semplificata_Write
        Implements IXmlSerializable
        ''' <summary>
        ''' Same layout and read/write path as the ordinary document; only the root name and the
        ''' sections differ.
        ''' </summary>
        <XmlIgnore> Public versione As String
        Public FatturaElettronicaHeader As New _FatturaElettronicaHeader
        Public FatturaElettronicaBody As New List(Of _FatturaElettronicaBody)
        <XmlIgnore> Public pubIsSemplificata As Boolean

        Public Function ReadXML(fileName As String) As String
            Return FatturaXmlIO.ReadFile(Me, fileName, pubIsSemplificata)
        End Function
        Private Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function
        Private Sub ReadXmlImpl(reader As XmlReader) Implements IXmlSerializable.ReadXml
            FatturaXmlIO.ReadRoot(Me, DirectCast(XNode.ReadFrom(reader), XElement))
        End Sub
        Private Sub WriteXmlImpl(writer As XmlWriter) Implements IXmlSerializable.WriteXml
            FatturaXmlIO.WriteRoot(Me, writer)
        End Sub

        Public Class _IdFiscaleIVA
            Public IdPaese, IdCodice As String
        End Class
        Public Class _Sede
            Public Indirizzo, NumeroCivico, CAP, Comune, Provincia, Nazione As String
        End Class
        Public Class _RappresentanteFiscale
            Public IdFiscaleIVA As New _IdFiscaleIVA
            Public Denominazione, Nome, Cognome As String
        End Class

        Public Class _FatturaElettronicaHeader
            Public DatiTrasmissione As New _DatiTrasmissione
            Public CedentePrestatore As New _CedentePrestatore
            Public CessionarioCommittente As New _CessionarioCommittente
            Public SoggettoEmittente As String
            Public Class _DatiTrasmissione
                Public IdTrasmittente As New _IdFiscaleIVA
                Public ProgressivoInvio, FormatoTrasmissione, CodiceDestinatario, PECDestinatario As String
            End Class
            Public Class _CedentePrestatore
                ''' <summary>
                ''' In the simplified form the seller's tax ids and names sit directly in
                ''' CedentePrestatore, without DatiAnagrafici.
                ''' </summary>
                Public IdFiscaleIVA As New _IdFiscaleIVA
                Public CodiceFiscale, Denominazione, Nome, Cognome As String
                Public Sede As New _Sede
                Public StabileOrganizzazione As New _Sede
                Public RappresentanteFiscale As New _RappresentanteFiscale
                Public IscrizioneREA As New _IscrizioneREA
                Public RegimeFiscale As String
            End Class
            Public Class _IscrizioneREA
                Public Ufficio, NumeroREA, CapitaleSociale, SocioUnico, StatoLiquidazione As String
            End Class
            Public Class _CessionarioCommittente
                ''' <summary>
                ''' The buyer is split into a tax-id section and a section for the name and
                ''' addresses.
                ''' </summary>
                Public IdentificativiFiscali As New _IdentificativiFiscali
                Public AltriDatiIdentificativi As New _AltriDatiIdentificativi
            End Class
            Public Class _IdentificativiFiscali
                Public IdFiscaleIVA As New _IdFiscaleIVA
                Public CodiceFiscale As String
            End Class
            Public Class _AltriDatiIdentificativi
                Public Denominazione, Nome, Cognome As String
                Public Sede As New _Sede
                Public StabileOrganizzazione As New _Sede
                Public RappresentanteFiscale As New _RappresentanteFiscale
            End Class
        End Class

        Public Class _FatturaElettronicaBody
            Public DatiGenerali As New _DatiGenerali
            ''' <summary>
            ''' Here DatiBeniServizi repeats, one element per line, unlike the single section of the
            ''' ordinary form.
            ''' </summary>
            Public DatiBeniServizi As New List(Of _DatiBeniServizi)
            Public Allegati As New List(Of _Allegati)
            Public Class _DatiGenerali
                Public DatiGeneraliDocumento As New _DatiGeneraliDocumento
                Public DatiFatturaRettificata As New _DatiFatturaRettificata
                Public Class _DatiGeneraliDocumento
                    Public TipoDocumento, Divisa, Data, Numero, BolloVirtuale As String
                End Class
                Public Class _DatiFatturaRettificata
                    Public NumeroFR, DataFR, ElementiRettificati As String
                End Class
            End Class
            Public Class _DatiBeniServizi
                ''' <summary>The screen's line number; not part of the document.</summary>
                <XmlIgnore> Public Index As String
                Public Descrizione, Importo As String
                Public DatiIVA As New _DatiIVA
                Public Natura, RiferimentoNormativo As String
                Public Class _DatiIVA
                    Public Imposta, Aliquota As String
                End Class
            End Class
            Public Class _Allegati
                Public NomeAttachment, AlgoritmoCompressione, FormatoAttachment, DescrizioneAttachment, Attachment As String
            End Class
        End Class
    End Class

    ''' <summary>Writes and reads the e-invoice objects above by their public fields, in declaration order.</summary>
    Friend Module FatturaXmlIO
        Private Function Fields(t As Type) As IEnumerable(Of FieldInfo)
            ' Public instance fields without XmlIgnore, inherited ones included; this is what
            ' drops versione, pubIsSemplificata and Index from the element walk.
            Return t.GetFields(BindingFlags.Public Or BindingFlags.Instance).Where(Function(f) Not f.IsDefined(GetType(XmlIgnoreAttribute), False))
        End Function

        Sub WriteRoot(doc As Object, w As XmlWriter)
            ' Found by name, so doc must be a type with a public field called versione.
            Dim v As String = CStr(doc.GetType().GetField("versione").GetValue(doc))
            ' Written before any child, as an XmlWriter attribute must be, and only when the value
            ' is not blank.
            If Not String.IsNullOrWhiteSpace(v) Then w.WriteAttributeString("versione", v.Trim)
            WriteFields(doc, w)
        End Sub

        Private Sub WriteFields(o As Object, w As XmlWriter)
            For Each f In Fields(o.GetType())
                Dim value = f.GetValue(o)
                ' A list is expanded into sibling elements under the field's name; any other value
                ' is a single element.
                If TypeOf value Is IList AndAlso TypeOf value IsNot String Then
                    For Each item In DirectCast(value, IList)
                        WriteValue(f.Name, item, w)
                    Next
                Else
                    WriteValue(f.Name, value, w)
                End If
            Next
        End Sub

        Private Sub WriteValue(name As String, value As Object, w As XmlWriter)
            ' Nothing, blank text or a section whose fields are all empty produce no element: a
            ' _Sede whose six fields are all Nothing writes no Sede at all.
            If Not HasContent(value) Then Return
            If TypeOf value Is String Then
                ' Text is trimmed before writing, so "  IT " is written as "IT".
                w.WriteElementString(name, CStr(value).Trim)
            Else
                w.WriteStartElement(name)
                ' Nested sections recurse, so the same empty-skipping rule holds at every depth.
                WriteFields(value, w)
                w.WriteEndElement()
            End If
        End Sub

        ''' <summary>True when the value is non-blank text, or a section/list holding some.</summary>
        Function HasContent(value As Object) As Boolean
            If value Is Nothing Then Return False
            If TypeOf value Is String Then Return CStr(value).Trim <> ""
            ' A list counts as content if any item has content; a list of blank strings does not.
            If TypeOf value Is IList Then Return DirectCast(value, IList).Cast(Of Object).Any(AddressOf HasContent)
            ' A section counts as content if any of its fields does, checked recursively down to
            ' the text fields.
            Return Fields(value.GetType()).Any(Function(f) HasContent(f.GetValue(value)))
        End Function

        ''' <summary>Reads the e-invoice file into doc; "" when read, else the reason.</summary>
        Function ReadFile(doc As Object, fileName As String, ByRef isSimplified As Boolean) As String
            Try
                Dim root = LoadRoot(fileName)
                ' Either a root named FatturaElettronicaSemplificata, or any FormatoTrasmissione
                ' whose trimmed text starts with "FSM" (for example "FSM10"), marks the file as
                ' simplified.
                isSimplified = root.Name.LocalName = "FatturaElettronicaSemplificata" OrElse
                    root.Descendants().Any(Function(e) e.Name.LocalName = "FormatoTrasmissione" AndAlso e.Value.Trim.StartsWith("FSM"))
                ' The file is mapped onto doc whatever its form; fields doc has but the file lacks
                ' end up "".
                ReadRoot(doc, root)
                Return ""
            Catch ex As Exception
                ' On a failure the message is returned, and doc may already hold part of the file.
                Return ex.Message
            End Try
        End Function

        ''' <summary>The document's root; a file whose root start tag was replaced by other text (the writers
        ''' put a prefix before the header) is read from its header to its last body.</summary>
        Private Function LoadRoot(fileName As String) As XElement
            Try
                ' The fallback below runs only when the file is not well-formed XML.
                Return XDocument.Load(fileName).Root
            Catch ex As XmlException
                Dim text As String = IO.File.ReadAllText(fileName)
                ' i is the first header start tag and j the last body end tag in the raw text.
                Dim i As Integer = text.IndexOf("<FatturaElettronicaHeader"), j As Integer = text.LastIndexOf("</FatturaElettronicaBody>")
                ' Without both markers in order, the original XmlException is rethrown.
                If i < 0 OrElse j < i Then Throw
                ' The span from the header to the end of the last body is wrapped in a bare root;
                ' with i = 120 and j = 5000 the substring is 5000 − 120 + 25 characters, 25 being
                ' the length of the closing body tag.
                Return XElement.Parse("<FatturaElettronica>" & text.Substring(i, j - i + "</FatturaElettronicaBody>".Length) & "</FatturaElettronica>")
            End Try
        End Function

        Sub ReadRoot(doc As Object, root As XElement)
            ' Matched by local name, so a namespaced versione attribute is found too.
            Dim v = root.Attributes().FirstOrDefault(Function(a) a.Name.LocalName = "versione")
            ' A file without the attribute leaves versione as "".
            doc.GetType().GetField("versione").SetValue(doc, If(v Is Nothing, "", v.Value))
            ReadFields(doc, root)
        End Sub

        ''' <summary>Fills o from the child elements of e; text fields left absent become "".</summary>
        Private Sub ReadFields(o As Object, e As XElement)
            For Each f In Fields(o.GetType())
                ' Elements are matched by local name under e, so any namespace or prefix is
                ' accepted and the order of children in the file does not matter.
                Dim kids = e.Elements().Where(Function(x) x.Name.LocalName = f.Name)
                If f.FieldType Is GetType(String) Then
                    Dim k = kids.FirstOrDefault()
                    ' Only the first matching element is used for a text field; a missing one
                    ' gives "".
                    f.SetValue(o, If(k Is Nothing, "", k.Value))
                ElseIf GetType(IList).IsAssignableFrom(f.FieldType) Then
                    ' The field's existing list is reused and emptied, so list fields must be
                    ' created with New, as they are here.
                    Dim list = DirectCast(f.GetValue(o), IList)
                    ' The item type comes from the List(Of T) argument and decides whether items
                    ' are text or sections.
                    Dim itemType = f.FieldType.GetGenericArguments()(0)
                    list.Clear()
                    For Each k In kids
                        If itemType Is GetType(String) Then
                            list.Add(k.Value)
                        Else
                            ' Each item section is a fresh instance made with its parameterless
                            ' constructor, then filled recursively.
                            Dim item = Activator.CreateInstance(itemType)
                            ReadFields(item, k)
                            list.Add(item)
                        End If
                    Next
                Else
                    ' A missing section is read from an empty element, so its text fields become
                    ' "" and its lists are emptied rather than keeping old values.
                    ReadFields(f.GetValue(o), If(kids.FirstOrDefault(), New XElement(f.Name)))
                End If
            Next
        End Sub
    End Module
End Namespace
