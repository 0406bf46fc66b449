Namespace InvoiceEntry5
    ' Field names of the company table (first record) and of the customer destinations table, which the
    ' invoice form reads through these holders; declared nowhere in the first commit, each holds its own name
    ' (as QuickMastro.ModConstant's field names do).
    Friend NotInheritable Class mbr_Aziende
        Public Const Denominazione As String = "Denominazione", Indirizzo As String = "Indirizzo", NumCivico As String = "NumCivico"
        Public Const CAP As String = "CAP", Localita As String = "Localita", Provincia As String = "Provincia"
        Public Const Telefono As String = "Telefono", Fax2 As String = "Fax2"
    End Class
    Friend NotInheritable Class mbr_ClifoDestina
        Public Const RagSociale As String = "RagSociale", Indirizzo As String = "Indirizzo", CAP As String = "CAP"
        Public Const Localita As String = "Localita", Provincia As String = "Provincia"
    End Class
End Namespace
