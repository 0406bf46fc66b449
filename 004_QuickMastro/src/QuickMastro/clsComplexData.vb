' Plain data holders with public fields and no methods: statistics with per-folder arrays, a
' result record whose string fields mostly start as empty strings, and login-plus-file upload
' payloads.
Namespace QuickMastro
Public Class strctStatRecords
    Public login As String
    Public files As Long
    Public dimensione As Long

    ''' <summary>
    ''' An upper bound of 10 gives each array 11 slots, indices 0 through 10, and the three arrays
    ''' line up by index.
    ''' </summary>
    Public arrFolderName(10) As String
    Public arrFolderFiles(10) As Long
    Public arrFolderSize(10) As Long
End Class
Public Class strcPingResult
    Public errorCode As Integer
    Public Message As String = ""
    Public sLogin As String = ""
    Public sPassword As String = ""
    Public sLivello As String = ""
    Public sCodSblocco As String = ""
    Public dtLastAccess As Date
    Public sPEC As String = ""
    Public iCntAccessError As Integer = 0
    Public sErrore As String = ""
    Public sSpazioUtilizzato As String
    Public sAvailableDiskSpace As String

End Class

Public Class complexDataStatistiche
    Public strLogin As String
End Class

Public Class complexDataUpload
    Public strLogin As String
    Public strFilename As String
    Public arrFileData() As Byte
End Class

End Namespace
