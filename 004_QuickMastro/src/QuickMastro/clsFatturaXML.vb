' Written from its callers (e-invoice import, detail and list screens): the received e-invoice
' documents (FatturaPA ordinary v1.2 and simplified v1.0) as XmlSerializer reads them; the xxx fields are
' the program's own notes on a document (accounts, descriptions), never read from the file.
Imports System.Xml.Serialization
Imports U = System.Xml.Schema.XmlSchemaForm

Namespace QuickMastro
''' <summary>
''' This namespace is used only when a serializer is built from the type alone; clsFTE_XML.ReadXML
''' passes its own root attribute carrying the file's actual namespace, so the root is matched
''' whatever namespace it declares.
''' </summary>
<XmlRoot("FatturaElettronica", Namespace:="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")>
Public Class clsFatturaXML_Ordinaria
    ''' <summary>
    ''' Text of the root's versione attribute; Nothing when the attribute is absent.
    ''' </summary>
    <XmlAttribute> Public versione As String
    ''' <summary>
    ''' Unqualified form means the child elements are read in no namespace, while the root keeps
    ''' one; every field marked this way follows that rule. Each FatturaElettronicaBody element adds
    ''' one entry, so a file carrying several documents gives several bodies.
    ''' </summary>
    <XmlElement(Form:=U.Unqualified)> Public FatturaElettronicaBody As New List(Of _FatturaElettronicaBody)
    ''' <summary>
    ''' Created here, so a file without a header still leaves an empty header object rather than
    ''' Nothing.
    ''' </summary>
    <XmlElement(Form:=U.Unqualified)> Public FatturaElettronicaHeader As New _FatturaElettronicaHeader
    ''' <summary>
    ''' One document of the file; clsFTE_XML.ReadXML rewrites each body's DatiGenerali date after
    ''' reading.
    ''' </summary>
    <XmlType(AnonymousType:=True)> Public Class _FatturaElettronicaBody
        ''' <summary>
        ''' One entry per Allegati element; only the attachment name is declared, so any other
        ''' content of the element is skipped.
        ''' </summary>
        <XmlElement(Form:=U.Unqualified)> Public Allegati As New List(Of _Allegati)
        ''' <summary>
        ''' A single object in the ordinary form, where the simplified form has a list.
        ''' </summary>
        <XmlElement(Form:=U.Unqualified)> Public DatiBeniServizi As New _DatiBeniServizi
        <XmlElement(Form:=U.Unqualified)> Public DatiGenerali As New _DatiGenerali
        <XmlElement(Form:=U.Unqualified)> Public DatiPagamento As New List(Of _DatiPagamento)
        ''' <summary>
        ''' XmlIgnore fields are never filled from the file; Index stays 0 unless a caller sets it.
        ''' </summary>
        <XmlIgnore> Public Index As Integer
        <XmlType(AnonymousType:=True)> Public Class _Allegati
            <XmlElement(Form:=U.Unqualified)> Public NomeAttachment As String
        End Class
        <XmlType(AnonymousType:=True)> Public Class _DatiBeniServizi
            ''' <summary>
            ''' One entry per VAT summary; repeated elements sit directly under DatiBeniServizi with
            ''' no wrapper element.
            ''' </summary>
            <XmlElement(Form:=U.Unqualified)> Public DatiRiepilogo As New List(Of _DatiRiepilogo)
            <XmlElement(Form:=U.Unqualified)> Public DettaglioLinee As New List(Of _DettaglioLinee)
            <XmlType(AnonymousType:=True)> Public Class _DatiRiepilogo
                ''' <summary>
                ''' Amounts and rates stay as the file's text, for example "22.00"; converting them
                ''' is left to the caller.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public AliquotaIVA As String
                <XmlElement(Form:=U.Unqualified)> Public EsigibilitaIVA As String
                <XmlElement(Form:=U.Unqualified)> Public ImponibileImporto As String
                <XmlElement(Form:=U.Unqualified)> Public Imposta As String
                ''' <summary>
                ''' Nothing when the element is absent, as for every string read from the file.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public Natura As String
                ''' <summary>
                ''' Unlike the fields read from the file, these notes start as "" rather than
                ''' Nothing.
                ''' </summary>
                <XmlIgnore> Public xxxDeskAgg As String = ""
                <XmlIgnore> Public xxxVentilazione As String = ""
                <XmlIgnore> Public xxxCodConto As String = ""
                <XmlIgnore> Public xxxIndetraibile As String = ""
                <XmlIgnore> Public xxxRITACC As String = ""
                <XmlElement(Form:=U.Unqualified)> Public Arrotondamento As String
                <XmlIgnore> Public Index As Integer
                ''' <summary>
                ''' MemberwiseClone copies every field, the xxx notes and Index included; strings
                ''' are immutable, so changing a field of the copy leaves the original unchanged.
                ''' </summary>
                Public Function Clone() As _DatiRiepilogo
                    Return CType(MemberwiseClone(), _DatiRiepilogo)
                End Function
            End Class
            ''' <summary>
            ''' One entry per invoice line, in file order.
            ''' </summary>
            <XmlType(AnonymousType:=True)> Public Class _DettaglioLinee
                <XmlElement(Form:=U.Unqualified)> Public NumeroLinea As String
                <XmlElement(Form:=U.Unqualified)> Public Descrizione As String
                <XmlElement(Form:=U.Unqualified)> Public Natura As String
                <XmlElement(Form:=U.Unqualified)> Public AliquotaIVA As String
                <XmlElement(Form:=U.Unqualified)> Public Ritenuta As String
                <XmlElement(Form:=U.Unqualified)> Public PrezzoTotale As String
                <XmlElement(Form:=U.Unqualified)> Public PrezzoUnitario As String
                <XmlElement(Form:=U.Unqualified)> Public Quantita As String
                ''' <summary>
                ''' Each CodiceArticolo element of the line adds one code; the list is empty when
                ''' the line has none.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public CodiceArticolo As New List(Of _CodiceArticolo)
                <XmlType(AnonymousType:=True)> Public Class _CodiceArticolo
                    <XmlElement(Form:=U.Unqualified)> Public CodiceTipo As String
                    <XmlElement(Form:=U.Unqualified)> Public CodiceValore As String
                End Class
            End Class
        End Class
        <XmlType(AnonymousType:=True)> Public Class _DatiGenerali
            ''' <summary>
            ''' Created with the body, so DatiGeneraliDocumento exists even when the file omits it,
            ''' and clsFTE_XML can assign its Data without a null check.
            ''' </summary>
            <XmlElement(Form:=U.Unqualified)> Public DatiGeneraliDocumento As New _DatiGeneraliDocumento
            <XmlType(AnonymousType:=True)> Public Class _DatiGeneraliDocumento
                <XmlElement(Form:=U.Unqualified)> Public Arrotondamento As String
                ''' <summary>
                ''' Each Causale element becomes one string of the list, in file order.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public Causale As New List(Of String)
                ''' <summary>
                ''' Holds the file's yyyy-MM-dd text until clsFTE_XML.ReadXML rewrites it as
                ''' dd/MM/yyyy; text that does not parse that way is left as it was.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public Data As String
                ''' <summary>
                ''' The DatiCassaPrevidenziale and DatiRitenuta lists stay empty when the file has
                ''' none of those elements.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public DatiCassaPrevidenziale As New List(Of _DatiCassaPrevidenziale)
                <XmlElement(Form:=U.Unqualified)> Public DatiRitenuta As New List(Of _DatiRitenuta)
                <XmlElement(Form:=U.Unqualified)> Public ImportoTotaleDocumento As String
                <XmlElement(Form:=U.Unqualified)> Public Numero As String
                ''' <summary>
                ''' clsFTE_XML treats TD04 as a credit note for this form, but it searches the whole
                ''' document for TipoDocumento rather than reading this field.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public TipoDocumento As String
                ''' <summary>
                ''' Created here, so a file without DatiBollo still gives an object whose two fields
                ''' are Nothing; testing DatiBollo against Nothing never tells whether the element
                ''' was present.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public DatiBollo As New _DatiBollo
                <XmlElement(Form:=U.Unqualified)> Public ScontoMaggiorazione As New List(Of _ScontoMaggiorazione)
                <XmlType(AnonymousType:=True)> Public Class _DatiCassaPrevidenziale
                    <XmlElement(Form:=U.Unqualified)> Public ImportoContributoCassa As String
                    <XmlIgnore> Public xxxCodContrib As String = ""
                    <XmlElement(Form:=U.Unqualified)> Public Ritenuta As String
                    <XmlElement(Form:=U.Unqualified)> Public ImponibileCassa As String
                    <XmlElement(Form:=U.Unqualified)> Public TipoCassa As String
                    <XmlElement(Form:=U.Unqualified)> Public Natura As String
                    <XmlElement(Form:=U.Unqualified)> Public AliquotaIVA As String
                End Class
                <XmlType(AnonymousType:=True)> Public Class _DatiRitenuta
                    <XmlElement(Form:=U.Unqualified)> Public ImportoRitenuta As String
                    <XmlElement(Form:=U.Unqualified)> Public AliquotaRitenuta As String
                    <XmlElement(Form:=U.Unqualified)> Public CausalePagamento As String
                    <XmlElement(Form:=U.Unqualified)> Public TipoRitenuta As String
                End Class
                <XmlType(AnonymousType:=True)> Public Class _DatiBollo
                    <XmlElement(Form:=U.Unqualified)> Public BolloVirtuale As String
                    <XmlElement(Form:=U.Unqualified)> Public ImportoBollo As String
                End Class
                ''' <summary>
                ''' Importo, Tipo and Percentuale are read as text, and the list keeps each
                ''' ScontoMaggiorazione in file order.
                ''' </summary>
                <XmlType(AnonymousType:=True)> Public Class _ScontoMaggiorazione
                    <XmlElement(Form:=U.Unqualified)> Public Importo As String
                    <XmlElement(Form:=U.Unqualified)> Public Tipo As String
                    <XmlElement(Form:=U.Unqualified)> Public Percentuale As String
                End Class
            End Class
        End Class
        ''' <summary>
        ''' One entry per DatiPagamento element, each with its own DettaglioPagamento list.
        ''' </summary>
        <XmlType(AnonymousType:=True)> Public Class _DatiPagamento
            <XmlElement(Form:=U.Unqualified)> Public CondizioniPagamento As String
            <XmlElement(Form:=U.Unqualified)> Public DettaglioPagamento As New List(Of _DettaglioPagamento)
            <XmlType(AnonymousType:=True)> Public Class _DettaglioPagamento
                <XmlElement(Form:=U.Unqualified)> Public ImportoPagamento As String
                <XmlElement(Form:=U.Unqualified)> Public ModalitaPagamento As String
                <XmlElement(Form:=U.Unqualified)> Public IBAN As String
                ''' <summary>
                ''' Due dates keep the file's text; unlike DatiGeneraliDocumento.Data, they are not
                ''' rewritten to dd/MM/yyyy.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public DataScadenzaPagamento As String
            End Class
        End Class
    End Class
    ''' <summary>
    ''' Header parts are created with the object, so a missing CedentePrestatore or
    ''' CessionarioCommittente gives empty objects with Nothing strings.
    ''' </summary>
    <XmlType(AnonymousType:=True)> Public Class _FatturaElettronicaHeader
        <XmlElement(Form:=U.Unqualified)> Public CedentePrestatore As New _CedentePrestatore
        <XmlElement(Form:=U.Unqualified)> Public CessionarioCommittente As New _CessionarioCommittente
        <XmlElement(Form:=U.Unqualified)> Public DatiTrasmissione As New _DatiTrasmissione
        <XmlType(AnonymousType:=True)> Public Class _CedentePrestatore
            <XmlElement(Form:=U.Unqualified)> Public Contatti As New _Contatti
            <XmlElement(Form:=U.Unqualified)> Public DatiAnagrafici As New _DatiAnagrafici
            <XmlElement(Form:=U.Unqualified)> Public Sede As New _Sede
            <XmlType(AnonymousType:=True)> Public Class _Contatti
                <XmlElement(Form:=U.Unqualified)> Public Email As String
            End Class
            ''' <summary>
            ''' Names sit under Anagrafica and the VAT identifier under IdFiscaleIVA, one level
            ''' deeper than in the simplified form's CedentePrestatore.
            ''' </summary>
            <XmlType(AnonymousType:=True)> Public Class _DatiAnagrafici
                <XmlElement(Form:=U.Unqualified)> Public Anagrafica As New _Anagrafica
                <XmlElement(Form:=U.Unqualified)> Public CodiceFiscale As String
                <XmlElement(Form:=U.Unqualified)> Public IdFiscaleIVA As New _IdFiscaleIVA
                <XmlElement(Form:=U.Unqualified)> Public RegimeFiscale As String
                ''' <summary>
                ''' DatiAnagrafici and its Anagrafica each carry their own xxxCodiceConto; the two
                ''' are separate fields, and nothing here keeps them equal.
                ''' </summary>
                <XmlIgnore> Public xxxCodiceConto As String = ""
                <XmlIgnore> Public xxxContoAbbinato As String = ""
                <XmlType(AnonymousType:=True)> Public Class _Anagrafica
                    <XmlElement(Form:=U.Unqualified)> Public Cognome As String
                    ''' <summary>
                    ''' Denominazione and Cognome/Nome are separate elements; whichever the file
                    ''' omits is Nothing.
                    ''' </summary>
                    <XmlElement(Form:=U.Unqualified)> Public Denominazione As String
                    <XmlElement(Form:=U.Unqualified)> Public Nome As String
                    <XmlIgnore> Public xxxCodiceConto As String = ""
                    <XmlIgnore> Public xxxDescrizioneConto As String = ""
                End Class
                <XmlType(AnonymousType:=True)> Public Class _IdFiscaleIVA
                    <XmlElement(Form:=U.Unqualified)> Public IdCodice As String
                    <XmlElement(Form:=U.Unqualified)> Public IdPaese As String
                End Class
            End Class
            <XmlType(AnonymousType:=True)> Public Class _Sede
                <XmlElement(Form:=U.Unqualified)> Public CAP As String
                <XmlElement(Form:=U.Unqualified)> Public Comune As String
                <XmlElement(Form:=U.Unqualified)> Public Indirizzo As String
                <XmlElement(Form:=U.Unqualified)> Public NumeroCivico As String
                <XmlElement(Form:=U.Unqualified)> Public Provincia As String
            End Class
        End Class
        ''' <summary>
        ''' Same nested shape as CedentePrestatore but with types of its own, so values cannot be
        ''' assigned across the two without copying field by field.
        ''' </summary>
        <XmlType(AnonymousType:=True)> Public Class _CessionarioCommittente
            <XmlElement(Form:=U.Unqualified)> Public DatiAnagrafici As New _DatiAnagrafici
            <XmlElement(Form:=U.Unqualified)> Public Sede As New _Sede
            <XmlType(AnonymousType:=True)> Public Class _DatiAnagrafici
                <XmlElement(Form:=U.Unqualified)> Public Anagrafica As New _Anagrafica
                <XmlElement(Form:=U.Unqualified)> Public CodiceFiscale As String
                <XmlElement(Form:=U.Unqualified)> Public IdFiscaleIVA As New _IdFiscaleIVA
                <XmlType(AnonymousType:=True)> Public Class _Anagrafica
                    <XmlElement(Form:=U.Unqualified)> Public Cognome As String
                    <XmlElement(Form:=U.Unqualified)> Public Denominazione As String
                    <XmlElement(Form:=U.Unqualified)> Public Nome As String
                    <XmlIgnore> Public xxxCodiceConto As String = ""
                    <XmlIgnore> Public xxxContoAbbinato As String = ""
                    <XmlIgnore> Public xxxDescrizioneConto As String = ""
                End Class
                <XmlType(AnonymousType:=True)> Public Class _IdFiscaleIVA
                    <XmlElement(Form:=U.Unqualified)> Public IdCodice As String
                    <XmlElement(Form:=U.Unqualified)> Public IdPaese As String
                End Class
            End Class
            <XmlType(AnonymousType:=True)> Public Class _Sede
                <XmlElement(Form:=U.Unqualified)> Public CAP As String
                <XmlElement(Form:=U.Unqualified)> Public Comune As String
                <XmlElement(Form:=U.Unqualified)> Public Indirizzo As String
                <XmlElement(Form:=U.Unqualified)> Public NumeroCivico As String
                <XmlElement(Form:=U.Unqualified)> Public Provincia As String
            End Class
        End Class
        ''' <summary>
        ''' Only PECDestinatario and ProgressivoInvio are declared; XmlSerializer skips any other
        ''' DatiTrasmissione element.
        ''' </summary>
        <XmlType(AnonymousType:=True)> Public Class _DatiTrasmissione
            <XmlElement(Form:=U.Unqualified)> Public PECDestinatario As String
            <XmlElement(Form:=U.Unqualified)> Public ProgressivoInvio As String
        End Class
    End Class
End Class
''' <summary>
''' clsFTE_XML.ReadXML picks this class when the root's local name is
''' FatturaElettronicaSemplificata; its namespace differs from the ordinary one.
''' </summary>
<XmlRoot("FatturaElettronicaSemplificata", Namespace:="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.0")>
Public Class clsFatturaXML_Semplificata
    <XmlAttribute> Public versione As String
    <XmlElement(Form:=U.Unqualified)> Public FatturaElettronicaBody As New List(Of _FatturaElettronicaBody)
    <XmlElement(Form:=U.Unqualified)> Public FatturaElettronicaHeader As New _FatturaElettronicaHeader
    <XmlType(AnonymousType:=True)> Public Class _FatturaElettronicaBody
        <XmlElement(Form:=U.Unqualified)> Public Allegati As New List(Of _Allegati)
        ''' <summary>
        ''' A list here: each DatiBeniServizi element is one amount with its own Aliquota or Natura,
        ''' and Importo and Imposta stay text.
        ''' </summary>
        <XmlElement(Form:=U.Unqualified)> Public DatiBeniServizi As New List(Of _DatiBeniServizi)
        <XmlElement(Form:=U.Unqualified)> Public DatiGenerali As New _DatiGenerali
        <XmlIgnore> Public Index As Integer
        <XmlType(AnonymousType:=True)> Public Class _Allegati
            <XmlElement(Form:=U.Unqualified)> Public NomeAttachment As String
        End Class
        <XmlType(AnonymousType:=True)> Public Class _DatiBeniServizi
            ''' <summary>
            ''' Holds the rate that the ordinary form keeps in AliquotaIVA, so code handling both
            ''' forms reads two different names.
            ''' </summary>
            <XmlElement(Form:=U.Unqualified)> Public Aliquota As String
            <XmlElement(Form:=U.Unqualified)> Public Imposta As String
            <XmlElement(Form:=U.Unqualified)> Public Importo As String
            <XmlElement(Form:=U.Unqualified)> Public Natura As String
            <XmlIgnore> Public xxxDeskAgg As String = ""
            <XmlIgnore> Public xxxCodConto As String = ""
            <XmlIgnore> Public xxxIndetraibile As String = ""
            <XmlIgnore> Public xxxVentilazione As String = ""
        End Class
        <XmlType(AnonymousType:=True)> Public Class _DatiGenerali
            <XmlElement(Form:=U.Unqualified)> Public DatiGeneraliDocumento As New _DatiGeneraliDocumento
            <XmlType(AnonymousType:=True)> Public Class _DatiGeneraliDocumento
                <XmlElement(Form:=U.Unqualified)> Public Data As String
                <XmlElement(Form:=U.Unqualified)> Public Numero As String
                ''' <summary>
                ''' TotaleDoc is this form's total, where the ordinary form has
                ''' ImportoTotaleDocumento.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public TotaleDoc As String
                ''' <summary>
                ''' clsFTE_XML counts TD08 here as a credit note.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public TipoDocumento As String
            End Class
        End Class
    End Class
    <XmlType(AnonymousType:=True)> Public Class _FatturaElettronicaHeader
        <XmlElement(Form:=U.Unqualified)> Public CedentePrestatore As New _CedentePrestatore
        <XmlElement(Form:=U.Unqualified)> Public CessionarioCommittente As New _CessionarioCommittente
        <XmlElement(Form:=U.Unqualified)> Public DatiTrasmissione As New _DatiTrasmissione
        ''' <summary>
        ''' Flat in this form: names, CodiceFiscale and RegimeFiscale sit directly under
        ''' CedentePrestatore, and the xxx notes with them.
        ''' </summary>
        <XmlType(AnonymousType:=True)> Public Class _CedentePrestatore
            <XmlElement(Form:=U.Unqualified)> Public CodiceFiscale As String
            <XmlElement(Form:=U.Unqualified)> Public Cognome As String
            <XmlElement(Form:=U.Unqualified)> Public Denominazione As String
            <XmlElement(Form:=U.Unqualified)> Public IdFiscaleIVA As New _IdFiscaleIVA
            <XmlElement(Form:=U.Unqualified)> Public Nome As String
            <XmlElement(Form:=U.Unqualified)> Public RegimeFiscale As String
            <XmlElement(Form:=U.Unqualified)> Public Sede As New _Sede
            <XmlIgnore> Public xxxCodiceConto As String = ""
            <XmlIgnore> Public xxxContoAbbinato As String = ""
            <XmlIgnore> Public xxxDescrizioneConto As String = ""
            <XmlType(AnonymousType:=True)> Public Class _IdFiscaleIVA
                <XmlElement(Form:=U.Unqualified)> Public IdCodice As String
                <XmlElement(Form:=U.Unqualified)> Public IdPaese As String
            End Class
            <XmlType(AnonymousType:=True)> Public Class _Sede
                <XmlElement(Form:=U.Unqualified)> Public CAP As String
                <XmlElement(Form:=U.Unqualified)> Public Comune As String
                <XmlElement(Form:=U.Unqualified)> Public Indirizzo As String
                <XmlElement(Form:=U.Unqualified)> Public NumeroCivico As String
                <XmlElement(Form:=U.Unqualified)> Public Provincia As String
            End Class
        End Class
        ''' <summary>
        ''' CessionarioCommittente splits into AltriDatiIdentificativi, for names and Sede, and
        ''' IdentificativiFiscali, for the tax codes, unlike the ordinary form.
        ''' </summary>
        <XmlType(AnonymousType:=True)> Public Class _CessionarioCommittente
            <XmlElement(Form:=U.Unqualified)> Public AltriDatiIdentificativi As New _AltriDatiIdentificativi
            <XmlElement(Form:=U.Unqualified)> Public IdentificativiFiscali As New _IdentificativiFiscali
            <XmlType(AnonymousType:=True)> Public Class _AltriDatiIdentificativi
                <XmlElement(Form:=U.Unqualified)> Public Cognome As String
                <XmlElement(Form:=U.Unqualified)> Public Denominazione As String
                <XmlElement(Form:=U.Unqualified)> Public Nome As String
                ''' <summary>
                ''' Sede sits inside AltriDatiIdentificativi here, not beside it as in the ordinary
                ''' form.
                ''' </summary>
                <XmlElement(Form:=U.Unqualified)> Public Sede As New _Sede
                <XmlIgnore> Public xxxCodiceConto As String = ""
                <XmlIgnore> Public xxxContoAbbinato As String = ""
                <XmlIgnore> Public xxxDescrizioneConto As String = ""
                <XmlType(AnonymousType:=True)> Public Class _Sede
                    <XmlElement(Form:=U.Unqualified)> Public CAP As String
                    <XmlElement(Form:=U.Unqualified)> Public Comune As String
                    <XmlElement(Form:=U.Unqualified)> Public Indirizzo As String
                    <XmlElement(Form:=U.Unqualified)> Public NumeroCivico As String
                    <XmlElement(Form:=U.Unqualified)> Public Provincia As String
                End Class
            End Class
            <XmlType(AnonymousType:=True)> Public Class _IdentificativiFiscali
                <XmlElement(Form:=U.Unqualified)> Public CodiceFiscale As String
                <XmlElement(Form:=U.Unqualified)> Public IdFiscaleIVA As New _IdFiscaleIVA
                <XmlType(AnonymousType:=True)> Public Class _IdFiscaleIVA
                    <XmlElement(Form:=U.Unqualified)> Public IdCodice As String
                    <XmlElement(Form:=U.Unqualified)> Public IdPaese As String
                End Class
            End Class
        End Class
        ''' <summary>
        ''' Same two fields as the ordinary header's DatiTrasmissione, but in a type of its own.
        ''' </summary>
        <XmlType(AnonymousType:=True)> Public Class _DatiTrasmissione
            <XmlElement(Form:=U.Unqualified)> Public PECDestinatario As String
            <XmlElement(Form:=U.Unqualified)> Public ProgressivoInvio As String
        End Class
    End Class
End Class
End Namespace
