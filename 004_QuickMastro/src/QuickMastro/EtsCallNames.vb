' Names the ETS screens call for the string table, the tax-code rules and the opening of the ETS
' member table (written from their callers; each delegates to the program's own member).

Namespace StringHost
    ''' <summary>Another spelling of the program's string table. Its GetString takes the keys the
    ''' rest of the program passes to GetString2 (1720 is the message title there too), so it
    ''' returns the same "#" placeholder.</summary>
    Public Class ResourceStrings : Inherits Resources2.StringTable
        Public Shared Shadows Function GetString(id As Integer) As String
            Return Resources2.StringTable.GetString2(id)
        End Function
    End Class
End Namespace

Namespace TaxUtilities
    ''' <summary>Tax-code / VAT-number checks under the names the ETS and e-invoice screens use.</summary>
    Public Module VatRules
        ''' <summary>Why the tax code is wrong, or "" when it is right.</summary>
        Public Function CheckFiscalCode(code As String) As String
            Return AmountTools.AppHelpers.PIVACFtoAscii(code)
        End Function
        Public Function ControllaCodiceFiscale(code As String) As String
            Return AmountTools.AppHelpers.PIVACFtoAscii(code)
        End Function
        Public Function ValidateCodiceFiscale(code As String) As String
            Return AmountTools.AppHelpers.PIVACFtoAscii(code)
        End Function
        ''' <summary>True for a valid 11-digit VAT number.</summary>
        Public Function verificapiva(code As String) As Boolean
            Return Trim(code).Length = 11 AndAlso AmountTools.AppHelpers.ControllaPIVACF(code) = 0
        End Function
    End Module
End Namespace

Namespace ValidationHelpers
    ''' <summary>Opens the ETS member table (area Setting126) before a homonym check.</summary>
    Public Module ValidationChecks
        Public Function OpenArchive(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
            Return Global.Data.BatchRunner.RunSecondaryTagSync(mode, askUser)
        End Function
        Public Function OmonimiaDaVerificare(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
            Return Global.Data.BatchRunner.RunSecondaryTagSync(mode, askUser)
        End Function
        Public Function OpenEtsAnagrafica(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
            Return Global.Data.BatchRunner.RunSecondaryTagSync(mode, askUser)
        End Function
    End Module
End Namespace
