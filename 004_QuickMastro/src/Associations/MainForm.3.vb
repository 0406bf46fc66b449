' Opens the entry chosen in FlexGrid and loads its settings into AppState. It checks the two
' checkboxes, optionally verifies file hashes, then hides the form. Next it opens a series of
' tables through FileServices, Data.BatchRunner and the sx_* record API. Each table is read by
' moving to numbered records with sx_Go and reading named fields, and it is closed before the next
' one is opened. Some answers from the user are written back to the same tables. The application
' is ended if the user refuses a prompt or if the stored version is newer than the program;
' otherwise the timer is disposed and the form closes.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2.StringTable
Imports SessionState

Namespace Associations
Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Works in strict order: checkbox and hash gates first, then table reads that fill AppState,
    ''' then prompts that may write back or end the process, then shutdown of the form. Flags set
    ''' early are read by later steps, for example IsBatchTracked and the ValidateAmounts value on
    ''' entry, so reordering the blocks changes the results.
    ''' </summary>
    Private Sub SetLetteraSede()


        Dim c As String = ""
        Dim s As String
        Dim inox As String = ""
        Dim linoi As Integer
        Dim p As Integer

        Dim MATUR As String = ""
        Dim tel As String
        Dim tel2 As String
        Dim Cm As String
        Dim B As String
        Dim Cu As String
        Dim autor As String
        Dim keyC As String
        Dim ELENCOO As List(Of ControlTheming.AppUtilities.CustomField)
        Dim CODICEO As String

        ' When both boxes are checked, the method unchecks chkXBRL and returns before any state is
        ' touched. In every other case IsBatchTracked simply mirrors chkXBRL, although the table
        ' check further down can still force it to True.
        If chkXBRL.Checked = True Then
            If chkChiusura.Checked = True Then
                MsgBoxOverrides.MsgBox(GetString2(694898), MsgBoxStyle.Critical, GetString2(1720))
                chkXBRL.CheckState = CheckState.Unchecked
                Exit Sub
            Else
                AppState.IsBatchTracked = True
            End If
        Else
            AppState.IsBatchTracked = False
        End If

        Dim txt As String

        ' An empty or blank cell ends the method at once, so nothing below ever runs without a
        ' selection.
        txt = Trim(FlexGrid.TextMatrix(FlexGrid.CurrentCell.RowIndex, FlexGrid.CurrentCell.ColumnIndex))
        If txt = "" Then Exit Sub

        AppState.SpacerTwenty = txt
        txt = AppState.SpacerTwenty
        linoi = CInt(AppState.SpacerTwenty.Length)
        ' Padding with 11 spaces keeps Mid from running short on short input. For a cell
        ' "ABC12345XY", DefaultFileName becomes "ABC12345", the first 8 characters. SpacerTwenty
        ' becomes "ABC12345XY" followed by the suffix string, and CurrentFile is the first 11
        ' characters of that result.
        AppState.DefaultFileName = Trim(Mid(AppState.SpacerTwenty & Space(11), 1, 8))
        AppState.SpacerTwenty = Trim(Mid(AppState.SpacerTwenty & Space(11), 1, 11)) & GetString2(313882)
        AppState.CurrentFile = Trim(Mid(AppState.SpacerTwenty & Space(11), 1, 11))
        ' This label text is only provisional: SpacerThirty is overwritten later with the combined
        ' PaddedSpacer when the main settings table opens.
        AppState.SpacerThirty = lblDescrizione.Text
        ' ClientNote and ArchiveKey hold the same value. Val(ClientNote) is tested against 10
        ' further down to decide whether the admin prompt is shown.
        AppState.ClientNote = DateFormatter.Right(txt, 2)
        AppState.ArchiveKey = AppState.ClientNote
        ' A False result from ShowHashComparison aborts before the form is hidden, so the user
        ' stays on this screen. When no check is requested, the staged file is deleted instead.
        If CheckHashFiles.Checked = True Or AppState.HasUpdates = True Then
            '******************************************************************************************************
            '*****CONTROLLO HASH DI TUTTI I FILES**************************************************************************************************************************************
            If Not GridUtilities.HashUtilities.ShowHashComparison(My.Forms.GridPrintForm.flexHash) Then Exit Sub
            '**********************************************************************************************************
        Else
            GridUtilities.HashUtilities.DeleteStagedFile()
        End If

        If AppState.DefaultFileName = GetString2(695012) Or AppState.DefaultFileName = GetString2(695032) Then
        End If
        ' The form is hidden from here on and is closed at the end; the early exits below end the
        ' whole application rather than returning here.
        Me.Visible = False
        Call FileServices.FileSetup.rll_setfile()
        Call App.Launcher.Bootstrapper.InitializePaths()
        Call Data.BatchRunner.RunUnorderedBatch("", True)
        ' The same field is read from records 1 and 4. Only the record 4 value (tel2) is used
        ' later, in the numeric test on the main settings table.
        Call sx_Go(1)
        tel = sx_GetString(GetString2(695052)).Trim
        Call sx_Go(4)
        tel2 = sx_GetString(GetString2(695052)).Trim
        sx_Close()
        Call DatabaseRepair.DatabaseMaintenance.CheckRequiredFiles()
        ' LicenseVerifier.RunProcess runs only when ProcessStaleFiles reports False.
        If Not GridUtilities.HashUtilities.ProcessStaleFiles() Then Call Connections.LicenseVerifier.RunProcess("", False, False, False)
        Call Activation2.ActivationHelper.ComputeExpiryDates()
        AppState.IsMaintenanceMode = False
        Call Data.BatchRunner.OpenReportOutputTextTable("", True)
        ' This is a linear scan. IsMaintenanceMode becomes True on the first record whose field
        ' matches and stays False if none do or if the table is empty.
        Do Until sx_Eof()
            If sx_GetString(GetString2(695076)) = GetString2(58) Then
                AppState.IsMaintenanceMode = True
                Exit Do
            Else
                sx_Skip(1)
            End If
        Loop
        Call sx_Close()
        Dim MATrr As String
        MATrr = ""
        Cu = ""
        B = ""

        ' Every open in this method that is followed by sx_Replace, sx_PutDouble or sx_Commit
        ' passes this same first argument; opens with "" are only read from. The whole settings
        ' block, up to its sx_Close, depends on this call returning True.
        If Data.BatchRunner.RunUnorderedBatch(GetString2(70), True) Then
            Call sx_Go(1)
            ' When the record 4 value read earlier is numerically below 12.34, 100 is put into the
            ' field that PageMarginInches is read from a few lines down. A blank value gives Val
            ' 0, so it also takes this branch.
            If Val(tel2) < 12.34 Then Call sx_PutDouble(GetString2(453742), 100)
            ' inox keeps the decoded value for the password loop near the end. An empty result
            ' skips that loop.
            inox = Trim(CodeValues.DataHelper.DecodeFiscalCode(sx_GetString(GetString2(453446)), False))
            AppState.LocationName = CStr(sx_GetString(GetString2(79034))).Trim
            Dim if1 As String = sx_GetString(GetString2(314570))
            Dim ecb As String = sx_GetString(GetString2(251364))
            AppState.ArchiveVersion = CStr(sx_GetString(GetString2(452476))).Trim
            ' This raw value is replaced further down by CStr(Val(...)) of the same field. For
            ' example, a stored "007" ends up as "7", and text that does not start with a number
            ' becomes "0".
            AppState.ArchiveCode = CStr(if1)
            AppState.CacheMinutes = CInt(Val(ecb))
            Dim es4 As String = sx_GetString(GetString2(453494)).Trim
            AppState.IsArchiveEnabled = False
            If es4 = GetString2(106) Then AppState.IsArchiveEnabled = True
            AppState.IsInventoryTracked = False
            es4 = sx_GetString(GetString2(425406)).Trim
            If es4 = GetString2(106) Then AppState.IsInventoryTracked = True
            AppState.RoundingMode = CInt(Val(sx_GetString(GetString2(453474))))
            AppState.CurrencyCode = CStr(sx_GetString(GetString2(425362))).Trim
            AppState.CurrencySymbol = CStr(sx_GetString(GetString2(425384))).Trim
            AppState.UnitOfMeasure = CStr(sx_GetString(GetString2(425242))).Trim
            AppState.RoundingFactor = CDbl(Val(sx_GetString(GetString2(425424)).Trim))
            AppState.BackupPath = CStr(sx_GetString(GetString2(415454))).Trim
            AppState.LogPath = CStr(sx_GetString(GetString2(415476)).Trim)
            AppState.TempPath = CStr(sx_GetString(GetString2(453876)).Trim)
            AppState.SignatureText = CStr(sx_GetString(GetString2(453898)).Trim)
            AppState.PackSize = CStr(sx_GetString(GetString2(425684)).Trim)
            Dim ec As String = CStr(sx_GetString(GetString2(425502))).Trim
            Dim pag1 As String = CStr(sx_GetString(GetString2(298678))).Trim
            Dim ei1 As String = CStr(sx_GetString(GetString2(659988))).Trim
            AppState.ReportOwnerText = CStr(sx_GetString(GetString2(425704))).Trim
            AppState.ReportFormatText = ei1
            AppState.PageMarginInches = sx_GetDouble(GetString2(453742))
            ' Each flag like this is True only when Val of the field equals exactly 1. So " 1" and
            ' "1x" count as True, while blank, "2" or "0" count as False.
            If Val(sx_GetString(GetString2(425544))) = 1 Then
                AppState.IsTaxExempt = True
            Else
                AppState.IsTaxExempt = False
            End If
            If pag1 = GetString2(16796) Then AppState.IsPaged = True Else AppState.IsPaged = False
            If ec = GetString2(106) Then AppState.IsVisibleTotals = True Else AppState.IsVisibleTotals = False
            If Val(sx_GetString(GetString2(425566))) = 1 Then AppState.IsAutoSave = True Else AppState.IsAutoSave = False
            If Val(sx_GetString(GetString2(425612))) = 1 Then AppState.IsSecureMode = True Else AppState.IsSecureMode = False
            If Val(sx_GetString(GetString2(425590))) = 1 Then AppState.IsMultiSelect = True Else AppState.IsMultiSelect = False
            If Val(sx_GetString(GetString2(453810))) = 1 Then AppState.IsSearchEnabled = True Else AppState.IsSearchEnabled = False
            If Val(sx_GetString(GetString2(453832))) = 1 Then AppState.AllowDelete = True Else AppState.AllowDelete = False
            If Val(sx_GetString(GetString2(453854))) = 1 Then AppState.AllowCreate = True Else AppState.AllowCreate = False
            If Val(sx_GetString(GetString2(425788))) = 1 Then AppState.IsReportLocked = True Else AppState.IsReportLocked = False
            If Val(sx_GetString(GetString2(425808))) = 1 Then AppState.IsConnected = True Else AppState.IsConnected = False
            If Val(sx_GetString(GetString2(425828))) = 1 Then AppState.IsSynced = True Else AppState.IsSynced = False
            If AppState.UnitOfMeasure = GetString2(360) Then





            End If

            If sx_GetString(GetString2(425522)) = GetString2(106) Then AppState.IsReportPrinted = True Else AppState.IsReportPrinted = False
            ' Only trailing spaces are cut here. The value is completed from record 2 further
            ' down.
            AppState.PaddedSpacer = CStr(sx_GetString(GetString2(79050))).TrimEnd
            AppState.CacheMinutes = CInt(Val(sx_GetString(GetString2(251364))))
            AppState.PrimaryTitle = CStr(sx_GetString(GetString2(695100)))
            AppState.SecondaryTitle = CStr(sx_GetString(GetString2(695124)))
            AppState.TertiaryTitle = CStr(sx_GetString(GetString2(695140))).Trim
            ' Fields re-read from here on replace the values read above. Because the last reads of
            ' CurrencyCode, CurrencySymbol and UnitOfMeasure apply Trim, the final values are
            ' trimmed even though these intermediate reads are not.
            AppState.ArchiveCode = CStr(Val(sx_GetString(GetString2(314570))))
            AppState.CurrencyCode = CStr(sx_GetString(GetString2(425362)))
            AppState.CurrencySymbol = CStr(sx_GetString(GetString2(425384)))
            AppState.UnitOfMeasure = CStr(sx_GetString(GetString2(425242)))
            '******************************************************************************************************
            AppState.LocationName = CStr(sx_GetString(GetString2(79034))).Trim
            AppState.ArchiveVersion = CStr(sx_GetString(GetString2(452476))).Trim

            If Val(sx_GetString(GetString2(425566))) = 1 Then AppState.IsAutoSave = True Else AppState.IsAutoSave = False

            es4 = Trim(sx_GetString(GetString2(453494)))
            AppState.IsArchiveEnabled = False
            If es4 = GetString2(106) Then AppState.IsArchiveEnabled = True

            AppState.IsInventoryTracked = False
            es4 = CStr(sx_GetString(GetString2(425406))).Trim
            If es4 = GetString2(106) Then AppState.IsInventoryTracked = True
            '*****************************************************
            AppState.ArchivePath = Trim(CStr(sx_GetString(GetString2(174250)))).ToUpper
            AppState.ImportNote = Trim(CStr(sx_GetString(GetString2(104080)))).ToUpper
            AppState.ImportPath = Trim(CStr(sx_GetString(GetString2(104088))))
            '*****************************************************

            AppState.RoundingMode = CInt(Val(sx_GetString(GetString2(453474))))
            AppState.CurrencyCode = CStr(sx_GetString(GetString2(425362))).Trim
            AppState.CurrencySymbol = CStr(sx_GetString(GetString2(425384))).Trim
            AppState.UnitOfMeasure = CStr(sx_GetString(GetString2(425242))).Trim
            AppState.RoundingFactor = CDbl(Val(sx_GetString(GetString2(425424))))
            AppState.BackupPath = CStr(sx_GetString(GetString2(415454))).Trim
            AppState.LogPath = CStr(sx_GetString(GetString2(415476))).Trim
            AppState.TempPath = CStr(sx_GetString(GetString2(453876))).Trim
            AppState.SignatureText = CStr(sx_GetString(GetString2(453898))).Trim
            AppState.PackSize = CStr(sx_GetString(GetString2(425684))).Trim

            AppState.ReportFormatText = CStr(sx_GetString(GetString2(659988))).Trim
            AppState.ReportOwnerText = CStr(sx_GetString(GetString2(425704))).Trim

            AppState.MonthStart = sx_GetInteger(GetString2(453582))
            AppState.DayStart = sx_GetInteger(GetString2(453602))
            AppState.RetryLimit = sx_GetInteger(GetString2(453622))
            AppState.LockTimeoutMs = sx_GetInteger(GetString2(453642))
            AppState.FirstPageNumber = sx_GetInteger(GetString2(453662))
            AppState.CopyCount = sx_GetInteger(GetString2(453682))
            AppState.PageCount = sx_GetInteger(GetString2(453702))
            AppState.YearStart = sx_GetInteger(GetString2(453722))
            AppState.BatchSize = sx_GetInteger(GetString2(233818))

            ' These four flags are reset and filled from records 1 to 4, then reset and filled
            ' again by the same tests before the table closes. So the values left in AppState come
            ' from the second pass.
            AppState.IsLandscape = False
            AppState.ShowPageNumbers = False
            AppState.ShowLogo = False
            AppState.ShowDateStamp = False

            Call sx_Go(2)
            ' Record 1's text, a separator and record 2's text are joined and trimmed. The result
            ' replaces the label text stored in SpacerThirty at the start.
            AppState.PaddedSpacer = (CStr(AppState.PaddedSpacer).TrimEnd & GetString2(480) & CStr(sx_GetString(GetString2(79050)))).Trim

            AppState.SpacerThirty = AppState.PaddedSpacer
            Call sx_Go(1)
            If sx_GetString(GetString2(453430)) = GetString2(106) Then AppState.IsLandscape = True
            Call sx_Go(2)
            If sx_GetString(GetString2(453430)) = GetString2(106) Then AppState.ShowPageNumbers = True
            Call sx_Go(3)
            ' IsReadOnly comes only from record 3 of this pass and is not reset by the second
            ' pass.
            If sx_GetString(GetString2(308424)).Trim = GetString2(106) Then AppState.IsReadOnly = True Else AppState.IsReadOnly = False
            If sx_GetString(GetString2(453430)) = GetString2(106) Then AppState.ShowLogo = True
            Call sx_Go(4)
            If sx_GetString(GetString2(453430)) = GetString2(106) Then AppState.ShowDateStamp = True

            Cm = ""
            MATUR = ""
            ' Record 2 supplies Cu and MATUR. Record 5, if it exists, supplies MATrr and B. The
            ' final sx_Go(2) puts the cursor back so that autor is read from record 2 rather than
            ' record 5.
            Call sx_Go(2)
            If sx_Eof() = 0 Then
                Cu = sx_GetString(GetString2(425266)).Trim
                MATUR = sx_GetString(GetString2(308424)).Trim
                Call sx_Go(5)
                If sx_Eof() = 0 Then
                    MATrr = sx_GetString(GetString2(426134)).Trim
                    B = sx_GetString(GetString2(425266)).Trim
                End If
                Call sx_Go(2)
            End If


            autor = CStr(sx_GetString(GetString2(426110)).Trim)
            If autor = GetString2(16796) Then
                AppState.IsAuditEnabled = True
                AppState.AuditTrailText = GetString2(455224)
            Else
                AppState.IsAuditEnabled = False
            End If
            ' IsAdminUser is set here from the stored value and may be overridden by the user's
            ' answer to the prompt further down.
            If MATUR = GetString2(16796) Then AppState.IsAdminUser = True Else AppState.IsAdminUser = False

            Call sx_Go(3)
            If sx_Eof() = 0 Then
                keyC = CStr(sx_GetString(GetString2(425266)).Trim)
                ' Once IsBatchTracked is True, whether from chkXBRL or from this record, the
                ' marker value is written into record 3 and committed. Later runs therefore find
                ' it stored and set the flag even with the box unchecked.
                If keyC = GetString2(695160) Then
                    AppState.IsBatchTracked = True
                Else
                    If AppState.IsBatchTracked = True Then
                        sx_Replace(GetString2(425266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GetString2(695160)))
                        sx_Commit()
                    End If
                End If
            End If

            AppState.IsLandscape = False
            AppState.ShowPageNumbers = False
            AppState.ShowLogo = False
            AppState.ShowDateStamp = False


            Call sx_Go(1)
            If sx_GetString(GetString2(453430)) = GetString2(106) Then AppState.IsLandscape = True
            Call sx_Go(2)
            If sx_GetString(GetString2(453430)) = GetString2(106) Then AppState.ShowPageNumbers = True
            Call sx_Go(3)
            If sx_GetString(GetString2(453430)) = GetString2(106) Then AppState.ShowLogo = True
            Call sx_Go(4)
            If sx_GetString(GetString2(453430)) = GetString2(106) Then AppState.ShowDateStamp = True
            sx_Close()
        End If '****************************************************************************************
        ' Records 1 to 5 of this table are read in turn: the stored code and report defaults from
        ' record 1, and one note per record from records 2 to 5.
        Call Data.BatchRunner.OpenReportAmountColumnTable("", True)
        Call sx_Go(1)
        CODICEO = CStr(sx_GetString(GetString2(264736))).Trim.ToUpper

        AppState.ReportHeading = CStr(sx_GetString(GetString2(410766))).Trim
        AppState.ExchangeRate = Val(sx_GetString(GetString2(453232)))
        AppState.DefaultDiscount = Val(sx_GetString(GetString2(453218)))

        AppState.DefaultTimeText = CStr(sx_GetString(GetString2(265202)))
        AppState.DefaultDateText = CStr(sx_GetString(GetString2(265218)))
        Call sx_Go(2)
        AppState.DeliveryNote = CStr(sx_GetString(GetString2(264696))).Trim
        Call sx_Go(3)
        AppState.ShipmentNote = CStr(sx_GetString(GetString2(264696))).Trim
        Call sx_Go(4)
        AppState.InvoiceNote = CStr(sx_GetString(GetString2(264696))).Trim
        Call sx_Go(5)
        AppState.PackingNote = CStr(sx_GetString(GetString2(264696))).Trim
        sx_Close()
        ' The prompt appears only when a code is stored and it differs, ignoring case, from the
        ' selected entry. On Yes, record 1's field is overwritten with the current upper-cased
        ' entry name.
        If CODICEO.Length <> 0 AndAlso CODICEO <> AppState.SpacerTwenty.ToUpper.Trim Then
            If MsgBoxOverrides.MsgBox(GetString2(695176) & CODICEO & GetString2(2238) & AppState.SpacerTwenty.ToUpper.Trim & GetString2(695266), MsgBoxStyle.Question + MsgBoxStyle.YesNo, GetString2(1720)) = MsgBoxResult.Yes Then
                Call Data.BatchRunner.OpenReportAmountColumnTable(GetString2(70), True)
                Call sx_Go(1)
                Call sx_Replace(GetString2(264736), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AppState.SpacerTwenty.ToUpper.Trim))
                Call sx_Close()
            End If
        End If
        Call Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        Dim il As Integer
        ' The loop stops at the first missing record, so any slots beyond it keep the values they
        ' had before this call.
        For il = 1 To 4
            Call sx_Go(il)
            If sx_Eof() Then Exit For
            AppState.RowLimits(il) = Val(sx_GetString(GetString2(77244)).Trim)
            If sx_GetString(GetString2(77266)).Trim = GetString2(16796) Then AppState.RowSelectionFlags(il) = True Else AppState.RowSelectionFlags(il) = False
            s = CStr(sx_GetString(GetString2(78322))).Trim
            ' CInt rounds half to even, so 2.5 becomes 2. A zero is replaced by 1 just below, so a
            ' blank field gives a scale of 1, not 0.
            p = CInt(sx_GetDouble(GetString2(56436)))
            c = CStr(sx_GetString(GetString2(77854))).Trim
            Dim AW3 As Boolean = False
            If s = GetString2(16796) Then AW3 = True
            If p = 0 Then p = 1
            ' The record number picks which group of AppState properties is filled. For example,
            ' record 3 with p = 0 and a matching flag sets ZoomLevel to 1 and IsCompact to True.
            Select Case il
                Case 1
                    AppState.ScaleFactorY = p
                    AppState.HeaderLabel = c
                    AppState.ShowTotals = AW3
                Case 2
                    AppState.ScaleFactorX = p
                    AppState.FooterLabel = c
                    AppState.ShowPrices = AW3
                Case 3
                    AppState.ZoomLevel = p
                    AppState.SubtotalLabel = c
                    AppState.IsCompact = AW3
                Case 4
                    AppState.PrintScale = p
                    AppState.TotalLabel = c
                    AppState.ShowFooter = AW3
            End Select
        Next
        ' BatchNote starts from a default and changes only when record 5 exists and its field
        ' matches.
        AppState.BatchNote = GetString2(63552)
        Call sx_Go(5)
        If Not sx_Eof() Then
            autor = CStr(sx_GetString(GetString2(77994))).Trim
            If autor = GetString2(106) Then AppState.BatchNote = GetString2(30576)
        End If
        ' Unlike the loop above, this one has no end-of-file check. It always reads records 1 to
        ' 4, and each case stores the same four fields under different AppState names.
        For il = 1 To 4
            Call sx_Go(il)
            AppState.RecentFiles(il) = CStr(sx_GetDouble(GetString2(60746)))
            AppState.ColumnWeights(il) = sx_GetInteger(GetString2(77638))
            Select Case il
                Case 1
                    AppState.DepartmentName = CStr(sx_GetString(GetString2(77154))).Trim
                    AppState.OfficeName = CStr(sx_GetString(GetString2(77178))).Trim
                    AppState.TaxCode = CStr(sx_GetString(GetString2(77202))).Trim
                    AppState.TaxRegistration = CStr(sx_GetString(GetString2(77224))).Trim
                Case 2
                    AppState.EmployeeName = CStr(sx_GetString(GetString2(77154))).Trim
                    AppState.ManagerName = CStr(sx_GetString(GetString2(77178))).Trim
                    AppState.VatNumber = CStr(sx_GetString(GetString2(77202))).Trim
                    AppState.LicenseTag = CStr(sx_GetString(GetString2(77224))).Trim
                Case 3
                    AppState.BranchName = CStr(sx_GetString(GetString2(77154))).Trim
                    AppState.RegionName = CStr(sx_GetString(GetString2(77178))).Trim
                    AppState.BranchCode = CStr(sx_GetString(GetString2(77202))).Trim
                    AppState.SerialNumber = CStr(sx_GetString(GetString2(77224))).Trim
                Case 4
                    AppState.AgentName = CStr(sx_GetString(GetString2(77154))).Trim
                    AppState.PayGrade = CStr(sx_GetString(GetString2(77178))).Trim
                    AppState.AgentCode = CStr(sx_GetString(GetString2(77202))).Trim
                    AppState.ExpiryText = CStr(sx_GetString(GetString2(77224))).Trim
            End Select
        Next
        Call sx_Go(1)
        AppState.PaymentTermsDays = CInt(sx_GetInteger(GetString2(45150)))
        AppState.RetentionDays = CInt(Val(sx_GetString(GetString2(77994))))
        Call sx_Close()
        Call Data.BatchRunner.ProcessFifthQueue("", True)
        Call sx_Go(1)
        AppState.DeductibleRateText = CStr(sx_GetString(GetString2(695328)))
        Call sx_Close()
        ' The stored rate is normalised to two decimals. For example, "22.456" becomes 22.46, and
        ' text that is not numeric becomes "0".
        AppState.DeductibleRateText = CStr(Math.Round(Val(AppState.DeductibleRateText), 2))
        Dim g1 As String
        Dim g2 As String
        ' g1 is four characters starting at position 7, and g2 puts the separator string between
        ' each of them. For "ABCDEFGHIJ", g1 is "GHIJ" and g2 is "G", sep, "H", sep, "I", sep,
        ' "J".
        g1 = Mid(AppState.CurrentDateTimeText, 7, 4)
        g2 = Mid(g1, 1, 1) & GetString2(480) & Mid(g1, 2, 1) & GetString2(480) & Mid(g1, 3, 1) & GetString2(480) & Mid(g1, 4, 1)

        ' The prompt appears only when record 2 held no value and ValidateAmounts is still True
        ' from before this call. Answering No ends the process. Answering Yes stores the value in
        ' record 2, appending the record if it is missing, and sets Cu so the test below succeeds.
        If Cu = "" And AppState.ValidateAmounts = True Then
            If MsgBoxOverrides.MsgBox(GetString2(695346), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, GetString2(1720)) = MsgBoxResult.No Then
                Call AmountTools.AppHelpers.ExitApplication(False, GetString2(552534))
                End
            Else
                If Data.BatchRunner.RunUnorderedBatch(GetString2(70), True) Then
                    Call sx_Go(2)
                    If sx_Eof() Then sx_AppendBlank()
                    sx_Replace(GetString2(425266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GetString2(425290)))

                    Call sx_Commit()
                    Call sx_Close()
                    Cu = GetString2(425290)
                End If

            End If
        End If

        AppState.IsRefreshing = False
        If MATrr = GetString2(396) Then AppState.IsRefreshing = True
        ' HideWindow and ValidateAmounts are now decided only by Cu, overwriting whatever
        ' ValidateAmounts held on entry.
        If Cu = GetString2(425290) Then
            AppState.HideWindow = True
            AppState.ValidateAmounts = True
        Else
            AppState.HideWindow = False
            AppState.ValidateAmounts = False
        End If

        ' Runs after HideWindow and ValidateAmounts reach their final values for this call.
        Activation.LicenseChecks.ApplyAmountLimits()

        If B.Trim <> "" AndAlso B = GetString2(425304) Then
            AppState.IsTransformEnabled = True
            AppState.TransformLabel = GetString2(103462)
        Else
            AppState.IsTransformEnabled = False
            AppState.TransformLabel = GetString2(894)
        End If

        ' All three conditions must hold: no stored value in record 2, a numeric ClientNote of 10,
        ' and CacheMinutes of 4. The answer sets IsAdminUser and is written to the same field that
        ' MATUR is read from, so later runs read the stored answer instead of asking again.
        If MATUR = "" And Val(AppState.ClientNote) = 10 And AppState.CacheMinutes = 4 Then
            If MsgBoxOverrides.MsgBox(GetString2(695460), MsgBoxStyle.Information + MsgBoxStyle.YesNo, GetString2(1720)) = MsgBoxResult.Yes Then
                AppState.IsAdminUser = True
                autor = GetString2(16796)
            Else
                AppState.IsAdminUser = False
                autor = GetString2(1580)
            End If
            If Data.BatchRunner.RunUnorderedBatch(GetString2(70), True) Then
                Call sx_Go(2)
                If sx_Eof() Then sx_AppendBlank()
                sx_Replace(GetString2(308424), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(autor))
                sx_Commit()
                sx_Close()
            End If
        End If

        AppState.LastOperatorNote = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(695764))
        ELENCOO = New List(Of ControlTheming.AppUtilities.CustomField)
        ' The list created on the line above is discarded and replaced by the loaded list. If
        ' loading returns Nothing, MaxLineCount is left unchanged.
        ELENCOO = ControlTheming.AppUtilities.LoadCustomFields(GetString2(410224))

        If ELENCOO IsNot Nothing Then
            Dim locu As Integer = ELENCOO.FindIndex(Function(x) x.Name = GetString2(105))
            If locu >= 0 Then
                ' When the named entry is missing, the default is 3000. CShort throws
                ' OverflowException for values outside -32768 to 32767, for example "40000".
                AppState.MaxLineCount = CShort(Val(ELENCOO(locu).Value))
            Else
                AppState.MaxLineCount = 3000
            End If
        End If

        AppState.FilterText = ""

        Call Data.BatchRunner.RunUnorderedBatch("", True)
        Call sx_Go(2)
        ' IsBackorder is the inverse of the match: a matching value in record 2 turns it off, and
        ' anything else turns it on.
        If sx_GetString(GetString2(425544)).Trim = GetString2(106) Then AppState.IsBackorder = False Else AppState.IsBackorder = True
        sx_Close()

        ' Versions are compared by Val. For example, a stored "9.1" against a program "9" shows
        ' the message and ends the process. Val("9.1.2") is 9.1, so only the first dotted part
        ' after the decimal point counts.
        If Val(AppState.ArchiveVersion) > Val(AppState.ProgramVersion) Then
            MsgBoxOverrides.MsgBox(GetString2(695796) & AppState.ArchiveVersion & GetString2(695902) & AppState.ProgramVersion, MsgBoxStyle.Critical, GetString2(2244))
            Call AmountTools.AppHelpers.ExitApplication(False, GetString2(552534))
            End
        End If

        Call AmountTools.AppHelpers.ClearTempFiles()

        ' The loop repeats until the trimmed input equals inox, and the prompt text changes after
        ' the first wrong try. Cancelling InputBox returns "", which never matches a non-empty
        ' inox, so the prompt simply shows again. Only the exit word, compared in upper case,
        ' leaves without a match.
        If inox <> "" And Val(AppState.ProgramVersion) < 9 Then
            Dim a1 As String
            a1 = GetString2(695942)
            Do
                s = InputBox(a1, GetString2(460942), , , )
                If Trim(s) = inox Then Exit Do
                If UCase(Trim(s)) = (GetString2(696042)) Then Call AmountTools.AppHelpers.ExitApplication(False, GetString2(552534)) : End
                a1 = GetString2(696054)
            Loop
        End If

        ' The refresh timer is stopped and disposed before the form closes, so it cannot fire on a
        ' closed form. IsReady is cleared first.
        Call RefreshTimer.Stop()
        Call RefreshTimer.Dispose()

        IsReady = False
        Me.Close()
    End Sub
End Class
End Namespace
