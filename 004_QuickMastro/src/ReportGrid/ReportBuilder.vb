' Builds a three-section balance report in a UC_DataGridView from tables opened through
' Data.BatchRunner and the Apollo API, and returns either the descriptive text taken from
' BuildBalanceSheet or a failure string. Two account layouts are loaded into matrices. A
' previous-year pass posts differences into column 4 and a current pass posts them into column 3.
' Result, balance and rounding rows are then derived, and detail rows are rolled up into level
' totals. Header lines, the layouts and a closing line are written to the grid last. Each Apollo
' call acts on the area chosen by the sx_Select just before it, so selection order matters
' throughout.
Imports Resources2

Namespace ReportGrid

Module ReportBuilder

    ''' <summary>
    ''' griglia is reset to seven columns with columns 3 to 6 hidden, and it is only made visible
    ''' after every row is added. tipo chooses the date text and the mode argument given to
    ''' BuildBalanceSheet. VisualizzaZeriEvid enables the early warning about the previous year.
    ''' SoloAdesione only sets the layout flag of the error form. The result is GetString2(8578)
    ''' when BuildBalanceSheet reports error 3 or the error handler gives up, and descr_proc
    ''' otherwise.
    ''' </summary>
    Public Function BuildBalanceGrid(ByRef griglia As UC_FLEXGRID.UC_DataGridView, ByVal tipo As String, Optional ByVal VisualizzaZeriEvid As Boolean = True, Optional ByVal SoloAdesione As Boolean = False) As String

        Dim nr_righe As Integer
        Dim num_errori As Integer
        Dim risultato_ad_hoc As String
        Dim tot_liv As Double
        Dim tot_prec As Double
        Dim tot_sez As Double
        Dim tprecsoc As String
        Dim tsoc As String
        Dim cur_sez As String
        Dim curr_sez As String
        Dim righe_sez As Integer
        Dim Riga_descrizione As String
        Dim sez_corrente As Integer
        Dim tipo_conto_est As Integer
        Dim tipo_conto_sez As Integer
        Dim fine_ciclo As Integer
        Dim liv_cerca As Integer
        Dim con_segno As String
        Dim tipo_conto As String
        Dim rettifica_anno_prec As Double
        Dim rettifica_anno As Double
        Dim nBase0 As String
        Dim base0_utile_periodo_prec As Double
        Dim base0_utile_periodo As Double
        Dim base0_utile_anno As Double
        Dim base0_utile_anno_prec As Double
        ' rownr is reused for record positions, matrix rows and error indexes; each loop sets it
        ' again before use.
        Dim rownr As Integer
        Dim rownr2 As Integer
        Dim i As Integer
        Dim base0_somm_periodo As Double
        Dim base0_somm_periodo_prec As Double
        Dim base0_risultato_esercizio_prec As Double
        Dim base0_risultato_esercizio As Double
        Dim curr_seq As String
        Dim tot_RisContoTSX_prec As Double
        Dim tot_RisContoTSX As Double
        Dim tot_sottraiq_prec As Double
        Dim tot_sottraiq As Double
        Dim descr_proc As String
        ' Set to 2 on the first run and 99 otherwise. It is passed to FormatFixedDouble as its
        ' last argument, and every "old_base0 = 0 Or old_base0 = 99" test below is therefore true
        ' only when IsFirstRun is False (whole-unit mode).
        Dim old_base0 As Integer
        Dim nCodConto3 As String
        Dim CodContoCercaMatrice As String
        ' Field read from the PrimaryPosition record chosen by the first character of segno; its
        ' value decides which matrix receives a posting.
        Dim Dare_Avere As String
        ' Absolute year-over-year difference of one posting row, negated by the prefix rules
        ' before it is added to a matrix.
        Dim calcolo_tot As Double
        Dim tot_anno_prec As Double
        Dim tot_anno As Double
        Dim nCodConto As String
        Dim segno As String
        Dim new_file As String
        Dim old_file As String
        ' 1 lets the previous-year pass run; it drops to 0 only when the previous-year file is
        ' missing.
        Dim scrittura_conti As Integer
        Dim num_rows_est As Integer
        Dim num_rows As Integer
        Dim seg As String
        Dim esercizio_precedente As String
        Dim TitolaritaPresidente As String
        Dim CodContoNonCorr As String
        Dim descr_extra As String
        Dim descr_titolo_rif As String
        Dim Annoinvio As String
        Dim Meseinvio As String
        Dim RespDate As String
        Dim CurCod4 As String
        Dim Sessionprofile As String
        Dim Csql As String
        ' After the ReDim below, both matrices are used from index 1, so row 0 and column 0 stay
        ' empty. Column 1 holds the code padded or cut to 8 characters and column 2 the
        ' description. Column 3 holds the current amount and column 4 the previous one. Column 5
        ' is the level field, which is empty for detail rows, and columns 6 and 7 hold further
        ' layout fields. Postings with Dare_Avere GetString2(94) or (366) go to matrice_conti;
        ' those with GetString2(70) go to matrice_conti_est.
        Dim matrice_conti(,) As Object
        Dim matrice_conti_est(,) As Object
        Dim old_nCodConto As String
        Dim old_nCod4 As String
        Dim continua As Boolean
        Dim trovato As Boolean
        Dim salta As Boolean
        Dim nCod4_totale As String
        Dim nCod4 As String
        Dim CodContoUtile As String
        Dim nCodContoUtilePerditaEserc As String
        Dim risultato_anno As Double
        Dim risultato_anno_prec As Double
        Dim tot_periodo As Double
        Dim tot_periodo_prec As Double
        Dim tot_anno_prec_int As Double
        Dim tot_anno_int As Double
        Dim risultato_esercizio As Double
        Dim risultato_esercizio_prec As Double
        Dim tot_somm_anno_prec As Double
        Dim tot_somm_anno As Double
        Dim tot_somm_periodo As Double
        Dim tot_somm_periodo_prec As Double
        Dim tot_tit_anno_prec As Double
        Dim tot_tit_anno As Double
        Dim tot_tit_periodo As Double
        Dim tot_tit_periodo_prec As Double
        Dim tot_NonCorr As Double
        Dim tot_NonCorr_prec As Double
        Dim base0_somm_anno_prec As Double
        Dim base0_somm_anno As Double
        Dim base0_tit_anno_prec As Double
        Dim base0_tit_anno As Double
        Dim base0_tit_periodo_prec As Double
        Dim base0_tit_periodo As Double
        Dim base0_NonCorr_prec As Double
        Dim base0_NonCorr As Double
        Dim tot_periodo_int As Double
        Dim tot_periodo_prec_int As Double
        Dim saldo1 As Double
        Dim saldo1_prec As Double
        Dim saldo2 As Double
        Dim saldo2_prec As Double
        Dim liv As Integer
        Dim descr_liv As String
        Dim somma_periodo As Double
        Dim somma_anno As Double
        Dim tempCosval As Double
        Dim tempCosval_tsx As Double
        Dim tmp_costo_a_incremento As Double
        Dim tmp_costo_contotsx_rettifica As Double
        Dim tmp_costo_a_rettifica As Double
        Dim tmp_costo_contotsx_incremento As Double
        Dim ctrl_capitolo As Boolean
        Dim RigaBold As Integer
        Dim RigaBoldDaInserire As Integer
        ' Messages for unmatched postings are filled from index 1 through num_errori. ReDim
        ' Preserve grows the array if more than 1000 are recorded.
        Dim errori(1000) As String
        ' From here on, any runtime error jumps to L0, where the user may retry the failing
        ' statement or abandon the report.
        On Error GoTo L0
        Dim errore As Short
        ' Grows for each nonzero posting row whose segno starts with GetString2(45954). A value
        ' above zero makes the second grid section appear.
        Dim totrighe_riclass As Integer
        Dim coloreTitolo As Color = Color.FromArgb(10, 55, 105)
        Dim coloreSfondo As Color = Color.FromArgb(245, 245, 245)

        ' Blanks entries 1 to 1000; index 0 is never used.
        For rownr = 1 To 1000
            errori(rownr) = ""
        Next

        ' The row strings built below fill cells 0 to 4: description, current amount, previous
        ' amount, code and column-6 text. Hiding columns 3 to 6 leaves only the first three on
        ' screen.
        griglia.Cols = 7

        Dim bRiepilogati As Boolean

        With griglia
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleRight)
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 9, FontStyle.Regular)
            .set_ColHidden(3, True)
            .set_ColHidden(4, True)
            .set_ColHidden(5, True)
            .set_ColHidden(6, True)
            ' The grid stays hidden while rows are added and is only shown at the very end, so on
            ' the failure paths it remains hidden.
            .Visible = False
        End With

        Dim formavanzamento As New ProgressDialogs.ProgressForm
        formavanzamento.labeltop.Text = StringTable.GetString2(1176060)
        formavanzamento.Text = StringTable.GetString2(461274)

        formavanzamento.ProgressBar.Value = 1
        ' The label shows Int(Value / Maximum * 100) followed by a fixed suffix; for instance,
        ' Value 5 with a Maximum of 20 would show 25. The same four statements repeat at each
        ' stage with a growing Value.
        formavanzamento.labelfondo.Text = Str(Int(formavanzamento.ProgressBar.Value / formavanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
        formavanzamento.Show()
        formavanzamento.Refresh()

        ' Only record 1 of this table is read. It supplies the header and signature texts written
        ' to the grid, plus Sessionprofile, which becomes part of the previous-year file name.
        Data.BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor2)
        Apollo.ApolloAPI.sx_Go(1)
        Sessionprofile = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
        CurCod4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308520))
        RespDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308532))
        Meseinvio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308544))
        Annoinvio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308554))
        descr_titolo_rif = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308564))
        descr_extra = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308574))
        CodContoNonCorr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308584))
        TitolaritaPresidente = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(308594))
        Apollo.ApolloAPI.sx_Close()

        ' The previous year is Val(ClientNote) minus one, as trimmed text. A negative result, such
        ' as -1 from an empty ClientNote, is replaced by GetString2(598860). A one-character
        ' result gets GetString2(1580) in front; for example, ClientNote "8" gives "7" and then
        ' the prefix followed by "7".
        esercizio_precedente = Trim(Str(Val(SessionState.AppState.ClientNote) - 1))
        If Val(esercizio_precedente) < 0 Then
            esercizio_precedente = StringTable.GetString2(598860)
        End If

        If Len(esercizio_precedente) < 2 Then
            esercizio_precedente = StringTable.GetString2(1580) + esercizio_precedente
        End If

        ' The trimmed profile plus a fixed suffix is what the Len test and old_file use below.
        Sessionprofile = Trim(Sessionprofile) + StringTable.GetString2(313882)

        ' Bounds of 500 by 7 mean at most 500 rows per layout; both loaders stop once rownr passes
        ' 500.
        ReDim matrice_conti(500, 7)
        ReDim matrice_conti_est(500, 7)

        totrighe_riclass = 0

        ' The ordered layout table for matrice_conti is opened here and closed right after
        ' loading.
        Data.BatchRunner.RunOrderedSetBatch("", True)
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
        ' imposto i contatori...
        rownr = 1
        Do
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
            ' Records are addressed by absolute position, so rownr is both the record number and
            ' the matrix row.
            Apollo.ApolloAPI.sx_Go(rownr)

            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

            curr_sez = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
            ' The table is read in record order. Loading stops at the end, when the matrix is full,
            ' or at the first code beginning with either marker character, and the rows after it
            ' are ignored.
            If Mid(curr_sez, 1, 1) = StringTable.GetString2(58) Or Mid(curr_sez, 1, 1) = StringTable.GetString2(64) Then Exit Do
            If rownr > UBound(matrice_conti, 1) Then Exit Do

            ' Padding with spaces and cutting to 8 characters makes the stored code comparable
            ' with the 8-character nCod4 values looked up later. Columns 3 and 4 start at zero and
            ' receive the postings.
            matrice_conti(rownr, 1) = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)) + Space(8), 1, 8)
            matrice_conti(rownr, 2) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254814))
            seg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254822))
            segno = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254838))

            matrice_conti(rownr, 3) = 0
            matrice_conti(rownr, 4) = 0

            matrice_conti(rownr, 5) = segno
            matrice_conti(rownr, 6) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256386))
            matrice_conti(rownr, 7) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256406))
            rownr = rownr + 1
            Apollo.ApolloAPI.sx_Go(rownr)
        Loop

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
        Apollo.ApolloAPI.sx_Close()

        ' rownr ends one past the last stored row, so num_rows is the count of loaded rows, or 0
        ' if the first record already ended the loop.
        num_rows = rownr - 1

        formavanzamento.ProgressBar.Value = 5
        formavanzamento.labelfondo.Text = Str(Int(formavanzamento.ProgressBar.Value / formavanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
        formavanzamento.Show()
        formavanzamento.Refresh()

        ' The second layout table fills matrice_conti_est with the same column meanings.
        Data.BatchRunner.OpenReportTextColumnTable("", True)
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
        rownr = 1
        rownr2 = 1
        ' rownr counts stored rows and rownr2 the record position. Reading stops at the end, when
        ' the matrix is full, or at a code starting with GetString2(396).
        Do
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
            Apollo.ApolloAPI.sx_Go(rownr2)

            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
            curr_sez = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
            If Mid(curr_sez, 1, 1) = StringTable.GetString2(396) Then Exit Do
            If rownr > UBound(matrice_conti_est, 1) Then Exit Do
            continua = True
            If continua = True Then
                matrice_conti_est(rownr, 1) = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034)) + Space(8), 1, 8)
                matrice_conti_est(rownr, 2) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254814))
                seg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254822))
                segno = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254838))
                matrice_conti_est(rownr, 3) = 0
                matrice_conti_est(rownr, 4) = 0
                matrice_conti_est(rownr, 5) = segno
                matrice_conti_est(rownr, 6) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256386))
                matrice_conti_est(rownr, 7) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256406))
                rownr = rownr + 1
            End If
            rownr2 = rownr2 + 1
        Loop
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
        Apollo.ApolloAPI.sx_Close()
        ' Same counting as for num_rows: rownr was left one past the last stored row.
        num_rows_est = rownr - 1

        formavanzamento.ProgressBar.Value = 8
        formavanzamento.labelfondo.Text = Str(Int(formavanzamento.ProgressBar.Value / formavanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
        formavanzamento.Show()
        formavanzamento.Refresh()

        scrittura_conti = 1

        ' The test uses Val of the prefixed text. A previous year of 15 or less raises a critical
        ' message when VisualizzaZeriEvid is set, but nothing is stopped and scrittura_conti stays
        ' 1.
        If Val(esercizio_precedente) <= 15 And VisualizzaZeriEvid Then
            If Trim(esercizio_precedente) <> "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1339976) + esercizio_precedente + StringTable.GetString2(1335360), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            End If
        End If

        ' When the previous year differs from GetString2(45662) and the profile text is not empty,
        ' the previous-year file is copied to the current working name through FileReplacer. If
        ' that file is missing, the user is informed and the previous-year pass is skipped. In the
        ' other case, the table at SecondaryPageCursor is emptied with sx_Zap.
        If esercizio_precedente <> StringTable.GetString2(45662) And Len(Sessionprofile) <> 0 Then

            ' Both names join client code, region and other AppState texts. old_file embeds the
            ' profile and the previous year; new_file embeds the current ClientNote.
            old_file = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + Trim(Sessionprofile) + SessionState.AppState.ButtonSortText + esercizio_precedente + StringTable.GetString2(90252)
            new_file = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + SessionState.AppState.ButtonCalculateText + SessionState.AppState.ClientNote + StringTable.GetString2(90252)

            If Not System.IO.File.Exists(old_file) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1155642), MsgBoxStyle.Information, StringTable.GetString2(1720))
                scrittura_conti = 0

            Else
                ' FileReplacer receives GetString2(70) as its third argument, and scrittura_conti
                ' keeps 1, so the previous-year pass runs on the copied data.
                FileUtilities.FileReplacer.ReplaceFile(old_file, new_file, StringTable.GetString2(70))

            End If
        Else

            ' GetString2(70) is given to RunSecondaryOrderPass here before the area is zapped and
            ' closed.
            Data.BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            Apollo.ApolloAPI.sx_Zap()
            Apollo.ApolloAPI.sx_Close()

        End If

        formavanzamento.ProgressBar.Value = 10
        formavanzamento.labelfondo.Text = Str(Int(formavanzamento.ProgressBar.Value / formavanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
        formavanzamento.Show()
        formavanzamento.Refresh()

        If scrittura_conti = 1 Then

            ' Previous-year pass: every row of the SecondaryPageCursor table is considered and its
            ' change is posted into column 4 of one matrix. The current pass after
            ' BuildBalanceSheet applies the same rules into column 3.
            Data.BatchRunner.RunOrderedCapture("", True)

            num_errori = 0
            Data.BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            Apollo.ApolloAPI.sx_GoTop()
            Do While Not Apollo.ApolloAPI.sx_Eof()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                segno = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                nCodConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                tot_anno = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                tot_anno_prec = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                nCod4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                nCod4_totale = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                CodContoUtile = ""
                nCodContoUtilePerditaEserc = ""

                ' For example, tot_anno 100 and tot_anno_prec 250 give 150; its sign is then set
                ' from the direction of the change and the prefix of the target code.
                calcolo_tot = Math.Abs(tot_anno - tot_anno_prec)
                salta = False
                ' ResolveCodePair is only called when Val(ClientNote) is 16 or less, and it
                ' receives the codes at full length. The cut to 8 characters follows, so lookups
                ' compare against the 8-character matrix codes.
                If Val(SessionState.AppState.ClientNote) <= 16 Then
                    App.Reports.CodeResolver.ResolveCodePair(segno, nCod4, nCod4_totale, CodContoUtile, nCodContoUtilePerditaEserc)
                End If

                nCod4 = Mid(nCod4, 1, 8)
                nCod4_totale = Mid(nCod4_totale, 1, 8)

                ' A row with both amounts zero is ignored entirely, including the
                ' GetString2(45954) count.
                If tot_anno <> 0 Or tot_anno_prec <> 0 Then

                    ' A segno starting with GetString2(45954) is counted in totrighe_riclass and
                    ' posted only when tot_anno is at least tot_anno_prec. A segno starting with
                    ' GetString2(46104) is never posted.
                    If Mid(segno, 1, 1) = StringTable.GetString2(45954) Then

                        totrighe_riclass = totrighe_riclass + 1
                        If tot_anno < tot_anno_prec Then salta = True
                    End If

                    If Mid(segno, 1, 1) <> StringTable.GetString2(46104) And salta = False Then

                        ' Equal amounts post nothing. Val of the first character of segno is the
                        ' PrimaryPosition record number that holds Dare_Avere; a non-digit first
                        ' character gives 0.
                        If tot_anno - tot_anno_prec <> 0 Then
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
                            Apollo.ApolloAPI.sx_Go(Val(Mid(segno, 1, 1)))
                            Dare_Avere = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254872))

                            ' This branch targets matrice_conti. An increase (tot_anno above
                            ' tot_anno_prec) looks up nCod4, and a decrease looks up nCod4_totale.
                            ' The amount is negated when the chosen code starts with the prefix
                            ' listed for its direction. For example, 100 rising to 250 looks up
                            ' nCod4, and if that code starts with GetString2(94), 150 is posted as
                            ' -150.
                            If Dare_Avere = StringTable.GetString2(94) Or Dare_Avere = StringTable.GetString2(366) Then
                                trovato = False

                                If tot_anno > tot_anno_prec Then
                                    CodContoCercaMatrice = nCod4
                                    If Mid(CodContoCercaMatrice, 1, 1) = StringTable.GetString2(94) Or Mid(CodContoCercaMatrice, 1, 2) = StringTable.GetString2(1176628) Then
                                        calcolo_tot = -calcolo_tot
                                    End If
                                Else
                                    CodContoCercaMatrice = nCod4_totale
                                    If Mid(CodContoCercaMatrice, 1, 1) = StringTable.GetString2(46) Or Mid(CodContoCercaMatrice, 1, 2) = StringTable.GetString2(1176636) Then
                                        calcolo_tot = -calcolo_tot
                                    End If
                                End If

                                ' Only the first row with the same code and an empty column 5 (a
                                ' detail row) receives the amount; setting rownr to num_rows ends
                                ' the For early. An empty code never matches.
                                For rownr = 1 To num_rows

                                    If CodContoCercaMatrice = matrice_conti(rownr, 1) And CodContoCercaMatrice <> "" And Trim(matrice_conti(rownr, 5)) = "" Then
                                        matrice_conti(rownr, 4) = matrice_conti(rownr, 4) + Math.Round(calcolo_tot, 2)
                                        rownr = num_rows
                                        trovato = True
                                    End If

                                Next rownr

                                ' An unmatched posting is recorded only when IsStateAllowed
                                ' returns True. The message names the previous year, segno and
                                ' nCodConto.
                                If trovato = False And AmountTools.AppHelpers.IsStateAllowed() Then
                                    num_errori = num_errori + 1
                                    If num_errori > UBound(errori) Then ReDim Preserve errori(num_errori)
                                    errori(num_errori) = StringTable.GetString2(1176644) + esercizio_precedente + StringTable.GetString2(1158858) + segno + StringTable.GetString2(106850) + nCodConto
                                End If

                            End If

                            ' This branch targets matrice_conti_est with its own prefix tests. On
                            ' an increase, codes in the two listed two-character groups or with
                            ' the listed six-character start are negated, unless their first six
                            ' characters equal GetString2(1176794). On a decrease, that same
                            ' six-character code is one of the negated ones.
                            If Dare_Avere = StringTable.GetString2(70) Then
                                trovato = False
                                If tot_anno > tot_anno_prec Then
                                    CodContoCercaMatrice = nCod4
                                    nCodConto3 = Mid(CodContoCercaMatrice, 1, 2)
                                    If nCodConto3 = StringTable.GetString2(1176746) Or nCodConto3 = StringTable.GetString2(1176754) Or Mid(CodContoCercaMatrice, 1, 6) = StringTable.GetString2(1176762) Then
                                        If Mid(CodContoCercaMatrice, 1, 6) <> StringTable.GetString2(1176794) Then calcolo_tot = -calcolo_tot
                                    End If
                                Else
                                    CodContoCercaMatrice = nCod4_totale
                                    nCodConto3 = Mid(CodContoCercaMatrice, 1, 2)
                                    If nCodConto3 = StringTable.GetString2(1176810) Or nCodConto3 = StringTable.GetString2(1176818) Or Mid(CodContoCercaMatrice, 1, 6) = StringTable.GetString2(1176794) Or Mid(CodContoCercaMatrice, 1, 6) = StringTable.GetString2(1176834) Then
                                        calcolo_tot = -calcolo_tot
                                    End If
                                End If

                                '... per rettificare patrimonio netto la formula e' Contropartita - Conto  quindi il segno si inverte
                                If Mid(CodContoCercaMatrice, 1, 7) = StringTable.GetString2(1333882) Then
                                    calcolo_tot = -calcolo_tot
                                End If

                                ' Same first-match search as above, restricted to detail rows of
                                ' matrice_conti_est.
                                For rownr = 1 To num_rows_est
                                    If CodContoCercaMatrice = matrice_conti_est(rownr, 1) And CodContoCercaMatrice <> "" And Trim(matrice_conti_est(rownr, 5)) = "" Then
                                        matrice_conti_est(rownr, 4) = matrice_conti_est(rownr, 4) + Math.Round(calcolo_tot, 2)
                                        rownr = num_rows_est
                                        trovato = True
                                    End If
                                Next rownr

                                If trovato = False And AmountTools.AppHelpers.IsStateAllowed() Then
                                    num_errori = num_errori + 1
                                    If num_errori > UBound(errori) Then ReDim Preserve errori(num_errori)
                                    errori(num_errori) = StringTable.GetString2(1176850) + esercizio_precedente + StringTable.GetString2(1155884) + segno + StringTable.GetString2(106850) + nCodConto
                                End If
                            End If

                        End If
                    End If
                End If
                ' The cursor is reselected before skipping because the Dare_Avere lookup moved the
                ' current area to PrimaryPosition.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            Apollo.ApolloAPI.sx_Close()
            ' Both areas are closed so that the current pass can reopen them from the start.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
            Apollo.ApolloAPI.sx_Close()
        End If

        ' This is the provisional return value; it is replaced by descr_proc once
        ' BuildBalanceSheet succeeds.
        BuildBalanceGrid = StringTable.GetString2(1580)

        errore = 0

        ' If tipo equals GetString2(1160272), BuildBalanceSheet gets the current date-time text
        ' and GetString2(480); any other tipo gets ten spaces and GetString2(52). The progress
        ' form is hidden during the call. Error code 3 closes every area and returns the failure
        ' string; other error values do not stop the build.
        If tipo = StringTable.GetString2(1160272) Then
            Csql = SessionState.AppState.CurrentDateTimeText
            formavanzamento.Hide()
            ProcessRunner.BalanceReports5.BuildBalanceSheet(errore, Csql, StringTable.GetString2(480), False, False, True, False)
            formavanzamento.Show()

            If errore = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                formavanzamento.Close()
                BuildBalanceGrid = StringTable.GetString2(8578)
                Exit Function
            End If

        Else
            Csql = Space(10)
            formavanzamento.Hide()
            ProcessRunner.BalanceReports5.BuildBalanceSheet(errore, Csql, StringTable.GetString2(52), False, False, True, False)
            formavanzamento.Show()

            If errore = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                formavanzamento.Close()
                BuildBalanceGrid = StringTable.GetString2(8578)
                Exit Function
            End If
        End If

        ' A first run keeps exact decimal sums (2). Otherwise 99 selects whole-unit sums and the
        ' rounding adjustments further down.
        If SessionState.AppState.IsFirstRun Then
            old_base0 = 2
        Else
            old_base0 = 99
        End If

        ' descr_proc takes Csql as it stands after the call. It appears in the section headings
        ' and is the return value from here on.
        descr_proc = Csql
        BuildBalanceGrid = descr_proc

        formavanzamento.ProgressBar.Value = 13
        formavanzamento.labelfondo.Text = Str(Int(formavanzamento.ProgressBar.Value / formavanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
        formavanzamento.Show()
        formavanzamento.Refresh()

        ' The current pass uses the same rules as the previous-year pass, with four differences.
        ' Amounts go into column 3, codes are cut to 8 characters without calling ResolveCodePair,
        ' messages name ClientNote, and each counted GetString2(45954) row adds 11 to
        ' totrighe_riclass.
        Data.BatchRunner.RunOrderedCapture("", True)
        Data.BatchRunner.RunSecondaryOrderPass("", True)

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Not Apollo.ApolloAPI.sx_Eof()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            segno = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
            nCodConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
            tot_anno = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
            tot_anno_prec = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
            nCod4 = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136)), 1, 8)
            nCod4_totale = Mid(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148)), 1, 8)

            calcolo_tot = Math.Abs(tot_anno - tot_anno_prec)
            salta = False
            If tot_anno <> 0 Or tot_anno_prec <> 0 Then

                If Mid(segno, 1, 1) = StringTable.GetString2(45954) Then

                    totrighe_riclass = totrighe_riclass + 11
                    If tot_anno < tot_anno_prec Then salta = True
                End If

                If Mid(segno, 1, 1) <> StringTable.GetString2(46104) And salta = False Then
                    If tot_anno - tot_anno_prec <> 0 Then
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
                        Apollo.ApolloAPI.sx_Go(Val(Mid(segno, 1, 1)))
                        Dare_Avere = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(254872))

                        If Dare_Avere = StringTable.GetString2(94) Or Dare_Avere = StringTable.GetString2(366) Then
                            trovato = False
                            If tot_anno > tot_anno_prec Then
                                CodContoCercaMatrice = nCod4
                                If Mid(CodContoCercaMatrice, 1, 1) = StringTable.GetString2(94) Or Mid(CodContoCercaMatrice, 1, 2) = StringTable.GetString2(1176628) Then
                                    calcolo_tot = -1 * calcolo_tot
                                End If
                            Else
                                CodContoCercaMatrice = nCod4_totale
                                If Mid(CodContoCercaMatrice, 1, 1) = StringTable.GetString2(46) Or Mid(CodContoCercaMatrice, 1, 2) = StringTable.GetString2(1176636) Then
                                    calcolo_tot = -1 * calcolo_tot
                                End If
                            End If

                            For rownr = 1 To num_rows
                                If CodContoCercaMatrice = matrice_conti(rownr, 1) And CodContoCercaMatrice <> "" And Trim(matrice_conti(rownr, 5)) = "" Then
                                    matrice_conti(rownr, 3) = matrice_conti(rownr, 3) + Math.Round(calcolo_tot, 2)
                                    rownr = num_rows
                                    trovato = True
                                End If
                            Next rownr

                            If trovato = False And AmountTools.AppHelpers.IsStateAllowed() Then
                                num_errori = num_errori + 1
                                If num_errori > UBound(errori) Then ReDim Preserve errori(num_errori)
                                errori(num_errori) = StringTable.GetString2(1176850) + SessionState.AppState.ClientNote + StringTable.GetString2(1155884) + segno + StringTable.GetString2(106850) + nCodConto
                            End If

                        End If

                        If Dare_Avere = StringTable.GetString2(70) Then
                            trovato = False
                            If tot_anno > tot_anno_prec Then
                                CodContoCercaMatrice = nCod4
                                nCodConto3 = Mid(CodContoCercaMatrice, 1, 2)
                                If nCodConto3 = StringTable.GetString2(1176746) Or nCodConto3 = StringTable.GetString2(1176754) Or Mid(CodContoCercaMatrice, 1, 6) = StringTable.GetString2(1176762) Then
                                    If Mid(CodContoCercaMatrice, 1, 6) <> StringTable.GetString2(1176794) Then calcolo_tot = -calcolo_tot
                                End If
                            Else
                                CodContoCercaMatrice = nCod4_totale
                                nCodConto3 = Mid(CodContoCercaMatrice, 1, 2)
                                If nCodConto3 = StringTable.GetString2(1176810) Or nCodConto3 = StringTable.GetString2(1176818) Or Mid(CodContoCercaMatrice, 1, 6) = StringTable.GetString2(1176794) Or Mid(CodContoCercaMatrice, 1, 6) = StringTable.GetString2(1176834) Then
                                    calcolo_tot = -calcolo_tot
                                End If
                            End If

                            '... per rettificare patrimonio netto la formula e' Contropartita - Conto  quindi il segno si inverte
                            If Mid(CodContoCercaMatrice, 1, 7) = StringTable.GetString2(1333882) Then
                                calcolo_tot = -calcolo_tot
                            End If

                            For rownr = 1 To num_rows_est
                                If CodContoCercaMatrice = matrice_conti_est(rownr, 1) And CodContoCercaMatrice <> "" And Trim(matrice_conti_est(rownr, 5)) = "" Then
                                    matrice_conti_est(rownr, 3) = matrice_conti_est(rownr, 3) + Math.Round(calcolo_tot, 2)
                                    rownr = num_rows_est
                                    trovato = True
                                End If
                            Next rownr

                            If trovato = False And AmountTools.AppHelpers.IsStateAllowed() Then
                                num_errori = num_errori + 1
                                If num_errori > UBound(errori) Then ReDim Preserve errori(num_errori)
                                errori(num_errori) = StringTable.GetString2(1176850) + SessionState.AppState.ClientNote + StringTable.GetString2(1155884) + segno + StringTable.GetString2(106850) + nCodConto
                            End If
                        End If
                    End If
                End If
            End If
            ' Reselected for the same reason as in the previous-year pass, since the lookup left
            ' PrimaryPosition current.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            Apollo.ApolloAPI.sx_Skip(1)
        Loop

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
        Apollo.ApolloAPI.sx_Close()
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
        Apollo.ApolloAPI.sx_Close()

        formavanzamento.ProgressBar.Value = 15
        formavanzamento.labelfondo.Text = Str(Int(formavanzamento.ProgressBar.Value / formavanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
        formavanzamento.Show()
        formavanzamento.Refresh()

        ' Result totals are taken from matrice_conti rows whose code starts with GetString2(46) or
        ' GetString2(94). Column 3 feeds the current totals and column 4 the _prec totals.
        risultato_anno = 0
        risultato_anno_prec = 0
        tot_periodo = 0
        tot_periodo_prec = 0

        tot_sottraiq = 0
        tot_sottraiq_prec = 0

        tot_RisContoTSX = 0
        tot_RisContoTSX_prec = 0
        curr_seq = StringTable.GetString2(480)

        For rownr = 1 To num_rows

            ' For a GetString2(46) row, a negative amount adds its magnitude to tot_RisContoTSX
            ' and a non-negative one goes to tot_sottraiq. GetString2(94) rows do the opposite.
            If Mid(matrice_conti(rownr, 1), 1, 1) = StringTable.GetString2(46) Then
                If matrice_conti(rownr, 3) < 0 Then
                    tot_RisContoTSX = tot_RisContoTSX + Math.Abs(matrice_conti(rownr, 3))
                    curr_seq = StringTable.GetString2(46)
                Else
                    tot_sottraiq = tot_sottraiq + matrice_conti(rownr, 3)
                End If
                If matrice_conti(rownr, 4) < 0 Then
                    tot_RisContoTSX_prec = tot_RisContoTSX_prec + Math.Abs(matrice_conti(rownr, 4))
                Else
                    tot_sottraiq_prec = tot_sottraiq_prec + matrice_conti(rownr, 4)
                End If

            End If

            If Mid(matrice_conti(rownr, 1), 1, 1) = StringTable.GetString2(94) Then
                If matrice_conti(rownr, 3) < 0 Then
                    tot_sottraiq = tot_sottraiq + Math.Abs(matrice_conti(rownr, 3))
                    curr_seq = StringTable.GetString2(94)
                Else
                    tot_RisContoTSX = tot_RisContoTSX + matrice_conti(rownr, 3)
                End If
                If matrice_conti(rownr, 4) < 0 Then
                    tot_sottraiq_prec = tot_sottraiq_prec + Math.Abs(matrice_conti(rownr, 4))
                Else
                    tot_RisContoTSX_prec = tot_RisContoTSX_prec + matrice_conti(rownr, 4)
                End If

            End If
        Next rownr

        ' For example, a GetString2(46) row at -300 and a GetString2(94) row at -500 give
        ' tot_RisContoTSX 300 and tot_sottraiq 500, so risultato_anno is 200.
        risultato_anno = Math.Round(tot_sottraiq - tot_RisContoTSX, 2)
        risultato_anno_prec = Math.Round(tot_sottraiq_prec - tot_RisContoTSX_prec, 2)

        ' Every row whose 8-character code equals GetString2(1170300) gets risultato_anno added to
        ' column 3 and risultato_anno_prec added to column 4. Both sign branches perform the same
        ' addition.
        For rownr = 1 To num_rows
            If risultato_anno >= 0 Then
                If Mid(matrice_conti(rownr, 1), 1, 8) = StringTable.GetString2(1170300) Then
                    matrice_conti(rownr, 3) = matrice_conti(rownr, 3) + risultato_anno
                End If
            Else
                If Mid(matrice_conti(rownr, 1), 1, 8) = StringTable.GetString2(1170300) Then
                    matrice_conti(rownr, 3) = matrice_conti(rownr, 3) + risultato_anno
                End If
            End If

            If risultato_anno_prec >= 0 Then
                If Mid(matrice_conti(rownr, 1), 1, 8) = StringTable.GetString2(1170300) Then
                    matrice_conti(rownr, 4) = matrice_conti(rownr, 4) + risultato_anno_prec
                End If
            Else
                If Mid(matrice_conti(rownr, 1), 1, 8) = StringTable.GetString2(1170300) Then
                    matrice_conti(rownr, 4) = matrice_conti(rownr, 4) + risultato_anno_prec
                End If
            End If
        Next rownr

        base0_risultato_esercizio = Math.Round(tot_sottraiq, 2)
        base0_risultato_esercizio_prec = Math.Round(tot_RisContoTSX, 2)

        risultato_esercizio = 0
        risultato_esercizio_prec = 0
        tot_anno_int = 0
        tot_anno_prec_int = 0
        tot_somm_anno_prec = 0
        tot_somm_anno = 0
        tot_tit_anno_prec = 0
        tot_tit_anno = 0
        tot_somm_periodo_prec = 0
        tot_somm_periodo = 0
        tot_tit_periodo_prec = 0
        tot_tit_periodo = 0
        tot_NonCorr_prec = 0
        tot_NonCorr = 0
        base0_somm_anno_prec = 0
        base0_somm_anno = 0
        base0_tit_anno_prec = 0
        base0_tit_anno = 0
        base0_somm_periodo_prec = 0
        base0_somm_periodo = 0
        base0_tit_periodo_prec = 0
        base0_tit_periodo = 0
        base0_NonCorr_prec = 0
        base0_NonCorr = 0

        ' Group sums run over detail rows of matrice_conti_est by two-character prefix. Variables
        ' ending in _prec collect column 3, and those without the suffix collect column 4. The
        ' base0_ versions add Fix of each amount, so 10.6 and 20.7 sum to 31.3 exactly but to 30
        ' in base0.
        For rownr = 1 To num_rows_est

            nBase0 = Mid(matrice_conti_est(rownr, 1), 1, 2)
            If Trim(matrice_conti_est(rownr, 5)) = "" Then
                If nBase0 = StringTable.GetString2(1176746) Then
                    tot_somm_anno_prec = tot_somm_anno_prec + matrice_conti_est(rownr, 3)
                    tot_somm_anno = tot_somm_anno + matrice_conti_est(rownr, 4)
                    base0_somm_anno_prec = base0_somm_anno_prec + Fix(matrice_conti_est(rownr, 3))
                    base0_somm_anno = base0_somm_anno + Fix(matrice_conti_est(rownr, 4))
                End If
                If nBase0 = StringTable.GetString2(1176818) Then
                    tot_tit_anno_prec = tot_tit_anno_prec + matrice_conti_est(rownr, 3)
                    tot_tit_anno = tot_tit_anno + matrice_conti_est(rownr, 4)
                    base0_tit_anno_prec = base0_tit_anno_prec + Fix(matrice_conti_est(rownr, 3))
                    base0_tit_anno = base0_tit_anno + Fix(matrice_conti_est(rownr, 4))
                End If
            End If

        Next rownr

        ' In group GetString2(1176754), a code whose first six characters equal
        ' GetString2(1176794) is subtracted, unless its first seven characters equal
        ' GetString2(1333882). In group GetString2(1176976), codes starting with
        ' GetString2(1176834) are subtracted. All others are added.
        For rownr = 1 To num_rows_est
            If Trim(matrice_conti_est(rownr, 5)) = "" Then
                If Mid(matrice_conti_est(rownr, 1), 1, 2) = StringTable.GetString2(1176810) Then
                    tot_somm_periodo_prec = tot_somm_periodo_prec + matrice_conti_est(rownr, 3)
                    tot_somm_periodo = tot_somm_periodo + matrice_conti_est(rownr, 4)
                    base0_somm_periodo_prec = base0_somm_periodo_prec + Fix(matrice_conti_est(rownr, 3))
                    base0_somm_periodo = base0_somm_periodo + Fix(matrice_conti_est(rownr, 4))
                End If
                If Mid(matrice_conti_est(rownr, 1), 1, 2) = StringTable.GetString2(1176754) Then
                    If Mid(matrice_conti_est(rownr, 1), 1, 6) <> StringTable.GetString2(1176794) Or Mid(matrice_conti_est(rownr, 1), 1, 7) = StringTable.GetString2(1333882) Then
                        tot_tit_periodo_prec = tot_tit_periodo_prec + matrice_conti_est(rownr, 3)
                        tot_tit_periodo = tot_tit_periodo + matrice_conti_est(rownr, 4)
                        base0_tit_periodo_prec = base0_tit_periodo_prec + Fix(matrice_conti_est(rownr, 3))
                        base0_tit_periodo = base0_tit_periodo + Fix(matrice_conti_est(rownr, 4))
                    Else
                        tot_tit_periodo_prec = tot_tit_periodo_prec - matrice_conti_est(rownr, 3)
                        tot_tit_periodo = tot_tit_periodo - matrice_conti_est(rownr, 4)
                        base0_tit_periodo_prec = base0_tit_periodo_prec - Fix(matrice_conti_est(rownr, 3))
                        base0_tit_periodo = base0_tit_periodo - Fix(matrice_conti_est(rownr, 4))
                    End If
                End If
                If Mid(matrice_conti_est(rownr, 1), 1, 2) = StringTable.GetString2(1176976) Then
                    If Mid(matrice_conti_est(rownr, 1), 1, 6) <> StringTable.GetString2(1176834) Then
                        tot_NonCorr_prec = tot_NonCorr_prec + matrice_conti_est(rownr, 3)
                        tot_NonCorr = tot_NonCorr + matrice_conti_est(rownr, 4)
                        base0_NonCorr_prec = base0_NonCorr_prec + Fix(matrice_conti_est(rownr, 3))
                        base0_NonCorr = base0_NonCorr + Fix(matrice_conti_est(rownr, 4))
                    Else
                        tot_NonCorr_prec = tot_NonCorr_prec - matrice_conti_est(rownr, 3)
                        tot_NonCorr = tot_NonCorr - matrice_conti_est(rownr, 4)
                        base0_NonCorr_prec = base0_NonCorr_prec - Fix(matrice_conti_est(rownr, 3))
                        base0_NonCorr = base0_NonCorr - Fix(matrice_conti_est(rownr, 4))
                    End If
                End If
            End If
        Next rownr

        ' tot_anno_int uses column-3 sums and tot_anno_prec_int uses column-4 sums. Each is
        ' computed as group 1176746 plus 1176754 plus 1176976, minus 1176818, minus 1176810. The
        ' two values become tot_periodo and tot_periodo_prec.
        tot_anno_int = tot_somm_anno_prec + tot_tit_periodo_prec + tot_NonCorr_prec - tot_tit_anno_prec - tot_somm_periodo_prec
        tot_anno_prec_int = tot_somm_anno + tot_tit_periodo + tot_NonCorr - tot_tit_anno - tot_somm_periodo

        tot_periodo = tot_anno_int
        tot_periodo_prec = tot_anno_prec_int

        tot_periodo_int = base0_somm_anno_prec + base0_tit_periodo_prec + base0_NonCorr_prec - base0_tit_anno_prec - base0_somm_periodo_prec
        tot_periodo_prec_int = base0_somm_anno + base0_tit_periodo + base0_NonCorr - base0_tit_anno - base0_somm_periodo

        ' This is the gap between truncating the total and summing the truncated parts. With parts
        ' 10.6 and 20.7 in added groups, Fix(31.3) = 31 against 10 + 20 = 30, so the gap is 1.
        risultato_esercizio = Fix(tot_anno_int) - tot_periodo_int
        risultato_esercizio_prec = Fix(tot_anno_prec_int) - tot_periodo_prec_int

        ' In whole-unit mode, both balances use the truncated sums, and the tit_periodo and
        ' NonCorr totals are replaced by their truncated versions before being written below.
        ' Otherwise the exact sums are used. saldo1 is group 1176746 minus 1176818, and saldo2
        ' adds groups 1176754 and 1176976 to it.
        If old_base0 = 0 Or old_base0 = 99 Then
            saldo1 = base0_somm_anno_prec - base0_tit_anno_prec
            saldo1_prec = base0_somm_anno - base0_tit_anno
            saldo2 = base0_somm_anno_prec + base0_tit_periodo_prec + base0_NonCorr_prec - base0_tit_anno_prec
            saldo2_prec = base0_somm_anno + base0_tit_periodo + base0_NonCorr - base0_tit_anno

            tot_tit_periodo_prec = base0_tit_periodo_prec
            tot_tit_periodo = base0_tit_periodo
            tot_NonCorr_prec = base0_NonCorr_prec
            tot_NonCorr = base0_NonCorr
        Else
            saldo1 = tot_somm_anno_prec - tot_tit_anno_prec
            saldo1_prec = tot_somm_anno - tot_tit_anno

            saldo2 = tot_somm_anno_prec + tot_tit_periodo_prec + tot_NonCorr_prec - tot_tit_anno_prec
            saldo2_prec = tot_somm_anno + tot_tit_periodo + tot_NonCorr - tot_tit_anno
        End If

        ' Derived values go into marker rows, compared on their first 8 characters, so every row
        ' carrying a marker is updated. GetString2(1177000) rows get tot_periodo added to what
        ' they hold, while the 1177020, 1177040, 1170256 and 1177060 rows are overwritten.
        For rownr = 1 To num_rows_est

            nBase0 = Mid(matrice_conti_est(rownr, 1), 1, 8)

            If nBase0 = StringTable.GetString2(1177000) Then
                matrice_conti_est(rownr, 3) = matrice_conti_est(rownr, 3) + tot_periodo
                matrice_conti_est(rownr, 4) = matrice_conti_est(rownr, 4) + tot_periodo_prec
            End If
            If nBase0 = StringTable.GetString2(1177020) Then
                matrice_conti_est(rownr, 3) = saldo1
                matrice_conti_est(rownr, 4) = saldo1_prec
            End If
            If nBase0 = StringTable.GetString2(1177040) Then
                matrice_conti_est(rownr, 3) = saldo2
                matrice_conti_est(rownr, 4) = saldo2_prec
            End If
            If nBase0 = StringTable.GetString2(1170256) Then
                matrice_conti_est(rownr, 3) = tot_tit_periodo_prec
                matrice_conti_est(rownr, 4) = tot_tit_periodo
            End If
            If nBase0 = StringTable.GetString2(1177060) Then
                matrice_conti_est(rownr, 3) = tot_NonCorr_prec
                matrice_conti_est(rownr, 4) = tot_NonCorr
            End If

        Next rownr

        ' In whole-unit mode only, the fractional parts dropped by truncation are collected and
        ' posted back as adjustments.
        If old_base0 = 0 Or old_base0 = 99 Then

            tmp_costo_a_incremento = 0
            tmp_costo_contotsx_rettifica = 0
            tmp_costo_a_rettifica = 0
            tmp_costo_contotsx_incremento = 0
            base0_utile_anno_prec = 0
            base0_utile_anno = 0
            base0_utile_periodo = 0
            base0_utile_periodo_prec = 0

            For rownr = 1 To num_rows

                nBase0 = Trim(matrice_conti(rownr, 5))
                nCod4_totale = Trim(matrice_conti(rownr, 6))
                tempCosval = 0
                tempCosval_tsx = 0

                If nBase0 = "" And nCod4_totale <> "" Then

                    ' x - Fix(x) keeps the sign of x: 12.75 gives 0.75 and -12.75 gives -0.75.
                    ' Only rows with an empty column 5 and a non-empty column 6 are counted.
                    tempCosval = matrice_conti(rownr, 3) - Fix(matrice_conti(rownr, 3))
                    tempCosval_tsx = matrice_conti(rownr, 4) - Fix(matrice_conti(rownr, 4))

                    If Mid(matrice_conti(rownr, 1), 1, 1) = StringTable.GetString2(46) Then
                        tmp_costo_a_incremento = tmp_costo_a_incremento + tempCosval
                        tmp_costo_contotsx_rettifica = tmp_costo_contotsx_rettifica + tempCosval_tsx
                    End If

                    If Mid(matrice_conti(rownr, 1), 1, 1) = StringTable.GetString2(94) Then
                        tmp_costo_a_rettifica = tmp_costo_a_rettifica + tempCosval
                        tmp_costo_contotsx_incremento = tmp_costo_contotsx_incremento + tempCosval_tsx
                    End If
                End If
            Next rownr

            ' Int floors its argument, so negative fraction sums round down. For example,
            ' fractions 0.6 and 0.7 on GetString2(94) rows and 0.2 on GetString2(46) rows give
            ' Int(1.3) - Int(0.2) = 1, while a sum of -0.3 would count as -1. Column 4 uses the
            ' same 94-minus-46 order.
            rettifica_anno = Int(tmp_costo_a_rettifica) - Int(tmp_costo_a_incremento)
            rettifica_anno_prec = Int(tmp_costo_contotsx_incremento) - Int(tmp_costo_contotsx_rettifica)

            ctrl_capitolo = True
            ' Only the first row coded GetString2(1247032) takes both adjustments. If no such row
            ' exists, a message appears when IsStateAllowed returns True, and the adjustment is
            ' not posted.
            For rownr = 1 To num_rows

                If Mid(matrice_conti(rownr, 1), 1, 8) = StringTable.GetString2(1247032) Then
                    matrice_conti(rownr, 3) = matrice_conti(rownr, 3) + rettifica_anno
                    matrice_conti(rownr, 4) = matrice_conti(rownr, 4) + rettifica_anno_prec
                    ctrl_capitolo = False
                    Exit For
                End If
            Next rownr

            If ctrl_capitolo Then
                If AmountTools.AppHelpers.IsStateAllowed() Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1177120), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If

            ' risultato_esercizio goes to GetString2(1247332) rows when positive, and as a
            ' magnitude to GetString2(1247352) rows when negative. The 1170256 and 1177040 rows
            ' get it added with its sign, so this step must follow the overwrite of those rows
            ' above.
            For rownr = 1 To num_rows_est

                If Mid(matrice_conti_est(rownr, 1), 1, 8) = StringTable.GetString2(1247332) Then
                    If risultato_esercizio > 0 Then matrice_conti_est(rownr, 3) = matrice_conti_est(rownr, 3) + risultato_esercizio
                    If risultato_esercizio_prec > 0 Then matrice_conti_est(rownr, 4) = matrice_conti_est(rownr, 4) + risultato_esercizio_prec
                End If

                If Mid(matrice_conti_est(rownr, 1), 1, 8) = StringTable.GetString2(1247352) Then
                    If risultato_esercizio < 0 Then matrice_conti_est(rownr, 3) = matrice_conti_est(rownr, 3) + Math.Abs(risultato_esercizio)
                    If risultato_esercizio_prec < 0 Then matrice_conti_est(rownr, 4) = matrice_conti_est(rownr, 4) + Math.Abs(risultato_esercizio_prec)
                End If

                If Mid(matrice_conti_est(rownr, 1), 1, 8) = StringTable.GetString2(1170256) Then

                    matrice_conti_est(rownr, 3) = matrice_conti_est(rownr, 3) + risultato_esercizio
                    matrice_conti_est(rownr, 4) = matrice_conti_est(rownr, 4) + risultato_esercizio_prec
                End If

                If Mid(matrice_conti_est(rownr, 1), 1, 8) = StringTable.GetString2(1177040) Then

                    matrice_conti_est(rownr, 3) = matrice_conti_est(rownr, 3) + risultato_esercizio
                    matrice_conti_est(rownr, 4) = matrice_conti_est(rownr, 4) + risultato_esercizio_prec

                End If

            Next rownr

        End If

        'sommo i totali...
        For rownr = num_rows To 1 Step -1
            ' Roll-up: a row with a positive numeric level in column 5, and column 7 not equal to
            ' GetString2(112), is overwritten with the sums of every level-0 row whose code shares
            ' its first liv characters. Level 0 covers an empty or non-numeric column 5. Because
            ' only level-0 rows are summed, totals never include other totals, and the backward
            ' order does not change the results. For example, a level-2 row coded AB sums all
            ' detail rows starting with AB.
            tipo_conto = Trim(matrice_conti(rownr, 5))
            con_segno = Trim(matrice_conti(rownr, 7))

            liv = Val(tipo_conto)

            If con_segno <> StringTable.GetString2(112) Then
                If tipo_conto <> "" And liv > 0 Then

                    descr_liv = Mid(Trim(matrice_conti(rownr, 1)) + Space(liv), 1, liv)

                    somma_anno = 0
                    somma_periodo = 0

                    For i = 1 To num_rows

                        liv_cerca = Val(Trim(matrice_conti(i, 5)))
                        If liv_cerca = 0 And i <> rownr And Mid(matrice_conti(i, 1) + Space(liv), 1, liv) = descr_liv Then
                            ' In whole-unit mode, each addend is truncated with Fix before it is
                            ' added.
                            If old_base0 = 0 Or old_base0 = 99 Then
                                somma_periodo = somma_periodo + Fix(matrice_conti(i, 3))
                                somma_anno = somma_anno + Fix(matrice_conti(i, 4))
                            Else
                                somma_periodo = somma_periodo + matrice_conti(i, 3)
                                somma_anno = somma_anno + matrice_conti(i, 4)
                            End If
                        End If
                    Next i

                    matrice_conti(rownr, 3) = somma_periodo
                    matrice_conti(rownr, 4) = somma_anno

                End If
            End If
        Next rownr

        ' Same roll-up for matrice_conti_est, with two differences. Rows coded GetString2(1177326)
        ' and GetString2(1177346) take the tit_periodo and NonCorr totals directly, truncated in
        ' whole-unit mode. Other total rows are recomputed only when their code starts with
        ' GetString2(1580), and the rest keep their earlier values.
        For rownr = num_rows_est To 1 Step -1
            tipo_conto = Trim(matrice_conti_est(rownr, 5))
            con_segno = Trim(matrice_conti_est(rownr, 7))

            liv = Val(tipo_conto)

            If con_segno <> StringTable.GetString2(112) Then
                If tipo_conto <> "" And liv > 0 Then

                    descr_liv = Mid(Trim(matrice_conti_est(rownr, 1)) + Space(liv), 1, liv)
                    somma_anno = 0
                    somma_periodo = 0

                    nBase0 = Mid(matrice_conti_est(rownr, 1), 1, 8)
                    If nBase0 = StringTable.GetString2(1177326) Or nBase0 = StringTable.GetString2(1177346) Then
                        If nBase0 = StringTable.GetString2(1177326) Then
                            If old_base0 = 0 Or old_base0 = 99 Then
                                matrice_conti_est(rownr, 3) = base0_tit_periodo_prec
                                matrice_conti_est(rownr, 4) = base0_tit_periodo
                            Else
                                matrice_conti_est(rownr, 3) = tot_tit_periodo_prec
                                matrice_conti_est(rownr, 4) = tot_tit_periodo
                            End If
                        End If
                        If nBase0 = StringTable.GetString2(1177346) Then
                            If old_base0 = 0 Or old_base0 = 99 Then
                                matrice_conti_est(rownr, 3) = base0_NonCorr_prec
                                matrice_conti_est(rownr, 4) = base0_NonCorr
                            Else
                                matrice_conti_est(rownr, 3) = tot_NonCorr_prec
                                matrice_conti_est(rownr, 4) = tot_NonCorr
                            End If
                        End If
                    Else
                        If Mid(matrice_conti_est(rownr, 1), 1, 1) = StringTable.GetString2(1580) Then
                            For i = 1 To num_rows_est

                                liv_cerca = Val(Trim(matrice_conti_est(i, 5)))
                                If liv_cerca = 0 And i <> rownr And Mid(matrice_conti_est(i, 1) + Space(liv), 1, liv) = descr_liv Then
                                    If old_base0 = 0 Or old_base0 = 99 Then
                                        somma_periodo = somma_periodo + Fix(matrice_conti_est(i, 3))
                                        somma_anno = somma_anno + Fix(matrice_conti_est(i, 4))
                                    Else
                                        somma_periodo = somma_periodo + matrice_conti_est(i, 3)
                                        somma_anno = somma_anno + matrice_conti_est(i, 4)
                                    End If
                                End If
                            Next i

                            matrice_conti_est(rownr, 3) = somma_periodo
                            matrice_conti_est(rownr, 4) = somma_anno
                        End If
                    End If
                End If
            End If
        Next rownr

        errore = 0
        fine_ciclo = 0
        tipo_conto_sez = 1
        tipo_conto_est = 1
        sez_corrente = 1
        RigaBold = 0

        ' The header block holds the six texts from record 1 of the first table, then title lines
        ' with the currency code and descr_proc. set_CellAlign centres column 0 of every row added
        ' so far.
        With griglia

            .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9, FontStyle.Regular)
            .RowsDefaultCellStyle.ForeColor = Color.FromArgb(60, 60, 60)
            .RowsDefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9, FontStyle.Regular)
            .RowTemplate.Height = 30

            .AddItem(Meseinvio, -1)
            .AddItem(Annoinvio, -1)
            .AddItem(descr_titolo_rif, -1)
            .AddItem(descr_extra, -1)
            .AddItem(CodContoNonCorr, -1)
            .AddItem(TitolaritaPresidente, -1)
            .AddItem("", -1)

            Riga_descrizione = StringTable.GetString2(1177366) + SessionState.AppState.CurrencyCode + StringTable.GetString2(533510) + descr_proc
            .AddItem(Riga_descrizione, -1)
            .AddItem("", -1)

            Riga_descrizione = StringTable.GetString2(1159722)
            .AddItem(Riga_descrizione, -1)

            .set_CellAlign(0, 0, .RowCount - 1, 0, DataGridViewContentAlignment.MiddleCenter)
            griglia.AddItem("", -1)

            ' Cells are separated by GetString2(11550): an empty first cell, then descr_proc, then
            ' characters 1 to 8 of CurrencySymbol followed by the number in characters 9 and 10
            ' minus one, formatted with GetString2(498). For example, if characters 9 and 10 read
            ' 25, then 24 is appended.
            Riga_descrizione = StringTable.GetString2(11550) + descr_proc + StringTable.GetString2(11550) + Mid(SessionState.AppState.CurrencySymbol, 1, 8) + (Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2)) - 1).ToString(StringTable.GetString2(498))
            .AddItem(Riga_descrizione, -1)
            .AddItem("", -1)

            ' Every row from 0 through this blank row is set bold.
            RigaBold = griglia.RowCount - 1

            griglia.set_CellFont(0, 0, RigaBold, griglia.ColumnCount - 1, griglia.DefaultCellStyle.Font.Size, FontStyle.Bold)

        End With

        righe_sez = 0

        ' First section: matrice_conti rows in load order, skipping codes that start with
        ' GetString2(366), which are kept for the second section. The loop ends when
        ' tipo_conto_sez passes num_rows.
        Do While True

            old_nCodConto = ""
            old_nCod4 = ""

            If tipo_conto_sez > num_rows Then
                Exit Do
            End If

            curr_sez = Mid(matrice_conti(tipo_conto_sez, 1), 1, 1)
            cur_sez = curr_sez
            tsoc = Space(15)
            tprecsoc = Space(15)

            curr_sez = Mid(matrice_conti(tipo_conto_sez, 1), 1, 1)

            ' Each amount becomes a 15-character field, with old_base0 passed as the formatter's
            ' last argument.
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(matrice_conti(tipo_conto_sez, 3), tsoc, 15, CShort(old_base0))
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(matrice_conti(tipo_conto_sez, 4), tprecsoc, 15, CShort(old_base0))
            old_nCodConto = matrice_conti(tipo_conto_sez, 1)
            old_nCod4 = matrice_conti(tipo_conto_sez, 6)
            ' The layout is fixed. The description, padded or cut to 77 characters, takes
            ' positions 1 to 77, the current amount 78 to 92, then a space, then the previous
            ' amount 94 to 108. The Mid calls below therefore put the description plus the first
            ' amount character in cell 0, and characters 2 to 15 of each amount plus one space in
            ' cells 1 and 2. Any width change must move these offsets together.
            Riga_descrizione = Mid(matrice_conti(tipo_conto_sez, 2) + Space(77), 1, 77) + Space(0) + tsoc + Space(1) + tprecsoc + Space(132)

            If Mid(old_nCodConto, 1, 1) <> StringTable.GetString2(366) Then

                bRiepilogati = False

                With griglia
                    .AddItem(Mid(Riga_descrizione, 1, 78) + StringTable.GetString2(11550) + Mid(Riga_descrizione, 79, 15) + StringTable.GetString2(11550) + Mid(Riga_descrizione, 95, 15) + StringTable.GetString2(11550) + old_nCodConto + StringTable.GetString2(11550) + old_nCod4, -1)
                    ' Codes starting with any of the listed prefixes make the row bold.
                    If old_nCodConto.StartsWith(StringTable.GetString2(1340232)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340244)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340256)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340268)) Or old_nCodConto.StartsWith(StringTable.GetString2(1156182)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340280)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340296)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340312)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340328)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340344)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340360)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340376)) Then
                        bRiepilogati = True
                    End If
                    If old_nCodConto.StartsWith(StringTable.GetString2(1340392)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340404)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340416)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340432)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340448)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340464)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340480)) Or old_nCodConto.StartsWith(StringTable.GetString2(1230552)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340496)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340512)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340528)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340544)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340560)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340576)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340592)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340608)) Then
                        bRiepilogati = True
                    End If
                    RigaBold = .RowCount - 1
                    If bRiepilogati Then .set_CellFont(RigaBold, 0, RigaBold, .ColumnCount - 1, .DefaultCellStyle.Font.Size, FontStyle.Bold)

                    ' A description starting with GetString2(110704), compared in upper case after
                    ' trimming, gets a WhiteSmoke background.
                    If Riga_descrizione.Trim().ToUpper.StartsWith(StringTable.GetString2(110704)) Then
                        .set_CellBack(RigaBold, 0, RigaBold, .ColumnCount - 1, Color.WhiteSmoke)
                    End If

                End With

            End If

            nr_righe = nr_righe + 1
            If Trim(matrice_conti(tipo_conto_sez, 5)) <> "" And Mid(old_nCodConto, 1, 1) <> StringTable.GetString2(366) Then

            End If

            tipo_conto_sez = tipo_conto_sez + 1
            If fine_ciclo = 1 Then Exit Do
        Loop

        RigaBoldDaInserire = 0

        ' The second section appears only when totrighe_riclass is above zero. It lists just the
        ' GetString2(366) rows of matrice_conti, using the same cell layout, under its own heading
        ' block.
        If totrighe_riclass > 0 Then
            fine_ciclo = 0
            tipo_conto_sez = 1
            sez_corrente = 1

            With griglia
                RigaBoldDaInserire = griglia.RowCount - 1
                .AddItem("", -1)
                .AddItem("", -1)
                .AddItem("", -1)
                Riga_descrizione = StringTable.GetString2(1177420) + SessionState.AppState.CurrencyCode + StringTable.GetString2(1177490) + descr_proc
                .AddItem(Riga_descrizione, -1)
                .set_CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, DataGridViewContentAlignment.MiddleCenter)
            End With

            Riga_descrizione = StringTable.GetString2(11550) + descr_proc + StringTable.GetString2(11550) + Mid(SessionState.AppState.CurrencySymbol, 1, 8) + (Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2)) - 1).ToString(StringTable.GetString2(498))
            griglia.AddItem(Riga_descrizione, -1)

            griglia.AddItem("", -1)

            'colora nuova riga di bold
            RigaBold = griglia.RowCount - 1
            ' Bolding runs from the last row present before the three blank lines through the new
            ' blank row.
            griglia.set_CellFont(RigaBoldDaInserire, 0, RigaBold, griglia.ColumnCount - 1, griglia.DefaultCellStyle.Font.Size, FontStyle.Bold)

            righe_sez = 0

            Do While True

                old_nCodConto = ""
                old_nCod4 = ""

                curr_sez = Mid(matrice_conti(tipo_conto_sez, 1), 1, 1)
                cur_sez = curr_sez

                If tipo_conto_sez > num_rows Then
                    Exit Do
                End If
                tsoc = Space(15)
                tprecsoc = Space(15)

                curr_sez = Mid(matrice_conti(tipo_conto_sez, 1), 1, 1)

                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(matrice_conti(tipo_conto_sez, 3), tsoc, 15, CShort(old_base0))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(matrice_conti(tipo_conto_sez, 4), tprecsoc, 15, CShort(old_base0))
                old_nCodConto = matrice_conti(tipo_conto_sez, 1)
                old_nCod4 = matrice_conti(tipo_conto_sez, 6)
                Riga_descrizione = Mid(matrice_conti(tipo_conto_sez, 2) + Space(77), 1, 77) + Space(0) + tsoc + Space(1) + tprecsoc + Space(132)

                If Mid(old_nCodConto, 1, 1) = StringTable.GetString2(366) Then

                    griglia.AddItem(Mid(Riga_descrizione, 1, 78) + StringTable.GetString2(11550) + Mid(Riga_descrizione, 79, 15) + StringTable.GetString2(11550) + Mid(Riga_descrizione, 95, 15) + StringTable.GetString2(11550) + old_nCodConto + StringTable.GetString2(11550) + old_nCod4, -1)

                    If Trim(matrice_conti(tipo_conto_sez, 5)) <> "" Then

                    End If

                End If

                tipo_conto_sez = tipo_conto_sez + 1

                If fine_ciclo = 1 Then Exit Do
            Loop
            griglia.AddItem("", -1)

        End If

        With griglia
            .AddItem("", -1)
            .AddItem("", -1)
        End With

        formavanzamento.ProgressBar.Value = 17
        formavanzamento.labelfondo.Text = Str(Int(formavanzamento.ProgressBar.Value / formavanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
        formavanzamento.Show()
        formavanzamento.Refresh()

        tipo_conto_est = 1

        ' When CacheMinutes equals 7, the third section uses a different heading text and join
        ' string.
        If SessionState.AppState.CacheMinutes = 7 Then
            Riga_descrizione = StringTable.GetString2(1177508) + SessionState.AppState.CurrencyCode + StringTable.GetString2(533510) + descr_proc
        Else
            Riga_descrizione = StringTable.GetString2(1177604) + SessionState.AppState.CurrencyCode + StringTable.GetString2(1177490) + descr_proc
        End If

        With griglia
            RigaBoldDaInserire = griglia.RowCount - 1
            .AddItem(Riga_descrizione, -1)
            .set_CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, DataGridViewContentAlignment.MiddleCenter)
        End With

        Riga_descrizione = StringTable.GetString2(11550) + descr_proc + StringTable.GetString2(11550) + Mid(SessionState.AppState.CurrencySymbol, 1, 8) + (Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2)) - 1).ToString(StringTable.GetString2(498))
        griglia.AddItem(Riga_descrizione, -1)
        griglia.AddItem("", -1)

        RigaBold = griglia.RowCount - 1

        griglia.set_CellFont(RigaBoldDaInserire, 0, RigaBold, griglia.ColumnCount - 1, griglia.DefaultCellStyle.Font.Size, FontStyle.Bold)

        nr_righe = 3
        tot_sez = 0
        tot_prec = 0
        tot_liv = 0
        fine_ciclo = 0

        ' Third section: every matrice_conti_est row is written. A row is bold when column 7 is
        ' non-empty or the code has one of four prefixes. It is shaded for those prefixes or a
        ' GetString2(110704) description. A blank row follows each GetString2(1177040) row.
        Do While True

            old_nCodConto = ""
            old_nCod4 = ""

            If tipo_conto_est <= num_rows_est Then
                tsoc = Space(15)
                tprecsoc = Space(15)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(matrice_conti_est(tipo_conto_est, 3), tsoc, 15, CShort(old_base0))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(matrice_conti_est(tipo_conto_est, 4), tprecsoc, 15, CShort(old_base0))
                old_nCodConto = matrice_conti_est(tipo_conto_est, 1)
                old_nCod4 = matrice_conti_est(tipo_conto_est, 6)
                Riga_descrizione = Mid(matrice_conti_est(tipo_conto_est, 2) + Space(77), 1, 77) + Space(0) + tsoc + Space(1) + tprecsoc + Space(132)
            Else
                Exit Do
            End If

            griglia.AddItem(Mid(Riga_descrizione, 1, 78) + StringTable.GetString2(11550) + Mid(Riga_descrizione, 79, 15) + StringTable.GetString2(11550) + Mid(Riga_descrizione, 95, 15) + StringTable.GetString2(11550) + old_nCodConto + StringTable.GetString2(11550) + old_nCod4, -1)

            bRiepilogati = False
            If Trim(matrice_conti_est(tipo_conto_est, 7)) <> "" Or old_nCodConto.StartsWith(StringTable.GetString2(1340624)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340638)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340650)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340662)) Then
                bRiepilogati = True
            End If

            RigaBold = griglia.RowCount - 1
            If bRiepilogati Then
                griglia.set_CellFont(RigaBold, 0, RigaBold, griglia.ColumnCount - 1, griglia.DefaultCellStyle.Font.Size, FontStyle.Bold)
            End If

            If Riga_descrizione.Trim().ToUpper.StartsWith(StringTable.GetString2(110704)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340624)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340638)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340650)) Or old_nCodConto.StartsWith(StringTable.GetString2(1340662)) Then
                griglia.set_CellBack(RigaBold, 0, RigaBold, griglia.ColumnCount - 1, Color.WhiteSmoke)
            End If

            nr_righe = nr_righe + 1

            If Trim(matrice_conti_est(tipo_conto_est, 5)) <> "" Then

            End If

            If Mid(old_nCodConto, 1, 8) = StringTable.GetString2(1177040) Then
                griglia.AddItem("", -1)
            End If

            tipo_conto_est = tipo_conto_est + 1

        Loop

        griglia.AddItem("", -1)
        nr_righe = nr_righe + 1

        ' Closing check at two decimals: when risultato_anno from matrice_conti equals tot_periodo
        ' from matrice_conti_est, the two signature texts from record 1 are added, indented by ten
        ' spaces. Otherwise a bold line naming ClientNote is added instead.
        If Math.Round(risultato_anno, 2) = Math.Round(tot_periodo, 2) Then

            Riga_descrizione = Space(10) + CurCod4
            griglia.AddItem(Riga_descrizione, -1)

            Riga_descrizione = Space(10) + RespDate
            griglia.AddItem(Riga_descrizione, -1)

            nr_righe = nr_righe + 2

        Else

            risultato_ad_hoc = SessionState.AppState.ClientNote

            If SessionState.AppState.CacheMinutes = 7 Then
                Riga_descrizione = StringTable.GetString2(1177686) + risultato_ad_hoc
            Else
                Riga_descrizione = StringTable.GetString2(1177796) + risultato_ad_hoc
            End If

            griglia.AddItem(Mid(Riga_descrizione, 1, 78) + StringTable.GetString2(11550) + Mid(Riga_descrizione, 79, 15) + StringTable.GetString2(11550) + Mid(Riga_descrizione, 95, 15), -1)

            RigaBold = griglia.RowCount - 1
            griglia.set_CellFont(RigaBold, 0, RigaBold, griglia.ColumnCount - 1, griglia.DefaultCellStyle.Font.Size, FontStyle.Bold)

            nr_righe = nr_righe + 1

        End If

        formavanzamento.ProgressBar.Value = 19
        formavanzamento.labelfondo.Text = Str(Int(formavanzamento.ProgressBar.Value / formavanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
        formavanzamento.Show()
        formavanzamento.Refresh()
        ' Every Apollo area is closed before any dialog appears.
        Apollo.ApolloAPI.sx_CloseAll()

        formavanzamento.Close()
        ' Unmatched postings are shown after the progress form closes, in a modal list framed by
        ' fixed text lines.
        If num_errori > 0 Then
            Dim frm As New MessageLists.FormErrori
            frm.AddGridRow(StringTable.GetString2(1160210), "", False)
            frm.AddGridRow(StringTable.GetString2(566496), "", False)
            For rownr = 1 To num_errori
                frm.AddGridRow(errori(rownr), "", False)
            Next
            frm._useCenteredLayout = SoloAdesione
            frm.AddGridRow(StringTable.GetString2(566496), "", False)
            frm.AddGridRow(StringTable.GetString2(1157462), "", False)
            frm.AddGridRow(StringTable.GetString2(1177900), "", False)
            frm.AddGridRow(StringTable.GetString2(1157664), "", False)
            frm.AddGridRow("", "", False)

            frm.AddGridRow(StringTable.GetString2(1177996), "", False)
            frm.AddGridRow(StringTable.GetString2(1157962), "", False)
            frm.AddGridRow(StringTable.GetString2(1158210), "", False)
            frm.AddGridRow(StringTable.GetString2(566496), "", False)
            frm.AddGridRow("", "", False)
            frm.AddGridRow(StringTable.GetString2(1158438), "", False)
            frm.AddGridRow("", "", False)
            frm.ShowDialog()
            frm.Dispose()

        End If

        ' Only reached when the build completes; the failure exits above return without saving.
        BalanceReport.BalanceReportBuilder.SaveGridValues(griglia)

        griglia.Visible = True

        Exit Function

L0:

        ' Yes resumes at the statement that failed, which can raise the same error again. No
        ' closes every area, closes the progress form if it is still open, and returns the failure
        ' string.
        If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1064936) + Err.Description + StringTable.GetString2(480) + CStr(Err.Number) + StringTable.GetString2(489566), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
            Resume
        End If

        Apollo.ApolloAPI.sx_CloseAll()
        If formavanzamento IsNot Nothing AndAlso Not formavanzamento.IsDisposed Then formavanzamento.Close()
        BuildBalanceGrid = StringTable.GetString2(8578)

        Exit Function

    End Function

End Module

End Namespace
