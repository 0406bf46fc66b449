Namespace QuickMastro
' Names of the constants module the invoicing forms (Invoicing4-12) use. As in ModConstant.vb:
' titles and messages are placeholders naming the constant; field, archive and document-type
' names hold their own names; date patterns are CLN_DATA's.
Partial Public Module ModConstant
    ' Message titles.
    Public Const NomeProgramma As String = "NomeProgramma", TitoloMsg As String = "TitoloMsg", ksMsgTitle As String = "ksMsgTitle", L86 As String = "L86"
    Public Const mUtent As String = "mUtent", LETTERE_SUONI As String = "LETTERE_SUONI", ksErrorTitle As String = "ksErrorTitle"
    Public Const LINGUA_attenzione As String = "LINGUA_attenzione", LNG_D30As As String = "LNG_D30As", strNomeOspedale As String = "strNomeOspedale"
    ' Messages of the date and row checks.
    Public Const MSG_INVALID_INSERT As String = "MSG_INVALID_INSERT", MSG_ERR_DATA As String = "MSG_ERR_DATA", MSG_ER_RD As String = "MSG_ER_RD"
    Public Const MSG_ER_ANNO As String = "MSG_ER_ANNO", MSG_ERR_AVOID_DUPLICATE As String = "MSG_ERR_AVOID_DUPLICATE", MSG_ER_DATA_INS_BEFORE As String = "MSG_ER_DATA_INS_BEFORE"
    Public Const MSG_REG_PRECED_SCAD As String = "MSG_REG_PRECED_SCAD", MSG_ALERT_ANNO_SUBITO_PRECEDENTE As String = "MSG_ALERT_ANNO_SUBITO_PRECEDENTE"
    Public Const LINGUA_messaggio_errore_data As String = "LINGUA_messaggio_errore_data", LINGUA_messaggio_errore_data2 As String = "LINGUA_messaggio_errore_data2"
    Public Const LNG_D07502 As String = "LNG_D07502", LNG_D27As As String = "LNG_D27As", L1992 As String = "L1992", L7044 As String = "L7044"
    Public Const LNG_D07508 As String = "LNG_D07508", LNG_D07514 As String = "LNG_D07514", ErroreDurantePrenotazione As String = "ErroreDurantePrenotazione"
    ' Texts Invoicing5 writes into its instalment grid when an account is not found.
    Public Const NON_TROVATO As String = "NON_TROVATO", cINVALID_INT_VALUE As String = "cINVALID_INT_VALUE"
    Public Const DOCUMENTO_EXPORT_TITOLO_FT As String = "DOCUMENTO_EXPORT_TITOLO_FT", DOCUMENTO_EXPORT_MASTRO As String = "DOCUMENTO_EXPORT_MASTRO"
    ' Texts the article grid writes and compares (Invoicing10).
    Public Const L01 As String = "L01", L04 As String = "L04", L05 As String = "L05", L13 As String = "L13", L16 As String = "L16"
    Public Const L22 As String = "L22", L26 As String = "L26", L7092 As String = "L7092"
    ' Date patterns given to DateFormatter.Format; an empty date cell.
    Public Const FORMAT_DATE As String = CLN_DATA, FORMAT_SYS As String = CLN_DATA, LINGUA_dateFormat As String = CLN_DATA, mDataEmpty As String = ""
    ' Number formats: two digits (day, month, two-digit year, counters) and four (year), as their callers use them.
    Public Const FORMATONR3 As String = "00", FORMATONR5 As String = "0000"
    ' Field, archive, document-type and open-mode names.
    Public Const DOC_DOCNUM As String = "DOC_DOCNUM", NOME_ARCHIVIO As String = "NOME_ARCHIVIO", PIANO_CONTI As String = "PIANO_CONTI"
    Public Const DOC_DATAREG As String = "DOC_DATAREG", DOC_DATADOC As String = "DOC_DATADOC", DOC_CAUS As String = "DOC_CAUS", PS As String = "PS"
    Public Const DOCUMENTO_EXPORT_MYCLOUD As String = "DOCUMENTO_EXPORT_MYCLOUD", DOCUMENTO_EXPORT_FILESYSTEM As String = "DOCUMENTO_EXPORT_FILESYSTEM"
    Public Const Fdoc_B As String = "Fdoc_B", Fdoc_ACCOPPA As String = "Fdoc_ACCOPPA", apri_doc_vuoto As String = "apri_doc_vuoto", ctr_edit As String = "ctr_edit"
    Public Const Fdoc_A As String = "Fdoc_A", Fdoc_D As String = "Fdoc_D", Fdoc_M As String = "Fdoc_M", tipo_doc_interno_step As String = "tipo_doc_interno_step"
    Public Const Sp_Sconto As String = "Sp_Sconto", Blk As String = "Blk", gsBOTH As String = "gsBOTH"
    ' Order series and file-extension keys of the order import (Invoicing11).
    Public Const REG_QMG_ORDINI As String = "REG_QMG_ORDINI", REG_QMG_ORDINI_GENERICI As String = "REG_QMG_ORDINI_GENERICI", REG_QMG_ORDINI_ESTENSIONE As String = "REG_QMG_ORDINI_ESTENSIONE"
    Public Const REG_QMG_MYCLOUD_ORDINI As String = "REG_QMG_MYCLOUD_ORDINI", REG_QMG_MYFILESYSTEM_ORDINI As String = "REG_QMG_MYFILESYSTEM_ORDINI"
    Public Const CliTabFT As String = "CliTabFT", CliTabFTI As String = "CliTabFTI", CliNrDoc_PF As String = "CliNrDoc_PF", CliCodCU_F As String = "CliCodCU_F"
End Module
End Namespace
