Namespace Lookup
Partial Module ScheduleHelper
    ''' <summary>
    ''' Checks a document before the invoice forms rewrite or delete it: a number, a register
    ''' (mode 1 to 4) and a valid date are needed. Returns "" when it may go ahead, otherwise the
    ''' reason, with code set to 1 (no number), 2 (register) or 3 (date).
    ''' </summary>
    Public Function CheckDocumentInUse(ByVal number As String, ByVal mode As String, ByRef code As Integer, ByVal docDate As String) As String
        code = 0
        If Trim(number) = "" Then code = 1 : Return "Numero documento mancante."
        If Val(mode) < 1 Or Val(mode) > 4 Then code = 2 : Return "Registro documento non valido: " & mode
        If Not IsDate(docDate) Then code = 3 : Return "Data documento non valida: " & docDate
        Return ""
    End Function
End Module
End Namespace
