' Written from its callers (the e-invoice import screen in receipts mode, and its SDI receipt
' import): one daily-receipts file (DatiCorrispettivi) read into clsCO_XML, and the SDI metadata
' file of a received invoice. Elements are found by local name, so any namespace prefix is read.
Imports System.IO

Namespace QuickMastro
''' <summary>The parts of a daily-receipts file the import reads.</summary>
Public Class clsCO_XML
    ''' <summary>
    ''' Text of the first DataOraRilevazione element anywhere in the file, trimmed; it stays "" when
    ''' the element is missing.
    ''' </summary>
    Public DataOraRilevazione As String = ""
    ''' <summary>
    ''' Both parts are created with the object, so their fields can be read without null checks and
    ''' stay "" when the file lacks them.
    ''' </summary>
    Public Trasmissione As New _Trasmissione
    Public DatiRT As New _DatiRT

    Public Class _Trasmissione
        Public Progressivo As String = ""
        Public Formato As String = ""
        Public CodiceFiscaleEsercente As String = ""
        Public IdPaese As String = ""
        Public IdCodice As String = ""
        Public Dispositivo As New _Dispositivo
        Public Class _Dispositivo
            Public Tipo As String = ""
            Public IdDispositivo As String = ""
        End Class
    End Class

    Public Class _DatiRT
        ''' <summary>
        ''' One entry per Riepilogo element found at any depth, in document order.
        ''' </summary>
        Public Riepilogo As New List(Of _Riepilogo)
        Public Totali As New List(Of _Totali)
        Public Class _Riepilogo
            Public index As Integer
            ''' <summary>
            ''' Nothing when the summary has no IVA element; dTOTALE then adds no tax for it.
            ''' </summary>
            Public IVA As _IVA
            Public Natura As String = ""
            Public Ammontare As String = ""
            Public AmmontareNetto As String = ""
            Public TotaleAmmontareResi As String = ""
            Public TotaleAmmontareAnnulli As String = ""
            Public VentilazioneIVA As String = ""
            Public RifNormativo As String = ""
            Public xxxContoAbbinato As String = ""
            Public Class _IVA
                Public AliquotaIVA As String = ""
                Public Imposta As String = ""
            End Class
        End Class
        Public Class _Totali
            ''' <summary>
            ''' Each total is Val of the element's text, so a missing element reads as 0.
            ''' </summary>
            Public NumeroDocCommerciali As Decimal
            Public PagatoContanti As Decimal
            Public PagatoElettronico As Decimal
            Public PagatoTicket As Decimal
            Public ScontoApagare As Decimal
        End Class
    End Class
End Class

''' <summary>A daily-receipts file with the notes the import keeps on it.</summary>
Public Class clsCORRI_XML
    ''' <summary>
    ''' Nothing until ReadXML succeeds; it is set only after the whole file was read.
    ''' </summary>
    Public FTE_CO As clsCO_XML
    Public NOMEFILE_XML_FULL As String = ""
    Public IDPROG_RECORD As String = ""
    Public NOP_CORRI As String = ""
    Public NOP_CONTABI As String = ""
    Public PartitaIVA As String = ""
    Public StatoIVA As String = ""
    ''' <summary>Sum of the summaries' amounts and taxes.</summary>
    Public dTOTALE As Double
    Public Index As Integer

    ''' <summary>Reads fileName (XML or signed .p7m). Returns "" when read, else the reason.</summary>
    Public Function ReadXML(fileName As String) As String
        ' Cleared first, so a failed read leaves no data from an earlier file.
        FTE_CO = Nothing
        Try
            NOMEFILE_XML_FULL = fileName
            ' The .P7M test ignores case; a signed file is unwrapped from its CMS envelope by
            ' clsFTE_XML, and any other file is read as text.
            Dim text As String = If(fileName.ToUpper.EndsWith(".P7M"), New clsFTE_XML().ConvertP7MtoXML_CryptoSysPKI(fileName), File.ReadAllText(fileName))
            Dim root As XElement = XDocument.Parse(text).Root
            Dim co As New clsCO_XML
            co.DataOraRilevazione = Child(root, "DataOraRilevazione")
            Dim tr As XElement = FirstOf(root, "Trasmissione")
            If tr IsNot Nothing Then
                co.Trasmissione.Progressivo = Child(tr, "Progressivo")
                co.Trasmissione.Formato = Child(tr, "Formato")
                co.Trasmissione.CodiceFiscaleEsercente = Child(tr, "CodiceFiscaleEsercente")
                Dim piva As XElement = FirstOf(tr, "PIVAEsercente")
                ' Both assignments on this single-line If run only when PIVAEsercente exists.
                If piva IsNot Nothing Then co.Trasmissione.IdPaese = Child(piva, "IdPaese") : co.Trasmissione.IdCodice = Child(piva, "IdCodice")
                Dim disp As XElement = FirstOf(tr, "Dispositivo")
                If disp IsNot Nothing Then co.Trasmissione.Dispositivo.Tipo = Child(disp, "Tipo") : co.Trasmissione.Dispositivo.IdDispositivo = Child(disp, "IdDispositivo")
            End If
            dTOTALE = 0
            For Each r As XElement In root.Descendants().Where(Function(e) e.Name.LocalName = "Riepilogo")
                Dim rp As New clsCO_XML._DatiRT._Riepilogo With {.index = co.DatiRT.Riepilogo.Count, .Natura = Child(r, "Natura"),
                    .Ammontare = Child(r, "Ammontare"), .TotaleAmmontareResi = Child(r, "TotaleAmmontareResi"),
                    .TotaleAmmontareAnnulli = Child(r, "TotaleAmmontareAnnulli"), .VentilazioneIVA = Child(r, "VentilazioneIVA"),
                    .RifNormativo = Child(r, "RiferimentoNormativo")}
                Dim iva As XElement = FirstOf(r, "IVA")
                If iva IsNot Nothing Then rp.IVA = New clsCO_XML._DatiRT._Riepilogo._IVA With {.AliquotaIVA = Child(iva, "AliquotaIVA"), .Imposta = Child(iva, "Imposta")}
                ' The net amount is the amount less returns and voids.
                rp.AmmontareNetto = Str(Val(rp.Ammontare) - Val(rp.TotaleAmmontareResi) - Val(rp.TotaleAmmontareAnnulli)).Trim
                ' Example: Ammontare "100.00" and Imposta "22.00" add 122 to dTOTALE; returns and
                ' voids are not subtracted here. Val reads only a period as the decimal separator,
                ' whatever the culture.
                dTOTALE += Val(rp.Ammontare) + If(rp.IVA Is Nothing, 0, Val(rp.IVA.Imposta))
                co.DatiRT.Riepilogo.Add(rp)
            Next
            For Each t As XElement In root.Descendants().Where(Function(e) e.Name.LocalName = "Totali")
                co.DatiRT.Totali.Add(New clsCO_XML._DatiRT._Totali With {.NumeroDocCommerciali = CDec(Val(Child(t, "NumeroDocCommerciali"))),
                    .PagatoContanti = CDec(Val(Child(t, "PagatoContanti"))), .PagatoElettronico = CDec(Val(Child(t, "PagatoElettronico"))),
                    .PagatoTicket = CDec(Val(Child(t, "PagatoTicket"))), .ScontoApagare = CDec(Val(Child(t, "ScontoApagare")))})
            Next
            ' Copied from PIVAEsercente; both stay "" when the file has none.
            PartitaIVA = co.Trasmissione.IdCodice
            StatoIVA = co.Trasmissione.IdPaese
            FTE_CO = co
            Return ""
        Catch ex As Exception
            ' The reason names the file, and FTE_CO stays Nothing.
            Return ex.Message & " (" & fileName & ")"
        End Try
    End Function

    Friend Shared Function FirstOf(parent As XElement, name As String) As XElement
        ' Searches all descendants, not only direct children, and compares local names only, so
        ' any namespace or prefix matches; the first in document order wins, and the result is
        ' Nothing when there is none.
        Return parent.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = name)
    End Function

    Friend Shared Function Child(parent As XElement, name As String) As String
        Dim e As XElement = FirstOf(parent, name)
        ' Value joins the text of every descendant of the element before trimming.
        Return If(e Is Nothing, "", e.Value.Trim)
    End Function
End Class

''' <summary>The SDI metadata file sent with a received invoice (identifier, file name) and when it was made.</summary>
Public Class clsMetaFile
    Public XML_IDSDI As String = ""
    Public XML_NOMEFILE As String = ""
    Public DATACREAZIONEFILE As String = ""
    Public ORACREAZIONEFILE As String = ""

    ''' <summary>Reads fileName. Returns "" when read, else the reason.</summary>
    Public Function ReadXML(fileName As String) As String
        Try
            ' Loaded as plain XML; unlike clsCORRI_XML.ReadXML, there is no .p7m unwrapping.
            Dim root As XElement = XDocument.Load(fileName).Root
            XML_IDSDI = clsCORRI_XML.Child(root, "IdentificativoSdI")
            XML_NOMEFILE = clsCORRI_XML.Child(root, "NomeFile")
            ' Date and time come from the file system's creation time, in local time, not from the
            ' XML.
            Dim made As Date = File.GetCreationTime(fileName)
            ' The / in the format is the current culture's date separator.
            DATACREAZIONEFILE = made.ToString("dd/MM/yyyy")
            ORACREAZIONEFILE = made.ToString("HH:mm")
            Return ""
        Catch ex As Exception
            Return ex.Message & " (" & fileName & ")"
        End Try
    End Function
End Class
End Namespace
