Namespace AccountBalancing
''' <summary>
''' Names BalanceProcessor uses that the first commit lacks. Field names and the open mode hold
''' their own name (a table written through them keeps a field of that name); flags, options,
''' queries and the title have no known text and are placeholders naming the constant.
''' </summary>
Partial Module BalanceProcessor
    Private Const dbprinc As String = "dbprinc", strBoxTitle As String = "strBoxTitle"
    Private Const ordini_qtaissued As String = "ordini_qtaissued", ordini_qtanonass As String = "ordini_qtanonass"
    Private Const ordini_ultimonum As String = "ordini_ultimonum", ordini_desc As String = "ordini_desc", ordini_codvar As String = "ordini_codvar"
    Private Const ordini_articolo As String = "ordini_articolo", ordini_flgrif As String = "ordini_flgrif", articolo_codice As String = "articolo_codice"
    ''' <summary>Field name prefix of the ten stock slots (magstock0 to magstock9).</summary>
    Private Const magstock As String = "magstock"
    Private Const gc_done As String = "gc_done", gc_blancocontr As String = "gc_blancocontr", gc_blanco As String = "gc_blanco", gc_unitamisura As String = "gc_unitamisura"
    Private Const VglOption1 As String = "VglOption1", VglOption03 As String = "VglOption03", query_vgl5 As String = "query_vgl5", query_vgl5b As String = "query_vgl5b"
End Module
End Namespace
