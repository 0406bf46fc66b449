Namespace QuickMastro
''' <summary>
''' The program's constants module (QuickMastro.ModConstant, missing from the first commit), with
''' the names the built code uses. Field, tag and edition names have no known text: each holds its
''' own name, so a table written through them keeps a field of that name; an edition name matches
''' no licence key. Titles and messages are placeholders naming the constant.
''' </summary>
Public Module ModConstant
    ' Chart of accounts (PIACON), groups (MAS), movements and registers: field and tag names.
    Public Const PIACONM As String = "PIACONM", PIACONRAGSOC As String = "PIACONRAGSOC", PIACONTIP As String = "PIACONTIP"
    Public Const PIACONIVA As String = "PIACONIVA", PIACONTIPODESCRIZIONE As String = "PIACONTIPODESCRIZIONE"
    Public Const PIACONCAUSALECONTR As String = "PIACONCAUSALECONTR", PIACONDIVISA As String = "PIACONDIVISA", PIACONCODIVA As String = "PIACONCODIVA"
    Public Const PIACONSERIALEFISCALE As String = "PIACONSERIALEFISCALE", PIACONNCODE As String = "PIACONNCODE"
    Public Const PIACONMARCODEG As String = "PIACONMARCODEG", PIACONCODTEC As String = "PIACONCODTEC"
    Public Const MASNUM As String = "MASNUM", MASNUMMAX As String = "MASNUMMAX", MOVNUMDOC As String = "MOVNUMDOC"
    Public Const TAB_REGISTRO As String = "TAB_REGISTRO", TAB_REGISTRO_FLAG_ANNO As String = "TAB_REGISTRO_FLAG_ANNO"
    Public Const TAB_REGISTRO_KEY_ULTIMO_NUMERO As String = "TAB_REGISTRO_KEY_ULTIMO_NUMERO", TAB_APPL_ORDER_NUM_REG As String = "TAB_APPL_ORDER_NUM_REG"
    Public Const TAB_APPL_CO_IMPORTO_DARE As String = "TAB_APPL_CO_IMPORTO_DARE", TAB_APPL_CO_IMPORTO_AVERE As String = "TAB_APPL_CO_IMPORTO_AVERE"
    Public Const FIELD As String = "FIELD", BLOB_FIELD As String = "BLOB_FIELD"
    Public Const pubDatCommessa As String = "pubDatCommessa", pubDatPartita As String = "pubDatPartita"
    ''' <summary>Debit side marker, the default of classConti.sDareAvere.</summary>
    Public Const MIA_SEZIONE_DARE As String = "D"
    ''' <summary>One-character prefix of the register year key (Mid(key, 2, 6) is its number).</summary>
    Public Const REGISTRO_FLAG_ANNO_FATTURA As String = "F"
    ''' <summary>Date pattern of DateFormatter.Format.</summary>
    Public Const CLN_DATA As String = "dd/MM/yyyy"
    Public Const FONT_Prospetti As String = "Arial"
    ' Titles, prompts and the user name compared at login.
    Public Const SISTEMA As String = "SISTEMA", TIT_APPLICAZIONE As String = "TIT_APPLICAZIONE", EVLEDEX_TITOLO As String = "EVLEDEX_TITOLO"
    Public Const scEsci As String = "scEsci", YYYY_PARM As String = "YYYY_PARM"
    ' Page markers a spreadsheet report replaces with the page count and the page number.
    Public Const PageCountMarker As String = "saxISe559GY", PageNumberMarker As String = "iXe1fs3fh"
    ' Edition names of the activation screen.
    Public Const VALTOT_VERSIONE As String = "VALTOT_VERSIONE", VALTOT_MONOPREZZO As String = "VALTOT_MONOPREZZO", Valtot_ETS As String = "Valtot_ETS"
    Public Const Valtot_EDU As String = "Valtot_EDU", Valtot_CED As String = "Valtot_CED", Valtot_STUDIO As String = "Valtot_STUDIO"
    ' Program name and version in titles; path separators of the archive extractor.
    Public Const NameSWHouse As String = "NameSWHouse", SWVersion As String = "SWVersion", _path_sep As String = "\", _Path_UNO_UP As String = "_Path_UNO_UP"
    ''' <summary>Folder of the server backup (empty: the program folder).</summary>
    Public ServerBackupPath As String = ""

    ''' <summary>Number formats of the register keys.</summary>
    Public Class ParametriStringa
        Public Const sValore4Byte As String = "000000"
    End Class
End Module
End Namespace
