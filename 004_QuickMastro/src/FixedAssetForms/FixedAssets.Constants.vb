Namespace FixedAssetForms
Partial Friend Class FixedAssets
    ''' <summary>The fixed-assets folder under the company folder (the one CespitiAmm and CespitiForm use).</summary>
    Private ReadOnly Property LNK As String
        Get
            Return Resources2.StringTable.GetString2(362164)
        End Get
    End Property
    ''' <summary>Name parts of a year's opening-values workbook: prefix, then century + year, then extension.</summary>
    Private Const INI_CONSOLIDA As String = "\INI", INI_TXT As String = ".xls"
    ''' <summary>The text ReadWorksheetIntoGrid returns when the sheet is in no file (not an error here).</summary>
    Private Const MSG_API_00 As String = "Attenzione il file contiene ancora tutti i fogli."
    ''' <summary>Header of the account-code column of the assignment grid.</summary>
    Private Const stringa_Anagrafica_CodConto_Rid As String = "Cod.Conto"
End Class
End Namespace
