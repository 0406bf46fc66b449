' Fills the invoice grid flexFatture from records loaded by an import form, then rewrites some row
' columns from table lookups, and separately collects distinct record numbers whose dates fall in
' a range across a span of yearly archive keys. LoadInvoiceRows takes fixed-width text records
' from ImportForm.CopyLoadedData and cuts each one at fixed character offsets. It writes them into
' the grid starting at the first row whose column 0 is blank, then calls RefreshRowCodes and
' RecalculateTotals in that order. ImportMatchingRecords temporarily changes AppState.ClientNote
' and ArchiveKey for each pass, calling FileSetup.rll_setfile each time, and restores both keys
' before it returns. Both grid-filling paths stop at 1480 rows.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Windows.Forms
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel
Imports System.Drawing.Printing
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.Diagnostics.Process
Imports Apollo.ApolloAPI
Imports SessionState
Imports FileServices
Imports Newtonsoft.Json
Imports System.Runtime.InteropServices
Imports DocumentoCommerciale
Imports QuickMastro
Imports Data
Imports ConversionImport
Imports Formatting
Imports AmountTools
Imports Calculations
Imports Resources2

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadInvoiceRows(ByRef rc As ImportForm, nr As Integer, nTip As String, Optional sTipoDett As String = "S", Optional sCodCli As String = "")
        Dim a As Integer
        Dim y As Integer
        Dim xu As String
        Dim c As String
        Dim cod As String
        Dim desc As String
        Dim cODCLIENTE As String
        Dim cTIPODOC As String
        Dim codIVA As String
        Dim REFERENTE As String
        Dim nQTA As Decimal
        Dim PESO As String
        Dim VOLUME As String
        Dim iSFRIO As String
        Dim cCODICISCONTI As String
        Dim nPREZZO As String
        Dim iPRZFISSO As String
        Dim row As String
        Dim vNotConfirm As String
        Dim seq As Integer
        Dim aps(1480) As String
        Dim apq(1480) As Decimal
        Dim apn(1480) As Integer
        Dim lNRIGHE As Short
        Dim vsnum2 As String


        ' CopyLoadedData fills aps, apq and apn and returns the record count; the loop below reads
        ' slots 1 to lNRIGHE, so slot 0 of each 0..1480 array is not read here.
        lNRIGHE = rc.CopyLoadedData(row, c, cTIPODOC, aps, apq, apn)

        vsnum2 = (nr).ToString(StringTable.GetString2(894))


        vNotConfirm = vsnum2

        ' a starts at RowCount so that, if no blank row exists, the check below reports the grid
        ' as full and closes the areas before anything is written.
        a = flexFatture.RowCount
        For y = 0 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(y, 0)) = "" Then
                a = y
                Exit For
            End If
        Next

        If a >= flexFatture.RowCount Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & (1480).ToString & StringTable.GetString2(91358), vbInformation, StringTable.GetString2(1720))
            sx_CloseAll()
            Exit Sub
        End If

        seq = 1

        ' Record layout by 1-based position: code 1-13, description 14-83, value 84-99, type
        ' 100-109, column 3 text 115-119, flag 120, price 121-136, column 7 field 137-152,
        ' 153-159, flag 160, numeric field 161-167.
        For ri = 1 To lNRIGHE
            xu = aps(ri)
            ' Mid returns an empty string when the start lies past the end of a short record, so a
            ' short or blank line yields an empty code rather than an error.
            cod = Trim(Mid(xu, 1, 13))
            desc = Trim(Mid(xu, 14, 70))
            cODCLIENTE = ""
            cTIPODOC = ""
            codIVA = ""
            REFERENTE = ""
            iPRZFISSO = StringTable.GetString2(1580)
            nPREZZO = ""
            VOLUME = ""
            PESO = ""
            iSFRIO = StringTable.GetString2(1580)
            nQTA = 0

            ' Records with a blank code are skipped and do not use up a grid row, so a stays on
            ' the same row.
            If cod <> "" Then
                nQTA = apq(ri)
                cODCLIENTE = AmountFormatter.FormatDecimal(CDec(Val(Mid(xu, 84, 16))), 2)
                ' A nonzero numeric type keeps only its integer part, e.g. "22.5" gives Val 22.5
                ' and Int gives "22", and the 137 field is reformatted to two decimals; otherwise
                ' both are kept as raw text.
                If Val(Mid(xu, 100, 10)) <> 0 Then
                    cTIPODOC = Int(Val(Mid(xu, 100, 10)))
                    VOLUME = AmountFormatter.FormatDecimal(CDec(Val(Mid(xu, 137, 16))), 2)
                Else
                    cTIPODOC = Trim(Mid(xu, 100, 10))
                    VOLUME = Mid(xu, 137, 16)
                End If
                Dim vwork3 As String

                ' seq is set to 1 before the loop and never changed, so vwork3 is just the numeric
                ' value of positions 161-167 converted to text.
                vwork3 = Val(Mid(xu, 161, 7)) * seq

                codIVA = AmountFormatter.NormalizeDecimalText(vwork3)
                REFERENTE = Trim(Mid(xu, 115, 5))

                If Mid(xu, 120, 1) = StringTable.GetString2(1580) Then
                    iPRZFISSO = StringTable.GetString2(1580)
                Else
                    iPRZFISSO = StringTable.GetString2(16796)
                End If
                ' The price's decimal places come from AppState.PaymentTermsDays rather than a
                ' fixed 2.
                nPREZZO = AmountFormatter.FormatDecimal(CDec(Val(Mid(xu, 121, 16))), AppState.PaymentTermsDays)
                PESO = Trim(Mid(xu, 153, 7))
                If Mid(xu, 160, 1) = StringTable.GetString2(1580) Then
                    iSFRIO = StringTable.GetString2(1580)
                Else
                    iSFRIO = StringTable.GetString2(16796)
                End If

                flexFatture.TextMatrix(a, 0) = cod
                flexFatture.TextMatrix(a, 1) = desc
                flexFatture.TextMatrix(a, 5) = cODCLIENTE
                flexFatture.TextMatrix(a, 6) = cTIPODOC
                ' A nonblank default code in txtCodIVAPredf replaces the imported type in column 6
                ' for every imported row.
                If Trim(txtCodIVAPredf.Text) <> "" Then
                    flexFatture.TextMatrix(a, 6) = txtCodIVAPredf.Text
                End If
                flexFatture.TextMatrix(a, 7) = VOLUME
                flexFatture.TextMatrix(a, 2) = codIVA
                flexFatture.TextMatrix(a, 3) = REFERENTE
                flexFatture.TextMatrix(a, 4) = nPREZZO
                flexFatture.TextMatrix(a, 9) = iPRZFISSO
                flexFatture.TextMatrix(a, 10) = iSFRIO

                ' A zero quantity leaves column 11 blank; RefreshRowCodes later reads this column
                ' and acts only when its value exceeds 500.
                If nQTA <> 0 Then
                    flexFatture.TextMatrix(a, 11) = AmountFormatter.FormatDecimal(nQTA, 2)
                Else
                    flexFatture.TextMatrix(a, 11) = ""
                End If

                ' Column 13 gets the apn entry only when column 2 parses as nonzero; Str puts a
                ' leading space before positive numbers, e.g. Str(5) gives " 5".
                If Val(flexFatture.TextMatrix(a, 2)) <> 0 Then
                    flexFatture.TextMatrix(a, 13) = Str(apn(ri))
                Else
                    flexFatture.TextMatrix(a, 13) = ""
                End If

                a = a + 1
                ' The grid takes at most 1480 rows. Hitting the limit closes all areas, refreshes the
                ' codes, recalculates the totals and returns.
                If a >= 1480 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(62208) & (1480).ToString & StringTable.GetString2(91358), vbInformation, StringTable.GetString2(1720))
                    sx_CloseAll()
                    Call RefreshRowCodes()
                    Call RecalculateTotals(False)
                    Exit Sub
                End If
            End If
        Next ri

        ' The normal end of the import closes the current area; the full-grid path above calls
        ' sx_CloseAll instead.
        sx_Close()

        Dim rrBor As Integer = a - 1

        Dim jj As Integer


        ' Column 11 and 12 rewrites happen before RecalculateTotals runs, so totals are computed
        ' on the refreshed grid.
        Call RefreshRowCodes()

        Call RecalculateTotals(False)

        jj = 0
        ' The cursor goes to the first blank row after the import; if every row is filled, jj
        ' stays 0 and the cursor lands on the first row.
        For i = 0 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(i, 0)) = "" Then
                jj = i
                Exit For
            End If
        Next

        flexFatture.Row = jj
        flexFatture.Col = 0
    End Sub

    ''' <summary>
    ''' Runs two passes over the grid: the first seeks each row code in one table, the second
    ''' replaces column 11 values above 500 with a looked-up description and fills column 12.
    ''' </summary>
    Private Sub RefreshRowCodes()

        Dim vDescont As String
        Dim DescxFatt As String
        Dim imp_omaggio As String
        Dim procsql As String
        Dim r As Integer
        Dim snumfat As String
        Dim dnsconto As Decimal
        Dim descRiga As String
        Dim descON1 As String

        Call BatchRunner.OpenReportExtraColumnAFTable("", True)

        With flexFatture

            For r = 0 To .RowCount - 1


                ' The trimmed code is padded or cut to exactly 13 characters, e.g. "AB12" becomes
                ' "AB12" followed by nine spaces, giving a fixed-width seek key.
                procsql = Mid(Trim(.TextMatrix(r, 0)) & Space(13), 1, 13)

                imp_omaggio = StringTable.GetString2(16796)

                If procsql <> "" Then
                    ' Fields are read only when the seek finds the key; otherwise imp_omaggio
                    ' keeps the default string set just above.
                    If sx_Seek(procsql) Then
                        imp_omaggio = Str(Int(Val(sx_GetString(StringTable.GetString2(29026)))))
                        If Trim(imp_omaggio) = "" Then imp_omaggio = StringTable.GetString2(16796)
                        descRiga = sx_GetString(StringTable.GetString2(31342))

                    End If
                End If

            Next
        End With

        sx_Close()
        ' The second table is opened and its order set by tag before any seek, because the seeks
        ' below depend on that order.
        Call BatchRunner.OpenReportExtraColumnBHTable("", True)

        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

        With flexFatture
            For r = 0 To .RowCount - 1

                If Trim(.TextMatrix(r, 0)) <> "" Then

                    vDescont = Trim(.TextMatrix(r, 11))

                    ' Only values above 500 are treated as lookup codes, and the key is the value
                    ' less 500, e.g. "503" becomes dnsconto 3, formatted by FormatDecimal.
                    If Val(vDescont) > 500 Then
                        dnsconto = Val(vDescont) - 500

                        snumfat = Formatting.AmountFormatter.FormatDecimal(dnsconto)

                        ' The quaternary cursor is selected before each seek so the seek runs
                        ' against the table opened at the start of this pass.
                        sx_Select(BatchRunner.QuaternaryCursor)

                        ' On a failed seek the user is shown the missing number, column 11 gets a
                        ' fixed text and column 12 is cleared; on success both come from the found
                        ' record.
                        If sx_Seek(snumfat) = 0 Then
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(30088) & Str(dnsconto), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            DescxFatt = StringTable.GetString2(30292)
                            descON1 = ""
                        Else

                            descON1 = sx_GetString(StringTable.GetString2(30308)).Trim

                            DescxFatt = sx_GetString(StringTable.GetString2(30328)).Trim

                        End If

                        .TextMatrix(r, 11) = DescxFatt
                        .TextMatrix(r, 12) = descON1

                    End If

                End If

            Next

        End With

        sx_Close()

    End Sub

    ''' <summary>
    ''' Returns how many new entries were added to appinf (0 if none); ANNO1 and teparam are read as
    ''' dates with day at 1-2, month at 4-5 and year at 7-10.
    ''' </summary>
    Public Function ImportMatchingRecords(ByVal sortby As String, ByVal ANNO1 As String, teparam As String, ByRef appinf As Object) As Short

        Dim agjn As Integer
        Dim inRange As Integer
        Dim chiave1 As String
        Dim chiave As String
        Dim ptrrstNF As String
        Dim lptrstNF As String
        Dim limit As Integer
        Dim ris As Integer
        Dim savequery As Integer
        Dim limitrec As Integer
        Dim wNum As String
        Dim WPREFISSO As String
        Dim TROVATO As Boolean
        Dim condizione As String
        Dim newNUM As String
        Dim ChiaveAppo As String
        Dim seq As Short
        Dim sentinelloDat As Boolean
        Dim ggin As Integer
        Dim mmin As Integer
        Dim aain As Integer
        Dim ggfin As Integer
        Dim mmfin As Integer
        Dim aafin As Integer
        Dim gginF As Integer
        Dim mmpre As Integer
        Dim aapre As Integer
        Dim limit1 As Integer
        Dim limit12 As Short

        ' Slots from 1 upward are cleared; slot 0 is neither cleared nor used for matches.
        For limit = 1 To UBound(appinf)
            appinf(limit) = ""
        Next

        limit1 = Val(Mid(ANNO1, 7, 4))
        limit12 = Val(Mid(teparam, 7, 4))
        limitrec = 0
        ' The number of extra passes is the year difference, e.g. start year 2021 and end year
        ' 2023 give limitrec 2 and passes 2, 1, 0; an end year before the start gives only pass 0.
        If limit12 >= limit1 Then limitrec = limit12 - limit1

        ChiaveAppo = AppState.ClientNote

        newNUM = ""
        seq = 0
        sentinelloDat = False

        For savequery = limitrec To 0 Step -1

            ' Each pass moves the key back by savequery from the saved value, e.g. a saved value
            ' of 100 and pass 2 give 98, formatted with a table format string; the last pass uses
            ' the saved key itself.
            AppState.ClientNote = (Val(ChiaveAppo) - savequery).ToString(StringTable.GetString2(498))
            AppState.ArchiveKey = AppState.ClientNote

            FileSetup.rll_setfile()

            ' Passes whose destination file does not exist are skipped entirely, leaving seq
            ' unchanged.
            If System.IO.File.Exists(AppState.ReportDestinationText) Then

                Call BatchRunner.RunOrderedPageBatch("", True)

                ' sortby picks one of two families of table opens, and SearchMode picks the
                ' member; the cursor selection inside the loop below must use the same pairing,
                ' and SearchMode values outside 1-4 open nothing.
                If sortby = StringTable.GetString2(50548) Then
                    Select Case SearchMode
                        Case 1
                            Call BatchRunner.RunOrderFive("", True)
                        Case 2
                            Call BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3
                            Call BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4
                            Call BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select

                Else
                    Select Case SearchMode

                        Case 1

                            Call BatchRunner.RunTertiaryScanWithRetry("", True)

                        Case 2

                            Call BatchRunner.RunQuaternaryScanWithRetry("", True)

                        Case 3

                            Call BatchRunner.RunQuinaryScanWithRetry("", True)

                        Case 4

                            Call BatchRunner.RunSenaryScanWithRetry("", True)

                    End Select

                End If

                chiave = ANNO1
                chiave1 = teparam

                sx_GoTop()

                condizione = StringTable.GetString2(96322)


                ris = sx_Query(condizione)
                limit = sx_QueryRecCount()

                ' An empty result only ends the function on the final pass, when the key already
                ' equals the saved value; with nothing collected it returns the default 0, and
                ' empty results on earlier passes fall through to the loop, which exits at end of
                ' file.
                If (sx_Eof() Or (limit = 0)) And (AppState.ClientNote = ChiaveAppo) Then
                    sx_CloseAll()
                    If seq = 0 Then
                        Exit Function
                    End If
                Else

                    ' LastDocumentNumber is taken from the queried area's current record before
                    ' the loop switches to the scan cursor.
                    LastDocumentNumber = sx_GetString(StringTable.GetString2(29616))

                    While True

                        If sortby = StringTable.GetString2(50548) Then

                            Select Case SearchMode
                                Case 1
                                    sx_Select(BatchRunner.ScanCursorFive)

                                Case 2
                                    sx_Select(BatchRunner.ReportExtraColumnBBArea)


                                Case 3
                                    sx_Select(BatchRunner.ReportExtraColumnBFArea)

                                Case 4
                                    sx_Select(BatchRunner.ReportExtraColumnBGArea)

                            End Select

                        Else

                            Select Case SearchMode

                                Case 1

                                    sx_Select(BatchRunner.Setting112)

                                Case 2

                                    sx_Select(BatchRunner.FourthPassCursor)

                                Case 3

                                    sx_Select(BatchRunner.FifthPassCursor)

                                Case 4

                                    sx_Select(BatchRunner.Setting110)

                            End Select

                        End If

                        If sx_Eof() Then
                            Exit While
                        End If

                        ptrrstNF = sx_GetString(StringTable.GetString2(29616))
                        lptrstNF = sx_GetString(StringTable.GetString2(29648))
                        WPREFISSO = sx_GetString(StringTable.GetString2(29592)).Trim()
                        wNum = sx_GetString(StringTable.GetString2(29676))

                        TROVATO = True

                        ' A number already in appinf marks the record as seen; the scan stops at
                        ' the first empty slot because entries are filled contiguously from slot
                        ' 1.
                        For agjn = 1 To UBound(appinf)
                            If appinf(agjn) = lptrstNF Then
                                TROVATO = False
                                Exit For
                            ElseIf appinf(agjn) = "" Then
                                Exit For
                            End If
                        Next

                        If TROVATO Then

                            ' Range bounds and the record's date are split into day, month and
                            ' year by position for each record before the range check.
                            ggin = Val(Mid(chiave, 1, 2))
                            mmin = Val(Mid(chiave, 4, 2))

                            aain = Val(Mid(chiave, 7, 4))
                            ggfin = Val(Mid(chiave1, 1, 2))
                            mmfin = Val(Mid(chiave1, 4, 2))
                            aafin = Val(Mid(chiave1, 7, 4))

                            gginF = Val(Mid(wNum, 1, 2))
                            mmpre = Val(Mid(wNum, 4, 2))
                            aapre = Val(Mid(wNum, 7, 4))

                            inRange = 0

                            Call DateChecks.IsDatePartsInRange(inRange, aapre, mmpre, gginF, aain, mmin, ggin, aafin, mmfin, ggfin)

                            ' A record is collected only when IsDatePartsInRange sets inRange to 1 and the
                            ' prefix matches.
                            If inRange = 1 And WPREFISSO = StringTable.GetString2(94598) Then

                                ' newNUM holds the last collected number, so consecutive records
                                ' with the same number skip the array scan; a new number goes into
                                ' the first empty slot, and if no slot is empty nothing is added
                                ' and seq is unchanged.
                                If Trim(newNUM) = "" Or Trim(newNUM) <> lptrstNF Then
                                    newNUM = sx_GetString(StringTable.GetString2(29648))
                                    For agjn = 1 To UBound(appinf)
                                        If appinf(agjn) = newNUM Then
                                            Exit For
                                        ElseIf appinf(agjn) = "" Then
                                            appinf(agjn) = newNUM
                                            seq = seq + 1
                                            Exit For
                                        End If
                                    Next
                                End If

                            End If

                        End If
                        ' After each record the cursor advances, and the loop ends at end of file.
                        sx_Skip(1)
                        If sx_Eof() Then
                            Exit While
                        End If
                    End While

                End If

                sx_CloseAll()

            End If

        Next

        ' The saved key is restored and rll_setfile called again so code after this function works
        ' on the archive that was active before the passes.
        AppState.ClientNote = ChiaveAppo
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()

        ImportMatchingRecords = seq

    End Function


End Class
End Namespace
