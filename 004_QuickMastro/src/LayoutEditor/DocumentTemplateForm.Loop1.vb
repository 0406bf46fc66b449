Namespace LayoutEditor
Partial Class DocumentTemplateForm
    ' Names this form reads that the first commit declares nowhere. Where the twin screen
    ' (DocumentLayout.PrintLayoutForm) reads the same thing, the value is the one it reads there;
    ' the other texts are unknown, so each holds its own name.
    Private Class resxDataBase
        Public Shared ReadOnly StrHelpSettaggi As String = Resources2.StringTable.GetString2(181336), StrHelpProgramName As String = Resources2.StringTable.GetString2(174976)
        Public Const StrBaseExpoGraficaCSV As String = "StrBaseExpoGraficaCSV"
        Public Const StrBaseSheetAllegato1 As String = "StrBaseSheetAllegato1"
        Public Const StrBaseSheetAllegato1Empty As String = "StrBaseSheetAllegato1Empty"
        Public Const StrBaseSheetAllegato2 As String = "StrBaseSheetAllegato2"
        Public Const StrBaseSheetAllegato2Empty As String = "StrBaseSheetAllegato2Empty"
        Public Const StrBaseSheetComm1 As String = "StrBaseSheetComm1"
        Public Const StrBaseSheetComm1TMP As String = "StrBaseSheetComm1TMP"
        Public Const StrBaseSheetComm2 As String = "StrBaseSheetComm2"
        Public Const StrBaseSheetComm2TMP As String = "StrBaseSheetComm2TMP"
        Public Const StrBaseSheetComm3 As String = "StrBaseSheetComm3"
        Public Const StrBaseSheetComm3TMP As String = "StrBaseSheetComm3TMP"
        Public Const StrBaseSheetComm4 As String = "StrBaseSheetComm4"
        Public Const StrBaseSheetComm4TMP As String = "StrBaseSheetComm4TMP"
        Public Const StrBaseSheetContratto As String = "StrBaseSheetContratto"
        Public Const StrBaseSheetContrattoEmpty As String = "StrBaseSheetContrattoEmpty"
        Public Const StrBaseSheetFatture As String = "StrBaseSheetFatture"
        Public Const StrBaseSheetFattureProf As String = "StrBaseSheetFattureProf"
        Public Const StrBaseSheetMain As String = "StrBaseSheetMain"
        Public Const StrBaseSheetNOTULE As String = "StrBaseSheetNOTULE"
        Public Const StrBaseSheetNOTULEPROF As String = "StrBaseSheetNOTULEPROF"
        Public Const StrBaseSheetREGISTRAZIONE As String = "StrBaseSheetREGISTRAZIONE"
        Public Const StrBaseSheetREGISTRAZIONETMP As String = "StrBaseSheetREGISTRAZIONETMP"
        Public Const StrBaseSheetRICEVUTE As String = "StrBaseSheetRICEVUTE"
        Public Const StrBaseSheetRICEVUTEPROF As String = "StrBaseSheetRICEVUTEPROF"
        Public Const StrBaseSheetServizi As String = "StrBaseSheetServizi"
        Public Const StrBaseSheetServiziProf As String = "StrBaseSheetServiziProf"
        Public Const StrErrorProgramName As String = "StrErrorProgramName"
        Public Const StrExportDiValori As String = "StrExportDiValori"
        Public Const StrExportDiValoriError As String = "StrExportDiValoriError"
        Public Const StrFileTypeCSV As String = "StrFileTypeCSV"
        Public Const StrNoBackGround As String = "StrNoBackGround"
        Public Const StrOnlyRegistrazione As String = "StrOnlyRegistrazione"
        Public Const StrProgramName As String = "StrProgramName"
        Public Const StrRemoveBackGrDesign As String = "StrRemoveBackGrDesign"
        Public Const StrRemoveBackGrDesignOK As String = "StrRemoveBackGrDesignOK"
        Public Const StrRemoveLogo As String = "StrRemoveLogo"
        Public Const StrRemoveLogoOK As String = "StrRemoveLogoOK"
        Public Const StrSetOK As String = "StrSetOK"
    End Class
    ' Company-record field names (LoadHeaderFields reads the fields PrintLayoutForm.LoadHeaderFields reads, in the same order).
    Private Const CLN As String = ""
    Private Class CLN_
        Public Shared ReadOnly TITOLO As String = Resources2.StringTable.GetString2(79050), COD_FISCALE As String = Resources2.StringTable.GetString2(174250),
            NOME As String = Resources2.StringTable.GetString2(104096), CITTA As String = Resources2.StringTable.GetString2(104104),
            INDIRIZZO As String = Resources2.StringTable.GetString2(174268), CAP As String = Resources2.StringTable.GetString2(104112),
            FAX As String = Resources2.StringTable.GetString2(104080), TEL_UFFICIO As String = Resources2.StringTable.GetString2(104088),
            EMAIL As String = Resources2.StringTable.GetString2(174328), PART_IVA As String = Resources2.StringTable.GetString2(174336)
    End Class
    ' Layout table: the preview's layout number is the field PrintLayoutForm's preview reads; an empty table gives its default.
    Private Const LYI As String = "", dBase As String = "dBase"
    Private Class LYI_
        Public Shared ReadOnly KEY_CHIAVE_EXT1 As String = Resources2.StringTable.GetString2(29616)
        Public Const CHIAVE_INT As String = "CHIAVE_INT"
    End Class
    Private Const br As String = " ", SelNameFields As String = "SELECT ", StrComa As String = ",", StrFrom As String = "FROM", StrWhere As String = "WHERE"
    Private ReadOnly PathDefault As String = Resources2.StringTable.GetString2(175884), SelectLayout As String = Resources2.StringTable.GetString2(54278)
    Private Const PathNotFound As String = "PathNotFound"
    ' Layout reset: title, archive names and the done message as PrintLayoutForm's reset has them; the other
    ' archive names are unknown, so each holds its own name.
    Private ReadOnly LNG_APPLICATION_TITLE As String = Resources2.StringTable.GetString2(1720), DATABASE_DELETED As String = Resources2.StringTable.GetString2(177556),
        DATABASE_LAYOUT As String = Resources2.StringTable.GetString2(177568), LNG_STRING_MSG_BOX_DATA_LAYOUT_HAS_BEEN_RESET As String = Resources2.StringTable.GetString2(108348)
    Private Const DATABASE_LAYOUT2 As String = "DATABASE_LAYOUT2", DATABASE_LAYOUT3 As String = "DATABASE_LAYOUT3",
        DATABASE_LAYOUT_EmptyDB As String = "DATABASE_LAYOUT_EmptyDB", DATABASE_TEMP As String = "DATABASE_TEMP", DATABASE_SERVIZI As String = "DATABASE_SERVIZI",
        STRING_SPACE_FIELD As String = "R", STRING_SPACE_FIELD2 As String = "B"
    ' Image dialogs: PrintLayoutForm's logo and background dialogs use these texts.
    Private Const LNG_STRING_BMPFILTER As String = "Immagini (*.JPG;*.GIF;*.PNG)|*.JPG;*.GIF;*.PNG", LNG_STRING_MSG_BOX_DATA_LOGO_SELECT_IMAGE As String = "Selezionare il logo",
        LNG_STRING_MSG_BOX_DATA_BACKGROUND_SELECT_IMAGE As String = "Selezionare la immagine da utilizzare come sfondo",
        LNG_STRING_MSG_BOX_DATA_IMPORT_BACKGROUND As String = "L'immagine sarà automaticamente ridimensionata nel seguente intervallo: 750x250 px."
End Class
End Namespace
