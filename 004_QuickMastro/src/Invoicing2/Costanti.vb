''' <summary>Shared constants of the code-search dialogs (CodeDialogs.GridSelectionForm) that callers name as Costanti.</summary>
Partial Public Module Costanti
    ' Status flag of a plain search (the dialog's default status).
    Public Const RICERCA_STANDARD As String = ""
    ' Text put before the code and between code and description in the dialog's status line.
    Public Const codice_interno_parziale As String = "Codice: "
    Public Const des As String = " - "
    ' Section code of the debit side (the one the dialog tests; the credit side passes GetString2(46)).
    Public ReadOnly Property CODICE_SEZIONE_DARE As String
        Get
            Return Resources2.StringTable.GetString2(64)
        End Get
    End Property
    ' What the dialog returns when it is left without a pick (Escape): the same value it sets.
    Public ReadOnly Property NO_DATA_FOUND_OR_MANY_VALUE_FOUND As String
        Get
            Return Resources2.StringTable.GetString2(8578)
        End Get
    End Property
End Module
