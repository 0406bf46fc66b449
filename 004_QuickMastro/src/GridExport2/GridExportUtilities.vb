' Turns a grid of archive identifiers into renumbered and remapped records in shared Apollo
' tables. Each non-blank cell in rows 0 to 7 names one archive, whose table file names are built
' from the AppState prefix, the cell's number part and its two-character year. RunExportProcess
' drives the chain: it sets the AppState file names, merges list entries, rebuilds the old-to-new
' code mapping with RebuildDatabaseFromGrid, and only after that succeeds calls
' ProcessGridRecords. ProcessGridRecords renumbers documents and rewrites code fields through
' TranslateCode, which needs the mapping table open at ReportExtraColumnCArea and ordered by the
' old code. Work areas pass between functions as BatchRunner fields, and every sx_ call acts on
' the area selected last, so each step selects its own area again. CreateExportFolder and
' DeleteExportFiles are separate file-system helpers that build paths from the same AppState
' prefix.
Imports VB = Microsoft.VisualBasic
Imports QuickMastro
Imports Data
Imports SessionState
Imports Resources2
Imports ProgressDialogs
Imports Formatting
Imports ApolloFormatting

Namespace GridExport2
    ''' <summary>
    ''' The module has no fields of its own. State moves between its functions through AppState
    ''' values, through the work-area numbers stored on BatchRunner, and through the Apollo
    ''' selection, which every sx_ call reads. After any call, the current area is whatever that
    ''' call selected last.
    ''' </summary>
    Module GridExportUtilities

        ''' <summary>
        ''' Returns True at the first cell in rows 0 to 7 of any column whose trimmed text is not
        ''' empty. It returns False when every such cell is blank, or when the grid has no columns,
        ''' because the outer loop then runs zero times. It opens no tables and touches no files.
        ''' </summary>
        Public Function HasGridContent(qTrasf As UC_FLEXGRID.UC_DataGridView) As Boolean
            Dim r As Boolean = False

            With qTrasf
                Dim sProv As String
                Dim nRow As Integer
                Dim I As Integer
                Dim RigaVuota As Boolean

                RigaVuota = False

                For I = 0 To .Cols - 1
                    ' Rows 0 through 7 inclusive are read, eight rows per column, which is the
                    ' same range every grid loop in this module walks.
                    For nRow = 0 To 7
                        sProv = Trim(.TextMatrix(nRow, I))
                        If sProv <> "" Then
                            r = True
                            Return r
                        End If
                    Next
                Next
            End With
            ' Reached only when no cell in the scanned range held any text.
            Return r
        End Function

        ''' <summary>
        ''' Checks each archive's table, named through AppState.SupportEmail, against the shared
        ''' table at ReportOutputTextArea. For every record it seeks the record's code and compares
        ''' the trimmed descriptions; it only reads and prompts, and writes nothing. The result
        ''' starts True and becomes False on a failed open, on any missing or differing code, or
        ''' when a missing-file prompt is cancelled. Pressing OK on a missing-file prompt skips that
        ''' cell and leaves the result as it was.
        ''' </summary>
        Public Function ImportGridToDatabase(qTrasf As UC_FLEXGRID.UC_DataGridView) As Boolean
            Dim OldPercCompl As Integer = 0
            Dim PercCompl As Integer = 0
            Dim pArea As Integer = 0
            ImportGridToDatabase = True
            ' Called before the loop. The seeks below use BatchRunner.ReportOutputTextArea, and
            ' every exit, early or normal, releases all areas with sx_CloseAll.
            BatchRunner.OpenReportOutputTextTable("", True)

            Dim sDescrTab As String
            Dim sDescr As String
            Dim ErrOpen As Integer
            Dim sAnno As String
            Dim sNumero As String
            Dim rc As Integer
            Dim Prg As Integer
            Dim nentita As Integer
            Dim nomeDb As String
            Dim bDiverso As Boolean
            Dim sProv As String
            Dim cDocu As String
            Dim sCodice As String

            ' One progress form is created per call, and every exit path, early or normal, closes
            ' it.
            Dim frmProgBar As New ProgressForm
            With qTrasf
                ' nentita is the progress denominator. With 3 columns it is 21, and the cell at
                ' column I, row nRow counts as Prg = I * 7 + nRow, so column 2, row 7 gives 21,
                ' which is 100 percent.
                nentita = .Cols * 7
                For I As Integer = 0 To .Cols - 1
                    For nRow As Integer = 0 To 7
                        Prg = I * 7 + nRow
                        ' Both percentages start at 0, so the update is skipped for Prg 0 and 1
                        ' and begins at the third position. With 3 columns, Prg 2 gives Int(2 / 21
                        ' * 100) = 9, so the bar first shows 9 percent.
                        If Prg > 1 Or Not (PercCompl = OldPercCompl) Then
                            PercCompl = Int((Prg / nentita) * 100)
                            ' A nonzero position that still rounds to 0 is raised to 1, so the
                            ' first update differs from the starting 0 and the form appears. For
                            ' example, Prg 2 with 300 columns is 2 of 2100.
                            If PercCompl = 0 Then
                                PercCompl = 1
                            End If
                            ' Keeps the bar value within the Maximum of 100 set below. The last
                            ' row of the last column gives exactly Cols * 7, which is 100.
                            If PercCompl > 100 Then
                                PercCompl = 100
                            End If
                            ' Prg never decreases from one cell to the next. The form is therefore
                            ' redrawn only when the whole-number percentage moves, which means at
                            ' most 100 redraws however long the grid is.
                            If Not (PercCompl = OldPercCompl) Then
                                frmProgBar.ProgressBar.Maximum = 100
                                frmProgBar.ProgressBar.Value = PercCompl
                                frmProgBar.labeltop.Text = StringTable.GetString2(1221220)
                                ' The label repeats the bar value as a percentage of Maximum,
                                ' which equals PercCompl because Maximum is 100. Str puts a
                                ' leading space before a positive number, so 9 appears as " 9",
                                ' followed by the text of string 118050.
                                frmProgBar.labelfondo.Text = Str(Int((frmProgBar.ProgressBar.Value / frmProgBar.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                                OldPercCompl = PercCompl
                                frmProgBar.Show()
                                frmProgBar.Refresh()
                            End If
                        End If

                        ' Blank cells are skipped. Every other cell must hold at least four
                        ' characters, because the number is cut with Mid at length rc - 4, and a
                        ' negative length raises an error.
                        sProv = Trim(.TextMatrix(nRow, I))
                        If sProv <> "" Then
                            cDocu = sProv
                            rc = Len(cDocu)
                            ' The number is everything except the last four characters, and the
                            ' year is the last two. A cell "1234AB56" gives sNumero "1234" and
                            ' sAnno "56"; the two characters between them are not used.
                            sNumero = Mid(cDocu, 1, rc - 4)
                            sAnno = VB.Right(cDocu, 2)
                            ' The file name joins the AppState prefix, the trimmed number, a
                            ' separator string, the table name held in AppState.SupportEmail, the
                            ' year and a suffix string. RebuildDatabaseFromGrid builds the same
                            ' name for its first table, so for a given cell both functions read
                            ' the same file.
                            nomeDb = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.SupportEmail & sAnno & StringTable.GetString2(90252)

                            ErrOpen = 0

                            ' Dir returns an empty string when no file matches, so a missing
                            ' archive goes to the prompt in the Else branch rather than to a
                            ' failed open.
                            If Dir(nomeDb) <> "" Then
                                pArea = BatchRunner.TryOpenUniqueFile(nomeDb, StringTable.GetString2(70), StringTable.GetString2(1221316))
                                ' TryOpenUniqueFile returns 0 when the file cannot be opened. That
                                ' ends the whole check with False after closing every area and the
                                ' form, without asking whether to continue.
                                If pArea = 0 Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & nomeDb, vbInformation, StringTable.GetString2(1720))
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    ImportGridToDatabase = False
                                    frmProgBar.Close()
                                    Exit Function
                                End If
                                Apollo.ApolloAPI.sx_Select(pArea)
                                Apollo.ApolloAPI.sx_GoTop()
                                Do
                                    ' sx_ calls act on the selected work area. The archive is
                                    ' selected again before each read or skip, because the seek
                                    ' below switches to ReportOutputTextArea.
                                    Apollo.ApolloAPI.sx_Select(pArea)
                                    ' sx_Eof is nonzero once the skip has moved past the last
                                    ' record, so an empty table ends the loop on the first pass.
                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                    Apollo.ApolloAPI.sx_Select(pArea)
                                    ' sCodice is kept untrimmed as the seek key. Both descriptions
                                    ' are trimmed before they are compared, so leading or trailing
                                    ' spaces alone never count as a mismatch.
                                    sCodice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                                    sDescr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim()
                                    ' bDiverso starts True, so a code the seek does not find is
                                    ' reported exactly like a code whose description differs.
                                    bDiverso = True
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                                    ' The seek uses whichever order ReportOutputTextArea currently
                                    ' has and treats a nonzero result as found. On a hit the found
                                    ' record is current, so its description field can be read at
                                    ' once.
                                    If Apollo.ApolloAPI.sx_Seek(sCodice) <> 0 Then
                                        sDescrTab = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim()
                                        If sDescrTab = sDescr Then bDiverso = False
                                    End If
                                    If bDiverso Then
                                        ' The result turns False on the first mismatch and never
                                        ' returns to True. OK continues the scan, so every later
                                        ' mismatch is still reported; Cancel closes all areas and
                                        ' the form and leaves at once.
                                        ImportGridToDatabase = False
                                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(1221336) & sCodice & StringTable.GetString2(480) & sDescr & StringTable.GetString2(1221452) & sNumero, vbOKCancel Or vbInformation, StringTable.GetString2(1720)) = vbCancel Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            frmProgBar.Close()
                                            Exit Function
                                        End If
                                    End If
                                    ' The seek left ReportOutputTextArea selected, so the archive
                                    ' area is selected again before the skip. Skipping the shared
                                    ' table instead would leave the archive on the same record,
                                    ' and the Eof test on it would never end the loop.
                                    Apollo.ApolloAPI.sx_Select(pArea)
                                    Apollo.ApolloAPI.sx_Skip(1)
                                Loop
                            Else
                                ' A missing archive file is reported with its number. OK moves on
                                ' to the next cell and keeps the result as it was; Cancel returns
                                ' False.
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1221490) & sNumero, vbOKCancel Or vbInformation, StringTable.GetString2(1720)) = vbCancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    ImportGridToDatabase = False
                                    frmProgBar.Close()
                                    Exit Function
                                End If
                            End If
                            ' Closes this cell's archive area before the next cell opens its own,
                            ' so only the shared table stays open across cells.
                            Apollo.ApolloAPI.sx_Select(pArea)
                            Apollo.ApolloAPI.sx_Close()
                        End If
                    Next
                Next
            End With
            ' Releases the shared table and anything else still open. The return value is what the
            ' scan left: True when no mismatch was found and no prompt was cancelled.
            Apollo.ApolloAPI.sx_CloseAll()
            frmProgBar.Close()
        End Function

        ''' <summary>
        ''' Builds the old-to-new code mapping that ProcessGridRecords reads through TranslateCode.
        ''' For each cell whose three archive tables all exist, every code of the SupportEmail table
        ''' is first made present in ReportOutputTextArea, and absent codes are appended. The
        ''' movement table is then walked, and movements not yet in ReportTertiaryTableArea get
        ''' either an existing code or a fresh candidate there. Each such movement gets an
        ''' old-to-new row in ReportExtraColumnCArea, which is emptied at the start, so it only ever
        ''' holds pairs from this run.
        ''' </summary>
        Public Function RebuildDatabaseFromGrid(qTrasf As UC_FLEXGRID.UC_DataGridView) As Boolean
            Dim OldPercCompl As Integer = 0
            Dim PercCompl As Integer = 0
            Dim qTestate As Integer = 0
            Dim qMovimenti As Integer = 0
            Dim qCollegati As Integer = 0
            RebuildDatabaseFromGrid = True
            ' These setup calls run before anything else. The loops below reach the shared tables
            ' only through BatchRunner work-area fields such as ReportOutputTextArea,
            ' ReportTertiaryTableArea and ThirdCursor2.
            BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
            BatchRunner.OpenReportOutputTextTable("", True)
            BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)

            Dim sDescrCaus As String
            Dim nRecord As Integer
            Dim sDescrTab As String
            Dim sDescr As String
            Dim nTag5 As Integer
            Dim nTag4 As Integer
            Dim nTag3 As Integer
            Dim nTag2 As Integer
            Dim nTag As Integer
            Dim ErrOpen As Integer
            Dim sAnno As String
            Dim sNumero As String
            Dim rc As Integer
            Dim Prg As Integer
            Dim nentita As Integer

            ' sIndice names a file under the AppState prefix, built from SpacerTwenty,
            ' ButtonApproveText, ClientNote and the suffix also used for the per-archive files
            ' deleted below. It is removed here before the mapping table is opened, and again
            ' after that table is closed at the end.
            Dim sIndice As String = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty) & AppState.ButtonApproveText & AppState.ClientNote & StringTable.GetString2(177568)
            If Dir(sIndice) <> "" Then Kill(sIndice)
            ' Keeps trying to open the mapping table. A nonzero area ends the loop, Retry tries
            ' again, and Cancel returns False after closing every area. The progress form is not
            ' created until later, so there is no form to close on this path.
            Do
                BatchRunner.ReportExtraColumnCArea = BatchRunner.TryOpenUniqueFile(AppState.ReportExtraColumnC, StringTable.GetString2(70), StringTable.GetString2(1221570))
                If BatchRunner.ReportExtraColumnCArea <> 0 Then Exit Do
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.ReportExtraColumnC, vbRetryCancel Or vbExclamation, StringTable.GetString2(1720)) = vbCancel Then
                    RebuildDatabaseFromGrid = False
                    Apollo.ApolloAPI.sx_CloseAll()
                    Exit Function
                End If
            Loop
            ' sx_Zap acts on the current area, which the code expects to be the mapping table just
            ' opened. The old-to-new pairs written in this run are therefore the only ones
            ' TranslateCode can later find.
            Apollo.ApolloAPI.sx_Zap()

            Dim nomeDbTestate As String
            Dim nomeDbMovimenti As String
            Dim nomeDbCollegati As String
            Dim bMancante As Boolean
            Dim sProv As String
            Dim cDocu As String
            Dim sCodice As String
            Dim sConto As String
            Dim sCodTab As String
            Dim sContoTab As String
            Dim sNuovoCodice As String
            Dim sCodiceMov As String
            ' Raw record buffer with indexes 0 to 15000, shared by every GetRecord/PutRecord copy
            ' in this function. Each copy overwrites it, so nothing carries over from one copy to
            ' the next.
            Dim bRecord(15000) As Byte
            Dim sCandidato As String
            Dim sProgressivo As String
            Dim nImporto1 As Decimal
            Dim nImporto2 As Decimal
            Dim sCampo4 As String
            Dim sCampo2 As String
            Dim sCampo1 As String
            Dim sCampo3 As String
            Dim sCampo5 As String
            Dim sCampo6 As String
            Dim frmProgBar As New ProgressForm
            With qTrasf
                ' Progress follows the same rule as in ImportGridToDatabase: updates start at the
                ' third position and the form is redrawn only when the whole percentage changes.
                nentita = .Cols * 7
                For I As Integer = 0 To .Cols - 1
                    For nRow As Integer = 0 To 7
                        Prg = I * 7 + nRow
                        If Prg > 1 Or Not (PercCompl = OldPercCompl) Then
                            PercCompl = Int((Prg / nentita) * 100)
                            If PercCompl = 0 Then
                                PercCompl = 1
                            End If
                            If PercCompl > 100 Then
                                PercCompl = 100
                            End If
                            If Not (PercCompl = OldPercCompl) Then
                                frmProgBar.ProgressBar.Maximum = 100
                                frmProgBar.ProgressBar.Value = PercCompl
                                frmProgBar.labeltop.Text = StringTable.GetString2(1221220)
                                frmProgBar.labelfondo.Text = Str(Int((frmProgBar.ProgressBar.Value / frmProgBar.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                                OldPercCompl = PercCompl
                                frmProgBar.Show()
                                frmProgBar.Refresh()
                            End If
                        End If

                        ' Cells are split as in ImportGridToDatabase, and the same four-character
                        ' minimum applies.
                        sProv = Trim(.TextMatrix(nRow, I))
                        If sProv <> "" Then
                            cDocu = sProv
                            rc = Len(cDocu)
                            sNumero = Mid(cDocu, 1, rc - 4)
                            sAnno = VB.Right(cDocu, 2)
                            ' The three table names differ only in the AppState field inserted
                            ' after the separator. SupportEmail names the table checked against
                            ' ReportOutputTextArea, ReportTargetText names the movements, and
                            ' WebsiteUrl names the linked records.
                            nomeDbTestate = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.SupportEmail & sAnno & StringTable.GetString2(90252)
                            nomeDbMovimenti = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.ReportTargetText & sAnno & StringTable.GetString2(90252)
                            nomeDbCollegati = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.WebsiteUrl & sAnno & StringTable.GetString2(90252)
                            ' For each of the three tables, the file with the same stem and the
                            ' sIndice suffix is deleted before the tables are opened. The tags
                            ' built below are therefore created fresh from the current data.
                            sIndice = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.SupportEmail & sAnno & StringTable.GetString2(177568)
                            If Dir(sIndice) <> "" Then Kill(sIndice)
                            sIndice = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.ReportTargetText & sAnno & StringTable.GetString2(177568)
                            If Dir(sIndice) <> "" Then Kill(sIndice)
                            sIndice = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.WebsiteUrl & sAnno & StringTable.GetString2(177568)
                            If Dir(sIndice) <> "" Then Kill(sIndice)

                            ErrOpen = 0

                            ' All three tables must exist. If any of them is missing, the cell
                            ' goes to the prompt in the Else branch and none of the three is
                            ' opened.
                            If Dir(nomeDbTestate) <> "" And Dir(nomeDbMovimenti) <> "" And Dir(nomeDbCollegati) <> "" Then
                                qTestate = BatchRunner.TryOpenUniqueFile(nomeDbTestate, StringTable.GetString2(70), StringTable.GetString2(1221316))
                                ' A failed open ends the rebuild with False. sx_CloseAll also
                                ' releases any table of this cell that was opened before it.
                                If qTestate = 0 Then
                                    frmProgBar.Close()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & nomeDbTestate, vbInformation, StringTable.GetString2(1720))
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    RebuildDatabaseFromGrid = False
                                    Exit Function
                                End If
                                ' Builds one tag on the SupportEmail table and makes it current,
                                ' so the account pass below walks the table in that order. A zero
                                ' result only shows a message, and processing goes on.
                                nTag = Apollo.ApolloAPI.sx_IndexTag(0, StringTable.GetString2(30350), StringTable.GetString2(79034), 0, 0, "")
                                If nTag = 0 Then MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & nomeDbTestate, vbInformation, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                                qMovimenti = BatchRunner.TryOpenUniqueFile(nomeDbMovimenti, StringTable.GetString2(70), StringTable.GetString2(1221580))
                                If qMovimenti = 0 Then
                                    frmProgBar.Close()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & nomeDbMovimenti, vbInformation, StringTable.GetString2(1720))
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    RebuildDatabaseFromGrid = False
                                    Exit Function
                                End If
                                ' Five tags are built on the movement table, each with sChiaveMov
                                ' as its first argument. Any zero result shows one warning naming
                                ' the file. The first tag is then made current, so the movement
                                ' walk follows that order.
                                Dim sChiaveMov As String = AppState.ReportTargetText & AppState.ArchiveKey
                                nTag = Apollo.ApolloAPI.sx_IndexTag(sChiaveMov, StringTable.GetString2(30350), StringTable.GetString2(127532), 0, 0, "")
                                nTag2 = Apollo.ApolloAPI.sx_IndexTag(sChiaveMov, StringTable.GetString2(30080), StringTable.GetString2(44606), 0, 0, "")
                                nTag3 = Apollo.ApolloAPI.sx_IndexTag(sChiaveMov, StringTable.GetString2(46454), StringTable.GetString2(1221600), 0, 0, "")
                                nTag4 = Apollo.ApolloAPI.sx_IndexTag(sChiaveMov, StringTable.GetString2(61350), StringTable.GetString2(1213070), 0, 0, "")
                                nTag5 = Apollo.ApolloAPI.sx_IndexTag(sChiaveMov, StringTable.GetString2(190076), StringTable.GetString2(1221618), 0, 0, "")
                                If nTag = 0 Or nTag2 = 0 Or nTag3 = 0 Or nTag4 = 0 Or nTag5 = 0 Then MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & nomeDbMovimenti, vbCritical, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                                qCollegati = BatchRunner.TryOpenUniqueFile(nomeDbCollegati, StringTable.GetString2(70), StringTable.GetString2(1221638))
                                If qCollegati = 0 Then
                                    frmProgBar.Close()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & nomeDbCollegati, vbInformation, StringTable.GetString2(1720))
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    RebuildDatabaseFromGrid = False
                                    Exit Function
                                End If
                                ' The linked table gets four tags the same way, with sChiaveColl
                                ' as their first argument. The first tag is built on the same
                                ' field that is later replaced with the new code, and the seek on
                                ' sCodiceMov further down searches that order.
                                Dim sChiaveColl As String = AppState.WebsiteUrl & AppState.ArchiveKey
                                nTag = Apollo.ApolloAPI.sx_IndexTag(sChiaveColl, StringTable.GetString2(30350), StringTable.GetString2(103644), 0, 0, "")
                                nTag2 = Apollo.ApolloAPI.sx_IndexTag(sChiaveColl, StringTable.GetString2(30080), StringTable.GetString2(1221658), 0, 0, "")
                                nTag3 = Apollo.ApolloAPI.sx_IndexTag(sChiaveColl, StringTable.GetString2(46454), StringTable.GetString2(1221672), 0, 0, "")
                                nTag4 = Apollo.ApolloAPI.sx_IndexTag(sChiaveColl, StringTable.GetString2(61350), StringTable.GetString2(561218), 0, 0, "")
                                If nTag = 0 Or nTag2 = 0 Or nTag3 = 0 Or nTag4 = 0 Then MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & nomeDbCollegati, vbOKOnly, "")
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                                ' controllo e integrazione della tabella conti
                                Apollo.ApolloAPI.sx_Select(qTestate)
                                Apollo.ApolloAPI.sx_GoTop()
                                Do
                                    Apollo.ApolloAPI.sx_Select(qTestate)
                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                    Apollo.ApolloAPI.sx_Select(qTestate)
                                    sCodice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                                    sDescr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim()
                                    ' bMancante starts True and is cleared either by a matching
                                    ' description or by appending the absent code. Only a code
                                    ' that is present with a different trimmed description reaches
                                    ' the prompt.
                                    bMancante = True
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                                    If Apollo.ApolloAPI.sx_Seek(sCodice) <> 0 Then
                                        sDescrTab = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim()
                                        If sDescrTab = sDescr Then bMancante = False
                                    Else
                                        ' The code is absent from the shared table. Six text
                                        ' fields and two amounts are read from the archive record
                                        ' first, because once the shared table is selected for the
                                        ' append, these reads would come from the wrong area.
                                        Apollo.ApolloAPI.sx_Select(qTestate)
                                        sCampo1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                                        sCampo2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042))
                                        sCampo3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050))
                                        sCampo4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                                        sCampo5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                                        sCampo6 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44948))
                                        nImporto1 = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127594)))
                                        nImporto2 = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(254880)))
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                                        ' AppendBlank adds an empty record and makes it current.
                                        ' Each field is then filled from the values read above,
                                        ' with text passed through ByteConverter.ToDefaultBytes
                                        ' and 1024 as the second argument, and Commit writes the
                                        ' record.
                                        Apollo.ApolloAPI.sx_AppendBlank()
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(79034), 1024, ByteConverter.ToDefaultBytes(sCampo1))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(79042), 1024, ByteConverter.ToDefaultBytes(sCampo2))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(79050), 1024, ByteConverter.ToDefaultBytes(sCampo3))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(sCampo4))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(sCampo5))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(44948), 1024, ByteConverter.ToDefaultBytes(sCampo6))
                                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(127594), nImporto1)
                                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(637460), nImporto1)
                                        Apollo.ApolloAPI.sx_Commit()
                                        bMancante = False
                                    End If
                                    If bMancante Then
                                        RebuildDatabaseFromGrid = False
                                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(1221336) & sCodice & StringTable.GetString2(480) & sDescr & StringTable.GetString2(1221452) & sNumero, vbOKCancel Or vbInformation, StringTable.GetString2(1720)) = vbCancel Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            frmProgBar.Close()
                                            Exit Function
                                        End If
                                    End If
                                    ' The seek or the append left ReportOutputTextArea selected,
                                    ' so the archive area is selected again before skipping to its
                                    ' next record.
                                    Apollo.ApolloAPI.sx_Select(qTestate)
                                    Apollo.ApolloAPI.sx_Skip(1)
                                Loop

                                ' lettura movimenti
                                Apollo.ApolloAPI.sx_Select(qMovimenti)
                                Apollo.ApolloAPI.sx_GoTop()
                                Do
                                    ' nRecord is reset for every movement. A value of 0 means a
                                    ' fresh candidate will be appended; a nonzero value, set by
                                    ' the probe loop below, is the number of a reusable record to
                                    ' overwrite instead.
                                    nRecord = 0
                                    Apollo.ApolloAPI.sx_Select(qMovimenti)
                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                    Apollo.ApolloAPI.sx_Select(qMovimenti)
                                    ' sCodiceMov is the movement's own code and the old side of
                                    ' any mapping row written for it. sConto is joined with it for
                                    ' the first seek and used alone for the grouped walk further
                                    ' down.
                                    sCodiceMov = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                                    sConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                    sNuovoCodice = ""
                                    sCodice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    ' With this order current, the seek looks for sConto followed
                                    ' directly by sCodiceMov.
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                                    ' The remapping below runs only when both parts of this test
                                    ' hold: Not of the seek result, and a trimmed sConto different
                                    ' from string 127722. The same string marks a reusable record
                                    ' in the probe loop.
                                    If Not Apollo.ApolloAPI.sx_Seek(sConto & sCodiceMov) And Trim(sConto) <> StringTable.GetString2(127722) Then
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                        ' The candidate keeps the first three characters of
                                        ' sCodiceMov and appends string 131712. Characters 4 to 7
                                        ' of the candidate are the progressive part that the loop
                                        ' increments.
                                        sCandidato = Mid(sCodiceMov, 1, 3) & StringTable.GetString2(131712)
                                        ' Probes candidates in the order set just above. The first
                                        ' candidate the seek does not find is free and ends the
                                        ' loop. A found record whose trimmed field equals string
                                        ' 127722 is reusable, so its record number is kept and the
                                        ' loop ends. Any other hit moves on to the next
                                        ' progressive value.
                                        Do
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            If Not Apollo.ApolloAPI.sx_Seek(sCandidato) Then Exit Do
                                            sDescrCaus = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim()
                                            If sDescrCaus = StringTable.GetString2(127722) Then
                                                nRecord = Apollo.ApolloAPI.sx_RecNo()
                                                Exit Do
                                            End If
                                            ' IncrementNumber receives only the four-character
                                            ' progressive part. A Val of -1 ends the whole
                                            ' function at once, after closing all areas and the
                                            ' form.
                                            sProgressivo = AmountFormatter.IncrementNumber(Mid(sCandidato, 4, 4), False)
                                            If Val(sProgressivo) = -1 Then
                                                Apollo.ApolloAPI.sx_CloseAll()
                                                frmProgBar.Close()
                                                Exit Function
                                            End If
                                            sCandidato = Mid(sCandidato, 1, 3) & sProgressivo
                                        Loop
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        ' Switches the tertiary table to another tag and seeks
                                        ' sConto. On a hit, the walk reads forward from the first
                                        ' record found for that key.
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                        sNuovoCodice = ""
                                        ' A record whose trimmed field differs from sConto means
                                        ' no existing code fits, so the fresh candidate is used. A
                                        ' record whose code shares its first three characters with
                                        ' sCodiceMov supplies that code instead. Example:
                                        ' sCodiceMov "ABC0007" and a record coded "ABC0002" under
                                        ' the same sConto give sNuovoCodice "ABC0002".
                                        If Apollo.ApolloAPI.sx_Seek(sConto) <> 0 Then
                                            Do
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                                sCodTab = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                                                sContoTab = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                                If Trim(sContoTab) <> Trim(sConto) Then
                                                    sNuovoCodice = sCandidato
                                                    Exit Do
                                                End If
                                                If Mid(sCodTab, 1, 3) = Mid(sCodiceMov, 1, 3) Then
                                                    sNuovoCodice = sCodTab
                                                    Exit Do
                                                End If
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                                Apollo.ApolloAPI.sx_Skip(1)
                                            Loop
                                        Else
                                            ' When sConto is not found at all, the fresh candidate
                                            ' becomes the new code.
                                            sNuovoCodice = sCandidato
                                        End If
                                        ' Only a fresh candidate is written into the tertiary
                                        ' table. When an existing code was chosen, the table
                                        ' already holds it, and only the mapping row below is
                                        ' added.
                                        If sNuovoCodice = sCandidato Then
                                            ' The raw movement record is read before any area
                                            ' switch, because GetRecord copies the current record
                                            ' of the selected area.
                                            Apollo.ApolloAPI.sx_Select(qMovimenti)
                                            Apollo.ApolloAPI.sx_GetRecord(bRecord)
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            ' Without a reusable record a new one is appended.
                                            ' Otherwise the reusable record found by the probe is
                                            ' overwritten in place.
                                            If nRecord = 0 Then
                                                Apollo.ApolloAPI.sx_AppendBlank()
                                            Else
                                                Apollo.ApolloAPI.sx_Go(nRecord)
                                            End If
                                            ' PutRecord writes the movement's raw record from
                                            ' bRecord. The code field is then replaced with
                                            ' sNuovoCodice and committed.
                                            Apollo.ApolloAPI.sx_PutRecord(bRecord)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(sNuovoCodice))
                                            Apollo.ApolloAPI.sx_Commit()
                                            ' The linked table is searched for the old code
                                            ' sCodiceMov. On a hit, that record is appended to
                                            ' ThirdCursor2 as a raw copy, with its code field set
                                            ' to sNuovoCodice.
                                            Apollo.ApolloAPI.sx_Select(qCollegati)
                                            If Apollo.ApolloAPI.sx_Seek(sCodiceMov) <> 0 Then
                                                Apollo.ApolloAPI.sx_Select(qCollegati)
                                                Apollo.ApolloAPI.sx_GetRecord(bRecord)
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                                Apollo.ApolloAPI.sx_AppendBlank()
                                                Apollo.ApolloAPI.sx_PutRecord(bRecord)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(103644), 1024, ByteConverter.ToDefaultBytes(sNuovoCodice))
                                                Apollo.ApolloAPI.sx_Commit()
                                            End If
                                        End If
                                        ' Every remapped movement gets an old-to-new row here,
                                        ' including movements mapped onto an existing code.
                                        ' TranslateCode later reads these rows through ReportExtraColumnCArea.
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnCArea)
                                        Apollo.ApolloAPI.sx_AppendBlank()
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(sCodiceMov))
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(sNuovoCodice))
                                        Apollo.ApolloAPI.sx_Commit()
                                        Apollo.ApolloAPI.sx_Select(qMovimenti)
                                    End If
                                    Apollo.ApolloAPI.sx_Select(qMovimenti)
                                    Apollo.ApolloAPI.sx_Skip(1)
                                Loop
                            Else
                                ' A missing table among the three is reported with the number. OK
                                ' moves on to the next cell, and Cancel returns False after
                                ' closing everything.
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1221490) & sNumero, vbOKCancel Or vbInformation, StringTable.GetString2(1720)) = vbCancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    RebuildDatabaseFromGrid = False
                                    frmProgBar.Close()
                                    Exit Function
                                End If
                            End If
                            ' Closes the three per-cell areas before the next cell opens its own.
                            ' The shared tables stay open across cells.
                            Apollo.ApolloAPI.sx_Select(qTestate)
                            Apollo.ApolloAPI.sx_Close()
                            Apollo.ApolloAPI.sx_Select(qMovimenti)
                            Apollo.ApolloAPI.sx_Close()
                            Apollo.ApolloAPI.sx_Select(qCollegati)
                            Apollo.ApolloAPI.sx_Close()
                        End If
                    Next
                Next
            End With
            ' After the last cell, the shared tables and the mapping table are closed one by one.
            ' ProcessGridRecords reopens the mapping table before it calls TranslateCode.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
            Apollo.ApolloAPI.sx_Close()
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnCArea)
            Apollo.ApolloAPI.sx_Close()
            ' The file removed before the mapping table was opened is removed again now that the
            ' table is closed.
            sIndice = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty) & AppState.ButtonApproveText & AppState.ClientNote & StringTable.GetString2(177568)
            If Dir(sIndice) <> "" Then Kill(sIndice)
            frmProgBar.Close()
        End Function

        ''' <summary>
        ''' Creates a destination folder under the AppState prefix and a subfolder inside it. It
        ''' then copies two groups of files from the archive's folder with
        ''' FolderSetup.SetupRoutines.CopyMatchingFiles; the first group is chosen by the start
        ''' year. Returns False without creating folders when sArchivio is blank, True after both
        ''' copies, and False after a message when any step raises an error.
        ''' </summary>
        Public Function CreateExportFolder(sArchivio As String, sDestinazione As String, sDal As String, sAl As String) As Boolean
            On Error GoTo errori
            Dim sDestRighe As String
            Dim sOrigine As String
            Dim oFso As Object
            Dim sAnnoAl As String
            Dim sAnnoDal As String
            Dim sCartella As String
            Dim frmProgBar As New ProgressForm
            ' The year is characters 3 and 4 of the date text. The text is padded with four spaces
            ' first, so short input still yields a two-character slice. "2024" gives "24", while
            ' an empty string gives two spaces, which trim to an empty string.
            sAnnoDal = Trim(Mid(sDal & Space(4), 3, 2))
            sAnnoAl = Trim(Mid(sAl & Space(4), 3, 2))
            ' From here on any error, including a failed CreateObject, MkDir or copy, jumps to
            ' errori. That handler closes the form and reports the archive name with
            ' Err.Description.
            oFso = CreateObject(StringTable.GetString2(1221710))
            If Trim(sArchivio) <> "" Then
                frmProgBar.labeltop.Text = StringTable.GetString2(1221766) & sDestinazione & StringTable.GetString2(1221812)
                frmProgBar.Text = StringTable.GetString2(1221842) & sArchivio & StringTable.GetString2(1221812)
                ' The bar is set once to 10 and not moved again during the copies. The label shows
                ' that value as a percentage of the bar's Maximum.
                frmProgBar.ProgressBar.Value = 10
                frmProgBar.labelfondo.Text = Str(Int((frmProgBar.ProgressBar.Value / frmProgBar.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                frmProgBar.Show()
                frmProgBar.Refresh()
                sCartella = AppState.ClientCode & AppState.ClientRegion & Trim(sDestinazione)
                ' Each folder is created only when Dir with vbDirectory finds nothing by that
                ' name. The destination folder has to exist before its subfolder can be made,
                ' which fixes the order of the two checks.
                If Dir(sCartella, vbDirectory) = "" Then
                    MkDir(sCartella)
                End If
                If Dir(sCartella & StringTable.GetString2(424482), vbDirectory) = "" Then
                    MkDir(sCartella & StringTable.GetString2(424482))
                End If
                ' The first source pattern includes sAnnoDal, so only files for the start year are
                ' copied into the destination folder itself.
                sOrigine = AppState.ClientCode & AppState.ClientRegion & Trim(sArchivio) & StringTable.GetString2(1134664) & sAnnoDal & StringTable.GetString2(313902)
                FolderSetup.SetupRoutines.CopyMatchingFiles(sOrigine, sCartella)
                sOrigine = AppState.ClientCode & AppState.ClientRegion & Trim(sArchivio) & StringTable.GetString2(1221874)
                ' The second group goes into sCartella plus string 1128362, not into the
                ' destination folder itself.
                sDestRighe = sCartella & StringTable.GetString2(1128362)
                FolderSetup.SetupRoutines.CopyMatchingFiles(sOrigine, sDestRighe)
                CreateExportFolder = True
            Else
                CreateExportFolder = False
            End If
            frmProgBar.Close()
            Exit Function
errori:
            frmProgBar.Close()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(1221890) & sArchivio & StringTable.GetString2(13780) & Err.Description, vbOKOnly, StringTable.GetString2(2244))
            CreateExportFolder = False
        End Function

        ''' <summary>
        ''' Removes one archive's year-specific files for the year taken from sPeriodo. Then, only
        ''' when a check file for the archive is absent, it removes further files and the folders
        ''' that held them. With On Error GoTo errori and Resume Next, a failing step is passed over
        ''' and the next statement runs, so a missing file or a non-empty folder does not stop the
        ''' rest.
        ''' </summary>
        Public Function DeleteExportFiles(sArchivio As String, sPeriodo As String) As Boolean
            On Error GoTo errori
            ' Closes every Apollo area first, so no file about to be deleted is still held open by
            ' an Apollo area.
            Apollo.ApolloAPI.sx_CloseAll()
            Dim sFile As String
            Dim sCartellaTemp As String
            Dim sControllo As String
            Dim sEstensione As String
            Dim nPos As Integer
            Dim sPercorso As String
            Dim sAnno As String
            Dim sArc As String = sArchivio
            ' The year is characters 3 and 4 of sPeriodo, padded with spaces. "2023" gives "23",
            ' Val 23, and the year files are removed. "2000" gives "00", Val 0, so only the
            ' message is shown; a two-character input such as "20" behaves the same way.
            sAnno = Mid(sPeriodo & Space(4), 3, 2)
            If Val(sAnno) > 0 Then
                sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(1134664) & sAnno & StringTable.GetString2(313902)
                If Dir(sPercorso, vbArchive) <> "" Then
                    Kill(sPercorso)
                End If
                ' The three-character extension is the text right after the first occurrence of
                ' string 584 inside string 182240. When string 584 does not occur there, nPos is 0
                ' and the extension is taken from the start of string 182240 instead.
                nPos = InStr(1, StringTable.GetString2(182240), StringTable.GetString2(584), CompareMethod.Text)
                sEstensione = Mid(StringTable.GetString2(182240), nPos + 1, 3)
                sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & sAnno & StringTable.GetString2(313910) & sEstensione
                If Dir(sPercorso) <> "" Then
                    Kill(sPercorso)
                End If
                sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(1134600) & sAnno & StringTable.GetString2(1221998)
                If Dir(sPercorso) <> "" Then
                    Kill(sPercorso)
                End If
            Else
                MsgBoxOverrides.MsgBox(StringTable.GetString2(1222012) & sArchivio & StringTable.GetString2(422098), vbExclamation, StringTable.GetString2(1720))
                DeleteExportFiles = False
            End If
            ' The rest of the cleanup runs only when this check file does not exist. When it does
            ' exist, the function stops after the year files.
            sControllo = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(313946)
            If Dir(sControllo) = "" Then
                ' Each folder is emptied of its known file before RmDir, which removes only an
                ' empty folder. Any other file left inside makes RmDir raise an error, which
                ' Resume Next passes over.
                sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(161732)
                If Dir(sPercorso, vbDirectory) <> "" Then
                    sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(1221874)
                    If Dir(sPercorso) <> "" Then
                        Kill(sPercorso)
                    End If
                    sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(161732)
                    If Dir(sPercorso, vbDirectory) <> "" Then
                        RmDir(sPercorso)
                    End If
                End If
                ' A second folder, named by string 214366, is handled the same way: its file from
                ' string 1222098 is deleted first.
                sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(214366)
                If Dir(sPercorso, vbDirectory) <> "" Then
                    sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(1222098)
                    If Dir(sPercorso) <> "" Then
                        Kill(sPercorso)
                    End If
                    sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(214366)
                    If Dir(sPercorso, vbDirectory) <> "" Then
                        RmDir(sPercorso)
                    End If
                End If
                ' The temporary folder follows the same file-then-folder order as the two folders
                ' above.
                sCartellaTemp = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(362164)
                If Dir(sCartellaTemp, vbDirectory) <> "" Then
                    sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(1222116)
                    If Dir(sPercorso) <> "" Then
                        Kill(sPercorso)
                        Kill(sPercorso)
                    End If
                    If Dir(sCartellaTemp, vbDirectory) <> "" Then
                        RmDir(sCartellaTemp)
                    End If
                End If
                sPercorso = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(172906)
                If Dir(sPercorso) <> "" Then
                    Kill(sPercorso)
                End If
                ' sPercorso is the upper-cased prefix plus the trimmed archive name without its
                ' last character. UCase applies to the whole path, so an sArc of "arc1x" gives the
                ' prefix in capitals followed by "ARC1".
                sPercorso = UCase(AppState.ClientCode & AppState.ClientRegion & Mid(Trim(sArc), 1, Len(Trim(sArc)) - 1))
                If Dir(sPercorso, vbDirectory) <> "" Then
                    sFile = AppState.ClientCode & AppState.ClientRegion & sArc & StringTable.GetString2(172906)
                    If Dir(sFile, vbArchive) <> "" Then
                        Kill(sFile)
                    End If
                    RmDir(sPercorso)
                End If
            End If
            DeleteExportFiles = True
            Exit Function

errori:
            If Not Err.Number = 13 And Not Err.Number = 53 And Not Err.Number = 73 Then
            End If
            ' Resume Next continues with the statement after the one that raised, so each Kill or
            ' RmDir that fails is skipped.
            Resume Next
        End Function

        ''' <summary>
        ''' Runs the whole export for the grid. It sets the current file names in AppState, runs the
        ''' setup and check routines, merges list entries, rebuilds the code mapping, and processes
        ''' the grid records only when the rebuild succeeds. Returns True only when the rebuild
        ''' succeeds and ProcessGridRecords returns zero or more. The summary with the renumbered
        ''' count, plus the table copy count when it is nonzero, appears only in that case.
        ''' </summary>
        Public Function RunExportProcess(qTrasf As UC_FLEXGRID.UC_DataGridView, includeTables As Boolean, includeDocuments As Boolean, includeSpecial As Boolean, register6 As Boolean, register7 As Boolean, register8 As Boolean, register9 As Boolean, register2 As Boolean, register3 As Boolean, register4 As Boolean, register5 As Boolean, register1 As Boolean,
                                         filterCode As String, dateFrom As String, dateTo As String, copyGroup1 As Boolean, copyGroup2 As Boolean, copyGroup3 As Boolean, copyGroup4 As Boolean, includeRegisters As Boolean) As Boolean
            Dim bOk As Boolean
            Dim sMsg As String
            Dim nRinumerati As Integer = 0
            ' SpacerTwenty is copied from DefaultStatusText, and DefaultFileName gets that text
            ' with every occurrence of string 37208 removed. SpacerTwenty is then trimmed, string
            ' 37208 is appended, and CurrentFile takes the result. All of this happens before the
            ' grid functions build their paths from SpacerTwenty.
            AppState.SpacerTwenty = AppState.DefaultStatusText
            AppState.DefaultFileName = AppState.SpacerTwenty.Replace(StringTable.GetString2(37208), "")
            AppState.SpacerTwenty = Trim(AppState.SpacerTwenty) & StringTable.GetString2(37208)
            AppState.CurrentFile = AppState.SpacerTwenty
            FileServices.FileSetup.rll_setfile()
            App.Launcher.Bootstrapper.InitializePaths()
            DatabaseRepair.DatabaseMaintenance.CheckRequiredFiles()
            Activation2.ActivationHelper.ComputeExpiryDates()
            Connections.LicenseVerifier.RunProcess("", False, False, False)
            BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
            bOk = True
            ' A False from MergeListEntries only shows a message; the export continues to the
            ' rebuild either way.
            If Not MergeListEntries(qTrasf) Then MsgBoxOverrides.MsgBox(StringTable.GetString2(1222142), vbInformation, StringTable.GetString2(1720))
            Dim nCopiatiTabelle As Integer = 0
            ' ProcessGridRecords reads the mapping that the rebuild writes, so it runs only after
            ' a successful rebuild. The count of copied table records comes back through
            ' nCopiatiTabelle, passed ByRef.
            If RebuildDatabaseFromGrid(qTrasf) Then
                nRinumerati = ProcessGridRecords(qTrasf, includeTables, includeDocuments, includeSpecial, register6, register7, register8, register9, register2, register3, register4, register5, register1, filterCode, dateFrom, dateTo, copyGroup1, copyGroup2, copyGroup3, copyGroup4, includeRegisters, nCopiatiTabelle)
                Apollo.ApolloAPI.sx_CloseAll()
                ' -1 is the abort value of ProcessGridRecords. Its index-tag failures return 0,
                ' which passes this test.
                If nRinumerati < 0 Then bOk = False
            Else
                Apollo.ApolloAPI.sx_CloseAll()
                bOk = False
            End If
            ' sx_CloseAll runs on every path, whatever the branches above already closed, so no
            ' area is left open when the summary appears.
            Apollo.ApolloAPI.sx_CloseAll()
            If nRinumerati >= 0 And bOk Then
                sMsg = ""
                If nCopiatiTabelle <> 0 Then sMsg = StringTable.GetString2(1222230) & nCopiatiTabelle & StringTable.GetString2(1222294)
                MsgBoxOverrides.MsgBox(StringTable.GetString2(1222310) & nRinumerati & StringTable.GetString2(1222388) & sMsg, vbInformation, StringTable.GetString2(1720))
            End If
            Return bOk
        End Function

        ''' <summary>
        ''' Renumbers and copies one archive per grid cell into the shared tables, and returns the
        ''' count of renumbered documents; it returns -1 on an abort and 0 when a mapping tag cannot
        ''' be built. For each cell it opens the archive's documents table, lines table and nine
        ''' register tables. When documents or registers are selected, each document in the date
        ''' range that passes the filters is appended to LastIndexThird under the next number, its
        ''' old and new numbers go to FourthPassCursor, and matching register records are copied as
        ''' well; code fields of the appended records are then rewritten through TranslateCode. When
        ''' tables are selected, four table groups, the tertiary table, ThirdCursor2 and the linked
        ''' table are copied or rewritten the same way.
        ''' </summary>
        Public Function ProcessGridRecords(qTrasf As UC_FLEXGRID.UC_DataGridView, includeTables As Boolean, includeDocuments As Boolean, includeSpecial As Boolean, register6 As Boolean, register7 As Boolean, register8 As Boolean, register9 As Boolean, register2 As Boolean, register3 As Boolean, register4 As Boolean, register5 As Boolean, register1 As Boolean,
                                           filterCode As String, dateFrom As String, dateTo As String, copyGroup1 As Boolean, copyGroup2 As Boolean, copyGroup3 As Boolean, copyGroup4 As Boolean, includeRegisters As Boolean, ByRef tablesCopied As Integer) As Integer
            Dim nModo As Integer = 0
            Dim OldPercCompl As Integer = 0
            Dim PercCompl As Integer = 0
            Dim sTabella As String = Nothing
            Dim qDocumenti As Integer = 0
            Dim qRighe As Integer = 0
            Dim sVecchioNumero As String = Nothing
            Dim qDestinazione As Integer = 0
            Dim nRisultato As Integer = -1
            Dim nArea As Integer
            Dim qCollegati As Integer
            Dim sPercorso As String
            Dim sCodiceNuovo As String
            Dim sCodice As String
            Dim sNuovo7 As String, sNuovo6 As String, sNuovo5 As String, sNuovo4 As String, sNuovo3 As String, sNuovo2 As String, sNuovo1 As String
            Dim sOrig7 As String, sOrig6 As String, sOrig5 As String, sOrig4 As String, sOrig3 As String, sOrig2 As String, sOrig1 As String
            Dim sChiave As String
            Dim sDataRiga As String
            Dim nUltimo As Integer
            Dim sCodiceCampo As String
            Dim nIndice As Integer
            Dim nTabella As Integer
            Dim sTipo4 As String
            Dim sPercorsoTabella As String
            Dim sAnno As String
            Dim sNumero As String
            Dim rc As Integer
            Dim Prg As Integer
            Dim nentita As Integer
            Dim sIndice As String
            Dim nTab As Integer
            Dim nT As Integer
            Dim aAree(12) As Integer
            Dim nomeDbDocumenti As String
            Dim nomeDbRighe As String
            Dim sProv As String
            Dim cDocu As String
            Dim nCopiati As Integer
            Dim nRinumerati As Integer
            Dim gAl As String
            Dim mDal As String
            ' Date bounds are read at fixed positions: day 1-2, month 4-5, year 7-10, so one
            ' separator character is expected between parts. "05/03/2024" gives 5, 3 and 2024, and
            ' non-numeric text becomes 0 through Val.
            Dim gDal As String = CStr(Val(Mid(dateFrom, 1, 2)))
            mDal = CStr(Val(Mid(dateFrom, 4, 2)))
            Dim aDal As String = CStr(Val(Mid(dateFrom, 7, 4)))
            gAl = CStr(Val(Mid(dateTo, 1, 2)))
            Dim mAl As String = CStr(Val(Mid(dateTo, 4, 2)))
            Dim aAl As String = CStr(Val(Mid(dateTo, 7, 4)))
            nCopiati = 0
            nRinumerati = 0
            ' tablesCopied is ByRef and reset here, so the caller's value counts only records
            ' copied in this call.
            tablesCopied = 0
            Connections.LicenseVerifier.RunProcess("", False, False, False)
            BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True)
            sIndice = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty) & AppState.ButtonApproveText & AppState.ClientNote & StringTable.GetString2(177568)
            If Dir(sIndice) <> "" Then Kill(sIndice)
            ' The number mapping at FourthPassCursor is opened with the same retry-or-cancel loop,
            ' and Cancel returns -1. It is then zapped and packed, so it starts every call empty.
            Do
                BatchRunner.FourthPassCursor = BatchRunner.TryOpenUniqueFile(AppState.ReportExtraColumnD, StringTable.GetString2(70), StringTable.GetString2(1222418))
                If BatchRunner.FourthPassCursor <> 0 Then Exit Do
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.ReportExtraColumnD, vbRetryCancel Or vbExclamation, StringTable.GetString2(1720)) = vbCancel Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    Return nRisultato
                End If
            Loop
            Apollo.ApolloAPI.sx_Zap()
            Apollo.ApolloAPI.sx_Pack()

            Dim nPos As Short
            Dim nCampo As Short
            Dim nLen As Integer
            Dim nGruppo As Short
            Dim qOrigine As Integer
            Dim bCopia As Boolean
            Dim sCodiceRiga As String, sVariante As String, nomeDbGruppo As String, sSuffisso As String, sNuovoCodice As String, sCampo As String, sTradotto As String
            Dim sValore As String, sResto As String, sData As String, aDoc As String, gDoc As String, mDoc As String, sNumDoc As String
            Dim bRecord(15000) As Byte
            Dim bRegistro As Boolean, bDocumento As Boolean, bRegistri As Boolean
            Dim nReg As Integer, nEsito As Integer
            Dim nCopia As Short
            Dim sCausale As String, sDescrizione As String, sPrimoNumero As String
            Dim frmProgBar As New ProgressForm
            ' Without documents or registers the code mapping, closed at the end of the rebuild,
            ' is opened here, ordered by the old code, for the table copy's TranslateCode.
            If includeTables And Not (includeDocuments Or includeRegisters) Then
                BatchRunner.ReportExtraColumnCArea = BatchRunner.TryOpenUniqueFile(AppState.ReportExtraColumnC, StringTable.GetString2(70), StringTable.GetString2(1221570))
                Apollo.ApolloAPI.sx_IndexTag(AppState.ButtonApproveText & AppState.ArchiveKey, StringTable.GetString2(30350), StringTable.GetString2(1222572), 0, 0, "")
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
            With qTrasf
                ' Progress follows the same rule as the other grid loops, with its own label text.
                nentita = .Cols * 7
                For I As Integer = 0 To .Cols - 1
                    For nRow As Integer = 0 To 7
                        Prg = I * 7 + nRow
                        If Prg > 1 Or Not (PercCompl = OldPercCompl) Then
                            PercCompl = Int((Prg / nentita) * 100)
                            If PercCompl = 0 Then
                                PercCompl = 1
                            End If
                            If PercCompl > 100 Then
                                PercCompl = 100
                            End If
                            If Not (PercCompl = OldPercCompl) Then
                                frmProgBar.ProgressBar.Maximum = 100
                                frmProgBar.ProgressBar.Value = PercCompl
                                frmProgBar.labeltop.Text = StringTable.GetString2(1222428)
                                frmProgBar.labelfondo.Text = Str(Int((frmProgBar.ProgressBar.Value / frmProgBar.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                                OldPercCompl = PercCompl
                                frmProgBar.Show()
                                frmProgBar.Refresh()
                            End If
                        End If

                        sProv = Trim(.TextMatrix(nRow, I))
                        If sProv <> "" Then
                            cDocu = sProv
                            rc = Len(cDocu)
                            sNumero = Mid(cDocu, 1, rc - 4)
                            sAnno = VB.Right(cDocu, 2)
                            ' The documents table, named with AppState.ReportNotesText, and the
                            ' lines table, named with ButtonUploadText, are opened for each cell
                            ' and ordered by their first tag. A failed open returns -1 after
                            ' closing everything.
                            nomeDbDocumenti = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.ReportNotesText & sAnno & StringTable.GetString2(90252)
                            qDocumenti = BatchRunner.TryOpenUniqueFile(nomeDbDocumenti, StringTable.GetString2(70), StringTable.GetString2(1222496))
                            If qDocumenti = 0 Then
                                frmProgBar.Close()
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & nomeDbDocumenti, vbExclamation, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_CloseAll()
                                Return nRisultato
                            End If
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            nomeDbRighe = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.ButtonUploadText & sAnno & StringTable.GetString2(90252)
                            qRighe = BatchRunner.TryOpenUniqueFile(nomeDbRighe, StringTable.GetString2(70), StringTable.GetString2(1222508))
                            If qRighe = 0 Then
                                frmProgBar.Close()
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & nomeDbRighe, vbExclamation, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_CloseAll()
                                Return nRisultato
                            End If
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            ' Opens the nine register tables into aAree(1) to aAree(9). The table
                            ' name is picked by nTab = nT + HeaderRowHeight, so with
                            ' HeaderRowHeight 15 the values 16 to 24 select ButtonBackText through
                            ' ButtonSaveText in order. Register n's table is later reached as
                            ' aAree(n).
                            For nT = 1 To 9
                                nTab = nT + AppState.HeaderRowHeight
                                If nTab = 16 Then sTabella = AppState.ButtonBackText
                                If nTab = 17 Then sTabella = AppState.ButtonFinishText
                                If nTab = 18 Then sTabella = AppState.ButtonNextText
                                If nTab = 19 Then sTabella = AppState.ButtonCloseText
                                If nTab = 20 Then sTabella = AppState.ButtonPrintText
                                If nTab = 21 Then sTabella = AppState.ButtonBrowseText
                                If nTab = 22 Then sTabella = AppState.ButtonRefreshText
                                If nTab = 23 Then sTabella = AppState.ButtonExportText
                                If nTab = 24 Then sTabella = AppState.ButtonSaveText
                                sPercorsoTabella = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & sTabella & sAnno & StringTable.GetString2(90252)
                                ' The alias is string 246412 followed by nT, with the leading
                                ' space from Str trimmed, so each of the nine areas gets a
                                ' distinct alias.
                                aAree(nT) = BatchRunner.TryOpenUniqueFile(sPercorsoTabella, StringTable.GetString2(70), StringTable.GetString2(246412) & Str(nT).Trim())
                                If aAree(nT) = 0 Then
                                    frmProgBar.Close()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & sPercorsoTabella, vbExclamation, StringTable.GetString2(1720))
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    Return nRisultato
                                End If
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            Next
                            ' sPrimoNumero records the number on the last record of
                            ' LastIndexThird, in its first-tag order, before anything is appended
                            ' for this cell. The passes below start after it, so only records
                            ' appended in this run are rewritten. When it is empty, those passes
                            ' start from the top instead of seeking.
                            sPrimoNumero = ""
                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                            Apollo.ApolloAPI.sx_GoBottom()
                            ' sUltimoNumero is the running number: each renumbered document takes
                            ' the value after it, and then that value becomes the running number.
                            Dim sUltimoNumero As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                            sPrimoNumero = sUltimoNumero
                            Apollo.ApolloAPI.sx_Select(qDocumenti)
                            Apollo.ApolloAPI.sx_GoTop()
                            If includeDocuments Or includeRegisters Then
                                bRegistri = False
                                Dim sChiaveIndice As String
                                Do
                                    ' bRegistro and bDocumento are reset for every record.
                                    ' bRegistri is set once before the loop and, once any register
                                    ' document is copied, stays True for the rest of the cell.
                                    bRegistro = False
                                    bDocumento = False
                                    Apollo.ApolloAPI.sx_Select(qDocumenti)
                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                    ' sCausale is upper-cased, so the comparisons with the fixed
                                    ' strings below ignore case.
                                    sCausale = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900)))
                                    sDescrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                                    nReg = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                                    sNumDoc = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                                    ' The document date has no separators, unlike dateFrom, and is
                                    ' read at positions 1-2, 3-4 and 5-8. "05032024" gives day 5,
                                    ' month 3, year 2024.
                                    sData = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                                    gDoc = CStr(Val(Mid(sData, 1, 2)))
                                    mDoc = CStr(Val(Mid(sData, 3, 2)))
                                    aDoc = CStr(Val(Mid(sData, 5, 4)))
                                    nEsito = 0
                                    ' IsDatePartsInRange reports through nEsito, which is reset to
                                    ' 0 first; only a value of 1 lets the record through.
                                    Calculations.DateChecks.IsDatePartsInRange(nEsito, CInt(aDoc), CInt(mDoc), CInt(gDoc), CInt(aDal), CInt(mDal), CInt(gDal), CInt(aAl), CInt(mAl), CInt(gAl))
                                    If nEsito = 1 Then
                                        ' When includeRegisters is False, the empty Then branch
                                        ' drops register records. A record counts as a register
                                        ' record when nReg is above 0, or when sCausale equals one
                                        ' of the two strings tested again below.
                                        If Not includeRegisters And (nReg > 0 Or sCausale = StringTable.GetString2(135234) Or sCausale = StringTable.GetString2(279772)) Then
                                        Else
                                            If includeDocuments Then
                                                bDocumento = True
                                                ' The first five characters of sCausale, padded with
                                                ' spaces, decide both filters. The prefix in string
                                                ' 282242 is excluded unless includeSpecial is set,
                                                ' and a non-blank filterCode must match; filterCode
                                                ' "AB" is compared as "AB" plus three spaces.
                                                If Not includeSpecial And Mid(sCausale & Space(5), 1, 5) = StringTable.GetString2(282242) Then bDocumento = False
                                                If filterCode <> "" And Mid(sCausale & Space(5), 1, 5) <> Mid(filterCode & Space(5), 1, 5) Then bDocumento = False
                                            End If
                                            nCopia = 0
                                            ' Register records are picked in two ways. When
                                            ' sCausale is one of the two strings, the record is
                                            ' copied as a document if its description contains
                                            ' string 76856 and the flag for its nReg (2 to 9) is
                                            ' set, which also sets bRegistri. Otherwise, the first
                                            ' four characters of sCausale must match the string
                                            ' paired with nReg and that register's flag must be
                                            ' set, which marks the record for the register copy
                                            ' below.
                                            If includeRegisters And (nReg > 0 Or sCausale = StringTable.GetString2(135234) Or sCausale = StringTable.GetString2(279772)) Then
                                                If sCausale = StringTable.GetString2(135234) Or sCausale = StringTable.GetString2(279772) Then
                                                    bRegistro = False
                                                    nPos = InStr(1, sDescrizione, StringTable.GetString2(76856), CompareMethod.Text)
                                                    If nPos > 0 Then
                                                        nCopia = CShort(Val(Mid(sDescrizione, nPos + 4, 1)))
                                                        If register2 And nReg = 2 Then bDocumento = True
                                                        If register3 And nReg = 3 Then bDocumento = True
                                                        If register4 And nReg = 4 Then bDocumento = True
                                                        If register5 And nReg = 5 Then bDocumento = True
                                                        If register6 And nReg = 6 Then bDocumento = True
                                                        If register7 And nReg = 7 Then bDocumento = True
                                                        If register8 And nReg = 8 Then bDocumento = True
                                                        If register9 And nReg = 9 Then bDocumento = True
                                                        If bDocumento Then bRegistri = True
                                                    End If
                                                Else
                                                    sTipo4 = Mid(sCausale & Space(4), 1, 4)
                                                    If register1 And sTipo4 = StringTable.GetString2(1222520) And nReg = 1 Then bRegistro = True
                                                    If register2 And sTipo4 = StringTable.GetString2(318564) And nReg = 2 Then bRegistro = True
                                                    If register3 And sTipo4 = StringTable.GetString2(318576) And nReg = 3 Then bRegistro = True
                                                    If register4 And sTipo4 = StringTable.GetString2(318588) And nReg = 4 Then bRegistro = True
                                                    If register5 And sTipo4 = StringTable.GetString2(318600) And nReg = 5 Then bRegistro = True
                                                    If register6 And sTipo4 = StringTable.GetString2(318334) And nReg = 6 Then bRegistro = True
                                                    If register7 And sTipo4 = StringTable.GetString2(318346) And nReg = 7 Then bRegistro = True
                                                    If register8 And sTipo4 = StringTable.GetString2(318358) And nReg = 8 Then bRegistro = True
                                                    If register9 And sTipo4 = StringTable.GetString2(318370) And nReg = 9 Then bRegistro = True
                                                End If
                                            End If
                                        End If
                                        Dim sNuovoNumero As String = ""
                                        ' The running number is normalized and incremented, and a
                                        ' result equal to string 30804 aborts with -1 after
                                        ' closing everything. The document's raw record is
                                        ' appended to LastIndexThird, and its old number is read
                                        ' from the copy before the number field is replaced. The
                                        ' old and new numbers go into FourthPassCursor, and the
                                        ' returned count grows by one.
                                        If bDocumento Or bRegistro Then
                                            sNuovoNumero = AmountFormatter.NormalizeTextSafe(sUltimoNumero)
                                            sNuovoNumero = AmountFormatter.IncrementWithLimits(sNuovoNumero)
                                            If sNuovoNumero = StringTable.GetString2(30804) Then
                                                Apollo.ApolloAPI.sx_CloseAll()
                                                frmProgBar.Close()
                                                Return nRisultato
                                            End If
                                            sUltimoNumero = AmountFormatter.FormatNumberText(sNuovoNumero)
                                            Apollo.ApolloAPI.sx_Select(qDocumenti)
                                            Apollo.ApolloAPI.sx_GetRecord(bRecord)
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                            Apollo.ApolloAPI.sx_AppendBlank()
                                            Apollo.ApolloAPI.sx_PutRecord(bRecord)
                                            sVecchioNumero = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNuovoNumero)))
                                            Apollo.ApolloAPI.sx_Commit()
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.FourthPassCursor)
                                            Apollo.ApolloAPI.sx_AppendBlank()
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(sVecchioNumero))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNuovoNumero)))
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                            nRinumerati = nRinumerati + 1
                                        End If
                                        ' A register match also copies that register's record.
                                        ' bRegistro can only be True when the renumber block above
                                        ' has just run, so sVecchioNumero and sNuovoNumero belong
                                        ' to this document. ApplyMode is called for nTabella and
                                        ' reports through nModo, where 3 aborts. The record is
                                        ' then sought by its old number in aAree(nReg), where a
                                        ' miss also aborts with -1, and it is copied into
                                        ' Setting144, which is closed again after each record.
                                        If bRegistro And nReg <> 0 Then
                                            nModo = 0
                                            nTabella = AppState.HeaderRowHeight + nReg
                                            ModeRouting.ModeRouter.ApplyMode(nTabella, nModo, StringTable.GetString2(70))
                                            If nModo = 3 Then
                                                Apollo.ApolloAPI.sx_CloseAll()
                                                frmProgBar.Close()
                                                MsgBoxOverrides.MsgBox(StringTable.GetString2(1222532), vbCritical, StringTable.GetString2(1720))
                                                Return nRisultato
                                            End If
                                            Apollo.ApolloAPI.sx_Select(aAree(nReg))
                                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                            If Not Apollo.ApolloAPI.sx_Seek(sVecchioNumero) Then
                                                Apollo.ApolloAPI.sx_CloseAll()
                                                frmProgBar.Close()
                                                MsgBoxOverrides.MsgBox(StringTable.GetString2(1222532), vbCritical, StringTable.GetString2(1720))
                                                Return nRisultato
                                            End If
                                            Apollo.ApolloAPI.sx_Select(aAree(nReg))
                                            Apollo.ApolloAPI.sx_GetRecord(bRecord)
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                            Apollo.ApolloAPI.sx_AppendBlank()
                                            Apollo.ApolloAPI.sx_PutRecord(bRecord)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNuovoNumero)))
                                            Apollo.ApolloAPI.sx_Commit()
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                            Apollo.ApolloAPI.sx_Close()
                                            nCopiati = nCopiati + 1
                                        End If
                                    End If
                                    Apollo.ApolloAPI.sx_Select(qDocumenti)
                                    Apollo.ApolloAPI.sx_Skip(1)
                                Loop
                                Apollo.ApolloAPI.sx_Select(BatchRunner.FourthPassCursor)
                                ' The number mapping is closed here only when bRegistri is set,
                                ' as it is then reopened with a new index; otherwise it stays open
                                ' for the next archive's pairs.
                                If bRegistri Then Apollo.ApolloAPI.sx_Close()
                                ' After the stale file is removed, the mapping table from the
                                ' rebuild is reopened, and a tag on the old code is built and made
                                ' current, which TranslateCode needs. Cancel returns -1, and a
                                ' failed tag returns 0.
                                sIndice = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty) & AppState.ButtonApproveText & AppState.ClientNote & StringTable.GetString2(177568)
                                If Dir(sIndice) <> "" Then Kill(sIndice)
                                Do
                                    BatchRunner.ReportExtraColumnCArea = BatchRunner.TryOpenUniqueFile(AppState.ReportExtraColumnC, StringTable.GetString2(70), StringTable.GetString2(1221570))
                                    If BatchRunner.ReportExtraColumnCArea <> 0 Then Exit Do
                                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.ReportExtraColumnC, vbRetryCancel Or vbExclamation, StringTable.GetString2(1720)) = vbCancel Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        frmProgBar.Close()
                                        Return nRisultato
                                    End If
                                Loop
                                sChiaveIndice = AppState.ButtonApproveText & AppState.ArchiveKey
                                nIndice = Apollo.ApolloAPI.sx_IndexTag(sChiaveIndice, StringTable.GetString2(30350), StringTable.GetString2(1222572), 0, 0, "")
                                If nIndice = 0 Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & AppState.ReportExtraColumnC, vbInformation, StringTable.GetString2(1720))
                                    nRisultato = 0
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    frmProgBar.Close()
                                    Return nRisultato
                                End If
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                Apollo.ApolloAPI.sx_GoTop()
                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                ' Seeks the last number that existed before this cell and skips
                                ' before each read, so only records appended in this run are
                                ' touched. When sPrimoNumero is empty, the walk starts at the top
                                ' instead.
                                If Apollo.ApolloAPI.sx_Seek(sPrimoNumero) Or sPrimoNumero = "" Then
                                    If sPrimoNumero = "" Then Apollo.ApolloAPI.sx_GoTop()
                                    Do
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                        Apollo.ApolloAPI.sx_Skip(1)
                                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                        ' Each of ten fields, named string 134930 plus a digit,
                                        ' starts with a seven-character code; the code is
                                        ' translated and the rest of the value is kept.
                                        ' "AB12345XYZ" splits into "AB12345" and "XYZ", and a
                                        ' mapping to "CD99" writes "CD99   XYZ". Str(3) is " 3",
                                        ' which is why the digit is trimmed before it is joined.
                                        For nCampo = 0 To 9
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                            sCampo = StringTable.GetString2(134930) & Trim(Str(nCampo))
                                            sValore = Apollo.ApolloAPI.sx_GetString(sCampo)
                                            nLen = Len(sValore) - 7
                                            sResto = Mid(sValore, 8, nLen)
                                            sCodiceCampo = Mid(sValore, 1, 7)
                                            sTradotto = TranslateCode(sCodiceCampo)
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                            ' A code with no mapping comes back trimmed. A field
                                            ' code "AB     " therefore returns "AB", differs from
                                            ' the untrimmed text, and is rewritten padded back to
                                            ' "AB     ", leaving the value unchanged.
                                            If sTradotto <> sCodiceCampo Then
                                                sValore = Mid(sTradotto & Space(7), 1, 7)
                                                Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(sValore & sResto))
                                                Apollo.ApolloAPI.sx_Commit()
                                            End If
                                        Next
                                        ' One more field, string 134958, gets the same
                                        ' seven-character treatment. The loop above left
                                        ' LastIndexThird selected, so this read comes from the
                                        ' right area.
                                        sValore = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                                        nLen = Len(sValore) - 7
                                        sResto = Mid(sValore, 8, nLen)
                                        sCodiceCampo = Mid(sValore, 1, 7)
                                        sTradotto = TranslateCode(sCodiceCampo)
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                        If sTradotto <> sCodiceCampo Then
                                            sValore = Mid(sTradotto & Space(7), 1, 7)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(sValore & sResto))
                                            Apollo.ApolloAPI.sx_Commit()
                                        End If
                                        Apollo.ApolloAPI.sx_Commit()
                                    Loop
                                    ' Walks each of the nine registers in turn, from its last
                                    ' record backwards, through the area at Setting144 after
                                    ' ApplyMode and in the second-tag order. While the numeric
                                    ' value of the number field is at least that of sPrimoNumero,
                                    ' the same ten code fields are translated. Example: with 125
                                    ' at the bottom and 120 for sPrimoNumero, records 125 down to
                                    ' 120 are rewritten, and 119 stops the walk.
                                    For nReg = 1 To 9
                                        nTabella = AppState.HeaderRowHeight + nReg
                                        ModeRouting.ModeRouter.ApplyMode(nTabella, nModo, StringTable.GetString2(70))
                                        If nModo = 3 Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            frmProgBar.Close()
                                            MsgBoxOverrides.MsgBox(StringTable.GetString2(1222532), vbCritical, StringTable.GetString2(1720))
                                            Return nRisultato
                                        End If
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                        Apollo.ApolloAPI.sx_GoBottom()
                                        ' sx_Eof right after GoBottom is nonzero only for an empty
                                        ' table, which is then skipped.
                                        If Apollo.ApolloAPI.sx_Eof() = 0 Then
                                            Dim sNumeroRiga As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                                            nUltimo = CInt(Val(AmountFormatter.NormalizeTextSafe(sNumeroRiga)))
                                            ' The walk runs only when the bottom record is at or
                                            ' above sPrimoNumero, or when sPrimoNumero is empty.
                                            ' Otherwise no record in this register reaches the
                                            ' starting number.
                                            If nUltimo >= Val(AmountFormatter.NormalizeTextSafe(sPrimoNumero)) Or sPrimoNumero = "" Then
                                                Do
                                                    sNumeroRiga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                                                    nUltimo = CInt(Val(AmountFormatter.NormalizeTextSafe(sNumeroRiga)))
                                                    If nUltimo < Val(AmountFormatter.NormalizeTextSafe(sPrimoNumero)) Then Exit Do
                                                    For nCampo = 0 To 9
                                                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                                        sCampo = StringTable.GetString2(134930) & Trim(Str(nCampo))
                                                        sValore = Apollo.ApolloAPI.sx_GetString(sCampo)
                                                        nLen = Len(sValore) - 7
                                                        sResto = Mid(sValore, 8, nLen)
                                                        sCodiceCampo = Mid(sValore, 1, 7)
                                                        sTradotto = TranslateCode(sCodiceCampo)
                                                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                                        If Trim(sTradotto) <> Trim(sCodiceCampo) Then
                                                            sValore = Mid(sTradotto & Space(7), 1, 7)
                                                            Apollo.ApolloAPI.sx_Replace(sCampo, 1024, ByteConverter.ToDefaultBytes(sValore & sResto))
                                                            Apollo.ApolloAPI.sx_Commit()
                                                        End If
                                                    Next
                                                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                                    Apollo.ApolloAPI.sx_Skip(-1)
                                                    ' sx_Bof after stepping back past the first record
                                                    ' also ends the walk.
                                                    If Apollo.ApolloAPI.sx_Bof() <> 0 Then Exit Do
                                                Loop
                                            End If
                                        End If
                                        ' Setting144 is closed after each register, so the next
                                        ' ApplyMode call starts from a closed area.
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                        Apollo.ApolloAPI.sx_Close()
                                    Next
                                End If
                                ' Runs only when register documents were copied. The number
                                ' mapping is reopened with a tag on the old number. The field
                                ' named by string 322432 is then rewritten from old number to new
                                ' in every record appended in this run.
                                If bRegistri Then
                                    sIndice = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty) & AppState.ButtonPostText & AppState.ClientNote & StringTable.GetString2(177568)
                                    If Dir(sIndice) <> "" Then Kill(sIndice)
                                    Do
                                        BatchRunner.FourthPassCursor = BatchRunner.TryOpenUniqueFile(AppState.ReportExtraColumnD, StringTable.GetString2(70), StringTable.GetString2(1222418))
                                        If BatchRunner.FourthPassCursor <> 0 Then Exit Do
                                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & AppState.ReportExtraColumnD, vbRetryCancel Or vbExclamation, StringTable.GetString2(1720)) = vbCancel Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            frmProgBar.Close()
                                            Return nRisultato
                                        End If
                                    Loop
                                    sChiaveIndice = AppState.ButtonPostText & AppState.ArchiveKey
                                    nIndice = Apollo.ApolloAPI.sx_IndexTag(sChiaveIndice, StringTable.GetString2(30350), StringTable.GetString2(1222572), 0, 0, "")
                                    If nIndice = 0 Then
                                        Apollo.ApolloAPI.sx_CloseAll()
                                        frmProgBar.Close()
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & AppState.ReportExtraColumnD, vbInformation, StringTable.GetString2(1720))
                                        nRisultato = 0
                                        Return nRisultato
                                    End If
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                    Apollo.ApolloAPI.sx_GoTop()
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                    ' Starts after sPrimoNumero, as in the code pass above, so
                                    ' earlier records keep their field unchanged.
                                    If Apollo.ApolloAPI.sx_Seek(sPrimoNumero) Or sPrimoNumero = "" Then
                                        If sPrimoNumero = "" Then Apollo.ApolloAPI.sx_GoTop()
                                        Do
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                            Apollo.ApolloAPI.sx_Skip(1)
                                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                            sVecchioNumero = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(322432)).Trim()
                                            If sVecchioNumero <> "" Then
                                                ' The pair is found by seeking the old number in
                                                ' FourthPassCursor's current tag. The new value is
                                                ' read from the field named by string 1222582, the
                                                ' same field TranslateCode reads. A missing pair
                                                ' only warns and leaves the field as it was.
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.FourthPassCursor)
                                                If Apollo.ApolloAPI.sx_Seek(sVecchioNumero) <> 0 Then
                                                    sNuovoCodice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(1222582)).Trim()
                                                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(322432), 1024, ByteConverter.ToDefaultBytes(sNuovoCodice))
                                                    Apollo.ApolloAPI.sx_Commit()
                                                Else
                                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1222592), vbCritical, StringTable.GetString2(1720))
                                                End If
                                                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                            End If
                                        Loop
                                    End If
                                End If
                            End If
                            ' Table copy for this cell. Each of the four groups opens its shared
                            ' destination table. The group's source table, named with the group's
                            ' AppState suffix, is opened and copied only when the matching
                            ' copyGroup flag is set, and a failed open returns -1.
                            If includeTables Then
                                For nGruppo = 1 To 4
                                    sSuffisso = ""
                                    bCopia = False
                                    ' Each case sets the group's file-name suffix, opens its
                                    ' destination table, and stores that table's area in
                                    ' qDestinazione.
                                    Select Case nGruppo
                                        Case 1
                                            sSuffisso = AppState.ButtonIgnoreText
                                            BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)
                                            qDestinazione = BatchRunner.ReportExtraColumnAEArea
                                            If copyGroup1 Then bCopia = True
                                        Case 2
                                            sSuffisso = AppState.ButtonGridText
                                            BatchRunner.OpenReportExtraColumnARTable(StringTable.GetString2(70), True)
                                            qDestinazione = BatchRunner.ReportExtraColumnARArea
                                            If copyGroup2 Then bCopia = True
                                        Case 3
                                            sSuffisso = AppState.ButtonTodayText
                                            BatchRunner.OpenReportExtraColumnASTable(StringTable.GetString2(70), True)
                                            qDestinazione = BatchRunner.ReportExtraColumnASArea
                                            If copyGroup3 Then bCopia = True
                                        Case 4
                                            sSuffisso = AppState.ButtonWeekText
                                            BatchRunner.OpenReportExtraColumnATTable(StringTable.GetString2(70), True)
                                            qDestinazione = BatchRunner.ReportExtraColumnATArea
                                            If copyGroup4 Then bCopia = True
                                    End Select
                                    If bCopia Then
                                        sAnno = VB.Right(cDocu, 2)
                                        nomeDbGruppo = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & sSuffisso & sAnno & StringTable.GetString2(90252)
                                        qOrigine = BatchRunner.TryOpenUniqueFile(nomeDbGruppo, StringTable.GetString2(70), StringTable.GetString2(1222696))
                                        If qOrigine = 0 Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            frmProgBar.Close()
                                            MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & nomeDbGruppo, vbExclamation, StringTable.GetString2(1720))
                                            Return nRisultato
                                        End If
                                        ' Both areas are put in their first-tag order, which the
                                        ' destination seek on the source record's key relies on.
                                        Apollo.ApolloAPI.sx_Select(qDestinazione)
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                        Apollo.ApolloAPI.sx_Select(qOrigine)
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                        Apollo.ApolloAPI.sx_GoTop()
                                        Do
                                            Apollo.ApolloAPI.sx_Select(qOrigine)
                                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                            ' sDataRiga uses the same separated layout as
                                            ' dateFrom: positions 1-2, 4-5 and 7-10.
                                            sDataRiga = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29676)))
                                            sChiave = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                                            gDoc = CStr(Val(Mid(sDataRiga, 1, 2)))
                                            mDoc = CStr(Val(Mid(sDataRiga, 4, 2)))
                                            aDoc = CStr(Val(Mid(sDataRiga, 7, 4)))
                                            nEsito = 0
                                            Calculations.DateChecks.IsDatePartsInRange(nEsito, CInt(aDoc), CInt(mDoc), CInt(gDoc), CInt(aDal), CInt(mDal), CInt(gDal), CInt(aAl), CInt(mAl), CInt(gAl))
                                            Apollo.ApolloAPI.sx_Select(qDestinazione)
                                            ' A key already present in the destination cancels the
                                            ' copy, even inside the date range. A record copied
                                            ' from an earlier cell is therefore never duplicated.
                                            If Apollo.ApolloAPI.sx_Seek(sChiave) <> 0 Then nEsito = 0
                                            If nEsito = 1 Then
                                                ' All seven codes are read and translated before the
                                                ' copy, because each TranslateCode call leaves the
                                                ' mapping table selected. The raw record is then
                                                ' appended to the destination, one field is set to
                                                ' string 94598, and the seven code fields are
                                                ' overwritten with their translations.
                                                Apollo.ApolloAPI.sx_Select(qOrigine)
                                                sOrig1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29648))
                                                sOrig2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(90428))
                                                sOrig3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113844)).Trim()
                                                sOrig4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113868)).Trim()
                                                sOrig5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113892)).Trim()
                                                sOrig6 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113916)).Trim()
                                                sOrig7 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(113940)).Trim()
                                                sNuovo1 = TranslateCode(sOrig1)
                                                sNuovo2 = TranslateCode(sOrig2)
                                                sNuovo3 = TranslateCode(sOrig3)
                                                sNuovo4 = TranslateCode(sOrig4)
                                                sNuovo5 = TranslateCode(sOrig5)
                                                sNuovo6 = TranslateCode(sOrig6)
                                                sNuovo7 = TranslateCode(sOrig7)
                                                Apollo.ApolloAPI.sx_Select(qOrigine)
                                                Apollo.ApolloAPI.sx_GetRecord(bRecord)
                                                Apollo.ApolloAPI.sx_Select(qDestinazione)
                                                Apollo.ApolloAPI.sx_AppendBlank()
                                                Apollo.ApolloAPI.sx_PutRecord(bRecord)
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29648), 1024, ByteConverter.ToDefaultBytes(sNuovo1))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(90428), 1024, ByteConverter.ToDefaultBytes(sNuovo2))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113844), 1024, ByteConverter.ToDefaultBytes(sNuovo3))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113868), 1024, ByteConverter.ToDefaultBytes(sNuovo4))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113892), 1024, ByteConverter.ToDefaultBytes(sNuovo5))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113916), 1024, ByteConverter.ToDefaultBytes(sNuovo6))
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113940), 1024, ByteConverter.ToDefaultBytes(sNuovo7))
                                                Apollo.ApolloAPI.sx_Commit()
                                                tablesCopied = tablesCopied + 1
                                            End If
                                            Apollo.ApolloAPI.sx_Select(qOrigine)
                                            Apollo.ApolloAPI.sx_Skip(1)
                                        Loop
                                        Apollo.ApolloAPI.sx_Select(qOrigine)
                                        Apollo.ApolloAPI.sx_Close()
                                        Apollo.ApolloAPI.sx_Select(qDestinazione)
                                        Apollo.ApolloAPI.sx_Close()
                                    End If
                                Next
                                ' With the groups done, every non-blank code in the tertiary
                                ' table's field string 1222706 is passed through TranslateCode and
                                ' written back. The same is then done for field string 31566 of
                                ' ThirdCursor2. Unlike the passes above, these two walk the whole
                                ' table.
                                BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
                                Apollo.ApolloAPI.sx_GoTop()
                                Do
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                    sCodice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(1222706)).Trim()
                                    If sCodice <> "" Then
                                        sCodiceNuovo = TranslateCode(sCodice)
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(1222706), 1024, ByteConverter.ToDefaultBytes(sCodiceNuovo))
                                        Apollo.ApolloAPI.sx_Commit()
                                    End If
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    Apollo.ApolloAPI.sx_Skip(1)
                                Loop
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                Apollo.ApolloAPI.sx_Close()
                                BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                                Apollo.ApolloAPI.sx_GoTop()
                                Do
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                    sCodice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31566)).Trim()
                                    If sCodice <> "" Then
                                        sCodiceNuovo = TranslateCode(sCodice)
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31566), 1024, ByteConverter.ToDefaultBytes(sCodiceNuovo))
                                        Apollo.ApolloAPI.sx_Commit()
                                    End If
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                    Apollo.ApolloAPI.sx_Skip(1)
                                Loop
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                Apollo.ApolloAPI.sx_Close()
                                ' The cell's linked table, named with ButtonNoneText, is copied
                                ' into ReportExtraColumnAFArea. A record whose key is already
                                ' there is left alone; any other record is appended as a raw copy
                                ' with its field string 31342 translated. The key is the trimmed
                                ' code padded to 13 characters followed by the variant, so code
                                ' "X1" and variant "V" seek "X1" plus eleven spaces plus "V".
                                BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
                                sAnno = VB.Right(cDocu, 2)
                                sPercorso = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.ButtonNoneText & sAnno & StringTable.GetString2(90252)
                                qCollegati = BatchRunner.TryOpenUniqueFile(sPercorso, StringTable.GetString2(70), StringTable.GetString2(1222730))
                                If qCollegati = 0 Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    frmProgBar.Close()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & sPercorso, vbExclamation, StringTable.GetString2(1720))
                                    Return nRisultato
                                End If
                                Apollo.ApolloAPI.sx_Select(qCollegati)
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                Apollo.ApolloAPI.sx_GoTop()
                                Do
                                    Apollo.ApolloAPI.sx_Select(qCollegati)
                                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                                    Apollo.ApolloAPI.sx_Select(qCollegati)
                                    sCodiceRiga = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31266)).Trim()
                                    sVariante = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31298))
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                    If Apollo.ApolloAPI.sx_Seek(Mid(sCodiceRiga & Space(13), 1, 13) & sVariante) <> 0 Then
                                    Else
                                        Apollo.ApolloAPI.sx_Select(qCollegati)
                                        sCodice = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31342))
                                        sCodiceNuovo = TranslateCode(sCodice)
                                        Apollo.ApolloAPI.sx_Select(qCollegati)
                                        Apollo.ApolloAPI.sx_GetRecord(bRecord)
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                        Apollo.ApolloAPI.sx_AppendBlank()
                                        Apollo.ApolloAPI.sx_PutRecord(bRecord)
                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31342), 1024, ByteConverter.ToDefaultBytes(sCodiceNuovo))
                                        Apollo.ApolloAPI.sx_Commit()
                                    End If
                                    Apollo.ApolloAPI.sx_Select(qCollegati)
                                    Apollo.ApolloAPI.sx_Skip(1)
                                Loop
                                Apollo.ApolloAPI.sx_Select(qCollegati)
                                Apollo.ApolloAPI.sx_Close()
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                Apollo.ApolloAPI.sx_Close()
                            End If
                        End If
                        ' This cleanup runs for blank cells too. qDocumenti and qRighe are reset
                        ' to 0 afterwards, so a later blank cell skips their close. sx_WorkArea(0)
                        ' on the selected area is tested before each sx_Close.
                        If qDocumenti <> 0 Then
                            Apollo.ApolloAPI.sx_Select(qDocumenti)
                            nArea = Apollo.ApolloAPI.sx_WorkArea(0)
                            If Apollo.ApolloAPI.sx_WorkArea(0) <> 0 Then Apollo.ApolloAPI.sx_Close()
                        End If
                        qDocumenti = 0
                        If qRighe <> 0 Then
                            Apollo.ApolloAPI.sx_Select(qRighe)
                            nArea = Apollo.ApolloAPI.sx_WorkArea(0)
                            If Apollo.ApolloAPI.sx_WorkArea(0) <> 0 Then Apollo.ApolloAPI.sx_Close()
                        End If
                        qRighe = 0
                        ' The cell's nine register areas are closed before the next cell opens its
                        ' own set.
                        For nT = 1 To 9
                            If aAree(nT) <> 0 Then
                                Apollo.ApolloAPI.sx_Select(aAree(nT))
                                Apollo.ApolloAPI.sx_Close()
                            End If
                        Next
                    Next
                Next
            End With
            ' After the last cell, everything is closed and the license routine runs once more, as
            ' it did at the start. The count of renumbered documents is returned.
            frmProgBar.Close()
            Apollo.ApolloAPI.sx_CloseAll()
            Connections.LicenseVerifier.RunProcess("", False, False, False)
            nRisultato = nRinumerati
            Return nRisultato
        End Function

        ''' <summary>
        ''' Maps one code through the old-to-new pairs in ReportExtraColumnCArea. A blank or
        ''' all-space code returns an empty string. A found code returns the stored new code padded
        ''' or cut to exactly seven characters, so "XYZ12" comes back as "XYZ12" plus two spaces. An
        ''' unknown code returns its trimmed input without padding.
        ''' </summary>
        Private Function TranslateCode(sCodice As String) As String
            sCodice = Trim(sCodice)
            If sCodice = "" Then
                Return sCodice
            Else
                ' The seek uses whatever order ReportExtraColumnCArea has current, so that table must be open
                ' and ordered by the old code. The call also leaves ReportExtraColumnCArea selected, which is
                ' why every caller selects its own area again before its next sx_ call.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnCArea)
                If Apollo.ApolloAPI.sx_Seek(sCodice) <> 0 Then
                    Return Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(1222582)) & Space(7), 1, 7)
                Else
                    Return sCodice
                End If
            End If
        End Function

        ''' <summary>
        ''' Adds entries from each archive's list table to the shared list table at
        ''' ReportDateColumnArea. The shared table's entries are loaded once into aElenco. For each
        ''' non-blank archive entry not among them, the archive's raw record is written into the
        ''' first record with a blank entry field, searching at most 39 records from record 40.
        ''' Returns False after a message when an archive table cannot be opened, and True after all
        ''' cells.
        ''' </summary>
        Private Function MergeListEntries(qTrasf As UC_FLEXGRID.UC_DataGridView) As Boolean
            Dim sOrdine As String = Nothing
            Dim OldPercCompl As Integer = 0
            Dim PercCompl As Integer = 0
            Dim bEsito As Boolean = False
            Dim nRecord As Integer
            Dim sVoce As String
            Dim qOrigine As Integer
            Dim nomeDb As String
            Dim sAnno As String
            Dim sNumero As String
            Dim rc As Integer
            Dim cDocu As String
            Dim sProv As String
            Dim Prg As Integer
            Dim nentita As Integer
            Dim aElenco(100, 2) As String
            Dim nVoci As Integer
            Dim nI As Short
            Dim bRecord(15000) As Byte
            ' The shared list table is read before the loop. aElenco is filled from index 1 upward
            ' in its first column only, and nVoci counts the entries loaded.
            BatchRunner.OpenReportDateColumnTable(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_GoTop()
            nVoci = 0
            nI = 1
            Do
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                aElenco(nI, 1) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135564)).Trim()
                Apollo.ApolloAPI.sx_Skip(1)
                nVoci = nVoci + 1
                nI = nI + 1
            Loop
            Dim frmProgBar As New ProgressForm
            Dim bTrovato As Boolean
            With qTrasf
                nentita = .Cols * 7
                For I As Integer = 0 To .Cols - 1
                    For nRow As Integer = 0 To 7
                        Prg = I * 7 + nRow
                        If Prg > 1 Or Not (PercCompl = OldPercCompl) Then
                            PercCompl = Int((Prg / nentita) * 100)
                            If PercCompl = 0 Then
                                PercCompl = 1
                            End If
                            If PercCompl > 100 Then
                                PercCompl = 100
                            End If
                            If Not (PercCompl = OldPercCompl) Then
                                frmProgBar.ProgressBar.Maximum = 100
                                frmProgBar.ProgressBar.Value = PercCompl
                                frmProgBar.labeltop.Text = StringTable.GetString2(1222742)
                                frmProgBar.labelfondo.Text = Str(Int((frmProgBar.ProgressBar.Value / frmProgBar.ProgressBar.Maximum) * 100)) & StringTable.GetString2(118050)
                                OldPercCompl = PercCompl
                                frmProgBar.Show()
                                frmProgBar.Refresh()
                            End If
                        End If

                        sProv = Trim(.TextMatrix(nRow, I))
                        If sProv <> "" Then
                            cDocu = sProv
                            rc = Len(cDocu)
                            sNumero = Mid(cDocu, 1, rc - 4)
                            sAnno = VB.Right(cDocu, 2)
                            nomeDb = AppState.ClientCode & AppState.ClientRegion & Trim(sNumero) & StringTable.GetString2(313882) & AppState.FormSubheadText & sAnno & StringTable.GetString2(90252)
                            qOrigine = BatchRunner.TryOpenUniqueFile(nomeDb, StringTable.GetString2(70), StringTable.GetString2(1222818))
                            If qOrigine = 0 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & nomeDb, vbExclamation, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_CloseAll()
                                frmProgBar.Close()
                                Return bEsito
                            End If
                            Apollo.ApolloAPI.sx_Select(qOrigine)
                            Apollo.ApolloAPI.sx_GoTop()
                            Do While Not Apollo.ApolloAPI.sx_Eof()
                                Apollo.ApolloAPI.sx_Select(qOrigine)
                                ' Archive entries are compared with the loaded ones as trimmed
                                ' text, so surrounding spaces never make an entry look new.
                                sVoce = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135564)).Trim()
                                bTrovato = False
                                For nI = 1 To nVoci
                                    If aElenco(nI, 1) = sVoce Then
                                        bTrovato = True
                                        Exit For
                                    End If
                                Next
                                If Not bTrovato And Trim(sVoce) <> "" Then
                                    ' sOrdine is still Nothing here, so Val returns 0 and the
                                    ' search for a free slot starts at record 40.
                                    If Val(sOrdine) > 0 Then
                                        nRecord = 1
                                    Else
                                        nRecord = 40
                                    End If
                                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                                    Apollo.ApolloAPI.sx_Go(nRecord)
                                    ' At most 39 records are tried from that start, and the end of
                                    ' the table also stops the search. When no slot is free, the
                                    ' entry is not added.
                                    For nI = 1 To 39
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                                        If Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135564)).Trim() = "" Then
                                            Apollo.ApolloAPI.sx_Select(qOrigine)
                                            Apollo.ApolloAPI.sx_GetRecord(bRecord)
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                                            Apollo.ApolloAPI.sx_CloseIndexes()
                                            Apollo.ApolloAPI.sx_PutRecord(bRecord)
                                            Apollo.ApolloAPI.sx_Commit()
                                            Exit For
                                        End If
                                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                                        Apollo.ApolloAPI.sx_Skip(1)
                                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit For
                                    Next
                                End If
                                Apollo.ApolloAPI.sx_Select(qOrigine)
                                Apollo.ApolloAPI.sx_Skip(1)
                            Loop
                            Apollo.ApolloAPI.sx_Select(qOrigine)
                            Apollo.ApolloAPI.sx_Close()
                        End If
                    Next
                Next
            End With
            Apollo.ApolloAPI.sx_CloseAll()
            frmProgBar.Close()
            bEsito = True
            Return bEsito
        End Function

        ''' <summary>
        ''' Fixed-size byte buffer. VBFixedArray(15000) declares an upper bound of 15000, which is
        ''' 15001 bytes, the same size as the local bRecord buffers. A structure cannot size its
        ''' array where it is declared, so Initialize must run before Data is used; until then Data
        ''' is Nothing.
        ''' </summary>
        Public Structure RecordBuffer
            <VBFixedArray(15000)> Public Data() As Byte

            Public Sub Initialize()
                ReDim Data(15000)
            End Sub
        End Structure

    End Module
End Namespace
