' Imports the rows of the FlexSource grid by resolving each operation cell to a code, then reusing
' a matching code record or numbering and writing a new one in the work areas opened at the start.
' Header texts in flexSourceHeader are matched against StringTable entries to find up to two
' operation/description column pairs, and which pairs are used depends on whether optPrimaNota,
' optFV or optFA is checked. Each data row gets one or two passes. A pass looks the operation up
' through FindMatchingEntry, searches the tertiary area by description, and settles on an existing
' code or a new one built from the three-character Mark. The chosen code is written into extra
' columns appended to FlexSource and added as a row in an ImportErrorsForm grid. Each abort path
' closes all work areas, calls LicenseVerifier.RunProcess with an empty string and leaves the
' function.
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports Data
Imports Connections
Imports SessionState
Imports ApolloFormatting
Imports Formatting
Imports CodeValues

Namespace AccountingImport
    Partial Friend Class ImportForm
        Inherits Form

        ''' <summary>
        ''' Runs the whole import on the calling thread, showing progress through labeltop and
        ''' ProgressBar and calling Refresh between updates. The result is set to True first, and
        ''' only the failed FindMatchingEntry lookup sets it to False before returning.
        ''' </summary>
        Public Function RunImport() As Boolean
            Dim NumCol As Integer
            Dim IdCol As Integer
            Dim DesCol As Integer
            ' ColOp and ColDes hold the first operation/description column pair found in the
            ' header, used on the first pass of each row.
            Dim ColOp As Integer
            Dim ColDes As Integer
            ' LastIDCOL and IDCOLDES hold the second pair, used on the second pass; -1 means that
            ' column was not found.
            Dim LastIDCOL As Integer
            Dim IDCOLDES As Integer
            ' SEPC is a column whose text is appended to the description on the first pass only;
            ' it is set only in the optFV/optFA header mapping.
            Dim SEPC As Integer
            Dim SCOR As Integer
            ' COLSEPGAMMA counts passes, not rows, and drives the progress percentage.
            Dim COLSEPGAMMA As Integer
            Dim TotRighe As Integer
            Dim PercTemp As Integer
            Dim PercOld As Integer
            Dim If1 As Integer
            ' K numbers the pass within the current row: 1 for the first column pair, 2 for the
            ' second.
            Dim K As Integer
            Dim OPERAZIONE As String
            Dim ID As String
            Dim DESCRI As String
            Dim MIS As String
            Dim LetSu As String
            Dim MOVPARZ2 As String
            Dim TipoMovim As String
            Dim TipoFV As String
            ' Mark holds the ID from FindMatchingEntry; when a new code is built it must be
            ' exactly three characters and becomes the code prefix.
            Dim Mark As String
            Dim Su As String
            Dim wProduzione As String
            Dim SOTTOC As String
            Dim wgc As String
            Dim SottoCSuFV As String
            Dim CostrCodKey As String
            Dim wCodP As String
            Dim wsDesc As String
            Dim vb6str As String
            Dim DescEsist As String
            Dim NuovoNum As String
            ' Trovato and TrovatoDESCR together decide which records are written for a pass;
            ' TrovatoDESCR True means a new code was numbered for the tertiary area.
            Dim Trovato As Boolean
            Dim TrovatoDESCR As Boolean
            Dim TORIT As Boolean
            Dim GRUPPO As String
            Dim GR As String
            Dim CA As String
            Dim CLASSE As String
            Dim CO1 As String
            Dim CO2 As String
            Dim LO1 As String
            Dim LO2 As String
            Dim BO As String
            Dim LO As String
            Dim NO As String
            Dim SE As String
            Dim DR As String
            Dim EF As String
            Dim Fi As String
            Dim CM As String
            Dim TI As String
            Dim NA As String
            Dim DH As String
            Dim DS As String
            Dim DB As String
            Dim FL As String
            Dim AP As String
            Dim PR As String
            Dim VO As String
            Dim OG As String
            Dim Opp1 As String
            Dim Opp2 As String
            Dim Opp3 As String
            Dim Opp4 As String
            Dim Al As String
            Dim CT As String
            Dim MSG As String
            Dim MSG2 As String
            Dim OP As String
            Dim DE As String
            Dim TIPO As String
            Dim wGI As String = ""
            Dim SOTTOC2 As String = ""
            Dim LetCod As String = ""
            Dim wsPPerc As String = ""
            Dim wsTipoMarca As String = ""
            Dim CodProd As String = ""
            Dim CodFamig As String = ""
            Dim CodMisMag As String = ""

            ' The result stays True unless a later branch sets it to False.
            RunImport = True

            ' The error form collects one grid row per resolved operation plus two closing rows,
            ' and is shown at the end or by most abort paths.
            Dim FrmErrImport As New MessageLists.ImportErrorsForm

            ' Two columns of width 300 each; ExtendLastCol is turned off so the last column keeps
            ' that width.
            FrmErrImport.FlexGrid.Cols = 2

            FrmErrImport.FlexGrid.ColWidth(0) = 300
            FrmErrImport.FlexGrid.ColWidth(1) = 300

            FrmErrImport.FlexGrid.ExtendLastCol = False
            DirectCast(FrmErrImport, Form).Text = StringTable.GetString2(189472)

            ' -1 is the "no column" marker that the pass logic tests, both to skip reading a cell
            ' and to end a row after the first pass.
            IdCol = -1

            LastIDCOL = -1

            CheckIndexTags()

            ' Every exit path below, normal or early, later calls RunProcess again with an empty
            ' string after sx_CloseAll.
            LicenseVerifier.RunProcess(AppState.ReportTargetText, True, False, False)

            ' These calls are made before any sx_Select below, so the BatchRunner area values used
            ' later refer to tables opened here.
            BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
            BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
            BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)

            ' Slots 0 to 50 of _columnIndexes are reset so that any header not found in this run
            ' reads as -1, not as a column from an earlier import.
            For SCOR = 0 To 50 ' svuoto Cols

                _columnIndexes(SCOR) = -1

            Next

            ' Stays -1 when only optPrimaNota is checked, which disables the extra text appended
            ' to the description.
            SEPC = -1

            With flexSourceHeader

                ' Every header cell of row 0 is compared. The local column variables are reloaded
                ' from _columnIndexes after each cell, so once the loop ends they reflect the
                ' whole header, and if the same header text appears twice the rightmost column
                ' wins.
                For NumCol = 0 To .Cols - 1 ' cerco di riconoscere le colonne

                    SCOR = 0
                    ' In this mode the pairs come from slots 4/5 (first pass) and 11/12 (second
                    ' pass).
                    If optPrimaNota.Checked Then
                        Select Case .TextMatrix(0, NumCol)
                            Case StringTable.GetString2(576574)
                                _columnIndexes(4) = CShort(NumCol)
                            Case StringTable.GetString2(576644)
                                _columnIndexes(5) = CShort(NumCol)
                            Case StringTable.GetString2(576726)
                                _columnIndexes(11) = CShort(NumCol)
                            Case StringTable.GetString2(576770)
                                _columnIndexes(12) = CShort(NumCol)
                        End Select
                        ColOp = _columnIndexes(4)
                        ColDes = _columnIndexes(5)
                        LastIDCOL = _columnIndexes(11)
                        IDCOLDES = _columnIndexes(12)
                    End If

                    ' In this mode the pairs come from slots 3/4 and 17/18, and slot 16 supplies
                    ' SEPC.
                    If optFV.Checked Or optFA.Checked Then
                        Select Case .TextMatrix(0, NumCol)
                            Case StringTable.GetString2(582816)
                                _columnIndexes(3) = CShort(NumCol)
                            Case StringTable.GetString2(582848)
                                _columnIndexes(4) = CShort(NumCol)
                            Case StringTable.GetString2(586574)
                                _columnIndexes(16) = CShort(NumCol)
                            Case StringTable.GetString2(582920)
                                _columnIndexes(17) = CShort(NumCol)
                            Case StringTable.GetString2(582964)
                                _columnIndexes(18) = CShort(NumCol)
                        End Select
                        ColOp = _columnIndexes(3)
                        ColDes = _columnIndexes(4)
                        SEPC = _columnIndexes(16)
                        LastIDCOL = _columnIndexes(17)
                        IDCOLDES = _columnIndexes(18)
                    End If

                Next

            End With

            With FlexSource

                ' One extra column is always appended, or two in any of the three modes, to
                ' receive the resolved codes. For example, a 10-column grid becomes 12 columns;
                ' pass 1 writes column 11 and pass 2 writes column 10.
                NumCol = .Cols

                .Cols = NumCol + 1

                If optFA.Checked Or optFV.Checked Or optPrimaNota.Checked Then
                    .Cols = NumCol + 2
                End If

                ' The label is built from the bar's value before it is reset to 1.
                labeltop.Text = StringTable.GetString2(130008) & Str(Int(((ProgressBar.Value / ProgressBar.Maximum) * 100))) & StringTable.GetString2(118050)

                ProgressBar.Value = 1

                COLSEPGAMMA = 1

                ' The divisor for the percentage is one less than the row count, while the loop
                ' covers every row from index 0.
                TotRighe = .RowCount - 1

                PercTemp = 0
                PercOld = 0

                For If1 = 0 To (.RowCount - 1)

                    Su = ""

                    ' The first row skips the update because COLSEPGAMMA is 1 and both percentages
                    ' are 0. Afterwards the bar and label are refreshed only when the integer
                    ' percentage changes. Example: TotRighe 199 and COLSEPGAMMA 50 give Int(25.1)
                    ' = 25.
                    If COLSEPGAMMA > 1 Or PercOld <> PercTemp Then

                        PercTemp = CInt(Int(((COLSEPGAMMA / TotRighe) * 100)))

                        ' Clamping is needed because COLSEPGAMMA counts up to two passes per row
                        ' and can exceed TotRighe. Example: TotRighe 99 and 150 passes give 151,
                        ' stored as 100.
                        If PercTemp = 0 Then PercTemp = 1
                        If PercTemp > 100 Then PercTemp = 100

                        If PercTemp <> PercOld Then

                            ProgressBar.Maximum = 100
                            ProgressBar.Value = PercTemp

                            labeltop.Text = StringTable.GetString2(130072) & Str(Int(((ProgressBar.Value / ProgressBar.Maximum) * 100))) & StringTable.GetString2(118050)
                            PercOld = PercTemp
                            Refresh()

                        End If

                    End If

                    K = 0

                    ' At most two passes per row: the loop leaves after pass 2, or after pass 1
                    ' when no second operation column exists.
                    Do

                        K = K + 1

                        ID = ""

                        DESCRI = ""

                        MIS = ""

                        OPERAZIONE = ""

                        ' Pass 2 switches to the second column pair and ends the row at once when
                        ' that operation column was not found.
                        If K > 1 Then
                            IdCol = LastIDCOL
                            DesCol = IDCOLDES
                            If IdCol = -1 Then
                                Exit Do
                            End If
                        Else
                            IdCol = ColOp
                            DesCol = ColDes
                        End If
                        If IdCol > -1 Then
                            ' The operation is trimmed and upper-cased before the lookup and is
                            ' written back into the grid in that form.
                            OPERAZIONE = UCase(Trim(.TextMatrix(If1, IdCol)))
                        End If

                        ' A blank operation cell skips all lookups and writes, but the pass still
                        ' advances COLSEPGAMMA and the exit checks at the end of the loop.
                        If OPERAZIONE <> "" Then

                            ' ID, DESCRI and MIS are read after this call; an empty ID aborts the
                            ' import.
                            FindMatchingEntry(OPERAZIONE, ID, DESCRI, MIS)

                            LetSu = DESCRI

                            ' This abort names the operation and the row index, and it does not
                            ' show the error form.
                            If ID = "" Then

                                ApolloAPI.sx_CloseAll()
                                LicenseVerifier.RunProcess("", True, False, False)
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(586642) & OPERAZIONE & StringTable.GetString2(586694) & CStr(If1) & StringTable.GetString2(586788), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                                RunImport = False
                                Exit Function

                            End If

                            .TextMatrix(If1, IdCol) = OPERAZIONE

                            ' MOVPARZ2 becomes the description used for every search and write
                            ' below. It is the description cell when one exists, otherwise the
                            ' operation followed by StringTable entry 586842.
                            If DesCol > -1 Then

                                MOVPARZ2 = UCase(Trim(.TextMatrix(If1, DesCol)))

                                ' The SEPC text is joined with separator entry 480, and only on
                                ' the first pass, because IdCol equals ColOp only then.
                                If SEPC > -1 And IdCol = ColOp Then
                                    MOVPARZ2 = MOVPARZ2 & StringTable.GetString2(480) & UCase(Trim(.TextMatrix(If1, SEPC)))
                                End If

                            Else

                                MOVPARZ2 = UCase(Trim(OPERAZIONE)) & StringTable.GetString2(586842)
                                If SEPC > -1 And IdCol = ColOp Then
                                    MOVPARZ2 = MOVPARZ2 & StringTable.GetString2(480) & UCase(Trim(.TextMatrix(If1, SEPC)))
                                End If

                            End If

                            ' TipoMovim defaults to entry 46 and is chosen from the first
                            ' character of ID. For example, an ID whose first character equals
                            ' entry 16802 gives entry 94.
                            TipoMovim = StringTable.GetString2(46)

                            Select Case Mid(ID, 1, 1)
                                Case StringTable.GetString2(16796)
                                    TipoMovim = StringTable.GetString2(46)
                                Case StringTable.GetString2(16802)
                                    TipoMovim = StringTable.GetString2(94)
                                Case StringTable.GetString2(46092)
                                    TipoMovim = StringTable.GetString2(58)
                                Case StringTable.GetString2(44972)
                                    TipoMovim = StringTable.GetString2(100)
                            End Select

                            ' DESCRI from the lookup becomes TipoFV, which selects the special
                            ' handling below; Mark keeps the ID for the prefix checks.
                            TipoFV = DESCRI
                            Mark = ID
                            TORIT = False

                            ' In Visual Basic And binds tighter than Or, so this aborts when
                            ' TipoMovim is empty or differs from all four accepted entries.
                            If TipoMovim = "" Or TipoMovim <> StringTable.GetString2(46) And TipoMovim <> StringTable.GetString2(94) And TipoMovim <> StringTable.GetString2(100) And TipoMovim <> StringTable.GetString2(58) Then
                                ApolloAPI.sx_CloseAll()
                                LicenseVerifier.RunProcess("", True, False, False)
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(130124) & TipoMovim & StringTable.GetString2(130168) & MOVPARZ2 & StringTable.GetString2(130200), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                                FrmErrImport.ShowDialog()
                                Exit Function
                            End If

                            ' TipoFV and TipoMovim must agree: TipoFV entry 58 requires TipoMovim
                            ' entry 46, and the next check pairs entry 330 with entry 94.
                            If TipoFV = StringTable.GetString2(58) And TipoMovim <> StringTable.GetString2(46) Then
                                ApolloAPI.sx_CloseAll()
                                LicenseVerifier.RunProcess("", True, False, False)
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & MOVPARZ2 & StringTable.GetString2(151080), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(130582), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                                FrmErrImport.Show()
                                Exit Function
                            End If

                            If TipoFV = StringTable.GetString2(330) And TipoMovim <> StringTable.GetString2(94) Then
                                ApolloAPI.sx_CloseAll()
                                LicenseVerifier.RunProcess("", True, False, False)
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & MOVPARZ2 & StringTable.GetString2(151174), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(130582), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                                FrmErrImport.ShowDialog()
                                Exit Function
                            End If

                            ' TORIT marks the two TipoFV values that also get a record in the
                            ' primary area and whose Su field is forced to TipoFV.
                            If TipoFV = StringTable.GetString2(58) Or TipoFV = StringTable.GetString2(330) Then TORIT = True

                            Trovato = False

                            wProduzione = ""
                            SOTTOC = ""

                            If Trim(SOTTOC) <> "" And (TipoFV <> StringTable.GetString2(58) And TipoFV <> StringTable.GetString2(330)) Then
                                ApolloAPI.sx_CloseAll()
                                LicenseVerifier.RunProcess("", True, False, False)
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(151036) & MOVPARZ2 & StringTable.GetString2(586210) & MIS & StringTable.GetString2(586300), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(130582), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                                FrmErrImport.ShowDialog()
                                Exit Function
                            End If

                            If Trim(SOTTOC) <> "" And (TipoFV = StringTable.GetString2(58) Or TipoFV = StringTable.GetString2(330)) Then

                                If TipoFV = StringTable.GetString2(58) Then
                                    SottoCSuFV = StringTable.GetString2(16796)
                                Else
                                    SottoCSuFV = StringTable.GetString2(16802)
                                End If

                                CostrCodKey = SottoCSuFV & SOTTOC

                                ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                                If ApolloAPI.sx_Seek(CostrCodKey) <> 0 Then
                                    wProduzione = ApolloAPI.sx_GetString(StringTable.GetString2(103644)).Trim
                                    wCodP = Mid(wProduzione, 1, 3)
                                    wsDesc = ApolloAPI.sx_GetString(StringTable.GetString2(31548)).Trim

                                    If Mid(wsDesc & Space(50), 1, 50) <> Mid(MOVPARZ2 & Space(50), 1, 50) And Mark <> wCodP Then
                                        If TipoFV = StringTable.GetString2(58) Then
                                            vb6str = StringTable.GetString2(130724)
                                        Else
                                            vb6str = StringTable.GetString2(122776)
                                        End If
                                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(130742) & vb6str & StringTable.GetString2(1866) & MOVPARZ2 & StringTable.GetString2(130752) & wsDesc & StringTable.GetString2(130886), MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                                            Trovato = True
                                        Else
                                            Trovato = False
                                        End If
                                    Else
                                        Trovato = True
                                    End If
                                Else
                                    wProduzione = ""
                                End If
                            End If

                            If wProduzione <> "" Then

                                TrovatoDESCR = True
                                CodProd = wProduzione
                                CodFamig = ""
                                CodMisMag = ""
                                wsTipoMarca = ""
                                wsPPerc = ""

                                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                If ApolloAPI.sx_Seek(CodProd) = 0 Then

                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(131008) & CodProd & StringTable.GetString2(131100), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))

                                Else

                                    CodFamig = ApolloAPI.sx_GetString(StringTable.GetString2(131136)).Trim

                                    CodMisMag = ApolloAPI.sx_GetString(StringTable.GetString2(131148)).Trim

                                    wsTipoMarca = ApolloAPI.sx_GetString(StringTable.GetString2(151282)).Trim

                                    wsPPerc = ApolloAPI.sx_GetString(StringTable.GetString2(151304)).Trim

                                End If

                                ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                If ApolloAPI.sx_Seek(CodProd) = 0 Then

                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(131008) & CodProd & StringTable.GetString2(131160), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))

                                End If

                            Else

                                ' Description search: both flags start False, and TrovatoDESCR
                                ' becomes True only when no reusable record is found.
                                TrovatoDESCR = False
                                Trovato = False

                                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                ' The seek key is MOVPARZ2 cut or padded to exactly 45 characters.
                                ' For example, "ABC" becomes "ABC" followed by 42 spaces, so short
                                ' and long descriptions both form a full-width key.
                                If ApolloAPI.sx_Seek(Mid(MOVPARZ2 & Space(45), 1, 45)) <> 0 Then

                                    ' Walks records in description order from the seek position,
                                    ' stopping at the first reusable record, the first record
                                    ' whose description differs from MOVPARZ2, or end of file.
                                    Do

                                        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                                        CodProd = ApolloAPI.sx_GetString(StringTable.GetString2(127532)).Trim

                                        wsDesc = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(44606))).Trim

                                        Su = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(127542))).Trim

                                        ' The first three characters of an existing code are its
                                        ' prefix, compared with Mark to confirm that the record
                                        ' belongs to the same ID.
                                        LetCod = Mid(CodProd, 1, 3)

                                        ' Both sides are padded to 50 characters and cut there, so
                                        ' the test compares only the first 50 characters. A
                                        ' 60-character MOVPARZ2 matches a stored description that
                                        ' agrees in its first 50.
                                        If Mid(wsDesc & Space(50), 1, 50) = Mid(MOVPARZ2 & Space(50), 1, 50) And Mark = LetCod Then

                                            ' Read as (TipoFV and Su both entry 58) or (both entry
                                            ' 330), since And binds tighter than Or.
                                            If TipoFV = StringTable.GetString2(58) And Su = StringTable.GetString2(58) Or TipoFV = StringTable.GetString2(330) And Su = StringTable.GetString2(330) Then

                                                SOTTOC = Space(16)
                                                SOTTOC2 = Space(13)

                                                ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                                If ApolloAPI.sx_Seek(CodProd) <> 0 Then

                                                    wGI = ApolloAPI.sx_GetString(StringTable.GetString2(131222)).Trim
                                                    wgc = ApolloAPI.sx_GetString(StringTable.GetString2(131230)).Trim

                                                    If Trim(SOTTOC2) <> "" And wGI <> "" Then
                                                        If Trim(SOTTOC2) <> wGI Then

                                                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(131238) & CodProd & StringTable.GetString2(480) & wsDesc & StringTable.GetString2(131368) & wGI & StringTable.GetString2(586426) & Space(7) & StringTable.GetString2(480) & MOVPARZ2 & StringTable.GetString2(131368) & SOTTOC2 & StringTable.GetString2(131434), MsgBoxStyle.YesNo + MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                                                ApolloAPI.sx_CloseAll()
                                                                LicenseVerifier.RunProcess("", True, False, False)
                                                                FrmErrImport.ShowDialog()
                                                                Exit Function
                                                            End If

                                                        End If
                                                    End If

                                                    If Trim(SOTTOC) <> "" And wgc <> "" Then
                                                        If Trim(SOTTOC) <> wgc Then

                                                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(586894) & CodProd & StringTable.GetString2(480) & wsDesc & StringTable.GetString2(587030) & wgc & StringTable.GetString2(131388) & Space(7) & StringTable.GetString2(480) & MOVPARZ2 & StringTable.GetString2(587030) & SOTTOC & StringTable.GetString2(131434), MsgBoxStyle.YesNo + MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                                                ApolloAPI.sx_CloseAll()
                                                                LicenseVerifier.RunProcess("", True, False, False)
                                                                FrmErrImport.ShowDialog()
                                                                Exit Function
                                                            End If

                                                        End If
                                                    End If

                                                End If

                                                ' The existing code is reused: TrovatoDESCR stays
                                                ' False and Trovato is False on this path, so no
                                                ' tertiary or primary record is written for this
                                                ' pass.
                                                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                                                TrovatoDESCR = False

                                                Exit Do

                                            End If

                                            ' For TipoFV values other than the two special ones, a
                                            ' description and prefix match alone is enough to
                                            ' reuse the record.
                                            If TipoFV <> StringTable.GetString2(330) And TipoFV <> StringTable.GetString2(58) Then
                                                TrovatoDESCR = False
                                                Exit Do
                                            End If

                                        End If

                                        ' Leaving the run of equal descriptions means no reusable
                                        ' record exists, so a new code is required.
                                        If wsDesc <> MOVPARZ2 Then
                                            TrovatoDESCR = True
                                            Exit Do
                                        End If

                                        ApolloAPI.sx_Skip(1)

                                        ' Reaching end of file without a reusable record also
                                        ' requires a new code.
                                        If ApolloAPI.sx_Eof() <> 0 Then
                                            TrovatoDESCR = True
                                            Exit Do
                                        End If

                                    Loop

                                Else

                                    ' No record starts with this description key, so a new code is
                                    ' required.
                                    TrovatoDESCR = True

                                End If

                                If TrovatoDESCR Then

                                    ' A new code needs a three-character Mark because the number
                                    ' occupies characters 4 to 7 of the code.
                                    If Mark <> "" And Len(Mark) = 3 Then

                                        ' The Mark record is sought in this area under whatever
                                        ' order is current there; no SetOrder is issued first.
                                        ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                                        If ApolloAPI.sx_Seek(Mark) <> 0 Then
                                            ' The values read from the Mark record are copied onto
                                            ' the new tertiary record, and LetSu is replaced by
                                            ' that record's value.
                                            CodFamig = ApolloAPI.sx_GetString(StringTable.GetString2(131688)).Trim
                                            CodMisMag = ApolloAPI.sx_GetString(StringTable.GetString2(131700)).Trim
                                            wsTipoMarca = ApolloAPI.sx_GetString(StringTable.GetString2(151282)).Trim
                                            wsPPerc = ApolloAPI.sx_GetString(StringTable.GetString2(151304)).Trim
                                            LetSu = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(586474))).Trim

                                            ' Numbering starts from Mark followed by entry 131712.
                                            CodProd = Mark & StringTable.GetString2(131712)

                                            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                                            Do

                                                If (Not ApolloAPI.sx_Seek(CodProd)) <> 0 Then
                                                    ApolloAPI.sx_AppendBlank()
                                                    ApolloAPI.sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(CodProd))
                                                    Exit Do
                                                End If

                                                ' When the seek lands on an existing record with
                                                ' this code, a description equal to entry 127722
                                                ' means the record can be taken over; otherwise the
                                                ' number is advanced.
                                                DescEsist = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).Trim

                                                If DescEsist = StringTable.GetString2(127722) Then
                                                    Exit Do
                                                End If

                                                ' Only characters 4 to 7 of the code, the part after
                                                ' the three-character Mark, are passed to
                                                ' IncrementNumber; the new code is Mark plus the
                                                ' result.
                                                NuovoNum = AmountFormatter.IncrementNumber(Mid(CodProd, 4, 4), False)

                                                ' A result whose value is -1 is treated as numbering
                                                ' failure, which aborts the import and shows the
                                                ' error form.
                                                If Val(NuovoNum) = -1 Then
                                                    ApolloAPI.sx_CloseAll()
                                                    LicenseVerifier.RunProcess("", True, False, False)
                                                    FrmErrImport.ShowDialog()
                                                    Exit Function
                                                End If

                                                CodProd = Mark & NuovoNum

                                            Loop

                                        Else

                                            ' The Mark record must exist, because the new code
                                            ' takes its field values from it.
                                            ApolloAPI.sx_CloseAll()
                                            LicenseVerifier.RunProcess("", True, False, False)
                                            MsgBoxOverrides.MsgBox(StringTable.GetString2(131724) & Mark & StringTable.GetString2(131766), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                                            FrmErrImport.ShowDialog()
                                            Exit Function

                                        End If

                                    Else

                                        ' A Mark that is empty or not three characters cannot
                                        ' prefix a new code, so the import stops.
                                        ApolloAPI.sx_CloseAll()
                                        LicenseVerifier.RunProcess("", True, False, False)
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(131890) & MOVPARZ2 & StringTable.GetString2(131986), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, StringTable.GetString2(1720))
                                        FrmErrImport.ShowDialog()
                                        Exit Function

                                    End If

                                End If

                            End If

                            ' The tertiary area is reselected so that the following writes go to
                            ' its current record, the one appended or positioned in the numbering
                            ' loop.
                            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                            ' Each resolved pass adds one grid row with the code, TipoMovim,
                            ' TipoFV and Su joined by separator entry 480, then entry 11550 and
                            ' the description.
                            FrmErrImport.AddGridRow(CodProd & StringTable.GetString2(480) & TipoMovim & StringTable.GetString2(480) & TipoFV & StringTable.GetString2(480) & Su & StringTable.GetString2(11550) & MOVPARZ2, "", False)

                            ' .Cols - K puts pass 1 in the last column and pass 2 in the one
                            ' before it.
                            .TextMatrix(If1, .Cols - K) = CodProd

                            ' Only a newly numbered code gets its tertiary fields written. Numeric
                            ' fields are zeroed and text fields take the upper-cased description
                            ' and the values copied from the Mark record.
                            If TrovatoDESCR Then

                                ApolloAPI.sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(UCase(MOVPARZ2)))
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(127554), 0)
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(127564), 0)
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                                ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(LetSu))

                                ' For TORIT rows the Su field is overwritten with TipoFV itself,
                                ' replacing the LetSu value just written.
                                If TORIT Then
                                    If TipoFV = StringTable.GetString2(58) Then
                                        ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(58)))
                                    Else
                                        ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(330)))
                                    End If
                                End If

                                ApolloAPI.sx_PutDouble(StringTable.GetString2(127594), 0)
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(127614), 0)

                                ApolloAPI.sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(CodFamig))
                                ApolloAPI.sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(CodMisMag))
                                ApolloAPI.sx_Replace(StringTable.GetString2(151282), 1024, ByteConverter.ToDefaultBytes(wsTipoMarca))
                                ApolloAPI.sx_Replace(StringTable.GetString2(151304), 1024, ByteConverter.ToDefaultBytes(wsPPerc))

                                ApolloAPI.sx_PutDouble(StringTable.GetString2(132046), 0)
                                ApolloAPI.sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(""))

                                ' Commit stores the tertiary record before the primary area is
                                ' selected for the optional second write.
                                ApolloAPI.sx_Commit()

                            End If

                            ' On the description-search path Trovato stays False, so this block
                            ' runs when a new code was numbered for a TORIT row. The locals are
                            ' reset first so that the primary record gets the code, the
                            ' description, TIPO entry 16796 and blanks elsewhere.
                            If TORIT And (Trovato Or TrovatoDESCR) Then

                                SOTTOC2 = ""
                                GRUPPO = ""
                                GR = ""
                                CA = ""
                                CLASSE = ""
                                SOTTOC = ""
                                CO1 = ""
                                CO2 = ""
                                LO1 = ""
                                LO2 = ""
                                BO = ""
                                LO = ""
                                NO = ""
                                SE = ""
                                DR = ""
                                EF = ""
                                Fi = ""
                                CM = ""
                                TI = ""
                                NA = ""
                                DH = ""
                                DS = ""
                                DB = ""
                                FL = ""
                                AP = ""
                                PR = ""
                                VO = ""
                                OG = ""
                                Opp1 = ""
                                Opp2 = ""
                                Opp3 = ""
                                Opp4 = ""
                                Al = ""
                                CT = ""
                                MSG = ""
                                MSG2 = ""
                                OP = ""
                                DE = ""
                                TIPO = StringTable.GetString2(16796)

                                ' An existing primary record with this code is updated in place;
                                ' otherwise a blank record is appended to hold it.
                                ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                If ApolloAPI.sx_Seek(CodProd) = 0 Then
                                    ApolloAPI.sx_AppendBlank()
                                End If

                                ApolloAPI.sx_Replace(StringTable.GetString2(103644), 1024, ByteConverter.ToDefaultBytes(CodProd))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31548), 1024, ByteConverter.ToDefaultBytes(MOVPARZ2))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31592), 1024, ByteConverter.ToDefaultBytes(SOTTOC2))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31608), 1024, ByteConverter.ToDefaultBytes(GRUPPO))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31624), 1024, ByteConverter.ToDefaultBytes(GR))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31632), 1024, ByteConverter.ToDefaultBytes(CA))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31616), 1024, ByteConverter.ToDefaultBytes(CLASSE))
                                ApolloAPI.sx_Replace(StringTable.GetString2(94174), 1024, ByteConverter.ToDefaultBytes(TIPO))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31600), 1024, ByteConverter.ToDefaultBytes(SOTTOC))
                                ApolloAPI.sx_Replace(StringTable.GetString2(94182), 1024, ByteConverter.ToDefaultBytes(UCase(CO1)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31566), 1024, ByteConverter.ToDefaultBytes(CO2))
                                ApolloAPI.sx_Replace(StringTable.GetString2(31582), 1024, ByteConverter.ToDefaultBytes(UCase(LO1)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132088), 1024, ByteConverter.ToDefaultBytes(UCase(LO2)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132102), 1024, ByteConverter.ToDefaultBytes(UCase(BO)))
                                ' The field under entry 132118 is written only when LO is
                                ' non-blank, so an existing value in an updated record is left as
                                ' it is.
                                If LO.Trim <> "" Then
                                    ApolloAPI.sx_Replace(StringTable.GetString2(132118), 1024, ByteConverter.ToDefaultBytes(LO))
                                End If
                                ApolloAPI.sx_Replace(StringTable.GetString2(132132), 1024, ByteConverter.ToDefaultBytes(NO))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132142), 1024, ByteConverter.ToDefaultBytes(SE))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132162), 1024, ByteConverter.ToDefaultBytes(DR))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132184), 1024, ByteConverter.ToDefaultBytes(EF))
                                ' Fi goes through DataHelper.EncodeField before conversion, unlike
                                ' the other text fields, which are converted directly.
                                ApolloAPI.sx_Replace(StringTable.GetString2(9258), 1024, ByteConverter.ToDefaultBytes(DataHelper.EncodeField(Fi)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(85588), 1024, ByteConverter.ToDefaultBytes(CM))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132194), 1024, ByteConverter.ToDefaultBytes(TI))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132216), 1024, ByteConverter.ToDefaultBytes(NA))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132238), 1024, ByteConverter.ToDefaultBytes(DH))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132260), 1024, ByteConverter.ToDefaultBytes(DS))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132282), 1024, ByteConverter.ToDefaultBytes(DB))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132296), 1024, ByteConverter.ToDefaultBytes(FL))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132310), 1024, ByteConverter.ToDefaultBytes(AP))
                                ApolloAPI.sx_Replace(StringTable.GetString2(132324), 1024, ByteConverter.ToDefaultBytes(PR))
                                ApolloAPI.sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(""))
                                ApolloAPI.sx_Replace(StringTable.GetString2(94300), 1024, ByteConverter.ToDefaultBytes(VO))
                                ApolloAPI.sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(OG))
                                ApolloAPI.sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(Opp1))
                                ApolloAPI.sx_Replace(StringTable.GetString2(94042), 1024, ByteConverter.ToDefaultBytes(Opp2))
                                ApolloAPI.sx_Replace(StringTable.GetString2(94084), 1024, ByteConverter.ToDefaultBytes(Opp3))
                                ApolloAPI.sx_Replace(StringTable.GetString2(94108), 1024, ByteConverter.ToDefaultBytes(Opp4))
                                ApolloAPI.sx_Replace(StringTable.GetString2(94064), 1024, ByteConverter.ToDefaultBytes(Al))
                                ApolloAPI.sx_Replace(StringTable.GetString2(94212), 1024, ByteConverter.ToDefaultBytes(UCase(CT)))
                                ApolloAPI.sx_Replace(StringTable.GetString2(85458), 1024, ByteConverter.ToDefaultBytes(MSG))
                                ApolloAPI.sx_Replace(StringTable.GetString2(9270), 1024, ByteConverter.ToDefaultBytes(MSG2))
                                ApolloAPI.sx_Replace(StringTable.GetString2(9280), 1024, ByteConverter.ToDefaultBytes(OP))
                                ApolloAPI.sx_Replace(StringTable.GetString2(94190), 1024, ByteConverter.ToDefaultBytes(UCase(DE)))

                                ApolloAPI.sx_Commit()

                            End If

                        End If

                        ' The tertiary area is reselected after every pass, whichever branch ran,
                        ' so the next pass starts from the same selected area.
                        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                        ' This counter advances once per pass, including passes with a blank
                        ' operation, and feeds the progress percentage.
                        COLSEPGAMMA = COLSEPGAMMA + 1

                        ' Outside the optFA/optFV modes, a missing second operation column ends
                        ' the row after pass 1. In those modes the loop goes on to pass 2, which
                        ' exits at its start when LastIDCOL is -1.
                        If Not optFA.Checked And Not optFV.Checked Then
                            If LastIDCOL = -1 Then
                                Exit Do
                            End If
                        End If

                        ' Never more than two passes per row.
                        If K > 1 Then Exit Do

                    Loop

                Next If1

                ' All work areas are closed before the summary rows are added and the form is
                ' shown.
                ApolloAPI.sx_CloseAll()

            End With

            ' Matches the RunProcess call made before the tables were opened.
            LicenseVerifier.RunProcess("", True, False, False)

            ' Two closing rows from entries 586482 and 586522 follow the per-pass rows.
            FrmErrImport.AddGridRow(StringTable.GetString2(586482), "", False)
            FrmErrImport.AddGridRow(StringTable.GetString2(586522), "", False)

            ' The result form is shown modally, so RunImport returns only after the user closes
            ' it.
            FrmErrImport.ShowDialog()

        End Function

    End Class
End Namespace
