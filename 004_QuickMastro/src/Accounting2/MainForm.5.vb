' LoadRecords fills AppState with document settings and flags by opening a series of tables
' through BatchRunner, moving to numbered records with sx_Go and reading fields whose names come
' from StringTable.GetString2. The ApolloAPI calls take no table handle, so each read acts on the
' table opened most recently, and each table is closed before the next one is opened. The first
' table is read only when it opens successfully, while the later tables are read unconditionally.
' The status and nature values read there then drive prompts that can end the application or write
' a marker back. The method finishes by closing all tables.
Imports Apollo
Imports QuickMastro
Imports SessionState
Imports Resources2
Imports Data

Namespace Accounting2
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Requires AppState.SpacerTwenty to be set, and overwrites many AppState members, each with
    ''' the last value read for it.
    ''' </summary>
    Sub LoadRecords()

        Dim cAudit, prog As String
        Dim cNature As String
        Dim cStatus As String
        Dim cReply As String
        Dim x4 As Integer

        ' With no name set, the method returns before any table is opened, and AppState is left
        ' unchanged.
        If AppState.SpacerTwenty = vbNullString Then Exit Sub

        prog = AppState.SpacerTwenty
        x4 = Len(AppState.SpacerTwenty)

        ' Padding with spaces lets Mid always find 8 characters. For example, "AB" becomes "AB"
        ' plus spaces, which trims back to "AB". A name longer than 8 characters is cut to its
        ' first 8 before the replacement is applied.
        AppState.DefaultFileName = Trim(Mid(AppState.SpacerTwenty & Space(11), 1, 8)).Replace(StringTable.GetString2(584), "")
        ' Same padding, but 12 characters are kept. For example, "INVOICE2024.X" gives
        ' "INVOICE2024.".
        AppState.CurrentFile = Trim(Mid(AppState.SpacerTwenty & Space(11), 1, 12))

        'Se non riesce a leggere file nxml rimane questa la fattura originale.

        'Ricezione come xml lungo
        If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then

            ApolloAPI.sx_Go(1)
            ' Only part of the value is read here; after moving to record 2, the same field from
            ' that record is joined on.
            AppState.PaddedSpacer = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()
            AppState.CacheMinutes = Val(ApolloAPI.sx_GetString(StringTable.GetString2(251364)))
            AppState.SenderCode = ApolloAPI.sx_GetString(StringTable.GetString2(314570))
            AppState.PrimaryTitle = ApolloAPI.sx_GetString(StringTable.GetString2(695100))
            AppState.SecondaryTitle = ApolloAPI.sx_GetString(StringTable.GetString2(695124))
            AppState.TitleNote = ApolloAPI.sx_GetString(StringTable.GetString2(695140)).Trim()
            ' These three fields are read untrimmed here and are read again from the same record,
            ' trimmed, further down, which replaces these values.
            AppState.CurrencyCode = ApolloAPI.sx_GetString(StringTable.GetString2(425362))
            AppState.CurrencySymbol = ApolloAPI.sx_GetString(StringTable.GetString2(425384))
            AppState.UnitOfMeasure = ApolloAPI.sx_GetString(StringTable.GetString2(425242))

            If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
                'Non cancellare il rif.ord di acquisto
            End If

            ApolloAPI.sx_Go(2)
            ' The record 1 text is end-trimmed, then the separator and the record 2 text are
            ' appended, and the whole result is trimmed. SpacerThirty receives the combined text.
            AppState.PaddedSpacer = (AppState.PaddedSpacer.TrimEnd() & StringTable.GetString2(480) & ApolloAPI.sx_GetString(StringTable.GetString2(79050))).Trim()
            AppState.SpacerThirty = AppState.PaddedSpacer

            ' The cursor is on record 2 after the join, so it returns to record 1 for the
            ' remaining fields.
            ApolloAPI.sx_Go(1)
            AppState.LocationName = ApolloAPI.sx_GetString(StringTable.GetString2(79034)).Trim()
            AppState.CacheMinutes = Val(ApolloAPI.sx_GetString(StringTable.GetString2(251364)))
            AppState.LocationCode = ApolloAPI.sx_GetString(StringTable.GetString2(452476)).Trim()

            Dim cAppo As String = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(453494)))

            'Scorporo Iva dal totale documento (campo TT di VAS)
            AppState.IsArchiveEnabled = False
            ' The flag is reset to False first, so a True left over from an earlier call does not
            ' survive a non-matching value.
            If cAppo = StringTable.GetString2(106) Then
                AppState.IsArchiveEnabled = True
            End If

            AppState.IsInventoryTracked = False
            cAppo = ApolloAPI.sx_GetString(StringTable.GetString2(425406)).Trim()
            If cAppo = StringTable.GetString2(106) Then
                AppState.IsInventoryTracked = True
            End If

            ' Val returns 0 for blank or non-numeric text, so a missing field gives mode 0 rather
            ' than an error.
            AppState.RoundingMode = Val(ApolloAPI.sx_GetString(StringTable.GetString2(453474)))
            AppState.CurrencyCode = ApolloAPI.sx_GetString(StringTable.GetString2(425362)).Trim()
            AppState.CurrencySymbol = ApolloAPI.sx_GetString(StringTable.GetString2(425384)).Trim()
            AppState.UnitOfMeasure = ApolloAPI.sx_GetString(StringTable.GetString2(425242)).Trim()

            AppState.RoundingFactor = Val(ApolloAPI.sx_GetString(StringTable.GetString2(425424)))


            AppState.BackupPath = ApolloAPI.sx_GetString(StringTable.GetString2(415454)).Trim()
            AppState.LogPath = ApolloAPI.sx_GetString(StringTable.GetString2(415476)).Trim()
            AppState.TempPath = ApolloAPI.sx_GetString(StringTable.GetString2(453876)).Trim()
            AppState.SignatureText = ApolloAPI.sx_GetString(StringTable.GetString2(453898)).Trim()

            'rottura campo id
            AppState.PackSize = ApolloAPI.sx_GetString(StringTable.GetString2(425684)).Trim()

            'Documento in forfettario (campo T1 di VAS) 
            Dim cF As String = ApolloAPI.sx_GetString(StringTable.GetString2(425502)).Trim()
            Dim cS As String = ApolloAPI.sx_GetString(StringTable.GetString2(298678)).Trim()

            Dim cFext As String = ApolloAPI.sx_GetString(StringTable.GetString2(659988)).Trim()
            AppState.ReportOwnerText = ApolloAPI.sx_GetString(StringTable.GetString2(425704)).Trim()
            AppState.ReportFormatText = cFext
            AppState.PageMarginInches = ApolloAPI.sx_GetDouble(StringTable.GetString2(453742))

            ' cS and cF are compared after trimming, so trailing padding in the stored field does
            ' not stop a match.
            If cS = StringTable.GetString2(16796) Then
                AppState.IsPaged = True
            Else
                AppState.IsPaged = False
            End If

            If cF = StringTable.GetString2(106) Then
                AppState.IsVisibleTotals = True
            Else
                AppState.IsVisibleTotals = False
            End If

            'PA 15/05/2023
            If Val(ApolloAPI.sx_GetString(StringTable.GetString2(425566))) = 1 Then
                ' Val reads leading digits, so "1", " 1" and "1.0" all give True, while blank, "0"
                ' or "2" give False. The same rule applies to every flag in this run.
                AppState.IsAutoSave = True
            Else
                AppState.IsAutoSave = False
            End If

            If Val(ApolloAPI.sx_GetString(StringTable.GetString2(425612))) = 1 Then
                AppState.IsSecureMode = True
            Else
                AppState.IsSecureMode = False
            End If

            If Val(ApolloAPI.sx_GetString(StringTable.GetString2(425590))) = 1 Then
                AppState.IsMultiSelect = True
            Else
                AppState.IsMultiSelect = False
            End If

            If Val(ApolloAPI.sx_GetString(StringTable.GetString2(453810))) = 1 Then
                AppState.IsSearchEnabled = True
            Else
                AppState.IsSearchEnabled = False
            End If

            If Val(ApolloAPI.sx_GetString(StringTable.GetString2(453832))) = 1 Then
                AppState.AllowDelete = True
            Else
                AppState.AllowDelete = False
            End If

            If Val(ApolloAPI.sx_GetString(StringTable.GetString2(453854))) = 1 Then
                AppState.AllowCreate = True
            Else
                AppState.AllowCreate = False
            End If

            If Val(ApolloAPI.sx_GetString(StringTable.GetString2(425788))) = 1 Then
                AppState.IsReportLocked = True
            Else
                AppState.IsReportLocked = False
            End If

            If Val(ApolloAPI.sx_GetString(StringTable.GetString2(425808))) = 1 Then
                AppState.IsConnected = True
            Else
                AppState.IsConnected = False
            End If

            If Val(ApolloAPI.sx_GetString(StringTable.GetString2(425828))) = 1 Then
                AppState.IsSynced = True
            Else
                AppState.IsSynced = False
            End If


            If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
            End If


            'Verifica se documento per cliente da trasformare in cliente agente (campo T3 di VAS)
            If ApolloAPI.sx_GetString(StringTable.GetString2(425522)) = StringTable.GetString2(106) Then
                ' This field is compared without trimming, so it matches only if the stored text,
                ' including any padding, equals the lookup string exactly.
                AppState.IsReportPrinted = True
            Else
                AppState.IsReportPrinted = False
            End If

            ' Both values are cleared so that, when record 2 is missing, they stay empty; empty
            ' values later lead to the confirmation prompt and the nature prompt.
            cStatus = ""
            cNature = ""

            ApolloAPI.sx_Go(2)
            ' sx_Eof returns 0 while the cursor is on an existing record.
            If ApolloAPI.sx_Eof() = 0 Then
                cStatus = ApolloAPI.sx_GetString(StringTable.GetString2(425266)).Trim()
                cNature = ApolloAPI.sx_GetString(StringTable.GetString2(308424)).Trim()
            End If

            ' This field is read even when record 2 is missing. AuditTrailText is set only in the
            ' True case and otherwise keeps its previous value.
            cAudit = ApolloAPI.sx_GetString(StringTable.GetString2(426110)).Trim()
            If cAudit = StringTable.GetString2(16796) Then
                AppState.IsAuditEnabled = True
                AppState.AuditTrailText = StringTable.GetString2(455224)
            Else
                AppState.IsAuditEnabled = False
            End If

            ' IsAdminUser set here can be replaced later by the user's answer to the nature
            ' prompt.
            If cNature = StringTable.GetString2(16796) Then
                AppState.IsAdminUser = True
            Else
                AppState.IsAdminUser = False
            End If


            '3 - Codice Aliquota Intra
            ApolloAPI.sx_Go(3)
            If ApolloAPI.sx_Eof() = 0 Then

                Dim nAppo As String = ApolloAPI.sx_GetString(StringTable.GetString2(425266)).Trim()

                ' A matching record 3 turns IsBatchTracked on. If it does not match but the flag
                ' is already True from earlier state, the marker is written into record 3 and
                ' committed, so the stored value follows the flag.
                If nAppo = StringTable.GetString2(695160) Then
                    AppState.IsBatchTracked = True
                Else
                    If AppState.IsBatchTracked = True Then

                        ApolloAPI.sx_Replace(StringTable.GetString2(425266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(695160)))
                        ApolloAPI.sx_Commit()

                    End If
                End If

            End If

            ' This table is closed before the next open, because the following calls would
            ' otherwise act on it.
            ApolloAPI.sx_Close()

        End If


        'Inserimento Note da f_ftve
        Call BatchRunner.OpenReportAmountColumnTable("", True)

        'Estrazione dati anagrafici sede negozio mittente
        ApolloAPI.sx_Go(1)
        ' This read runs whether or not the first table opened, and the result of the open above
        ' is not checked.
        AppState.ReportHeading = ApolloAPI.sx_GetString(StringTable.GetString2(410766)).Trim()
        AppState.DefaultDateText = ApolloAPI.sx_GetString(StringTable.GetString2(265218))
        AppState.DefaultTimeText = ApolloAPI.sx_GetString(StringTable.GetString2(265202))

        ApolloAPI.sx_Close()

        'Estrazione percentuali di sconto rilevate da riga note (prima riga note ftve)
        Call BatchRunner.OpenReportExtraColumnAGTable("", True)

        ' At most four records are read. The loop stops at the first missing one, so the slots for
        ' that record and any later ones keep their earlier AppState values.
        For i As Integer = 1 To 4

            ApolloAPI.sx_Go(i)

            ' Any nonzero result from sx_Eof counts as end of table here.
            If ApolloAPI.sx_Eof() Then
                Exit For
            End If

            Dim c1 As String = ApolloAPI.sx_GetString(StringTable.GetString2(78322)).Trim()
            Dim n1 As Double = ApolloAPI.sx_GetDouble(StringTable.GetString2(56436))
            Dim cK As String = ApolloAPI.sx_GetString(StringTable.GetString2(77854)).Trim()

            Dim LK As Boolean = False

            If c1 = StringTable.GetString2(16796) Then
                LK = True
            End If

            ' A zero or missing factor becomes 1.
            If n1 = 0 Then
                n1 = 1
            End If

            ' The record number picks the slot. For example, record 3 with factor 0 gives
            ' ZoomLevel 1, SubtotalLabel from cK, and IsCompact True only when c1 equals the
            ' marker.
            Select Case i
                Case 1
                    AppState.ScaleFactorY = n1
                    AppState.HeaderLabel = cK
                    AppState.ShowTotals = LK
                Case 2
                    AppState.ScaleFactorX = n1
                    AppState.FooterLabel = cK
                    AppState.ShowPrices = LK
                Case 3
                    AppState.ZoomLevel = n1
                    AppState.SubtotalLabel = cK
                    AppState.IsCompact = LK
                Case 4
                    AppState.PrintScale = n1
                    AppState.TotalLabel = cK
                    AppState.ShowFooter = LK
            End Select

        Next

        'Default 
        AppState.BatchNote = StringTable.GetString2(63552)

        'Scorporo Sconto Merce (campo T3 di VAS)
        ApolloAPI.sx_Go(5)
        ' Record 5 is read from the same table, which is still open after the loop, so BatchNote
        ' changes from its default only when that record exists and matches.
        If Not ApolloAPI.sx_Eof() Then
            Dim c1 As String = ApolloAPI.sx_GetString(StringTable.GetString2(77994)).Trim()
            If c1 = StringTable.GetString2(106) Then
                AppState.BatchNote = StringTable.GetString2(30576)
            End If
        End If


        'Estrazione percentuali sconti inseriti a mano (campo T2-T3-T4-T5 di VAS)

        For i As Integer = 1 To 4

            ' There is no end-of-table check in this loop, so all four slots are assigned on every
            ' call.
            ApolloAPI.sx_Go(i)

            ' RecentFiles is indexed from 1 to 4, so it needs an upper bound of at least 4.
            AppState.RecentFiles(i) = ApolloAPI.sx_GetDouble(StringTable.GetString2(60746))

            ' Each record supplies the same four field names, and only the AppState members they
            ' go to differ by record.
            Select Case i
                Case 1
                    AppState.DepartmentName = ApolloAPI.sx_GetString(StringTable.GetString2(77154)).Trim()
                    AppState.Slot1Text2 = ApolloAPI.sx_GetString(StringTable.GetString2(77178)).Trim()
                    AppState.TaxCode = ApolloAPI.sx_GetString(StringTable.GetString2(77202)).Trim()
                    AppState.TaxRegistration = ApolloAPI.sx_GetString(StringTable.GetString2(77224)).Trim()

                Case 2
                    AppState.EmployeeName = ApolloAPI.sx_GetString(StringTable.GetString2(77154)).Trim()
                    AppState.ManagerName = ApolloAPI.sx_GetString(StringTable.GetString2(77178)).Trim()
                    AppState.VatNumber = ApolloAPI.sx_GetString(StringTable.GetString2(77202)).Trim()
                    AppState.LicenseTag = ApolloAPI.sx_GetString(StringTable.GetString2(77224)).Trim()

                Case 3
                    AppState.Slot3Text1 = ApolloAPI.sx_GetString(StringTable.GetString2(77154)).Trim()
                    AppState.RegionName = ApolloAPI.sx_GetString(StringTable.GetString2(77178)).Trim()
                    AppState.Slot3Text3 = ApolloAPI.sx_GetString(StringTable.GetString2(77202)).Trim()
                    AppState.SerialNumber = ApolloAPI.sx_GetString(StringTable.GetString2(77224)).Trim()

                Case 4
                    AppState.Slot4Text1 = ApolloAPI.sx_GetString(StringTable.GetString2(77154)).Trim()
                    AppState.PayGrade = ApolloAPI.sx_GetString(StringTable.GetString2(77178)).Trim()
                    AppState.Slot4Text3 = ApolloAPI.sx_GetString(StringTable.GetString2(77202)).Trim()
                    AppState.ExpiryText = ApolloAPI.sx_GetString(StringTable.GetString2(77224)).Trim()

            End Select

        Next


        'Verifica fatture contribuente non identificato (codici riservati BG 2024)
        ApolloAPI.sx_Go(1)

        ' Back on record 1 of the same table, the days value is read as an integer, while
        ' RetentionDays goes through Val, so text that is not a number gives 0.
        AppState.PaymentTermsDays = ApolloAPI.sx_GetInteger(StringTable.GetString2(45150))
        AppState.RetentionDays = Val(ApolloAPI.sx_GetString(StringTable.GetString2(77994)))

        ApolloAPI.sx_Close()

        'Estrazione parametri da nxml campo C1 vas (note varie)
        Call BatchRunner.ProcessFifthQueue("", True)

        ApolloAPI.sx_Go(1)
        ' The text read here is next converted with Val and rounded to 2 decimals, then stored
        ' back as text. For example, "7.456" becomes 7.46, and non-numeric text becomes 0.
        AppState.DocumentTotalText = ApolloAPI.sx_GetString(StringTable.GetString2(695328))
        ApolloAPI.sx_Close()

        'Arrotondamento documento 2 decimali 21/08/2024
        AppState.DocumentTotalText = Math.Round(Val(AppState.DocumentTotalText), 2)

        Dim c2 As String
        Dim c3 As String = Mid(AppState.CurrentDateTimeText, 7, 4)

        c2 = Mid(c3, 1, 1) & StringTable.GetString2(480) & Mid(c3, 2, 1) & StringTable.GetString2(480) & Mid(c3, 3, 1) & StringTable.GetString2(480) & Mid(c3, 4, 1)


        ' When a stored status meets a false ValidateAmounts, the user is informed and the
        ' application exits; End stops the process, so nothing after this runs.
        If cStatus = StringTable.GetString2(425290) And Not AppState.ValidateAmounts Then

            MsgBox(StringTable.GetString2(1057702), MsgBoxStyle.Information, StringTable.GetString2(1720))

            AmountTools.AppHelpers.ExitApplication(False, "")

            End

        End If

        ' An empty status, whether from a missing or blank record 2, triggers a Yes/No question
        ' whose default button is No. Answering No exits the application; answering Yes stores the
        ' status marker that the previous check compares against.
        If cStatus = "" And AppState.ValidateAmounts Then

            If MsgBox(StringTable.GetString2(695346), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.No Then

                AmountTools.AppHelpers.ExitApplication(False, "")

                End

            Else

                ' If the table cannot be reopened, nothing is stored and execution continues.
                If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then

                    ApolloAPI.sx_Go(2)
                    If ApolloAPI.sx_Eof() Then
                        ' A blank record is appended when record 2 does not exist, so the replace
                        ' has a record to write into.
                        ApolloAPI.sx_AppendBlank()
                    End If
                    ApolloAPI.sx_Replace(StringTable.GetString2(695052), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(425290)))
                    ApolloAPI.sx_Commit()
                    ApolloAPI.sx_Close()

                End If

            End If

        End If


        'Assenza di Natura; se aliquota Iva 0 domandare all'utente per poter esportare file Xml
        If cNature = "" And Val(AppState.ClientNote) = 10 And AppState.CacheMinutes = 4 Then

            ' The prompt appears only when nature is empty, ClientNote is 10 and CacheMinutes is
            ' 4. CacheMinutes keeps its earlier value when the first table did not open. Yes
            ' stores the same marker that sets IsAdminUser to True when it is read from cNature.
            If MsgBox(StringTable.GetString2(695460), MsgBoxStyle.YesNo + MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

                AppState.IsAdminUser = True
                cReply = StringTable.GetString2(16796)

            Else

                AppState.IsAdminUser = False
                cReply = StringTable.GetString2(1580)

            End If

            ' The result of this open is not checked before the write.
            BatchRunner.OpenReportExtraColumnAHTable(StringTable.GetString2(70), True)
            ApolloAPI.sx_Go(2)
            If ApolloAPI.sx_Eof() Then
                ApolloAPI.sx_AppendBlank()
            End If
            ' The reply is written to the field with the same lookup name that cNature was read
            ' from, in record 2, which is appended first if it is missing.
            ApolloAPI.sx_Replace(StringTable.GetString2(308424), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cReply))
            ApolloAPI.sx_Commit()
            ApolloAPI.sx_Close()

        End If


        ' Closes every table still open.
        ApolloAPI.sx_CloseAll()


    End Sub

End Class
End Namespace
