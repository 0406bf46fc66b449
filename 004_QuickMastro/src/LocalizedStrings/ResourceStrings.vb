' Holds seventeen program-wide strings, LookupValue01 through LookupValue17, and each one starts
' empty until other code assigns it.
Namespace LocalizedStrings
Module ResourceStrings
    ''' <summary>
    ''' Module fields are shared across the whole program, and the Imports in LicenseVerifier lets
    ''' that file use them without qualification.
    ''' </summary>
    Public LookupValue01 As String = ""
    Public LookupValue02 As String = ""
    Public LookupValue03 As String = ""
    Public LookupValue04 As String = ""
    Public LookupValue05 As String = ""
    Public LookupValue06 As String = ""
    Public LookupValue07 As String = ""
    Public LookupValue08 As String = ""
    Public LookupValue09 As String = ""
    Public LookupValue10 As String = ""
    Public LookupValue11 As String = ""
    Public LookupValue12 As String = ""
    Public LookupValue13 As String = ""
    Public LookupValue14 As String = ""
    Public LookupValue15 As String = ""
    Public LookupValue16 As String = ""
    Public LookupValue17 As String = ""
End Module
End Namespace
