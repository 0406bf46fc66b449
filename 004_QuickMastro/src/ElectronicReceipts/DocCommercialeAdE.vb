' Data sent to and returned by the online commercial-document (electronic receipt) service:
' DigitalReceiptForm fills these and ReceiptSubmitter writes them as JSON under these names.
Namespace QuickMastro.DocCommercialeAdE
    ''' <summary>
    ''' Field names become JSON keys, case included, so renaming or retyping any public field in
    ''' these classes changes what the service receives.
    ''' </summary>
    Public Class RootObject
        Public datiTrasmissione As DatiTrasmissione
        Public flagIdentificativiModificati As Boolean
        Public cedentePrestatore As CedentePrestatore
        Public documentoCommerciale As DocumentoCommerciale
    End Class

    Public Class DatiTrasmissione
        Public formato As String
    End Class

    Public Class CedentePrestatore
        Public identificativiFiscali As IdentificativiFiscali
        Public altriDatiIdentificativi As AltriDatiIdentificativi
    End Class

    Public Class IdentificativiFiscali
        Public codicePaese As String
        Public partitaIva As String
        Public codiceFiscale As String
    End Class

    Public Class AltriDatiIdentificativi
        Public denominazione As String
        Public indirizzo As String
        Public numeroCivico As String
        Public cap As String
        Public comune As String
        Public provincia As String
        Public nazione As String
        Public modificati As Boolean
        Public defAliquotaIVA As String
        Public nuovoUtente As Boolean
    End Class

    Public Class DocumentoCommerciale
        Public flagDocCommPerRegalo As Boolean
        Public progressivoCollegato As String
        Public dataOra As String
        ''' <summary>
        ''' The document totals are strings, so whoever fills them decides their number formatting,
        ''' decimal separator included.
        ''' </summary>
        Public importoTotaleIva As String
        Public scontoTotale As String
        Public totaleImponibile As String
        Public scontoTotaleLordo As String
        Public ammontareComplessivo As String
        Public importoDetraibileDeducibile As String
        Public scontoAbbuono As String
        Public totaleNonRiscosso As String
        ''' <summary>
        ''' elementoContabile and vendita start as Nothing and must be given a list before any line
        ''' is added.
        ''' </summary>
        Public elementoContabile As List(Of ElementiContabili)
        Public vendita As List(Of Vendita)
    End Class

    Public Class ElementiContabili
        Public idElementoContabile As String
        ''' <summary>
        ''' resiPregressi, reso and quantita are Decimal, unlike the string amounts below them, so
        ''' they are written as numbers rather than text.
        ''' </summary>
        Public resiPregressi As Decimal
        Public reso As Decimal
        Public quantita As Decimal
        Public descrizioneProdotto As String
        Public prezzoLordo As String
        Public prezzoUnitario As String
        Public scontoUnitario As String
        Public scontoLordo As String
        Public aliquotaIVA As String
        Public importoIVA As String
        Public imponibile As String
        Public imponibileNetto As String
        Public totale As String
        Public omaggio As String
    End Class

    Public Class Vendita
        Public tipo As String
        Public importo As Decimal
    End Class
End Namespace

Namespace QuickMastro.Esiti
    ''' <summary>One outcome the service returns for a sent document.</summary>
    Public Class Esito
        Public esito As Boolean
        Public idtrx As String
        Public progressivo As String
        ''' <summary>
        ''' errori starts as an empty list, so a new Esito can be checked for errors without a
        ''' Nothing test.
        ''' </summary>
        Public errori As New List(Of Errore)
    End Class

    Public Class Errore
        Public codice As String
        Public descrizione As String
    End Class
End Namespace
