Imports System.IO
Imports Apollo.ApolloAPI
Imports SessionState

' The e-invoice screen frm_FT_CREA_XML_15 reading an invoice file the way
' InvoiceUtilities opens one (New, ResetForm, ReadXML) and writing it back (CreaXML, as GenerateXml).
<Collection("AppState")>
Public Class EInvoiceXmlReadWriteTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i45g_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir & "AZ1")
        AppState.ClientCode = _dir : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' An ordinary invoice file: rea goes into the seller, general into DatiGeneraliDocumento after the
    ' number, orders after it, lines are (rate, amount) pairs.
    Private Function Invoice(rea As String, general As String, orders As String, ParamArray lines() As String) As String
        Dim detail As String = "", n As Integer = 0
        For i = 0 To lines.Length - 1 Step 2
            n += 1
            detail &= "<DettaglioLinee><NumeroLinea>" & n & "</NumeroLinea><Descrizione>Servizio " & n & "</Descrizione><PrezzoUnitario>" & lines(i + 1) &
                      "</PrezzoUnitario><PrezzoTotale>" & lines(i + 1) & "</PrezzoTotale><AliquotaIVA>" & lines(i) & "</AliquotaIVA></DettaglioLinee>"
        Next
        Dim file As String = _dir & "IT01234567897_00001.xml"
        IO.File.WriteAllText(file,
            "<?xml version=""1.0"" encoding=""utf-8""?><FatturaElettronica versione=""FPR12""><FatturaElettronicaHeader>" &
            "<DatiTrasmissione><IdTrasmittente><IdPaese>IT</IdPaese><IdCodice>01234567897</IdCodice></IdTrasmittente><ProgressivoInvio>00001</ProgressivoInvio>" &
            "<FormatoTrasmissione>FPR12</FormatoTrasmissione><CodiceDestinatario>0000000</CodiceDestinatario></DatiTrasmissione>" &
            "<CedentePrestatore><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>01234567897</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>ALFA SRL</Denominazione></Anagrafica>" &
            "<RegimeFiscale>RF01</RegimeFiscale></DatiAnagrafici><Sede><Indirizzo>Via Roma 1</Indirizzo><CAP>20100</CAP><Comune>Milano</Comune><Provincia>MI</Provincia><Nazione>IT</Nazione></Sede>" & rea & "</CedentePrestatore>" &
            "<CessionarioCommittente><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>09876543217</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>BETA SPA</Denominazione></Anagrafica></DatiAnagrafici>" &
            "<Sede><Indirizzo>Via Po 2</Indirizzo><CAP>10100</CAP><Comune>Torino</Comune><Provincia>TO</Provincia><Nazione>IT</Nazione></Sede></CessionarioCommittente></FatturaElettronicaHeader>" &
            "<FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><TipoDocumento>TD01</TipoDocumento><Divisa>EUR</Divisa><Data>2024-07-09</Data><Numero>15</Numero>" & general &
            "</DatiGeneraliDocumento>" & orders & "</DatiGenerali><DatiBeniServizi>" & detail & "</DatiBeniServizi></FatturaElettronicaBody></FatturaElettronica>")
        Return file
    End Function

    ' Opens the file in a new screen as InvoiceUtilities does; message boxes are answered.
    Private Shared Function Load(file As String, ByRef read As Boolean) As QuickMastro.frm_FT_CREA_XML_15
        Dim frm As New QuickMastro.frm_FT_CREA_XML_15
        Dim ok As Boolean
        frm.ResetForm()
        CoreTests.RunEntry(Sub() ok = frm.ReadXML(file), Function(f) False)
        read = ok
        Return frm
    End Function

    ' A professional's invoice with three withholdings (tax, INPS, ENASARCO) loads: each gets its own row
    ' of the withholding grid.
    <Fact>
    Public Sub InvoiceWithThreeWithholdingsLoadsAllOfThem()
        Dim general As String = ""
        For Each w In {("RT01", "20.00", "20.00"), ("RT03", "4.00", "4.00"), ("RT04", "8.50", "8.50")}
            general &= "<DatiRitenuta><TipoRitenuta>" & w.Item1 & "</TipoRitenuta><ImportoRitenuta>" & w.Item2 & "</ImportoRitenuta><AliquotaRitenuta>" & w.Item3 &
                       "</AliquotaRitenuta><CausalePagamento>A</CausalePagamento></DatiRitenuta>"
        Next
        Dim read As Boolean
        Using frm = Load(Invoice("", general, "", "22.00", "100.00"), read)
            Assert.True(read)
            Dim rows As New List(Of String)
            For i = 0 To frm.flexDatiRitenute.RowCount - 1
                rows.Add(frm.flexDatiRitenute.TextMatrix(i, 1))
            Next
            Assert.Equal({"20.00", "4.00", "8.50"}, rows)
        End Using
    End Sub

    ' A simplified invoice whose file is cut short (unreadable) is not taken as loaded.
    <Fact>
    Public Sub UnreadableSimplifiedInvoiceIsNotTakenAsLoaded()
        Dim file As String = _dir & "IT01234567897_00002.xml"
        IO.File.WriteAllText(file, "<?xml version=""1.0"" encoding=""utf-8""?><FatturaElettronicaSemplificata versione=""FSM10""><FatturaElettronicaHeader><DatiTrasmissione>")
        Dim frm As New QuickMastro.frm_FT_CREA_XML_15
        Using frm
            Dim read As Boolean = True
            frm.ResetForm()
            CoreTests.RunEntry(Sub() read = frm.ReadXML_SEMP(file), Function(f) False)
            Assert.False(read)
        End Using
    End Sub

    ' A sole trader's invoice (REA number and office, not in liquidation, no share capital) for a public
    ' body's order (document id, no line reference), read and written again: the REA block keeps its
    ' liquidation status and the order reference is kept.
    <Fact>
    Public Sub RewrittenInvoiceKeepsReaStatusAndOrderReference()
        Dim rea As String = "<IscrizioneREA><Ufficio>MI</Ufficio><NumeroREA>123456</NumeroREA><StatoLiquidazione>LN</StatoLiquidazione></IscrizioneREA>"
        Dim order As String = "<DatiOrdineAcquisto><IdDocumento>ORD-7</IdDocumento><CodiceCIG>Z1234567AB</CodiceCIG></DatiOrdineAcquisto>"
        Dim read As Boolean
        Using frm = Load(Invoice(rea, "", order, "22.00", "100.00"), read)
            Assert.True(read)
            Dim xml As New QuickMastro.clsFatturaXML_Ordinaria_Write
            frm.CreaXML(xml)
            Assert.Equal("LN", xml.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.StatoLiquidazione)
            Dim orders = xml.FatturaElettronicaBody(0).DatiGenerali.DatiOrdineAcquisto
            Assert.Equal({"ORD-7|Z1234567AB"}, orders.Select(Function(o) o.IdDocumento & "|" & o.CodiceCIG).ToArray())
        End Using
    End Sub
End Class
