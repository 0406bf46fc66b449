' Data holders with public fields that default to empty strings or zero, used to carry rows
' between grids and ledger routines.
Namespace QuickMastro
Public Class classTestoPDF

    Public sTesto As String = ""
    Public iRiga As Integer = 0
    Public iColonna As Integer = 0

End Class

Public Class classIVA

    Public sCodIVA As String = ""
    Public sRIVALSA As String = ""
    Public sRitenuta As String = ""
    Public sContributi As String = ""
    Public sRevCharge As String = ""
    Public sNatura As String = ""

End Class

Public Class classGenerica

    Public sID As String = ""
    Public sCodice As String = ""
    Public sDesk As String = "" 'colSottoDesk
    Public dImporto As Decimal = 0 'colSottoCont
    Public sValore1 As String = "" 'flow colFlow, colFlow1
    Public sValore2 As String = ""
    Public dImporto1 As Decimal = 0
    Public dImporto2 As Decimal = 0

    Public sNumProg As String = ""
    Public sNumReg As String = ""
    Public sAnno As String = ""

End Class

''' <summary>
''' An account posting read by UpdateAccountBalances. The first 7 characters of sCodice are the seek
''' key. Comparing sDareAvere with MIA_SEZIONE_DARE picks the side dImporto is added to, and bNoCont
''' reverses that choice.
''' </summary>
Public Class classConti

    Public sCodice As String = ""
    Public sDesk As String = "" 'colSottoDesk
    Public dImporto As Decimal = 0 'colSottoCont
    Public sDareAvere As String = "D"
    Public dDare As Decimal = 0
    Public dAvere As Decimal = 0
    Public sNumProg As String = ""

End Class
End Namespace
