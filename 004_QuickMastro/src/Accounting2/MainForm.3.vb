' Starts the application from the main form. Two paths are chosen by the command-line arguments.
' With no task argument, or with the licensing prefix, it runs the license dialog loop and session
' setup, shows the main menu modally and then exits. Otherwise it reads company settings from the
' open Apollo table into AppState and runs the maintenance and record-loading steps. It then
' dispatches on the prefix of Arguments(1): most branches open one form or action and exit the
' process, and the rest fall through to show this form with its company and version labels.
' AppState and LicenseChecks carry all state between the two paths and the forms they open.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports QuickMastro.MsgBoxOverrides
Imports Resources2.StringTable
Imports SessionState
Imports Activation
Imports Activation2
Imports AmountTools
Imports CodeValues
Imports FolderSetup
Imports FileServices
Imports App.Launcher
Imports Data
Imports DatabaseRepair
Imports Connections
Imports EmailSender
Imports AccountImport4
Imports PriceListImport
Imports CertificateExport
Imports CertificationForms
Imports AccountingImport2
Imports VatRegisterReports
Imports App.VatRegister
Imports TrimesterForms
Imports Invoicing2
Imports ProgressDialogs

Namespace Accounting2
Partial Friend Class MainForm
    Inherits Form

#Region " SCHEDA PRINCIPALE"

    ''' <summary>
    ''' Every exit path ends the process through AppHelpers.ExitApplication or End. The only paths
    ''' that return normally to the caller are the few branches that choose to keep running, the
    ''' Exit Sub cases in the balance-sheet branch, and the final label setup.
    ''' </summary>
    Private Sub RunStartup()
        ' The main menu is created first so both paths can use it. ScreenInfo points at the same
        ' object, and the menu is told which monitor holds the cursor so it opens where this form
        ' is moved next.
        AppState.MainMenuForm = New frm__MainMenu()
        AppState.MainMenuForm.pubMainScreen = Screen.FromPoint(Cursor.Position)
        AppState.ScreenInfo = AppState.MainMenuForm
        Me.Location = Screen.FromPoint(Cursor.Position).Bounds.Location
        ApolloAPI.sx_SetDeleted(-1)

        ' Only Cancel exits. Retry, which is the non-default button, simply continues startup; the
        ' screen size is not checked again.
        If Not CheckScreenSize() Then
            If MsgBox(GetString2(1123364), MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, GetString2(1720)) = MsgBoxResult.Cancel Then
                AppHelpers.ExitApplication(False, "")
                End
            End If
        End If

        lblAzienda.Text = ""
        ' All Apollo tables are closed before any later step opens them, so the startup begins
        ' with no table selected.
        ApolloAPI.sx_CloseAll()

        ' With KeyPreview on, the form receives key events before its child controls do.
        Me.KeyPreview = True

        ' These hold fixed-width blank values of 5, 5 and 10 spaces, not empty strings.
        AppState.MovementNumber = Space(5)
        AppState.ArchiveDocumentType = Space(5)
        AppState.RegisterDate = Space(10)

        AppState.ListCommand = GetString2(1580)

        AppState.TablesFileName = GetString2(480)

        LicenseChecks.RegistrationKey = GetString2(8578)

        ' This is the interactive path, taken when Arguments has at most one element or its second
        ' element starts with the licensing prefix. Everything after this block reads Arguments(4)
        ' to Arguments(6) without a length check, so the argument-driven path needs at least seven
        ' elements.
        If AppState.Arguments.Length <= 1 OrElse AppState.Arguments(1).StartsWith(GetString2(1123240)) Then

            Dim licenseForm As LicensingMAIN
            Dim activationValue As Integer
            Dim versionSuffix, detailText, flagText As String

            ' Edition text and the amount-validation flag are taken from the arguments only when
            ' the licensing prefix comes with at least seven arguments. Otherwise both keep
            ' whatever values they already had.
            If AppState.Arguments.Length >= 7 AndAlso AppState.Arguments(1).StartsWith(GetString2(1123240)) Then
                detailText = AppState.Arguments(5).Trim
                flagText = AppState.Arguments(6).Trim
                LicenseChecks.DetailText = detailText
                AppState.ValidateAmounts = False
                If flagText.Trim.StartsWith(GetString2(425290)) Then
                    AppState.ValidateAmounts = True
                End If
            End If

            '*** Loop nel caso di licenza temporanea scaduta.
            Do While (True)
                ' A new LicensingMAIN is built on each pass, so every pass shows a fresh dialog.
                ' If the dialog does not report a valid activation, End stops the process at once,
                ' without ExitApplication.
                licenseForm = New LicensingMAIN()
                licenseForm.ShowDialog()
                If Not licenseForm.pubIsActivationValid Then
                    End
                End If

                ' Val turns a non-numeric or empty activation code into 0. This value later
                ' decides whether the activation menu item stays enabled.
                activationValue = CInt(Val(LicenseChecks.ActivationCode))

                ' FailureCount is used here as a day count: the days from today to the date parsed
                ' from the prefix followed by VersionNumber. A date 10 days ahead gives 10, and a
                ' date 5 days past gives -5.
                LicenseChecks.FailureCount = CInt(DateDiff(DateInterval.Day, Now.Date, AppHelpers.ParseDate(GetString2(265356) & LicenseChecks.VersionNumber)))
                AppState.nr_days_to_go = CStr(LicenseChecks.FailureCount)

                ' A notice with the remaining days and the purchase link appears only when 0 to 34
                ' days remain.
                If LicenseChecks.FailureCount < 35 And LicenseChecks.FailureCount >= 0 Then
                    Dim noticeText As String = GetString2(1123484) & Str(LicenseChecks.FailureCount) & GetString2(1123554)
                    MsgBox(noticeText & GetString2(1866) & LicenseChecks.PurchaseUrl, MsgBoxStyle.Information, GetString2(1720))
                End If

                ' The loop runs again only when the date is more than 90 days past. At -91 the
                ' message appears, the setting file is deleted and the license dialog reopens. At
                ' -90 or more the loop ends.
                If LicenseChecks.FailureCount < -90 Then
                    MsgBox(GetString2(1123572) & LicenseChecks.VersionNumber & GetString2(1123592) & LicenseChecks.PurchaseUrl, MsgBoxStyle.Information, GetString2(1720))
                    licenseForm.settings.DeleteSettingFile()
                Else
                    Exit Do
                End If
            Loop

            '*** Blocco se licenza non attiva.
            If Not DataHelper.CheckLicense() Then
                AppHelpers.ExitApplication(False, "")
            End If

            LicenseChecks.DocumentType = ""
            LicenseChecks.IsLicensed = True

            ' Substring(2) drops the first two characters of VersionNumber, so "ABCD" gives "CD".
            ' A VersionNumber shorter than two characters throws here.
            versionSuffix = LicenseChecks.VersionNumber.Substring(2)
            ' There is no Case Else. A key that matches none of these leaves DocumentType
            ' empty, as set at 113, and leaves DetailText unchanged.
            Select Case LicenseChecks.RegistrationKey
                Case versionSuffix & GetString2(28506)
                    LicenseChecks.DocumentType = GetString2(349654)
                    LicenseChecks.DetailText = GetString2(1123622)
                Case versionSuffix & GetString2(1123636)
                    LicenseChecks.DocumentType = GetString2(90530)
                    LicenseChecks.DetailText = GetString2(1102626)
                Case versionSuffix & GetString2(545386)
                    LicenseChecks.DocumentType = GetString2(624816)
                    LicenseChecks.DetailText = GetString2(1102508)
                Case versionSuffix & GetString2(1123644)
                    LicenseChecks.DocumentType = GetString2(232906)
                    LicenseChecks.DetailText = GetString2(1102598)
                Case versionSuffix & GetString2(1123652)
                    LicenseChecks.DocumentType = GetString2(246952)
                    LicenseChecks.DetailText = GetString2(1102566)
                Case versionSuffix & GetString2(1123660)
                    LicenseChecks.DocumentType = GetString2(690)
                    LicenseChecks.DetailText = GetString2(1102534)
            End Select

            ' The extra text is appended to whatever DetailText the Select Case left, including an
            ' unchanged value.
            If LicenseChecks.LastActivationCode = GetString2(1106360) Then
                LicenseChecks.DetailText &= GetString2(1123668)
            End If

            ' The session is initialized before setup reads the company data. The argument-driven
            ' path below keeps the same order.
            AppState.InitializeSession()

            '*** Leggo dati ente

            If Not SetupRoutines.RunSetup() Then
                Call AppHelpers.ExitApplication(False, "")
            End If

            lblLicenza.Text = ""
            ' The form is hidden and the menu is shown modally. When the menu closes, the process
            ' exits, so this path never reaches the argument-driven code.
            Me.Visible = False

            ' The activation menu item is disabled when the numeric activation value is 0 or
            ' negative, which includes a non-numeric activation code.
            If Not (activationValue > 0) Then
                AppState.MainMenuForm.AttivazioneToolStripMenuItem.Enabled = False
            End If

            AppState.MainMenuForm.pubStartSelAzienda = True
            AppState.MainMenuForm.ShowDialog()

            Call AppHelpers.ExitApplication(False, "")
            ' Exit Sub keeps control out of the argument-driven code in case ExitApplication
            ' returns.
            Exit Sub

        End If

        lblLicenza.Text = ""

        ' bypassCheck is set here and is not cleared anywhere in this method. Because of that, the
        ' migration block near the end runs only if a call made in between resets it.
        AppState.bypassCheck = True
        ' Arguments(4) fills both KeyInput and CurrentDateTimeText. After setup,
        ' CurrentDateTimeText is copied again from KeyInput.
        AppState.KeyInput = AppState.Arguments(4)
        AppState.CurrentDateTimeText = AppState.Arguments(4)
        Dim editionArg As String = AppState.Arguments(5).Trim
        Dim flagArg As String = AppState.Arguments(6).Trim

        LicenseChecks.DetailText = editionArg

        AppState.ValidateAmounts = False

        If flagArg.Trim.StartsWith(GetString2(425290)) Then
            AppState.ValidateAmounts = True
        End If

        ' The default document type is set first. The If statements below are independent, not
        ' ElseIf, so when the edition text matches more than one prefix, the last match wins. The
        ' first check assigns the same value as the default.
        LicenseChecks.DocumentType = GetString2(246952)
        LicenseChecks.IsLicensed = True

        ' These edition-to-type pairs are the same as in the interactive Select Case. An edition
        ' text that starts with none of these prefixes keeps the default type.
        If editionArg.StartsWith(GetString2(1102566)) Then
            LicenseChecks.DocumentType = GetString2(246952)
        End If

        If editionArg.StartsWith(GetString2(1102598)) Then
            LicenseChecks.DocumentType = GetString2(232906)
        End If
        If editionArg.StartsWith(GetString2(1102626)) Then
            LicenseChecks.DocumentType = GetString2(90530)
        End If
        If editionArg.StartsWith(GetString2(1102508)) Then
            LicenseChecks.DocumentType = GetString2(624816)
        End If
        If editionArg.StartsWith(GetString2(1123622)) Then
            LicenseChecks.DocumentType = GetString2(349654)
        End If

        AppState.InitializeSession()

        '*** Leggo dati ente

        If Not SetupRoutines.RunSetup() Then
            Call AppHelpers.ExitApplication(False, "")
        End If

        ' CurrentDateTimeText is reassigned from KeyInput after setup, and ClientNote takes the
        ' archive key. Both are overwritten later once the company record is read.
        AppState.CurrentDateTimeText = AppState.KeyInput
        AppState.ClientNote = AppState.ArchiveKey

        Dim basePath As String = AppState.PathSeparatorPrefix & AppState.SpacerTwenty
        Dim settingValue As String
        ' The required file name is made of the base path, the report source text, the archive key
        ' and a fixed suffix. If the file is missing, the message shows that name and path, and
        ' the process exits.
        Dim checkFile As String = basePath & AppState.ReportSourceText & AppState.ArchiveKey & GetString2(90252)

        If Not DataHelper.FileExists(checkFile) Then
            MsgBox(GetString2(1123710) & AppState.ArchiveKey & GetString2(331932) & AppState.ReportSourceText & AppState.ArchiveKey & GetString2(1123744) & basePath, MsgBoxStyle.Critical, GetString2(1720))
            Call AppHelpers.ExitApplication(False, "")
        End If

        ' The file is set, the paths are initialized and the batch is run, in that order, before
        ' the first field is read. The sx_GetString calls below read fields of the Apollo record
        ' that is current afterwards.
        FileSetup.rll_setfile()

        Bootstrapper.InitializePaths()

        BatchRunner.RunUnorderedBatch("", True)

        ' PaddedSpacer holds the name field of the first record here. After the move to record 2,
        ' it is extended with that record's field.
        AppState.PaddedSpacer = ApolloAPI.sx_GetString(GetString2(79050)).Trim
        AppState.SpacerThirty = AppState.PaddedSpacer
        ' CInt(Val(...)) turns an empty or non-numeric field into 0. CacheMinutes is later
        ' compared with 6 and 7 to choose the balance-sheet handling and the button text.
        AppState.CacheMinutes = CInt(Val(ApolloAPI.sx_GetString(GetString2(251364))))

        AppState.CompanyAddress1 = ApolloAPI.sx_GetString(GetString2(695100))
        AppState.SecondaryTitle = ApolloAPI.sx_GetString(GetString2(695124))
        AppState.CompanyPhone = ApolloAPI.sx_GetString(GetString2(695140)).Trim
        ' Passing the value through Val drops leading zeros and any text: "00123" becomes "123",
        ' and a non-numeric field becomes "0".
        AppState.CompanyPostalCity = CStr(Val(ApolloAPI.sx_GetString(GetString2(314570))))

        ' CurrencyCode, CurrencySymbol and UnitOfMeasure are read again further down with Trim, so
        ' their final values are the trimmed ones.
        AppState.CurrencyCode = ApolloAPI.sx_GetString(GetString2(425362))
        AppState.CurrencySymbol = ApolloAPI.sx_GetString(GetString2(425384))

        AppState.UnitOfMeasure = ApolloAPI.sx_GetString(GetString2(425242))
        AppState.LocationName = ApolloAPI.sx_GetString(GetString2(79034)).Trim
        AppState.TaxCode = ApolloAPI.sx_GetString(GetString2(452476)).Trim

        ' IsAutoSave is true only when the field's numeric value is exactly 1; for example "1" or
        ' "1.0". Empty or any other value gives false.
        If Val(ApolloAPI.sx_GetString(GetString2(425566))) = 1 Then
            AppState.IsAutoSave = True
        Else
            AppState.IsAutoSave = False
        End If


        ' Each flag is reset to False first and set True only on an exact match after trimming, so
        ' a flag never keeps a stale value from an earlier run.
        settingValue = Trim(ApolloAPI.sx_GetString(GetString2(453494)))
        AppState.IsArchiveEnabled = False
        If settingValue = GetString2(106) Then
            AppState.IsArchiveEnabled = True
        End If

        AppState.IsInventoryTracked = False

        settingValue = ApolloAPI.sx_GetString(GetString2(425406)).Trim

        If settingValue = GetString2(106) Then
            AppState.IsInventoryTracked = True
        End If

        ' ArchivePath and ImportNote are stored in upper case, but ImportPath keeps its original
        ' case.
        AppState.ArchivePath = Trim(ApolloAPI.sx_GetString(GetString2(174250))).ToUpper
        AppState.ImportNote = Trim(ApolloAPI.sx_GetString(GetString2(104080))).ToUpper

        AppState.ImportPath = Trim(ApolloAPI.sx_GetString(GetString2(104088)))

        AppState.RoundingMode = CInt(Val(ApolloAPI.sx_GetString(GetString2(453474))))

        AppState.CurrencyCode = ApolloAPI.sx_GetString(GetString2(425362)).Trim
        AppState.CurrencySymbol = ApolloAPI.sx_GetString(GetString2(425384)).Trim
        AppState.UnitOfMeasure = ApolloAPI.sx_GetString(GetString2(425242)).Trim

        AppState.RoundingFactor = Val(ApolloAPI.sx_GetString(GetString2(425424)))

        AppState.BackupPath = ApolloAPI.sx_GetString(GetString2(415454)).Trim
        AppState.LogPath = ApolloAPI.sx_GetString(GetString2(415476)).Trim

        AppState.TempPath = ApolloAPI.sx_GetString(GetString2(453876)).Trim
        AppState.SignatureText = ApolloAPI.sx_GetString(GetString2(453898)).Trim

        AppState.PackSize = ApolloAPI.sx_GetString(GetString2(425684)).Trim

        AppState.ReportFormatText = ApolloAPI.sx_GetString(GetString2(659988)).Trim
        AppState.ReportOwnerText = ApolloAPI.sx_GetString(GetString2(425704)).Trim

        ' The typed getters return numbers directly. This differs from the fields above, which go
        ' through Val or CInt(Val(...)).
        AppState.PageMarginInches = ApolloAPI.sx_GetDouble(GetString2(453742))

        AppState.MonthStart = ApolloAPI.sx_GetInteger(GetString2(453582))
        AppState.DayStart = ApolloAPI.sx_GetInteger(GetString2(453602))
        AppState.RetryLimit = ApolloAPI.sx_GetInteger(GetString2(453622))
        AppState.LockTimeoutMs = ApolloAPI.sx_GetInteger(GetString2(453642))
        AppState.FirstPageNumber = ApolloAPI.sx_GetInteger(GetString2(453662))
        AppState.CopyCount = ApolloAPI.sx_GetInteger(GetString2(453682))
        AppState.FinconMode = ApolloAPI.sx_GetInteger(GetString2(453702))
        AppState.YearStart = ApolloAPI.sx_GetInteger(GetString2(453722))
        AppState.BatchSize = ApolloAPI.sx_GetInteger(GetString2(233818))

        ' All four print flags start as False. Each one becomes True only if the same field holds
        ' the match value in its own record.
        AppState.IsLandscape = False
        AppState.ShowPageNumbers = False
        AppState.ShowLogo = False
        AppState.ShowDateStamp = False

        ' The table must have at least four records. Record 2 supplies the second half of the
        ' name, and records 1 to 4 supply the four flags in a fixed order.
        ApolloAPI.sx_Go(2)

        ' The first-record name loses its trailing spaces, then the separator and the record-2
        ' field are appended and the whole is trimmed. Names "A" and "B" with separator S give "A"
        ' & S & "B".
        AppState.PaddedSpacer = (AppState.PaddedSpacer.TrimEnd & GetString2(480) & ApolloAPI.sx_GetString(GetString2(79050))).Trim
        AppState.SpacerThirty = AppState.PaddedSpacer

        ApolloAPI.sx_Go(1)
        If ApolloAPI.sx_GetString(GetString2(453430)) = GetString2(106) Then
            AppState.IsLandscape = True
        End If

        ApolloAPI.sx_Go(2)
        If ApolloAPI.sx_GetString(GetString2(453430)) = GetString2(106) Then
            AppState.ShowPageNumbers = True
        End If

        ApolloAPI.sx_Go(3)
        If ApolloAPI.sx_GetString(GetString2(453430)) = GetString2(106) Then
            AppState.ShowLogo = True
        End If

        ApolloAPI.sx_Go(4)
        If ApolloAPI.sx_GetString(GetString2(453430)) = GetString2(106) Then
            AppState.ShowDateStamp = True
        End If

        ' The table is closed before the maintenance steps, which work with their own files.
        ApolloAPI.sx_Close()

        ' ClientNote takes characters 9 and 10 of CurrencyCode. When characters 7 to 10 are
        ' "2021", ClientNote becomes "21", which the certificate branch compares with 21. A
        ' shorter code gives fewer characters or an empty string.
        AppState.ClientNote = Mid(AppState.CurrencyCode, 9, 2)
        AppState.ArchiveKey = AppState.ClientNote

        DatabaseMaintenance.EnsureDirectoryExists()
        DatabaseMaintenance.CheckRequiredFiles()

        ' The same call, with all flags False, is made for each of five AppState values in turn.
        LicenseVerifier.RunProcess(AppState.ReportNotesText, False, False, False)
        LicenseVerifier.RunProcess(AppState.ItemCategory, False, False, False)
        LicenseVerifier.RunProcess(AppState.SupplierName, False, False, False)
        LicenseVerifier.RunProcess(AppState.SupplierCode, False, False, False)
        LicenseVerifier.RunProcess(AppState.WarehouseName, False, False, False)

        ' The records are loaded before the expiry dates are computed from them.
        LoadRecords()
        ActivationHelper.ComputeExpiryDates()

        ' This prefix only changes ListCommand. It exits nothing, so the remaining prefix checks
        ' and the normal form display still run.
        If AppState.Arguments(1).StartsWith(GetString2(210540)) Then
            AppState.ListCommand = GetString2(173948)
        End If

        ' From here on, each prefix usually sets ListCommand, runs one action and exits. Because
        ' the tests use StartsWith in sequence, a branch that does not exit lets the later tests
        ' run too.
        If AppState.Arguments(1).StartsWith(GetString2(1123760)) Then
            AppState.ListCommand = GetString2(173948)
            RunPrintLoop(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1123788)) Then
            AppState.ListCommand = GetString2(173948)
            OnEditInvoiceLinesClick(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1123822)) Then
            AppState.ListCommand = GetString2(173948)
            ' This calls this form's own ExitApplication handler with no sender, and then ends the
            ' process through AppHelpers.
            ExitApplication(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1123854)) Then
            AppState.ListCommand = GetString2(173948)
            RunFilterPreview()
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1123880)) Then
            ' The settings file path is the twelfth argument, so this branch needs at least 12
            ' arguments. If the file does not exist, nothing is shown and control falls through to
            ' the later checks.
            Dim settingsFile As String = AppState.Arguments(11).Trim ' Nome file
            If File.Exists(settingsFile) Then
                Dim fileText As String = File.ReadAllText(settingsFile)
                ' Entries are separated by tabs. Each entry is a key, a one-character separator
                ' and a value; for example, KEY followed by the separator and "report" gives the
                ' key "KEY" and the value "report". An entry without the separator makes IndexOf
                ' return -1, and Substring(0, -1) then throws.
                Dim rows As String() = fileText.Split(Chr(9))
                Dim reportName As String = ""

                For Each row As String In rows
                    If Trim(row) <> "" Then
                        Dim splitIndex As Integer = row.IndexOf(GetString2(422104))
                        Dim part1 As String = row.Substring(splitIndex + 1)
                        Dim part0 As String = Trim(row.Substring(0, splitIndex))
                        ' Keys are upper-cased here, so matching is case-insensitive. If several
                        ' entries carry the report key, the last one wins.
                        Dim keyName As String = part0.ToUpper

                        Select Case keyName

                            Case GetString2(1123920)
                                reportName = part1

                        End Select
                    End If
                Next

                ' The report name is trimmed and given a fixed suffix. If no entry matched, only
                ' the suffix is passed.
                AppState.MainMenuForm.OpenReportForm(Trim(reportName) & GetString2(480))

                Call AppHelpers.ExitApplication(False, "")
            End If
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1123944)) Then
            Call RunStartupChecks(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1123984)) Then
            ' attachmentPath records the last attachment entry read. That file is deleted once the
            ' reply file has been written, whether or not the mail was sent.
            Dim attachmentPath As String = "" 'Indica se esiste allegato e cancella alla fine

            Dim settingsFile As String = AppState.Arguments(11).Trim ' Nome file
            If File.Exists(settingsFile) Then
                Dim fileText As String = File.ReadAllText(settingsFile)
                Dim rows As String() = fileText.Split(Chr(9)) ' tab
                Dim emailForm As New EmailSenderForm
                ' proceed stays True unless the multi-send entry is present. If several such
                ' entries appear, only the last result counts.
                Dim proceed As Boolean = True '*** Procede

                With emailForm
                    ' Entries are applied in file order, so order matters. The prepend entry puts
                    ' its text before whatever body is already set, and the method calls run
                    ' against the fields set by earlier entries. Keys are compared
                    ' case-sensitively here, unlike in the report branch.
                    For Each row As String In rows
                        If Trim(row) <> "" Then
                            Dim splitIndex As Integer = row.IndexOf(GetString2(422104))
                            Dim part1 As String = row.Substring(splitIndex + 1)
                            Dim part0 As String = Trim(row.Substring(0, splitIndex))
                            Select Case part0
                                Case GetString2(1124010)
                                    .Text = part1
                                Case GetString2(1124028)
                                    proceed = emailForm.InvioMultiNoAllegatoPredef()
                                Case GetString2(1124084)
                                    emailForm.InviaSenzaChiedere()
                                Case GetString2(1124124)
                                    emailForm.SetData()
                                Case GetString2(1124142)
                                    ' Each switch entry first turns the feature off and turns it
                                    ' back on only when the upper-cased value matches, so an entry
                                    ' with any other value disables it.
                                    .IsToEmailEnabled = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .IsToEmailEnabled = True
                                    End If
                                Case GetString2(1124178)
                                    .RequestReadReceipt = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .RequestReadReceipt = True
                                    End If
                                Case GetString2(765364)
                                    .txtBcc.Text = part1
                                Case GetString2(765380)
                                    .txtCC.Text = part1
                                Case GetString2(1124212)
                                    ' Unlike the read-receipt entry above, this key can only turn
                                    ' the receipt request on; it never clears it.
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .RequestReadReceipt = True
                                    End If
                                Case GetString2(1124238)
                                    .CurrentCode = part1
                                Case GetString2(765452)
                                    .textSenderEmail.Text = part1
                                Case GetString2(765420)
                                    .textSenderName.Text = part1
                                Case GetString2(765340)
                                    .txtReplyTo.Text = part1
                                Case GetString2(770554)
                                    .textSubject.Text = part1
                                Case GetString2(765900)
                                    .textBody.Text = part1
                                Case GetString2(1124282)
                                    .textBody.Text = part1 & GetString2(2238) & .textBody.Text
                                Case GetString2(767270)
                                    .textSMTPServer.Text = part1
                                Case GetString2(765394)
                                    .textToEmail.Text = part1
                                Case GetString2(765950)
                                    ' The attachment list is cleared each time, so only the last
                                    ' attachment entry remains in the list.
                                    .listAttachments.Items.Clear()
                                    .listAttachments.Items.Add(part1)

                                    attachmentPath = part1
                                    '*** Disabilitazione oggetti
                                Case GetString2(1124316)
                                    .textSubject.Enabled = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .textSubject.Enabled = True
                                    End If
                                Case GetString2(1124358)
                                    .listAttachments.Enabled = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .listAttachments.Enabled = True
                                    End If
                                Case GetString2(1124408)
                                    .textToEmail.Enabled = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .textToEmail.Enabled = True
                                    End If
                                Case GetString2(1124450)
                                    .txtBcc.Enabled = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .txtBcc.Enabled = True
                                    End If
                                Case GetString2(1124482)
                                    .textSMTPServer.Enabled = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .textSMTPServer.Enabled = True
                                    End If
                                Case GetString2(1124530)
                                    .cmdAllegato.Enabled = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .cmdAllegato.Enabled = True
                                    End If
                                Case GetString2(1124572)
                                    .cmdReset.Enabled = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .cmdReset.Enabled = True
                                    End If
                                Case GetString2(1124608)
                                    .cmdSend.Visible = False
                                    If part1.ToUpper = GetString2(1124642) Then
                                        .cmdSend.Visible = True
                                    End If
                            End Select
                        End If
                    Next
                End With

                ' The reply file is the settings path plus a fixed suffix. A reply is written in
                ' all three outcomes: closed with ExitCode 27, completed, or not shown because
                ' proceed is False.
                Dim responseFile As String = settingsFile & GetString2(1124654) ' file risposta

                If proceed Then
                    emailForm.ShowDialog(Me)
                    If emailForm.ExitCode = 27 Then
                        File.WriteAllText(responseFile, GetString2(349076)) ' esco senza inviare
                    Else
                        Dim resultText As String = GetString2(1124666)
                        ' If one of the saved address values is Nothing, .Trim throws. The error
                        ' is shown, and the reply file still receives the text built up to that
                        ' point.
                        Try
                            resultText &= GetString2(1124676) & emailForm.SavedSenderEmail.Trim & GetString2(11550)
                            resultText &= GetString2(1124712) & emailForm.SavedRecipients.Trim & GetString2(11550)
                            resultText &= GetString2(1124740) & emailForm.SavedCcAddress.Trim & GetString2(11550)
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.OkOnly, GetString2(1124768))
                        End Try

                        File.WriteAllText(responseFile, resultText)
                    End If
                Else
                    File.WriteAllText(responseFile, GetString2(1124796))
                End If

                ' And evaluates File.Exists even when the path is empty. An empty path simply
                ' fails that check, so nothing is deleted.
                If attachmentPath <> "" And File.Exists(attachmentPath) Then
                    File.Delete(attachmentPath) ' delete allegato
                End If
            Else
                ' This message names the settings file that was not found, and the process exits
                ' afterwards.
                MsgBox(GetString2(1124840) & settingsFile, MsgBoxStyle.Critical, GetString2(1720))
            End If
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1124918)) Then
            AppState.ListCommand = GetString2(173948)
            Dim orderImportForm As New ImportForm()
            orderImportForm.ShowDialog(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1124946)) Then
            AppState.ListCommand = GetString2(173948)
            OpenEtsForm(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1124960)) Then
            AppState.ListCommand = GetString2(173948)
            OnSettingsButtonClick(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1124980)) Then
            AppState.ListCommand = GetString2(173948)
            OnClientsClick(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125002)) Then
            AppState.ListCommand = GetString2(173948)
            OpenAccountingReversal(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125048)) Then
            AppState.ListCommand = GetString2(173948)

            OnStartProcessing(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125076)) Then
            AppState.ListCommand = GetString2(173948)

            RunSelectionWorkflow(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125100)) Then
            AppState.ListCommand = GetString2(173948)
            Dim selectedYear As String = ""

            ' The price list is imported before the export form opens, using the flags True and
            ' False.
            PriceListModule.ImportPriceList(True, False)
            Dim filePath As String
            Dim exportForm As New CertificateExportForm
            If selectedYear <> "" Then
                exportForm.txtAnno.Text = selectedYear
            End If

            ' The selective-processing button is hidden when ClientNote is below 21. For example,
            ' "20" hides it and "21" shows it.
            If Val(AppState.ClientNote) < 21 Then
                exportForm.cmdElaborazSelettiva.Visible = False
            End If

            exportForm.ShowDialog()
            ' ExitCode 27 skips all further processing. The follow-up certification form opens
            ' only for a selected year of 2021 or later, so 2020 ends here.
            If exportForm._exitCode <> 27 Then
                selectedYear = exportForm.SelectedYear
                If Val(selectedYear) >= 2021 Then
                    Dim selectionCodes As String
                    Dim certForm As New CertificationForm
                    With certForm
                        .FlagOne = exportForm.IsSingleCertificate
                        .LastSequence = selectedYear

                        selectionCodes = ""

                        ' When selection codes are given, FilingType is cleared and the codes go
                        ' to GestioneLavorazioni instead.
                        If exportForm.SelectedAnagraficaCodes Is Nothing OrElse exportForm.SelectedAnagraficaCodes = "" Then
                            .FilingType = exportForm.Percipiente
                        Else
                            .FilingType = ""
                            selectionCodes = exportForm.SelectedAnagraficaCodes
                        End If

                        .FlagTwo = exportForm.AllPercipients
                        .IntValue = exportForm.NumCertificaz

                        filePath = Trim(exportForm.SelectedFilePath)

                        ' A selected file path loads that file and hides the selective button.
                        ' Without a path, GestioneLavorazioni receives the selection codes, which
                        ' may be empty.
                        If filePath <> "" Then
                            .cmdElaborazSelettiva.Visible = False
                            .LoadCertificationFile(filePath)
                        Else
                            .GestioneLavorazioni(selectionCodes)
                        End If

                        certForm.ShowDialog()
                    End With
                End If
            End If
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125136)) Then
            AppState.ListCommand = GetString2(173948)
            ' For CacheMinutes 6 or 7, the form fields are reset and the ETS balance form runs
            ' Elabora with its first two tabs hidden, and then the process exits.
            If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
                _currentFilter = CStr(0)
                _currentMode = 0

                Dim balanceForm As New frm_Bilanci_ETS
                With balanceForm
                    .SSTabCEE.TabPages(0).Visible = False
                    .SSTabCEE.TabPages(1).Visible = False
                    .Elabora(False, True)
                End With
            Else
                ' The year is read from characters 7 to 10 of CurrencyCode. When that year is 2016
                ' or later, or IsBatchTracked is True, every path returns from the method without
                ' exiting the process: 2018 and later also run the wizard, while 2017 and 2016
                ' just return. A year of 2015 with IsBatchTracked False reaches ExitApplication.
                If Val(Mid(AppState.CurrencyCode, 7, 4)) >= 2016 Or AppState.IsBatchTracked Then
                    If Val(Mid(AppState.CurrencyCode, 7, 4)) >= 2018 Then
                        RunInputWizard()
                        Exit Sub
                    ElseIf Val(Mid(AppState.CurrencyCode, 7, 4)) >= 2017 Then
                        Exit Sub
                    End If
                    Exit Sub
                End If
            End If

            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125172)) Then
            AppState.ListCommand = GetString2(173948)
            ShowBalanceSheet()
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125194)) Then
            AppState.ListCommand = GetString2(173948)
            OpenProgressDialog(Nothing, Nothing)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125224)) Then
            AppState.ListCommand = GetString2(173948)
            Dim entryImport As New EntryImportForm
            entryImport.ShowDialog(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125250)) Then
            AppState.ListCommand = GetString2(173948)
            Dim vatRegister As New VatRegisterForm
            vatRegister.ShowDialog(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        ' This branch neither sets ListCommand nor exits. After the XML invoice action, control
        ' continues with the later checks and the normal form display.
        If AppState.Arguments(1).StartsWith(GetString2(1125286)) Then
            OnCreateXmlInvoiceClick(Nothing, Nothing)
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125330)) Then
            AppState.ListCommand = GetString2(173948)
            RemoveDeletedRecords()
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125354)) Then
            Dim xmlInvoiceForm As New frm_FT_CREA_XML_15
            ' The invoice number and register are read from Arguments(8) and Arguments(9) without
            ' a length check, so this branch needs at least 10 arguments. CShort throws when the
            ' register value is outside the Short range.
            xmlInvoiceForm.PubNumFattura = AppState.Arguments(8).Trim
            xmlInvoiceForm.pubNUMREGISTRO = CShort(Val(AppState.Arguments(9).Trim))

            xmlInvoiceForm.LoadFattura(False, True)
            xmlInvoiceForm.ShowDialog(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125376)) Then
            Dim invoiceExport As New InvoiceExportForm
            ' The action mode and the report mode are set before the dialog is shown.
            invoiceExport.ActionMode2 = 1
            invoiceExport.SetReportMode(GetString2(54278))
            invoiceExport.ShowDialog(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125404)) Then
            Dim xmlImportForm As New frm_FTE_Import_FTELE_XML
            ' The period bounds are passed only when there are at least 10 arguments. Otherwise
            ' the form keeps its own defaults.
            If Not AppState.Arguments.Length < 10 Then
                xmlImportForm.pubPerini = AppState.Arguments(8).Trim
                xmlImportForm.pubPerend = AppState.Arguments(9).Trim
            End If

            xmlImportForm.ShowDialog(Me)

            ' When the import form asks to stay alive, the process is not ended and startup
            ' continues with the remaining checks.
            If Not xmlImportForm.pubKeepAlive Then
                Call AppHelpers.ExitApplication(False, "")
            End If
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125438)) Then
            Dim telematicsForm As New frm_FTE_ServiziTelematici
            If Not AppState.Arguments.Length < 10 Then
                telematicsForm.pubPerini = AppState.Arguments(8).Trim
                telematicsForm.pubPerend = AppState.Arguments(9).Trim
            End If

            telematicsForm.ShowDialog(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125480)) Then
            Dim declaration As New DeclarationForm
            If Not AppState.Arguments.Length < 10 Then
                declaration.FirstText = AppState.Arguments(8).Trim
                declaration.SecondText = AppState.Arguments(9).Trim
            End If

            declaration.ShowDialog(Me)
            ' The declaration form's ActiveFlag works the same way: when it is True, startup
            ' continues instead of exiting.
            If Not declaration.ActiveFlag Then
                Call AppHelpers.ExitApplication(False, "")
            End If
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125506)) Then
            AppState.ListCommand = GetString2(173948)

            Dim exportDataForm As New ClientSupplierExport.ExportForm
            exportDataForm.ShowDialog(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125536)) Then
            ' The quick-order import runs without changing ListCommand and then exits.
            ImportQuickOrder()
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125580)) Then
            AppState.ListCommand = GetString2(173948)
            Dim accountEntry As New AccountEntryForm
            accountEntry.ShowDialog(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        If AppState.Arguments(1).StartsWith(GetString2(1125604)) Then
            AppState.ListCommand = GetString2(173948)
            Dim accountEntry As New AccountEntryForm
            ' This entry form is first loaded with an empty account, unlike the previous branch,
            ' which opens it as it is.
            accountEntry.LoadAccount("")
            accountEntry.ShowDialog(Me)
            Call AppHelpers.ExitApplication(False, "")
        End If

        ' The block runs only when bypassCheck is False at this point.
        If Not AppState.bypassCheck Then
            '*** Lascia forzatamente visibile per le funzioni
            Me.Visible = True

            Dim activationShown As Boolean = ActivationHelper.ShowActivationDialog(False)

            Dim progressDialog As New ProgressForm
            progressDialog.labeltop.Text = GetString2(1056000)
            progressDialog.Text = GetString2(1056034)
            progressDialog.labelfondo.Text = ""
            ' A marquee bar is shown without a modal loop and refreshed so that it paints before
            ' the migration blocks the UI thread. It is closed once the migration returns.
            progressDialog.ProgressBar.Style = ProgressBarStyle.Marquee
            progressDialog.Show()
            progressDialog.Refresh()

            Call DatabaseMaintenance.RunMigration()

            progressDialog.Close()
        End If

        ' The labels show the combined company name, the version of the data files and the edition
        ' text. The form is enabled only after all startup steps have finished.
        lblAzienda.Text = AppState.SpacerThirty
        lblVersioneDBF.Text = GetString2(1125628) & LicenseChecks.LastNotice
        lblVersionePRG.Text = GetString2(1085568) & LicenseChecks.DetailText & GetString2(59918) & LicenseChecks.AppName & GetString2(151964)

        FrameDatiAzienda.Visible = True
        Me.Enabled = True

        ' The same CacheMinutes 6 or 7 test used in the balance-sheet branch decides the button
        ' caption.
        If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
            btnBilancioCEE.Text = GetString2(1125668)
        Else
            btnBilancioCEE.Text = GetString2(461274)
        End If

    End Sub

#End Region

End Class
End Namespace
