' Written from its callers (ETS forms, e-mail sending, accounting): the third-sector module's shared
' types and the helpers whose rules the callers show. The e-mail template store is in Mod_VARIE_ETS.EmailTemplates.vb;
' the ETS record procedures (rll_ETS_*) are not here: their tables are not known from the callers.
Imports System.Text.RegularExpressions

Namespace QuickMastro
Public Module Mod_VARIE_ETS
    ''' <summary>A subscription/fee type: code, description, amount, extra days, and its period (dd/mm start and end).</summary>
    Public Class clsAbbonamenti
        Public strCodice As String = ""
        Public strDesk As String = ""
        Public dImporto As Double
        Public sGiorni As String = ""
        Public sGGMMINI As String = ""
        Public sGGMMEND As String = ""
        Public sIndice As String = ""
        Public iIndice As String = ""
    End Class

    ''' <summary>The person a deadline e-mail is written to.</summary>
    Public Class clsScadenzario
        Public strCognome As String = ""
        Public strNome As String = ""
        Public strEmail As String = ""
        Public strCodFiscale As String = ""
        Public strPartIVA As String = ""
        Public strIndirizzo As String = ""
        Public strNumCivico As String = ""
        Public strCitta As String = ""
        Public strProv As String = ""
        Public strCAP As String = ""
        Public strTelefono As String = ""
    End Class

    ''' <summary>True for one address of the form name@domain.tld (no spaces, one @).</summary>
    Public Function isEmail(address As String) As Boolean
        Return Regex.IsMatch(Trim(If(address, "")), "^[^@\s;,]+@[^@\s;,]+\.[A-Za-z]{2,}$")
    End Function

    ''' <summary>Fills a template's tags with the person's data, as the e-mail sender does:
    ''' &lt;COGNOME&gt; &lt;NOME&gt; &lt;CODICE_FISCALE&gt; &lt;PART_IVA&gt; &lt;INDIRIZZO&gt; (street and number)
    ''' &lt;CITTA&gt; &lt;CAP&gt; &lt;PROV&gt; &lt;TELEFONO&gt;.</summary>
    Public Function rll_AggiornaTestoScad_ETS(template As String, s As clsScadenzario) As String
        Return template.Replace("<COGNOME>", s.strCognome).Replace("<NOME>", s.strNome).
            Replace("<CODICE_FISCALE>", s.strCodFiscale).Replace("<PART_IVA>", s.strPartIVA).
            Replace("<INDIRIZZO>", Trim(s.strIndirizzo & " " & s.strNumCivico)).Replace("<CITTA>", s.strCitta).
            Replace("<CAP>", s.strCAP).Replace("<PROV>", s.strProv).Replace("<TELEFONO>", s.strTelefono)
    End Function
End Module
End Namespace
