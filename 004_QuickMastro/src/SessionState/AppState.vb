' Holds the settings, display texts, layout values, colours and start-up arguments that forms read
' and write directly as public module fields. Field initializers, many of them StringTable
' lookups, run once when the module is first used. InitializeSession then sets Apollo date
' handling, applies edition limits, overwrites a large set of labels and flags, reads Arguments,
' and calls SetupInstaller.PrepareInstallation. Callers that want the argument-driven path must
' fill Arguments and set bypassCheck before that call, because InitializeSession reads them only
' while it runs. GetFieldDescription maps a field name to display text by comparing it with the
' shared keys in LookupKeysB.
Imports System.Threading
Imports Activation
Imports DatabaseSetup
Imports Resources2

Namespace SessionState
''' <summary>
''' Process-wide state shared by every form. Initializers that read StringTable run once, when the
''' module is first touched. Apart from PrintSemaphore, nothing here guards these fields against
''' access from more than one thread.
''' </summary>
Module AppState
    ''' <summary>
    ''' Nothing in this module assigns this field, so it is Nothing until other code stores the main
    ''' menu form in it. Any caller must check for Nothing before using it.
    ''' </summary>
    Public MainMenuForm As QuickMastro.frm__MainMenu

    ''' <summary>
    ''' Starts False, the same value a Boolean field would get without an initializer.
    ''' InitializeSession does not change it, so it keeps whatever other code last stored.
    ''' </summary>
    Public IsReady As Boolean = False
    ''' <summary>
    ''' Both titles read the same key, so they start with the same text.
    ''' </summary>
    Public PrimaryTitle As String = StringTable.GetString2(8586)
    ''' <summary>
    ''' Strings are immutable, so assigning a new text to PrimaryTitle later replaces only that
    ''' field and leaves SecondaryTitle unchanged. If any StringTable lookup in these field
    ''' initializers throws, the exception surfaces as a TypeInitializationException on first use of
    ''' the module, and every later use fails the same way.
    ''' </summary>
    Public SecondaryTitle As String = StringTable.GetString2(8586)
    ''' <summary>
    ''' Read once from the string table when the module initializes. InitializeSession does not
    ''' assign it, so a repeated session start keeps any value that other code stored here.
    ''' </summary>
    Public ApplicationPath As String = StringTable.GetString2(1287346)
    ''' <summary>
    ''' Long gives this value the 64-bit range, so later arithmetic on it stays in Long unless it is
    ''' mixed with a Double or Decimal.
    ''' </summary>
    Public SessionTimeoutSeconds As Long = 30
    ''' <summary>
    ''' 10^12 is far above the Integer limit of 2,147,483,647, so this field must stay Long.
    ''' </summary>
    Public MaxFileBytes As Long = 1000000000000
    ''' <summary>
    ''' Starts as empty text rather than Nothing, so calls such as Length or Trim on it work before
    ''' any assignment. The many String fields below that have no initializer start as Nothing
    ''' instead.
    ''' </summary>
    Public StatusMessage As String = ""
    ''' <summary>
    ''' Starts at 1, not at the default 0, so code that counts down from it or divides by it sees 1
    ''' before any other assignment.
    ''' </summary>
    Public RetryCount As Long = 1

    ''' <summary>
    ''' DefaultUserName and FallbackLabel read the same key, so both start with the same text.
    ''' </summary>
    Public DefaultUserName As String = StringTable.GetString2(800036)
    Public FallbackLabel As String = StringTable.GetString2(800036)
    Public ConnectionLabel As String = StringTable.GetString2(289282)
    Public DestinationLabel As String = StringTable.GetString2(671062)
    Public PendingNotice As String = ""

    ''' <summary>
    ''' ColumnWidth, RowHeight and HeaderRowHeight all start at 15. Only HeaderRowHeight is assigned
    ''' again by InitializeSession, so the other two keep any value other code gave them.
    ''' </summary>
    Public ColumnWidth As Integer = 15

    Public RowHeight As Integer = 15
    ''' <summary>
    ''' Integer field starting at 7. It is not assigned in InitializeSession.
    ''' </summary>
    Public GridPadding As Integer = 7

    Public SearchHint As String = StringTable.GetString2(1287372)
    Public FilterText As String = ""
    Public IsDirty As Boolean = False
    ''' <summary>
    ''' ItemCount and ItemIndex have no initializer, so both start at 0 as Integer fields.
    ''' </summary>
    Public ItemCount As Integer
    Public ItemIndex As Integer

    ''' <summary>
    ''' The three-argument FromArgb sets alpha to 255, so this colour and the other FromArgb colours
    ''' below are fully opaque.
    ''' </summary>
    Public HeaderColor As Color = Color.FromArgb(212, 181, 179)

    Public NoteText As String = ""

    ''' <summary>
    ''' Upper bound 4 gives five elements, 0 to 4. The same holds for RowLimits, RecentFiles and
    ''' ColumnWeights.
    ''' </summary>
    Public RowSelectionFlags(4) As Boolean
    Public RowLimits(4) As Integer
    ''' <summary>
    ''' The D suffix makes 103.29 an exact Decimal literal.
    ''' </summary>
    Public TaxRate As Decimal = 103.29D

    Public ReportFooter As String = StringTable.GetString2(903732)
    Public ExportPath As String = ""

    ''' <summary>
    ''' Color.White is a named known colour. It has the same ARGB channels as WhiteColor below, but
    ''' the two are not equal under Color equality.
    ''' </summary>
    Public BaseBackColor As Color = Color.White
    Public AlternateRowColor As Color = Color.FromArgb(252, 236, 236)
    Public SuccessColor As Color = Color.FromArgb(233, 245, 231)
    Public WarningColor As Color = Color.FromArgb(255, 249, 227)
    Public InfoColor As Color = Color.FromArgb(239, 248, 255)
    ''' <summary>
    ''' Opaque colour with red 0, green 102 and blue 189. MenuTextColor copies this value once, when
    ''' the module initializes.
    ''' </summary>
    Public AccentColor As Color = Color.FromArgb(0, 102, 189)

    Public ShowGridLines As Boolean = False
    Public AllowEdit As Boolean = False

    Public IsPrinting As Boolean = False
    Public IsExporting As Boolean = False
    Public UseDarkTheme As Boolean = False
    Public EnableAudit As Boolean = False
    Public IsOffline As Boolean = False
    Public ShowHelpHints As Boolean = False
    ''' <summary>
    ''' All the flags from ShowGridLines to here are set False explicitly, which matches the Boolean
    ''' default. InitializeSession does not assign any of them.
    ''' </summary>
    Public IsLocked As Boolean = False

    ''' <summary>
    ''' These three are typed Object even though they start as a boxed False. They hold whatever is
    ''' assigned, not only Boolean.
    ''' </summary>
    Public CachedFlagValue As Object = False
    ''' <summary>
    ''' Typed Object, so a value type stored here is boxed. Reading the field back as Boolean needs
    ''' a conversion such as CBool, and that conversion throws if a non-convertible value was
    ''' stored.
    ''' </summary>
    Public LastSavedValue As Object = False
    Public PreviousFlagValue As Object = False

    Public IsMaintenanceMode As Boolean = False

    Public LastOperatorNote As String = ""

    Public IsRefreshing As Boolean = False
    Public VersionLabel As String = StringTable.GetString2(172498)
    Public ProductCode As String = StringTable.GetString2(1287398)
    Public ProductName As String = StringTable.GetString2(1287426)
    ''' <summary>
    ''' No initializer, so it starts False.
    ''' </summary>
    Public HasUpdates As Boolean

    Public SearchScope As String = ""

    ''' <summary>
    ''' Upper bound 500 gives 501 slots, 0 to 500, in each of these arrays. Keep the bounds equal
    ''' wherever the arrays are indexed together.
    ''' </summary>
    Public ColumnHeaders(500) As String
    ''' <summary>
    ''' String elements of these arrays start as Nothing and CellAmounts elements start as 0. A loop
    ''' For i = 0 To 500 reaches the last slot, while For i = 0 To Length would run one past it and
    ''' throw IndexOutOfRangeException.
    ''' </summary>
    Public RowKeys(500) As String
    Public CellValues(500) As String
    Public CellAmounts(500) As Double
    Public ColumnFormats(500) As String
    Public ColumnCaptions(500) As String
    Public ColumnAlignments(500) As String
    Public ColumnTooltips(500) As String
    ''' <summary>
    ''' ReceiptNumber and the customer, item and address fields below it have no initializer, so
    ''' each starts as Nothing until assigned.
    ''' </summary>
    Public ReceiptNumber As String

    Public CustomerCode As String
    Public CustomerName As String
    Public InvoiceDate As String
    Public InvoiceNote As String
    Public PaymentMethod As String
    Public BankAccount As String
    Public BankBranch As String
    Public ItemCode As String
    Public ItemUnit As String
    Public ItemCategory As String
    Public SupplierName As String
    Public SupplierCode As String
    Public WarehouseCode As String
    Public WarehouseName As String
    Public ShipToAddress As String
    Public BillToAddress As String
    Public PostalCode As String
    Public CityName As String
    Public StateName As String
    Public CountryName As String
    Public PhoneNumber As String
    Public FaxNumber As String
    Public EmailAddress As String
    Public ContactName As String
    ''' <summary>
    ''' From ContactTitle down to PackingNote the fields start as empty text, unlike the
    ''' Nothing-valued fields just above. Code that calls string members on the earlier fields must
    ''' handle Nothing first.
    ''' </summary>
    Public ContactTitle As String = ""
    Public ApproverName As String = ""
    Public ShipmentDate As String = ""
    Public ShipmentNote As String = ""
    Public PackingDate As String = ""
    Public PackingNote As String = ""
    ''' <summary>
    ''' The date and time texts read the same key, so both start with the same text.
    ''' </summary>
    Public DefaultDateText As String = StringTable.GetString2(63552)
    Public DefaultTimeText As String = StringTable.GetString2(63552)
    ''' <summary>
    ''' No initializer, so it starts as Nothing, unlike the date and time texts just above.
    ''' </summary>
    Public ReportHeading As String
    ''' <summary>
    ''' A Short holds values up to 32,767, so 3000 fits with room to spare.
    ''' </summary>
    Public MaxLineCount As Short = 3000
    ''' <summary>
    ''' This field is a Double, so 77.47 is stored as the nearest binary value, not exactly.
    ''' </summary>
    Public ExchangeRate As Double = 77.47
    Public IsTaxExempt As Boolean = False
    Public IsBackorder As Boolean
    Public IsBusy As Boolean
    ''' <summary>
    ''' PendingResult and PendingError are Object fields with no initializer, so each starts as
    ''' Nothing and can hold any value.
    ''' </summary>
    Public PendingResult As Object
    Public PendingError As Object
    Public ProjectCode As String
    Public ProjectName As String
    Public ProjectNote As String
    Public LedgerAccount As String
    Public BudgetCode As String

    Public CostCenter As String
    Public DepartmentName As String
    Public DepartmentCode As String
    Public EmployeeName As String
    Public ManagerName As String
    Public SupervisorName As String
    Public RegionName As String
    Public AreaName As String
    Public PayGrade As String
    Public TaxCode As String
    Public TaxRegistration As String
    Public VatNumber As String
    Public LicenseTag As String
    Public LicenseNote As String
    Public SerialNumber As String
    Public InstallCode As String
    Public ExpiryText As String
    Public BatchNote As String

    ''' <summary>
    ''' Starts False. InitializeSession sets ShowPrices, ShowTotals, IsCompact and ShowFooter to
    ''' False again, so a repeated call clears any True left from an earlier session.
    ''' </summary>
    Public ShowPrices As Boolean
    Public ShowTotals As Boolean
    Public IsCompact As Boolean
    Public ShowFooter As Boolean
    ''' <summary>
    ''' All four scale values start at 0.0. Dividing a Double by 0.0 does not throw but gives
    ''' Infinity or NaN, so any division by these before InitializeSession sets them to 1 yields
    ''' such values.
    ''' </summary>
    Public ScaleFactorX As Double
    Public ScaleFactorY As Double
    Public ZoomLevel As Double
    Public PrintScale As Double
    Public FooterLabel As String
    Public HeaderLabel As String
    Public SubtotalLabel As String
    Public TotalLabel As String
    Public DiscountLabel As String
    Public ShippingLabel As String
    Public TaxLabel As String
    Public BalanceLabel As String
    Public DueDateLabel As String
    Public PaidLabel As String
    Public RefundLabel As String
    Public CreditLabel As String
    Public DebitLabel As String
    Public OpeningBalanceLabel As String
    Public ClosingBalanceLabel As String
    Public PeriodLabel As String
    Public YearLabel As String
    Public MonthLabel As String
    Public WeekLabel As String
    Public QuarterLabel As String
    Public RegionLabel As String
    Public BranchLabel As String
    Public DivisionLabel As String
    Public GroupLabel As String
    Public CategoryLabel As String
    Public SectionLabel As String
    Public RowLabel As String
    Public ColumnLabel As String
    Public NoteLabel As String
    Public SignatureLabel As String
    Public StampLabel As String
    Public ApprovalLabel As String
    Public ReviewLabel As String
    Public StatusLabel As String
    Public PriorityLabel As String
    Public TypeLabel As String
    Public KindLabel As String
    Public ModeLabel As String
    Public ViewLabel As String
    Public SortLabel As String
    Public FilterLabel As String
    Public SearchLabel As String
    Public ExportLabel As String
    Public ImportLabel As String
    Public PrintLabel As String
    Public EmailLabel As String
    Public ArchiveLabel As String
    Public DeleteLabel As String
    Public EditLabel As String
    Public CreateLabel As String
    Public OpenLabel As String
    Public CloseLabel As String
    Public SaveLabel As String
    Public CancelLabel As String
    Public ConfirmLabel As String
    Public RefreshLabel As String
    Public BackLabel As String
    Public NextLabel As String
    Public HelpLabel As String
    Public AboutLabel As String

    ''' <summary>
    ''' Page, window and dialog titles here have no initializer and are not assigned in
    ''' InitializeSession, so they stay Nothing until other code sets them.
    ''' </summary>
    Public PageTitleText As String
    Public PageSubtitleText As String
    Public WindowCaption As String

    Public MessageBoxTitle As String
    Public ErrorDialogTitle As String

    Public ConfirmDialogTitle As String
    Public InfoDialogTitle As String

    ''' <summary>
    ''' Module initializers run in declaration order, so this copies SuccessColor's value at
    ''' start-up. Color is a structure, so later changes to SuccessColor do not reach this field.
    ''' Moving this line above SuccessColor would give Color.Empty.
    ''' </summary>
    Public PanelBackColor As Color = SuccessColor
    ''' <summary>
    ''' Same channel values as Color.White, but Color equality also compares the known-colour name,
    ''' so BaseBackColor = WhiteColor is False. Compare ToArgb() results when only the channel
    ''' values matter.
    ''' </summary>
    Public WhiteColor As Color = Color.FromArgb(255, 255, 255)
    Public LightGrayColor As Color = Color.FromArgb(245, 245, 245)
    ''' <summary>
    ''' Named known colour, so it compares equal only to another Color.Silver, not to a FromArgb
    ''' colour with the same channels.
    ''' </summary>
    Public SilverColor As Color = Color.Silver
    Public DarkPanelColor As Color = Color.FromArgb(50, 51, 55)
    Public DarkGrayColor As Color = Color.DarkGray
    ''' <summary>
    ''' Copied from AccentColor at start-up, under the same ordering rule as PanelBackColor. Later
    ''' changes to AccentColor are not seen here.
    ''' </summary>
    Public MenuTextColor As Color = AccentColor

    ''' <summary>
    ''' Read from the string table once, at module initialization. InitializeSession does not
    ''' refresh it.
    ''' </summary>
    Public EmptyGridText As String = StringTable.GetString2(360)
    Public IsGridSorted As Boolean

    Public HeaderRowHeight As Integer = 15
    ''' <summary>
    ''' Short ranges from -32,768 to 32,767. InitializeSession sets it to 9, and the Integer literal
    ''' converts without loss.
    ''' </summary>
    Public BorderWidth As Short
    Public IsReadOnly As Boolean = False
    Public IsAutoSave As Boolean
    Public ConfirmOnExit As Boolean
    Public IsVisibleTotals As Boolean
    Public IsPaged As Boolean
    Public IsSearchEnabled As Boolean
    Public IsMultiSelect As Boolean
    Public AllowDelete As Boolean
    Public AllowCreate As Boolean
    Public ReportFormatText As String
    Public ReportOwnerText As String
    Public PageMarginInches As Double
    Public IsLandscape As Boolean
    Public ShowPageNumbers As Boolean
    Public ShowLogo As Boolean
    Public ShowDateStamp As Boolean
    ''' <summary>
    ''' Starts at 150, while FirstPageNumber, CopyCount and LastPageNumber below have no initializer
    ''' and start at 0.
    ''' </summary>
    Public MaxRowsPerPage As Integer = 150
    Public FirstPageNumber As Integer
    Public CopyCount As Integer
    Public LastPageNumber As Integer
    Public YearStart As Integer
    Public MonthStart As Integer
    Public DayStart As Integer
    ''' <summary>
    ''' RetryLimit, LockTimeoutMs and BatchSize start at 0 and are not set in InitializeSession.
    ''' </summary>
    Public RetryLimit As Integer
    Public LockTimeoutMs As Integer
    Public BatchSize As Integer

    ''' <summary>
    ''' ImportPath, ImportNote and ArchivePath start as empty text, while BackupPath, LogPath and
    ''' TempPath below start as Nothing.
    ''' </summary>
    Public ImportPath As String = ""
    Public ImportNote As String = ""

    Public ArchivePath As String = ""
    Public IsArchiveEnabled As Boolean
    Public RoundingMode As Integer
    ''' <summary>
    ''' Double field starting at 0.0. Any value stored here keeps the usual binary rounding of
    ''' Double.
    ''' </summary>
    Public RoundingFactor As Double
    Public BackupPath As String
    Public LogPath As String
    Public TempPath As String
    Public SignatureText As String
    Public RetentionDays As Integer
    Public ServerAddress As String
    Public ServerName As String
    Public UseServer As Boolean
    Public LicenseOwner As String
    Public IsDebugMode As Boolean = False
    Public ExportFormat As String
    Public DefaultFileName As String
    Public ThemeName As String
    Public LanguageCode As String
    Public LastRunStamp As String
    Public IsFirstRun As Boolean
    Public IsUpgradePending As Boolean
    Public UseProxy As Boolean
    Public UseCache As Boolean
    Public CacheMinutes As Integer

    Public RecentFiles(4) As String
    ''' <summary>
    ''' Short holds only values up to 32,767. Assigning 8080 works, but assigning 50000 throws
    ''' OverflowException under checked conversion.
    ''' </summary>
    Public ProxyPort As Short

    ''' <summary>
    ''' One of the few flags that starts True. InitializeSession does not touch it.
    ''' </summary>
    Public IsStartupCheck As Boolean = True
    Public DefaultDiscount As Double
    Public IsAdminUser As Boolean
    Public IsSecureMode As Boolean
    Public IsReportLocked As Boolean
    Public IsSynced As Boolean
    Public IsConnected As Boolean
    Public LastSyncText As String
    Public ServerVersion As String
    Public IsPrepaid As Boolean
    ''' <summary>
    ''' Decimal field with no initializer, so it starts at 0D.
    ''' </summary>
    Public CreditLimit As Decimal
    Public PaymentTermsText As String
    ''' <summary>
    ''' InitializeSession sets this to 4 on every call, overwriting any other value.
    ''' </summary>
    Public PaymentTermsDays As Integer

    ''' <summary>
    ''' After InitializeSession the array reads 0, 2, 2, 2, 2, so its five elements sum to 8.
    ''' </summary>
    Public ColumnWeights(4) As Integer
    Public ContactEmail As String

    Public RemarkText As String = ""
    Public InternalNote As String = ""
    ''' <summary>
    ''' Starts True, unlike most flags in this module.
    ''' </summary>
    Public IsValidated As Boolean = True
    Public CurrencySymbol As String
    Public CurrencyCode As String
    Public UnitOfMeasure As String
    Public PackSize As String

    Public PackageNote As String = ""
    Public SpecialInstructions As String = ""
    Public DisplayFormatText As String
    ''' <summary>
    ''' Starts as Nothing. InitializeSession assigns Space(30) to it twice, so after that call it is
    ''' 30 blanks.
    ''' </summary>
    Public PaddedSpacer As String
    Public DefaultStatusText As String
    Public ClientCode As String
    Public ClientNote As String
    Public ClientRegion As String
    Public SpacerTwenty As String
    ''' <summary>
    ''' Set by InitializeSession either to a clock stamp or to argument 5, depending on the argument
    ''' branch taken.
    ''' </summary>
    Public CurrentDateTimeText As String
    Public DisplayFooterText As String
    Public SpacerThirty As String
    Public ClientGroup As String
    Public LocationName As String
    Public IsInventoryTracked As Boolean
    Public IsSerialized As Boolean
    Public IsBatchTracked As Boolean
    Public BatchCode As String
    Public ApprovalNote As String
    Public AuditTrailText As String
    Public IsAuditEnabled As Boolean
    Public ReportBodyText As String
    Public ReportNotesText As String
    Public ReportTagText As String
    Public ReportStampText As String
    Public ReportSourceText As String
    Public ReportTargetText As String
    Public HelpUrl As String
    Public SupportEmail As String
    Public WebsiteUrl As String
    Public FormHeaderText As String
    Public FormFooterText As String
    Public FormSubheadText As String
    Public FormNoteText As String
    Public FormCaptionText As String
    Public FormTooltipText As String
    Public FormStatusText As String
    Public FormHintText As String
    Public FormWarningText As String
    Public FormInfoText As String
    Public MenuOpenText As String
    Public MenuCloseText As String
    Public MenuSaveText As String
    Public MenuPrintText As String
    Public MenuExportText As String
    Public MenuImportText As String
    Public MenuEditText As String
    Public MenuViewText As String
    Public MenuHelpText As String
    Public MenuFileText As String
    Public MenuToolsText As String
    Public MenuReportsText As String
    Public MenuWindowText As String
    Public ButtonOkText As String
    Public ButtonYesText As String
    Public ButtonNoText As String
    Public ButtonApplyText As String
    Public ButtonResetText As String
    Public ButtonSearchText As String
    Public ButtonAddText As String
    Public ButtonRemoveText As String
    Public ButtonEditText As String
    Public ButtonNewText As String
    Public ButtonBackText As String
    Public ButtonFinishText As String
    Public ButtonCloseText As String
    Public ButtonPrintText As String
    Public ButtonExportText As String
    Public ButtonBrowseText As String
    Public ButtonRefreshText As String
    Public ButtonSaveText As String
    Public ButtonCancelText As String
    Public ButtonHelpText As String
    Public ButtonLoginText As String
    Public ButtonLogoutText As String
    Public ButtonSendText As String
    Public ButtonPostText As String
    Public ButtonApproveText As String
    Public ButtonRejectText As String
    Public ButtonCalculateText As String
    Public ButtonSelectText As String
    Public ButtonUploadText As String
    Public ButtonDownloadText As String
    Public ButtonCopyText As String
    Public ButtonPasteText As String
    Public ButtonUndoText As String
    Public ButtonRedoText As String
    Public ButtonClearText As String
    Public ButtonDeleteText As String
    Public ButtonCreateText As String
    Public ButtonCheckText As String
    Public ButtonFilterText As String
    Public ButtonSortText As String
    Public ButtonGoText As String
    Public ButtonStopText As String
    Public ButtonStartText As String
    Public ButtonPauseText As String
    Public ButtonResumeText As String
    Public ButtonRetryText As String
    Public ButtonSkipText As String
    Public ButtonMoreText As String
    Public ButtonNoneText As String
    Public ButtonIgnoreText As String
    Public ButtonAllText As String
    Public ButtonInvertText As String
    Public ButtonLessText As String
    Public ButtonDetailsText As String
    Public ButtonYesterdayText As String
    Public ButtonChartText As String
    Public ButtonListText As String
    Public ButtonExitText As String
    Public ButtonSettingsText As String
    Public ButtonOptionsText As String
    Public ButtonAboutText As String
    Public ButtonHomeText As String
    Public ButtonGridText As String
    Public ButtonTodayText As String
    Public ButtonWeekText As String
    Public ButtonMonthText As String
    Public ButtonYearText As String
    Public ButtonLastText As String
    Public ButtonFirstText As String
    Public ButtonTomorrowText As String
    Public ButtonPreviousText As String
    Public ButtonFollowingText As String
    Public ButtonJumpText As String
    Public ButtonZoomText As String
    Public ButtonScanText As String
    Public ButtonMergeText As String
    Public ButtonSplitText As String
    Public ButtonLinkText As String
    Public ButtonUnlinkText As String
    Public ButtonLockText As String
    Public ButtonUnlockText As String
    Public ButtonArchiveText As String
    Public ButtonRestoreText As String
    Public ButtonBookText As String
    Public ButtonReturnText As String
    Public ButtonShipText As String
    Public ButtonInvoiceText As String
    Public ButtonPayText As String
    Public TextBoxDefault As String
    Public ListBoxDefault As String
    Public ComboBoxDefault As String
    Public DraftText As String
    Public ScratchText As String
    Public BufferText As String
    Public ReportTitlePrefix As String
    Public ReportTitleSuffix As String
    Public ReportFooterPrefix As String
    Public ReportFooterSuffix As String
    Public ReportHeaderPrefix As String
    Public ReportHeaderSuffix As String
    Public ReportSubtitleText As String
    Public ReportNumberText As String
    Public ReportPeriodText As String
    Public ReportRegionText As String
    Public ReportBranchText As String
    Public ReportDepartmentText As String
    Public ReportDivisionText As String
    Public ReportApprovedByText As String
    Public ReportEditText As String
    Public ReportEditorNote As String
    Public ReportComment As String
    Public ReportLegendText As String
    Public ReportFlagText As String
    Public ReportSignerText As String
    Public ReportDateFormat As String
    Public ReportTimeFormat As String
    Public ReportPageFormat As String
    Public DefaultIndent As Short
    Public ReportSectionText As String
    Public DefaultPageLabel As String
    Public ReportCaptionText As String
    Public ReportNoteHeader As String
    Public ReportSummaryText As String
    Public ReportDetailText As String
    Public ReportColumnHeader As String
    Public ReportRowHeader As String
    Public ReportGroupHeader As String
    Public ReportGroupFooter As String
    Public ReportLabelText As String
    Public ReportValueText As String
    Public ReportTotalText As String
    Public ReportSubtotalText As String
    Public ReportGrandTotalText As String
    Public ReportNullText As String
    Public ReportSpacerText As String
    Public ReportLineText As String
    Public ReportFieldText As String
    Public ReportColumnText As String
    Public IsReportPrinted As Boolean
    Public ReportSortText As String
    Public ReportFilterText As String
    Public ReportDestinationText As String
    Public ReportOutputText As String
    Public ReportSourceTable As String
    Public ReportTargetTable As String
    Public ReportKeyColumn As String
    Public ReportValueColumn As String
    Public ReportTextColumn As String
    Public ReportDateColumn As String
    Public ReportAmountColumn As String
    Public ReportQuantityColumn As String
    Public ReportCodeColumn As String
    Public ReportNameColumn As String
    Public ReportStatusColumn As String
    Public ReportNoteColumn As String
    Public ReportSequenceColumn As String
    Public ReportIdColumn As String
    Public ReportTypeColumn As String
    Public ReportCategoryColumn As String
    Public ReportRegionColumn As String
    Public ReportBranchColumn As String
    Public ReportGroupColumn As String
    Public ReportOwnerColumn As String
    Public ReportExtraColumnA As String
    Public ReportExtraColumnB As String
    Public ReportExtraColumnC As String
    Public ReportExtraColumnD As String
    Public ReportExtraColumnE As String
    Public ReportExtraColumnF As String
    Public ReportExtraColumnG As String
    Public ReportExtraColumnH As String
    Public ReportExtraColumnI As String
    Public ReportExtraColumnJ As String
    Public ReportExtraColumnK As String
    Public ReportExtraColumnL As String
    Public ReportExtraColumnM As String
    Public ReportExtraColumnN As String
    Public ReportExtraColumnO As String
    Public ReportExtraColumnP As String
    Public ReportExtraColumnQ As String
    Public ReportExtraColumnR As String
    Public ReportExtraColumnS As String
    Public ReportExtraColumnT As String
    Public ReportExtraColumnU As String
    Public ReportExtraColumnV As String
    Public ReportExtraColumnW As String
    Public ReportExtraColumnX As String
    Public ReportExtraColumnY As String
    Public ReportExtraColumnZ As String
    Public ReportExtraColumnAA As String
    Public ReportExtraColumnAB As String
    Public ReportExtraColumnAC As String
    Public ReportExtraColumnAD As String
    Public ReportExtraColumnAE As String
    Public ReportExtraColumnAF As String
    Public ReportExtraColumnAG As String
    Public ReportExtraColumnAH As String
    Public ReportExtraColumnAI As String
    Public ReportExtraColumnAJ As String
    Public ReportExtraColumnAK As String
    Public ReportExtraColumnAL As String
    Public ReportExtraColumnAM As String
    Public ReportExtraColumnAN As String
    Public ReportExtraColumnAO As String
    Public ReportExtraColumnAP As String
    Public ReportExtraColumnAQ As String
    Public ReportExtraColumnAR As String
    Public ReportExtraColumnAS As String
    Public ReportExtraColumnAT As String
    Public ReportExtraColumnAU As String
    Public ReportExtraColumnAV As String
    Public ReportExtraColumnAW As String
    Public ReportExtraColumnAX As String
    Public ReportExtraColumnAY As String
    Public ReportExtraColumnAZ As String
    Public ReportExtraColumnBA As String
    Public ReportExtraColumnBB As String
    Public ReportExtraColumnBC As String
    Public ReportExtraColumnBD As String
    Public ReportExtraColumnBE As String
    Public ReportExtraColumnBF As String
    Public ReportExtraColumnBG As String
    Public ReportExtraColumnBH As String
    Public ReportExtraColumnBI As String
    Public ReportExtraColumnBJ As String
    Public CustomText01 As String
    Public CustomText02 As String
    Public CustomText03 As String
    Public CustomText04 As String
    Public CustomText05 As String
    Public CustomText06 As String
    Public CustomText07 As String
    Public CustomText08 As String
    Public CustomText09 As String
    Public CustomText10 As String
    Public CustomText11 As String
    Public CustomText12 As String
    Public CustomText13 As String
    Public CustomText14 As String
    Public CustomText15 As String
    Public CustomText16 As String
    Public CustomText17 As String
    Public CustomText18 As String
    Public CustomText19 As String
    Public CustomText20 As String
    Public CustomText21 As String
    Public CustomText22 As String
    Public CustomText23 As String
    Public CustomText24 As String
    Public CustomText25 As String
    Public CustomText26 As String
    Public CustomText27 As String
    Public CustomText28 As String
    Public CustomText29 As String
    Public CustomText30 As String
    Public CustomText31 As String
    Public CustomText32 As String
    Public CustomText33 As String
    Public CustomText34 As String
    Public CustomText35 As String
    Public CustomText36 As String
    Public CustomText37 As String
    Public CustomText38 As String
    Public CustomText39 As String
    Public CustomText40 As String
    Public CustomText41 As String
    Public CustomText42 As String
    Public CustomText43 As String
    Public CustomText44 As String
    Public CustomText45 As String
    Public CustomText46 As String
    Public CustomText47 As String
    Public CustomText48 As String
    Public CustomText49 As String
    Public CustomText50 As String
    Public CustomText51 As String
    Public CustomText52 As String
    Public CustomText53 As String
    Public CustomText54 As String
    Public CustomText55 As String
    Public CustomText56 As String
    Public CustomText57 As String
    Public CustomText58 As String
    Public CustomText59 As String
    Public CustomText60 As String
    Public CustomText61 As String
    Public CustomText62 As String
    Public IndexText01 As String
    Public IndexText02 As String
    Public IndexText03 As String
    Public IndexText04 As String
    Public IndexText05 As String
    Public IndexText06 As String
    Public IndexText07 As String
    Public IndexText08 As String
    Public IndexText09 As String
    Public IndexText10 As String
    Public IndexText11 As String
    Public IndexText12 As String
    Public IndexText13 As String
    Public IndexFileName As String
    Public IndexText15 As String
    Public IndexText16 As String
    Public IndexText17 As String
    Public IndexFilePath As String
    Public IndexText19 As String
    Public IndexText20 As String
    Public IndexText21 As String
    Public IndexText22 As String
    Public IndexText23 As String
    Public IndexText24 As String
    Public IndexText25 As String
    Public IndexText26 As String
    Public IndexText27 As String
    Public IndexText28 As String
    Public IndexText29 As String
    Public IndexText30 As String
    Public IndexText31 As String
    Public IndexText32 As String
    Public IndexText33 As String
    Public IndexText34 As String
    Public IndexText35 As String
    Public IndexText36 As String
    Public IndexText37 As String
    Public IndexText38 As String
    Public IndexText39 As String
    Public IndexText40 As String
    Public IndexText41 As String
    Public IndexText42 As String
    Public IndexText43 As String
    Public IndexText44 As String
    Public IndexText45 As String
    Public IndexText46 As String
    Public IndexText47 As String
    Public IndexText48 As String
    Public IndexText49 As String
    Public IndexText50 As String
    Public IndexText51 As String
    Public IndexText52 As String
    Public IndexText53 As String
    Public IndexText54 As String
    Public IndexText55 As String
    Public IndexText56 As String
    Public IndexText57 As String
    Public IndexText58 As String
    Public IndexText59 As String
    Public IndexText60 As String
    Public IndexText61 As String
    Public IndexText62 As String
    Public DocumentText01 As String
    Public DocumentText02 As String
    Public DocumentText03 As String
    Public DocumentText04 As String
    Public DocumentText05 As String
    Public DocumentText06 As String
    Public DocumentText07 As String
    Public DocumentText08 As String
    Public DocumentText09 As String
    Public DocumentText10 As String
    Public DocumentText11 As String
    Public DocumentText12 As String
    Public DocumentText13 As String
    Public CurrentFile As String
    Public DocumentText14 As String
    Public DocumentText15 As String
    Public DocumentCounter1 As Integer
    Public DocumentCounter2 As Integer
    ''' <summary>
    ''' Short field starting at 0, with the same range limits as the other Short fields.
    ''' </summary>
    Public DocumentFlags As Short
    Public DocumentText16 As String
    ''' <summary>
    ''' DocumentValue1 to DocumentValue3 are Object fields. InitializeSession stores table texts in
    ''' them, so readers need CStr or a cast to use them as strings.
    ''' </summary>
    Public DocumentValue1 As Object
    Public DocumentValue2 As Object
    Public DocumentValue3 As Object
    Public DocumentText17 As String
    Public DocumentText18 As String
    Public DocumentText19 As String
    Public DocumentText20 As String
    Public DocumentText21 As String
    Public DocumentText22 As String
    Public DocumentText23 As String
    Public DocumentText24 As String
    Public DocumentText25 As String
    Public DocumentText26 As String
    Public DocumentText27 As String
    Public DocumentText28 As String
    Public DocumentText29 As String
    Public DocumentText30 As String
    Public DocumentText31 As String
    Public DocumentText32 As String
    Public DocumentText33 As String
    Public DocumentText34 As String
    Public DocumentText35 As String
    Public DocumentText36 As String
    Public DocumentText37 As String
    Public DocumentText38 As String
    Public DocumentText39 As String
    Public DocumentText40 As String
    Public DocumentText41 As String
    Public DocumentText42 As String
    Public DocumentText43 As String
    Public DocumentText44 As String
    Public DocumentText45 As String
    Public DefaultFile As String
    Public DocumentText46 As String
    Public DocumentText47 As String
    Public DocumentText48 As String
    Public ArchiveDocumentType As String
    Public DocumentText49 As String
    Public DocumentText50 As String
    Public DocumentText51 As String
    Public DocumentCounter3 As Integer
    Public DocumentText52 As String
    Public EntryText01 As String
    Public EntryText02 As String
    Public EntryText03 As String
    Public EntryText04 As String
    Public EntryText05 As String
    Public EntryText06 As String
    Public EntryText07 As String
    Public EntryText08 As String
    Public EntryText09 As String
    Public StatusCode As String
    Public EntryValue As Object
    Public EntryText10 As String
    Public IsTransformEnabled As Boolean = False

    ''' <summary>
    ''' Read from the string table at module initialization. InitializeSession does not reassign it.
    ''' </summary>
    Public EntryText11 As String = StringTable.GetString2(894)
    Public ValidateAmounts As Boolean
    ''' <summary>
    ''' RoundingStep, Increment and EntryAmount are Decimal fields with no initializer, so each
    ''' starts at 0D.
    ''' </summary>
    Public RoundingStep As Decimal
    Public Increment As Decimal
    Public EntryAmount As Decimal
    Public IsEntryPending As Boolean

    ''' <summary>
    ''' Initial and maximum count are both 1, so only one holder at a time. Each WaitOne needs
    ''' exactly one Release, and a Release while nothing is held throws SemaphoreFullException.
    ''' Unlike Monitor, a semaphore can be released from a different thread than the one that took
    ''' it.
    ''' </summary>
    Public PrintSemaphore As New Semaphore(1, 1)
    ''' <summary>
    ''' Starts False, so by default InitializeSession takes the path that passes an empty client
    ''' code. Set it True, with Arguments filled, before calling InitializeSession to get the
    ''' argument-driven path.
    ''' </summary>
    Public bypassCheck As Boolean
    ''' <summary>
    ''' Upper bound 40 gives 41 slots. InitializeSession reads slots 2 to 5 and slot 10.
    ''' </summary>
    Public Arguments(40) As String
    ''' <summary>
    ''' On the argument path InitializeSession stores argument 4 here untrimmed, unlike argument 3,
    ''' which is trimmed first.
    ''' </summary>
    Public ArchiveKey As String
    Public KeyInput As String
    ''' <summary>
    ''' Built by InitializeSession as ClientCode followed by ProductCode. With ClientCode "C1" and
    ''' ProductCode "P" it becomes "C1P". A Nothing ClientCode gives just ProductCode.
    ''' </summary>
    Public PathSeparatorPrefix As String
    Public EntryText12 As String
    Public EntryIndex As Integer
    Public EntryText13 As String
    Public EntryText14 As String
    Public EntryText15 As String
    Public EntryText16 As String
    Public EntryText17 As String
    Public EntryText18 As String
    Public EntryText19 As String
    Public EntryText20 As String
    Public EntryText21 As String
    Public CurrentDescription As String
    Public CurrentCode As String
    Public EntryText22 As String
    Public EntryText23 As String
    Public EntryText24 As String
    Public EntryQuantity As Double
    Public EntryText25 As String
    Public EntryText26 As String
    Public IsEntryEdited As Boolean
    Public CurrentLot As String
    Public EntryText27 As String
    Public CurrentBarcode As String
    Public EntryText28 As String
    Public CurrentReference As String
    Public CurrentUnit As String
    Public EntryText29 As String
    Public CurrentVat As String
    Public EntryText30 As String
    Public EntryText31 As String
    Public EntryText32 As String
    Public CurrentLocation As String
    ''' <summary>
    ''' Integer field starting at 0 and not assigned in InitializeSession.
    ''' </summary>
    Public LastKeyCode As Integer
    ''' <summary>
    ''' Keyed by form type, so it holds one form per type. Add throws on a duplicate key, while the
    ''' indexer replaces the entry. Dictionary is not safe for concurrent writes.
    ''' </summary>
    Public OpenForms As New Dictionary(Of Type, Form)

    Public DefaultFilter As String

    Public EntryText33 As String
    ''' <summary>
    ''' Starts False and is not assigned in InitializeSession.
    ''' </summary>
    Public HideWindow As Boolean = False

    ''' <summary>
    ''' Returns a display text for a document field name. A name not matched below gets back the
    ''' name with one table text removed. fieldName must not be Nothing, because Replace is called
    ''' on it before any match.
    ''' </summary>
    Public Function GetFieldDescription(fieldName As String) As String
        ' Replace removes every occurrence of the table text, not only a leading one, and it
        ' compares ordinally and case-sensitively. A name that holds the table text twice loses
        ' both copies.
        Dim description As String = fieldName.Replace(StringTable.GetString2(1287452), "")
        ' Matching uses the original fieldName, not the shortened one. The Case values are the
        ' LookupKeysB fields as they stand at call time, and the first equal Case wins.
        ' DocumentKey and ExtraLine are not listed, so they fall back to the shortened name.
        Select Case fieldName
            ' String Case values compare under the file's Option Compare setting. With the default
            ' Binary setting, matching is exact and case-sensitive, so a name that differs only in
            ' letter case falls through to the shortened name.
            Case LookupKeysB.DocumentNumber
                description = StringTable.GetString2(1287900)
            Case LookupKeysB.ReasonCode
                description = StringTable.GetString2(379886)
            Case LookupKeysB.CustomerAccount
                description = StringTable.GetString2(1287934)
            Case LookupKeysB.SupplierAccount
                description = StringTable.GetString2(1287994)
            Case LookupKeysB.LineId
                description = StringTable.GetString2(1288052)
            Case LookupKeysB.ItemCode
                description = StringTable.GetString2(1288116)
            Case LookupKeysB.UnitOfMeasure
                description = StringTable.GetString2(1288236)
            Case LookupKeysB.Quantity
                description = StringTable.GetString2(1288148)
            Case LookupKeysB.UnitPrice
                description = StringTable.GetString2(1288202)
            Case LookupKeysB.CurrencyCode
                description = StringTable.GetString2(1288282)
        End Select
        ' When a Case matches, the shortened name is discarded and the table text alone is
        ' returned. Otherwise the shortened name is returned, and it equals fieldName when the
        ' removed text was absent.
        Return description
    End Function

    ''' <summary>
    ''' Sets session texts, flags, layout values and time stamps, reads the start-up arguments in
    ''' Arguments, and prepares the installation. Calling it again resets every field it assigns,
    ''' including the time stamps.
    ''' </summary>
    Public Sub InitializeSession()
        ' Apollo's date format and century mode are set before every other step in this routine.
        ' In Visual Basic, -1 is the integer form of True.
        Apollo.ApolloAPI.sx_SetDateFormat(5)
        Apollo.ApolloAPI.sx_SetCentury(-1)
        ' ApplyEditionLimits runs before the defaults below. Any field it sets that this routine
        ' also assigns ends up with this routine's value.
        LicenseChecks.ApplyEditionLimits()
        ' IsBusy is cleared at the start of each session, so a busy flag left over from an earlier
        ' call does not carry over.
        IsBusy = False
        IsBusy = False
        ' Each of these Object fields receives a String, so a later cast to String succeeds on
        ' them.
        DocumentValue2 = StringTable.GetString2(737976)
        DocumentText17 = StringTable.GetString2(1288320)
        DocumentValue1 = StringTable.GetString2(1288342)
        DocumentValue3 = StringTable.GetString2(1288362)
        IsAutoSave = False
        ' IsAutoSave is turned off and ConfirmOnExit turned on, so after this call the choice to
        ' save rests with the user at exit.
        ConfirmOnExit = True
        ' CStr(0) gives the text "0".
        StatusCode = CStr(0)
        ' Assigned a table text on every call, which replaces any format stored by other code
        ' since the last call.
        ReportDateFormat = StringTable.GetString2(1288382)
        ReportSignerText = StringTable.GetString2(1288404)
        DocumentText13 = StringTable.GetString2(1288424)
        HelpUrl = StringTable.GetString2(1288438)
        SupportEmail = StringTable.GetString2(1288452)
        ReportTargetText = StringTable.GetString2(1288466)
        WebsiteUrl = StringTable.GetString2(1288480)
        ReportSourceText = StringTable.GetString2(1288494)
        FormHeaderText = StringTable.GetString2(1288508)
        ReportStampText = StringTable.GetString2(1288522)
        FormFooterText = StringTable.GetString2(1288536)
        ReportTagText = StringTable.GetString2(1288550)
        FormWarningText = StringTable.GetString2(1288564)
        FormInfoText = StringTable.GetString2(1288584)
        FormHintText = StringTable.GetString2(1288604)
        FormStatusText = StringTable.GetString2(1288624)
        MenuCloseText = StringTable.GetString2(1288644)
        MenuOpenText = StringTable.GetString2(1288666)
        MenuSaveText = StringTable.GetString2(1288688)
        MenuPrintText = StringTable.GetString2(1288710)
        MenuExportText = StringTable.GetString2(1288732)
        MenuImportText = StringTable.GetString2(1288754)
        MenuEditText = StringTable.GetString2(1288776)
        MenuViewText = StringTable.GetString2(1288804)
        MenuHelpText = StringTable.GetString2(1288832)
        MenuFileText = StringTable.GetString2(1288854)
        MenuToolsText = StringTable.GetString2(1288876)
        MenuReportsText = StringTable.GetString2(1288904)
        MenuWindowText = StringTable.GetString2(1288932)
        ButtonOkText = StringTable.GetString2(1288954)
        ButtonYesText = StringTable.GetString2(1288976)
        ButtonNoText = StringTable.GetString2(1288998)
        ButtonApplyText = StringTable.GetString2(1289020)
        ButtonResetText = StringTable.GetString2(1289042)
        ButtonSearchText = StringTable.GetString2(1289064)
        ButtonAddText = StringTable.GetString2(1289084)
        ButtonRemoveText = StringTable.GetString2(1289104)
        ButtonEditText = StringTable.GetString2(254782)
        FormSubheadText = StringTable.GetString2(1289126)
        ReportNotesText = StringTable.GetString2(1289140)
        FormNoteText = StringTable.GetString2(1289154)
        ReportBodyText = StringTable.GetString2(1289168)
        FormCaptionText = StringTable.GetString2(1289182)
        FormTooltipText = StringTable.GetString2(1289196)
        ' This sets HeaderRowHeight back to its declared value of 15, so a repeated call restores
        ' it.
        HeaderRowHeight = 15
        ' Sets the Short field to 9 on every call. Its declaration gives no initial value, so it
        ' is 0 until this runs.
        BorderWidth = 9
        ButtonBackText = StringTable.GetString2(1289210)
        ButtonFinishText = StringTable.GetString2(1289224)
        ButtonNewText = StringTable.GetString2(1289238)
        ButtonCloseText = StringTable.GetString2(1289252)
        ButtonPrintText = StringTable.GetString2(1289266)
        ButtonBrowseText = StringTable.GetString2(1289280)
        ButtonRefreshText = StringTable.GetString2(1289294)
        ButtonExportText = StringTable.GetString2(1289308)
        ButtonSaveText = StringTable.GetString2(1289322)
        ButtonCancelText = StringTable.GetString2(1289336)
        ButtonApproveText = StringTable.GetString2(1289350)
        ButtonPostText = StringTable.GetString2(1289364)
        ButtonRejectText = StringTable.GetString2(1289378)
        ButtonSendText = StringTable.GetString2(1289392)
        ButtonCalculateText = StringTable.GetString2(1289406)
        ButtonLogoutText = StringTable.GetString2(1289420)
        ButtonSelectText = StringTable.GetString2(91072)
        ButtonUploadText = StringTable.GetString2(1289434)
        ButtonHelpText = StringTable.GetString2(1289448)
        ButtonDownloadText = StringTable.GetString2(1289462)
        ButtonCopyText = StringTable.GetString2(1289476)
        ButtonFilterText = StringTable.GetString2(1289490)
        ButtonCheckText = StringTable.GetString2(1289504)
        ButtonSortText = StringTable.GetString2(1289518)
        ButtonCreateText = StringTable.GetString2(1289532)
        ButtonGoText = StringTable.GetString2(1289546)
        ButtonDeleteText = StringTable.GetString2(1289560)
        ButtonStopText = StringTable.GetString2(1289574)
        ButtonClearText = StringTable.GetString2(1289588)
        ButtonStartText = StringTable.GetString2(1289602)
        ButtonRedoText = StringTable.GetString2(285874)
        ButtonPauseText = StringTable.GetString2(1289616)
        ButtonUndoText = StringTable.GetString2(1289630)
        ButtonResumeText = StringTable.GetString2(1289644)
        ButtonPasteText = StringTable.GetString2(1289658)
        ButtonRetryText = StringTable.GetString2(1289672)
        ButtonSkipText = StringTable.GetString2(1289686)
        ButtonIgnoreText = StringTable.GetString2(1289700)
        ButtonAllText = StringTable.GetString2(1289714)
        ButtonNoneText = StringTable.GetString2(1289728)
        ButtonInvertText = StringTable.GetString2(1289742)
        ButtonMoreText = StringTable.GetString2(1289756)
        ButtonLessText = StringTable.GetString2(1289770)
        ButtonDetailsText = StringTable.GetString2(1289784)
        ButtonOptionsText = StringTable.GetString2(1289798)
        ButtonSettingsText = StringTable.GetString2(1289812)
        ButtonAboutText = StringTable.GetString2(1289826)
        ButtonExitText = StringTable.GetString2(1289840)
        ButtonHomeText = StringTable.GetString2(1289854)
        ButtonListText = StringTable.GetString2(1289868)
        ButtonGridText = StringTable.GetString2(1289882)
        ButtonChartText = StringTable.GetString2(1289896)
        ButtonTodayText = StringTable.GetString2(1289910)
        ButtonYesterdayText = StringTable.GetString2(1289924)
        ButtonWeekText = StringTable.GetString2(1289938)
        ButtonMonthText = StringTable.GetString2(1289952)
        ButtonTomorrowText = StringTable.GetString2(1289966)
        ButtonFirstText = StringTable.GetString2(1289980)
        ButtonPreviousText = StringTable.GetString2(1289994)
        ButtonLastText = StringTable.GetString2(1290008)
        ButtonFollowingText = StringTable.GetString2(1290022)
        ButtonYearText = StringTable.GetString2(1290036)
        ButtonJumpText = StringTable.GetString2(1290050)
        ButtonZoomText = StringTable.GetString2(1290064)
        ButtonLinkText = StringTable.GetString2(1290078)
        ButtonSplitText = StringTable.GetString2(1290092)
        ButtonUnlinkText = StringTable.GetString2(1290106)
        ButtonMergeText = StringTable.GetString2(1290120)
        ButtonLockText = StringTable.GetString2(1290134)
        ButtonScanText = StringTable.GetString2(1290148)
        ButtonUnlockText = StringTable.GetString2(1290162)
        ButtonArchiveText = StringTable.GetString2(1290176)
        ButtonReturnText = StringTable.GetString2(1290190)
        ButtonBookText = StringTable.GetString2(1290204)
        ButtonShipText = StringTable.GetString2(1290218)
        ButtonRestoreText = StringTable.GetString2(1290232)
        ButtonInvoiceText = StringTable.GetString2(1290246)
        ButtonPayText = StringTable.GetString2(1075880)
        ComboBoxDefault = StringTable.GetString2(1290260)
        ListBoxDefault = StringTable.GetString2(1290274)
        ' These four buffers are set to empty text rather than Nothing, so string members can be
        ' called on them right after this routine.
        DraftText = ""
        TextBoxDefault = ""
        ScratchText = ""
        BufferText = ""
        ReportTitlePrefix = StringTable.GetString2(1290288)
        ReportTitleSuffix = StringTable.GetString2(1290320)
        ReportFooterPrefix = StringTable.GetString2(1290340)
        ReportFooterSuffix = StringTable.GetString2(1290370)
        ReportHeaderPrefix = StringTable.GetString2(1290390)
        ReportHeaderSuffix = StringTable.GetString2(1290414)
        ReportSubtitleText = StringTable.GetString2(1290440)
        ReportNumberText = StringTable.GetString2(1290472)
        ReportPeriodText = StringTable.GetString2(1290498)
        ReportRegionText = StringTable.GetString2(1290520)
        ReportBranchText = StringTable.GetString2(1290546)
        ReportDepartmentText = StringTable.GetString2(1290580)
        ReportDivisionText = StringTable.GetString2(1290604)
        ReportApprovedByText = StringTable.GetString2(1290632)
        ' This uses the same key as ButtonEditText.
        ReportEditText = StringTable.GetString2(254782)
        ' Reset to empty text on every call, clearing any note from an earlier session.
        ReportEditorNote = ""
        CostCenter = StringTable.GetString2(1290660)
        LedgerAccount = StringTable.GetString2(1290684)
        BudgetCode = StringTable.GetString2(1290698)
        OpenLabel = StringTable.GetString2(1290712)
        CloseLabel = StringTable.GetString2(1290734)
        SaveLabel = StringTable.GetString2(1290756)
        CancelLabel = StringTable.GetString2(1290778)
        ConfirmLabel = StringTable.GetString2(1290814)
        RefreshLabel = StringTable.GetString2(1290850)
        HelpLabel = StringTable.GetString2(1290886)
        AboutLabel = StringTable.GetString2(1290924)
        ReportNullText = StringTable.GetString2(1290954)
        DocumentText45 = StringTable.GetString2(1290970)
        ReportLegendText = StringTable.GetString2(1290986)
        ReportFlagText = StringTable.GetString2(1291000)
        ReportSectionText = StringTable.GetString2(1291020)
        ReportColumnHeader = StringTable.GetString2(1291040)
        ReportGroupFooter = StringTable.GetString2(557030)
        ReportTotalText = StringTable.GetString2(1291056)
        ' These three reuse the keys of ReportColumnHeader, ReportGroupFooter and ReportTotalText,
        ' so each pair starts out identical.
        ReportColumnText = StringTable.GetString2(1291040)
        ReportFieldText = StringTable.GetString2(557030)
        ReportLineText = StringTable.GetString2(1291056)
        ' DefaultIndent is a Short, and 1 converts from the Integer literal without loss.
        DefaultIndent = 1
        DefaultPageLabel = StringTable.GetString2(1261412)
        ReportCaptionText = StringTable.GetString2(1291070)
        ReportNoteHeader = StringTable.GetString2(1291090)
        DefaultStatusText = StringTable.GetString2(554472)
        ' Space(n) returns a string of n blanks, so Space(20).Length is 20 and Space(30).Length is
        ' 30.
        SpacerTwenty = Space(20)
        SpacerThirty = Space(30)
        PaddedSpacer = Space(30)
        ' A single clock reading is shared by CurrentDateTimeText, KeyInput and LastRunStamp, so
        ' all three start out identical. DateTime.Now is local time, and ToString applies the
        ' current culture to any culture-dependent parts of the format.
        CurrentDateTimeText = DateTime.Now.ToString(StringTable.GetString2(1114))
        KeyInput = CurrentDateTimeText
        LastRunStamp = CurrentDateTimeText
        ' Set after the clock stamp above, so it does not affect how CurrentDateTimeText was
        ' formatted.
        DisplayFormatText = StringTable.GetString2(1580)
        ' Clearing these four on every call means display options from an earlier session do not
        ' carry over.
        ShowTotals = False
        ShowPrices = False
        IsCompact = False
        ShowFooter = False
        ' These Doubles default to 0 as fields. They are reset to 1 on every call of this routine.
        ScaleFactorY = 1
        ScaleFactorX = 1
        ZoomLevel = 1
        PrintScale = 1
        ' All four labels read the same key.
        HeaderLabel = StringTable.GetString2(96226)
        FooterLabel = StringTable.GetString2(96226)
        SubtotalLabel = StringTable.GetString2(96226)
        TotalLabel = StringTable.GetString2(96226)
        ' These lines repeat earlier assignments with the same keys and values. The later
        ' assignment wins, so any change must be made here as well.
        ReportNullText = StringTable.GetString2(1290954)
        DefaultIndent = 1
        DefaultStatusText = StringTable.GetString2(554472)
        ' SpacerTwenty is set back to 20 spaces just before argument handling. The argument branch
        ' below may overwrite it.
        SpacerTwenty = Space(20)
        ' Arguments is declared with upper bound 40, which gives 41 slots. This test holds unless
        ' the array is replaced elsewhere with a shorter one.
        If Arguments.Length > 10 Then
            ' If Arguments(10) is missing or empty, Trim or Substring(1) throws. The empty Catch
            ' then leaves ProductCode as it was.
            Try
                ' Trim removes leading and trailing white space first, so " XABC " becomes "XABC"
                ' before the contains test and before the first character is dropped.
                Dim argument As String = Arguments(10).Trim()
                ' ProductCode is replaced only when the upper-cased argument does not already
                ' contain it. The replacement drops the argument's first character, so "XABC"
                ' becomes "ABC".
                If Not argument.ToUpper().Contains(ProductCode) Then ProductCode = argument.Substring(1)
            Catch ex As Exception
            End Try
        End If
        ' This block must stay below the ProductCode override above, because PathSeparatorPrefix
        ' is built from the final ProductCode. And evaluates both operands, and neither has side
        ' effects here.
        If bypassCheck And Arguments.Length > 5 Then
            ' Slots 2 to 5 are read as they stand. A slot never filled is Nothing, which & and the
            ' Trim function treat as empty text, so these lines do not throw on it.
            ClientCode = Arguments(2)
            ' ProductCode here is the value left after the argument 10 override above, so an
            ' override changes this prefix too.
            PathSeparatorPrefix = ClientCode & ProductCode
            ' This replaces the 20 spaces set above with trimmed argument 3 plus a table text, so
            ' on this path SpacerTwenty no longer has a fixed length.
            SpacerTwenty = Trim(Arguments(3)) & StringTable.GetString2(37208)
            ' Stored exactly as passed, with no trimming.
            ArchiveKey = Arguments(4)
            ' KeyInput and then CurrentDateTimeText take argument 5 as given, in place of the
            ' clock stamp. LastRunStamp keeps the clock time set earlier.
            KeyInput = Arguments(5)
            CurrentDateTimeText = KeyInput
            ' PrepareInstallation runs on every call of this routine. Only this branch passes a
            ' client code.
            SetupInstaller.PrepareInstallation(ClientCode)
        Else
            ' On this path ClientCode, ArchiveKey and PathSeparatorPrefix are not assigned, so
            ' they keep whatever values they held before this call.
            SetupInstaller.PrepareInstallation("")
        End If
        ' Repeats the earlier assignment, so PaddedSpacer is 30 blanks after this routine on both
        ' argument paths.
        PaddedSpacer = Space(30)
        ' The value 4 is fixed and does not depend on Arguments.
        PaymentTermsDays = 4
        ' Only indexes 1 to 4 are set to 2. Index 0 keeps its default of 0.
        ColumnWeights(1) = 2
        ColumnWeights(2) = 2
        ColumnWeights(3) = 2
        ColumnWeights(4) = 2
        ' These four are filled with blanks to fixed widths of 8, 5, 5 and 10 characters rather
        ' than left as Nothing.
        CurrentFile = Space(8)
        ' DocumentText49 and ArchiveDocumentType get 5 blanks and DocumentText50 gets 10, so their
        ' Length is fixed until other code replaces them.
        DocumentText49 = Space(5)
        ArchiveDocumentType = Space(5)
        DocumentText50 = Space(10)
        ' CStr(1) gives the text "1" for both fields.
        DocumentText47 = CStr(1)
        ' Both fields end as the one-character text "1", replacing any earlier value.
        DocumentText48 = CStr(1)
    End Sub

    ''' <summary>
    ''' Document field keys, read from the string table when the class is first used. The fields are
    ''' writable, so changing one changes what GetFieldDescription matches.
    ''' </summary>
    Public Class LookupKeysB

        ''' <summary>
        ''' The first access to any LookupKeysB member runs all twelve initializers. If a
        ''' StringTable lookup throws, the failure surfaces as a TypeInitializationException, and
        ''' the class stays unusable for the rest of the process.
        ''' </summary>
        Public Shared DocumentKey As String = StringTable.GetString2(565966)
        ''' <summary>
        ''' GetFieldDescription compares against whatever value this field holds at call time, so
        ''' reassigning it changes which names match.
        ''' </summary>
        Public Shared DocumentNumber As String = StringTable.GetString2(1287498)
        Public Shared ReasonCode As String = StringTable.GetString2(1287464)
        Public Shared CustomerAccount As String = StringTable.GetString2(1287530)
        Public Shared SupplierAccount As String = StringTable.GetString2(1287596)

        Public Shared LineId As String = StringTable.GetString2(1287650)
        ''' <summary>
        ''' AppState also has fields named ItemCode, UnitOfMeasure and CurrencyCode. Inside this
        ''' class the bare name means the shared field here, and elsewhere in the module it means
        ''' the AppState field, which is why GetFieldDescription qualifies these names with
        ''' LookupKeysB.
        ''' </summary>
        Public Shared ItemCode As String = StringTable.GetString2(1287710)
        Public Shared UnitOfMeasure As String = StringTable.GetString2(1287822)
        Public Shared Quantity As String = StringTable.GetString2(1287740)
        Public Shared UnitPrice As String = StringTable.GetString2(1287790)
        Public Shared CurrencyCode As String = StringTable.GetString2(1287864)
        ''' <summary>
        ''' Not listed in GetFieldDescription, so a field name equal to this key gets back the name
        ''' with only the table text removed.
        ''' </summary>
        Public Shared ExtraLine As String = StringTable.GetString2(1358260)
    End Class

    ''' <summary>
    ''' Further field keys, read from the string table when the class is first used.
    ''' </summary>
    Public Class LookupKeysA
        ''' <summary>
        ''' GetFieldDescription does not compare against any of these ten keys, so a name equal to
        ''' one of them gets only the shortened form.
        ''' </summary>
        Public Shared LineDescription As String = StringTable.GetString2(1358230)

        Public Shared DocumentTotal As String = StringTable.GetString2(26292)
        Public Shared CompanyCode As String = StringTable.GetString2(848818)
        Public Shared JobYear As String = StringTable.GetString2(793098)
        Public Shared JobPrefix As String = StringTable.GetString2(1358240)
        Public Shared JobLine As String = StringTable.GetString2(1038130)
        ''' <summary>
        ''' OrderYear and JobYear read different keys, so they can hold different texts.
        ''' </summary>
        Public Shared OrderYear As String = StringTable.GetString2(793088)
        Public Shared AccountType As String = StringTable.GetString2(921974)
        Public Shared EntryLine As String = StringTable.GetString2(1358250)
        ''' <summary>
        ''' Like the other shared fields here, it is writable and keeps any value assigned to it for
        ''' the rest of the process.
        ''' </summary>
        Public Shared OrderPrefix As String = StringTable.GetString2(793080)
    End Class
End Module

End Namespace
