' Fills the shared path fields of SessionState.AppState in one pass. rll_setfile reads the company
' folder once, then, for each name in TablePathFields, uses reflection to find the AppState field
' of that name and stores the folder, the name and ".dbf" in it. Paths are built from whatever
' ClientCode, ClientRegion and SpacerTwenty hold at the time. It must therefore run after those
' are set and again whenever they change, or tables opened later see the old paths.
Namespace FileServices
''' <summary>
''' The program's table paths (FileServices.FileSetup, missing from the first commit). rll_setfile
''' sets each AppState table path that Data.BatchRunner opens to the company's data folder
''' (ClientCode + ClientRegion + SpacerTwenty, as the program builds paths elsewhere) plus the
''' table name. The first commit does not name the files, so each table is named after its field.
''' </summary>
Public Module FileSetup
    ''' <summary>
    ''' Each entry must be the exact name of a Shared String field of AppState, and the same string
    ''' also becomes the file name, so "Fatture" yields folder &amp; "Fatture.dbf".
    ''' </summary>
    Private ReadOnly TablePathFields As String() = {
        "CliPagamesLockFile", "CodiceViaggi", "DatabasePath", "DdtHeaderTableName", "DocComFiltrati", "Fatture" _
        , "FattureDaCrm", "FattureTicket", "FirstFileName", "FirstTablePath", "IncassiLockFile", "MastriniLockFile" _
        , "MovementBodyTableName", "NextNumeroLockFile", "PrimaryTablePath", "ProgressivoGestCassaLockFile", "QuaternaryScanSource", "QuaternaryTablePath" _
        , "QuinaryScanSource", "QuinaryTablePath", "ReportAmountColumn", "ReportBranchColumn", "ReportCategoryColumn", "ReportCodeColumn" _
        , "ReportDateColumn", "ReportDestinationText", "ReportExtraColumnA", "ReportExtraColumnAA", "ReportExtraColumnAB", "ReportExtraColumnAC" _
        , "ReportExtraColumnAD", "ReportExtraColumnAE", "ReportExtraColumnAF", "ReportExtraColumnAG", "ReportExtraColumnAH", "ReportExtraColumnAI" _
        , "ReportExtraColumnAJ", "ReportExtraColumnAK", "ReportExtraColumnAL", "ReportExtraColumnAM", "ReportExtraColumnAN", "ReportExtraColumnAO" _
        , "ReportExtraColumnAP", "ReportExtraColumnAR", "ReportExtraColumnAS", "ReportExtraColumnAT", "ReportExtraColumnAU", "ReportExtraColumnAV" _
        , "ReportExtraColumnAW", "ReportExtraColumnAX", "ReportExtraColumnAY", "ReportExtraColumnAZ", "ReportExtraColumnB", "ReportExtraColumnBA" _
        , "ReportExtraColumnBB", "ReportExtraColumnBC", "ReportExtraColumnBD", "ReportExtraColumnBE", "ReportExtraColumnBF", "ReportExtraColumnBG" _
        , "ReportExtraColumnBH", "ReportExtraColumnBI", "ReportExtraColumnBJ", "ReportExtraColumnC", "ReportExtraColumnD", "ReportExtraColumnF" _
        , "ReportExtraColumnG", "ReportExtraColumnH", "ReportExtraColumnK", "ReportExtraColumnL", "ReportExtraColumnM", "ReportExtraColumnN" _
        , "ReportExtraColumnO", "ReportExtraColumnP", "ReportExtraColumnQ", "ReportExtraColumnR", "ReportExtraColumnS", "ReportExtraColumnU" _
        , "ReportExtraColumnV", "ReportExtraColumnW", "ReportExtraColumnX", "ReportFilterText", "ReportIdColumn", "ReportKeyColumn" _
        , "ReportNameColumn", "ReportNoteColumn", "ReportOutputText", "ReportOwnerColumn", "ReportQuantityColumn", "ReportRegionColumn" _
        , "ReportSectionColumn", "ReportSequenceColumn", "ReportSortText", "ReportSourceTable", "ReportTertiaryTable", "ReportTextColumn" _
        , "ReportTypeColumn", "ReportValueColumn", "SecondFileName", "SecondTablePath", "SecondaryScanSource", "SecondaryTablePath" _
        , "SenaryScanSource", "SkuHeaderTableName", "StatusLockFile", "TabSerieLockFile", "TertiaryScanSource", "TertiaryTablePath" _
        , "ThirdTablePath", "ReportExtraColumnAQ", "ReportExtraColumnT", "ReportExtraColumnY" _
        , "CountryName", "EmailAddress", "FaxNumber", "PhoneNumber", "ReportStatusColumn", "ReportSummaryText", "StateName"}

    Public Sub rll_setfile()
        ' The three parts are joined with no separator added, so any path separator must already
        ' be inside these values.
        Dim folder As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty
        For Each name As String In TablePathFields
            ' GetField finds only public fields: a name missing from AppState gives Nothing and
            ' SetValue then throws NullReferenceException. Passing Nothing as the target works
            ' only because the fields are Shared.
            GetType(SessionState.AppState).GetField(name).SetValue(Nothing, folder & name & ".dbf")
        Next
    End Sub
End Module
End Namespace
