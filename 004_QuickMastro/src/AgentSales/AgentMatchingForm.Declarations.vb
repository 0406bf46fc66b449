Namespace AgentSales
' Names AgentMatchingForm's code uses that its lost parts declared. Captions and titles have no
' known text: each holds its own name.
Partial Friend Class AgentMatchingForm

    Private Const gC1 As String = "gC1", gCodice As String = "gCodice", gDenominazione As String = "gDenominazione", gIndirizzo As String = "gIndirizzo"
    Private Const gCAP As String = "gCAP", gPercV As String = "gPercV", gPrimario As String = "gPrimario", gCitta As String = "gCitta", gProv As String = "gProv"
    Private Const gTelefono As String = "gTelefono", gEMail As String = "gEMail", gRiga As String = "gRiga", gProg As String = "gProg", gDescrizione As String = "gDescrizione"
    Private Const gUM As String = "gUM", gBarcode As String = "gBarcode", gPromo As String = "gPromo", gQta As String = "gQta", gPrezzo As String = "gPrezzo", gLotto As String = "gLotto"
    Private Const gPartitaMagazzino As String = "gPartitaMagazzino", gScadenza As String = "gScadenza", gSconto As String = "gSconto", gPrezzoFinale As String = "gPrezzoFinale"
    Private Const gTotaleRiga As String = "gTotaleRiga", gAliquota As String = "gAliquota", gStorno As String = "gStorno", gMese As String = "gMese", gCol1 As String = "gCol1", gCol2 As String = "gCol2"
    ''' <summary>Month headings of the sales grid: the first day of month n of the ClientNote year
    ''' ("01/" &amp; n &amp; "/" &amp; year) shown as the month name.</summary>
    Private Const gNumerale As String = "01/", gLbound As Integer = 0, gSeparatore As String = "/", gNumeroC As String = "MMMM"
    ''' <summary>Month combos hold "mm/year"; the month is read back from the first two characters.</summary>
    Private Const CONVERT_UTL As String = "00", SEPARATORE_MESE_ANNO As String = "/"
    ''' <summary>Column separator of AddItem rows (the grid splits on tab).</summary>
    Private Const SEPARATORE_COLONNE As String = vbTab
    Private Const CODCLI_ZERO As String = "CODCLI_ZERO", LINEA_RIEPILOGO As String = "LINEA_RIEPILOGO", RAGSOC_TUTTI As String = "RAGSOC_TUTTI"
    Private Const APPLICATION_TITLE As String = "APPLICATION_TITLE", PRINT_SEQUENCE_SEPARATOR As String = "PRINT_SEQUENCE_SEPARATOR"

    ''' <summary>Query prefix of an agent's customers on the agents table (unknown text: holds its own name).</summary>
    Private NotInheritable Class FrmPCTes
        Public Const gHPcTesXANtsAG As String = "gHPcTesXANtsAG"
    End Class

End Class
End Namespace
