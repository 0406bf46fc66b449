' Carries one index entry as strings, filled by LoadIndexRecords.
Namespace QuickMastro
Public Class clsFaIndiciReturn
    Public sCodice As String = ""
    Public sNumRec As String = ""
    Public sAnno As String = ""
    Public sData As String = ""
    Public sOrdina As String = ""
End Class
End Namespace
