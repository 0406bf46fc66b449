' Reclassifies balance records held in xBase tables through the Apollo API, driven by a processing
' code. MigrateRecords first purges rows with negative numeric fields from two work tables. It
' then opens two files whose names contain the code, and scans the second for rows whose month
' exceeds 12 or whose year is later than the current year. Each such row is copied into the first
' work table under a new generated code. Its matching row from the first file is copied into the
' second work table with its description lines rewritten. Apollo calls act on whichever area was
' last selected, so the code re-selects an area before each read, write or move.
Imports QuickMastro
Imports Data
Imports Formatting
Imports SessionState
Imports Resources2
Imports ApolloFormatting

Namespace RecordMigration
Friend Module DbfMigrator

    ''' <summary>
    ''' sCodice is only read: it becomes part of both source file names and appears in the messages.
    ''' Nothing runs unless the first work table opens. After that, an early exit closes everything
    ''' through sx_CloseAll, and the normal path and the stop at the sentinel both reach the four
    ''' explicit closes at the end.
    ''' </summary>
    Public Sub MigrateRecords(ByRef sCodice As String)

        ' Shared scratch buffer for whole-record copies: sx_GetRecord fills it from the selected
        ' source area and sx_PutRecord writes it into a freshly appended row.
        Dim refReg(15000) As Byte
        Dim Riga As String
        Dim sValore As String
        Dim sValRiga As String
        Dim zCod As String
        Dim zCodConto As String
        Dim zDes As String
        Dim zDescr As String
        Dim zImp As String
        Dim zImporto As String
        Dim zTesta As String
        Dim CampoRif As String
        Dim SchRif As String
        Dim zAppo As String
        Dim nDocBase As String
        Dim nDocBaseNome As String
        Dim nDocBaseCli As String
        Dim nDocBaseCliNome As String
        Dim MeseTXT As String
        Dim AnnoTXT As String
        Dim RigaT As String
        Dim RigaNome As String
        Dim RigaRif As String
        Dim TABTXT As String
        Dim li As Integer

        If BatchRunner.OpenReportOwnerColumnTable(StringTable.GetString2(70), True) Then

            Apollo.ApolloAPI.sx_GoTop()
            Do
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOwnerColumnArea)
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                Riga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                zDes = AmountFormatter.NormalizeText(Riga)
                zAppo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                zImp = AmountFormatter.NormalizeTextSafe(zAppo)
                ' Val returns 0 for text that does not start with a number, so such rows survive;
                ' only a value that parses as negative, such as "-5", causes deletion.
                If Val(zDes) < 0 Or Val(zImp) < 0 Then
                    Apollo.ApolloAPI.sx_Delete()
                End If
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOwnerColumnArea)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            ' Rows deleted during the scan are removed physically here, after the loop has
            ' finished walking the table.
            Apollo.ApolloAPI.sx_Pack()

            '*** Riordino Reg. Conta
            BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True)
            '*** Elimino le righe della Riclassificazione non utilizzate
            Apollo.ApolloAPI.sx_GoTop()
            ' Same purge on the second work table, but judged only on the field read into zImp.
            Do
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                zAppo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                zImp = AmountFormatter.NormalizeTextSafe(zAppo)
                If Val(zImp) < 0 Then
                    Apollo.ApolloAPI.sx_Delete()
                End If
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Pack()

            ' Each source name joins client code, region, a padding string, a per-table prefix and
            ' the processing code, then a suffix; the Nome variants stop before the suffix.
            nDocBase = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportNotesText + sCodice + StringTable.GetString2(90252)
            nDocBaseNome = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ReportNotesText + sCodice
            nDocBaseCli = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonSaveText + sCodice + StringTable.GetString2(90252)
            nDocBaseCliNome = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonSaveText + sCodice
            CampoRif = StringTable.GetString2(894)

            ' When Dir finds no matching file, the run ends after closing every open area.
            If Dir(nDocBase, vbArchive) = "" Then
                MsgBoxOverrides.MsgBox("Attenzione File " & nDocBase & "  non Trovato - Verificare" & sCodice, vbInformation, StringTable.GetString2(1720))
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If

            ' Retries with no limit: each failed open shows a message and tries again until
            ' TryOpenUniqueFile returns a nonzero area number.
            Do
                BatchRunner.RegArea = CShort(BatchRunner.TryOpenUniqueFile(nDocBase, StringTable.GetString2(70), StringTable.GetString2(396)))
                If BatchRunner.RegArea <> 0 Then
                    Exit Do
                End If
                MsgBoxOverrides.MsgBox("Attenzione Errore Protezione File " & nDocBase, vbInformation, StringTable.GetString2(1720))
            Loop

            ' Index order set by tag after the open; the sx_Seek on RegArea further down looks up
            ' keys through the active order.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

            If Dir(nDocBaseCli, vbArchive) = "" Then
                MsgBoxOverrides.MsgBox("Attenzione File " & nDocBaseCli & "  non Trovato - Verificare" & sCodice, vbInformation, StringTable.GetString2(1720))
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If

            ' Same unlimited retry as for RegArea, with its own message.
            Do
                BatchRunner.Setting109 = CShort(BatchRunner.TryOpenUniqueFile(nDocBaseCli, StringTable.GetString2(70), StringTable.GetString2(396)))
                If BatchRunner.Setting109 <> 0 Then
                    Exit Do
                End If
                MsgBoxOverrides.MsgBox("Attenzione File " & nDocBaseCli, vbInformation, StringTable.GetString2(1720))
            Loop

            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            Apollo.ApolloAPI.sx_GoTop()
            ' Main pass over the second source file; rows failing the date test are left untouched
            ' and skipped.
            Do
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting109)
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                Riga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                zDes = AmountFormatter.NormalizeText(Riga)
                zAppo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                zImp = AmountFormatter.NormalizeTextSafe(zAppo)
                AnnoTXT = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                MeseTXT = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135036))
                ' Characters 5 to 8 of the row's year text are compared with characters 7 to 10 of
                ' the current date text, so "2031" against "2030" selects the row.
                If Val(MeseTXT) > 12 Or Val(Mid(AnnoTXT, 5, 4)) > Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then

                    ' CampoRif advances once per selected row; when it equals the sentinel from
                    ' string 30804 the scan stops with a message, before anything is written for
                    ' that row.
                    CampoRif = AmountFormatter.IncrementCapped(CampoRif)

                    If CampoRif = StringTable.GetString2(30804) Then
                        MsgBoxOverrides.MsgBox("Attenzione Errore di Selezione " & CampoRif & "   Verificare", vbExclamation, StringTable.GetString2(1720))
                        Exit Do
                    End If
                    ' "ZZ" plus the last four characters: a CampoRif of 000123 gives ZZ0123, which
                    ' FormatNumberText then turns into the new code zCod.
                    SchRif = "ZZ" + Right(CampoRif, 4)
                    ' Twelve comes off a month above 12 and the result is padded to two digits, so 14
                    ' becomes "02"; a row chosen only by year keeps its month, so 05 stays "05".
                    If Val(MeseTXT) > 12 Then MeseTXT = Trim(Str(Val(MeseTXT) - 12))
                    MeseTXT = Val(MeseTXT).ToString("00")

                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting109)
                    ' The full source row is read while its area is selected, before switching to
                    ' the target area.
                    Apollo.ApolloAPI.sx_GetRecord(refReg)

                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOwnerColumnArea)
                    zCod = AmountFormatter.FormatNumberText(SchRif)
                    ' The appended row starts as a copy of the source row; only the two code
                    ' fields and the corrected month are then overwritten.
                    Apollo.ApolloAPI.sx_AppendBlank()
                    Apollo.ApolloAPI.sx_PutRecord(refReg)
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(zCod))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(zCod))
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(MeseTXT))
                    Apollo.ApolloAPI.sx_Commit()

                    Apollo.ApolloAPI.sx_Select(BatchRunner.RegArea)
                    ' The lookup uses zAppo, the raw field text, not the normalized zImp; zImp
                    ' only appears in the not-found message. A miss leaves the row already
                    ' appended above in place.
                    Apollo.ApolloAPI.sx_Seek(zAppo)
                    If Not Apollo.ApolloAPI.sx_Found() Then
                        MsgBoxOverrides.MsgBox("Campo di Origine " & zImp & " non Trovato per Elaborazione " & sCodice, vbExclamation, StringTable.GetString2(1720))
                    Else
                        Apollo.ApolloAPI.sx_Select(BatchRunner.RegArea)
                        ' The matching RegArea row is cloned into the second work table and
                        ' re-keyed with the same new code as the row appended above.
                        Apollo.ApolloAPI.sx_GetRecord(refReg)
                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        Apollo.ApolloAPI.sx_AppendBlank()
                        Apollo.ApolloAPI.sx_PutRecord(refReg)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(zCod))

                        '*** Prima Riga di Startup Bilancio
                        sValore = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                        ' Pads then cuts to exactly seven characters: "AB" becomes "AB" plus five
                        ' spaces, and "ABCDEFGHIJ" becomes "ABCDEFG".
                        zTesta = Mid(sValore + Space(7), 1, 7)
                        zCodConto = Mid(StringTable.GetString2(1580) + Space(9), 1, 9)
                        zDescr = StringTable.GetString2(64)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(zTesta + zCodConto + zDescr))

                        '*** Seconda ..
                        For li = 1 To 9

                            ' Field names are built by appending the digit, so li = 3 addresses
                            ' the base name from string 134930 followed by "3".
                            RigaT = StringTable.GetString2(134930) + Trim(Str(li))
                            sValRiga = Apollo.ApolloAPI.sx_GetString(RigaT)
                            zTesta = Mid(sValRiga + Space(7), 1, 7)
                            zCodConto = Mid(StringTable.GetString2(1580) + Space(9), 1, 9)
                            zDescr = StringTable.GetString2(64)
                            TABTXT = Space(14)
                            zImporto = StringTable.GetString2(360)

                            RigaT = StringTable.GetString2(134930) + Trim(Str(li))
                            ' Each line becomes the kept 7-character head, a 9-character code, the
                            ' description, 14 spaces and the amount text.
                            Apollo.ApolloAPI.sx_Replace(RigaT, 1024, ByteConverter.ToDefaultBytes(zTesta + zCodConto + zDescr + TABTXT + zImporto))

                            RigaNome = StringTable.GetString2(134940) + Trim(Str(li))
                            ' The matching name (20 spaces) and reference (6 spaces) fields of the
                            ' same line are blanked.
                            Apollo.ApolloAPI.sx_Replace(RigaNome, 1024, ByteConverter.ToDefaultBytes(Space(20)))

                            RigaRif = StringTable.GetString2(135162) + Trim(Str(li))
                            Apollo.ApolloAPI.sx_Replace(RigaRif, 1024, ByteConverter.ToDefaultBytes(Space(6)))
                        Next li

                        ' One more line field outside the numbered series gets the same layout.
                        sValRiga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                        zTesta = Mid(sValRiga + Space(7), 1, 7)
                        zCodConto = Mid(StringTable.GetString2(1580) + Space(9), 1, 9)
                        zDescr = StringTable.GetString2(64)
                        TABTXT = Space(14)
                        zImporto = StringTable.GetString2(360)
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(zTesta + zCodConto + zDescr + TABTXT + zImporto))

                        '*** Commit di Servizio
                        Apollo.ApolloAPI.sx_Commit()
                    End If

                End If

                ' The body may have left another area selected, so the source area is re-selected
                ' here; without it the skip would advance the wrong table.
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting109)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            ' Each area is closed by selecting it first, since sx_Close acts on the current area.
            Apollo.ApolloAPI.sx_Select(BatchRunner.RegArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting109)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOwnerColumnArea)
            Apollo.ApolloAPI.sx_Close()

            ' The success message depends only on CampoRif's numeric value lying strictly between
            ' 0 and 9999 after the scan, so 5 shows it and 9999 does not.
            If Val(CampoRif) > 0 And Val(CampoRif) < 9999 Then
                MsgBoxOverrides.MsgBox("Riclassificazione Bilancio Eseguita", vbInformation, StringTable.GetString2(1720))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fixed-size byte buffer; VBFixedArray gives the array an upper bound of 5000, meaning 5001
    ''' bytes from index 0.
    ''' </summary>
    Public Structure RecordBuffer
        <VBFixedArray(5000)> Public Buffer() As Byte

        ''' <summary>
        ''' A structure's array field starts as Nothing, so this allocates the 5001 bytes before the
        ''' buffer can be used.
        ''' </summary>
        Public Sub InitBuffer()
            ReDim Buffer(5000)
        End Sub
    End Structure

End Module
End Namespace
