' Declares a large set of process-wide session variables as fields of the AppState module. There
' are no methods, so data moves only when one piece of code assigns a field and another reads it
' later. The compiler merges every Partial Module AppState in SessionState into one module, so
' each name here must be unique across all its parts, and code that imports SessionState can use
' the fields without the module name. Module fields are shared: one copy lives for the whole
' process and is visible to every form and thread, and nothing here orders or synchronizes the
' writes. Unless a declaration gives an initializer, each field starts at its type's default:
' Nothing for String, Object and array slots, False for Boolean, 0 for Integer and Double.
Namespace SessionState
    ' Fields the program reads and writes on AppState beyond those declared in AppState.vb,
    ' each with the type its uses show (Object where the uses mix types).
    Partial Module AppState
        ''' <summary>
        ''' The bound 500 is the highest index, so the array has 501 slots, 0 through 500, each
        ''' Nothing until set. Index 501 or -1 throws IndexOutOfRangeException. The array is created
        ''' before the module's first use and keeps its size unless some code runs ReDim on it;
        ''' ReDim without Preserve also clears every slot.
        ''' </summary>
        Public ColumnUnits(500) As String
        ''' <summary>
        ''' Same bound as ColumnUnits, so any index from 0 to 500 is valid in both. Every slot is a
        ''' String, so comparing two entries with = or &lt; compares text rather than dates: "10/01"
        ''' sorts before "9/01" because "1" comes before "9".
        ''' </summary>
        Public DateList(500) As String
        ''' <summary>
        ''' In a VB declaration with several names, the As clause at the end types every name on the
        ''' line, so moving a name to another line gives it that line's type. These Strings start as
        ''' Nothing. VB's = treats Nothing like "", so If CompanyName = "" is True before any
        ''' assignment, but a member call such as CompanyName.Length or CompanyName.Trim() throws
        ''' NullReferenceException until something assigns it.
        ''' </summary>
        Public AccountCategory, AccountCode3, AccountCode4, AccountingDate, AccountKind, AccountPrefix1, AccountPrefix2, AccountPrefix3, ProgressiveNumberFormat, CounterFormat, FormatUscitaValue, _FORMATDATAESTESA As String
        Public AccountPrefix4, AccountPrefix5, AccountPrefix6, AccountPrefix7, AccountPrefix8, AccountRegistryCode, AccountTypeFilter, ActiveCompanyFlag As String
        Public ActiveSection, AddressFilter, AGmoBTwhZVJ, AliasFilter, AmountFilter, AnalisiEsercizioStr, APPSTOCK, aqCoBCO51nI As String
        Public AqloBwd4WrS, ArchiveBaseName, ArchiveCode, ArchiveFolderName, ArchiveFolderText, ArchivePrefix, ArchiveTablePath, ArchiveYear As String
        Public ARTXLSX, AslFilter, AuditTablePath, AuxiliaryCode, BaseFolder, BookListToUse, ButtonDetachText, ButtonIndexText As String
        Public ButtonNextText, ButtonOpenText, ButtonPreviewText, ButtonRelinkText, CatalogPrefix, CategoriaConto, CeilingFilter, CenturyPrefix As String
        ''' <summary>
        ''' Numbered names such as Choice1 to Choice8 are separate fields, not an array. Code cannot
        ''' loop over them by index, and a ninth would need its own declaration.
        ''' </summary>
        Public CercaCodice, CheckDigits, Choice1, Choice2, Choice3, Choice4, Choice5, Choice6 As String
        Public Choice7, Choice8, City, ClassFilter, ClientFileName, ClientType3, ClientType4, CliPagamesLockFile As String
        Public cM0oB35x5sC, cod_Piva_Searched, CodePrefix, CodePrefix1, CodePrefix2, CodePrefix3, CodePrefix4, CodePrefix5 As String
        Public CodePrefix6, CodePrefix7, CodePrefix8, CodeType1, CodeType2, CodeType3, CodeType4, CodeType5 As String
        Public CodeType6, CodeType7, CodeType8, CODICE_SIAE, CodiceContoGen, CodiceGruppo, CodiceMastro, CodiceSottoconto As String
        ''' <summary>
        ''' Column1 to Column8 have no link to the ColumnUnits array above. Writing Column3 changes
        ''' nothing in ColumnUnits(3), and the reverse also holds.
        ''' </summary>
        Public Column1, Column2, Column3, Column4, Column5, Column6, Column7, Column8 As String
        Public CommercialCode, CommercialDescription, CompanyFolderPrefix, CompanyName, CompanyNameFilter, CompanyPostalCity, ConfigFolderText, CONTOTERZ As String
        Public CurrentAccount, CurrentAccountType, CurrentActivity, CurrentAddress, CurrentAliquota, CurrentAmount, CurrentAssociateCode, CurrentBankStart As String
        Public CurrentBorderQty, CurrentBrand, CurrentCatalog, CurrentCategory, CurrentCity, CurrentCountry, CurrentCountryCode, CurrentDate As String
        Public CurrentDebit, CurrentDocumentType, CurrentEmail, CurrentExtra5, CurrentExtra6, CurrentExtraQuantity, CurrentFamily, CurrentField As String
        Public CurrentField12, CurrentField18, CurrentField21, CurrentField22, CurrentField5, CurrentField6, CurrentFilter, CurrentFiscalCode As String
        Public CurrentFlexType, CurrentGroup, CurrentGroupType, CurrentInternalCode, CurrentKind, CurrentLiveText, CurrentMeasure, CurrentNote As String
        Public CurrentPassword, CurrentPhone, CurrentProductCode, CurrentProtocol, CurrentProvince, CurrentQuantity, CurrentRate, CurrentScanText As String
        Public CurrentSearchText, CurrentSeason, CurrentService, CurrentSupplier, CurrentTaxCode, CurrentTaxId, CurrentTextBody, CurrentVatNumber As String
        Public CurrentVatRate, CurrentYearText, CurrentZipCode, CustomerAddress, CustomerCity, CustomerLocality, CustomerProvince, CustomerRecipientCode As String
        Public CustomerTaxCode, CustomerVatNumber, DatabasePath, DataScadenza, DdtFilePrefix4, DdtHeaderTableName, DeductibleRateText As String
        Public DefaultFlag, DefaultLedger3, DefaultLedger4, DefaultRate, DefaultRateCode, DefaultRateText, DefaultRegister, DefaultSide As String
        Public DeletedDatabasePath, DeliveryMode, DescriptionCaption, DescriptionColumn, DescriptionsFolderName, DescriptionsTablePath, descriptionVatCode, Descrizione1 As String
        Public Descrizione2, Descrizione3, Descrizione4, Descrizione5, Descrizione6, Descrizione7, Descrizione8, DescrizioneContoGen As String
        Public DescrizioneGruppo, DescrizioneMastro, DescrizioneRiga, DescrizioneSottoconto, desk_Cap_Searched, desk_Ind_Searched, desk_Loc_Searched, desk_Naz_Searched As String
        Public desk_Prov_Searched, desk_Tel_Searched, DOCBROKER, DocumentFolder, DosArea, e4RoaQZDogj, EmailLogFolder, EntryMode As String
        Public EstimateCode, ExtraArchiveName, ExtraCodeFilter, ExtraFilter1, ExtraFilter2, ExtraFilter3, ExtraFilter4, ExtraFilter5 As String
        Public ExtraFilter6, ExtraFilter7, F1Option, F2Option, F3Option, F4Option, F9Option, FilePrefix As String
        Public FileSuffix, Filter1, Filter2, Filter3, Filter4, Filter5, Filter6, Filter7 As String
        Public Filter8, FilterArea1, FilterArea2, FilterArea3, FilterArea4, FilterArea5, FilterArea6, FilterArea7 As String
        Public FilterBarcode, FilterCity, FilterCode, FilterCompanyName, FilterField1, FilterField2, FilterField3, FilterField4 As String
        Public FilterField5, FilterField6, FilterField7, FilterFiscalCode, FilterIsoCode, FilterMask1, FilterMask2, FilterMask3 As String
        Public FilterMask4, FilterMask5, FilterMask6, FilterMask7, FilterPrefix, FilterShippingCode, FilterState, FilterValue1 As String
        Public FilterValue2, FilterValue3, FilterValue4, FilterValue5, FilterValue6, FilterValue7, FiltroDDT, FiltroDDTCliente As String
        Public FiltroFattura, FiltroFattura1, FiltroFatturaCliente, FiltroOrdine, FiltroSQL_1, FirstFileName, FirstTablePath, FiscalYear As String
        Public FiscalYearText, formapagamento, FormatoGeneralein, FormatoGeneraleout, FormResult, FourthCode, FourthModeText, FunctionMaskTemplate As String
        Public g5toa9tlI1X, gDivisaAcq, Giro_MEMO, HeaderText, HelpTableFile, IncassiLockFile, IndexPath, IndexTablePath As String
        Public Info5, IniTag, InizioAnnoIVA, KeyFind, l5woaOyPAUt, LastAccountType, LastActionCode, LedgerFilter1 As String
        Public LedgerFilter2, LedgerFilter3, LedgerFilter4, LedgerFilter5, LedgerFilter6, LedgerFilter7, LedgerFilter8, LedgerNature As String
        Public LedgerTablePath, ListMode, ll2oBaCphC0, LocalityFilter, LookupAccountFilter, LookupCaption, LookupField1, LookupField2 As String
        Public LookupField3, LookupField4, LookupField5, LookupField6, LookupField7, LookupField8, LookupFilter, LookupFilter1 As String
        ''' <summary>
        ''' Members of one numbered series do not always share a type. LookupFlag1 to LookupFlag7
        ''' are String, LookupFlag8 is Object and LookupFlag is Boolean. Likewise LookupType1 to
        ''' LookupType8 are String while LookupType is Object, so check each name's own declaration
        ''' before assigning to it.
        ''' </summary>
        Public LookupFilter2, LookupFilter3, LookupFilter4, LookupFilter5, LookupFilter6, LookupFilter7, LookupFilter8, LookupFlag1 As String
        Public LookupFlag2, LookupFlag3, LookupFlag4, LookupFlag5, LookupFlag6, LookupFlag7, LookupParam1, LookupParam2 As String
        Public LookupParam3, LookupSource, LookupType1, LookupType2, LookupType3, LookupType4, LookupType5, LookupType6 As String
        Public LookupType7, LookupType8, LunghMastro, LunghSottoconto, MAGUTIL, MaskType, MastriniLockFile, MastroClientiReg3 As String
        Public MastroClientiReg4, MastroFilter1, MastroFilter2, MastroFilter3, MastroFilter4, MastroFilter5, MastroFilter6, MastroFilter7 As String
        ''' <summary>
        ''' MastroParam1 is String while MastroParam2 to MastroParam8 are declared Object further
        ''' down. A value stored in MastroParam1 is converted to text on assignment, while the
        ''' others keep whatever type they are given.
        ''' </summary>
        Public MastroFilter8, MastroParam1, MCAMBIO_COD, MessageText18, MessageText31, MessageText44, MessageText56, MessageText57 As String
        Public MessageText71, MessageText72, MessageText75, MessageText83, MessageText99, MovementBodyTableName, MovementDescription, MovementNote As String
        Public MovementNumber, mpxoafpm0rq, mZERO0BLANCK, NextNumeroLockFile, NK4oaz7pf54, NoteCaption, NotesTableFile, NumeroDecimali As String
        Public OpzIVAEserc, OrderFilePrefix4, PaddingSn, Partita_IVA, PathSegmentD, PathSegmentE, PaymentTablePath As String
        Public PeriodDescription, PeriodStartText, PeriodSuffixText, PeriodYearText, PhoneFilter, PREFAGG, PREFEST, PREFFIS As String
        Public PreviousMessage, ProformaPathText, ProgramVersion, ProgrCli_Searched, ProgressivoGestCassaLockFile, ProvinceFilter, psTipoRegistro, pubConto_Annotazioni As String
        Public pubConto_AtNome, pubConto_BbAvere, pubConto_BbDare, pubConto_BbNuovo, pubConto_BbPartenza, PubConto_CCAvere, pubConto_CCDare, pubConto_CCPartenza As String
        Public pubConto_Cin, pubConto_ConoscenzaTerzi, pubConto_Descrizione, pubConto_Provincia, pubConto_SiglaProgetto, pubConto_Tipo, PuntoIva, PurchaseRegisterTitle As String
        Public QeroBnjgT5S, QuantityCaption, QuaternaryScanSource, QuinaryScanSource, QuotationCode, RateFilter, RatesTableName, ReceiptNote As String
        Public Register3Code, Register4Code, RegisterDate, RegisterMode, RegistrationLimitText, Regola1_RI, Regola3_CL, Regola3_CO As String
        Public Regola4_CL, Regola4_CO, ReportAccountColumn, ReportCode, ReportMessage, ReportSectionColumn, ReturnField1, ReturnField2 As String
        Public ReturnField3, ReturnField4, ReturnField5, ReturnField6, ReturnField7, ReturnField8, SalesNote As String
        Public SalesRegisterTitle, sBSMnuAlphaVisible, sBSMnuApriVisible, sBSMnuBreVisible, sBSMnuCodeVisible, sBSMnuDestroyVisible, sBSMnuDetailVisible, sBSMnuFindVisible As String
        Public sBSMnuVisVisible, sbWoBBKmDZE, SDRicVoceCap, SDRicVoceCodFisc, SDRicVoceDenom, SDRicVoceInd, SDRicVoceParIva, SDRicVoceTitleCiv As String
        Public SDRicVoceTitleEnd, SDRicVoceTitleRic, SearchField1, SearchField2, SearchField3, SearchField4, SearchField5, SearchField6 As String
        Public SearchField7, SearchField8, SearchFilter1, SearchFilter2, SearchFilter3, SearchFilter4, SearchFilter5, SearchFilter6 As String
        Public SearchFilter7, SearchFilter8, SearchFlag1, SearchFlag2, SearchFlag3, SearchFlag4, SearchFlag5, SearchFlag6 As String
        Public SearchFlag7, SearchFlag8, SearchTable1, SearchTable2, SearchTable3, SearchTable4, SearchTable5, SearchTable6 As String
        Public SearchTable7, SearchTable8, SearchText, SecondaryCode, SecondaryScanSource, SecondaryTablePath, SecondFileName, SecondTablePath As String
        Public SelectedClassification, SelectedColumn, SelectedExtraCode, SelectionResult, SenaryScanSource, SessionNote, ShortCaption, SkuHeaderTableName As String
        Public StatusBarSubTitle, StatusBarTitle, StatusLockFile, StrCodiceSql, strSqlToExecute, SummaryTablePath, TabSerieLockFile As String
        Public TabulationSetting, TaxCaption, TaxCodeFilter, TemplateConfigPath, TemplatePrefix, TertiaryScanSource, TestoFiltro, ThirdCode As String
        Public ThirdTablePath, Tipo_Aggr, TipoFattura, TipoMastriVb, TmpDirOUT, TransferNote, TravelArchiveName, txtMastroReg3 As String
        Public txtMastroReg4, Type_ContrNN, UnitCaption, uProMemo1, uProMemo2, uProMemo3, uProMemo4, uProMemo5 As String
        Public uProMemo6, uProMemo7, uProMemo8, vatcode1, VatNumberFilter, VatPeriodCode, VatPeriodicity, VatPeriodText As String
        Public VatRate, vstCodMaga, Where, Whr_Ana, Whr_RegEF, xVoceContoSpesaCodcIVA, YearText, YTCoBMIDsOQ As String
        ''' <summary>
        ''' Object fields hold any value and box value types. An Integer stored here stays an
        ''' Integer until something converts it. Using one in an expression or converting it
        ''' implicitly compiles only with Option Strict Off. A value of an unexpected type then
        ''' fails at run time with InvalidCastException rather than at compile time, and a member
        ''' call on an unassigned one throws NullReferenceException.
        ''' </summary>
        Public AccountFilter1, AccountFilter2, AccountFilter3, AccountFilter4, AccountFilter5, AccountFilter6, AccountFilter7 As Object
        Public AccountFilter8, AccountMarker, AccountTypeFilter1, AccountTypeFilter2, AccountTypeFilter3, AccountTypeFilter4, AccountTypeFilter5, AccountTypeFilter6 As Object
        Public AccountTypeFilter7, AccountTypeFilter8, ActionMode, ActivePeriodEnd, AgentCode, AgentName, AgentPrefix, AllowedType1 As Object
        Public AllowedType2, AllowedType3, AllowedType4, AllowedType5, AllowedType6, AllowedType7, AllowedType8, AlternatePeriodText As Object
        Public AmbientColor, AmountFormat, ArchiveVersion, AttachmentsPath, BackupFile, BalanceExportPath As Object
        ''' <summary>
        ''' This is the only String field in this file with an initializer. It starts as "" rather
        ''' than Nothing, so ANNO_PassaggioContabilita.Length is 0 and does not throw even before
        ''' any screen assigns it.
        ''' </summary>
        Public ANNO_PassaggioContabilita As String = ""
        Public BankPrefix, blnSmartClient, BranchCode, BranchName, Campo1, CHIAVE2RITORNATA, ClosingDateText As Object
        Public Codice1_2, Codice_Controllo_IVA, CodiceViaggi, CollectionStatus, ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader4 As Object
        Public ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8, CompanyAddress1, CompanyFiscalCode, CompanyLevel, CompanyPhone As Object
        Public ContractName, ContributionDescription3, ContributionDescription4, CostCenterName, CounterStart, cSTRuturaSelezionata As Object
        ' Each copy of the restore (ArchiveExtractor GestisciCartella) holds a slot; one slot, as its
        ' shared last-folder check needs.
        Public CopySemaphore As New System.Threading.Semaphore(1, 1)
        ''' <summary>
        ''' These Object fields, like the rest of the Object block, start as Nothing. Reading one
        ''' into a String yields Nothing, and reading one into an Integer through a late-bound
        ''' conversion yields 0.
        ''' </summary>
        Public CurrentFax, CurrentField3, CurrentFolder, CurrentPostalCode, CurrentPrice, CurrentServiceText, CurrentSize, CurrentSubService As Object
        Public CurrentTagCount, CurrentType, CurrentUserName, CustomerLedger3, CustomerLedger4, CustomerPrefix, DateFrom, DateTo As Object
        Public DefaultType, DeliveryNote, Descrizione_Classe, DESKGRID, DESKGRIDCONTO, DocComFiltrati, DocumentKind, DocumentMode As Object
        Public DocumentTotalText, DueDateStatus, EmailTableName, ExciseCode, ExportBaseName, ExportFilePath, ExtraField1, ExtraField2 As Object
        Public ExtraField3, ExtraField4, ExtraField5, ExtraField6, ExtraField7, ExtraField8, ExtraField9, Fatture As Object
        Public FattureDaCrm, FattureTicket, FilterCode1, FilterCode2, FilterCode3, FilterCode4, FilterCode5, FilterCode6 As Object
        Public FilterCode7, FilterCode8, FilterExtra, FilterGroup, FilterMode, FilterMode1, FilterMode2, FilterMode3 As Object
        Public FilterMode4, FilterMode5, FilterMode6, FilterMode7, FilterMode8, FilterSql, FilterSql2, FilterSql3 As Object
        Public FilterSql4, FilterSql5, FilterSql6, FilterSql7, FilterType, FILTROCONTO, FiltroDescrizione, FiltroSQL_2 As Object
        Public FiltroSQL_3, FiltroSQL_4, FiltroSQL_5, FiltroSQL_6, FiltroSQL_7, FiltroSQL_8, FinconMode, FiscalYearStart As Object
        Public FontName, FooterText, ForceRecalc, FORM_ALL_ANAGRAFICHE, FORMFILTER, FORMFILTERCONTO As Object
        Public FormWidth, FrameWidth, FromMenuValue, gCollaborazione, GoodsRevenueGroup, GridFullWidth, GroupFilter3, GroupFilter4 As Object
        Public GroupFilter5, GroupFilter6, GroupFilterEnd, GroupFilterStart, gsOrigine, InputBoxLength, InputBoxTextAlert, InputBoxTextBuono As Object
        Public InputBoxTextCli, InputBoxTextFtCosto, InputBoxTextFtLotti, InputBoxTextFtPurchase, InputBoxTextFtSalePrice, InputBoxTextPrev, IntrastatStatus, InvoiceStatus As Object
        ''' <summary>
        ''' IoSemaphore is an Object with no initializer, unlike CopySemaphore above. It holds
        ''' Nothing until some code assigns it, and a call such as WaitOne on it is late bound, so
        ''' it compiles whatever it holds and fails only at run time.
        ''' </summary>
        Public IoSemaphore, ItemSize, JournalStatus, LayoutMode, LedgerStatus, LICENSED, LICENZA, limiteMinScontoMagg As Object
        Public Lista, ListCommand, LocationCode, LookupCategory, LookupClass, LookupCodeField, LookupDescField, LookupDescriptionField As Object
        Public LookupExtra, LookupExtraField, LookupFieldType, LookupFilterField, LookupFlag8, LookupIndex, LookupKey, LookupKeyField As Object
        Public LookupKeyType, LookupKeyType2, LookupKeyType3, LookupKeyType4, LookupKeyType5, LookupKeyType6, LookupKeyType7, LookupLevel1 As Object
        Public LookupLevel1Prefix, LookupLevel2Prefix, LookupLevel3Prefix, LookupLevel4Prefix, LookupLevel5Prefix, LookupMode, LookupOption1, LookupOption2 As Object
        Public LookupOption3, LookupOption4, LookupOption5, LookupOption6, LookupOption7, LookupOption8, LookupOrder, LookupParam4 As Object
        Public LookupParam5, LookupParam6, LookupParam7, LookupParam8, LookupPlusFilter, LookupPrefix1, LookupPrefix2, LookupPrefix3 As Object
        Public LookupPrefix4, LookupPrefix5, LookupPrefix6, LookupPrefix7, LookupPrefix8, LookupReferencePrefix, LookupSeries, LookupSortField As Object
        Public LookupTable, LookupTitle, LookupType, MastroParam2, MastroParam3, MastroParam4, MastroParam5, MastroParam6 As Object
        Public MastroParam7, MastroParam8, MaxAmount, MaxCompanyLevel, MenuBackColorCode, MinAmount, MinimumNumber, MinimumTotal As Object
        Public MinimumValue, FormPositionX, ModuloCorrente, MsgRecConfirmDelete, MsgRecConfirmDeleteRows, MsgRecDelete, MsgRecDeleteRows As Object
        Public MsgRecInsert, MsgRecUpdate, msgResult, MsgRiordinaConfirm, NomeSfondoMaschere, NomeTabella_Causali, NomeTabella_CDC As Object
        Public NomeTabella_COMM, NomeTabella_Extra, NomeTabella_RIGHE, NomeTabella_TAB_LISTINI_COMM, NomeTabella_TESTATE, NomeTabella_TRIT, NotaRiga, Note As Object
        Public nr_days_to_go, nr_type_ver, ObsoletePrefix, OfficeName, OperationCode, OrderNote As Object
        ''' <summary>Format the number fields and navigators pass to ToString (Nothing: the plain number).</summary>
        Public NumberFormat As String
        ''' <summary>Formats other numbers pass to ToString, set nowhere (Nothing: the plain number).</summary>
        Public ASTERISCHI, fmtZeroDecimali, MonthFormat, ProgressFormat, ProtocolFormat, RecordCountFormat, usaFmtImp, VarFormatTotDoc As String
        ''' <summary>Number format the progress dialog passes to ToString (Nothing: the current culture).</summary>
        Public nfi As IFormatProvider
        ''' <summary>Format provider the navigators pass to ToString (Nothing: the current culture).</summary>
        Public NumberCulture As IFormatProvider
        ''' <summary>
        ''' The Param series mixes types. Param4 to Param11 are Object here, Param3 is Boolean
        ''' further down and ParameterText40 is also Object. A value moved between them may be
        ''' converted or rejected depending on which one receives it.
        ''' </summary>
        Public PageCount, PanelLeft, Param10, Param11, Param4, Param5, Param6, Param7 As Object
        Public Param8, Param9, ParameterText40, ParentLeft, PATH_ALARM, PathCliente, PaymentStatus, PendingCommand As Object
        Public PendingInvoiceStatus, PeriodEndDate, PeriodEndText, Periodicita, Periodicity, PeriodMode, PeriodPageImagePath, PermitCode As Object
        Public PictureId, PnLeft, PrimaryTablePath, ProspectPrefix, psCAP, psCodFisc As Object
        Public psEmail, psIndir, psngErrore, psPartIva, psProv, psRagSoc2, psTel, pubCategoriaAnagrafica As Object
        Public pubColor_1, pubColor_2, pubColor_3, pubColor_4, pubColor_5, pubColor_6, pubColor_7, pubColor_8 As Object
        Public pubEsc_Modificati, pubMDIForeColor, PurchaseVatKey, QuaternaryTablePath, QuinaryTablePath, RangeFrom, RangeTo As Object
        Public RecordKey, RecoveryCompanyCode, RepeatFlag, ReportExportPath, ReportOption, ReportTertiaryTable, ReportTitle, rimbor_ru_AziOrigine As Object
        Public RivalsaDescription1, ru_Clausola, ru_CodArr, ru_DaRig, ru_Riga, ru_Tipo, ru_Utente, rua_pegTipoDoc As Object
        Public SalesVatKey, SavedFormLeft, ScreenInfo, SearchColumn1, SearchColumn2, SearchColumn3, SearchColumn4, SearchColumn5 As Object
        Public SearchKey1, SearchKey2, SearchKey3, SearchKey4, SearchKey5, SearchKey6, SearchKey7, SearchTable As Object
        Public SearchTitle, SelectedAccountType, SelectedType, SelectionPrompt, SELEZIONE, SenderCode, ServicePassword, ServicePrefix As Object
        Public ServicesRevenueGroup, ServiceUser, Slot1Text2, Slot3Text1, Slot3Text3, Slot4Text1, Slot4Text3, SqSoag5EgYe As Object
        Public StyleIndex, SummaryPrefix, SupplierPrefix, Tabella, TableFourBackupPath, TableOneBackupPath, TablesFileName, TableThreeBackupPath As Object
        Public TableTwoBackupPath, TAGSel, TertiaryTablePath, TertiaryTitle, TextKind, ThemeMode, ThemeSetting, ThemeStyle As Object
        Public Time_NM_FATHER, Time_NM_PARENT, Time_NM_SON, Time_NM_SON_2, Time_NM_SON_3, Time_NM_SON_4, Time_NM_SON_5, Time_NM_SON_6 As Object
        Public TipoEntitaClienti1, TipoEntitaClienti2, TipoEntitaClienti3, TipoEntitaClienti4, TipoEntitaClienti5, TipoEntitaClienti6, TipoEntitaClienti7, TipoEntitaConto As Object
        Public TipoMenuSelezionato, TitleNote, TodayText, TodayText2, TodayText3, TodayText4, TodayText5, TodayText6 As Object
        Public TransformLabel, TypeFilter1, TypeFilter2, TypeFilter3, TypeFilter4, TypeFilter5, TypeFilter6, TypeFilter7 As Object
        Public TypeFilter8, UserLevel, vcDEFAULT, vcEXTRA, vcEXTRA2, vcNascondi As Object
        Public vcOUT, Whr_From, Whr_ggBegin, Whr_ggEnd, Whr_ke, Whr_Parz, Whr_RegApp, Whr_To As Object
        Public WIN_TP_CERCO, WIN_TP_CERCO1, WIN_TP_CERCO2, WIN_TP_CERCO3, WIN_TP_CERCO4, WIN_TP_CERCO5, WIN_TP_PRIMAC, WIN_TP_SECONDC As Object
        Public WindowStyle, WorkDate, WorkFilePath, WorkingDate As Object
        ''' <summary>
        ''' Booleans start False and can never be Nothing. Because module fields live for the whole
        ''' process, a flag one screen sets stays set for every later reader until some code assigns
        ''' False again.
        ''' </summary>
        Public AccountChanged, AccountSelected, AccountTypeFlag, AllLedgers, AllMastri, AllowAll, AllowNew, AllPrefixes As Boolean
        Public AllRowsSelected, AllSelected, AppoggiRiferimento, bForceLookup, bProvvisorio, cancellato, ChoiceConfirmed, ClickOK As Boolean
        Public CurrentAllSelected, CurrentBlocked, CurrentFlag, ExactMatch, ExtraFlagValue, FilterActive, FilterEnabled, FilterLocked As Boolean
        Public FiltrOk, FindData, FindWord, FocusOnCode, ForceFullView, InputBoxAllowCreate, IsFiltered, IsFilterEnabled As Boolean
        Public IsFlagged, IsVatLookup, JollyCode, KeepDialogOpen, LLLOOOGIINN, LookupActive, LookupAllowNew, LookupConfirmed As Boolean
        Public LookupDone, LookupEditable, LookupEnabled, LookupF4Enabled, LookupFilterActive, LookupFlag, LookupMultiSelect, LookupOptionEnabled As Boolean
        Public LookupPending, LookupReadOnly, LookupRequested, LookupSelected, LookupShowAll, m_Suddivisa, MainVen, MultiSelect As Boolean
        ''' <summary>
        ''' Param3 is Boolean. An implicit assignment of the string "S" converts at run time and
        ''' throws InvalidCastException, because only texts such as "True", "False" or a number
        ''' convert to Boolean. "0" becomes False and any other number becomes True.
        ''' </summary>
        Public MultiSelection, MultiSelezione, NeedAbort, OBBLPREZZO, OnlyTAG, Param3, pbCancel, pbo_proc_conn As Boolean
        Public PriceListChecked, pubEscapeFindAutoContoAnagrafica, pubSelez, pubVisCatMastro, q0GoB7vqDrH, ReadAccount, sBis, ScheduleActive As Boolean
        Public ScheduleEnabled, Sconto_SN, SDRicVoceFlag, SearchActive, SearchConfirmed, SearchCountOnly, SearchEnabled, SearchFlag As Boolean
        Public SearchIsDescription, SearchMode, SearchOnly, SelectAll, SelectAllFlag, SelectionConfirmed, SelectionDone, SelectionEnabled As Boolean
        Public SelectionMade, SelectionMode, SelectRows, Selezionabile, ShowAllAccounts, ShowLedgers, SplitPayment, StampaVerticale As Boolean
        Public Start, UscitaModificaInvoiced, VengoDaConfigurazione, ViaProvenienzaVs5, WIN_PR_CLIFOR, xVoceContoSpesa, Year_Client_Searched, ZOOMGRID As Boolean
        ''' <summary>
        ''' Integers start at 0 and range from -2,147,483,648 to 2,147,483,647. Adding 1 to
        ''' 2,147,483,647 throws OverflowException in VB unless the project removes integer overflow
        ''' checks, in which case it wraps to -2,147,483,648.
        ''' </summary>
        Public ActiveModule, AdeguamentoAnno, BaseIndex, chiudidb, CurrentProcedureId, DA1oaEdIxga, DecimalDigits, DocumentStatus As Integer
        Public DocumentType, FormLeft, InvoiceMode, JaQoB9TTp0T, LinesPerPage, LoadPhase, MaxCompanies, MDIWindowLeft As Integer
        Public MinimumAmount, ModeCode, NUM_DIPEND, NumberingMode, OperationMode, PeriodType, RC_RecordCount, ReportKind As Integer
        Public ReportRowIndex, RowType, sRicorsivo, TableMode As Integer
        ''' <summary>
        ''' Doubles start at 0. They hold whole numbers exactly only up to 9,007,199,254,740,992
        ''' (2^53), so 9,007,199,254,740,993 stored in CODINT reads back as 9,007,199,254,740,992.
        ''' CStr on a Double follows the current culture, so 2.5 becomes "2,5" under a culture whose
        ''' decimal separator is a comma.
        ''' </summary>
        Public CODINT, VatPeriod As Double
    End Module
End Namespace
