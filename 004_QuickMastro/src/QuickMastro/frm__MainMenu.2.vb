' Loads the program's startup settings from several Apollo tables into AppState and then applies
' some of them to the main menu. BackGroundStart opens one table at a time through BatchRunner,
' moves to a record with sx_Go, reads fields, and closes the table before opening the next. Every
' read works on whichever table and record were opened and selected last, so the order of the
' open, Go and Close calls matters. Along the way it may ask the user questions, write values back
' with sx_Replace and sx_Commit, or end the program. At the end it sets the button, title and
' status texts and shows or hides btnETS.
Imports System.ComponentModel
Imports System.Windows.Forms.ToolStripItem
Imports System.Net.Http.Headers
Imports Microsoft.Win32
Imports System.Web
Imports Newtonsoft.Json
Imports System.Math
Imports AmountTools
Imports ApolloFormatting
Imports Data
Imports Resources2
Imports SessionState

Namespace QuickMastro
Partial Public Class frm__MainMenu
    Inherits Form

    'Start insert data
    Public Sub BackGroundStart()
        Dim R1 As String
        Dim A As String
        Dim A1 As String
        Dim CTip As String
        Dim D As String = Nothing
        Dim D1 As String = Nothing

        ' In VB, comparing a String to Nothing with = also matches an empty string, so an empty
        ' SpacerTwenty also leaves every AppState value unchanged.
        If AppState.SpacerTwenty = Nothing Then Exit Sub
        R1 = AppState.SpacerTwenty
        Dim L As Integer
        L = Len(AppState.SpacerTwenty)
        ' The two string-table pieces are removed after ToUpper, so they only match in their
        ' upper-case form.
        AppState.DefaultFileName = AppState.SpacerTwenty.Trim.ToUpper.Replace(StringTable.GetString2(425228), "")
        AppState.DefaultFileName = AppState.DefaultFileName.Replace(StringTable.GetString2(423406), "")
        ' Padding with 11 spaces and then taking 12 characters caps the name at 12 characters. For
        ' example, "ABC" becomes "ABC" plus 9 spaces and trims back to "ABC". A 15-character name
        ' keeps only its first 12 characters.
        AppState.CurrentFile = Trim(Mid(AppState.SpacerTwenty + Space(11), 1, 12))

        ' If this table does not open, none of the settings in this block are read. D and D1 then
        ' stay Nothing, and the later checks against "" treat Nothing as equal to "".
        If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
            Apollo.ApolloAPI.sx_Go(1)
            AppState.PaddedSpacer = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
            AppState.SpacerThirty = AppState.PaddedSpacer
            AppState.CacheMinutes = CInt(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251364))))
            AppState.ServiceUser = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(314570))
            AppState.ServicePassword = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(695100))
            AppState.SecondaryTitle = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(695124))
            AppState.CompanyFiscalCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(695140)).Trim
            AppState.CurrencyCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425362))
            AppState.CurrencySymbol = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425384))
            AppState.UnitOfMeasure = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425242))
            If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
            End If
            Apollo.ApolloAPI.sx_Go(2)
            ' PaddedSpacer joins the name field from record 1, a separator from the string table,
            ' and the same field from record 2. If record 2's field is blank, the result is record
            ' 1's name followed by the separator. Trim only removes whitespace at the ends.
            AppState.PaddedSpacer = (AppState.PaddedSpacer.TrimEnd + StringTable.GetString2(480) + Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050))).Trim
            AppState.SpacerThirty = AppState.PaddedSpacer

            ' This goes back to record 1. The currency and unit fields read before the move to
            ' record 2 are read again here, and this time they are trimmed, which replaces the
            ' untrimmed values.
            Apollo.ApolloAPI.sx_Go(1)
            AppState.LocationName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)).Trim
            AppState.CacheMinutes = CInt(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(251364))))

            AppState.RecoveryCompanyCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(452476)).Trim

            ' Each text flag is True only when it equals the string-table value exactly, so a
            ' blank or any other text gives False.
            CTip = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453494)))
            AppState.IsArchiveEnabled = False
            If CTip = StringTable.GetString2(106) Then AppState.IsArchiveEnabled = True
            AppState.IsInventoryTracked = False
            CTip = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425406)).Trim
            If CTip = StringTable.GetString2(106) Then AppState.IsInventoryTracked = True
            AppState.RoundingMode = CInt(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453474))))
            AppState.CurrencyCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425362)).Trim
            AppState.CurrencySymbol = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425384)).Trim
            AppState.UnitOfMeasure = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425242)).Trim
            AppState.RoundingFactor = Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425424)))
            AppState.BackupPath = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415454)).Trim
            AppState.LogPath = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(415476)).Trim
            AppState.TempPath = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453876)).Trim
            AppState.SignatureText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453898)).Trim
            AppState.PackSize = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425684)).Trim
            Dim TotalsFlag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425502)).Trim
            Dim PagedFlag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(298678)).Trim
            Dim ReportFormat = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(659988)).Trim
            AppState.ReportOwnerText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425704)).Trim
            AppState.ReportFormatText = ReportFormat
            AppState.PageMarginInches = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(453742))

            ' PagedFlag is checked against a different string-table entry than TotalsFlag and the
            ' other text flags.
            If PagedFlag = StringTable.GetString2(16796) Then AppState.IsPaged = True Else AppState.IsPaged = False
            If TotalsFlag = StringTable.GetString2(106) Then AppState.IsVisibleTotals = True Else AppState.IsVisibleTotals = False
            ' Val turns text that is not a number into 0, so only a field whose number is 1 gives
            ' True. For example, "1" and "1.0" give True, while "" and "Y" give False.
            If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425566))) = 1 Then AppState.IsAutoSave = True Else AppState.IsAutoSave = False
            If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425612))) = 1 Then AppState.IsSecureMode = True Else AppState.IsSecureMode = False
            If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425590))) = 1 Then AppState.IsMultiSelect = True Else AppState.IsMultiSelect = False
            If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453810))) = 1 Then AppState.IsSearchEnabled = True Else AppState.IsSearchEnabled = False

            If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453832))) = 1 Then AppState.AllowDelete = True Else AppState.AllowDelete = False
            If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453854))) = 1 Then AppState.AllowCreate = True Else AppState.AllowCreate = False
            If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425788))) = 1 Then AppState.IsReportLocked = True Else AppState.IsReportLocked = False
            If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425808))) = 1 Then AppState.IsConnected = True Else AppState.IsConnected = False
            If Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425828))) = 1 Then AppState.IsSynced = True Else AppState.IsSynced = False

            If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
            End If

            If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425522)) = StringTable.GetString2(106) Then AppState.IsReportPrinted = True Else AppState.IsReportPrinted = False

            ' These are reset to "" before record 2 is checked, so when record 2 does not exist
            ' both stay blank.
            D1 = ""
            D = ""
            Apollo.ApolloAPI.sx_Go(2)
            If Apollo.ApolloAPI.sx_Eof = 0 Then
                D1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425266)).Trim
                D = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308424)).Trim
            End If
            ' D2 is read outside the Eof check, so it comes from whatever record the table is on
            ' after sx_Go(2).
            Dim D2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(426110)).Trim
            If D2 = StringTable.GetString2(16796) Then
                AppState.IsAuditEnabled = True
                AppState.AuditTrailText = StringTable.GetString2(455224)
            Else
                AppState.IsAuditEnabled = False
            End If

            ' IsAdminUser set here can be changed later by the question asked when D is blank.
            If D = StringTable.GetString2(16796) Then AppState.IsAdminUser = True Else AppState.IsAdminUser = False

            ' Record 3 is handled in two ways. If its field already equals the marker,
            ' IsBatchTracked becomes True. Otherwise, if IsBatchTracked is already True from
            ' earlier state, the marker is written into record 3 and committed, so the stored
            ' field matches the flag.
            Apollo.ApolloAPI.sx_Go(3)
            If Apollo.ApolloAPI.sx_Eof = 0 Then
                Dim D3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425266)).Trim
                If D3 = StringTable.GetString2(695160) Then
                    AppState.IsBatchTracked = True
                Else
                    If AppState.IsBatchTracked Then
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(425266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(695160)))
                        Apollo.ApolloAPI.sx_Commit()
                    End If
                End If
            End If
            ' The table is closed here, before BatchRunner opens the next one, because all the
            ' reads that follow act on the table most recently opened.
            Apollo.ApolloAPI.sx_Close()
        End If

        BatchRunner.OpenReportAmountColumnTable("", True)
        Apollo.ApolloAPI.sx_Go(1)
        AppState.ReportHeading = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(410766)).Trim
        Apollo.ApolloAPI.sx_Close()

        ' Up to four records fill four groups of display settings, one group for each record
        ' number. The loop stops at the first missing record, and the groups for that record and
        ' any later ones keep their previous values.
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        For I As Integer = 1 To 4
            Apollo.ApolloAPI.sx_Go(I)
            If Apollo.ApolloAPI.sx_Eof <> 0 Then Exit For

            Dim P1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(78322)).Trim()
            ' CInt uses banker's rounding: 2.5 becomes 2 and 3.5 becomes 4. A stored 0 is replaced
            ' by 1 just below, so these scale values are never 0.
            Dim P2 = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(56436)))
            Dim P3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77854)).Trim()
            Dim P4 = False
            If P1 = StringTable.GetString2(16796) Then P4 = True
            If P2 = 0 Then P2 = 1
            Select Case I
                Case 1
                    AppState.ScaleFactorY = P2
                    AppState.HeaderLabel = P3
                    AppState.ShowTotals = P4
                Case 2
                    AppState.ScaleFactorX = P2
                    AppState.FooterLabel = P3
                    AppState.ShowPrices = P4
                Case 3
                    AppState.ZoomLevel = P2
                    AppState.SubtotalLabel = P3
                    AppState.IsCompact = P4
                Case 4
                    AppState.PrintScale = P2
                    AppState.TotalLabel = P3
                    AppState.ShowFooter = P4
            End Select
        Next

        ' This is the default note. It is replaced only if record 5 exists and its flag equals the
        ' marker.
        AppState.BatchNote = StringTable.GetString2(63552)

        ' The same table is still open here, so record 5 is read from the table used by the loop
        ' above.
        Apollo.ApolloAPI.sx_Go(5)
        If Apollo.ApolloAPI.sx_Eof = 0 Then
            CTip = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77994)).Trim
            If CTip = StringTable.GetString2(106) Then AppState.BatchNote = StringTable.GetString2(30576)
        End If

        ' This loop has no Eof check. RecentFiles is written at indexes 1 to 4, so the array must
        ' allow index 4. The four text fields are read for each record, but which AppState members
        ' they go into depends on the record number.
        For I As Integer = 1 To 4
            Apollo.ApolloAPI.sx_Go(I)
            AppState.RecentFiles(I) = CStr(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(60746)))
            Select Case I
                Case 1
                    AppState.DepartmentName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77154)).Trim
                    AppState.CostCenterName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77178)).Trim
                    AppState.TaxCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77202)).Trim
                    AppState.TaxRegistration = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77224)).Trim
                Case 2
                    AppState.EmployeeName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77154)).Trim
                    AppState.ManagerName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77178)).Trim
                    AppState.VatNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77202)).Trim
                    AppState.LicenseTag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77224)).Trim
                Case 3
                    AppState.BranchName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77154)).Trim
                    AppState.RegionName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77178)).Trim
                    AppState.ExciseCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77202)).Trim
                    AppState.SerialNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77224)).Trim

                Case 4
                    AppState.ContractName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77154)).Trim
                    AppState.PayGrade = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77178)).Trim
                    AppState.PermitCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77202)).Trim
                    AppState.ExpiryText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77224)).Trim
            End Select
        Next

        ' Record 1 is selected again for two values that are not part of the per-record groups.
        ' Val gives 0 for a blank retention field.
        Apollo.ApolloAPI.sx_Go(1)
        AppState.PaymentTermsDays = CInt(CStr(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(45150))))
        AppState.RetentionDays = CInt(Val(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(77994))))
        Apollo.ApolloAPI.sx_Close()

        ' A single rate is read from record 1 of this table.
        BatchRunner.ProcessFifthQueue("", True)
        Apollo.ApolloAPI.sx_Go(1)
        AppState.DefaultRateText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(695328))
        Apollo.ApolloAPI.sx_Close()

        ' Val always reads a period as the decimal point, while CStr writes the decimal separator
        ' of the current culture. The rate is rounded to two places, so "7.456" becomes 7.46.
        AppState.DefaultRateText = CStr(Math.Round(Val(AppState.DefaultRateText), 2))

        A1 = Mid(AppState.CurrentDateTimeText, 7, 4)
        A = Mid(A1, 1, 1) + StringTable.GetString2(480) + Mid(A1, 2, 1) + StringTable.GetString2(480) + Mid(A1, 3, 1) + StringTable.GetString2(480) + Mid(A1, 4, 1)
        ' If D1 equals the marker while ValidateAmounts is False, the program shows a message and
        ' exits. The End statement stops the process even if ExitApplication returns.
        If D1 = StringTable.GetString2(425290) And AppState.ValidateAmounts = False Then
            MsgBox(StringTable.GetString2(1057702), vbInformation, StringTable.GetString2(1720))
            AppHelpers.ExitApplication(False, "")
            End
        End If
        ' If D1 is blank and amounts are validated, the user is asked a question, and
        ' DefaultButton2 makes No the default answer. No exits the program. Yes reopens the
        ' settings table, adds record 2 if it is missing, and writes the marker into that record.
        If D1 = "" And AppState.ValidateAmounts = True Then
            If (MsgBox(StringTable.GetString2(695346), MsgBoxStyle.DefaultButton2 + vbQuestion + vbYesNo, StringTable.GetString2(1720)) = vbNo) Then
                AppHelpers.ExitApplication(False, "")
                End
            Else
                If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
                    Apollo.ApolloAPI.sx_Go(2)
                    If Apollo.ApolloAPI.sx_Eof <> 0 Then Apollo.ApolloAPI.sx_AppendBlank()
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(695052), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(425290)))
                    Apollo.ApolloAPI.sx_Commit()
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
        End If

        ' This question only appears when D is blank, ClientNote is numerically 10 and
        ' CacheMinutes is 4. The answer sets IsAdminUser and is saved to record 2 of the AH table,
        ' using the same field name that D was read from. Record 2 is added first if it does not
        ' exist.
        If D = "" And Val(AppState.ClientNote) = 10 And AppState.CacheMinutes = 4 Then
            Dim RisponCrea As MsgBoxResult
            RisponCrea = MsgBox(StringTable.GetString2(695460), MsgBoxStyle.DefaultButton1 + MsgBoxStyle.YesNo + MsgBoxStyle.Information, StringTable.GetString2(1720))

            If RisponCrea = MsgBoxResult.Yes Then
                AppState.IsAdminUser = True
                CTip = StringTable.GetString2(16796)
            Else
                AppState.IsAdminUser = False
                CTip = StringTable.GetString2(1580)
            End If
            BatchRunner.OpenReportExtraColumnAHTable(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_Go(2)
            If Apollo.ApolloAPI.sx_Eof <> 0 Then Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(308424), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CTip))
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Close()
        End If
        ' All tables are closed before the form is updated, so no Apollo table is left open after
        ' startup.
        Apollo.ApolloAPI.sx_CloseAll()

        btnHome.Text = StringTable.GetString2(1056076) + AppState.ArchiveKey + StringTable.GetString2(282298)
        lblTitleTopLeft.Text = StringTable.GetString2(1056866) + AppState.PaddedSpacer + StringTable.GetString2(282298)
        StatusLabel1.Text = StringTable.GetString2(1057932) + AppState.PathSeparatorPrefix + AppState.SpacerTwenty + StringTable.GetString2(480)

        ' CacheMinutes comes from record 1 of the settings table. If that table did not open, it
        ' keeps its earlier value, and btnETS is shown only for the values 6 and 7.
        btnETS.Visible = False
        If AppState.CacheMinutes = 7 Or AppState.CacheMinutes = 6 Then
            btnETS.Visible = True
        End If

    End Sub

End Class

End Namespace
