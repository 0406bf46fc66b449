' Supplies the texts, field names, query fragments and archive names that DocumentTemplateForm
' reads, as nested classes and fields of the partial class. Most values are looked up in
' Resources2.StringTable.GetString2 by index, and the rest are literal constants. Several indexes
' recur, so different names can hold one value. Where an index matches one used elsewhere, the
' form is tied to that same resource entry.
Namespace LayoutEditor
Partial Class DocumentTemplateForm
    ' Names this form reads that the first commit declares nowhere. Where the twin screen
    ' (DocumentLayout.PrintLayoutForm) reads the same thing, the value is the one it reads there;
    ' the other texts are unknown, so each holds its own name.
    Private Class resxDataBase
        ''' <summary>
        ''' These Shared ReadOnly fields are read from the string table once for the whole run,
        ''' before first use. Some share an entry and so always hold equal text:
        ''' StrBaseSheetFattureProf and StrBaseSheetServiziProf (176178), StrBaseSheetMain and
        ''' SelectLayout (54278), StrProgramName and LNG_APPLICATION_TITLE (1720), and
        ''' StrExportDiValoriError and LNG_STRING_MSG_BOX_DATA_LAYOUT_HAS_BEEN_RESET (108348).
        ''' </summary>
        Public Shared ReadOnly StrHelpSettaggi As String = Resources2.StringTable.GetString2(181336),
            StrHelpProgramName As String = Resources2.StringTable.GetString2(174976),
            StrRemoveLogo As String = Resources2.StringTable.GetString2(174068),
            StrRemoveLogoOK As String = Resources2.StringTable.GetString2(174144),
            StrProgramName As String = Resources2.StringTable.GetString2(1720),
            StrExportDiValoriError As String = Resources2.StringTable.GetString2(108348),
            StrRemoveBackGrDesign As String = Resources2.StringTable.GetString2(175424),
            StrRemoveBackGrDesignOK As String = Resources2.StringTable.GetString2(175508),
            StrErrorProgramName As String = Resources2.StringTable.GetString2(2244),
            StrSetOK As String = Resources2.StringTable.GetString2(76800),
            StrNoBackGround As String = Resources2.StringTable.GetString2(175638),
            StrOnlyRegistrazione As String = Resources2.StringTable.GetString2(176458),
            StrFileTypeCSV As String = Resources2.StringTable.GetString2(175004),
            StrExportDiValori As String = Resources2.StringTable.GetString2(175044),
            StrBaseSheetMain As String = Resources2.StringTable.GetString2(54278),
            StrBaseSheetComm1 As String = Resources2.StringTable.GetString2(176904),
            StrBaseSheetComm1TMP As String = Resources2.StringTable.GetString2(176948),
            StrBaseSheetComm2 As String = Resources2.StringTable.GetString2(177008),
            StrBaseSheetComm2TMP As String = Resources2.StringTable.GetString2(177052),
            StrBaseSheetComm3 As String = Resources2.StringTable.GetString2(177112),
            StrBaseSheetComm3TMP As String = Resources2.StringTable.GetString2(177156),
            StrBaseSheetComm4 As String = Resources2.StringTable.GetString2(177216),
            StrBaseSheetComm4TMP As String = Resources2.StringTable.GetString2(177260),
            StrBaseSheetRICEVUTE As String = Resources2.StringTable.GetString2(182014),
            StrBaseSheetRICEVUTEPROF As String = Resources2.StringTable.GetString2(175948),
            StrBaseSheetNOTULE As String = Resources2.StringTable.GetString2(176014),
            StrBaseSheetNOTULEPROF As String = Resources2.StringTable.GetString2(176064),
            StrBaseSheetFatture As String = Resources2.StringTable.GetString2(176130),
            StrBaseSheetFattureProf As String = Resources2.StringTable.GetString2(176178),
            StrBaseSheetServizi As String = Resources2.StringTable.GetString2(182064),
            StrBaseSheetServiziProf As String = Resources2.StringTable.GetString2(176178),
            StrBaseSheetREGISTRAZIONE As String = Resources2.StringTable.GetString2(176370),
            StrBaseSheetREGISTRAZIONETMP As String = Resources2.StringTable.GetString2(176406),
            StrBaseSheetContratto As String = Resources2.StringTable.GetString2(176642),
            StrBaseSheetContrattoEmpty As String = Resources2.StringTable.GetString2(176676),
            StrBaseSheetAllegato1 As String = Resources2.StringTable.GetString2(176728),
            StrBaseSheetAllegato1Empty As String = Resources2.StringTable.GetString2(176764),
            StrBaseSheetAllegato2 As String = Resources2.StringTable.GetString2(176816),
            StrBaseSheetAllegato2Empty As String = Resources2.StringTable.GetString2(176852)
        ''' <summary>
        ''' As a Const it is fixed at compile time and equals its own identifier, so it cannot come
        ''' from the string table like the fields above.
        ''' </summary>
        Public Const StrBaseExpoGraficaCSV As String = "StrBaseExpoGraficaCSV"
    End Class
    ' Company-record field names (LoadHeaderFields reads the fields PrintLayoutForm.LoadHeaderFields reads, in the same order).
    Private Const CLN As String = ""
    ''' <summary>
    ''' CLN is an empty constant, separate from this nested class CLN_ that holds the names.
    ''' Changing an index here changes which company field is read, and nothing checks at compile
    ''' time that the entry names a real field.
    ''' </summary>
    Private Class CLN_
        ''' <summary>
        ''' All ten names are Shared, so they are looked up together the first time any one of them
        ''' is used.
        ''' </summary>
        Public Shared ReadOnly TITOLO As String = Resources2.StringTable.GetString2(79050), COD_FISCALE As String = Resources2.StringTable.GetString2(174250),
            NOME As String = Resources2.StringTable.GetString2(104096), CITTA As String = Resources2.StringTable.GetString2(104104),
            INDIRIZZO As String = Resources2.StringTable.GetString2(174268), CAP As String = Resources2.StringTable.GetString2(104112),
            FAX As String = Resources2.StringTable.GetString2(104080), TEL_UFFICIO As String = Resources2.StringTable.GetString2(104088),
            EMAIL As String = Resources2.StringTable.GetString2(174328), PART_IVA As String = Resources2.StringTable.GetString2(174336)
    End Class
    ' Layout table: the preview's layout number is the field PrintLayoutForm's preview reads; an empty table gives its default.
    Private Const LYI As String = "", dBase As String = "dBase"
    Private Class LYI_
        ''' <summary>
        ''' Uses entry 29616, the same entry InvoiceForm.LoadPendingDocuments reads as the
        ''' document-number field, so both resolve to one name.
        ''' </summary>
        Public Shared ReadOnly KEY_CHIAVE_EXT1 As String = Resources2.StringTable.GetString2(29616)
        Public Const CHIAVE_INT As String = "CHIAVE_INT"
    End Class
    ''' <summary>
    ''' Only SelNameFields ends with a space, and StrFrom and StrWhere have none, so br must go on
    ''' both sides of them: "SELECT " &amp; "A" &amp; StrComa &amp; "B" &amp; br &amp; StrFrom &amp;
    ''' br &amp; "T" gives "SELECT A,B FROM T".
    ''' </summary>
    Private Const br As String = " ", SelNameFields As String = "SELECT ", StrComa As String = ",", StrFrom As String = "FROM", StrWhere As String = "WHERE"
    ''' <summary>
    ''' Unlike the Shared fields in the nested classes, these instance ReadOnly fields are read
    ''' again for every DocumentTemplateForm that is created.
    ''' </summary>
    Private ReadOnly PathDefault As String = Resources2.StringTable.GetString2(175884), SelectLayout As String = Resources2.StringTable.GetString2(54278)
    Private ReadOnly PathNotFound As String = Resources2.StringTable.GetString2(175618)
    ' Layout reset: title, archive names and the done message as PrintLayoutForm's reset has them; the other
    ' archive names are unknown, so each holds its own name.
    Private ReadOnly LNG_APPLICATION_TITLE As String = Resources2.StringTable.GetString2(1720), DATABASE_DELETED As String = Resources2.StringTable.GetString2(177556),
        DATABASE_LAYOUT As String = Resources2.StringTable.GetString2(177568), LNG_STRING_MSG_BOX_DATA_LAYOUT_HAS_BEEN_RESET As String = Resources2.StringTable.GetString2(108348)
    ''' <summary>
    ''' Being Const, these cannot be resource lookups. Each archive name here equals its identifier,
    ''' unlike DATABASE_DELETED and DATABASE_LAYOUT above, which are read from the string table for
    ''' each instance.
    ''' </summary>
    Private Const DATABASE_LAYOUT2 As String = "DATABASE_LAYOUT2", DATABASE_LAYOUT3 As String = "DATABASE_LAYOUT3",
        DATABASE_LAYOUT_EmptyDB As String = "DATABASE_LAYOUT_EmptyDB", DATABASE_TEMP As String = "DATABASE_TEMP", DATABASE_SERVIZI As String = "DATABASE_SERVIZI",
        STRING_SPACE_FIELD As String = "R", STRING_SPACE_FIELD2 As String = "B"
    ' Image dialogs: PrintLayoutForm's logo and background dialogs use these texts.
    Private Const LNG_STRING_BMPFILTER As String = "Immagini (*.JPG;*.GIF;*.PNG)|*.JPG;*.GIF;*.PNG", LNG_STRING_MSG_BOX_DATA_LOGO_SELECT_IMAGE As String = "Selezionare il logo",
        LNG_STRING_MSG_BOX_DATA_BACKGROUND_SELECT_IMAGE As String = "Selezionare la immagine da utilizzare come sfondo",
        LNG_STRING_MSG_BOX_DATA_IMPORT_BACKGROUND As String = "L'immagine sarà automaticamente ridimensionata nel seguente intervallo: 750x250 px."
End Class
End Namespace
