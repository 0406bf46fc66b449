' Four maintenance routines that fill and prune tables through the Apollo sx_ calls, which act on
' whichever work area was last opened or selected. ImportSlotRecords copies records from a source
' file, starting at a seek position, into an emptied work table, re-slicing nine fixed-width row
' fields on the way, then calls DbfMigrator.MigrateRecords. The other three share one pattern:
' append rows from an optional per-tipo file, close everything, call LicenseVerifier.RunProcess,
' reopen the table in an index order and walk adjacent record pairs, deleting one record of each
' matching pair. Because every field read or write goes to the selected area, the order of open,
' select and close calls decides which table is touched.
Imports Apollo.ApolloAPI
Imports Resources2
Imports SessionState

Namespace DatabaseMaintenance2
    Module DbaseMaintenanceTasks

        ''' <summary>
        ''' Both source paths must exist; if either is missing it shows a message and returns before
        ''' the work table is emptied. GRAFICO is set to 0 at the start and again at the end.
        ''' </summary>
        Public Sub ImportSlotRecords(ByRef Ty As String, ByRef tipo As String, ByRef GRAFICO As Integer, ByRef dirEsercizio As String, ByRef TABELLADB As String)
            Dim cursore As String

            Dim NastroD As String
            Dim NastroM As String

            GRAFICO = 0
            Dim causale As String = StringTable.GetString2(894)

            cursore = Space$(5)
            cursore = StringTable.GetString2(1174084)

            ' Arrays run from 0 to 9 but only slots 1 to 9 are used; slot xr holds row field
            ' number xr - 1.
            Dim aRate(9) As String
            Dim aImpon(9) As Decimal
            Dim aSEGNO1(9) As String
            Dim aIva1(9) As String
            Dim aIva2(9) As String

            ' This runs before the existence checks, so even an early return leaves every work
            ' area closed.
            Call sx_CloseAll()

            ' The two paths differ only in their trailing suffix; both are built from the AppState
            ' client fields, Ty, ReportNotesText and tipo.
            NastroM = AppState.ClientCode & AppState.ClientRegion & Ty & AppState.ReportNotesText & tipo & StringTable.GetString2(90252)

            NastroD = AppState.ClientCode & AppState.ClientRegion & Ty & AppState.ReportNotesText & tipo & StringTable.GetString2(177568)

            ' Dir returns an empty string when nothing matches the path.
            If Dir(NastroM) = "" Then
                Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1174098) & NastroM & StringTable.GetString2(1174140), vbInformation, StringTable.GetString2(1720))
                Exit Sub

            End If

            If Dir(NastroD) = "" Then
                Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1174192) & NastroD & StringTable.GetString2(1174140), vbInformation, StringTable.GetString2(1720))
                Exit Sub

            End If

            Call Data.BatchRunner.RunQuinaryOrderPass(StringTable.GetString2(70), True)
            ' This runs after the source files are checked, so an early exit above leaves the
            ' work table as it was.
            Call sx_Zap()

            ' The retry has no limit and no cancel: the message repeats until TryOpenUniqueFile
            ' returns a non-zero handle, and that handle is kept in Setting139 for every later
            ' select.
            Do
                Data.BatchRunner.Setting139 = Data.BatchRunner.TryOpenUniqueFile(NastroM, "", StringTable.GetString2(396))
                If (Data.BatchRunner.Setting139 <> 0) Then Exit Do
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & NastroM, vbCritical, StringTable.GetString2(1720))
            Loop

            ' The index order is set on the source area just opened; the seek below depends on it.
            Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

            Dim xnum As Integer

            Dim aData1 As String
            Dim aData2 As String

            Dim RMdata As String
            Dim RMnumr As String
            Dim RMscad As String
            Dim RMimpo As Object

            Dim aAliq As String
            Dim aNumr As String
            Dim aScad As String
            Dim aImponV As String
            Dim aRatev As String

            Dim aDataRif As String

            Dim xr As Integer
            Dim rigaIdx As Integer
            Dim rigaNnum As String
            Dim aRigaN As String
            Dim rigaVnum As String

            xnum = 0

            aDataRif = StringTable.GetString2(59736) & AppState.ClientNote

            Call sx_Select(Data.BatchRunner.Setting139)
            ' The scan starts at the record the seek lands on and runs to end of file with no key
            ' check, so every later record in index order is visited.
            Call sx_Seek(aDataRif)

            Do While True

                ' The area is reselected on each pass because the copy branch switches to the
                ' target area.
                Call sx_Select(Data.BatchRunner.Setting139)
                If sx_Eof() Then Exit Do

                RMdata = sx_GetString(StringTable.GetString2(134866))
                RMnumr = sx_GetString(StringTable.GetString2(134882))

                RMscad = sx_GetString(StringTable.GetString2(132866))
                RMimpo = sx_GetString(StringTable.GetString2(134900))

                ' Splits each 8-character value into 2, 2 and 4 characters with the separator
                ' between them, e.g. "ABCDEFGH" becomes "AB", separator, "CD", separator, "EFGH".
                aData1 = Mid(RMdata, 1, 2) & StringTable.GetString2(666) & Mid(RMdata, 3, 2) & StringTable.GetString2(666) & Mid(RMdata, 5, 4)
                aData2 = Mid(RMnumr, 1, 2) & StringTable.GetString2(666) & Mid(RMnumr, 3, 2) & StringTable.GetString2(666) & Mid(RMnumr, 5, 4)

                ' spalmatura su righe
                For xr = 1 To 9

                    rigaIdx = xr - 1

                    ' Field names get a suffix from 0 to 8, so xr = 1 reads the field named with
                    ' "0".
                    rigaNnum = StringTable.GetString2(134930) & Trim(Str(rigaIdx))

                    aRigaN = sx_GetString(rigaNnum)

                    ' Each row field is a fixed 32-character layout: 7 characters, a 9-character
                    ' amount, 1 character, 14 characters and 1 character.
                    aRate(xr) = Mid(aRigaN, 1, 7)
                    ' Val reads leading numeric text only and gives 0 when there is none.
                    aImpon(xr) = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(aRigaN, 8, 9)))
                    aSEGNO1(xr) = Mid(aRigaN, 17, 1)
                    aIva1(xr) = Mid(aRigaN, 18, 14)
                    aIva2(xr) = Mid(aRigaN, 32, 1)

                Next

                ' Only records whose field equals the text also held in cursore are copied; all
                ' others are skipped.
                If RMimpo = StringTable.GetString2(1174084) Then

                    xnum = 1

                    Call sx_Select(Data.BatchRunner.QuinaryPageCursor)
                    ' AppendBlank makes the new empty record current in the target area, so the
                    ' Replace calls that follow write into it.
                    Call sx_AppendBlank()

                    ' Taking characters 1-2, 4-5 and 7-10 removes the separators only when the
                    ' separator is one character, e.g. "ABxCDxEFGH" gives back "ABCDEFGH".
                    RMdata = Mid(aData1, 1, 2) & Mid(aData1, 4, 2) & Mid(aData1, 7, 4)
                    RMnumr = Mid(aData2, 1, 2) & Mid(aData2, 4, 2) & Mid(aData2, 7, 4)
                    Call sx_Replace(StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumberText(causale)))
                    Call sx_Replace(StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RMdata))
                    Call sx_Replace(StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RMnumr))
                    Call sx_Replace(StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RMscad))
                    ' The copied record gets the cursore text, the same value it was selected on.
                    Call sx_Replace(StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cursore))
                    ' The numeric field is written as 0 on every copied record.
                    Call sx_PutDouble(StringTable.GetString2(134974), 0)

                    For xr = 1 To 9

                        rigaIdx = xr - 1

                        aNumr = Mid(aRate(xr), 1, 7)
                        ' The amount is written back as Str text, trimmed, padded with spaces and
                        ' cut to 9 characters, e.g. 12.5 gives "12.5     ". Str always uses a
                        ' period, and anything longer than nine characters loses its tail.
                        aScad = Mid(Trim(Str(aImpon(xr))) & Space(9), 1, 9) '.importo
                        aImponV = Mid(aSEGNO1(xr), 1, 1) '.segno
                        aAliq = Mid(aIva1(xr), 1, 14) '.iva1 aliquota
                        aRatev = Mid(aIva2(xr), 1, 1) ' iva2 fatt

                        rigaVnum = StringTable.GetString2(134930) & Trim(Str(rigaIdx))

                        ' Each row is rebuilt in the same 32-character positions it was read from,
                        ' but with the amount in Str form rather than its original text.
                        Call sx_Replace(rigaVnum, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aNumr & aScad & aImponV & aAliq & aRatev))

                    Next
                End If

                ' The source must be selected again before Skip, or Skip would move the target
                ' area instead.
                Call sx_Select(Data.BatchRunner.Setting139)

                Call sx_Skip(1)

            Loop

            ' Both areas are closed before MigrateRecords runs.
            Call sx_Select(Data.BatchRunner.QuinaryPageCursor)
            Call sx_Close()

            Call sx_Select(Data.BatchRunner.Setting139)
            Call sx_Close()

            GRAFICO = 0

            Call RecordMigration.DbfMigrator.MigrateRecords(tipo)

        End Sub

        ''' <summary>
        ''' With ClearTable set, it first deletes rows whose value in one field is at or below tipo,
        ''' then appends from an optional file and removes adjacent matching rows.
        ''' </summary>
        Public Sub PurgeExpiredRecords(ByVal tipo As String, ByRef GRAFICO As Integer, Optional ClearTable As Boolean = False)
            Dim AnnoSuccessivo As Integer

            Dim aIva1 As String
            Dim aIva2 As String
            Dim aRateV As String
            Dim aNumTipo As String
            Dim aRateN As String
            Dim aNumRif As String
            Dim aSEGNO As String
            Dim aIva1N As String
            Dim aIva2N As String
            Dim aRateF As String
            Dim aExtra1 As String
            Dim aExtra2 As String

            Dim aImpon As String
            Dim aSEGNO1 As String
            Dim aIva2Next As String
            Dim aRateVNext As String
            Dim aRateNNext As String
            Dim aNumRifNext As String
            Dim aSEGNONext As String
            Dim aIva1NNext As String
            Dim aIva2NNext As String
            Dim aRateFNext As String
            Dim aExtra1Next As String
            Dim aExtra2Next As String

            Dim nastroD As String
            Dim aQuery As String
            Dim esitoQuery As Integer
            Dim prevScad As Boolean
            Dim Xord As Integer
            Dim Xord1 As Integer
            Dim rpagina As Short

            If ClearTable Then
                AnnoSuccessivo = 2000 + Val(tipo)
                ' If the work area does not open, the purge is skipped without a message.
                If Data.BatchRunner.TryOpenWorkArea(StringTable.GetString2(70), True) Then
                    Call sx_GoTop()
                    Do While True
                        If sx_Eof() Then Exit Do

                        Dim currNumRif As String = sx_GetString(StringTable.GetString2(135450)).Trim
                        Dim currAnno As String = sx_GetString(StringTable.GetString2(135524)).Trim
                        aIva1 = sx_GetString(StringTable.GetString2(135548)).Trim

                        Dim currDataRif As String = sx_GetString(StringTable.GetString2(135506)).Trim

                        ' Both conditions must hold. For tipo "23", a value of "22" is deleted and
                        ' "24" is kept. A blank or non-numeric value counts as 0 for Val, so it is
                        ' deleted too when the other field is blank.
                        If Val(currDataRif) <= Val(tipo) And currAnno = "" Then
                            Call sx_Delete()
                        End If

                        Call sx_Skip(1)
                    Loop
                    ' Pack physically removes the records that sx_Delete marked.
                    Call sx_Pack()
                    Call sx_Close()
                End If
            End If

            nastroD = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonSelectText & tipo & StringTable.GetString2(90252)

            ' The source file is optional: an empty path skips the append below.
            If Not IO.File.Exists(nastroD) Then
                nastroD = ""
            End If

            ' This check comes after the ClearTable purge, so an exit here still leaves that purge
            ' applied.
            If Not IO.File.Exists(AppState.ReportExtraColumnH) Then
                Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & AppState.ReportExtraColumnH & StringTable.GetString2(54352), vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If

            Call Data.BatchRunner.TryOpenWorkArea(StringTable.GetString2(70), True)

            ' The append runs with the indexes closed; the table is reopened after RunProcess
            ' before any ordered walk.
            Call sx_CloseIndexes()

            aQuery = StringTable.GetString2(1174248)
            esitoQuery = sx_Query(aQuery)

            If nastroD <> "" Then
                ' A zero result only shows a message; processing continues with whatever the table
                ' now holds.
                If sx_AppendFrom(nastroD, 3, aQuery) = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265822), vbCritical, StringTable.GetString2(1720))

                End If

            End If

            Call sx_CloseAll()

            ' All areas are closed before RunProcess, which receives the table name; the table is
            ' then reopened.
            Call Connections.LicenseVerifier.RunProcess(AppState.ButtonSelectText, False, False, False)

            aIva1 = ""
            aIva2 = ""
            aRateV = ""
            aNumTipo = ""
            aRateN = ""
            aSEGNO1 = ""
            aIva2Next = ""
            aRateVNext = ""
            aImpon = ""
            aRateNNext = ""

            Call Data.BatchRunner.TryOpenWorkArea(StringTable.GetString2(70), True)

            ' Only duplicates that this index order places next to each other can be found.
            Call sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))

            Call sx_GoTop()

            rpagina = 0
            Do While True

                ' rpagina counts deletions, not pages. After 101 deletions the table is packed and
                ' the walk restarts from the top, so pairs already checked are compared again.
                If rpagina > 100 Then
                    Call sx_Pack()
                    rpagina = 0
                    Call sx_GoTop()

                End If

                If sx_Eof() Then Exit Do

                aIva1 = sx_GetString(StringTable.GetString2(135548)).Trim
                aIva2 = sx_GetString(StringTable.GetString2(135506)).Trim
                aRateV = sx_GetString(StringTable.GetString2(135524)).Trim
                aNumTipo = sx_GetString(StringTable.GetString2(489956)).Trim
                aRateN = sx_GetString(StringTable.GetString2(135486)).Trim
                aNumRif = sx_GetString(StringTable.GetString2(1174282)).Trim
                aSEGNO = sx_GetString(StringTable.GetString2(135450)).Trim
                aIva1N = sx_GetString(StringTable.GetString2(135376)).Trim
                aIva2N = sx_GetString(StringTable.GetString2(135468)).Trim
                aRateF = sx_GetString(StringTable.GetString2(135358)).Trim
                aExtra1 = sx_GetString(StringTable.GetString2(135334)).Trim
                aExtra2 = sx_GetString(StringTable.GetString2(135346)).Trim

                ' Xord remembers the first record of the pair before Skip moves to its partner; a
                ' last record with no partner ends the loop.
                Xord = sx_RecNo()

                Call sx_Skip(1)
                If sx_Eof() Then Exit Do

                aImpon = sx_GetString(StringTable.GetString2(135394)).Trim
                aSEGNO1 = sx_GetString(StringTable.GetString2(135548)).Trim
                aIva2Next = sx_GetString(StringTable.GetString2(135506)).Trim
                aRateVNext = sx_GetString(StringTable.GetString2(135524)).Trim
                aRateNNext = sx_GetString(StringTable.GetString2(135486)).Trim
                aNumRifNext = sx_GetString(StringTable.GetString2(1174282)).Trim
                aSEGNONext = sx_GetString(StringTable.GetString2(135450)).Trim
                aIva1NNext = sx_GetString(StringTable.GetString2(135376)).Trim
                aIva2NNext = sx_GetString(StringTable.GetString2(135468)).Trim
                aRateFNext = sx_GetString(StringTable.GetString2(135358)).Trim
                aExtra1Next = sx_GetString(StringTable.GetString2(135334)).Trim
                aExtra2Next = sx_GetString(StringTable.GetString2(135346)).Trim

                Xord1 = sx_RecNo()

                ' The key compares field 489956 of the first record with field 135394 of the
                ' second, plus fields 135506 and 135486 of both.
                If aNumTipo = aImpon And aIva2 = aIva2Next And aRateN = aRateNNext Then

                    prevScad = False

                    ' The extra check applies only when aNumTipo equals GetString2(894), the same
                    ' text ImportSlotRecords uses as causale. Then a difference in any of the
                    ' seven other fields keeps both records.
                    If aNumTipo = StringTable.GetString2(894) Then
                        If aSEGNO <> aSEGNONext Or aIva1N <> aIva1NNext Or aNumRif <> aNumRifNext Or aIva2N <> aIva2NNext Or aRateF <> aRateFNext Or aExtra1 <> aExtra1Next Or aExtra2 <> aExtra2Next Then
                            prevScad = True

                        End If

                    End If

                    ' And binds tighter than Or, so this reads (aRateN = "" And aNumRif <>
                    ' aNumRifNext) Or prevScad. Both records are kept, and the walk moves to the
                    ' second one so it is paired with its follower.
                    If aRateN = "" And aNumRif <> aNumRifNext Or prevScad = True Then

                        Call sx_Go(Xord1)

                    Else

                        ' Field 135548 of both records decides which one is deleted.
                        If aSEGNO1 <> aIva1 Then

                            ' When the second record holds GetString2(16796), the first is
                            ' deleted; otherwise the second is.
                            If aSEGNO1 = StringTable.GetString2(16796) Then

                                Call sx_Go(Xord)
                                Call sx_Delete()

                            Else

                                Call sx_Go(Xord1)
                                Call sx_Delete()

                            End If

                        Else

                            ' The cursor is still on the second record after Skip, so this deletes
                            ' Xord1 without a Go.
                            Call sx_Delete()

                        End If

                        ' The cursor is left on the record just deleted, and the next pass starts
                        ' reading from there.
                        rpagina = rpagina + 1

                    End If

                Else

                    ' For a pair that does not match, the walk steps forward by exactly one
                    ' record.
                    Call sx_Go(Xord1)

                End If

            Loop

            Call sx_Pack()
            Call sx_CloseAll()

        End Sub

        ''' <summary>
        ''' It renumbers some rows, then deletes one record of each adjacent pair that agrees on
        ''' four fields.
        ''' </summary>
        Public Sub CompactMatchingRecords(ByVal tipo As String, ByRef GRAFICO As Integer)

            Dim nastroR As String
            Dim Xord1 As Integer
            Dim Xord2 As Integer
            Dim rpagina As Short

            Dim aNumRif As String
            Dim aRata As String
            Dim aTipo As String
            Dim aSEGNO As String
            Dim aCons As String
            Dim DataST As String
            Dim aImporto As Decimal
            Dim aNota As String

            Dim aNumRif1 As String
            Dim aRata1 As String
            Dim aTipo1 As String
            Dim aSEGNO1 As String
            Dim aCons1 As String
            Dim DataST1 As String
            Dim aImportoProx As Decimal
            Dim aNota1 As String

            Dim aConsegna As String
            Dim aLettera As String
            Dim aNuovoNum As String

            Dim aQuery As String

            nastroR = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.RatesTableName & tipo & StringTable.GetString2(90252)

            ' The per-tipo source file is optional; the ReportExtraColumnAC file below is
            ' required.
            If Dir(nastroR) = "" Then
                nastroR = ""
            End If

            If Dir(AppState.ReportExtraColumnAC) = "" Then
                Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & AppState.ReportExtraColumnAC & StringTable.GetString2(54352), vbCritical, StringTable.GetString2(1720))
                ' The jump goes to the end before any area is opened, so nothing is left to close.
                GoTo exsub
            End If

            Call Data.BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)

            Call sx_CloseIndexes()

            aQuery = StringTable.GetString2(1174294)

            If nastroR <> "" Then
                If sx_AppendFrom(nastroR, 3, aQuery) = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265822), vbCritical, StringTable.GetString2(1720))

                End If

            End If

            Call sx_CloseAll()

            Call Connections.LicenseVerifier.RunProcess(AppState.RatesTableName, False, False, False)

            Call Data.BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)

            ' The first pass rewrites field 29616 on qualifying rows; the second pass then removes
            ' duplicates.
            Call sx_SetOrder(sx_TagArea(StringTable.GetString2(46454)))
            Call sx_GoTop()

            Do While True

                If sx_Eof() Then Exit Do

                DataST = sx_GetString(StringTable.GetString2(29676)).Trim
                aNumRif = sx_GetString(StringTable.GetString2(29616))
                aConsegna = sx_GetString(StringTable.GetString2(93946)).Trim
                ' The first character becomes a letter: "3" gives Chr(68) = "D". Digits 0-9 map to
                ' A-J, and a non-digit gives Val 0, which is "A".
                aLettera = Chr(65 + Val(Mid(aNumRif, 1, 1)))
                ' Padding with five spaces keeps the result at five characters: "31234" becomes
                ' "1234D", and "7" becomes four spaces plus "H".
                aNuovoNum = Mid(aNumRif & Space(5), 2, 4) & aLettera

                ' Compares the numeric value of characters 7-10 of DataST with the same slice of
                ' AppState.CurrencyCode; a short or blank slice counts as 0. Only rows with a
                ' blank aConsegna are rewritten, each one committed at once.
                If Val(Mid(DataST, 7, 4)) < Val(Mid(AppState.CurrencyCode, 7, 4)) And aConsegna = "" Then
                    Call sx_Replace(StringTable.GetString2(29616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aNuovoNum))
                    Call sx_Commit()
                End If

                Call sx_Skip(1)

            Loop

            ' Duplicates are found only where this second index order puts them side by side.
            Call sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))
            Call sx_GoTop()

            rpagina = 0
            Do While True

                ' After 101 deletions the table is packed and the walk restarts from the top, the
                ' same as in PurgeExpiredRecords.
                If rpagina > 100 Then
                    Call sx_Pack()
                    rpagina = 0
                    Call sx_GoTop()

                End If

                If sx_Eof() Then Exit Do

                aNumRif = sx_GetString(StringTable.GetString2(29616))
                aRata = sx_GetString(StringTable.GetString2(29632))
                aTipo = sx_GetString(StringTable.GetString2(29648)).Trim
                aSEGNO = sx_GetString(StringTable.GetString2(93306)).Trim
                aCons = sx_GetString(StringTable.GetString2(93946)).Trim
                DataST = sx_GetString(StringTable.GetString2(29676)).Trim
                aImporto = sx_GetDouble(StringTable.GetString2(61172))
                aNota = sx_GetString(StringTable.GetString2(203572)).Trim

                Xord1 = sx_RecNo()

                Call sx_Skip(1)

                If sx_Eof() Then Exit Do

                aNumRif1 = sx_GetString(StringTable.GetString2(29616))
                aRata1 = sx_GetString(StringTable.GetString2(29632))
                aTipo1 = sx_GetString(StringTable.GetString2(29648)).Trim
                aSEGNO1 = sx_GetString(StringTable.GetString2(93306)).Trim
                aCons1 = sx_GetString(StringTable.GetString2(93946)).Trim
                DataST1 = sx_GetString(StringTable.GetString2(29676)).Trim
                aImportoProx = sx_GetDouble(StringTable.GetString2(61172))
                aNota1 = sx_GetString(StringTable.GetString2(203572)).Trim

                Xord2 = sx_RecNo()

                ' aNumRif and aRata are compared untrimmed, so trailing spaces count toward a
                ' match.
                If aNumRif = aNumRif1 And aTipo = aTipo1 And DataST = DataST1 And aRata = aRata1 Then

                    ' The first record is deleted when its aCons is blank; otherwise the second is
                    ' deleted, even if the second's aCons is blank too.
                    If aCons = "" Then
                        Call sx_Go(Xord1)
                        Call sx_Delete()

                    Else
                        Call sx_Go(Xord2)
                        Call sx_Delete()

                    End If

                    rpagina = rpagina + 1

                Else

                    ' For a pair that does not match, the walk moves to the second record so it is
                    ' compared with its follower.
                    Call sx_Go(Xord2)

                End If

            Loop

            ' Packing here removes deletions made since the last in-loop pack.
            Call sx_Pack()
            Call sx_CloseAll()

exsub:

        End Sub

        ''' <summary>
        ''' Loads optional rows into the ReportExtraColumnBI table, then deletes one record of each
        ''' adjacent pair that agrees on four fields.
        ''' </summary>
        Public Sub RemoveAdjacentDuplicates(ByVal tipo As String, ByRef GRAFICO As Integer)

            Dim nastroR As String
            Dim Xord1 As Integer
            Dim Xord2 As Integer
            Dim rpagina As Short

            Dim aNumTipo As String
            Dim aDataRif As String
            Dim aImpon1 As String
            Dim aSEGNO As String
            Dim DataST As String
            Dim aNumRif As String

            Dim aNumTipo1 As String
            Dim aDataProx As String
            Dim aImponProx As String
            Dim aSEGNO1 As String
            Dim DataST1 As String
            Dim aNumRif1 As String

            Dim aTabella As String

            ' Built like the other per-tipo paths but using ButtonLockText; an empty result skips
            ' the append.
            nastroR = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonLockText & tipo & StringTable.GetString2(90252)

            If Dir(nastroR) = "" Then
                nastroR = ""
            End If

            ' The required file is checked before any area is opened, so the jump to exsub leaves
            ' nothing open.
            If Dir(AppState.ReportExtraColumnBI) = "" Then
                Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) & AppState.ReportExtraColumnBI & StringTable.GetString2(54352), vbCritical, StringTable.GetString2(1720))
                GoTo exsub
            End If

            Call Data.BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)

            Call sx_CloseIndexes()

            aTabella = StringTable.GetString2(1174336)

            If nastroR <> "" Then
                ' A zero result is only reported; deduplication still runs on the existing rows.
                If sx_AppendFrom(nastroR, 3, aTabella) = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265822), vbCritical, StringTable.GetString2(1720))

                End If

            End If

            Call sx_CloseAll()

            ' The table is closed before RunProcess and reopened afterwards, in the order of tag
            ' 30080.
            Call Connections.LicenseVerifier.RunProcess(AppState.ButtonLockText, False, False, False)

            Call Data.BatchRunner.OpenReportExtraColumnBITable(StringTable.GetString2(70), True)

            Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
            Call sx_GoTop()

            rpagina = 0
            Do While True

                ' After 101 deletions the table is packed and the walk restarts from the top.
                If rpagina > 100 Then
                    Call sx_Pack()
                    rpagina = 0
                    Call sx_GoTop()

                End If

                If sx_Eof() Then Exit Do

                aNumTipo = sx_GetString(StringTable.GetString2(110656))
                aDataRif = sx_GetString(StringTable.GetString2(110576))
                aImpon1 = sx_GetString(StringTable.GetString2(110680)).Trim
                aSEGNO = sx_GetString(StringTable.GetString2(110800)).Trim
                DataST = sx_GetString(StringTable.GetString2(29676)).Trim
                aNumRif = sx_GetString(StringTable.GetString2(110596)).Trim

                Xord1 = sx_RecNo()

                Call sx_Skip(1)

                If sx_Eof() Then Exit Do

                aNumTipo1 = sx_GetString(StringTable.GetString2(110656))
                aDataProx = sx_GetString(StringTable.GetString2(110576))
                aImponProx = sx_GetString(StringTable.GetString2(110680)).Trim
                aSEGNO1 = sx_GetString(StringTable.GetString2(110800)).Trim
                DataST1 = sx_GetString(StringTable.GetString2(29676)).Trim
                aNumRif1 = sx_GetString(StringTable.GetString2(110596)).Trim

                Xord2 = sx_RecNo()

                ' Fields 110656 and 110576 are compared untrimmed; 110680 and 110596 are compared
                ' trimmed.
                If aNumTipo = aNumTipo1 And aDataRif = aDataProx And aImpon1 = aImponProx And aNumRif = aNumRif1 Then

                    ' The first record goes when its field 110800 is blank; otherwise the second
                    ' record is deleted.
                    If aSEGNO = "" Then
                        Call sx_Go(Xord1)
                        Call sx_Delete()

                    Else
                        Call sx_Go(Xord2)
                        Call sx_Delete()

                    End If

                    rpagina = rpagina + 1

                Else

                    ' For a pair that does not match, the walk advances by one record.
                    Call sx_Go(Xord2)

                End If

            Loop

            ' A final Pack removes the remaining deletions before all areas are closed.
            Call sx_Pack()
            Call sx_CloseAll()

exsub:

        End Sub

    End Module
End Namespace
