Namespace ArticleCostEntry
    ' Constants of the article form, declared nowhere in the first commit (written from their uses): the
    ' bill-of-materials table's field names, message texts and titles, and the type prefixes and markers.
    ' Their text is unknown, so each holds its own name (as QuickMastro.ModConstant does).
    Partial Friend Class ArticleEntryForm
        Private Const F_cod_dist As String = "F_cod_dist", F_cod_prog As String = "F_cod_prog", F_ml01 As String = "F_ml01"
        Private Const F_prezzo_listino01 As String = "F_prezzo_listino01", F_codiva As String = "F_codiva", F_codres As String = "F_codres"
        Private Const F_modalita_pagamento As String = "F_modalita_pagamento", F_commessa01 As String = "F_commessa01"
        Private Const F_codice_alternativo_fornitore As String = "F_codice_alternativo_fornitore", F_codice_alternativo_cliente As String = "F_codice_alternativo_cliente"
        Private Const F_linea_stampa_bc As String = "F_linea_stampa_bc", F_clid As String = "F_clid", F_causale As String = "F_causale"
        Private Const F_peso_netto As String = "F_peso_netto", F_cod_cli As String = "F_cod_cli", F_final_size As String = "F_final_size"
        Private Const MSG400 As String = "MSG400", MSG401 As String = "MSG401", MSG402 As String = "MSG402", MSG403 As String = "MSG403"
        Private Const MSG404 As String = "MSG404", MSG445 As String = "MSG445", MSG446 As String = "MSG446"
        Private Const AVVISO As String = "AVVISO", AVVISO_2 As String = "AVVISO_2"
        Private Const INIT_BASI_DISTINTA As String = "INIT_BASI_DISTINTA", INIT_MATERIALI_CONSUMO As String = "INIT_MATERIALI_CONSUMO"
        Private Const INIT_TARIFFARIO As String = "INIT_TARIFFARIO", INIT_DEFAULT_FORNITORI As String = "INIT_DEFAULT_FORNITORI", INIT_ALIQUOTE As String = "INIT_ALIQUOTE"
    End Class
End Namespace
