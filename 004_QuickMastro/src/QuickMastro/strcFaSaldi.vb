' Holds one row of seven string fields and four Decimal amounts, defaulting to empty and zero,
' with no behaviour of its own.
Namespace QuickMastro
Public Class strcFaSaldi
    Public strConto As String = ""
    Public strDeskConto As String = ""
    Public strCentroCosto As String = ""
    Public strCee1 As String = ""
    Public strCee2 As String = ""
    Public strCee1_Abb As String = ""
    Public strCee2_Abb As String = ""
    Public Amount3 As Decimal = 0
    Public Amount4 As Decimal = 0
    Public Amount8 As Decimal = 0
    Public Amount9 As Decimal = 0


End Class
End Namespace
