' Copies records prepared by an import form into the invoice grid flexFatture, then resolves
' lookup columns and recalculates totals. ImportInvoiceRows slices fixed-width records into grid
' cells starting at the first blank row, then calls LoadRowLookups and RecalculateTotals(False)
' and leaves the cursor on the next blank row. LoadRowLookups opens two tables through BatchRunner
' and rewrites columns 11 and 12 from the second one. FetchMatchingRecords steps through archives
' by temporarily changing AppState.ClientNote and AppState.ArchiveKey, gathers distinct codes into
' a caller array and restores both keys at the end. The sx_ calls act on whichever work area is
' current, so the order of select, seek and close calls matters.
Imports System.IO
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports SessionState
Imports Formatting
Imports FileServices
Imports Calculations
Imports AmountTools
Imports ConversionImport
Imports Resources2
Imports UC_FLEXGRID

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits Form

#Region "Dichiarazioni"

#End Region

#Region "Metodi"

    ''' <summary>
    ''' Fills grid rows from the records and amounts that sourceForm already holds. One grid row is
    ''' used per record with a nonblank code, and the import stops with a message when the grid runs
    ''' out of blank rows or reaches 1480 rows.
    ''' </summary>
    Private Sub ImportInvoiceRows(ByRef sourceForm As ImportForm, ByVal docNumber As Integer, ByVal docDate As String, Optional ByVal mode As String = "S", Optional ByVal extra As String = "")
        Dim iRiga As Integer, iRecord As Integer, iUltimaRiga As Integer
        Dim dPrezzo As Decimal
        Dim sSConto As String, sDataAttuale As String, sAliIVA As String, sPrezzoPrimaNetto As String
        Dim sNoIva As String, sCodIva As String, sQuantita As String, sScConti As String
        Dim sPrezzoNetto As String, sDescrizione As String, Codice As String, sRecVenDaLst As String
        Dim iIndice As Integer, iMultiCambio As Integer
        Dim dIndice As Object
        Dim sNumeroDoc As String, sNumero As String
        Dim aRecVenDaLst(0 To 1480) As String
        Dim aFrAddebSpeseBanca(0 To 1480) As Decimal
        Dim aRecPDocDetail(0 To 1480) As Integer
        Dim nLenIvaMerce As Short
        Dim fDApollo As String, fPApollo As String, fRApollo As String
        Const nCampiMaxVenDaLst As Short = 1480
        Dim ARIGA As Short

        ' The return value is the number of filled entries. The loop below reads them from index
        ' 1, so element 0 of each array is never read here.
        nLenIvaMerce = sourceForm.CopyLoadedData(fDApollo, fPApollo, fRApollo, aRecVenDaLst, aFrAddebSpeseBanca, aRecPDocDetail)
        sNumero = docNumber.ToString(StringTable.GetString2(894))
        sNumeroDoc = sNumero

        ' ARIGA becomes the first row whose column 0 is blank. If no row is blank the import stops.
        With flexFatture
            ARIGA = .RowCount
            For dIndice = 0 To .RowCount - 1
                If Trim(.TextMatrix(dIndice, 0)) = "" Then
                    ARIGA = dIndice
                    Exit For
                End If
            Next
            If ARIGA >= .RowCount Then
                MsgBoxOverrides.MsgBox("Non ? possibile avere piu' di: " & nCampiMaxVenDaLst.ToString & " righe di documento", MsgBoxStyle.Information, "ATTENZIONE")
                sx_CloseAll()
                Exit Sub
            End If

            ' The multiplier stays 1, so a quantity of 3 is written as 3.
            iMultiCambio = 1
            For iIndice = 1 To nLenIvaMerce
                sRecVenDaLst = aRecVenDaLst(iIndice)
                ' Mid is 1-based. Record layout as read: code 1-13, description 14-83, net price
                ' 84-99, field 100-109, code 115-119, flag 120, price 121-136, field 137-152, text
                ' 153-159, flag 160, quantity 161-167.
                Codice = Trim(Mid(sRecVenDaLst, 1, 13))
                sDescrizione = Trim(Mid(sRecVenDaLst, 14, 70))
                ' Every value is reset for each record so nothing from the previous record leaks
                ' into this one.
                sPrezzoNetto = ""
                sScConti = ""
                sQuantita = ""
                sCodIva = ""
                sNoIva = StringTable.GetString2(1580)
                sPrezzoPrimaNetto = ""
                sAliIVA = ""
                sDataAttuale = ""
                sSConto = StringTable.GetString2(1580)
                dPrezzo = 0

                ' Records with a blank code are skipped without using a grid row, so ARIGA
                ' advances only on rows that are written.
                If Codice <> "" Then
                    dPrezzo = aFrAddebSpeseBanca(iIndice)
                    sPrezzoNetto = AmountFormatter.FormatDecimal(Val(Mid(sRecVenDaLst, 84, 16)), 2)
                    ' Val reads only the leading number. A field of 12.7 becomes 12 through Int,
                    ' and the field at 137 is then formatted to 2 decimals. A zero field keeps its
                    ' trimmed text, and the field at 137 is copied raw and untrimmed.
                    If Val(Mid(sRecVenDaLst, 100, 10)) <> 0 Then
                        sScConti = Int(Val(Mid(sRecVenDaLst, 100, 10)))
                        sAliIVA = AmountFormatter.FormatDecimal(Val(Mid(sRecVenDaLst, 137, 16)), 2)
                    Else
                        sScConti = Trim(Mid(sRecVenDaLst, 100, 10))
                        sAliIVA = (Mid(sRecVenDaLst, 137, 16))
                    End If
                    sQuantita = AmountFormatter.NormalizeDecimalText(Val(Mid(sRecVenDaLst, 161, 7)) * iMultiCambio)
                    sCodIva = Trim(Mid(sRecVenDaLst, 115, 5))
                    ' The single-character flag maps to one of two table strings: it keeps entry
                    ' 1580 when it matches that entry, and any other character gives entry 16796.
                    If Mid(sRecVenDaLst, 120, 1) = StringTable.GetString2(1580) Then
                        sNoIva = StringTable.GetString2(1580)
                    Else
                        sNoIva = StringTable.GetString2(16796)
                    End If
                    ' The number of decimals for this price comes from AppState.PaymentTermsDays,
                    ' not a fixed 2.
                    sPrezzoPrimaNetto = AmountFormatter.FormatDecimal(Val(Mid(sRecVenDaLst, 121, 16)), AppState.PaymentTermsDays)
                    sDataAttuale = Trim(Mid(sRecVenDaLst, 153, 7))
                    If Mid(sRecVenDaLst, 160, 1) = StringTable.GetString2(1580) Then
                        sSConto = StringTable.GetString2(1580)
                    Else
                        sSConto = StringTable.GetString2(16796)
                    End If
                    ' Grid columns do not follow record order: 0, 1, 5, 6, 7, 2, 3, 4, 9, 10, 11,
                    ' 13 are written here. Column 12 is filled later by LoadRowLookups.
                    .TextMatrix(ARIGA, 0) = Codice
                    .TextMatrix(ARIGA, 1) = sDescrizione
                    .TextMatrix(ARIGA, 5) = sPrezzoNetto
                    .TextMatrix(ARIGA, 6) = sScConti
                    ' A nonblank txtCodIVAPredf overrides column 6 for every imported row.
                    If Trim(txtCodIVAPredf.Text) <> "" Then
                        .TextMatrix(ARIGA, 6) = txtCodIVAPredf.Text
                    End If
                    .TextMatrix(ARIGA, 7) = sAliIVA
                    .TextMatrix(ARIGA, 2) = sQuantita
                    .TextMatrix(ARIGA, 3) = sCodIva
                    .TextMatrix(ARIGA, 4) = sPrezzoPrimaNetto
                    .TextMatrix(ARIGA, 9) = sNoIva
                    .TextMatrix(ARIGA, 10) = sSConto
                    ' Column 11 holds the amount with 2 decimals, or is blank when it is zero.
                    ' LoadRowLookups later treats values above 500 in this column as lookup keys.
                    If dPrezzo <> 0 Then
                        .TextMatrix(ARIGA, 11) = AmountFormatter.FormatDecimal(dPrezzo, 2)
                    Else
                        .TextMatrix(ARIGA, 11) = ""
                    End If
                    ' The detail number is stored only when column 2 parses as a nonzero quantity.
                    ' Str puts a leading space before non-negative numbers, so 42 is stored as "
                    ' 42".
                    If Val(.TextMatrix(ARIGA, 2)) <> 0 Then
                        .TextMatrix(ARIGA, 13) = Str(aRecPDocDetail(iIndice))
                    Else
                        .TextMatrix(ARIGA, 13) = ""
                    End If
                    ARIGA = ARIGA + 1
                    ' Leaving here skips the remaining records, LoadRowLookups and
                    ' RecalculateTotals.
                    If ARIGA >= nCampiMaxVenDaLst Then
                        MsgBoxOverrides.MsgBox("Non ? possibile avere piu' di: " & nCampiMaxVenDaLst.ToString & " righe di documento", MsgBoxStyle.Information, "ATTENZIONE")
                        sx_CloseAll()
                        Exit Sub
                    End If
                End If
            Next
        End With

        ' The current work area is closed before LoadRowLookups opens its own tables.
        sx_Close()
        iUltimaRiga = ARIGA - 1
        ' Lookups rewrite columns 11 and 12 before the totals are recalculated.
        Call LoadRowLookups()
        Call RecalculateTotals(False)

        ' The cursor lands on the first blank row, which is normally just after the imported rows.
        ' If no row is blank, iRecord stays 0 and the cursor goes to the top row.
        iRecord = 0
        For iRiga = 0 To flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(iRiga, 0)) = "" Then
                iRecord = iRiga
                Exit For
            End If
        Next iRiga
        flexFatture.Row = iRecord
        flexFatture.Col = 0
    End Sub


    ''' <summary>
    ''' Runs two passes over the grid. The first seeks each row's code in one table and reads two
    ''' fields. The second replaces column 11 values above 500 with strings found in another table.
    ''' </summary>
    Private Sub LoadRowLookups()
        Dim sCampo As String
        Dim sStr As String
        Dim sScontoPadre As String
        Dim sCodiceStr As String
        Dim nCodice As Decimal
        Dim sCodiceSenzaesima As String
        Dim sPrezzoNetto As String
        Dim sCodIva As String
        Dim iRow As Integer
        Dim iIndice As Integer

        BatchRunner.OpenReportExtraColumnAFTable("", True)

        With flexFatture
            For iRow = 0 To .RowCount - 1
                ' Trimming and padding give exactly 13 characters, the same width as the code
                ' field in imported records.
                sCampo = Mid(Trim(.TextMatrix(iRow, 0)) & Space(13), 1, 13)
                sPrezzoNetto = StringTable.GetString2(16796)
                If sCampo <> "" Then
                    If sx_Seek(sCampo) <> 0 Then
                        ' Int(Val()) truncates and Str adds a leading space, so a field of 7.9
                        ' becomes " 7".
                        sPrezzoNetto = Str(Int(Val(sx_GetString(StringTable.GetString2(29026)))))
                        If Trim(sPrezzoNetto) = "" Then
                            sPrezzoNetto = StringTable.GetString2(16796)
                        End If
                        sCodIva = sx_GetString(StringTable.GetString2(31342))
                    End If
                End If
            Next iRow
        End With
        sx_Close()

        BatchRunner.OpenReportExtraColumnBHTable("", True)

        ' The index order is set on the area that is current right after the table opens.
        Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
        With flexFatture
            For iIndice = 0 To .RowCount - 1
                If Trim(.TextMatrix(iIndice, 0)) <> "" Then
                    sStr = Trim(.TextMatrix(iIndice, 11))
                    ' Val reads the leading number, so a cell of 512.00 gives 512 and key 12.
                    ' Blank cells and values up to 500 are left unchanged.
                    If Val(sStr) > 500 Then
                        nCodice = Val(sStr) - 500
                        sScontoPadre = Formatting.AmountFormatter.FormatDecimal(nCodice)
                        ' Seeks run on QuaternaryCursor, so that area is selected before every
                        ' seek.
                        Call sx_Select(BatchRunner.QuaternaryCursor)
                        ' A seek result of 0 means no match. The row then gets table string 30292
                        ' and an empty column 12 after the error message.
                        If sx_Seek(sScontoPadre) = 0 Then
                            MsgBoxOverrides.MsgBox("$ERRORE: sconto: " & Str(nCodice), MsgBoxStyle.Critical, "ATTENZIONE")
                            sCodiceStr = StringTable.GetString2(30292)
                            sCodiceSenzaesima = ""
                        Else
                            sCodiceSenzaesima = sx_GetString(StringTable.GetString2(30308)).Trim
                            sCodiceStr = sx_GetString(StringTable.GetString2(30328)).Trim
                        End If
                        .TextMatrix(iIndice, 11) = sCodiceStr
                        .TextMatrix(iIndice, 12) = sCodiceSenzaesima
                    End If
                End If
            Next iIndice
        End With
        sx_Close()
    End Sub

    ''' <summary>
    ''' Returns how many distinct codes were added to aCodici across all scanned archives. It
    ''' returns 0 when the current archive's query is empty and nothing has been collected.
    ''' </summary>
    Public Function FetchMatchingRecords(sTipo As String, sDataDa As String, sDataA As String, ByRef aCodici As Object) As Short
        Dim f As Short = False
        Dim r As Integer
        Dim sCodFatRetr As String
        Dim yFin As Integer, mFin As Integer, dFin As Integer
        Dim yIni As Integer, mIni As Integer, dIni As Integer, yDoc As Integer, mDoc As Integer, dDoc As Integer
        Dim iArtloop As Short
        Dim iIndice As Integer
        Dim iStep As Integer
        Dim iQuery As Integer, iQueryRecCount As Integer
        Dim sRoutine As String
        Dim sQuery As String
        Dim bNewCodArt As Boolean
        Dim bPrimoErrore As Boolean
        Dim sCodDoc As String, sCodArticolo As String, sndoc As String, sDataRiga As String
        Dim sNumeroNelDocumento As String
        Dim sDataNelDocumento As String
        Dim DDappo As Integer
        Dim PPappo As Short
        Dim nGiaceAut As Integer

        ' Codes are stored consecutively from index 1, and the first empty slot marks the end of
        ' the list. Index 0 is not used.
        For iIndice = 1 To UBound(aCodici)
            aCodici(iIndice) = ""
        Next

        ' Characters 7-10 of each date give the span. For example 01/03/2021 and 31/12/2023 give
        ' 2, so iStep runs 2, 1, 0. An end year before the start year gives 0, so only the current
        ' archive is scanned.
        DDappo = Val(Mid(sDataDa, 7, 4))
        PPappo = Val(Mid(sDataA, 7, 4))
        nGiaceAut = 0
        If PPappo >= DDappo Then
            nGiaceAut = PPappo - DDappo
        End If

        sRoutine = AppState.ClientNote
        sCodFatRetr = ""
        iArtloop = 0
        bPrimoErrore = False

        For iStep = nGiaceAut To 0 Step -1

            ' The key is the saved numeric value minus iStep. For example, a saved 10 with iStep 2
            ' gives 8, formatted with table format 498. The oldest archive is processed first.
            AppState.ClientNote = (Val(sRoutine) - iStep).ToString(StringTable.GetString2(498))
            AppState.ArchiveKey = AppState.ClientNote

            ' This is called after both keys change. Archives for which
            ' AppState.ReportDestinationText does not exist are skipped.
            Call FileSetup.rll_setfile()

            If File.Exists(AppState.ReportDestinationText) Then

                Call BatchRunner.RunOrderedPageBatch("", True)

                ' sTipo and ModeIndex choose which tables to open. The same pairing is repeated
                ' inside the loop so the selected area matches the opened table. A ModeIndex
                ' outside 1-4 opens none.
                If sTipo = StringTable.GetString2(50548) Then
                    Select Case ModeIndex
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
                    Select Case ModeIndex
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


                ' The start date goes into sDataNelDocumento and the end date into
                ' sNumeroNelDocumento, and these are used as the range bounds below.
                sDataNelDocumento = sDataDa
                sNumeroNelDocumento = sDataA
                sx_GoTop()
                sQuery = StringTable.GetString2(96322)

                iQuery = sx_Query(sQuery)
                iQueryRecCount = sx_QueryRecCount()
                ' An empty result counts as final only in the current archive, where ClientNote
                ' already equals the saved value. Empty results in older archives fall through to
                ' the close at the end of the step.
                If (sx_Eof() Or iQueryRecCount = 0) And AppState.ClientNote = sRoutine Then
                    Call sx_CloseAll()
                    If iArtloop = 0 Then
                        Return f
                    End If
                Else
                    CurrentRecordKey = sx_GetString(StringTable.GetString2(29616))

                    Do

                        ' The area is selected again on each pass because sx_Eof, sx_GetString and
                        ' sx_Skip act on the current area.
                        If sTipo = StringTable.GetString2(50548) Then
                            Select Case ModeIndex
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
                            Select Case ModeIndex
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
                            Exit Do
                        End If

                        sCodDoc = sx_GetString(StringTable.GetString2(29616))
                        sCodArticolo = sx_GetString(StringTable.GetString2(29648))
                        sndoc = sx_GetString(StringTable.GetString2(29592)).Trim
                        sDataRiga = sx_GetString(StringTable.GetString2(29676))
                        bNewCodArt = True
                        ' Codes already listed are ignored. The scan stops at the first empty
                        ' slot, since nothing follows it.
                        For iIndice = 1 To UBound(aCodici)
                            If aCodici(iIndice) = sCodArticolo Then
                                bNewCodArt = False
                                Exit For
                            ElseIf aCodici(iIndice) = "" Then
                                Exit For
                            End If
                        Next

                        If bNewCodArt Then
                            dDoc = Val(Mid(sDataNelDocumento, 1, 2))
                            mDoc = Val(Mid(sDataNelDocumento, 4, 2))
                            yDoc = Val(Mid(sDataNelDocumento, 7, 4))


                            dIni = Val(Mid(sNumeroNelDocumento, 1, 2))
                            mIni = Val(Mid(sNumeroNelDocumento, 4, 2))
                            yIni = Val(Mid(sNumeroNelDocumento, 7, 4))

                            dFin = Val(Mid(sDataRiga, 1, 2))
                            mFin = Val(Mid(sDataRiga, 4, 2))
                            yFin = Val(Mid(sDataRiga, 7, 4))

                            r = 0

                            ' IsDatePartsInRange sets r. It receives the row date, then the start
                            ' date, then the end date, and a record is accepted only when r is 1.
                            Call DateChecks.IsDatePartsInRange(r, yFin, mFin, dFin, yDoc, mDoc, dDoc, yIni, mIni, dIni)

                            If r = 1 And sndoc = StringTable.GetString2(94598) Then
                                ' sCodFatRetr remembers the last added code, so consecutive
                                ' records with the same code skip the scan. When the array is
                                ' full, the code is not added.
                                If Trim(sCodFatRetr) = "" Or Trim(sCodFatRetr) <> sCodArticolo Then
                                    sCodFatRetr = sx_GetString(StringTable.GetString2(29648))

                                    For iIndice = 1 To UBound(aCodici)
                                        If aCodici(iIndice) = sCodFatRetr Then
                                            Exit For
                                        ElseIf aCodici(iIndice) = "" Then
                                            aCodici(iIndice) = sCodFatRetr
                                            iArtloop = iArtloop + 1
                                            Exit For
                                        End If
                                    Next

                                End If
                            End If
                        End If
                        ' After the skip, an end-of-file check exits. Without it, the selection at
                        ' the top of the loop would read past the last record.
                        sx_Skip(1)

                        If sx_Eof() Then Exit Do

                    Loop
                End If
                Call sx_CloseAll()
            End If
        Next

        ' The saved key is restored and the file is set again, so later calls work on the current
        ' archive.
        AppState.ClientNote = sRoutine
        AppState.ArchiveKey = AppState.ClientNote
        Call FileSetup.rll_setfile()

        ' iArtloop counts only new codes appended to aCodici.
        f = iArtloop
        Return f
    End Function

#End Region

End Class

End Namespace
