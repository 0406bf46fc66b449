' Declares three nested structures of String fields inside the import form class, used for VAT
' registration rows and VAT code data.
Imports GemBox.Spreadsheet

Imports System.Xml.Serialization
Imports ICSharpCode.SharpZipLib.Zip


Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    ''' <summary>One VAT/journal row of a registration, fixed-width text fields (account 7, description 20, ...).</summary>
    Structure VatRowRecord
        Dim bytCODCON As String
        Dim bytDESCRI As String
        Dim bytNATIVA As String
        Dim bytIMPON As String
        Dim bytIVA As String
        Dim bytTIPREG As String
        Dim bytPROTPR As String
        Dim bytESIGIVA As String
    End Structure

    ''' <summary>
    ''' Holds a VAT code with its short and full descriptions and its nature, with each String field
    ''' starting as Nothing until assigned.
    ''' </summary>
    Structure VatCodeEntry
        Dim VatCode As String
        Dim deskIVA As String
        Dim natura As String
        Dim deskFull As String
    End Structure

    ''' <summary>
    ''' Unlike the other two structures, this one is Public, and ties one VAT code to up to four
    ''' account codes held in separate fields.
    ''' </summary>
    Public Structure strcCodIVACodCONTI
        Dim strCodIVA As String
        Dim strDeskIVA As String
        Dim strNatura As String

        Dim strCodConto1 As String
        Dim strCodConto2 As String
        Dim strCodConto3 As String
        Dim strCodConto4 As String

    End Structure


End Class
End Namespace
