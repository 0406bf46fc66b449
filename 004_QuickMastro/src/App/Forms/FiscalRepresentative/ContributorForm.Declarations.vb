Imports Resources2

Namespace App.Forms.FiscalRepresentative
''' <summary>The review list of the party checks (ValidateAndSubmit): the program's error list form.</summary>
Friend Class frmControlloPreWrite1 : Inherits MessageLists.Form_Visual_Stampa_Anagrafica_Tabelle : End Class

Partial Friend Class ContributorForm
    ' Keys of the form's string lists. The lists are lost, so objStr, ArrLoadStrings and
    ' objStrLoadMastro give the key's name, as the hidden strings give a placeholder naming the key.
    Private Enum eF : msgBoxTitoloInformazione : End Enum
    Private Enum eFStrRespVar : No_Tabella : End Enum
    Private Enum eFStrRespStr : Str_Nome_Percorso_Griglia : SalvataCorrettamente : End Enum
    Private Enum eFMastro : RichiestaSalvataggioFileTxt : End Enum
    Private Enum eFtCaulib : LibStr2 : End Enum
    Private Enum eFCaudoc : DocStr4 : DocStr5 : DocData1 : DocData7 : End Enum
    Private Enum eFTipScor : Codice : UserField1 : Str1 : Str2 : End Enum
    Private Enum eFlibiva : iva_errore : iva_tipo_iva : iva_data : iva_aliquota : End Enum

    Private Function objStr(ByVal key As [Enum]) As String
        Return key.ToString()
    End Function
    Private Function ArrLoadStrings(ByVal key As [Enum]) As String
        Return key.ToString()
    End Function
    Private Function objStrLoadMastro(ByVal key As [Enum]) As String
        Return key.ToString()
    End Function

    ' Register kinds VatEntryForm offers (its PeriodCode prefixes) and its cancel exit reason.
    Private ReadOnly CP_FATTURE As String = StringTable.GetString2(332362)
    Private ReadOnly CP_NOTE_CREDITO As String = StringTable.GetString2(332372)
    Private ReadOnly CP_ANNULLA As String = StringTable.GetString2(30576)
    ' Amount format of the grids (the one carica_rigo uses).
    Private ReadOnly N_FORMATO_NUMERI As String = StringTable.GetString2(31146)
    ' Messages and the marker of a split due-date row: placeholders naming the key.
    Private Const MSG_HEADER_ATTENZIONE As String = "MSG_HEADER_ATTENZIONE"
    Private Const MSG_ERR_ID_CLI_DIVERSO As String = "MSG_ERR_ID_CLI_DIVERSO"
    Private Const MSG_WRN_Inseriti As String = "MSG_WRN_Inseriti"
    Private Const MSG_WRN_Scadenze As String = "MSG_WRN_Scadenze"
    Private Const CTRN_SCADENZA As String = "CTRN_SCADENZA"
    ' Namespace attributes of the root element: the default namespace is _lastKey's.
    Private Const PrefissoNamespace As String = ""
    Private ReadOnly Property NomeNameSpace As String
        Get
            Return _lastKey
        End Get
    End Property
    Private Const CP_xmlns_xsd As String = "http://www.w3.org/2001/XMLSchema"
    ' Command put before the output folder when it is opened; empty lets the shell open the folder.
    Private Const PATH As String = ""
End Class
End Namespace
