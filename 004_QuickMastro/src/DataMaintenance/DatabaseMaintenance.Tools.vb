Namespace DataMaintenance
''' <summary>
''' Role codes, table names and the message title the stock reset and the role checks use, missing
''' from the first commit. As in QuickMastro.ModConstant, names with no known text hold their own
''' name; the company folder, year title and table extension are set by whoever opens a company.
''' </summary>
Partial Module DatabaseMaintenance
    Public Const SenzaRicetta As String = "SenzaRicetta", cMenuRicette As String = "cMenuRicette", cMenuArticoli As String = "cMenuArticoli"
    Public Const cConsenti As String = "cConsenti", cNegaTuTTo As String = "cNegaTuTTo", TestoCodiceNO As String = "TestoCodiceNO", TestoCodiceAD As String = "TestoCodiceAD"
    Public Const NomeProdotto As String = "NomeProdotto"
    Public Const nomeFileNDCRFORG As String = "nomeFileNDCRFORG", NomeFileNMENURIC As String = "NomeFileNMENURIC", nomeFileNMENU As String = "nomeFileNMENU"
    Public Const nomeFileNCRFORG As String = "nomeFileNCRFORG", nomeFileNCRFORP As String = "nomeFileNCRFORP", nomeFileNCRFORT As String = "nomeFileNCRFORT"
    Public nomeDitta As String = "", titAnno As String = "", tipoDblocco As String = ""
End Module
End Namespace
