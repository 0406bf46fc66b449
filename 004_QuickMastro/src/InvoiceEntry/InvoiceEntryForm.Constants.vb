Namespace InvoiceEntry
''' <summary>
''' Constants the entry form names and no file declares. As in QuickMastro/ModConstant.Invoicing.vb:
''' titles, messages and grid headers are placeholders naming the constant; the accrual archive and
''' its header fields are the ones Invoicing5's SaveRateiRecords writes (same code, same archive);
''' the per-row field bases hold their own names; the accrual-row marker, key counter and date
''' parts are the values that sibling code uses in the same places.
''' </summary>
Partial Friend Class InvoiceEntryForm
    Private Const TITOLOPROGRAMMA As String = "TITOLOPROGRAMMA", Tt1 As String = "Tt1", TITOLOALLEGATO As String = "TITOLOALLEGATO"
    Private Const MSGCODICERATEO As String = "MSGCODICERATEO", ERRDATA As String = "ERRDATA", ERRCHIAVE As String = "ERRCHIAVE"
    Private Const ERRALTERFS As String = "ERRALTERFS", ERRALTERFSFINE As String = "ERRALTERFSFINE", ALLEGATOCANCEL As String = "ALLEGATOCANCEL"
    Private Const CodiceArticolo As String = "CodiceArticolo", GCDescSconti As String = "GCDescSconti", GCPrezzoNetto As String = "GCPrezzoNetto"
    Private Const CC_Descrizione As String = "CC_Descrizione", CC_Importo As String = "CC_Importo", CC_Rata As String = "CC_Rata"
    Private Const CC_Gestita As String = "CC_Gestita", CC_Fatturata As String = "CC_Fatturata"
    ''' <summary>Format of the accrual grid's date columns (dd/MM/yyyy, as the cells are typed and read).</summary>
    Private Const CC_DataBreve As String = "dd/MM/yyyy"
    ''' <summary>First character of an account code that marks an accrual row.</summary>
    Private Const SimRate As String = "^"
    Private Const FORMATOGIORNO As String = "00", FORMATOANNO As String = "0000", SEPARATOREDATA As String = "/", INTERVALLOGIORNI As String = "d"
    Private Const ARCHIVIORATEI As String = PIANO_CONTI, CAMPOCHIAVE As String = DOC_DOCNUM, CAMPODATAREG As String = DOC_DATAREG
    Private Const CAMPODATADOC As String = DOC_DATADOC, CAMPOTIPODOC As String = DOC_CAUS
    ''' <summary>Counter after the two-character prefix of an accrual key: five digits, starting at 1.</summary>
    Private Const FRMT14 As String = "00000", CHIAVEINIZIALE As String = "00001"
    Private Const CAMPONUMDOC As String = "CAMPONUMDOC", CAMPOEVIDENZA As String = "CAMPOEVIDENZA", CAMPOCODICE As String = "CAMPOCODICE"
    Private Const CAMPOIMPONIBILE As String = "CAMPOIMPONIBILE", CAMPOIMPOSTA As String = "CAMPOIMPOSTA", CAMPORATEO As String = "CAMPORATEO"
    Private Const CAMPODATAREGRIGA As String = "CAMPODATAREGRIGA", CAMPODATADOCRIGA As String = "CAMPODATADOCRIGA"
End Class
End Namespace
