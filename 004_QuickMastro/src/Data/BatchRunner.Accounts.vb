Namespace Data
Partial Module BatchRunner
    ''' <summary>Work area of the detail table RunAuxiliaryBatch opens.</summary>
    Public DetailArea As Short

    ' Field names AccountSelection2 reads through BatchRunner: the same fields other account screens
    ' (AccountLookup, AccountFilterForms) read by key. Mastri table (OpenReportOutputTextTable):
    Public ReadOnly CampoMastroCodice As String = Resources2.StringTable.GetString2(79034)
    Public ReadOnly CampoMastroDescrizione As String = Resources2.StringTable.GetString2(79042)
    Public ReadOnly CampoMastroTipo As String = Resources2.StringTable.GetString2(79050)
    ' Accounts table (OpenReportTertiaryTable): code, description, type, the two values and the four
    ' balance amounts (debit, credit, opening, matched).
    Public ReadOnly CampoClienteCodice As String = Resources2.StringTable.GetString2(127532)
    Public ReadOnly CampoClienteDescrizione As String = Resources2.StringTable.GetString2(44606)
    Public ReadOnly CampoClienteMastro As String = Resources2.StringTable.GetString2(127542)
    Public ReadOnly CampoClienteValore1 As String = Resources2.StringTable.GetString2(127594)
    Public ReadOnly CampoClienteValore2 As String = Resources2.StringTable.GetString2(127614)
    Public ReadOnly CampoImporto1 As String = Resources2.StringTable.GetString2(127554)
    Public ReadOnly CampoImporto2 As String = Resources2.StringTable.GetString2(127564)
    Public ReadOnly CampoImporto3 As String = Resources2.StringTable.GetString2(127574)
    Public ReadOnly CampoImporto4 As String = Resources2.StringTable.GetString2(127584)
    ' Customer/supplier details (RunOrderedPageBatch): reference and VAT number as read elsewhere;
    ' the fields no other screen reads hold their own name.
    Public ReadOnly CampoCodiceC2 As String = Resources2.StringTable.GetString2(31566)
    Public ReadOnly CampoPartitaIva As String = Resources2.StringTable.GetString2(31600)
    Public Const CampoCodicePartita As String = "CampoCodicePartita", CampoRecapitoElettronico As String = "CampoRecapitoElettronico"
    ' Group table (RunSecondaryIndexedBatch).
    Public Const CampoGruppo As String = "CampoGruppo"

    ''' <summary>Opens the detail table (of its own name, as the openers of BatchRunner.Openers.vb) into DetailArea.</summary>
    Public Function RunAuxiliaryBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        DetailArea = CShort(OpenNamedTable("RunAuxiliaryBatch", mode, askUser))
        Return DetailArea > 0
    End Function

    ' Openers of the deferred-VAT screen (AccountEntry) that leave their table selected, as those of
    ' BatchRunner.Openers.vb.
    Public Function OpenJournalTable(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenJournalTable", mode, askUser) > 0
    End Function
    Public Function OpenDocumentArchive(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("OpenDocumentArchive", mode, askUser) > 0
    End Function
    Public Function ResetBatch(Optional mode As String = "", Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable("ResetBatch", mode, askUser) > 0
    End Function
    ''' <summary>Opens the company table of the given name (e.g. CONTIT) for reading.</summary>
    Public Function TryOpenTable(tableName As String, Optional askUser As Boolean = True) As Boolean
        Return OpenNamedTable(tableName, "", askUser) > 0
    End Function
End Module
End Namespace
