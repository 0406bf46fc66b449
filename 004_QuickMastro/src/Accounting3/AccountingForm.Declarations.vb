Namespace Accounting3
Partial Friend Class AccountingForm
    ' Hidden message/title tables and licence key the form reads: placeholders naming the key.
    Private Const ru_StampeLavoroFatture As String = "#ru_StampeLavoroFatture"
    Private Function cKO_DOC(ByVal n As Integer) As String
        Return "#cKO_DOC" & n
    End Function
    Private Function tit0(ByVal n As Integer) As String
        Return "#tit0" & n
    End Function
    ' Optional description filter of the load (empty: no filter).
    Public NameFilter As String = ""
End Class
End Namespace
