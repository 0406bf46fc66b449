Namespace AccountingImport
''' <summary>
''' Test ImportVatRows passes to FindIndex: the VAT detail entry whose flexCodIVA row
''' (LineNumber) is the scanned row Id.
''' </summary>
Friend Class IdFilter
    Public Id As Integer

    Public Sub New(previous As IdFilter)
        If previous IsNot Nothing Then Id = previous.Id
    End Sub

    Public Function MatchesId(entry As Ledger.Numbering.DocumentNumbering.JournalEntry) As Boolean
        Return entry.LineNumber = Id
    End Function
End Class
End Namespace
